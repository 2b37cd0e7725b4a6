/*
 * Lists the client kinds a message names in MessageMetadata field 2, with 0 left for an unset type
 * and All at 1.
 */
namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
	using ProtoBuf;

	[ProtoContract(Name = "ClientType")]
	public enum ClientType
	{
		[ProtoEnum(Name = "UNDEFINED", Value = 0)]
		Undefined = 0,

		[ProtoEnum(Name = "ALL", Value = 1)]
		All = 1,

		[ProtoEnum(Name = "CWSI", Value = 2)]
		Cwsi = 2,

		[ProtoEnum(Name = "ELVILIX", Value = 3)]
		Elvilix = 3,

		[ProtoEnum(Name = "CALIBRATOR", Value = 4)]
		Calibrator = 4,
	}
}
