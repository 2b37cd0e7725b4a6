/*
 * Callback signature reporting an IpcmError raised inside the IPC layer.
 */
using Conversion;

namespace IPC
{
	public delegate void IpcErrorDelegate(IpcmError error);
}
