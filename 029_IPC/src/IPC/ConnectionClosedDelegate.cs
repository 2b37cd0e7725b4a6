/*
 * Callback signature raised when the connection closes, carrying only the sender.
 */
namespace IPC
{
	public delegate void ConnectionClosedDelegate(object sender);
}
