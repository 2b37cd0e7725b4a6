/*
 * Callback signature delivering a Conversion.MiscInfo status from the calibrator.
 */
using Conversion;

namespace IPC
{
	public delegate void MiscInfoDelegate(object sender, Conversion.MiscInfo info);
}
