/*
 * Defines two exception types derived from ApplicationException, one for XML serialization
 * failures and one for invalid instrument data. Each hands its message, and optionally an inner
 * exception, to the base class.
 */
using System;

namespace ValtaRa.Exceptions
{
    [Serializable]
    public class XmlSerializationException : ApplicationException
    {
        public XmlSerializationException()
        {
        }

        /// <summary>
        /// Keeps the original failure as InnerException, so callers still see the underlying cause.
        /// </summary>
        public XmlSerializationException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        public XmlSerializationException(string message) : base(message)
        {
        }
    }

    public class InvalidInstrumentDataException : ApplicationException
    {
        public InvalidInstrumentDataException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        public InvalidInstrumentDataException(string message) : base(message) 
        {
        }
    }
}
