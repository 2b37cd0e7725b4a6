/*
 * Mirrors the standard HTTP status codes as a protobuf-net enum whose values equal the codes
 * themselves, so an integer status such as 404 casts straight to NotFound and back. Zero is kept
 * for an unset status, because protobuf writes enums as integers and an absent field reads as 0.
 * The enum shares its short name with System.Net.HttpStatusCode, so a file that imports both
 * namespaces must qualify it.
 */
namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
	using ProtoBuf;

	[ProtoContract(Name="HttpStatusCode")]
	public enum HttpStatusCode
	{
		[ProtoEnum(Name = "UNDEFINED_HTTP_STATUS_CODE", Value = 0)]
		UndefinedHttpStatusCode = 0,

		/// <summary>
		/// The 1xx informational block holds only 100 and 101.
		/// </summary>
		[ProtoEnum(Name = "CONTINUE", Value = 100)]
		Continue = 100,

		[ProtoEnum(Name = "SWITCHING_PROTOCOLS", Value = 101)]
		SwitchingProtocols = 101,

		[ProtoEnum(Name = "OK", Value = 200)]
		Ok = 200,

		[ProtoEnum(Name = "CREATED", Value = 201)]
		Created = 201,

		[ProtoEnum(Name = "ACCEPTED", Value = 202)]
		Accepted = 202,

		[ProtoEnum(Name = "NON_AUTHORITATIVE_INFORMATION", Value = 203)]
		NonAuthoritativeInformation = 203,

		[ProtoEnum(Name = "NO_CONTENT", Value = 204)]
		NoContent = 204,

		[ProtoEnum(Name = "RESET_CONTENT", Value = 205)]
		ResetContent = 205,

		[ProtoEnum(Name = "PARTIAL_CONTENT", Value = 206)]
		PartialContent = 206,

		[ProtoEnum(Name = "MULTIPLE_CHOICES", Value = 300)]
		MultipleChoices = 300,

		[ProtoEnum(Name = "MOVED_PERMANENTLY", Value = 301)]
		MovedPermanently = 301,

		[ProtoEnum(Name = "FOUND", Value = 302)]
		Found = 302,

		[ProtoEnum(Name = "SEE_OTHER", Value = 303)]
		SeeOther = 303,

		[ProtoEnum(Name = "NOT_MODIFIED", Value = 304)]
		NotModified = 304,

		[ProtoEnum(Name = "USE_PROXY", Value = 305)]
		UseProxy = 305,

		/// <summary>
		/// 306 is skipped because the HTTP standard reserves it as unused, so 305 is followed
		/// directly by 307.
		/// </summary>
		[ProtoEnum(Name = "TEMPORARY_REDIRECT", Value = 307)]
		TemporaryRedirect = 307,

		/// <summary>
		/// The 4xx block ends at 417. An integer code outside the listed members, such as 418 or
		/// 429, can still be cast to this enum but matches no named member.
		/// </summary>
		[ProtoEnum(Name = "BAD_REQUEST", Value = 400)]
		BadRequest = 400,

		[ProtoEnum(Name = "UNAUTHORIZED", Value = 401)]
		Unauthorized = 401,

		[ProtoEnum(Name = "PAYMENT_REQUIRED", Value = 402)]
		PaymentRequired = 402,

		[ProtoEnum(Name = "FORBIDDEN", Value = 403)]
		Forbidden = 403,

		[ProtoEnum(Name = "NOT_FOUND", Value = 404)]
		NotFound = 404,

		[ProtoEnum(Name = "METHOD_NOT_ALLOWED", Value = 405)]
		MethodNotAllowed = 405,

		[ProtoEnum(Name = "NOT_ACCEPTABLE", Value = 406)]
		NotAcceptable = 406,

		[ProtoEnum(Name = "PROXY_AUTHENTICATION_REQUIRED", Value = 407)]
		ProxyAuthenticationRequired = 407,

		[ProtoEnum(Name = "REQUEST_TIMEOUT", Value = 408)]
		RequestTimeout = 408,

		[ProtoEnum(Name = "CONFLICT", Value = 409)]
		Conflict = 409,

		[ProtoEnum(Name = "GONE", Value = 410)]
		Gone = 410,

		[ProtoEnum(Name = "LENGTH_REQUIRED", Value = 411)]
		LengthRequired = 411,

		[ProtoEnum(Name = "PRECONDITION_FAILED", Value = 412)]
		PreconditionFailed = 412,

		[ProtoEnum(Name = "REQUEST_ENTITY_TOO_LARGE", Value = 413)]
		RequestEntityTooLarge = 413,

		[ProtoEnum(Name = "REQUEST_URI_TOO_LONG", Value = 414)]
		RequestUriTooLong = 414,

		[ProtoEnum(Name = "UNSUPPORTED_MEDIA_TYPE", Value = 415)]
		UnsupportedMediaType = 415,

		[ProtoEnum(Name = "REQUESTED_RANGE_NOT_SATISFIABLE", Value = 416)]
		RequestedRangeNotSatisfiable = 416,

		[ProtoEnum(Name = "EXPECTATION_FAILED", Value = 417)]
		ExpectationFailed = 417,

		/// <summary>
		/// The 5xx server-error block runs from 500 to 505 with no gaps.
		/// </summary>
		[ProtoEnum(Name = "INTERNAL_SERVER_ERROR", Value = 500)]
		InternalServerError = 500,

		[ProtoEnum(Name = "NOT_IMPLEMENTED", Value = 501)]
		NotImplemented = 501,

		[ProtoEnum(Name = "BAD_GATEWAY", Value = 502)]
		BadGateway = 502,

		[ProtoEnum(Name = "SERVICE_UNAVAILABLE", Value = 503)]
		ServiceUnavailable = 503,

		[ProtoEnum(Name = "GATEWAY_TIMEOUT", Value = 504)]
		GatewayTimeout = 504,

		[ProtoEnum(Name = "HTTP_VERSION_NOT_SUPPORTED", Value = 505)]
		HttpVersionNotSupported = 505,
	}
}
