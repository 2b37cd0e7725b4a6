/*
 * Resolves a transmitter's transfer function either into a fixed function chosen by its numeric
 * identifier or into a free function built from user-defined points. A set TransferFunction takes
 * precedence over any UserDefinedTransferFunction, and when neither is set the result is null.
 */
namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CI
{
    using System.Collections.Generic;

    using AutoMapper;
    using ClientApiEntities = Vellelia.CWSI.Domain.ClientApi.Entities;

    /// <summary>
    /// Resolver of TransferFunction properties.
    /// Maps a Mapper source object to immutable CWSI structure through field access.
    /// </summary>
    internal class TransferFunctionResolver : IValueResolver
    {
        /// <summary>
        /// Resolves TransferFunction object.
        /// </summary>
        /// <param name="source">The result of initial member evaluation in a type map. The source is normally 
        /// an access chain starting with the "source" root object.</param>
        /// <returns>Returns a new <see cref="ResolutionResult"/> object that the next level can reuse.</returns>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            // A null source gives a null result declared as TransferFunction.
            if (source.Value == null)
            {
                return source.New(null, typeof(DordaLixInterface.TransferFunction));
            }

            var instrumentXmtr = source.Value as ClientApiEntities.InstrumentXmtr;
            var mappingEngine = source.Context.Engine;

            // Only InstrumentXmtr is accepted; any other non-null type raises
            // AutoMapperMappingException.
            if (instrumentXmtr == null)
            {
                throw new AutoMapperMappingException(string.Format(@"Value supplied is of type {0} but expected {1}.
                        Change the value resolver source type, or redirect the source value 
                        supplied to the value resolver using FromMember.", source.Value.GetType(),
                        typeof(ClientApiEntities.InstrumentXmtr)));
            }

            if (instrumentXmtr.TransferFunction != null)
            {
                // The numeric TransferFunction is cast straight to the enum, and the result is
                // declared as TransferFunctionFixed.
                var transferFunction = new DordaLixInterface.TransferFunctionFixed((DordaLixInterface.TransferFunctions)instrumentXmtr.TransferFunction);
                return source.New(transferFunction, typeof(DordaLixInterface.TransferFunctionFixed));
            }

            DordaLixInterface.TransferFunctionFree transferFunctionFree = null;
            if (instrumentXmtr.UserDefinedTransferFunction != null)
            {
                transferFunctionFree = new DordaLixInterface.TransferFunctionFree()
                {
                    Name = instrumentXmtr.UserDefinedTransferFunction.Name,
                    TransferPoints = new List<DordaLixInterface.TransferPoint>(),
                };

                // A missing interpolation mode becomes the enum value 0.
                transferFunctionFree.InterpolationMode = (DordaLixInterface.InterpolationModes)(instrumentXmtr.UserDefinedTransferFunction.InterpolationMode ?? 0);
                foreach (ClientApiEntities.UserDefinedTransferFunctionPoint userDefinedTransferFunctionPoint in instrumentXmtr.UserDefinedTransferFunction.Points)
                {
                    // A point is kept only when both Input and Output have a Reading, and
                    // incomplete points are dropped without error. Example: three points, one
                    // lacking an output reading, give two transfer points in source order.
                    if (userDefinedTransferFunctionPoint.Input != null && userDefinedTransferFunctionPoint.Input.Reading != null
                        && userDefinedTransferFunctionPoint.Output != null && userDefinedTransferFunctionPoint.Output.Reading != null)
                    {
                        transferFunctionFree.TransferPoints.Add(new DordaLixInterface.TransferPoint
                        {
                            Input = mappingEngine.Map<DordaLixInterface.Value>(userDefinedTransferFunctionPoint.Input),
                            Output = mappingEngine.Map<DordaLixInterface.Value>(userDefinedTransferFunctionPoint.Output),
                        });
                    }
                }
            }
            
            // transferFunctionFree is null here when there is no user-defined function, and it is
            // still returned typed as TransferFunctionFree.
            return source.New(transferFunctionFree, typeof(DordaLixInterface.TransferFunctionFree));
        }
    }
}
