/*
 * Callback signature delivering calibrator information for a specific ValtaRa.Calibrator.
 */
namespace IPC
{
	public delegate void CalInfoDelegate(object sender, ValtaRa.Calibrator calibrator, Conversion.CalibratorInfoDef info);
}
