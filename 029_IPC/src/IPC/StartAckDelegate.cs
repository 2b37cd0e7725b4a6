/*
 * Callback signature delivering the driver's StartAck after a start request.
 */
using Conversion;

namespace IPC
{
	public delegate void StartAckDelegate(object sender, StartAck ack);
}
