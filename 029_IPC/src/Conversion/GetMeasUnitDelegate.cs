/*
 * Callback signature that maps an integer unit code to a ValtaRa.MeasUnit.
 */
namespace Conversion
{
	public delegate ValtaRa.MeasUnit GetMeasUnitDelegate(int unit);
}
