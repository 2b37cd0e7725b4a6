/*
 * Holds a static catalog of units, each grouped by quantity code and tied to a reference unit
 * code. Each unit's Const and Factor give its value from the reference unit as Const + Factor *
 * reading. GetUnitList gathers every such field by reflection into a MeasUnitsList.
 */
using System;
using System.Reflection;

namespace ValtaRa
{
	/// <summary>
	/// ReCalnParams combines two units of one quantity: from C to F, Const = (32*1 - 1.8*0)/1 = 32
	/// and Factor = 1.8/1 = 1.8, so 100 °C gives 212 °F; from kPa to bar, Factor = 0.01, so 100 kPa
	/// gives 1 bar.
	/// </summary>
	[Serializable]
	public class Unit
	{
		//measurement code, unit code, symbol, factor, const, refcode
		//micro amp
		public static MeasUnit uA = new MeasUnit(-1, -82, "µA", 1000000.0, 0.0, -4);
		//milli amp
		public static MeasUnit mA = new MeasUnit(-1, -3, "mA", 1000.0, 0.0, -4);
		//amps
		public static MeasUnit A = new MeasUnit(-1, -4, "A", 1.0, 0.0, -4);
		//microvolt
		public static MeasUnit uV = new MeasUnit(-1, -81, "µV", 1000000.0, 0.0, -2);
		//milivolt
		public static MeasUnit mV = new MeasUnit(-1, -1, "mV", 1000.0, 0.0, -2);
		//volt
		public static MeasUnit V = new MeasUnit(-1, -2, "V", 1.0, 0.0, -2);
		//kelvin
		public static MeasUnit K = new MeasUnit(-3, -12, "K", 1.0, 273.15, -10);
		//fahrenheit
		public static MeasUnit F = new MeasUnit(-3, -11, "°F", 1.8, 32.0, -10);
		//celsius
		public static MeasUnit C = new MeasUnit(-3, -10, "°C", 1.0, 0.0 , -10);
		//millibar
		public static MeasUnit mbar = new MeasUnit(-2, -23, "mbar", 10.0, 0.0, -21);
		//bar
		public static MeasUnit bar = new MeasUnit(-2, -24, "bar", 0.01, 0.0, -21);
		//kilopascal
		public static MeasUnit kPa = new MeasUnit(-2, -21, "kPa", 1.0, 0.0, -21);
		//psi
		public static MeasUnit psi = new MeasUnit(-2, -13, "psi", 0.145037737730209, 0.0, -21);
		//kilo-ohm
		public static MeasUnit kohm = new MeasUnit(-1, -83, "kohm", 0.001, 0.0, -70);
		//ohm
		public static MeasUnit ohm = new MeasUnit(-1, -70, "ohm", 1.0, 0.0, -70);
		//kilohertz
		public static MeasUnit kHz = new MeasUnit(-1, -6, "kHz", .001, 0.0, -5);
		//hertz
		public static MeasUnit Hz = new MeasUnit(-1, -5, "Hz", 1.0, 0.0, -5);
		//Percent
		public static MeasUnit Percent = new MeasUnit(-8, -60, "%", 1.0, 0.0, -60);
		//State
		public static MeasUnit STATE = new MeasUnit(-12, -105, "", 1.0, 0.0, -105);
		//pH
		public static MeasUnit PH = new MeasUnit(-13, -104, "pH", 1.0, 0.0, -104);

		/// <summary> 
		/// Используя зеркало возвращаем объекты-единицы измерения, экземпляры класса MeasUnit
		/// </summary>
		public static MeasUnitsList GetUnitList()
		{
			MeasUnitsList unitsList = new MeasUnitsList();



			// Reflection returns the public static fields in no guaranteed order, so callers
			// needing an order can call MeasUnitsList.Sort (descending by quantity code, then unit
			// code).
			FieldInfo[] flds = typeof(Unit).GetFields(BindingFlags.Static | BindingFlags.Public);

			for (int i = 0; i < flds.Length; i++)
			{
				// Only MeasUnit fields are taken. The fields are not readonly and are read at call
				// time, so a reassigned unit shows up, and each entry is a boxed copy of the
				// struct.
				if (flds[i].FieldType.Equals(typeof(MeasUnit)))
				{
					unitsList.Add((MeasUnit)flds[i].GetValue(null));
				}
			}

			return unitsList;
		}
	}
}
