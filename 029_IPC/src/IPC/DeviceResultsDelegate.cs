/*
 * Callback signature delivering one ValtaRa.EventResult for the instrument identified by a BCPIK.
 */
using Conversion;

namespace IPC
{
	public delegate void DeviceResultsDelegate(object sender, ValtaRa.EventResult Result, BCPIK ik);
}
