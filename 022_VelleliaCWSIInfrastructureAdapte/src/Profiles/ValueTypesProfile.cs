using System;
using System.Globalization;
using DordaLixInterface;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    /// <summary>
    /// The small value types that the other profiles and the resolvers map through the engine:
    /// readings, points in time and user defined (free) fields.
    /// </summary>
    internal class ValueTypesProfile : AbstractProfile
    {
        private static readonly DateTime UnixEpoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);

        protected override void ConfigureToCWSI()
        {
            // An undefined resolution (int.MaxValue) is not sent.
            CreateMap<Value, ClientApi.Value>()
                .ConvertUsing(s => new ClientApi.Value { Reading = s.Reading, Resolution = s.UndefinedResolution ? (int?)null : s.Resolution });

            // Utc holds the seconds since 1970-01-01 UTC, LocalOffset the seconds the local clock
            // of the time was ahead of UTC. A time of unspecified kind counts as local.
            CreateMap<DateTime, ClientApi.TimeStamp>()
                .ConvertUsing(s =>
                {
                    var utc = s.Kind == DateTimeKind.Utc ? s : s.ToUniversalTime();
                    var local = s.Kind == DateTimeKind.Utc ? s.ToLocalTime() : s;
                    return new ClientApi.TimeStamp
                    {
                        Utc = (long)(utc - UnixEpoch).TotalSeconds,
                        LocalOffset = (int)(local - utc).TotalSeconds
                    };
                });

            // The field's kind travels as ValueType, its value as invariant text.
            CreateMap<UserDefinedFieldBase, ClientApi.FreeField>()
                .ForMember(d => d.Index, o => o.MapFrom(s => s.Number))
                .ForMember(d => d.Label, o => o.MapFrom(s => s.Label))
                .ForMember(d => d.Value, o => o.MapFrom(s => Convert.ToString(s.Value, CultureInfo.InvariantCulture)))
                .ForMember(d => d.ValueType, o => o.MapFrom(s => s.GetType().Name.Substring("UserDefinedField".Length)));
        }

        protected override void ConfigureFromCWSI()
        {
            // A missing value gives the default struct, as an unset field holds.
            CreateMap<ClientApi.Value, Value>()
                .ConvertUsing(s => s == null ? default(Value) : s.Resolution.HasValue
                    ? new Value(s.Reading.GetValueOrDefault(), s.Resolution.Value)
                    : new Value(s.Reading.GetValueOrDefault()));

            // The local clock time of the stamp; a missing stamp or one without Utc gives
            // DateTime.MinValue.
            CreateMap<ClientApi.TimeStamp, DateTime>()
                .ConvertUsing(s => s != null && s.Utc.HasValue
                    ? DateTime.SpecifyKind(UnixEpoch.AddSeconds(s.Utc.Value + s.LocalOffset.GetValueOrDefault()), DateTimeKind.Unspecified)
                    : DateTime.MinValue);

            CreateMap<ClientApi.FreeField, UserDefinedFieldBase>()
                .ConvertUsing(s => s == null ? null : ToUserDefinedField(s));
        }

        private static UserDefinedFieldBase ToUserDefinedField(ClientApi.FreeField field)
        {
            var number = field.Index.GetValueOrDefault();
            switch (field.ValueType)
            {
                case "Boolean":
                    return new UserDefinedFieldBoolean(number, field.Label, bool.Parse(field.Value));
                case "Float":
                    return new UserDefinedFieldFloat(number, field.Label, float.Parse(field.Value, CultureInfo.InvariantCulture));
                case "Selections":
                    return new UserDefinedFieldSelections(number, field.Label, int.Parse(field.Value, CultureInfo.InvariantCulture));
                default:
                    return new UserDefinedFieldText(number, field.Label, field.Value);
            }
        }
    }
}
