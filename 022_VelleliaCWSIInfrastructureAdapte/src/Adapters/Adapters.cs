/*
 * Wraps one AutoMapper IMappingEngine so the adapter layer can convert between the CWSI client API
 * entities and the DordaLixInterface types. TypeAdapter holds the engine and forwards a generic
 * Adapt call to it. Each derived adapter only adds overloads that fix the source and target types,
 * so the maps come from whatever was configured on that engine. The calibrator and result adapters
 * read from the client API side, the user, database and reference adapters write to it, and the
 * instrument adapter works in both directions.
 */
using System.Collections.Generic;
using AutoMapper;
using DordaLixInterface;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Adapters
{
    /// <summary>
    /// Runs the maps of the profiles that CommonInterfaceAdapterFactory registers on one engine.
    /// </summary>
    public class TypeAdapter : ITypeAdapter
    {
        /// <summary>
        /// The derived adapters add no logic of their own, so the maps configured on this engine
        /// decide every result.
        /// </summary>
        private readonly IMappingEngine _mappingEngine;

        public TypeAdapter(IMappingEngine mappingEngine)
        {
            _mappingEngine = mappingEngine;
        }

        public TTarget Adapt<TSource, TTarget>(TSource source)
        {
            // Delegates directly, so callers get whatever the engine does for a null source or for
            // a pair of types it has no map for.
            return _mappingEngine.Map<TSource, TTarget>(source);
        }
    }

    public class CalibratorAdapter : TypeAdapter, ICalibratorAdapter
    {
        public CalibratorAdapter(IMappingEngine mappingEngine) : base(mappingEngine) { }

        public CalibratorListItem Adapt(ClientApi.CalibratorInfoCollectionItem calibratorInfoCollectionItem)
            => Adapt<ClientApi.CalibratorInfoCollectionItem, CalibratorListItem>(calibratorInfoCollectionItem);

        public Calibrator Adapt(ClientApi.CalibratorInfo calibratorInfo)
            => Adapt<ClientApi.CalibratorInfo, Calibrator>(calibratorInfo);
    }

    public class ResultAdapter : TypeAdapter, IResultAdapter
    {
        public ResultAdapter(IMappingEngine mappingEngine) : base(mappingEngine) { }

        public ResultListItem Adapt(ClientApi.ResultCollectionItem resultCollectionItem)
            => Adapt<ClientApi.ResultCollectionItem, ResultListItem>(resultCollectionItem);

        public Result Adapt(ClientApi.Result result)
            => Adapt<ClientApi.Result, Result>(result);
    }

    public class InstrumentAdapter : TypeAdapter, IInstrumentAdapter
    {
        public InstrumentAdapter(IMappingEngine mappingEngine) : base(mappingEngine) { }

        /// <summary>
        /// The two overloads differ only by parameter type: a DordaLixInterface Instrument goes to
        /// the client API, and a client API Instrument comes back.
        /// </summary>
        public ClientApi.Instrument Adapt(Instrument instrument)
            => Adapt<Instrument, ClientApi.Instrument>(instrument);

        public Instrument Adapt(ClientApi.Instrument instrument)
            => Adapt<ClientApi.Instrument, Instrument>(instrument);
    }

    public class UserAdapter : TypeAdapter, IUserAdapter
    {
        public UserAdapter(IMappingEngine mappingEngine) : base(mappingEngine) { }

        /// <summary>
        /// The whole sequence goes to the engine as one collection map, which maps each User with
        /// the element map.
        /// </summary>
        public IEnumerable<ClientApi.User> Adapt(IEnumerable<User> users)
            => Adapt<IEnumerable<User>, IEnumerable<ClientApi.User>>(users);
    }

    public class DatabaseAdapter : TypeAdapter, IDatabaseAdapter
    {
        public DatabaseAdapter(IMappingEngine mappingEngine) : base(mappingEngine) { }

        public ClientApi.DatabaseInfo Adapt(Database database)
            => Adapt<Database, ClientApi.DatabaseInfo>(database);
    }

    public class ReferenceAdapter : TypeAdapter, IReferenceAdapter
    {
        public ReferenceAdapter(IMappingEngine mappingEngine) : base(mappingEngine) { }

        /// <summary>
        /// Calibrators become client API Reference entries, so this relies on a
        /// Calibrator-to-Reference map being configured on the engine.
        /// </summary>
        public IEnumerable<ClientApi.Reference> Adapt(IEnumerable<Calibrator> references)
            => Adapt<IEnumerable<Calibrator>, IEnumerable<ClientApi.Reference>>(references);
    }
}
