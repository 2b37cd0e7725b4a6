/*
 * Builds loggers through a static delegate set by SetFactoryMethod, falling back to a
 * message-discarding DevNullLogger when no delegate is set, it throws, or it returns null.
 */
using System;
using Vellelia.CWSI.Domain.CommonApi.Interfaces;


namespace Vellelia.CWSI.Infrastructure.Logging
{
    public static class LoggerFactory
    {
        private static Func<Type, ICWSILogger> _factoryFunction;


        public static void SetFactoryMethod(Func<Type, ICWSILogger> factoryFunction)
        {
            _factoryFunction = factoryFunction;
        }

        public static ICWSILogger GetLogger(Type type)
        {
            ICWSILogger logger = null;

            try
            {
                if(_factoryFunction != null)
                {
                    logger = _factoryFunction(type);
                }
            }
            catch (Exception)
            {
                // Ignore, return a null logger instead
            }

            // GetLogger therefore never returns null, so callers need no null check.
            return logger ?? new DevNullLogger();
        }
    }


}
