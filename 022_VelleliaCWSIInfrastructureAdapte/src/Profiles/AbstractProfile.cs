namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    using AutoMapper;

    /// <summary>
    /// A base class for entity mapping profiles.
    /// Contains methods how create source and destination entities and can be used to get profiles name.
    /// </summary>
    internal abstract class AbstractProfile : Profile
    {
        /// <summary>
        /// Defines if MTBL should be created from CWSI entity.
        /// </summary>
        protected abstract void ConfigureToCWSI();

        /// <summary>
        /// Defines if CWSI entity should be created from MTBL.
        /// </summary>
        protected abstract void ConfigureFromCWSI();

        /// <summary>
        /// Configures how certain MTBL and CWSI structures are create from one another.
        /// </summary>
        protected sealed override void Configure()
        {
            // Both directions are always registered, maps into CWSI first and then maps back from
            // it.
            this.ConfigureToCWSI();
            this.ConfigureFromCWSI();
        }

        /// <summary>
        /// Gets the name of profile.
        /// </summary>
        public sealed override string ProfileName => this.GetType().Name;
    }
}
