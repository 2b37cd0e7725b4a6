/*
 * Sets up AutoMapper maps in both directions between the interface-side User and the CWSI domain
 * User, renaming fields such as Id to UserId and MobilePassword to Password.
 */
namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    using DordaLixInterface;

    internal class UserProfile : AbstractProfile
    {
        /// <summary>
        /// Interface-to-domain map: every listed field is copied without a condition, with the
        /// bad-login count converted to Int32.
        /// </summary>
        protected override void ConfigureToCWSI()
        {
            this.CreateMap<User, Domain.ClientApi.Entities.User>()
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name))
                .ForMember(d => d.UserId, o => o.MapFrom(s => s.Id))
                .ForMember(d => d.Note, o => o.MapFrom(s => s.Note))
                .ForMember(d => d.Password, o => o.MapFrom(s => s.MobilePassword))
                .ForMember(d => d.PasswordSalt, o => o.MapFrom(s => s.MobilePasswordSalt))
                .ForMember(d => d.IsSupervisor, o => o.MapFrom(s => s.IsMobileSupervisor))
                .ForMember(d => d.NumberOfBadLoginsRemaining, o => o.MapFrom(s => System.Convert.ToInt32(s.NumberOfBadLoginsRemaining)))
                .ForMember(d => d.Disabled, o => o.MapFrom(s => s.Disabled));
        }

        /// <summary>
        /// Domain-to-interface map: the three nullable domain fields are copied only when they hold
        /// a value.
        /// </summary>
        protected override void ConfigureFromCWSI()
        {
            this.CreateMap<Domain.ClientApi.Entities.User, User>()
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name))
                .ForMember(d => d.Id, o => o.MapFrom(s => s.UserId))
                .ForMember(d => d.Note, o => o.MapFrom(s => s.Note))
                .ForMember(d => d.MobilePassword, o => o.MapFrom(s => s.Password))
                .ForMember(d => d.MobilePasswordSalt, o => o.MapFrom(s => s.PasswordSalt))
                .ForMember(d => d.IsMobileSupervisor, o => o.Condition(s => s.IsSupervisor.HasValue))
                .ForMember(d => d.IsMobileSupervisor, o => o.MapFrom(s => s.IsSupervisor.Value))
                .ForMember(d => d.NumberOfBadLoginsRemaining, o => o.Condition(s => s.NumberOfBadLoginsRemaining.HasValue))
                .ForMember(d => d.NumberOfBadLoginsRemaining, o => o.MapFrom(s => System.Convert.ToByte(s.NumberOfBadLoginsRemaining.Value)))
                .ForMember(d => d.Disabled, o => o.Condition(s => s.Disabled.HasValue))
                .ForMember(d => d.Disabled, o => o.MapFrom(s => s.Disabled.Value));
        }
    }
}
