/*
 * Lists server-side message kinds carried in MessageMetadata field 4. Each request is paired with
 * a _CB reply one value higher (1/2), and standalone callbacks sit far above that range.
 */
namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
    using ProtoBuf;

    [ProtoContract(Name = "ServerMethod")]
    public enum ServerMethod
    {
	    [ProtoEnum(Name = "UNDEFINED_SERVER_METHOD", Value = 0)]
	    UndefinedServerMethod = 0,
		
		[ProtoEnum(Name = "GET_SERVER_CLIENT_LIST", Value = 1)]
		GetServerClientList = 1,

		[ProtoEnum(Name = "GET_SERVER_CLIENT_LIST_CB", Value = 2)]
		GetServerClientListCb = 2,

		[ProtoEnum(Name = "CONNECT_CB", Value = 999999999)]
		ConnectCb = 999999999,

		[ProtoEnum(Name = "SERVER_API_ERROR_CB", Value = 1000000000)]
		ServerApiErrorCb = 1000000000,
    }
}
