/*
 * Callback signature reporting a CalibIntError together with its sender.
 */
using Conversion;

namespace IPC
{
	public delegate void ErrorDelegate(object sender, CalibIntError error);
}
