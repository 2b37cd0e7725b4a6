using System;

namespace ValtaRa
{
	/// <summary>
	/// Structure of total list of available sensors type
	/// </summary>
	[Serializable]
	public struct SensorStruct
	{
		public int Code; // unique code of this sensor
		public Constants.SensorFamilies Family; // family name (thermocouple..., CVD)
		public string CalibIntName; // calibrator's internal name
		public string CalibratorName; // calibrator's user's name

			public SensorStruct(int code, Constants.SensorFamilies family, string name, string real)
			{
			Code = code;
			Family = family;
			CalibIntName = name;
			CalibratorName = real;
			}
		
		public override string ToString()
		{
			// Lists show the calibrator's internal name.
			return CalibIntName;
		}
	}
}
