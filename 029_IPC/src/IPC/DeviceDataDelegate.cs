/*
 * Callback signature delivering device data together with its ResultsCollection.
 */
using Conversion;

namespace IPC
{
	public delegate void DeviceDataDelegate(object sender, DeviceDataDef device, ResultsCollection result);
}
