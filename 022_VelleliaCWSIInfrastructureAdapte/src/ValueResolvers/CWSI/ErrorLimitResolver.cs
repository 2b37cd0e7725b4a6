/*
 * Builds the error limits of a calibration procedure, choosing the shape of the result from the
 * procedure's runtime type. A transmitter procedure yields a list that starts with a base limit
 * built from the procedure's own reject settings, followed by its mapped limit entries. A switch
 * procedure yields one ErrorLimit object rather than a list. A weighing procedure yields only its
 * mapped entries. Nested limit entries are converted by the engine of the current mapping context,
 * so maps for them must be registered in that configuration.
 */
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using DordaLixInterface;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI
{
    using Domain = Vellelia.CWSI.Domain.ClientApi.Entities;

    /// <summary>
    /// Value resolver that is used for setting the instrument's error limits.
    /// </summary>
    internal class ErrorLimitResolver : IValueResolver
    {
        #region Implementation of IValueResolver


        /// <summary>
        /// Returns a resolution result for the specified source argument.
        /// </summary>
        /// <param name="source">The resolution result source to resolve from.</param>
        /// <returns>The resolution result.</returns>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            // A null source gives a null value rather than an empty list.
            if (source.Value == null)
                return source.New(null, typeof(object));

            // The branches below test these casts in the order transmitter, switch, weighing, and
            // the first non-null one decides the result.
            var procedureXmtr = source.Value as ProcedureXmtr;
            var procedureSwitch = source.Value as ProcedureSwitch;
            var procedureWeighing = source.Value as ProcedureWeighing;
            ResolutionResult resolutionResult;

            if (procedureXmtr != null)
            {
                var errorLimits = new List<Domain.ErrorLimit>
                {
                    new Domain.ErrorLimit
                    {
                        // NaN marks this base entry as having no transition point, unlike the
                        // mapped entries appended below; the constant and relative reject readings
                        // and the resolution, cast to int, fill the rest.
                        TransitionPoint = double.NaN,
                        RejectIfBase = procedureXmtr.RejectIfConstant.Reading,
                        RejectIfRelative = procedureXmtr.RejectIfRelative.Reading,
                        Resolution = (int) procedureXmtr.ErrorResolution
                    }
                };

                // Without mapped entries the list holds only the base limit, so its count is one.
                if (procedureXmtr.ErrorLimits != null)
                {
                    errorLimits.AddRange(source.Context.Engine.Map<IEnumerable<Domain.ErrorLimit>>(procedureXmtr.ErrorLimits));
                }
                
                resolutionResult = source.New(errorLimits, errorLimits.GetType());
            }
            else if (procedureSwitch != null)
            {
                var errorLimit = new Domain.ErrorLimit
                {
                    TransitionPoint = double.NaN,
                    Resolution = (int)procedureSwitch.ErrorResolution
                };

                // Relative sets only RejectIfRelative, the enum's default value sets neither
                // reject field, and every other error type sets RejectIfBase; all of them read the
                // same RejectIf reading.
                switch (procedureSwitch.ErrorType)
                {
                    case ProcedureSwitch.ErrorTypes.Relative:
                        errorLimit.RejectIfRelative = procedureSwitch.RejectIf.Reading;
                        break;
                    case default(ProcedureSwitch.ErrorTypes):
                        break;
                    default:
                        errorLimit.RejectIfBase = procedureSwitch.RejectIf.Reading;
                        break;
                }
              
                // Unlike the other branches, this result is a single ErrorLimit and not a
                // collection.
                resolutionResult = source.New(errorLimit, errorLimit.GetType());
            }
            else if (procedureWeighing != null)
            {
                // No base limit is added here, so a weighing procedure without limit entries gives
                // an empty list.
                var errorLimits = new List<Domain.ErrorLimit>();
                if (procedureWeighing.ErrorLimits != null)
                {
                    errorLimits.AddRange(source.Context.Engine.Map<IEnumerable<Domain.ErrorLimit>>(procedureWeighing.ErrorLimits));
                }

                resolutionResult = source.New(errorLimits, errorLimits.GetType());
            }
            else
            {
                // Any other non-null source type stops the mapping with an exception.
                throw new AutoMapperMappingException(
                   $"Value supplied is of type {source.Value.GetType()} but expected {typeof(InstrumentXmtr)} or {typeof(InstrumentSwitch)}.\r\n                        " +
                   $"Change the value resolver source type, or redirect the source value \r\n                        " +
                   $"supplied to the value resolver using FromMember.");
            }

            return resolutionResult;
        }

        #endregion
    }
}
