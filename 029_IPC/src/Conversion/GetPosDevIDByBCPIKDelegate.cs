/*
 * Callback signature that resolves a BCPIK XML string and calibrator to a ValtaRa.Instrument.
 */
namespace Conversion
{
	public delegate ValtaRa.Instrument GetPosDevIDByBCPIKDelegate(string BCPIKxml, ValtaRa.Calibrator calibID);
}
