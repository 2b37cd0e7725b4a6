using System;
using System.Xml;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for RefSensor.
	/// </summary>
	[Serializable]
	public class RefSensor:MeasModule
	{
		/// <summary>
		/// int.MinValue is used for both codes when there is no database record.
		/// </summary>
		public RefSensor():base(int.MinValue,int.MinValue)
		{
		}
		public RefSensor(int dbcodeModule, int dbcodeModel):base(dbcodeModule,dbcodeModel)
		{
		}

		#region XML
		/// <summary>
		/// Reads only the attributes that Module handles.
		/// </summary>
		public RefSensor(XmlTextReader xmlRd): base(xmlRd)
		{
		}
		#endregion
	} //end of class
} //end of namespace ValtaRa
