using System;
using System.Xml;

namespace ValtaRa
{
	/// <summary>
	/// Holds the reject limits of one calibration test, either as absolute values or as fractions
	/// of the uncertainty specs; ToAbsolute turns the latter into absolute limits for a given
	/// reading.
	/// </summary>
	[Serializable()]
	public class ScaleErrorLimits
	{
		//2013-10-07 change Values from Value to double to prevent rounding
		private ValtaRa.Constants.ErrorLimitTypes _type;
		private Value _RejectIfScaleError1;
		private Value _RejectIfScaleError2;
		private Value _RejectIfScaleError3;
		private Value _RejectIfScaleError4;
		private Value _RejectIfScaleError5;
		private Value _RejectIfScaleError6;
		private Value _RejectIfScaleError7;
		private Value _RejectIfScaleError8;
		private Value _RejectIfScaleError9;
		private Value _RejectIfScaleError10;
		private double _RejectIfRepeatabilityStdDevError; //4.5 permil FractionOfMPE
		private double _RejectIfMinimumWeightUncertError; //4.5 permil FractionOfMPE
		private int _RejectIfMinimumWeightUncertErrorResolution;
		private int _MinimumWeightKValue;
		private double _USP41RepeatabilityAccuracyLimit;
		private int _USP41RepeatabilityAccuracyLimitResolution;
		private double _USP41STDReplacementFactor;
		private int _USP41STDReplacementFactorResolution;

		//2005-10-10 add FractionOfSpecs to Constants.ErrorLimitTypes enum
		//----------------------------------------------------------------------
		//extra variables needed for FractionOfSpecs
		private UncertaintySpecs _specs;
		//needed for display values (like for Process & Repeatability)
		private ErrCalculation _calculation;

		//2005-10-27 for the grid the digits after the decimal dot
		internal int _Resolution;

		/// <summary>
		/// default constructor
		/// </summary>
		public ScaleErrorLimits(){}

		/// <summary>
		/// constructor
		/// </summary>
		/// <param name="specs"></param>
		/// <param name="calculation"></param>
		public ScaleErrorLimits(UncertaintySpecs specs, ErrCalculation calculation)
		{
			// The calculation is stored before the type is derived from it; with no calculation
			// the limits start out as absolute values.
			_calculation = calculation;
			_specs = specs;
			if (calculation != null)
			{
				_type = (ValtaRa.Constants.ErrorLimitTypes)calculation.DisplayErrorType;
			}
			else
			{
				_type = ValtaRa.Constants.ErrorLimitTypes.AbsoluteValues;
			}

			// NaN marks a limit as unset; every scale error limit starts unset and uses
			// away-from-zero rounding.
			_RejectIfScaleError1 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError2 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError3 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError4 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError5 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError6 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError7 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError8 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError9 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfScaleError10 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			_RejectIfRepeatabilityStdDevError = double.NaN; //4.5 permil FractionOfMPE
			_RejectIfMinimumWeightUncertError = double.NaN; //4.5 permil FractionOfMPE
			// Default resolutions and the k value of 3 hold until a setter or the XML reader
			// replaces them.
			_RejectIfMinimumWeightUncertErrorResolution = 3;
			_MinimumWeightKValue = 3;
			_USP41RepeatabilityAccuracyLimit = double.NaN;
			_USP41RepeatabilityAccuracyLimitResolution = 2;
			_USP41STDReplacementFactor = double.NaN;
			_USP41STDReplacementFactorResolution = 2;
		}

		//2005-10-07 make clone for testres.Clone()
		/// <summary>
		/// copyconstructor
		/// </summary>
		/// <param name="limits"></param>
		public ScaleErrorLimits(ScaleErrorLimits limits)
		{
			// A null source leaves every field at its default, so the scale error Values stay null
			// and WriteValues would fail on them.
			if(limits == null) return;
			_type = limits._type;
			//REL-8344
			_RejectIfScaleError1 = limits._RejectIfScaleError1;
			_RejectIfScaleError2 = limits._RejectIfScaleError2;
			_RejectIfScaleError3 = limits._RejectIfScaleError3;
			_RejectIfScaleError4 = limits._RejectIfScaleError4;
			_RejectIfScaleError5 = limits._RejectIfScaleError5;
			_RejectIfScaleError6 = limits._RejectIfScaleError6;
			_RejectIfScaleError7 = limits._RejectIfScaleError7;
			_RejectIfScaleError8 = limits._RejectIfScaleError8;
			_RejectIfScaleError9 = limits._RejectIfScaleError9;
			_RejectIfScaleError10 = limits._RejectIfScaleError10;
			_RejectIfRepeatabilityStdDevError = limits._RejectIfRepeatabilityStdDevError; //4.5 permil FractionOfMPE
			_RejectIfMinimumWeightUncertError = limits._RejectIfMinimumWeightUncertError; //4.5 permil FractionOfMPE
			_RejectIfMinimumWeightUncertErrorResolution = limits._RejectIfMinimumWeightUncertErrorResolution;
			_MinimumWeightKValue = limits._MinimumWeightKValue;
			_USP41RepeatabilityAccuracyLimit = limits._USP41RepeatabilityAccuracyLimit;
			_USP41RepeatabilityAccuracyLimitResolution = limits._USP41RepeatabilityAccuracyLimitResolution;
			_USP41STDReplacementFactor = limits._USP41STDReplacementFactor;
			_USP41STDReplacementFactorResolution = limits._USP41STDReplacementFactorResolution;
			//--------------------------------------------------------------------------
			//extra variables needed for FractionOfSpecs
			_specs = limits._specs;
			//needed for display values (like for Process & Repeatability)
			_calculation = limits._calculation;
		}
		//2005-10-05 introduce fraction of specs
		public UncertaintySpecs Specs
		{
			get{return _specs;}
			set{_specs = value;}
		}
		//2005-10-21 move it inside, because Clone of TestResult would mess it up
		public ErrCalculation ErrorCalculation
		{
			get{return _calculation;}
			set{_calculation = value;}
		}
		//2005-10-13 overwrite the _type if there is a ErrorCalculation given !
		public ValtaRa.Constants.ErrorLimitTypes ValuesType
		{
			get
			{
				//2005-10-13 overwrite the _type if there is a ErrorCalculation given !
				if(_type == ValtaRa.Constants.ErrorLimitTypes.FractionOfSpecs
					|| _calculation == null) return _type;

				// Unless the stored type is FractionOfSpecs, an attached calculation decides the
				// reported type, so the getter can differ from _type.
				return (ValtaRa.Constants.ErrorLimitTypes)_calculation.DisplayErrorType;
			}
			set
			{
				// FractionOfSpecs needs specs to scale against, so it is refused while _specs is
				// null.
				if(value == ValtaRa.Constants.ErrorLimitTypes.FractionOfSpecs
					&& _specs == null) throw new Exception("MaximumErrorLimits:ValuesType, use of FractionOfSpecs with no specs given!");

				// While a calculation is attached, any type other than FractionOfSpecs is ignored,
				// because the getter would report the calculation's type anyway.
				if(value == ValtaRa.Constants.ErrorLimitTypes.FractionOfSpecs
					|| _calculation == null)_type = value;
			}
		}
		public Value RejectIfScaleError1
		{
			get{return _RejectIfScaleError1;}
			set
			{
				// An illegal value is stored as an unset NaN limit; any other value is stored as
				// its magnitude with its own resolution, so -0.5 becomes 0.5.
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError1 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError1 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}

			}
		}
		public Value RejectIfScaleError2
		{
			get{return _RejectIfScaleError2;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError2 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError2 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError3
		{
			get{return _RejectIfScaleError3;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError3 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError3 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError4
		{
			get{return _RejectIfScaleError4;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError4 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError4 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError5
		{
			get{return _RejectIfScaleError5;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError5 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError5 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError6
		{
			get{return _RejectIfScaleError6;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError6 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError6 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError7
		{
			get{return _RejectIfScaleError7;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError7 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError7 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError8
		{
			get{return _RejectIfScaleError8;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError8 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError8 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError9
		{
			get{return _RejectIfScaleError9;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError9 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError9 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfScaleError10
		{
			get{return _RejectIfScaleError10;}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfScaleError10 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				else
				{
					_RejectIfScaleError10 = new Value(Math.Abs(value.RawReading), value.Resolution, Value.UseAwayFromZeroRounding);
				}
			}
		}
		public Value RejectIfRepeatabilityStdDevError
		{
			//2013-10-07 change Values from Value to double to prevent rounding
			get{return new Value(_RejectIfRepeatabilityStdDevError.ToString(), Value.UseAwayFromZeroRounding);}
			set
			{
				if(value.IsIllegalValue)
				{
					_RejectIfRepeatabilityStdDevError = double.NaN;
				}
				else
				{
					//2013-10-07 change Values from Value to double to prevent rounding
					_RejectIfRepeatabilityStdDevError = Math.Abs(value.RawReading);
				}
			}
		}
		public Value RejectIfMinimumWeightUncertError
		{
			//2013-10-07 change Values from Value to double to prevent rounding
			get{ return new Value(_RejectIfMinimumWeightUncertError,
                                  _RejectIfMinimumWeightUncertErrorResolution,
                                  Value.UseAwayFromZeroRounding); }
			set
			{
				if(value.IsIllegalValue)
				{
					//2013-10-07 change Values from Value to double to prevent rounding
					_RejectIfMinimumWeightUncertError = double.NaN;
				}
				else
				{
					//2013-10-07 change Values from Value to double to prevent rounding
					_RejectIfMinimumWeightUncertError = Math.Abs(value.RawReading);
					// The resolution is only taken over from a legal value; setting an illegal
					// value keeps the previous resolution.
					_RejectIfMinimumWeightUncertErrorResolution = value.Resolution;
				}
			}
		}
		/// <summary>
		/// Defaults to 3 in the constructor and when the XML attribute is missing.
		/// </summary>
		public int MinimumWeightKValue
		{
			get { return _MinimumWeightKValue; }
			set { _MinimumWeightKValue = value; }
		}
		public Value USP41RepeatabilityAccuracyLimit
		{
			//2013-10-07 change Values from Value to double to prevent rounding
			get { return new Value(_USP41RepeatabilityAccuracyLimit,
                                   _USP41RepeatabilityAccuracyLimitResolution,
                                   Value.UseAwayFromZeroRounding); }
			set
			{
				if (value.IsIllegalValue)
				{
					//2013-10-07 change Values from Value to double to prevent rounding
					_USP41RepeatabilityAccuracyLimit = double.NaN;
				}
				else
				{
					//2013-10-07 change Values from Value to double to prevent rounding
					_USP41RepeatabilityAccuracyLimit = Math.Abs(value.RawReading);
					_USP41RepeatabilityAccuracyLimitResolution = value.Resolution;
				}
			}
		}
		public Value USP41STDReplacementFactor
		{
			//2013-10-07 change Values from Value to double to prevent rounding
			get { return new Value(_USP41STDReplacementFactor,
                                   _USP41STDReplacementFactorResolution,
                                   Value.UseAwayFromZeroRounding); }
			set
			{
				if (value.IsIllegalValue)
				{
					_USP41STDReplacementFactor = double.NaN;
				}
				else
				{
					_USP41STDReplacementFactor = Math.Abs(value.RawReading);
					_USP41STDReplacementFactorResolution = value.Resolution;
				}
			}
		}
		public int RejectIfMinimumWeightUncertErrorResolution
		{
			get { return _RejectIfMinimumWeightUncertErrorResolution; }
			set { _RejectIfMinimumWeightUncertErrorResolution = value; }
		}
		public int USP41RepeatabilityAccuracyLimitResolution
		{
			get { return _USP41RepeatabilityAccuracyLimitResolution; }
			set { _USP41RepeatabilityAccuracyLimitResolution = value; }
		}
		public int USP41STDReplacementFactorResolution
		{
			get { return _USP41STDReplacementFactorResolution; }
			set { _USP41STDReplacementFactorResolution = value; }
		}
		//2005-10-13 This is to get absolute Values out of Specs
		//------------------------------------------------------------
		public ScaleErrorLimits ToAbsolute(QuantityValue rdng)
		{
			// Limits that are not fractions of specs are already absolute and are returned as the
			// same instance, not a copy.
			if(_type != ValtaRa.Constants.ErrorLimitTypes.FractionOfSpecs) return this;

			ScaleErrorLimits limits = new ScaleErrorLimits(_specs,null);
			// The spec value at this reading scales every fractional limit; for example, a spec of
			// 0.02 and a fraction of 0.5 give an absolute limit of 0.01.
			Value calcVal = _specs.Get(rdng,null).Value;

			//DenR00022090 only reject if the error limit is not fraction of specs.
			limits.ValuesType = ValtaRa.Constants.ErrorLimitTypes.AbsoluteValues;
			// The products are written to the fields directly, so the setter does not take the
			// absolute value or turn them back into NaN.
			limits._RejectIfScaleError1	= calcVal*this.RejectIfScaleError1;
			limits._RejectIfScaleError2	= calcVal*this.RejectIfScaleError2;
			limits._RejectIfScaleError3	= calcVal*this.RejectIfScaleError3;
			limits._RejectIfScaleError4	= calcVal*this.RejectIfScaleError4;
			limits._RejectIfScaleError5	= calcVal*this.RejectIfScaleError5;
			limits._RejectIfScaleError6	= calcVal*this.RejectIfScaleError6;
			limits._RejectIfScaleError7	= calcVal*this.RejectIfScaleError7;
			limits._RejectIfScaleError8	= calcVal*this.RejectIfScaleError8;
			limits._RejectIfScaleError9	= calcVal*this.RejectIfScaleError9;
			limits._RejectIfScaleError10 = calcVal*this.RejectIfScaleError10;
			return limits;
		}
		/// <summary>
		/// overloaded ToAbsolute for balances with no reading but stabilityRange
		/// </summary>
		/// <param name="rdng"></param>
		/// <returns></returns>
		public ScaleErrorLimits ToAbsolute(double rdng)
		{
			// A bare number is wrapped in a quantity with the unit of the specs' additive part, so
			// it must be given in that unit.
			if(_type != ValtaRa.Constants.ErrorLimitTypes.FractionOfSpecs) return this;

			// s or m
			//2013-11-21 change signatures
			//need
			return ToAbsolute(new QuantityValue(_specs.AdditivePart.Unit, rdng, int.MaxValue));
		}

		//2005-11-03 Serialization methods for this class
		//-----------------------------------------------------
		//2013-10-07 change Values from Value to double to prevent rounding
		//ScaleErrorRatioLimits is already cleaned because it makes no sense
		internal ScaleErrorLimits(XmlTextReader xmlRd)
		{
			// ValuesType is read first and stored as it is; no specs are set here.
			if(xmlRd.GetAttribute("ValuesType") != null)
			{
				_type = (ValtaRa.Constants.ErrorLimitTypes)CFHelpers.ParseEnum(typeof(ValtaRa.Constants.ErrorLimitTypes),xmlRd.GetAttribute("ValuesType"));
			}
			if (xmlRd.GetAttribute("Resolution") != null)
			{
				// One shared resolution applies to all ten scale error attributes; it stays 0 when
				// the attribute is missing.
				_Resolution = XmlConvert.ToInt32(xmlRd.GetAttribute("Resolution"));
			}
			// The attribute form of the ten limits is read first; child Value elements read
			// further down overwrite these values.
			if (xmlRd.GetAttribute("RejectIfScaleError1") != null)
			{
				this.RejectIfScaleError1 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError1")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError1 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError2") != null)
			{
				this.RejectIfScaleError2 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError2")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError2 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError3") != null)
			{
				this.RejectIfScaleError3 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError3")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError3 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError4") != null)
			{
				this.RejectIfScaleError4 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError4")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError4 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError5") != null)
			{
				this.RejectIfScaleError5 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError5")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError5 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError6") != null)
			{
				this.RejectIfScaleError6 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError6")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError6 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError7") != null)
			{
				this.RejectIfScaleError7 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError7")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError7 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError8") != null)
			{
				this.RejectIfScaleError8 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError8")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError8 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError9") != null)
			{
				this.RejectIfScaleError9 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError9")),
                                                     _Resolution,
                                                     Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError9 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("RejectIfScaleError10") != null)
			{
				this.RejectIfScaleError10 = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfScaleError10")),
                                                      _Resolution,
                                                      Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.RejectIfScaleError10 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			// A missing attribute leaves this limit unset (NaN).
			if (xmlRd.GetAttribute("RejectIfRepeatabilityStdDevError") != null)
			{
				this.RejectIfRepeatabilityStdDevError = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfRepeatabilityStdDevError")),
                                                                  Value.UseAwayFromZeroRounding);
			}
			else
			{
				_RejectIfRepeatabilityStdDevError = double.NaN;
			}
			if (xmlRd.GetAttribute("RejectIfMinimumWeightUncertError") != null)
			{
				this.RejectIfMinimumWeightUncertError = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("RejectIfMinimumWeightUncertError")),
                                                                  Value.UseAwayFromZeroRounding);
			}
			else
			{
				_RejectIfMinimumWeightUncertError = double.NaN;
			}
			if (xmlRd.GetAttribute("MinimumWeightKValue") != null)
			{
				this.MinimumWeightKValue = XmlConvert.ToInt32(xmlRd.GetAttribute("MinimumWeightKValue"));
			}
			else
			{
				this.MinimumWeightKValue = 3;
			}
			if (xmlRd.GetAttribute("RejectIfMinimumWeightUncertErrorResolution") != null)
			{
				this.RejectIfMinimumWeightUncertErrorResolution = XmlConvert.ToInt32(xmlRd.GetAttribute("RejectIfMinimumWeightUncertErrorResolution"));
			}
			else
				// For older methods/environments that don't have the resolution attribute
				if (!this.RejectIfMinimumWeightUncertError.IsIllegalValue)
				{
					// Without a stored resolution, the resolution is taken from the digits of the
					// value's text form.
					this.RejectIfMinimumWeightUncertErrorResolution = new Value(this.RejectIfMinimumWeightUncertError.RawReading.ToString(),
                                                                                Value.UseAwayFromZeroRounding).Resolution;
				}
			if (xmlRd.GetAttribute("USP41RepeatabilityAccuracyLimit") != null)
			{
				this.USP41RepeatabilityAccuracyLimit = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("USP41RepeatabilityAccuracyLimit")),
                                                                 Value.UseAwayFromZeroRounding);
			}
			else
			{
				this.USP41RepeatabilityAccuracyLimit = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("USP41RepeatabilityAccuracyLimitResolution") != null)
			{
				this.USP41RepeatabilityAccuracyLimitResolution = XmlConvert.ToInt32(xmlRd.GetAttribute("USP41RepeatabilityAccuracyLimitResolution"));
			}
			if (xmlRd.GetAttribute("USP41STDReplacementFactor") != null)
			{
				this.USP41STDReplacementFactor = new Value(XmlConvert.ToDouble(xmlRd.GetAttribute("USP41STDReplacementFactor")),
                                                           Value.UseAwayFromZeroRounding);
			}
			else
			{
				// A missing replacement factor defaults to 0.41 rather than unset.
				this.USP41STDReplacementFactor = new Value(0.41, Value.UseAwayFromZeroRounding);
			}
			if (xmlRd.GetAttribute("USP41STDReplacementFactorResolution") != null)
			{
				this.USP41STDReplacementFactorResolution = XmlConvert.ToInt32(xmlRd.GetAttribute("USP41STDReplacementFactorResolution"));
			}
			else
			{
				//resolution of digits after decimal dot
				this.USP41STDReplacementFactorResolution = 2;
			}
			// Older XML has no child Value elements; the NullReferenceException from that case
			// ends reading early and leaves the attribute values in place.
			try
			{
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError1 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError2 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError3 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError4 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError5 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError6 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError7 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError8 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError9 = new Value(xmlRd);
				XmlHelpers.MoveToNext(xmlRd,typeof(Value));
				this.RejectIfScaleError10 = new Value(xmlRd);
			}
			catch(NullReferenceException)
			{
				return;
			}
			//2005-11-22 make it backward compatible
			//--------------------------------------------
			if(xmlRd.Name != typeof(ErrCalculation).Name)
			{
				XmlHelpers.MoveToNext(xmlRd,typeof(ErrCalculation));
			}
			this.ErrorCalculation = new ErrCalculation(xmlRd);
		}
		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			// The element name is the runtime type name, so a subclass writes its own tag.
			xmlWr.WriteStartElement(this.GetType().Name.ToString());
			// The stored _type is written, not the ValuesType getter, so a type overridden by the
			// calculation is not saved.
			xmlWr.WriteAttributeString("ValuesType",this._type.ToString());
			xmlWr.WriteAttributeString("RejectIfRepeatabilityStdDevError",XmlConvert.ToString(_RejectIfRepeatabilityStdDevError));
			xmlWr.WriteAttributeString("RejectIfMinimumWeightUncertError",XmlConvert.ToString(_RejectIfMinimumWeightUncertError));
			xmlWr.WriteAttributeString("MinimumWeightKValue", XmlConvert.ToString(_MinimumWeightKValue));
			xmlWr.WriteAttributeString("RejectIfMinimumWeightUncertErrorResolution", XmlConvert.ToString(_RejectIfMinimumWeightUncertErrorResolution));
			xmlWr.WriteAttributeString("USP41RepeatabilityAccuracyLimit", XmlConvert.ToString(_USP41RepeatabilityAccuracyLimit));
			xmlWr.WriteAttributeString("USP41RepeatabilityAccuracyLimitResolution", XmlConvert.ToString(_USP41RepeatabilityAccuracyLimitResolution));
			xmlWr.WriteAttributeString("USP41STDReplacementFactor", XmlConvert.ToString(_USP41STDReplacementFactor));
			xmlWr.WriteAttributeString("USP41STDReplacementFactorResolution", XmlConvert.ToString(_USP41STDReplacementFactorResolution));
			// The ten limits are written in order as child elements, which is the order the reader
			// expects them in.
			_RejectIfScaleError1.WriteValues(xmlWr);
			_RejectIfScaleError2.WriteValues(xmlWr);
			_RejectIfScaleError3.WriteValues(xmlWr);
			_RejectIfScaleError4.WriteValues(xmlWr);
			_RejectIfScaleError5.WriteValues(xmlWr);
			_RejectIfScaleError6.WriteValues(xmlWr);
			_RejectIfScaleError7.WriteValues(xmlWr);
			_RejectIfScaleError8.WriteValues(xmlWr);
			_RejectIfScaleError9.WriteValues(xmlWr);
			_RejectIfScaleError10.WriteValues(xmlWr);
			//2005-11-22 make it backward compatible
			//--------------------------------------------
			if(_calculation != null) _calculation.WriteValues(xmlWr);
			//Specs do not take care of themself !
			if(_specs != null) throw new NotImplementedException();
			xmlWr.WriteEndElement();
		}
	}
}
