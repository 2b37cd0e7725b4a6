/*
 * Records the outcome of one calibration repeat: who performed and approved it, when, under which
 * ambient and reference conditions, and a result point list whose concrete type decides how pass,
 * adjust and report questions are answered. The constructors either pick that list type from the
 * procedure attached to an EventResult or wrap precomputed summary values. The XML constructor and
 * ReadValues rebuild everything from a saved record, and WriteValues emits the same element and
 * attribute names that ReadValues expects. Passed branches on the list type through IsSwitch,
 * IsScale and IsCheckList, and otherwise treats the points as transmitter points. Adjust,
 * DoNotAdjust, ToBeReported and AdjustTo read limits through the stored EventResult, so
 * SetEventResult or the XML constructor must have supplied it before those members are used.
 */
using System;
using System.Xml;
using Algorithms;

using Constants = ValtaRa.Constants;

namespace ValtaRa 
{
	/// <summary>
	/// holds the results of one calibration repeat
	/// </summary>
	[System.Serializable]
	public class CalnRepeatResult : IComparable
	{
		public double TaskTime;
		public Constants.CalnPhases CalnPhase = Constants.CalnPhases.AsFound;
		public Constants.RepeatTypes RepeatType;
		/// <summary>
		/// Set to the local clock when the object is built and overwritten by ReadValues.
		/// WriteValues stores it without zone or offset, so the UTC offset and daylight flag are
		/// kept in separate fields.
		/// </summary>
		public DateTime CalnTime = DateTime.Now; 
		public bool ShowDateOnly = false;
		public TimeZone CalnTimeZone = null;
		public bool CalnTimeIsDaylightSavingTime = false;
		/// <summary>
		/// Stays TimeSpan.MinValue unless assigned or present as the CalnTimeUTCOffset attribute
		/// when reading. CalibrationTimeUTCOffsetIncludingDayLightSaving adds an hour to it when
		/// the daylight flag is set.
		/// </summary>
		public TimeSpan CalnTimeUTCOffset = TimeSpan.MinValue;
		public DateTime ApprTime;
		public string CalNote=null;
		public string Technician=null;
		public string Technician2=null;
		public string TechnicianID=null;
		public string TechnicianID2=null;
		public string ApprovedBy=null;
		public QuantityValue InstruTemp=null;
		public QuantityValue EnviTemp=null;
		public QuantityValue EnviTemp2=null;
		public QuantityValue EnviPressure=null;
		public QuantityValue EnviHumidity=null;
		public QuantityValue InCalibratorTemp=null;
		public QuantityValue OutCalibratorTemp=null;
		public QuantityValue RJTemp=null;
		public int RepeatNr;
		public int RepeatCode=0;  
		public Constants.SaveSources SaveSource;
		public string RepeatUFText1=null;
		public string RepeatUFText2=null;
		public string RepeatUFText3=null;
		public string RepeatUFText4=null;
		public string RepeatUFText5=null;
		public bool RepeatUFCheck1=false;
		public bool RepeatUFCheck2=false;
		public bool RepeatUFCheck3=false;
		public bool RepeatUFCheck4=false;
		public bool RepeatUFCheck5=false;

		/// <summary>
		/// Owning event result, used for the certificate number, limits, procedure type and
		/// rounding mode; only SetEventResult and the XML constructor assign it.
		/// </summary>
		private EventResult eventResult=null;
		/// <summary>
		/// Both uncertainty holders start as empty objects, so WriteValues has something to write
		/// unless a caller sets them to null; ReadValues replaces them when an element with a
		/// matching Purpose is found.
		/// </summary>
		public UncertaintyVariable InputUncertainty = new UncertaintyVariable(); 
		public UncertaintyVariable OutputUncertainty = new UncertaintyVariable(); 
		/// <summary>
		/// Its concrete type decides every pass and limit branch below; null until a constructor,
		/// the ResultPoints setter or ReadValues fills it.
		/// </summary>
		private ResultPointsListBase _resultPoints = null;

		internal void SetEventResult(EventResult eventResult)
		{
			this.eventResult = eventResult;
		}
		public EventResult GetEventResult()
		{
			return eventResult;
		}
		/// <summary>
		/// Does nothing when no event result is attached, so a certificate number set before
		/// SetEventResult is not kept anywhere.
		/// </summary>
		public void SetCertNo(string CertNo)
		{
			if (eventResult != null) {
				eventResult.CertNo = CertNo;
			}
		}
		public string GetCertNo()
		{
			if (eventResult != null) {
				return eventResult.CertNo;
			}
			else {
				// An empty string rather than null is returned when no event result is attached.
				return "";
			}
		}

		public CalnRepeatResult()
		{
		}

		/// <summary>
		/// Chooses the point list class from the runtime type of the procedure: transmitter, scale
		/// and checklist procedures get their own lists, and any other procedure gets a switch
		/// list. The event result is handed to the list only; this object's own eventResult field
		/// remains null until SetEventResult is called.
		/// </summary>
		public CalnRepeatResult(EventResult eventResult) : this()
		{
			// initialize the result point list
			if (eventResult.CalnProcedure is CalnProcedureXmtr)
			{
				_resultPoints = new ResultPointsListXmtr(eventResult);
			}
			else if (eventResult.CalnProcedure is CalnProcedureScale)
			{
				_resultPoints = new ResultPointsListScale(eventResult);
			}
			else if (eventResult.CalnProcedure is CalnProcedureCheckList)
			{
				_resultPoints = new ResultCheckList(eventResult);
			}
			else
			{
				// Fallback for every procedure type not matched above, including a null
				// CalnProcedure, which fails each is test.
				_resultPoints = new ResultPointsListSwitch(eventResult);
			}
		}

        /// <summary>
        /// To be used with Transmitters, DP/Differential/Static Switches
        /// </summary>
        public CalnRepeatResult(EventResult eventResult, Value maxDispError, Value zeroError, Value spanError, Value maxHysteresis, Value maxNonConformity, bool incompleteCalibration, Constants.AdditionalErrorStatuses additionalErrorStatus) : this()
		{
			// initialize the result point list
			_resultPoints = new ResultPointsListPreDefCalcXmtr(eventResult, maxDispError, zeroError, spanError, maxHysteresis, maxNonConformity, incompleteCalibration, additionalErrorStatus);
		}

        /// <summary>
        /// To be used for Scales
        /// </summary>
        public CalnRepeatResult(EventResult eventResult, Value maxDispError, Value zeroError, Value spanError, Value maxHysteresis, Value maxNonConformity, Value scaleRepeatabilityStdDeviation, Value scaleMinimumWeightStdDeviation, Value scaleMinimumWeightUncertainty, Value maxAccuracyDispError, Value theoreticalMinimumWeight, Value calculatedMinimumWeight, bool incompleteCalibration, Constants.AdditionalErrorStatuses additionalErrorStatus) : this()
        {
            // initialize the result point list
            _resultPoints = new ResultPointsListPreDefCalcScale(eventResult, maxDispError, zeroError, spanError, maxHysteresis, maxNonConformity, scaleRepeatabilityStdDeviation, scaleMinimumWeightStdDeviation, scaleMinimumWeightUncertainty, maxAccuracyDispError, theoreticalMinimumWeight,calculatedMinimumWeight, incompleteCalibration, additionalErrorStatus);
        }

        /// <summary>
        /// To be used for GST
        /// </summary>
        public CalnRepeatResult(EventResult eventResult, Constants.CheckStatus status, bool incompleteCalibration) : this()
		{
			// initialize the result point list
			_resultPoints = new ResultPointsListPreDefCalcCheckList(eventResult, status, incompleteCalibration);
		}

        /// <summary>
        /// To be used for (Level/Temperature/Vacuum/WeakAcid/Flow) switches
        /// </summary>
        public CalnRepeatResult(EventResult eventResult, Value maxSetPoint, Value maxResetPoint, Value maxSetDeviation, Value maxResetDeviation, Value avgSetDeviation, Value avgResetDeviation, Value avgSetPoint, Value avgResetPoint, Value minDeadBand, Value maxDeadBand, Value stdSetDeviation, Value stdResetDeviation, Value avgDeadband, Value stdDevDeadband, Value minSetPoint, Value minResetPoint, Value maxPositiveSetErr, Value maxNegativeSetErr, Value maxPositiveResetErr, Value maxNegativeResetErr, Value stdSetDeviationOfAvg, Value stdResetDeviationOfAvg, Value stdDeadbandOfAvg, bool incompleteCalibration, Constants.AdditionalErrorStatuses additionalErrorStatus) : this()
		{
			// initialize the result point list
			_resultPoints = new ResultPointsListPreDefCalcSwitch(eventResult, maxSetPoint, maxResetPoint, maxSetDeviation, maxResetDeviation, avgSetDeviation, avgResetDeviation, avgSetPoint, avgResetPoint, minDeadBand, maxDeadBand, stdSetDeviation, stdResetDeviation, avgDeadband, stdDevDeadband, minSetPoint, minResetPoint, maxPositiveSetErr, maxNegativeSetErr, maxPositiveResetErr, maxNegativeResetErr, stdSetDeviationOfAvg, stdResetDeviationOfAvg, stdDeadbandOfAvg, incompleteCalibration, additionalErrorStatus);
		}

		/// <summary>
		/// Get Results list content
		/// </summary>
		public ResultPointsListBase ResultPoints
		{
			get { return _resultPoints; }
			// Replacing the list changes what IsSwitch, IsScale and IsCheckList report, and with
			// it which branch the pass and limit checks take.
			set { _resultPoints = value; }
		}

		public bool IsSwitch()
		{
			// Type test with as: true for ResultPointsListSwitch and any class derived from it. A
			// null list gives false for all three tests, which sends Passed and the limit checks
			// into the transmitter branch.
			return (_resultPoints as ResultPointsListSwitch) != null;
		}

		public bool IsScale()
		{
			return (_resultPoints as ResultPointsListScale) != null;
		}

		public bool IsCheckList()
		{
			return (_resultPoints as ResultCheckList) != null;
		}

		/// <summary>
		/// True when either side of the instrument function is a temperature block with a
		/// thermocouple sensor whose reference junction is set. The input is checked before the
		/// output, and a missing event result or instrument function gives false.
		/// </summary>
		public bool IsRjInUse()
		{
			if (eventResult == null)
			{
				return false;
			}

			if (eventResult.InstruFunction == null)
			{
				return false;
			}

			if (eventResult.InstruFunction.Input is IOBlockTemperature)
			{
				IOBlockTemperature iotemp = eventResult.InstruFunction.Input as IOBlockTemperature;
				if ((iotemp.TempSensor is SensorTC) && (((SensorTC) iotemp.TempSensor).RJ != null))
				{
					return true;
				}
			}

			if (eventResult.InstruFunction.Output is IOBlockTemperature)
			{
				IOBlockTemperature iotemp = eventResult.InstruFunction.Output as IOBlockTemperature;
				if ((iotemp.TempSensor is SensorTC) && ((SensorTC)iotemp.TempSensor).RJ != null)
				{
					return true;
				}
			}

			return false;
		}

		protected ErrCalculation.ReferenceSides errorReferenceSide
		{
			get
			{
				// Requires eventResult and every link in this chain to be non-null.
				return eventResult.CalnProcedure.InstruFunction.ErrCalculation.ReferenceSide;
			}
		}
      

		protected MaximumErrorLimits errLimits
		{
			get
			{
				// Limits come from the owning procedure; Adjust, DoNotAdjust, ToBeReported and
				// AdjustTo all read them here, so each of those evaluations needs eventResult set.
				return this.eventResult.CalnProcedure.ErrLimits;
			}
		}

		/// <summary>
		/// Minimum-weight test for scales. At least ten valid points are required and a NaN
		/// uncertainty fails. An illegal limit value counts as no limit and passes; otherwise the
		/// uncertainty must not exceed the limit. Both sides go through Value.ValueWithPreRounding
		/// with the limit's resolution as decimal places and the event's rounding mode, so they are
		/// compared at the same precision.
		/// </summary>
		protected bool MinimiWeightTestPassed()
		{
			int validPoints = 0;

			int decimalPlaces = 5;

			// Casting each element to ResultPointScale relies on a scale list, which Passed
			// ensures by testing IsScale before calling here.
			foreach (ResultPointScale p in _resultPoints)
			{
				if (p.IsValid)
				{
					validPoints++;
				}
			}
			// Example: nine valid points out of twelve return false here even if every one of them
			// passed.
			if (validPoints < 10)
			{
				return false;
			}

			if (Double.IsNaN(((ResultPointsListScale) _resultPoints).MinimiWeightUncertainty()))
			{
				return false;
			}

			if (((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.IsIllegalValue)
			{
				return true;
			}

			decimalPlaces = ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.Resolution;

			if (Value.ValueWithPreRounding(((ResultPointsListScale) _resultPoints).MinimiWeightUncertainty(), decimalPlaces, eventResult.RoundAwayFromZero) <= Value.ValueWithPreRounding(((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.RawReading, decimalPlaces, eventResult.RoundAwayFromZero))
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		/// <summary>
		/// USP41 variant, with the same ten-point and NaN gates as the minimum-weight test, applied
		/// to the list's USP41 repeatability figure. The comparison limit, its resolution and the
		/// early pass on an illegal limit all come from RejectIfMinimumWeightUncertError. When that
		/// limit exists, the repeatability comparison and USP41RepeatabilityAccuracyTestPassed must
		/// both hold.
		/// </summary>
		protected bool USP41RepeatabilityTestPassed()
		{
			var isUSP41RepeatabilityAccuracyTestPassed = false;
			int validPoints = 0;

			int decimalPlaces = 5;

			foreach (ResultPointScale p in _resultPoints)
			{
				if (p.IsValid)
				{
					validPoints++;
				}
			}
			if (validPoints < 10)
			{
				return false;
			}

			if (double.IsNaN((double)((ResultPointsListScale)_resultPoints).ScaleUSP41Repeatability))
			{
				return false;
			}

			if (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.IsIllegalValue)
			{
				// Returning here skips the accuracy check, so with an illegal limit the accuracy
				// limit is not applied.
				return true;
			}

			decimalPlaces = ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertErrorResolution;
			var isMinimumWeightUncertainty = (
				Value.ValueWithPreRounding(
					(double) ((ResultPointsListScale) _resultPoints).ScaleUSP41Repeatability,
					decimalPlaces,
					eventResult.RoundAwayFromZero) <= 
				Value.ValueWithPreRounding(((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.RawReading,	
					decimalPlaces,
					eventResult.RoundAwayFromZero));

			isUSP41RepeatabilityAccuracyTestPassed = USP41RepeatabilityAccuracyTestPassed();
			return isMinimumWeightUncertainty && isUSP41RepeatabilityAccuracyTestPassed;
		}

		/// <summary>
		/// Plain repeatability test. Any valid point that did not pass fails at once, and invalid
		/// points are ignored. If the output standard deviation is NaN or the standard-deviation
		/// limit is illegal, the point results alone decide. Otherwise the deviation must be at or
		/// below the limit's raw reading, compared without pre-rounding.
		/// </summary>
		protected bool RepeatabilityTestPassed()
		{
			bool isPassed = false;
			foreach (ResultPointScale p in _resultPoints)
			{
				if (p.IsValid)
				{
					if (!p.Passed)
					{
						return false;
					}
				}
			}
			isPassed = true;
			if (Double.IsNaN(((ResultPointsListScale) _resultPoints).StandardDeviationForOutput()) || ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.IsIllegalValue)
			{
				return isPassed;
			}

			if (isPassed)
			{
				return (((ResultPointsListScale) _resultPoints).StandardDeviationForOutput()
					<= ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.RawReading);
			}

			return false;
		}

		/// <summary>
		/// Passes when the largest accuracy error of the USP41 run, taken as an absolute value, is
		/// at or below the procedure's accuracy limit; an illegal error value fails. Example: an
		/// error of -0.03 against a limit of 0.05 passes because its magnitude is 0.03.
		/// </summary>
		protected bool USP41RepeatabilityAccuracyTestPassed()
		{
			bool isPassed = false;
			if (((ResultPointsListScale)_resultPoints).ScaleUSP41RepeatabilityMaxAccuracyError.IsIllegalValue)
			{
				return isPassed;
			}

			return (Math.Abs((double)((ResultPointsListScale)_resultPoints).ScaleUSP41RepeatabilityMaxAccuracyError)
				<= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit);
		}

		/// <summary>
		/// Dispatches on the point list type. Switch lists pass when every existing set and reset
		/// transition passed, and transitions that do not exist are skipped. Checklists compare
		/// their overall status. Transmitter lists and scale repeats of other types need each point
		/// to be valid and passed, or invalid but marked skipped. An empty list passes in the
		/// loop-based branches.
		/// </summary>
		public bool Passed
		{
			get
			{
				if (IsSwitch())
				{
					foreach (ResultPointSwitch p in _resultPoints)
					{
						if (p.SetPoint.Exists && !p.SetPointPassed)
						{
							return false;
						}
						if (p.ResetPoint.Exists && !p.ResetPointPassed)
						{
							return false;
						}
					}
					return true;
				}
				else if (IsScale())
				{
					//when minimum weight is calibrated
					if (RepeatType == Constants.RepeatTypes.MinimumWeight)
					{
						// Minimum-weight and repeatability repeats return in these branches and
						// never reach the per-point loop below.
						if (this.MinimiWeightTestPassed())
						{
							return true;
						}
						return false;
					}
					else if (RepeatType == Constants.RepeatTypes.Repeatability)
					{
                        // The procedure's flag selects the USP41 rules over the plain
                        // standard-deviation test.
                        if (((CalnProcedureScale)this.GetEventResult().CalnProcedure).USP41RepeatabilityTest)
                        {
							return USP41RepeatabilityTestPassed();
						}
                        else
						{
							return RepeatabilityTestPassed();
						}

					}

					//for other tests
					foreach (ResultPointScale p in _resultPoints)
					{
						// An invalid point that is not marked skipped counts as a failure, so an
						// unmeasured point fails the repeat.
						if ((p.IsValid && !p.Passed) || (!p.IsValid && !p.IsSkipped))
						{
							return false;
						}
					}

					return true;

				}
				else if (IsCheckList())
				{
					return (((ResultCheckList) _resultPoints).Status == Constants.CheckStatus.Passed);
				}
				else
				{
					foreach (ResultPointXmtr p in _resultPoints)
					{
						if ((p.IsValid && !p.Passed) || (!p.IsValid && !p.IsSkipped))
						{
							return false;
						}
					}
					return true;
				}
			}
		}

		public Constants.AdditionalErrorStatuses AdditionalErrorStatus
		{
			get
			{
				// Passed is checked first, so a failed repeat gives NoAdditionalError. Adjust is
				// tested before DoNotAdjust, so PassedAdjust wins if both are true.
				if (Passed && Adjust)
					return Constants.AdditionalErrorStatuses.PassedAdjust;
				if (Passed && DoNotAdjust)
					return Constants.AdditionalErrorStatuses.PassedDoNotAdjust;
				return Constants.AdditionalErrorStatuses.NoAdditionalError;
			}
		}

		/// <summary>
		/// Held apart from the computed Passed; as a nullable auto-property it is null until
		/// assigned.
		/// </summary>
		public bool? PassedDatabase
		{
			get;
			set;
		}

		public bool Adjust
		{
			// True as soon as one transition or valid point exceeds the adjust threshold. Limits
			// given as fractions of specs throw NotImplementedException, and scale and checklist
			// repeats always give false. An illegal AdjustIf value also gives false.
			get
			{
				if (errLimits != null)
				{
					if (errLimits.ValuesType == Constants.ErrorLimitTypes.FractionOfSpecs)
					{	
						throw new NotImplementedException();
					}
				}
				Value limInEngUnits;
				if (IsSwitch())
				{
					limInEngUnits = errLimits.AdjustIf;
					if (!limInEngUnits.IsIllegalValue)
					{
						// check for each switch status whether it has to be adjusted
						foreach (ResultPointSwitch p in _resultPoints)
						{
							if (p.SetPoint.Exists)
							{
								// The threshold is AdjustIf times the value RejectIfCombined
								// returns for the set point, so AdjustIf acts as a fraction of
								// that limit. Example: AdjustIf 0.5 and a combined limit of 2.0
								// give 1.0, and CheckSetLimit judges the set deviation against
								// that 1.0.
								if (!p.CheckSetLimit(errLimits.AdjustIf * errLimits.RejectIfCombined(p.SetPoint.Value), p.SetPointDeviation))
								{
									return true;
								}
							}
							if (p.ResetPoint.Exists)
							{
								if (!p.CheckResetLimit(errLimits.AdjustIf * errLimits.RejectIfCombined(p.ResetPoint.Value), (double)p.ResetPointDeviation))
								{
									return true;
								}
							}
						}
					}
					return false;
				}
				else if (IsScale())
				{
					// Never adjust for scales
					return false;
				}
				else if (IsCheckList())
				{
					return false;
				}
				else
				{
					limInEngUnits = errLimits.AdjustIf;
					if (!limInEngUnits.IsIllegalValue)
					{
						// check for each calibration point whether it has to be adjusted
						foreach (ResultPointXmtr p in _resultPoints)
						{
							if (p.IsValid)
							{
								// Example: AdjustIf 0.5 and a point error limit of 0.2 give 0.1,
								// so a display error of -0.15 exceeds it in magnitude and
								// adjustment is needed.
								if (Math.Abs(p.DispError) > (errLimits.AdjustIf * p.ErrorLimitAtCalibrationPoint))
								{
									return true; // one point is enough to adjust
								}
							}
						}
					}
				}
				return false;
			}
		}

		/// <summary>
		/// True if limit check states that no adjustment is necessary
		/// </summary>
		public bool DoNotAdjust
		{
			// Mirrors Adjust with DoNotAdjustIf: true only when that value exists and every
			// existing transition or valid point lies within DoNotAdjustIf times its limit. One
			// point outside, a missing value, a scale or a checklist gives false. A list with no
			// points under a defined value gives true.
			get
			{
				if (errLimits != null)
				{
					if (errLimits.ValuesType == Constants.ErrorLimitTypes.FractionOfSpecs)
					{
						throw new NotImplementedException();
					}
				}
				Value limInEngUnits;

				if (IsSwitch())
				{
					limInEngUnits = errLimits.DoNotAdjustIf;
					if (!limInEngUnits.IsIllegalValue)
					{
						// check for each switch transition whether adjustment is not necessary
						foreach (ResultPointSwitch p in _resultPoints)
						{
							if (p.SetPoint.Exists)
							{
								if (!p.CheckSetLimit(errLimits.DoNotAdjustIf * errLimits.RejectIfCombined(p.SetPoint.Value), p.SetPointDeviation))
								{
									return false;
								}
							}
							if (p.ResetPoint.Exists)
							{
								if (!p.CheckResetLimit(errLimits.DoNotAdjustIf * errLimits.RejectIfCombined(p.ResetPoint.Value), (double)p.ResetPointDeviation))
								{
									return false; // one transition is enough to adjust
								}
							}
						}
						return true;
					}
					return false; // if there is no limit, there is no pass
				}
				else if (IsScale())
				{
					// Always adjust for scales (never accept the calibration results without entering new values for the correction factors)
					return false;
				}
				else if (IsCheckList())
				{
					return false;
				}
				else
				{
					limInEngUnits = errLimits.DoNotAdjustIf;
					if (!limInEngUnits.IsIllegalValue)
					{
						// check for each calibration point whether it has to be adjusted
						foreach (ResultPointXmtr p in _resultPoints)
						{
							if (p.IsValid)
							{
								if (Math.Abs(p.DispError) > (errLimits.DoNotAdjustIf * p.ErrorLimitAtCalibrationPoint))
								{
									return false; // one point is enough to adjust
								}
							}
						}
						return true;
					}
					return false; // if there is no limit, there is no pass
				}
			}
		}

		/// <summary>
		/// True if limit check states that it has to be reported
		/// </summary>
		public bool ToBeReported
		{
			// Same pattern as Adjust with ExceptionTrigger as the fraction: true when any existing
			// transition or valid point falls outside ExceptionTrigger times its limit. Scales,
			// checklists, a missing trigger value or an empty list give false.
			get
			{
				if (errLimits != null)
				{
					if (errLimits.ValuesType == Constants.ErrorLimitTypes.FractionOfSpecs)
					{
						throw new NotImplementedException();
					}
				}
				Value limInEngUnits;

				if (IsSwitch())
				{
					limInEngUnits = errLimits.ExceptionTrigger;
					if (!limInEngUnits.IsIllegalValue)
					{
						// check for each switch transition whether it has to be reported
						foreach (ResultPointSwitch p in _resultPoints)
						{
							if (p.SetPoint.Exists)
							{
								if (!p.CheckSetLimit(errLimits.ExceptionTrigger * errLimits.RejectIfCombined(p.SetPoint.Value), p.SetPointDeviation))
								{
									return true; // one transition is enough to report
								}
							}
							if (p.ResetPoint.Exists)
							{
								if (!p.CheckResetLimit(errLimits.ExceptionTrigger * errLimits.RejectIfCombined(p.ResetPoint.Value), (double)p.ResetPointDeviation))
								{
									return true; // one transition is enough to report
								}
							}
						}
					}
					return false;
				}
				else if (IsScale())
				{
					// Scales must never be reported
					return false;
				}
				else if (IsCheckList())
				{
					return false;
				}
				else
				{
					limInEngUnits = errLimits.ExceptionTrigger;
					if (!limInEngUnits.IsIllegalValue)
					{
						// check for each calibration point whether it has to be reported
						foreach (ResultPointXmtr p in _resultPoints)
						{
							if (p.IsValid)
							{
								// Example: ExceptionTrigger 1.0 reports any point whose display
								// error magnitude exceeds its full error limit at that point.
								if (Math.Abs(p.DispError) > (errLimits.ExceptionTrigger * p.ErrorLimitAtCalibrationPoint))
								{
									return true; // one point is enough to report
								}
							}
						}
					}
				}
				return false;
			}
		}

		/// <summary>
		/// Returns the adjust-to limit of the error limits.
		/// </summary>
		public Value AdjustTo
		{
			get
			{
				// Same fraction-of-specs guard as the checks above. Otherwise the procedure's
				// AdjustTo value is returned as stored, not scaled per point.
				if (errLimits != null)
				{
					if (errLimits.ValuesType == Constants.ErrorLimitTypes.FractionOfSpecs)
					{
						throw new NotImplementedException();
					}
				}
				return errLimits.AdjustTo;
			}
		}

		/// <summary>
		/// Orders repeats by calibration phase using the enum's integer values, then by calibration
		/// time; equal phase and time give 0. Anything that is not a CalnRepeatResult, null
		/// included, gives 1, so this object sorts after it.
		/// </summary>
		public int CompareTo(object obj)
		{
			if (obj is CalnRepeatResult)
			{
				CalnRepeatResult o = (CalnRepeatResult) obj;
				if (((int)CalnPhase) < ((int) o.CalnPhase))
				{
					return -1;
				}
				else if (((int) CalnPhase) > ((int) o.CalnPhase))
				{
					return 1;
				}
				else
				{
					if (CalnTime < o.CalnTime)
					{
						return -1;
					}
					else if (CalnTime > o.CalnTime)
					{
						return 1;
					}
					else
					{
						return 0;
					}
				}
			}
			else
			{
				return 1; // this object is always further down the list
			}

		}

		/// <summary>
		/// Achieves the UTC offset including daylight saving time
		/// </summary>
		public TimeSpan CalibrationTimeUTCOffsetIncludingDayLightSaving
		{
			get
			{
				// Adds a fixed hour when the daylight flag is set. Example: a stored offset of
				// +01:00 with the flag set yields +02:00.
				if (!CalnTimeIsDaylightSavingTime)
				{
					return CalnTimeUTCOffset;
				}
				else
				{
					return CalnTimeUTCOffset.Add(new TimeSpan(1,0,0));
				}
			}
		}

		/// <summary>
		/// Constructor for reading XML. Also used to read old-style calibration records.
		/// </summary>
		/// <param name="xmlRd">XML reader</param>
		internal CalnRepeatResult(XmlTextReader xmlRd, EventResult er)
		{
			// The event result is assigned before reading because ReadValues passes it to the
			// result point list constructors.
			eventResult = er;
			ReadValues(xmlRd);
		}

		/// <summary>
		/// Reads the attributes of the current element first, then walks the child elements until
		/// the end tag named after this class. The reader must be positioned on this object's start
		/// element.
		/// </summary>
		internal void ReadValues(XmlTextReader xmlRd)
		{
			// read attributes
			TaskTime = XmlConvert.ToDouble(xmlRd.GetAttribute("TaskTime"));
			// TaskTime, CalnPhase, CalnTime, ApprTime, RepeatNr and RepeatCode are converted
			// without a presence check. The optional attributes below are guarded and keep their
			// current values when absent.
			CalnPhase = (Constants.CalnPhases) CFHelpers.ParseEnum(typeof(Constants.CalnPhases), xmlRd.GetAttribute("CalnPhase"));
			if (xmlRd.GetAttribute("RepeatType") != null)
			{
				RepeatType = (Constants.RepeatTypes) CFHelpers.ParseEnum(typeof(Constants.RepeatTypes), xmlRd.GetAttribute("RepeatType"));
			}
			else
			{
				// Records without a RepeatType attribute are treated as linearity repeats.
				RepeatType = Constants.RepeatTypes.Linearity;
			}
			// Read with Unspecified kind, matching the offset-free format WriteValues uses; the
			// offset comes from its own attribute.
			CalnTime = XmlConvert.ToDateTime(xmlRd.GetAttribute("CalnTime"), XmlDateTimeSerializationMode.Unspecified);
			if (xmlRd.GetAttribute("CalnTimeUTCOffset") != null)
			{
				CalnTimeUTCOffset = XmlConvert.ToTimeSpan(xmlRd.GetAttribute("CalnTimeUTCOffset"));
			}
			if (xmlRd.GetAttribute("CalnTimeIsDaylightSavingTime") != null)
			{
				CalnTimeIsDaylightSavingTime = XmlConvert.ToBoolean(xmlRd.GetAttribute("CalnTimeIsDaylightSavingTime"));
			}
			ApprTime = XmlConvert.ToDateTime(xmlRd.GetAttribute("ApprTime"), XmlDateTimeSerializationMode.Unspecified);
			// GetAttribute returns null for a missing attribute, so these text fields can stay
			// null.
			Technician = xmlRd.GetAttribute("Technician");
			Technician2 = xmlRd.GetAttribute("Technician2");
			ApprovedBy = xmlRd.GetAttribute("ApprovedBy");
			RepeatNr = XmlConvert.ToInt32(xmlRd.GetAttribute("RepeatNr"));
			RepeatCode = XmlConvert.ToInt32(xmlRd.GetAttribute("RepeatCode"));
			if (xmlRd.GetAttribute("SaveSource") != null)
			{
				SaveSource = (Constants.SaveSources)CFHelpers.ParseEnum(typeof(Constants.SaveSources), xmlRd.GetAttribute("SaveSource"));
			}

			RepeatUFText1 = xmlRd.GetAttribute("RepeatUFText1");
			RepeatUFText2 = xmlRd.GetAttribute("RepeatUFText2");
			RepeatUFText3 = xmlRd.GetAttribute("RepeatUFText3");
			RepeatUFText4 = xmlRd.GetAttribute("RepeatUFText4");
			RepeatUFText5 = xmlRd.GetAttribute("RepeatUFText5");
			if (xmlRd.GetAttribute("RepeatUFCheck1") != null)
			{
				RepeatUFCheck1 = XmlConvert.ToBoolean(xmlRd.GetAttribute("RepeatUFCheck1"));
			}
			if (xmlRd.GetAttribute("RepeatUFCheck2") != null)
			{
				RepeatUFCheck2 = XmlConvert.ToBoolean(xmlRd.GetAttribute("RepeatUFCheck2"));
			}
			if (xmlRd.GetAttribute("RepeatUFCheck3") != null)
			{
				RepeatUFCheck3 = XmlConvert.ToBoolean(xmlRd.GetAttribute("RepeatUFCheck3"));
			}
			if (xmlRd.GetAttribute("RepeatUFCheck4") != null)
			{
				RepeatUFCheck4 = XmlConvert.ToBoolean(xmlRd.GetAttribute("RepeatUFCheck4"));
			}
            if (xmlRd.GetAttribute("RepeatUFCheck5") != null)
            {
                RepeatUFCheck5 = XmlConvert.ToBoolean(xmlRd.GetAttribute("RepeatUFCheck5"));
            }
            // Nested elements are routed by element name and, for measured values and
            // uncertainties, by their Purpose attribute. Elements with any other name or purpose
            // are passed over.
            while (xmlRd.Read())
			{
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					// Element names are matched against type names, the same way
					// UncertaintyVariable.WriteValues names its element after its type.
					if (xmlRd.Name == typeof(QuantityValue).Name)
					{
						string purpose = xmlRd.GetAttribute("Purpose");
						if (purpose == "InstruTemp")
						{
							InstruTemp = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "EnviTemp")
						{
							EnviTemp = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "EnviTemp2")
						{
							EnviTemp2 = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "EnviPressure")
						{
							EnviPressure = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "EnviHumidity")
						{
							EnviHumidity = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "InCalibratorTemp")
						{
							InCalibratorTemp = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "OutCalibratorTemp")
						{
							OutCalibratorTemp = new QuantityValue(xmlRd, purpose);
						}
						else if (purpose == "RJTemp")
						{
							RJTemp = new QuantityValue(xmlRd, purpose);
						}
					}
					else if (xmlRd.Name == typeof(UncertaintyVariable).Name)
					{
						string purpose = xmlRd.GetAttribute("Purpose");
						if (purpose == "InputUncertainty")
						{
							InputUncertainty = new UncertaintyVariable(xmlRd, purpose);
						}
						else if (purpose == "OutputUncertainty")
						{
							OutputUncertainty = new UncertaintyVariable(xmlRd, purpose);
						}
					}
					else if (xmlRd.Name == "ResultPointsListXmtr")
					{
						// The point list class is taken from the element name and receives the
						// event result assigned before reading.
						_resultPoints = new ResultPointsListXmtr(xmlRd, eventResult);
					}
					else if (xmlRd.Name == "ResultPointsListSwitch")
					{
						_resultPoints = new ResultPointsListSwitch(xmlRd, eventResult);
					}
					else if (xmlRd.Name == "ResultPointsListScale")
					{
						_resultPoints = new ResultPointsListScale(xmlRd, eventResult);
					}
					else if (xmlRd.Name == "CalNote")
					{
						// ReadElementString also moves the reader past the CalNote end tag.
						CalNote = xmlRd.ReadElementString();
					}
				}
                else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == GetType().Name)
				{
					// Stops at the closing tag named after this object's runtime type, the same
					// name WriteValues opens with, and leaves the reader on that end tag for the
					// caller.
					break;
				}
			}
		}

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			// Writes one element named after the runtime type. Every attribute is written before
			// any child element, because an XML writer accepts attributes only before element
			// content.
			xmlWr.WriteStartElement(GetType().Name);
			// attributes
			xmlWr.WriteAttributeString("TaskTime", XmlConvert.ToString(TaskTime));
			xmlWr.WriteAttributeString("CalnPhase", CalnPhase.ToString());
			xmlWr.WriteAttributeString("RepeatType", RepeatType.ToString());
			// Written without zone or offset; CalnTimeUTCOffset and the daylight flag carry that
			// information.
			xmlWr.WriteAttributeString("CalnTime", XmlConvert.ToString(CalnTime, "yyyy-MM-ddTHH:mm:ss"));
			xmlWr.WriteAttributeString("CalnTimeUTCOffset", XmlConvert.ToString(CalnTimeUTCOffset));
			xmlWr.WriteAttributeString("CalnTimeIsDaylightSavingTime", XmlConvert.ToString(CalnTimeIsDaylightSavingTime));
			xmlWr.WriteAttributeString("ApprTime", XmlConvert.ToString(ApprTime, "yyyy-MM-ddTHH:mm:ss"));
			xmlWr.WriteAttributeString("Technician", Technician);
			xmlWr.WriteAttributeString("Technician2", Technician2);
			xmlWr.WriteAttributeString("ApprovedBy", ApprovedBy);
			xmlWr.WriteAttributeString("RepeatNr", XmlConvert.ToString(RepeatNr));
			xmlWr.WriteAttributeString("RepeatCode", XmlConvert.ToString(RepeatCode));
			xmlWr.WriteAttributeString("SaveSource", SaveSource.ToString());
			xmlWr.WriteAttributeString("RepeatUFText1", RepeatUFText1);
			xmlWr.WriteAttributeString("RepeatUFText2", RepeatUFText2);
			xmlWr.WriteAttributeString("RepeatUFText3", RepeatUFText3);
			xmlWr.WriteAttributeString("RepeatUFText4", RepeatUFText4);
			xmlWr.WriteAttributeString("RepeatUFText5", RepeatUFText5);
			xmlWr.WriteAttributeString("RepeatUFCheck1", XmlConvert.ToString(RepeatUFCheck1));
			xmlWr.WriteAttributeString("RepeatUFCheck2", XmlConvert.ToString(RepeatUFCheck2));
			xmlWr.WriteAttributeString("RepeatUFCheck3", XmlConvert.ToString(RepeatUFCheck3));
			xmlWr.WriteAttributeString("RepeatUFCheck4", XmlConvert.ToString(RepeatUFCheck4));
			xmlWr.WriteAttributeString("RepeatUFCheck5", XmlConvert.ToString(RepeatUFCheck5));

			// child elements
			if (InstruTemp != null)
			{
				// Purpose is stamped on each value just before writing, so ReadValues can route
				// the element back to the right field.
				InstruTemp.Purpose = "InstruTemp";
				InstruTemp.WriteValues(xmlWr);
			}
			if (EnviTemp != null)
			{
				EnviTemp.Purpose = "EnviTemp";
				EnviTemp.WriteValues(xmlWr);
			}
			if (EnviTemp2 != null)
			{
				EnviTemp2.Purpose = "EnviTemp2";
				EnviTemp2.WriteValues(xmlWr);
			}
			if (EnviPressure != null)
			{
				EnviPressure.Purpose = "EnviPressure";
				EnviPressure.WriteValues(xmlWr);
			}
			if (EnviHumidity != null)
			{
				EnviHumidity.Purpose = "EnviHumidity";
				EnviHumidity.WriteValues(xmlWr);
			}
			if(InCalibratorTemp != null)
			{
				InCalibratorTemp.Purpose = "InCalibratorTemp";
				InCalibratorTemp.WriteValues(xmlWr);
			}
			if(OutCalibratorTemp != null)
			{
				OutCalibratorTemp.Purpose = "OutCalibratorTemp";
				OutCalibratorTemp.WriteValues(xmlWr);
			}
			if (RJTemp != null)
			{
				RJTemp.Purpose = "RJTemp";
				RJTemp.WriteValues(xmlWr);
			}

			// uncertainties
			if (InputUncertainty !=  null)
			{
				InputUncertainty.Purpose = "InputUncertainty";
				InputUncertainty.WriteValues(xmlWr);
			}
			if (OutputUncertainty != null)
			{
				OutputUncertainty.Purpose = "OutputUncertainty";
				OutputUncertainty.WriteValues(xmlWr);
			}

			//CalNote
			xmlWr.WriteElementString("CalNote", CalNote);

			// Written last, after CalNote, in the list's own element format; ReadValues recognises
			// the list in any child position.
			if (_resultPoints != null)
			{
				_resultPoints.WriteValues(xmlWr);
			}
			xmlWr.WriteEndElement();
		}
	}
}
