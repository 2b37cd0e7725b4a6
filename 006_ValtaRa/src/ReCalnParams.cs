using System;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for ReCalnParams.
	/// </summary>
	[Serializable]
	public struct ReCalnParams
	{
		public double Const;
		public double Factor;
      
		/// <summary>
		/// Using 'unitDest' and 'unitSrce', a recalculation parameters are determined and assigned to the related
		/// internal variables
		/// </summary>
		public ReCalnParams(MeasUnit unitDest, MeasUnit unitSrce)
		{
		      // Maps source readings straight to destination units. For °F to °C: Const = (0 * 1.8
		      // - 1 * 32) / 1.8 = -17.78 and Factor = 1 / 1.8, so 212 gives 100. A source Factor
		      // of zero gives infinite or NaN results.
		      Const=(unitDest.Const * unitSrce.Factor- unitDest.Factor * unitSrce.Const) / unitSrce.Factor;
		      Factor=unitDest.Factor / unitSrce.Factor;
		}
	} //end of struct ReCalnParams
} //end of namespace ValtaRa
