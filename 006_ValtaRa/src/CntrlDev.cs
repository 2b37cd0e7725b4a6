using System;
using ValtaRa.DevCom;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for CntrlDev.
	/// </summary>
	[Serializable]
	public class CntrlDev:MeasModule
	{
		/// <summary>
		/// Stays null until communication parameters are assigned.
		/// </summary>
		public ComParams Connection=null;

		/// <summary>
		/// int.MinValue is used for both codes when the device has no database record.
		/// </summary>
		public CntrlDev():base(int.MinValue,int.MinValue)
		{
		}
		public CntrlDev(int dbcodeModule, int dbcodeModel):base(dbcodeModule,dbcodeModel)
		{
		}
	} //end of class CntrlDev
} //end of namespace ValtaRa
