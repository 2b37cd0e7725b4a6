using System;
using System.Xml;
using System.Xml.Serialization;
using ValtaRa.Constants;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for MeasModule.
	/// </summary>
	[Serializable]
	public class MeasModule:Module
	{
		/// <summary>
		/// These attributes let XmlSerializer accept each specs subtype as an item of Specs.
		/// </summary>
		[XmlArrayItem(Type = typeof(UncertaintySpecs))]
		[XmlArrayItem(Type = typeof(ModuleSpecs))]
		[XmlArrayItem(Type = typeof(PressureModuleSpecs))]
		[XmlArrayItem(Type = typeof(ElectricalModuleSpecs))]
		[XmlArrayItem(Type = typeof(TemperatureModuleSpecs))]
		public ModuleSpecsList Specs=new ModuleSpecsList();
	
		/// <summary>
		/// int.MinValue serves as the database code for instances that have no database record.
		/// </summary>
		public MeasModule():base(int.MinValue,int.MinValue)
		{
		}
		public MeasModule(int dbcodeModule, int dbcodeModel):base(dbcodeModule,dbcodeModel)
		{
		}

		/// <summary>
		/// This procedure return the uncertainty for the given reading,rdngEntity
		/// IOblockType and temperature.
		/// </summary>
		/// <param name="rdngValue">rdngValue at which (using rdngValue.unit 
		/// specification range is determined) you want to calculate uncertainty</param>
		public QuantityValue GetUncertaintyValue(IOBlock rdngEntity, QuantityValue rdngValue,QuantityValue envTemp,QuantityValue RjTemp,DateTime CalibrationDate,DateTime UseDate)
		{
			// A missing spec or an exception while looking one up both yield NaN with
			// int.MaxValue, so callers see "no uncertainty" rather than an error.
			ModuleSpecs ModuleSpecifications;
		//Calculate the uncertainty for the given reading
			try
			{
				ModuleSpecifications = Specs.GetSpecs(rdngValue,rdngEntity,CalibrationDate,UseDate);
				//	This condition indicates that there is no valid uncertainty specification for
				//	the enteredValue for entered IOBlock for this module.
				if(ModuleSpecifications==null)
				{
					//this happens when there is no specified accuracy for this module
					return new QuantityValue(rdngValue.Unit,Double.NaN, int.MaxValue);
				}
			}
			catch
			{
				return new QuantityValue(rdngValue.Unit,Double.NaN, System.Int32.MaxValue);
			}

			if(ModuleSpecifications is PressureModuleSpecs)
			{
				return((PressureModuleSpecs)ModuleSpecifications).GetReadingSpecs(rdngValue,envTemp);
			}
			else if(ModuleSpecifications is ElectricalModuleSpecs)
			{
				return((ElectricalModuleSpecs)ModuleSpecifications).GetReadingSpecs(rdngValue,envTemp);
			}
			else if(ModuleSpecifications is TemperatureModuleSpecs)
			{
				// Temperature specs also need the reference junction temperature and the
				// calibrator model code taken from Calr.
				return((TemperatureModuleSpecs)ModuleSpecifications).GetReadingSpecs(rdngValue,envTemp,RjTemp,(Constants.Calibrators)Calr.ModelCode);
			}
			else if(ModuleSpecifications is ValueModuleSpecs)
			{
				return((ValueModuleSpecs)ModuleSpecifications).GetReadingSpecs(rdngValue,envTemp);
			}
			else if(ModuleSpecifications is MassModuleSpecs)
			{
				return((MassModuleSpecs)ModuleSpecifications).GetReadingSpecs(rdngValue,envTemp);
			}
			else
			{
				// A spec type not listed above also gives the NaN result.
				return new QuantityValue(rdngValue.Unit,Double.NaN, int.MaxValue);
			}

		}





		#region XML
		public MeasModule(XmlTextReader xmlRd):base(xmlRd)
		{
		}
		#endregion



	} //end of classMeasModule
} //end of namespace ValtaRa
