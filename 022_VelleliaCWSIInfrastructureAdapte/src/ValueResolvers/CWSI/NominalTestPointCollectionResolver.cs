/*
 * Converts a sequence of DordaLix TestPoint objects into a NominalTestPointCollection for
 * AutoMapper. Each point is mapped through the context's engine, and the results are appended to
 * the collection's Points.
 */
using System.Collections.Generic;
using AutoMapper;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using DordaLixInterface;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI
{
    internal class NominalTestPointCollectionResolver : IValueResolver
    {
        public ResolutionResult Resolve(ResolutionResult source)
        {
            if (source.Value == null) { return source.New(null, typeof(NominalTestPointCollection)); }

            // A non-null value that is not an IEnumerable<TestPoint> is rejected with an
            // AutoMapperMappingException instead of mapping to an empty collection.
            if (source.Value is IEnumerable<TestPoint> == false)
            {
                throw new AutoMapperMappingException(string.Format("Value supplied is of type {0} but expected {1}.\nChange the value resolver source type, or redirect the source value supplied to the value resolver using FromMember.", source.Value.GetType(), typeof(IEnumerable<TestPoint>)));
            }
            var iterator = source.Value as IEnumerable<TestPoint>;
            var mappingEngine = source.Context.Engine;

            // The collection is created with a null database ID and name; only its points come
            // from the source.
            var result = new NominalTestPointCollection
            {
                DatabaseId = null,
                Name = null
            };

            result.Points.AddRange(mappingEngine.Map<IEnumerable<NominalTestPoint>>(iterator));

            return source.New(result, typeof(NominalTestPointCollection));
        }
    }

}
