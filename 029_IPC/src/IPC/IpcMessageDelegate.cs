/*
 * Callback signature receiving a raw IPC Message for dispatch.
 */
using Conversion;

namespace IPC
{
	public delegate void IpcMessageDelegate(Message msg);
}
