using System;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for RefXMTR.
	/// </summary>
	[Serializable]
	public class RefXMTR:MeasModule
	{
		/// <summary>
		/// int.MinValue is used for both codes when there is no database record.
		/// </summary>
		public RefXMTR():base(int.MinValue,int.MinValue)
		{
		}
		public RefXMTR(int dbcodeModule, int dbcodeModel):base(dbcodeModule,dbcodeModel)
		{
		}
	} //end of class RefXMTR
} //end of namespace ValtaRa
