/*
 * Collects preset sensors by reflection. Each public static field of SensorCallendarVanDusen whose
 * declared type is exactly that class is read and added to a new list, in the order GetFields
 * returns the fields.
 */
using System;
using System.Reflection;
using ValtaRa;
using ValtaRa.Constants;
using ValtaRa.Exceptions;

namespace ValtaRa
{
	/// <summary>
	/// Enumeration of calibration type sensors
	/// </summary>
	[Serializable]
	public class CTSensors
	{
		public static CTSensorList GetUserList()
		{
			CTSensorList list = new CTSensorList();

			FieldInfo[] info = typeof(SensorCallendarVanDusen).GetFields(BindingFlags.Public | BindingFlags.Static);

			for (int i=0; i<info.Length; i++)
			{
				if (info[i].FieldType.Equals(typeof(SensorCallendarVanDusen)))
				{
					list.Add((SensorCallendarVanDusen)info[i].GetValue(null));
				}
			}

			return list;
		}
	}
}
