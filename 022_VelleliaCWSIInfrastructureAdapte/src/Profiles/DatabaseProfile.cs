/*
 * Registers the one-way map that turns the common interface's Database settings into the CWSI
 * client API's DatabaseInfo. The map names every destination member with ForMember, turns the key
 * into text and casts the enum settings to int. ConfigureFromCWSI registers nothing.
 */
using DordaLixInterface;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    /// <summary>
    /// The database settings that a calibrator follows. They go to the calibrator only, so nothing
    /// is mapped back.
    /// </summary>
    internal class DatabaseProfile : AbstractProfile
    {
        /// <summary>
        /// Every member is named explicitly, even same-named ones such as Name and AdminMode. Id is
        /// the Guid's default string form: 32 hex digits in five hyphen-separated groups, 36
        /// characters in all.
        /// </summary>
        protected override void ConfigureToCWSI()
        {
            // Enum settings travel as their integer codes, as in the other profiles.
            CreateMap<Database, ClientApi.DatabaseInfo>()
                .ForMember(d => d.Id, o => o.MapFrom(s => s.Guid.ToString()))
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name))
                .ForMember(d => d.DatabaseNameFirstInPlantPath, o => o.MapFrom(s => s.DatabaseNameFirstInPlantPath))
                .ForMember(d => d.MobileSecurityPlus, o => o.MapFrom(s => s.MobileSecurityPlus))
                .ForMember(d => d.NumberOfIllegalLoginAttemptsAllowed, o => o.MapFrom(s => (int)s.NumberOfIllegalLoginAttemptsAllowed))
                .ForMember(d => d.FunctionalityRestriction, o => o.MapFrom(s => (int)s.FunctionalityRestriction))
                .ForMember(d => d.UserIdSelection, o => o.MapFrom(s => (int)s.UserIdSelection))
                .ForMember(d => d.AdminMode, o => o.MapFrom(s => s.AdminMode))
                .ForMember(d => d.SaveAsBoth, o => o.MapFrom(s => s.SaveAsBoth))
                .ForMember(d => d.ErrorGraphScaling, o => o.MapFrom(s => (int)s.ErrorGraphScaling))
                .ForMember(d => d.RequireAbnormalPointNote, o => o.MapFrom(s => s.RequireAbnormalPointNote))
                .ForMember(d => d.DenyPointSkipping, o => o.MapFrom(s => s.DenyPointSkipping))
                .ForMember(d => d.EnhancedWorkOrderHandling, o => o.MapFrom(s => s.EnhancedWorkOrderHandling))
                .ForMember(d => d.RequireReference, o => o.MapFrom(s => s.RequireReference))
                .ForMember(d => d.FormatAccordingToDEValue, o => o.MapFrom(s => s.FormatAccordingToDEValue));
        }

        /// <summary>
        /// Left empty, so no map from DatabaseInfo back to Database is registered and the engine
        /// has none for that direction.
        /// </summary>
        protected override void ConfigureFromCWSI()
        {
        }
    }
}
