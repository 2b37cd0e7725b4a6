using System;
using System.Xml.Serialization;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for ModuleSpecs.
	/// </summary>
	[Serializable]
	public abstract class ModuleSpecs:UncertaintySpecs
	{
		/// <summary>
		/// Specification based off a range and a function of digits.
		/// </summary>
		public Range Range; // range of specification
		public Constants.IOMethods DataIOMethod;    // one of units defined in 'IOKind'
		public Range OperatingTemperature;  // operating temperature range
		public Constants.SpecsCalcAlgorithms SpecsCalcAlgorithm;

		
		/// <summary>
		/// Every specs object starts with the DEFAULT calculation algorithm.
		/// </summary>
		public ModuleSpecs()
		{
			SpecsCalcAlgorithm = Constants.SpecsCalcAlgorithms.DEFAULT;
		}
		public ModuleSpecs(UncertaintySpecs specs):base(specs)
		{
			SpecsCalcAlgorithm = Constants.SpecsCalcAlgorithms.DEFAULT;
		}
	}//end of class ModuleSpecs


	/// <summary>
	/// GENERAL SPECIAL CASES
	/// </summary>
	[Serializable]
	public class ValueModuleSpecs:ModuleSpecs
	{
		/// <summary>
		/// constructors
		/// </summary>
		public ValueModuleSpecs()
		{
		}
		public ValueModuleSpecs(UncertaintySpecs specs)
					:base(specs)
		{
		}

		/// <summary>
		/// Calculate the uncertainty at given reading rdngValue .
		/// "rdngValue" of "double.NaN" is considered an over-the-range error
		/// and handled automatically by this function.
		/// </summary>
		public QuantityValue GetReadingSpecs(QuantityValue rdngValue,QuantityValue envTemp)
		{
			//If the rdngValue equals null
			if(rdngValue == null)
			{
				// A null reading gives null, not a NaN value.
				return null;
			//If our reading value is NaN due to an error being found, which is then
			//handled by this case and any calling case should respect this handling.
			}else if(rdngValue.Value.IsIllegalValue)
			{//report OVER
				// An illegal reading is reported as over range: a NaN value in the reading's unit.
				return new QuantityValue (rdngValue.Unit, new Value (Double.NaN, Value.UseAwayFromZeroRounding));
			}
			else
				return Get(rdngValue,envTemp,_spm);
		}
	} //end of class ValueModuleSpecs

	/// <summary>
	/// GENERAL SPECIAL CASES
	/// </summary>
	[Serializable]
	public class MassModuleSpecs:ModuleSpecs
	{
		/// <summary>
		/// constructors
		/// </summary>
		public MassModuleSpecs()
		{
		}
		public MassModuleSpecs(UncertaintySpecs specs)
			:base(specs)
		{
		}

		/// <summary>
		/// Calculate the uncertainty at given reading rdngValue .
		/// "rdngValue" of "double.NaN" is considered an over-the-range error
		/// and handled automatically by this function.
		/// </summary>
		public QuantityValue GetReadingSpecs(QuantityValue rdngValue,QuantityValue envTemp)
		{
			//If the rdngValue equals null
			if(rdngValue == null)
			{
				return null;
				//If our reading value is NaN due to an error being found, which is then
				//handled by this case and any calling case should respect this handling.
			}
			else if(rdngValue.Value.IsIllegalValue)
			{//report OVER
				// An illegal reading is reported as over range: a NaN value in the reading's unit.
				return new QuantityValue (rdngValue.Unit, new Value (Double.NaN, Value.UseAwayFromZeroRounding));
			}
			else
				return Get(rdngValue,envTemp,_spm);
		}
	} //end of class MassModuleSpecs

	/// <summary>
	/// PRESSURE SPECIAL CASES
	/// </summary>
	[Serializable]
	public class PressureModuleSpecs:ModuleSpecs
	{
		/// <summary>
		/// type sensors abs/Gauge/Diff
		/// </summary>
		public Constants.PressureTypes PressureType;

		/// <summary>
		/// constructors
		/// </summary>
		public PressureModuleSpecs()
		{
		}
		public PressureModuleSpecs(UncertaintySpecs specs, Constants.PressureTypes pressureType)
			:base(specs)
		{
			// Pressure type records whether the sensor is absolute, gauge or differential.
			PressureType=pressureType;
		}

		/// <summary>
		/// Calculate the uncertainty at given reading rdngValue .
		/// "rdngValue" of "double.NaN" is considered an over-the-range error
		/// and handled automatically by this function.
		/// </summary>
		public QuantityValue GetReadingSpecs(QuantityValue rdngValue,QuantityValue envTemp)
		{
			//If the rdngValue equals null
			if(rdngValue == null)
				return null;
			//If our reading value is NaN due to an error being found, which is then
			//handled by this case and any calling case should respect this handling.
			if(rdngValue.Value.IsIllegalValue)
			{//report OVER
				// An illegal reading is reported as over range: a NaN value in the reading's unit.
				return new QuantityValue(rdngValue.Unit,new Value (Double.NaN, Value.UseAwayFromZeroRounding));
			}
			else
				return Get(rdngValue,envTemp,_spm);
		}
	} //end of class PressureModuleSpecs

	/// <summary>
	/// ELECTRICAL SPECIAL CASES
	/// This class will be used to keep the uncertainty specifications for
	/// electrical unit, keeps the wire count along with its specifications.
	/// </summary>
	[Serializable]
	public class ElectricalModuleSpecs:ModuleSpecs
	{
		public Constants.WireCounts WireCount;

		/// <summary>
		/// constructors
		/// </summary>
		public ElectricalModuleSpecs()
		{
		}

		public ElectricalModuleSpecs(UncertaintySpecs specs, Constants.WireCounts wire_count)
			:base(specs)
		{
			// The wire count is kept together with the specs it applies to.
			WireCount=wire_count;
		}
		
		/// <summary>
		/// Calculate the uncertainty at given reading rdngValue .
		/// "rdngValue" of "double.NaN" is considered an over-the-range error
		/// and handled automatically by this function.
		/// </summary>
		public QuantityValue GetReadingSpecs(QuantityValue rdngValue,QuantityValue envTemp)
		{
			//If the rdngValue equals null
			if(rdngValue == null)
				return null;
			//If our reading value is NaN due to an error being found, which is then
			//handled by this case and any calling case should respect this handling.
			if(rdngValue.Value.IsIllegalValue)
			{
				// An illegal reading is reported as over range: a NaN value in the reading's unit.
				return new QuantityValue(rdngValue.Unit,new Value (Double.NaN, Value.UseAwayFromZeroRounding));
			}
			else
				return Get(rdngValue,envTemp,_spm);
		}
	} //end of class ElectricalModuleSpecs
} //end of namespace ValtaRa
