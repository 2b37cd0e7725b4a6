using System;
using AutoMapper;
using AutoMapper.Mappers;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Adapters;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface
{
    /// <summary>
    /// Factory class for creating a type adapters.
    /// </summary>
    public static class CommonInterfaceAdapterFactory
    {
        
        /// <summary>
        /// Create a new instance of <see cref="TypeAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="TypeAdapter"/>.</returns>
        public static ITypeAdapter GetTypeAdapter()
        {
            // Each call returns a new adapter, but all of them share the same mapping engine.
            return new TypeAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Create a new instance of <see cref="CalibratorAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="CalibratorAdapter"/>.</returns>
        public static ICalibratorAdapter GetCalibratorAdapter()
        {
            return new CalibratorAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Create a new instance of <see cref="ResultAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="ResultAdapter"/>.</returns>
        public static IResultAdapter GetResultAdapter()
        {
            return new ResultAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Create a new instance of <see cref="InstrumentAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="InstrumentAdapter"/>.</returns>
        public static IInstrumentAdapter GetInstrumentAdapter()
        {
            return new InstrumentAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Create a new instance of <see cref="UserAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="UserAdapter"/>.</returns>
        public static IUserAdapter GetUserAdapter()
        {
            return new UserAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Create a new instance of <see cref="DatabaseAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="DatabaseAdapter"/>.</returns>
        public static IDatabaseAdapter GetDatabaseAdapter()
        {
            return new DatabaseAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Create a new instance of <see cref="ReferenceAdapter"/>.
        /// </summary>
        /// <returns>The created instance of <see cref="ReferenceAdapter"/>.</returns>
        public static IReferenceAdapter GetReferenceAdapter()
        {
            return new ReferenceAdapter(MappingEngine.Value);
        }


        /// <summary>
        /// Built once, on first use, and shared by every adapter the factory returns, so the
        /// profiles are registered and validated only once. Lazy defaults to thread-safe
        /// initialization, so concurrent first calls still build a single engine.
        /// </summary>
        private static readonly Lazy<IMappingEngine> MappingEngine = new Lazy<IMappingEngine>(() =>
        {
            // A private configuration store rather than the static Mapper, so these maps cannot
            // collide with mappings configured elsewhere in the process.
            var configurationStore = new ConfigurationStore(new TypeMapFactory(), MapperRegistry.Mappers);
            var mappingEngine = new MappingEngine(configurationStore);

            // Every profile must be added before validation, because a map that refers to a type
            // mapped in another profile only validates when both are present.
            configurationStore.AddProfile<ValueTypesProfile>();
            configurationStore.AddProfile<CalibratorProfile>();
            configurationStore.AddProfile<InstrumentProfile>();
            configurationStore.AddProfile<ResultProfile>();
            configurationStore.AddProfile<UserProfile>();
            configurationStore.AddProfile<DatabaseProfile>();
            configurationStore.AddProfile<ReferenceProfile>();

            // Throws on the first access if any destination member is left unmapped; the exception
            // is cached by Lazy and rethrown on every later call.
            configurationStore.AssertConfigurationIsValid();

            return mappingEngine;
        });
    }
}
