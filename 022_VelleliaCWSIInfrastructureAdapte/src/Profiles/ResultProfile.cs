using DordaLixInterface;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CI;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    /// <summary>
    /// Calibration results: the whole result with its repeats and points, which the repeats
    /// resolvers build, and the result list entries.
    /// </summary>
    internal class ResultProfile : AbstractProfile
    {
        protected override void ConfigureToCWSI()
        {
            // The instrument part comes from the result through the instrument profile. The
            // result id belongs to the calibrator's store and is not known here.
            CreateMap<Result, ClientApi.Result>()
                .ForMember(d => d.ResultId, o => o.Ignore())
                .ForMember(d => d.Instrument, o => o.MapFrom(s => s))
                .ForMember(d => d.Repeats, o => o.ResolveUsing<RepeatsResolver>());

            // A checklist point becomes a group of answered checks.
            CreateMap<ResultPointCheckList, ClientApi.ResultPointCheckListGroup>()
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name))
                .ForMember(d => d.Results, o => o.MapFrom(s => s.CheckListItems));
            CreateMap<CheckListResultItem, ClientApi.ResultPointCheckList>()
                .ForMember(d => d.Check, o => o.MapFrom(s => s))
                .ForMember(d => d.Status, o => o.MapFrom(s => (int)s.Status))
                .ForMember(d => d.Note, o => o.MapFrom(s => s.Note));
        }

        protected override void ConfigureFromCWSI()
        {
            // The instrument key is not carried by the CWSI result; the caller looks the
            // instrument up itself when the result holds none.
            CreateMap<ClientApi.Result, Result>()
                .ForMember(d => d.Instrument, o => o.MapFrom(s => s.Instrument))
                .ForMember(d => d.InstrumentKey, o => o.Ignore())
                .ForMember(d => d.Repeats, o => o.ResolveUsing<RepeatsResolvers>());

            CreateMap<ClientApi.InstrumentVersion, InstrumentVersion>()
                .ConvertUsing(s => new InstrumentVersion(s.Version.GetValueOrDefault(), s.IsOriginal.GetValueOrDefault()));

            // The list entry takes its counts and time through its constructor; the keys are set
            // by the caller, which knows the instrument's ids.
            CreateMap<ClientApi.ResultCollectionItem, ResultListItem>()
                .ConstructUsing((AutoMapper.ResolutionContext context) =>
                {
                    var s = (ClientApi.ResultCollectionItem)context.SourceValue;
                    return new ResultListItem(
                        s.PositionId,
                        s.DeviceId,
                        s.FunctionName,
                        s.AsFound.GetValueOrDefault(),
                        s.AsLeft.GetValueOrDefault(),
                        s.CalibrationDate == null ? default(System.DateTime) : context.Engine.Map<System.DateTime>(s.CalibrationDate),
                        s.PositionPath,
                        null,
                        null);
                })
                .ForMember(d => d.InstrumentVersion, o => o.MapFrom(s => s.InstrumentVersion))
                .ForMember(d => d.PositionPath, o => o.MapFrom(s => s.PositionPath))
                .ForMember(d => d.Key, o => o.Ignore())
                .ForMember(d => d.OriginalInstrumentKey, o => o.Ignore())
                .ForMember(d => d.PositionPathSeparator, o => o.Ignore());
        }
    }
}
