namespace Vellelia.CWSI.Domain.CommonApi
{
    /// <summary>
    /// This class holds constant <see simplesectsep=":" cref="string"/> values for transfering content in handshake.
    /// </summary>
    public static class HandshakeHeaders
    {
        /// <summary>
        /// Header names used as keys in the connection handshake; both sides must use the same
        /// spelling, so renaming breaks older peers.
        /// </summary>
        public const string ServerApiVersion = "ServerApiVersion";
        public const string ClientType = "ClientType";
        public const string UserName = "UserName";
        public const string Description = "Description";
        public const string Secret = "Secret";
        public const string Guid = "Guid";
    }
}
