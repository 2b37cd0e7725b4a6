using System;
using System.Collections;
using System.Xml;
using ValtaRa.Exceptions;

namespace ValtaRa
{
/*******************************************************************************
 * CTSensorsList provides a list of user defined PRT temperature sensors with
 * coefficients based on the Callandar-Van Dusen model.
 * All classes that inherit from CollectionBase must implement the Indexer
 * ([]) with the specific type of the element. 
*/
	/// <summary>
	/// Summary description for CTSensorList.
	/// </summary>
	[Serializable]
	public class CTSensorList:CollectionBase
	{
		internal const string BxDataVersion="1.0";
		public CTSensorList() { Clear(); }
		public SensorCallendarVanDusen this[int index] { get { return (SensorCallendarVanDusen)
					this.InnerList[index]; } } // Indexer...
		public int Add(SensorCallendarVanDusen sensor) { return this.InnerList.Add(sensor);}
		public void Sort() { 
		try{this.InnerList.Sort();}catch(ArgumentException){}
    	}
		public void CopyTo(Array array,int index) { InnerList.CopyTo(array,index); }
		public CTSensorList(XmlTextReader xmlRd) { ReadValues(xmlRd); }
		internal void ReadValues(XmlTextReader xmlRd)
		{
			// Reading stops at this list's own end element, or at the end of input. Elements with
			// other names are skipped.
			while (xmlRd.Read())
			{
				if (xmlRd.NodeType==XmlNodeType.Element)
				{
					if (xmlRd.Name==typeof(SensorCallendarVanDusen).Name)
					{
						SensorCallendarVanDusen sensor=new SensorCallendarVanDusen(xmlRd);
						this.Add(sensor);
					}
				}
				else if (xmlRd.NodeType==XmlNodeType.EndElement &&
					xmlRd.Name==this.GetType().Name)
				{
					break;
				}
			}
		}
		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(this.GetType().Name.ToString ());
			xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion);
			xmlWr.WriteComment("List of Custom Temperature Sensors");
			foreach (object node in InnerList)
			{
				((SensorCallendarVanDusen) node).WriteValues(xmlWr);
			}
			xmlWr.WriteFullEndElement();
		}

		/// <summary>
		/// Serialize this sensor list to an Xml-formatted string.
		/// </summary>
		/// <returns>The xml-formatted string</returns>
		public string GetXml()
		{
			try
			{
				// A UTF-8 writer makes the XML declaration report utf-8 instead of UTF-16.
				StringWriterWithEncoding strWr=new StringWriterWithEncoding(System.Text.Encoding.UTF8);
				XmlTextWriter xmlWr = new XmlTextWriter(strWr);
				XmlHelpers.InitializeXmlTextWriter(xmlWr);
				this.WriteValues(xmlWr);
				return strWr.ToString();
			}
			catch(Exception ex)
			{
				throw new XmlSerializationException("Xml serialization failed.",ex);
			}
		}

		/// <summary>
		/// Create a new CTSensorList object from a xml-string.
		/// </summary>
		/// <param name="sXML"></param>
		/// <returns></returns>
		public static CTSensorList CreateNewFromXml(string sXML)
		{
			try
			{
				System.IO.StringReader strRd=new System.IO.StringReader(sXML);
				XmlTextReader xmlRd = new XmlTextReader(strRd);
				CTSensorList newLst=new CTSensorList(xmlRd);
				// The readers are closed only on success. Any failure is wrapped in
				// XmlSerializationException.
				xmlRd.Close();
				strRd.Close();
				return newLst;
			}
			catch(Exception ex)
			{
				throw new XmlSerializationException("Xml deserialization failed.",ex);
			}
		}
	}

	/*******************************************************************************
	 * Describes uncertainty specifications.
	*/
	/// <summary>
	/// Summary description for UncertaintySpecs.
	/// </summary>
	[Serializable]
	public class UncertaintySpecs
	{
		[CLSCompliant(false)]
		protected QuantityValue _uncerAdditive;
		[CLSCompliant(false)]
		protected QuantityValue _uncerPercentPart;
		[CLSCompliant(false)]
		protected QuantityValue _uncerMultiplier; //_uncerPercentPart expressed as a fraction.
		[CLSCompliant(false)]
		protected Constants.SuperPosnMethods _spm;
		[CLSCompliant(false)]
		protected System.TimeSpan _time_span;
		[CLSCompliant(false)]
		protected QuantityValue _temperature_multiplier;
		[CLSCompliant(false)]
		protected Range _Temperature_excluderange;

		public UncertaintySpecs(QuantityValue AdditivePart,
			QuantityValue PercentPart,
			Constants.SuperPosnMethods Method, QuantityValue TemperatureCoefficient,
			Range TemperatureExcludeRange, TimeSpan SpecsTimeSpan)
		{
			_spm=Method;
			_time_span=SpecsTimeSpan;

			if(TemperatureCoefficient !=null)
			{
				// The coefficient is entered as percent per degree and stored as a fraction, so 5
				// becomes 0.05. The scaling is applied to the object passed in, before the copy is
				// taken.
				TemperatureCoefficient.Value *= (new Value(0.01, Value.UseAwayFromZeroRounding));
				_temperature_multiplier = new QuantityValue(TemperatureCoefficient);
			}

			if(PercentPart !=null)
			{
				// The percent copy is taken before the scaling, so PercentPart keeps the value the
				// user entered, for example 2. _uncerMultiplier then holds the fraction, 0.02.
				_uncerPercentPart = new QuantityValue(PercentPart);
				PercentPart.Value *= (new Value(0.01, Value.UseAwayFromZeroRounding));
				_uncerMultiplier = new QuantityValue(PercentPart);
			}

			if(AdditivePart !=null)
			{
				_uncerAdditive = new QuantityValue(AdditivePart);
			}

			if(TemperatureExcludeRange !=null)
			{ 
				_Temperature_excluderange = new Range(TemperatureExcludeRange);
			}
		}

		public UncertaintySpecs(QuantityValue AdditivePart,
			QuantityValue PercentPart,
			Constants.SuperPosnMethods Method, QuantityValue TemperatureCoefficient, Range TemperatureExcludeRange)
		{
			_spm=Method;
			_time_span=TimeSpan.Zero;

			if(TemperatureCoefficient !=null)
			{
				// Same conversion as the full constructor: percent per degree is scaled by 0.01
				// before it is stored.
				TemperatureCoefficient.Value *= (new Value(0.01, Value.UseAwayFromZeroRounding));
				_temperature_multiplier = new QuantityValue(TemperatureCoefficient);
			}

			if(PercentPart !=null)
			{
				_uncerPercentPart = new QuantityValue(PercentPart);
				// The copy is taken before the scaling here too, so the percent and the fraction
				// stay consistent.
				PercentPart.Value *= (new Value(0.01, Value.UseAwayFromZeroRounding));
				_uncerMultiplier = new QuantityValue(PercentPart);
			}

			if(AdditivePart !=null)
			{
				_uncerAdditive = new QuantityValue(AdditivePart);
			}

			if(TemperatureExcludeRange !=null)
			{ 
				_Temperature_excluderange = new Range(TemperatureExcludeRange);
			}
		}
		public UncertaintySpecs(QuantityValue AdditivePart,
			QuantityValue PercentPart,
			Constants.SuperPosnMethods Method)
		{
			if(AdditivePart !=null)
			{
				_uncerAdditive = new QuantityValue(AdditivePart);
			}

			if(PercentPart !=null)
			{
				_uncerPercentPart = new QuantityValue(PercentPart);
				// Only additive and percent parts are set here, so the temperature term of Get
				// never applies to these specs.
				PercentPart.Value *= (new Value(0.01, Value.UseAwayFromZeroRounding));
				_uncerMultiplier = new QuantityValue(PercentPart);
			}

			_spm=Method;
			_temperature_multiplier = null;
			_Temperature_excluderange = null;
			_time_span = TimeSpan.Zero;
		}
		public UncertaintySpecs()
		{
			_uncerAdditive = null;
			_uncerPercentPart = null;
			_uncerMultiplier = null;
			_spm = Constants.SuperPosnMethods.Sum;
			_temperature_multiplier = null;
			_Temperature_excluderange = null;
			_time_span = TimeSpan.Zero;
		}
		/// <summary>
		/// A null source leaves every field at its default, and _spm then holds the enum's default
		/// value rather than Sum.
		/// </summary>
		public UncertaintySpecs(UncertaintySpecs specs)
		{
			if(specs==null) return;

			_spm=specs._spm;
			_time_span=specs._time_span;

			if(specs._temperature_multiplier !=null)
			{
				_temperature_multiplier =
					new QuantityValue(specs._temperature_multiplier);
			}

			if(specs._uncerMultiplier !=null)
			{ _uncerMultiplier = new QuantityValue(specs._uncerMultiplier); }
			if(specs._uncerPercentPart !=null)
			{ _uncerPercentPart = new QuantityValue(specs._uncerPercentPart); }

			if(specs._uncerAdditive !=null)
			{ _uncerAdditive = new QuantityValue(specs._uncerAdditive); }

			if(specs._Temperature_excluderange !=null)
			{
				_Temperature_excluderange = new Range(specs._Temperature_excluderange);
			}
		}
		/// <summary>
		/// Additive Part Uncertainty.
		/// Units _MUST_ be set.
		/// </summary>
		public QuantityValue AdditivePart
		{
			set { _uncerAdditive = value; }
			get { return _uncerAdditive; }
		}

		/// <summary>
		/// Percentage Part.
		/// As a percent of the actual reading.  It is the value the user entered.
		/// Units are not used in this housekeeping;  value=percent;
		/// </summary>
		public QuantityValue PercentPart
		{
			set {
				_uncerPercentPart = value;
				// The value must not be null. The fraction is kept next to the percent, so 3 is
				// stored as 3 and 0.03.
				_uncerMultiplier = new QuantityValue(value.Unit, value.Value*(new Value(0.01, Value.UseAwayFromZeroRounding)));
			}
			get { return _uncerPercentPart; }
		}
		
		/// <summary>
		///  Sets the sum method for the uncertainty specs
		/// </summary>
		public Constants.SuperPosnMethods SuperPosMethod
		{
			set {_spm=value;}
			get {return _spm;}
		}
		
		/// <summary>
		/// The Temperature Coefficient as a percentage of the reading per deg out of the ExcludeRange.
		/// It is a percentage since the value set/read by it percents, ie, 5 is 5-percent.
		/// </summary>
		public QuantityValue TemperatureCoefficient
		{
			// The setter takes percent and stores a fraction, and the getter multiplies by 100
			// again. A round trip therefore gives back the entered percent, such as 5.
			set {_temperature_multiplier=new QuantityValue(
					value.Unit, value.Value*(new Value(0.01, Value.UseAwayFromZeroRounding)));}
			get { if(this._temperature_multiplier !=null) {
					return new QuantityValue(_temperature_multiplier.Unit,
											 _temperature_multiplier.Value*(new Value(100.0, Value.UseAwayFromZeroRounding)));
				} return null; }
		}
		/// <summary>
		/// The Range outside of which one has to multiply the temperature coefficient times
		/// the difference between the temperature and this range.
		/// </summary>
		public Range TemperatureExcludeRange
		{
			set{_Temperature_excluderange=new Range(value);}
			get{ return _Temperature_excluderange;}
		}
		
		/// <summary>
		/// The timespan over which the specs are valid.
		/// </summary>
		public System.TimeSpan SpecsTimeSpan
		{
			set {_time_span=value;}
			get { return _time_span;}
		}
		
		/// <summary>
		/// Returns true if the current compareDate is within the timespan of the specification
		/// The specification date is some variable added to the CalibrationDate.
		/// </summary>
		/// <param name="CalibrationDate"></param>
		/// <param name="comparisonDate"></param>
		/// <returns></returns>
		public bool IsSpecsValid(DateTime CalibrationDate, DateTime comparisonDate)
		{
			// A zero span means the specs never expire.
			if(this._time_span==TimeSpan.Zero) return true;
			if(comparisonDate < CalibrationDate) return false;
			// The end boundary is inclusive, so a comparison exactly one span after calibration is
			// still valid.
			if((this._time_span)<(comparisonDate.Subtract(CalibrationDate))) return false;
			return true;
		}

		/// <summary>
		/// The uncertainty at the reading alone, without a temperature term.
		/// </summary>
		public QuantityValue Get(QuantityValue rdng)
		{
			return Get(rdng, null, this._spm);
		}

		public QuantityValue Get(QuantityValue rdng,QuantityValue temperature)
		{
			return Get(rdng, temperature, this._spm);
		}
		
		/// <summary>
		/// Returns the combined uncertainty considering the sum method, if 
		/// the rdng and temperatuer is present.  If the units are different then the
		/// rdng unit is assumed.  
		/// </summary>
		/// <param name="rdng"></param>
		/// <returns></returns>
		public QuantityValue Get(QuantityValue rdng, QuantityValue temperature, Constants.SuperPosnMethods spm)
		{
			// NaN marks an absent part, so the switch below can tell "not given" apart from zero.
			double local_additive_part = 
				((_uncerAdditive != null) ? 
				(_uncerAdditive.GetNewDeltaUnit(rdng.Unit)).Value.Reading : double.NaN);
			double mult_part = double.NaN;

			if(_uncerMultiplier !=null) {
				// The reading's magnitude times the fraction gives the relative part. For example,
				// 200 with 0.5 percent (0.005) gives 1.0, which is then converted to the reading's
				// delta unit.
				double r = Math.Abs(((double)rdng.GetNewUnit(_uncerMultiplier.Unit).Value))*_uncerMultiplier.Value.RawReading;
				mult_part = (new QuantityValue(_uncerMultiplier.Unit,
					new Value(r,Value.UseAwayFromZeroRounding))
					).GetNewDeltaUnit(rdng.Unit).Value.Reading;
			}

			// If one part is present, the missing one is taken as zero. If both are absent, both
			// stay NaN, and the result is NaN for either method.
			if(!double.IsNaN(local_additive_part) || !double.IsNaN(mult_part))
			{  //If only one is present, then one can use it blindly.
				if(double.IsNaN(local_additive_part) || double.IsNaN(mult_part))
				{
					if(double.IsNaN(local_additive_part)) local_additive_part=0.0;
					if(double.IsNaN(mult_part)) mult_part=0.0;
				}
			}


			switch(spm)	{
				case Constants.SuperPosnMethods.Sum:
					local_additive_part=mult_part+local_additive_part;
					break;
				// With Maximum, a NaN on either side makes the comparison false, so the additive
				// part is kept. Only one NaN can remain when the other is also NaN.
				case Constants.SuperPosnMethods.Maximum:
					if (local_additive_part < mult_part)
						local_additive_part = mult_part;
					break;
			}

			if(temperature !=null && _temperature_multiplier !=null && _Temperature_excluderange!=null)
			{
				if(temperature.Value.IsIllegalValue==false && _temperature_multiplier.Value.IsIllegalValue==false)
				{
					// Inside the exclude range the distance stays zero, so the temperature term
					// adds nothing.
					double temperature_rdng = 0;
					if(temperature<_Temperature_excluderange.LowQty)
					{
						// The distance is measured from the nearer bound only. With a range of 18
						// to 28 and a temperature of 30, the distance is 2.
						temperature_rdng = (_Temperature_excluderange.LowQty-temperature).GetNewDeltaUnit(_Temperature_excluderange.LowQty.Unit).Value.Reading;
					}
					if(temperature>_Temperature_excluderange.HighQty)
					{
						temperature_rdng = (temperature-_Temperature_excluderange.HighQty).GetNewDeltaUnit(_Temperature_excluderange.HighQty.Unit).Value.Reading;
					}

					// Reading magnitude times coefficient times distance. For example, 10 times
					// 0.01 times 2 adds 0.2 to the combined uncertainty.
					double r= Math.Abs(rdng.GetNewUnit(_temperature_multiplier.Unit).Value.RawReading)*_temperature_multiplier.Value.RawReading;
					QuantityValue temperature_specs=new QuantityValue(_temperature_multiplier.Unit, 
						new Value(r, Value.UseAwayFromZeroRounding));			
					temperature_specs.Value*=(new Value(temperature_rdng, Value.UseAwayFromZeroRounding));

					local_additive_part+=temperature_specs.GetNewDeltaUnit(rdng.Unit).Value.RawReading;
				}
			}

			// The value is built from its string form so that its resolution follows the printed
			// digits. It is capped below at 5 decimals.
			Value value=new Value(local_additive_part.ToString (), Value.UseAwayFromZeroRounding);
			if(value.Resolution > 5)
			{
				value.Resolution=5;
			}
			return new QuantityValue(rdng.Unit, value);
		}
		
		/// <summary>
		/// Returns the value of sqrt(x1^2 + x2^2) and the resolution will be the smaller of the two.
		/// </summary>
		/// <param name="x1">The first number</param>
		/// <param name="x2">The second number, if its units are different than x1, then x2's units will be converted to x1</param>
		/// <returns></returns>
		public static QuantityValue SqrtSum(QuantityValue x1, QuantityValue x2)
		{
			// A null input gives null, not zero, so callers must handle a missing term.
			if(x1==null || x2==null) return null;

			if(x1.Value.IsIllegalValue || x2.Value.IsIllegalValue)
		    {
				// An illegal input gives NaN with the maximum resolution instead of throwing.
				return new QuantityValue(x1.Unit, double.NaN, int.MaxValue);
			}

			QuantityValue x2_c = x2.GetNewUnit(x1.Unit);

			// For example, 3 and 4 combine to 5. The result keeps the finer of the two
			// resolutions.
			double newrdng=Math.Sqrt(Math.Pow(x1.Value.RawReading,2) + Math.Pow(x2_c.Value.RawReading,2));
			return new QuantityValue(x1.Unit, newrdng, ( (x1.Value.Resolution<x2_c.Value.Resolution) ? x1.Value.Resolution : x2_c.Value.Resolution) );
		}
	}
/*************************************************************
 * Describes error limits for error computation.
 * Since this information can be both displayed and printed ! ! ! ! * the Resolution information is needed.
 * @see TalbedexCalData.EQuality.TalbedexMaxErrorLimits for more information.
*/
	/// <summary>
	/// Summary description for MaximumErrorLimits.
	/// </summary>
	[Serializable]
	public class MaximumErrorLimits
	{
		private Constants.ErrorLimitTypes _type;
		private int _resolution;
   		
		/// <summary>
		/// FractionOfSpecs limits cannot be rebuilt from the constant and relative parts, so this
		/// value is stored on its own.
		/// </summary>
		private double _RejectIfCombined; // The _RejectIfCombined can _almost_always be
		//determined from the _RejectIfConstant and the _RejectIfRelative,
		//but, not for FractionOfSpecs. Therefore I've maintained both data.
		//I use the _RejectIfCombined mainly to compare with other AdjustIf and
		// RejectIf values, specifically in the UUT and UUR cases.

		private double _RejectIfConstant;
		private double _RejectIfRelative;

		private double _AdjustIf;
		private double _DoNotAdjustIf;
		private double _AdjustTo;
  		
		private double _ExceptionTrigger;
		UncertaintySpecs _specs;
		private ErrCalculation _calculation;
		private Range _inputRange;
		private Range _outputRange;

		public MaximumErrorLimits()
		{}

		public MaximumErrorLimits(UncertaintySpecs specs, ErrCalculation calculation
			,Range inputRange, Range outputRange)
		{
			_calculation = calculation;
			_specs = specs;
			_inputRange=inputRange;
			_outputRange=outputRange;
			// The limit type follows the calculation's display type when a calculation is given.
			if(calculation !=null) _type=(Constants.ErrorLimitTypes) calculation.DisplayErrorType;
			else _type=Constants.ErrorLimitTypes.AbsoluteValues;
			_resolution=2;
			_RejectIfCombined=Double.NaN;
			_RejectIfConstant=Double.NaN;
			_RejectIfRelative=Double.NaN;
			_AdjustIf=Double.NaN;
			_DoNotAdjustIf=Double.NaN;
			_AdjustTo=Double.NaN;
			_ExceptionTrigger=Double.NaN;
		}

		public MaximumErrorLimits(MaximumErrorLimits limits)
		{
			// With a null source, the limits keep C# defaults, which are zeros, not the NaN
			// markers set by the other constructor.
			if(limits==null) { return; }

			_type=limits._type;
			_resolution=limits._resolution;
			_RejectIfCombined=limits._RejectIfCombined;
			_RejectIfConstant=limits._RejectIfConstant;
			_RejectIfRelative=limits._RejectIfRelative;
			_AdjustIf=limits._AdjustIf;
			_DoNotAdjustIf=limits._DoNotAdjustIf;
			_AdjustTo=limits._AdjustTo;
			_ExceptionTrigger=limits._ExceptionTrigger;
			// Specs, calculation and ranges are shared with the source, not copied.
			_specs=limits._specs;
			_calculation=limits._calculation;
			_inputRange=limits._inputRange;
			_outputRange=limits._outputRange;
		}

		/// <summary>
		/// The Uncertainty Specifications
		/// </summary>
		public UncertaintySpecs Specs
		{
			set { _specs=value; }
			get { return _specs; }
		}

		public ErrCalculation ErrorCalculation
		{
			set { _calculation=value; }
			get { return _calculation; }
		}

		public Range InputRange
		{ set {_inputRange =value;} get { return _inputRange;}}

		public Range OutputRange
		{ set { _outputRange = value;} get {return _outputRange;}}

		public Constants.ErrorLimitTypes ValuesType
		{
			// Except for FractionOfSpecs, the calculation's display type overrides the stored
			// type.
			get { if(_type==Constants.ErrorLimitTypes.FractionOfSpecs || _calculation ==null) return _type;
				else return (Constants.ErrorLimitTypes)_calculation.DisplayErrorType;
			}
			set { 
				if(value==Constants.ErrorLimitTypes.FractionOfSpecs &&
					_specs==null) throw new System.Exception("MaximumErrorLimits:ValuesType, use of FractionOfSpecs with no specs given!");
				// With a calculation present, only FractionOfSpecs is stored. Other types are
				// ignored because the getter reports the calculation's type.
				if(value==Constants.ErrorLimitTypes.FractionOfSpecs || _calculation==null)
				{ _type = value; }
			}
		}
		
		public int Resolution
		{
			set { _resolution=value;}
			get { return _resolution;}
		}
		
		public bool  IsCombinedError()
		{
			if(_calculation.DisplayErrorType==Constants.MeasErrorTypes.PercentOfReading ||
				_calculation.DisplayErrorType==Constants.MeasErrorTypes.PercentOfRate)
				return false;
			// Combined means both a legal constant and a nonzero legal relative part are present.
			if(RejectIfConstant.IsIllegalValue==false) 
			{
				if(RejectIfRelative.IsIllegalValue==false && (double)RejectIfRelative!=0.0)
				{
					return true;
				}
			}
			return false;
		}

		public Value RejectIfCombined(Value reading)
		{
			if(_calculation.DisplayErrorType==Constants.MeasErrorTypes.PercentOfReading ||
				_calculation.DisplayErrorType==Constants.MeasErrorTypes.PercentOfRate)
			{	
				// For percent-of-reading and percent-of-rate, the relative part is already the
				// limit.
				return Value.ValueWithPreRounding(_RejectIfRelative,_resolution,Value.UseAwayFromZeroRounding);
			}
			else if(_calculation.DisplayErrorType==Constants.MeasErrorTypes.Absolute)
			{
				double relativePart=0.0;
				if(reading.Reading!=0.0) 
				{ relativePart=_RejectIfRelative/100.0*Math.Abs(reading.Reading); }
				return Value.ValueWithPreRounding(_RejectIfConstant+relativePart,_resolution,Value.UseAwayFromZeroRounding);
			}
			else if(_calculation.DisplayErrorType==Constants.MeasErrorTypes.PercentOfSpan)
			{
				double result=0;
				if(_calculation.ReferenceSide==ErrCalculation.ReferenceSides.OUTPUT)
				{
					if(reading.Reading !=0.0 && Math.Abs(_outputRange.Span)>0.0)
					{
						// The relative error is expressed as percent of the output span. For
						// example, 0.5 percent of 50 over a span of 100 gives 0.25, plus the
						// constant.
						result=_RejectIfRelative/100.0*Math.Abs(reading.Reading)/Math.Abs(_outputRange.Span)*100.0;
					}
				}
				else // INPUT
				{
					if(reading.Reading !=0.0 && Math.Abs(_inputRange.Span)>0.0)
					{
						result=_RejectIfRelative/100.0*Math.Abs(reading.Reading)/Math.Abs(_inputRange.Span)*100.0;
					}
				}
				return Value.ValueWithPreRounding(_RejectIfConstant+result,_resolution, Value.UseAwayFromZeroRounding);
			}
			// For any other display type, no combined limit exists and NaN is returned.
			return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
		}

		public Value RejectIfConstant
		{
			set 
			{ if(value.IsIllegalValue) { _RejectIfConstant=Double.NaN; }
              else {_RejectIfConstant=value.RawReading;}
			}
			get { return new Value(_RejectIfConstant, Value.UseAwayFromZeroRounding); }
		}
		
		public Value RejectIfRelative
		{
			set 
			{ if(value.IsIllegalValue) { _RejectIfRelative=Double.NaN; }
			  else {_RejectIfRelative=value.RawReading;}
			}
			get { return new Value(_RejectIfRelative, Value.UseAwayFromZeroRounding); }
		}

		public Value AdjustIf
		{
			set 
			{ if(value.IsIllegalValue) { _AdjustIf=Double.NaN; }
			  else { _AdjustIf=Math.Abs(value.RawReading); }
			}
			get { return new Value(_AdjustIf, Value.UseAwayFromZeroRounding); }
		}

		public Value DoNotAdjustIf
		{
			set 
			{ if(value.IsIllegalValue) { _DoNotAdjustIf=Double.NaN; }
			else { _DoNotAdjustIf=Math.Abs(value.RawReading);}
			}
			get { return new Value(_DoNotAdjustIf, Value.UseAwayFromZeroRounding); }
		}

		public Value AdjustTo
		{
			set 
			{ if(value.IsIllegalValue) { _AdjustTo=Double.NaN; }
			else {_AdjustTo=Math.Abs(value.RawReading);}
			}
			get { return new Value(_AdjustTo, Value.UseAwayFromZeroRounding); }
		}
		public Value ExceptionTrigger
		{
			set 
			{ if(value.IsIllegalValue) { _ExceptionTrigger=Double.NaN; }
			  else { _ExceptionTrigger=Math.Abs(value.RawReading);}
			}
			get { return new Value(_ExceptionTrigger, Value.UseAwayFromZeroRounding); }
		}

		/// <summary>
		/// Returns a list of error limit coordinates as double[2] pairs which can
		/// be plotted, starting at the low value of the input range.
		/// </summary>
		/// <param name="numberOfCoordinates">The number of intervals the input range is divided into.</param>
		/// <returns>The list of coordinate pairs, or null if a reject coordinate could not be generated.</returns>
		public System.Collections.Generic.List<double[]> ErrorLimitCoordinates(int numberOfCoordinates)
		{
			System.Collections.Generic.List<double[]> retval=new System.Collections.Generic.List<double[]>();

			if(_calculation.ReferenceSide==ErrCalculation.ReferenceSides.OUTPUT)
			{
				// The loop runs numberOfCoordinates + 1 times and includes both ends of the input
				// range. Zero gives a single point at the low end.
				double x_increment=_inputRange.Span/(double)numberOfCoordinates;
				double x=_inputRange.Low.Reading; // i.e., start at low value of current range.

				for(int i=0;i<=numberOfCoordinates;i++)
				{
					// On the output side, the limit is evaluated at the corrected output but
					// plotted against the input x.
					double toutput_value=_calculation.CorrectValue(x);
					Value rj_value=this.RejectIfCombined(
						new Value(toutput_value, Value.UseAwayFromZeroRounding));
					// Any negative limit discards the whole curve, not just that point.
					if(rj_value.Reading<0.0) return null; // no reject coordinates.

					double[] nest=new double[2];
					nest[0]=x; nest[1]=rj_value.Reading;
					retval.Add(nest);
					x+=x_increment;
				}
			}
			else
			{
				double x_increment=_inputRange.Span/(double)numberOfCoordinates;
				double x=_inputRange.Low.Reading; // i.e., start at low value of current range.

				for(int i=0;i<=numberOfCoordinates;i++)
				{
					Value rj_value=this.RejectIfCombined(
						new Value(x, Value.UseAwayFromZeroRounding));
					if(rj_value.Reading<0.0) return null; // no reject coordinates.

					double[] nest=new double[2];
					nest[0]=x; nest[1]=rj_value.Reading;
					retval.Add(nest);
					x+=x_increment;
				}
			} 

			return retval;
		}

		/// <summary>
		/// Convert this MaximumLimits object entirely to absolute values, using x to convert relative limits
		/// to absolute.  x should be representative of the reading, as this value is used to compute the
		/// specifications and thus the absolute values.  Uses whatever the actual uncertainty specifications
		/// are to compute absolute values.
		/// </summary>
		/// <param name="rdng"></param>
		/// <returns></returns>
		public MaximumErrorLimits ToAbsolute(QuantityValue rdng) 
		{
			// Non-FractionOfSpecs limits return this same instance, not a copy, so callers must
			// not modify the result.
			if(this._type != Constants.ErrorLimitTypes.FractionOfSpecs) return this;
			else {
				MaximumErrorLimits clone=new MaximumErrorLimits(_specs, _calculation, _inputRange, _outputRange);
				// This requires _specs to be set. The temperature term is skipped by passing null.
				Value fromspecs=_specs.Get(rdng, null).Value;
				// The clone's type is set after construction, so the clone's constructor never
				// sees FractionOfSpecs.
				clone.ValuesType = Constants.ErrorLimitTypes.AbsoluteValues;
				clone._AdjustIf = (double)(fromspecs*this.AdjustIf);
				clone._AdjustTo = (double)(fromspecs*this.AdjustTo);
				clone._DoNotAdjustIf = (double)(fromspecs*this.DoNotAdjustIf);
				clone._ExceptionTrigger = (double)(fromspecs*this.ExceptionTrigger);
				// Each fraction is scaled by the specs value. For example, a fraction of 2 with
				// specs of 0.05 gives a limit of 0.1.
				double fraction = (double.IsNaN(_RejectIfConstant) ? 0.0 : _RejectIfConstant) +
					(double.IsNaN(_RejectIfRelative) ? 0.0 : _RejectIfRelative);
				clone._RejectIfCombined = ((double) fromspecs)*fraction;
				clone._RejectIfConstant = clone._RejectIfCombined;
				clone._RejectIfRelative = 0.0;
				clone._resolution = (new Value(clone._RejectIfCombined, Value.UseAwayFromZeroRounding)).Resolution;
				return clone;
			}
		}
		/// <summary>
		/// Convert this MaximumLimits object entirely to absolute values, using x to convert relative limits
		/// to absolute.  x should be representative of the reading, as this value is used to compute the
		/// specifications and thus the absolute values.  Uses whatever the actual uncertainty specifications
		/// are to compute absolute values.
		/// </summary>
		/// <param name="rdng"></param>
		/// <returns></returns>
		public MaximumErrorLimits ToAbsolute(double rdng)
		{
			if(this._type != Constants.ErrorLimitTypes.FractionOfSpecs) return this;
			else
			{
				// The reading is given the additive part's unit, so AdditivePart must be set.
				return this.ToAbsolute(new QuantityValue(_specs.AdditivePart.Unit, rdng, int.MaxValue));
			}
		}

/////////////////// XML ///////////////////////////////////
		internal MaximumErrorLimits(XmlTextReader xmlRd)
		{	_type=(Constants.ErrorLimitTypes) CFHelpers.ParseEnum(typeof (Constants.ErrorLimitTypes), xmlRd.GetAttribute("ValuesType"));
			Resolution=XmlConvert.ToInt32(xmlRd.GetAttribute("Resolution"));
			// A single RejectIf attribute is split into constant or relative according to the
			// type. The other part is set to zero.
			if(xmlRd.GetAttribute ("RejectIf") != null)
			{
				if(_type==Constants.ErrorLimitTypes.AbsoluteValues ||
					_type==Constants.ErrorLimitTypes.PercentOfSpan)
				{ 
					// Absolute and percent-of-span limits keep RejectIf as the constant.
					RejectIfConstant = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute ("RejectIf")), Value.UseAwayFromZeroRounding);
					RejectIfRelative = new Value(0.0, Value.UseAwayFromZeroRounding);
				}
				else { 
					RejectIfRelative=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute ("RejectIf")), Value.UseAwayFromZeroRounding);
					RejectIfConstant = new Value(0.0, Value.UseAwayFromZeroRounding);
				}
			}
			else {
				if(xmlRd.GetAttribute ("RejectIfConstant")!=null)
					RejectIfConstant=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute ("RejectIfConstant")), Value.UseAwayFromZeroRounding);
				else
					RejectIfConstant=new Value(0.0, Value.UseAwayFromZeroRounding);
				
				if(xmlRd.GetAttribute ("RejectIfRelative")!=null)
					RejectIfRelative=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute ("RejectIfRelative")), Value.UseAwayFromZeroRounding);
				else
					RejectIfRelative=new Value(0.0, Value.UseAwayFromZeroRounding);
			}
			// These four attributes must be present, or XmlConvert throws. A written NaN reads
			// back as NaN.
			AdjustIf=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute ("AdjustIf")), Value.UseAwayFromZeroRounding);
			DoNotAdjustIf=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("DoNotAdjustIf")), Value.UseAwayFromZeroRounding);
			AdjustTo=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("AdjustTo")), Value.UseAwayFromZeroRounding);
			ExceptionTrigger=new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("ExceptionTrigger")), Value.UseAwayFromZeroRounding);

			if(CalnProcsList.XMLFileVersionNumber < 1.6)
			{ //In earlier version the AdjustIF etc were in percent.  For the case of FractionOfSpecs, these
				//percentages have to be converted to regular fractions.
				Value rj=new Value(1.0, Value.UseAwayFromZeroRounding); //1.0 in case the below is zero.
				// The constant is checked last, so when both parts are nonzero the constant wins
				// as the divisor.
				if(!double.IsNaN((double)this.RejectIfRelative) && (double)this.RejectIfRelative !=0.0) rj=this.RejectIfRelative;
				if(!double.IsNaN((double)this.RejectIfConstant) && (double)this.RejectIfConstant !=0.0) rj=this.RejectIfConstant;

				// For example, AdjustIf 0.1 with a constant of 0.2 becomes 0.5. The result is kept
				// to 6 significant digits.
				Value rtn=new Value((double)(this.AdjustIf/rj), Value.UseAwayFromZeroRounding);
				rtn.SignificantNumbers=6;
				this.AdjustIf=new Value((double)rtn, rtn.Resolution,Value.UseAwayFromZeroRounding);

				Value out1=new Value((double)(this.DoNotAdjustIf/rj), Value.UseAwayFromZeroRounding);
				out1.SignificantNumbers=6;
				this.DoNotAdjustIf=new Value((double)out1, out1.Resolution,
					Value.UseAwayFromZeroRounding);
				Value adj=new Value((double)(this.AdjustTo/rj), Value.UseAwayFromZeroRounding);
				adj.SignificantNumbers=6;
				this.AdjustTo=new Value((double)adj, adj.Resolution,Value.UseAwayFromZeroRounding);
			}
		}

		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(this.GetType().Name.ToString ());
			xmlWr.WriteAttributeString("ValuesType",_type.ToString());
			xmlWr.WriteAttributeString("Resolution",XmlConvert.ToString(_resolution));
			xmlWr.WriteAttributeString("RejectIfConstant",XmlConvert.ToString(_RejectIfConstant));
			xmlWr.WriteAttributeString("RejectIfRelative",XmlConvert.ToString(_RejectIfRelative));
			xmlWr.WriteAttributeString("AdjustIf",XmlConvert.ToString(_AdjustIf));
			xmlWr.WriteAttributeString("DoNotAdjustIf",XmlConvert.ToString(_DoNotAdjustIf));
			xmlWr.WriteAttributeString("AdjustTo",XmlConvert.ToString(_AdjustTo));
			xmlWr.WriteAttributeString("ExceptionTrigger",XmlConvert.ToString(_ExceptionTrigger));

			
			if(_calculation !=null)
			{
				_calculation.WriteValues(xmlWr);
			}
			if(_specs !=null)
			{
				throw new System.NotImplementedException();
			}
			xmlWr.WriteEndElement();
		}		
	}
}
