namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
	using ProtoBuf;

	#region Usings

	#endregion

	/// <summary>
	/// MessageMetadata
	/// </summary>
	[ProtoContract]
	public class MessageMetadata
	{
		/// <summary>
		/// API version of client
		/// </summary>
		[ProtoMember(1)]
		public byte ClientApiVersion { get; set; }

		/// <summary>
		/// Client type
		/// </summary>
		[ProtoMember(2)]
		public ClientType ClientType { get; set; }

		/// <summary>
		/// Client method
		/// </summary>
		[ProtoMember(3)]
		public ClientMethod ClientMethod { get; set; }

		/// <summary>
		/// Server method
		/// </summary>
		[ProtoMember(4)]
		public ServerMethod ServerMethod { get; set; }
	}
}
