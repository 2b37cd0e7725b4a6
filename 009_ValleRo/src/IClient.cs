namespace ValleRo
{
    /// <summary>
    /// interface for data presenting (GUI) forms
    /// </summary>
	public interface IClient
	{
        /// <summary>
        /// Client keeps alive connection to server object by calling this method.
        /// </summary>
		void Ping();

        /// <summary>
        /// Sends message to client. Client shows messages to user.
        /// </summary>
        void ShowMessage(string caption, string message);
	}
}
