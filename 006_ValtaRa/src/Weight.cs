/*
 * Represents a weight module whose nominal and conventional masses come from its Specs. Each value
 * is moved into the requested unit with ChangeDeltaUnit, which treats the mass as a difference.
 */
using System;
using System.Xml;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for Weight.
	/// </summary>
	[Serializable]
	public class Weight:MeasModule
	{
		public Weight():base(int.MinValue,int.MinValue)
		{
		}
		public Weight(int dbcodeModule, int dbcodeModel):base(dbcodeModule,dbcodeModel)
		{
		}

		#region XML
		public Weight(XmlTextReader xmlRd) :base(xmlRd)
		{
		}
		#endregion

		public QuantityValue GetConventionalMass(MeasUnit measunit)
		{
			QuantityValue qVal;
			// Any exception from Specs or the unit change is swallowed, and null is returned.
			try
			{
				qVal=Specs.GetConventionalMass();

				if(qVal!=null)
					qVal.ChangeDeltaUnit(measunit);

				return qVal;
			}
			catch
			{
				return null;
			}
		}

		public QuantityValue GetNominalMass(MeasUnit measunit)
		{
			QuantityValue qVal;
				// Unlike GetConventionalMass, exceptions here reach the caller; a null from Specs
				// is returned as is.
				qVal = Specs.GetNominalMass();
				if(qVal!=null)
					qVal.ChangeDeltaUnit(measunit);
				return qVal;
		}		

	
	} //end of class Weight
} //end of namespace ValtaRa
