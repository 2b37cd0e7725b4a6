/*
 * Holds the results of switch calibrations and checklist calibrations. ResultPointSwitch takes the
 * measured set and reset Variables and compares them with the nominal set and reset points on the
 * instrument output. Deviation turns that difference into absolute, percent-of-reading or
 * percent-of-span form. The public deviation getters round the result, and SetPointPassed and
 * ResetPointPassed test it against the error limits for the allowed error direction. The
 * PreDefCalc subclasses skip all of this and return the values given to their constructors.
 * ResultCheckList keeps ResultCheckListGroup entries in InnerList and counts their items against
 * the procedure's total to decide whether a calibration is incomplete.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;
using ValtaRa.Constants;

namespace ValtaRa
{
	/// <summary>
	/// Pre calculated results points list
	/// This is used to load results fields which are already calculated when instantiating from XML
	/// </summary>
	[Serializable]
	public class ResultPointsListPreDefCalcSwitch : ResultPointsListSwitch
	{
		/// <summary>
		/// Stored results for the whole list. Each getter below returns its field unchanged unless
		/// that Value reports UndefinedResolution, in which case a new Value is built from the same
		/// number.
		/// </summary>
		private Value maxSetPoint;
		private Value maxResetPoint;
		private Value maxSetDeviation; 
		private Value maxResetDeviation;
		private Value avgSetDeviation; 
		private Value avgResetDeviation;
		private Value avgSetPoint; 
		private Value avgResetPoint;
		private Value minDeadBand; 
		private Value maxDeadBand; 
		private Value stdSetDeviation;
		private Value stdResetDeviation; 
        private Value avgDeadband;
        private Value stdDevDeadband;
        private Value minSetPoint;
        private Value minResetPoint;
        private Value maxPositiveSetErr;
        private Value maxNegativeSetErr;
        private Value maxPositiveResetErr;
        private Value maxNegativeResetErr;
        private Value absoluteStdSetDeviationOfAverage;
        private Value absoluteStdResetDeviationOfAverage;
        private Value stdDeadbandOfAverage;
        private bool incompleteCalibration;
        private AdditionalErrorStatuses additionalErrorStatus;

		/// <summary>
		/// Only stores the arguments. Nothing is validated or recalculated, so every getter
		/// reflects exactly what the caller passed in.
		/// </summary>
		internal ResultPointsListPreDefCalcSwitch(EventResult eventResult, Value maxSetPoint, Value maxResetPoint, Value maxSetDeviation,
			Value maxResetDeviation, Value avgSetDeviation, Value avgResetDeviation, Value avgSetPoint, Value avgResetPoint, Value minDeadBand, Value maxDeadBand,
			Value stdSetDeviation, Value stdResetDeviation, Value avgDeadband, Value stdDevDeadband, Value minSetPoint, Value minResetPoint, Value maxPositiveSetErr,
			Value maxNegativeSetErr, Value maxPositiveResetErr, Value maxNegativeResetErr, Value absoluteStdSetDeviationOfAverage, Value absoluteStdResetDeviationOfAverage,
            Value stdDeadbandOfAverage, bool incompleteCalibration, AdditionalErrorStatuses additionalErrorStatus) :
			base(eventResult)
		{
			this.maxSetPoint = maxSetPoint;
			this.maxResetPoint = maxResetPoint;
			this.maxSetDeviation = maxSetDeviation;
			this.maxResetDeviation = maxResetDeviation;
			this.avgSetDeviation = avgSetDeviation;
			this.avgResetDeviation = avgResetDeviation;
			this.avgSetPoint = avgSetPoint;
			this.avgResetPoint = avgResetPoint;
			this.minDeadBand = minDeadBand;
			this.maxDeadBand = maxDeadBand;
			this.stdSetDeviation = stdSetDeviation;
			this.stdResetDeviation = stdResetDeviation;
            this.avgDeadband = avgDeadband;
            this.stdDevDeadband = stdDevDeadband;
            this.minSetPoint = minSetPoint;
            this.minResetPoint = minResetPoint;
            this.maxPositiveSetErr = maxPositiveSetErr;
            this.maxNegativeSetErr = maxNegativeSetErr;
            this.maxPositiveResetErr = maxPositiveResetErr;
            this.maxNegativeResetErr = maxNegativeResetErr;
            this.absoluteStdSetDeviationOfAverage = absoluteStdSetDeviationOfAverage;
            this.absoluteStdResetDeviationOfAverage = absoluteStdResetDeviationOfAverage;
            this.stdDeadbandOfAverage = stdDeadbandOfAverage;
            this.incompleteCalibration = incompleteCalibration;
            this.additionalErrorStatus = additionalErrorStatus;
		}

		#region Results public members

		/// <summary>
		/// Common getter pattern: a stored Value with UndefinedResolution is rebuilt with a fixed
		/// resolution of 5 and the event's RoundAwayFromZero mode. Any other Value is returned as
		/// the same instance.
		/// </summary>
		public override Value MaxSetPoint { get 
		{
			if (maxSetPoint.UndefinedResolution)
			{
				return new Value((double)maxSetPoint, 5, eventResult.RoundAwayFromZero);
			}
			return maxSetPoint; 
		} }

		public override Value MaxResetPoint { get 
		{
			if (maxResetPoint.UndefinedResolution)
			{
				return new Value((double)maxResetPoint, 5, eventResult.RoundAwayFromZero);
			}
			return maxResetPoint; 
		} }
		
		/// <summary>
		/// The four maximum-deviation getters take their fallback resolution from
		/// CalnProcedure.ErrLimits.Resolution instead of 5. This requires ErrLimits to be non-null
		/// whenever the stored Value has an undefined resolution.
		/// </summary>
		public override Value MaxSetDeviation { get 
		{
			if (maxSetDeviation.UndefinedResolution)
			{
				return new Value((double)maxSetDeviation, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
			}
			return maxSetDeviation; 
		} }
		
		public override Value MaxResetDeviation { get 
		{
			if (maxResetDeviation.UndefinedResolution)
			{
				return new Value((double)maxResetDeviation, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
			}
			return maxResetDeviation; 
		} }

		/// <summary>
		/// Averages, minima, dead bands and standard deviations all fall back to resolution 5. Only
		/// the max deviation and max positive/negative error getters use the limits' resolution.
		/// </summary>
		public override Value AvgSetDeviation { get 
		{
			if (avgSetDeviation.UndefinedResolution)
			{
				return new Value((double)avgSetDeviation, 5, eventResult.RoundAwayFromZero);
			}
			return avgSetDeviation; 
		} }

		public override Value AvgResetDeviation { get 
		{
			if (avgResetDeviation.UndefinedResolution)
			{
				return new Value((double)avgResetDeviation, 5, eventResult.RoundAwayFromZero);
			}
			return avgResetDeviation; 
		} }

		public override Value AvgSetPoint { get
		{
			if (avgSetPoint.UndefinedResolution)
			{
				return new Value((double)avgSetPoint, 5, eventResult.RoundAwayFromZero);
			}
			return avgSetPoint; 

		} }

		public override Value AvgResetPoint { get
		{
			if (avgResetPoint.UndefinedResolution)
			{
				return new Value((double)avgResetPoint, 5, eventResult.RoundAwayFromZero);
			}
			return avgResetPoint; 

		} }

		public override Value MinDeadBand { get
		{
			if (minDeadBand.UndefinedResolution)
			{
				return new Value((double)minDeadBand, 5, eventResult.RoundAwayFromZero);
			}
			return minDeadBand; 

		} }

		public override Value MaxDeadBand { get
		{
			if (maxDeadBand.UndefinedResolution)
			{
				return new Value((double)maxDeadBand, 5, eventResult.RoundAwayFromZero);
			}
			return maxDeadBand; 

		} }

		/// <summary>
		/// The stdSetDeviation field is exposed under the SetPointErrorStdDeviation name. The reset
		/// counterpart below follows the same mapping.
		/// </summary>
		public override Value SetPointErrorStdDeviation
		{
			get
			{
				if (stdSetDeviation.UndefinedResolution)
				{
					return new Value((double)stdSetDeviation, 5, eventResult.RoundAwayFromZero);
				}
				return stdSetDeviation;
			}
		}

		public override Value AbsoluteStdSetDeviationOfAverage
		{
			get
			{
				if (absoluteStdSetDeviationOfAverage.UndefinedResolution)
				{
					return new Value((double)absoluteStdSetDeviationOfAverage, 5, eventResult.RoundAwayFromZero);
				}
				return absoluteStdSetDeviationOfAverage;
			}
		}

		public override Value ResetPointErrorStdDeviation
		{
			get
			{
				if (stdResetDeviation.UndefinedResolution)
				{
					return new Value((double)stdResetDeviation, 5, eventResult.RoundAwayFromZero);
				}
				return stdResetDeviation;
			}
		}

		public override Value AbsoluteStdResetDeviationOfAverage
		{
			get
			{
				if (absoluteStdResetDeviationOfAverage.UndefinedResolution)
				{
					return new Value((double)absoluteStdResetDeviationOfAverage, 5, eventResult.RoundAwayFromZero);
				}
				return absoluteStdResetDeviationOfAverage;
			}
		}

        public override Value AvgDeadBand
        {
            get
            {
                if (avgDeadband.UndefinedResolution)
                {
                    return new Value((double)avgDeadband, 5, eventResult.RoundAwayFromZero);
                }
                return avgDeadband;
            }
        }

		public override Value StdDevDeadband
		{
			get
			{
				if (stdDevDeadband.UndefinedResolution)
				{
					return new Value((double)stdDevDeadband, 5, eventResult.RoundAwayFromZero);
				}
				return stdDevDeadband;
			}
		}

		/// <summary>
		/// Reads stdDeadbandOfAverage, which is a separate field from the stdDevDeadband used by
		/// the getter above.
		/// </summary>
		public override Value StdDevDeadbandOfAverage
		{
			get
			{
				if (stdDeadbandOfAverage.UndefinedResolution)
				{
					return new Value((double)stdDeadbandOfAverage, 5, eventResult.RoundAwayFromZero);
				}
				return stdDeadbandOfAverage;
			}
		}

		public override Value MinSetPoint
		{
			get
			{
				if (minSetPoint.UndefinedResolution)
				{
					return new Value((double)minSetPoint, 5, eventResult.RoundAwayFromZero);
				}
				return minSetPoint;
			}
		}

		public override Value MinResetPoint
		{
			get
			{
				if (minResetPoint.UndefinedResolution)
				{
					return new Value((double)minResetPoint, 5, eventResult.RoundAwayFromZero);
				}
				return minResetPoint;
			}
		}

		/// <summary>
		/// Positive and negative error maxima follow the deviation rule and round at
		/// ErrLimits.Resolution when no resolution was stored.
		/// </summary>
		public override Value MaxPositiveSetDeviation
		{
			get
			{
				if (maxPositiveSetErr.UndefinedResolution)
				{
					return new Value((double)maxPositiveSetErr, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
				}
				return maxPositiveSetErr;
			}
		}

		public override Value MaxNegativeSetDeviation
		{
			get
			{
				if (maxNegativeSetErr.UndefinedResolution)
				{
					return new Value((double)maxNegativeSetErr, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
				}
				return maxNegativeSetErr;
			}
		}

		public override Value MaxPositiveResetDeviation
		{
			get
			{
				if (maxPositiveResetErr.UndefinedResolution)
				{
					return new Value((double)maxPositiveResetErr, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
				}
				return maxPositiveResetErr;
			}
		}

		public override Value MaxNegativeResetDeviation
		{
			get
			{
				if (maxNegativeResetErr.UndefinedResolution)
				{
					return new Value((double)maxNegativeResetErr, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
				}
				return maxNegativeResetErr;
			}
		}

		/// <summary>
		/// Returns the stored flag and ignores both arguments, so the result does not depend on the
		/// repeat type or on whether the caller is about to save.
		/// </summary>
		public override bool IncompleteCalibration(bool beforeSaving, Constants.RepeatTypes repeatType)
        {
            return this.incompleteCalibration;
		}

		/// <summary>
		/// The argument is ignored and the stored status is always returned. The base
		/// ResultCheckList, by contrast, passes its argument straight back.
		/// </summary>
		public override Constants.AdditionalErrorStatuses AdditionalErrorStatus(Constants.AdditionalErrorStatuses donotusethisparameter)
		{
			return additionalErrorStatus;
		}

		#endregion
	}

	/// <summary>
	/// Class representing a result point for the given instrument
	/// </summary>
	[Serializable]
	public class ResultPointSwitch : ResultPointBase
	{
		/// <summary>
		/// The measured set and reset readings. They are replaced wholesale by the XML constructor,
		/// and their ReadingStatus drives IsValid, IsEmpty and IsSkipped.
		/// </summary>
		public Variable SetPoint = new Variable(EntityRoles.Output);
		public Variable ResetPoint = new Variable(EntityRoles.Output);
		/// <summary>
		/// These statistics start as NaN and stay NaN until other code assigns them. No member of
		/// this class reads them.
		/// </summary>
		public Value SetExpandedUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value ResetExpandedUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value AbsoluteSetStandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value SetStandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value AbsoluteResetStandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value ResetStandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value DeadBandStandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value AbsoluteSetStandardDeviationOfAverage = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value AbsoluteResetStandardDeviationOfAverage = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value DeadBandStandardDeviationOfAverage = new Value(double.NaN, Value.UseAwayFromZeroRounding);

		public ResultPointSwitch()
		{
		}

		/// <summary>
		/// The EventResult gives access to CalnProcedure, InstruFunction and the rounding mode.
		/// Nearly every calculated member below dereferences it.
		/// </summary>
		public ResultPointSwitch(EventResult eventResult)
			: base(eventResult)
		{
		}

		/// <summary>
		/// Always computes an absolute deviation, whatever the display error type. The resolution
		/// defaults to 2 when there are no error limits. Otherwise it is the smaller of the
		/// reading's and the limits' resolution, e.g. reading 3 and limits 2 gives 2.
		/// </summary>
		public Value AbsSetPointDeviation
		{
			get
			{
				// A skipped or abnormal reading yields NaN instead of a deviation.
				if (SetPoint.SkippedValue || SetPoint.AbnormalStatus)
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				else
				{
					int resolution = 2;
					if (eventResult.CalnProcedure.ErrLimits != null)
						resolution = Math.Min(SetPoint.Value.Resolution, eventResult.CalnProcedure.ErrLimits.Resolution);

					return Value.ValueWithPreRounding(Deviation(MeasErrorTypes.Absolute, true).RawReading, resolution, eventResult.RoundAwayFromZero);
				}
			}
		}

		public Value AbsResetPointDeviation
		{
			get
			{
				if (ResetPoint.SkippedValue || ResetPoint.AbnormalStatus)
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				else
				{
					int resolution = 2;
					if (eventResult.CalnProcedure.ErrLimits != null)
						resolution = Math.Min(ResetPoint.Value.Resolution, eventResult.CalnProcedure.ErrLimits.Resolution);

					return Value.ValueWithPreRounding(Deviation(MeasErrorTypes.Absolute, false).RawReading, resolution, eventResult.RoundAwayFromZero);
				}
			}
		}

		/// <summary>
		/// Uses the instrument function's display error type. For absolute errors the resolution is
		/// the smaller of the reading's and the limits' resolution. For percent errors only the
		/// limits' resolution is used, because the value is no longer in reading units. This
		/// returns NaN if there is no ErrCalculation.
		/// </summary>
		public virtual Value SetPointDeviation
		{
			get
			{
				if (SetPoint.SkippedValue || SetPoint.AbnormalStatus)
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				else
				{
					int resolution = 2;
					if (eventResult.CalnProcedure.ErrLimits != null)
					{
						// The branch checks the display type on ErrLimits.ErrorCalculation, while
						// the deviation itself is computed with
						// InstruFunction.ErrCalculation.DisplayErrorType.
						if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == MeasErrorTypes.Absolute)
						{
							resolution = Math.Min(SetPoint.Value.Resolution, eventResult.CalnProcedure.ErrLimits.Resolution);
						}
						else
						{
							resolution = eventResult.CalnProcedure.ErrLimits.Resolution;
						}
					}
					if (errCalculation != null)
						return Value.ValueWithPreRounding(Deviation(errCalculation.DisplayErrorType, true).RawReading, resolution, eventResult.RoundAwayFromZero);
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				}
			}
		}

		/// <summary>
		/// Mirrors SetPointDeviation but passes false to Deviation, so the nominal reset point and
		/// the ResetPoint reading are used.
		/// </summary>
		public virtual Value ResetPointDeviation
		{
			get
			{
				if (ResetPoint.SkippedValue || ResetPoint.AbnormalStatus)
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				else
				{
					int resolution = 2;
					if (eventResult.CalnProcedure.ErrLimits != null)
					{
						if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == MeasErrorTypes.Absolute)
						{
							resolution = Math.Min(ResetPoint.Value.Resolution, eventResult.CalnProcedure.ErrLimits.Resolution);
						}
						else
						{
							resolution = eventResult.CalnProcedure.ErrLimits.Resolution;
						}
					}
					if (errCalculation != null)
						return Value.ValueWithPreRounding(Deviation(errCalculation.DisplayErrorType, false).RawReading, resolution, eventResult.RoundAwayFromZero);
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				}
			}
		}

		/// <summary>
		/// The absolute gap between the set and reset readings, kept at the larger of their two
		/// resolution values. Example: set 10.25 and reset 9.75 give 0.50. It is NaN unless both
		/// readings are error-free.
		/// </summary>
		public virtual Value DeadBand
		{
			get
			{
				if (!IsValid)
					return new Value(double.NaN, Value.UseAwayFromZeroRounding);
				else
				{
					return new Value
						(Math.Abs(SetPoint.Value.Reading - ResetPoint.Value.Reading),
						Math.Max(SetPoint.Value.Resolution, ResetPoint.Value.Resolution), eventResult.RoundAwayFromZero);
				}
			}
		}

		/// <summary>
		/// Both readings must have ReadingStatuses.NoError. One bad reading invalidates the whole
		/// point.
		/// </summary>
		public override bool IsValid
		{
			get { return SetPoint.ReadingStatus == ReadingStatuses.NoError && 
						ResetPoint.ReadingStatus == ReadingStatuses.NoError; }
		}

		/// <summary>
		/// Empty means both readings were skipped and no remark was entered. A remark alone keeps a
		/// skipped point from counting as empty.
		/// </summary>
		public override bool IsEmpty
		{
			get
			{
				return SetPoint.ReadingStatus == ReadingStatuses.SkippedValue &&
						ResetPoint.ReadingStatus == ReadingStatuses.SkippedValue && String.IsNullOrEmpty(Remark);
			}
		}

		/// <summary>
		/// Unlike IsEmpty, this is true when either reading was skipped.
		/// </summary>
		public override bool IsSkipped
		{
			get
			{
				return (SetPoint.ReadingStatus == ReadingStatuses.SkippedValue || ResetPoint.ReadingStatus == ReadingStatuses.SkippedValue);
			}
		}

		/// <summary>
		/// An abnormal reading fails the point before anything else is checked, even if the other
		/// reading was skipped. After that, both halves passing or either half being skipped gives
		/// a pass.
		/// </summary>
		public bool Passed
		{
			get
			{
				if (SetPoint.AbnormalStatus || ResetPoint.AbnormalStatus)
				{
					return false;
				}

                if ((SetPointPassed && ResetPointPassed) || IsSkipped)
                {
                    return true;
				}
				return false;
			}
		}

		/// <summary>
		/// Takes the signed deviation and checks it against the limit for the set-point error
		/// direction. Example with POSITIVE and limit 0.2: a deviation of -0.3 passes and +0.3
		/// fails. Any direction not handled falls through to false.
		/// </summary>
		internal bool CheckSetLimit(Value limit, Value deviation)
		{
			// Requires the procedure to be a CalnProcedureSwitch. Otherwise the as-cast yields
			// null and the direction access throws.
			CalnProcedureSwitch calnProc = eventResult.CalnProcedure as CalnProcedureSwitch;
            if (calnProc.ErrDirecnSet == CalnProcedureSwitch.ErrorDirections.POSITIVE_AND_NEGATIVE)
            {
                return Math.Abs((double)deviation) <= (double)limit;
            }
            else if (calnProc.ErrDirecnSet == CalnProcedureSwitch.ErrorDirections.POSITIVE)
            {
                // A zero deviation is checked against the limit in both the POSITIVE and NEGATIVE
                // branches, so it passes for any non-negative limit.
                if (((double)deviation) >= 0.0)
                {   // above zero
                    return Math.Abs((double)deviation) <= (double)limit;
                }
                else
                {   // below zero
                    return true;
                }
            }
            else if (calnProc.ErrDirecnSet == CalnProcedureSwitch.ErrorDirections.NEGATIVE)
            {
                if (((double)deviation) <= 0.0)
                {   // below zero
                    return Math.Abs((double)deviation) <= (double)limit;
                }
                else
                {   // above zero
                    return true;
                }
            }
			else if (calnProc.ErrDirecnSet == CalnProcedureSwitch.ErrorDirections.NONE)
			{
				return true;
			}

			return false;
		}

		/// <summary>
		/// Same direction rules as CheckSetLimit, but it reads ErrDirecnReset and widens the limit
		/// by ResetErrMult. Example: limit 0.5 with multiplier 2 accepts |deviation| up to 1.0. The
		/// deviation arrives already converted to double.
		/// </summary>
		internal bool CheckResetLimit(Value limit, double deviation)
		{
			CalnProcedureSwitch calnProc = eventResult.CalnProcedure as CalnProcedureSwitch;
            if (calnProc.ErrDirecnReset == CalnProcedureSwitch.ErrorDirections.POSITIVE_AND_NEGATIVE)
            {
                return Math.Abs(deviation) <= (double)limit * calnProc.ResetErrMult;
            }
            else if (calnProc.ErrDirecnReset == CalnProcedureSwitch.ErrorDirections.POSITIVE)
            {
                if (deviation >= 0.0)
                {   // above zero
                    return Math.Abs(deviation) <= (double)limit * calnProc.ResetErrMult;
                }
                else
                {	// below zero
                    return true;
                }
            }
            else if (calnProc.ErrDirecnReset == CalnProcedureSwitch.ErrorDirections.NEGATIVE)
            {
                if (deviation <= 0.0)
                {   // below zero
                    return Math.Abs(deviation) <= (double)limit * calnProc.ResetErrMult;
                }
                else
                {	// above zero
                    return true;
                }
            }
			else if (calnProc.ErrDirecnReset == CalnProcedureSwitch.ErrorDirections.NONE)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// An abnormal reading fails. A skipped reading, or a NaN limit from RejectIfCombined for
		/// this reading, is treated as having no limit and passes. Otherwise the rounded
		/// SetPointDeviation goes to CheckSetLimit. ErrLimits must be non-null here, because it is
		/// dereferenced without a check.
		/// </summary>
		public virtual bool SetPointPassed
		{
			get
			{
				if (SetPoint.AbnormalStatus)
					return false;

				int resolution = 2;
				if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == MeasErrorTypes.Absolute)
				{
					resolution = Math.Min(SetPoint.Value.Resolution, eventResult.CalnProcedure.ErrLimits.Resolution);
				}
				else
				{
					resolution = eventResult.CalnProcedure.ErrLimits.Resolution;
				}

				if (Double.IsNaN((double)eventResult.CalnProcedure.ErrLimits.RejectIfCombined(SetPoint.Value)) || SetPoint.SkippedValue)
				{
					return true;
				}
				return CheckSetLimit(eventResult.CalnProcedure.ErrLimits.RejectIfCombined(SetPoint.Value), SetPointDeviation);
			}
		}

		/// <summary>
		/// The reset half of the same procedure. The rounded ResetPointDeviation is cast to double
		/// before CheckResetLimit applies the reset multiplier.
		/// </summary>
		public virtual bool ResetPointPassed
		{
			get
			{
				if (ResetPoint.AbnormalStatus)
					return false;

				int resolution = 2;
				if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == MeasErrorTypes.Absolute)
				{
					resolution = Math.Min(ResetPoint.Value.Resolution, eventResult.CalnProcedure.ErrLimits.Resolution);
				}
				else
				{
					resolution = eventResult.CalnProcedure.ErrLimits.Resolution;
				}
				
				if (Double.IsNaN((double)eventResult.CalnProcedure.ErrLimits.RejectIfCombined(ResetPoint.Value)) || ResetPoint.SkippedValue)
				{
					return true;
				}

				return CheckResetLimit(eventResult.CalnProcedure.ErrLimits.RejectIfCombined(ResetPoint.Value), (double)ResetPointDeviation);
			}
		}

		#region Private members

		/// <summary>
		/// Shortcut to the ErrCalculation of the procedure's instrument function. SetPointDeviation
		/// and ResetPointDeviation test it for null before calling Deviation.
		/// </summary>
		ErrCalculation errCalculation
		{
			get { return eventResult.CalnProcedure.InstruFunction.ErrCalculation; }
		}

		InstrumentFunction instruFunc
		{
			get { return eventResult.CalnProcedure.InstruFunction; }
		}

		/// <summary>
		/// Calculates the deviation of this measurement
		/// </summary>
		/// <returns>Signed deviation value</returns>
		public Value Deviation(MeasErrorTypes errType, bool SetPoint)
		{
			double err;
			if (SetPoint == true)
			{
				// Nominal values come from eventResult.InstruFunction, while errCalculation comes
				// from eventResult.CalnProcedure.InstruFunction.
				err = (double)errCalculation.AbsPointDeviation(((IOBlockState)eventResult.InstruFunction.Output).SetPoint, this.SetPoint.Value, eventResult.RoundAwayFromZero);
			}
			else
			{
				err = (double)errCalculation.AbsPointDeviation(((IOBlockState)eventResult.InstruFunction.Output).ReSetPoint, this.ResetPoint.Value, eventResult.RoundAwayFromZero);
			}

			switch (errType)
			{
				case MeasErrorTypes.PercentOfReading:
					if (SetPoint == true)
					{
						err = 100.0 * ErrCalculation.RelativeToReading(err, (double)((IOBlockState)eventResult.InstruFunction.Output).SetPoint);
					}
					else
					{
						err = 100.0 * ErrCalculation.RelativeToReading(err, (double)((IOBlockState)eventResult.InstruFunction.Output).ReSetPoint);
					}
					break;
				case MeasErrorTypes.PercentOfSpan:
					// Span conversion is the same for set and reset, because it depends only on
					// the input range.
					err = 100.0 * ErrCalculation.RelativeToSpan(err, eventResult.InstruFunction.Input.Range);
					break;
				case MeasErrorTypes.Absolute:
					break;
			}
			// The Value is created without an explicit resolution. The public getters apply
			// rounding afterwards through ValueWithPreRounding.
			return new Value(err, eventResult.RoundAwayFromZero);
		}

		/// <summary>
		/// Applies the same unit conversion as Deviation to an absolute error the caller supplies,
		/// and returns a plain double. Any change to the conversion rules has to be made in both
		/// places.
		/// </summary>
		public double Error(bool SetPoint, MeasErrorTypes errType, double err)
		{
			switch (errType)
			{
				case MeasErrorTypes.PercentOfReading:
					if (SetPoint == true)
					{
						err = 100.0 * ErrCalculation.RelativeToReading(err, (double)((IOBlockState)eventResult.InstruFunction.Output).SetPoint);
					}
					else
					{
						err = 100.0 * ErrCalculation.RelativeToReading(err, (double)((IOBlockState)eventResult.InstruFunction.Output).ReSetPoint);
					}
					break;
				case MeasErrorTypes.PercentOfSpan:
					err = 100.0 * ErrCalculation.RelativeToSpan(err, eventResult.InstruFunction.Input.Range);
					break;
				case MeasErrorTypes.Absolute:
					break;
			}
			return err;
		}

		#endregion

        /// <summary>
        /// Switch points keep the resolution of their own readings, so this override does nothing.
        /// </summary>
        internal override void ReflectFixedResolutionToResultPoint()
        {
        }

		#region Serialization/Deserialization

		/// <summary>
		/// Initializes a new instance of the ResultPointSwitch class from its XML representation
		/// </summary>
		/// <param name="xmlRd">XML-reader with cursor positioned at the beginning of the result point node</param>
		public ResultPointSwitch(XmlTextReader xmlRd)
		{
			Remark = xmlRd.GetAttribute("Remark");

			//cursor=ResultPoint, move to IOStaticState
			XmlHelpers.MoveToNext(xmlRd, typeof(Variable));
			SetPoint = new Variable(xmlRd);
			XmlHelpers.MoveToNext(xmlRd, typeof(Variable));
			ResetPoint = new Variable(xmlRd);
		}

		/// <summary>
		/// Writes SetPoint before ResetPoint, which is the order the XML constructor reads them
		/// back.
		/// </summary>
		protected override void VirtualValueWriter(XmlTextWriter xmlWr)
		{
			// Add Setpoint and Resetpoint
			SetPoint.WriteValues(xmlWr);
			ResetPoint.WriteValues(xmlWr);
		}

		#endregion
	}

	/// <summary>
	/// Pre calculated resultpoint
	/// This is used to load a results point with fields which are already calculated when instantiating from XML
	/// </summary>
	[Serializable]
	public class ResultPointPreDefCalcSwitch : ResultPointSwitch
	{
		/// <summary>
		/// Stored per-point results that replace the calculated ones. The SetPoint and ResetPoint
		/// Variables keep their defaults unless assigned separately.
		/// </summary>
		private Value setPointDeviation;
		private Value resetPointDeviation;
		private Value deadBand;
		private bool setPassed;
		private bool resetPassed;
		

		/// <summary>
		/// The dead band comes before the pass flags in the argument list but is stored last.
		/// Nothing is recalculated from the readings.
		/// </summary>
		public ResultPointPreDefCalcSwitch(EventResult eventResult, Value setPointDeviation, Value resetPointDeviation, Value deadBand, bool setPassed, bool resetPassed) : 
			base(eventResult)
		{
			this.setPointDeviation = setPointDeviation;
			this.resetPointDeviation = resetPointDeviation;
			this.setPassed = setPassed;
			this.resetPassed = resetPassed;
			this.deadBand = deadBand;
		}

		#region Results public members

		public override Value SetPointDeviation { get { return setPointDeviation; } }
		
		public override Value ResetPointDeviation { get { return resetPointDeviation; } }

		public override Value DeadBand { get { return deadBand; } }

		/// <summary>
		/// The base Passed property calls these overrides, so the stored flags feed into it.
		/// Abnormal status on the default Variables can still force a fail.
		/// </summary>
		public override bool SetPointPassed { get { return setPassed; } }

		public override bool ResetPointPassed { get { return resetPassed; } }

		#endregion
	}

	#region ResultCheckList ResultPoints

	/// <summary>
	///	The TelviTo.ResultCheckList class provides access to the given calibration results.
	/// </summary>
	[Serializable]
	public class ResultCheckList : ResultPointsListBase
	{
		/// <summary>
		/// The overall checklist status. ResultPointsListPreDefCalcCheckList overrides it to return
		/// the value given to its constructor.
		/// </summary>
		public virtual CheckStatus Status
		{
			get;
			set;
		}

        #region Constructors
		public ResultCheckList()
		{
		}

		internal ResultCheckList(EventResult eventResult)
			: base(eventResult)
		{
		}
        #endregion

        /// <summary>
        /// Copies the list by serializing it into memory and deserializing it. Every object
        /// reachable from the item must be serializable or Serialize throws. The stream is closed
        /// only on the success path.
        /// </summary>
        public static ResultCheckList DeepCopy(ResultCheckList item)
        {
            BinaryFormatter formatter = new BinaryFormatter();
            MemoryStream stream = new MemoryStream();
            formatter.Serialize(stream, item);
            stream.Seek(0, SeekOrigin.Begin);
            ResultCheckList copy = (ResultCheckList)formatter.Deserialize(stream);
            stream.Close();
            return copy;
        }

		/// <summary>
		/// Returns null for an empty list. Otherwise the index goes straight to InnerList without a
		/// range check, and the element must be a ResultCheckListGroup for the cast to succeed.
		/// </summary>
		public ResultCheckListGroup this[int indx]
		{
			get
			{
				if (this.Count <= 0)
					return null;

				return ((ResultCheckListGroup)this.InnerList[indx]);
			}
		}

        public ResultCheckListGroup FirstPoint
        {
            get
            {
                if (this.Count <= 0)
                    return null;

                return ((ResultCheckListGroup)this.InnerList[0]);
            }
        }
			
        /// <summary>
        /// Takes the element at Count - 1, and is null for an empty list, like FirstPoint.
        /// </summary>
        public ResultCheckListGroup LastPoint
        {
            get
            {
                if (this.Count <= 0)
                    return null;

                return ((ResultCheckListGroup)this.InnerList[Count - 1]);
            }
        }
			
        /// <summary>
        /// Builds a new list on every call, so changes to the returned list do not affect this
        /// object. It returns null rather than an empty list when there are no groups.
        /// </summary>
        public List<ResultCheckListGroup> ResultCheckListGroups
        {
            get
            {
                if (Count > 0)
                {
                    List<ResultCheckListGroup> checkliistGroup = new List<ResultCheckListGroup>();
                    foreach (ResultCheckListGroup item in InnerList)
                    {
                        checkliistGroup.Add(item);
                    }
                    return checkliistGroup;
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Adds up the item counts of all groups and skips groups whose item list is null. Example:
        /// groups with 3, null and 2 items give 5. Each access to ResultCheckListGroups builds a
        /// fresh copy of the list.
        /// </summary>
        public int TotalChecklistItemResultCount()
        {
            int totalCheckListItems = 0;
            if (this.ResultCheckListGroups != null)
            {
                foreach (ResultCheckListGroup group in ResultCheckListGroups)
                {
                    if (group.ResultCheckListItems != null)
                        totalCheckListItems += group.ResultCheckListItems.Count;
                }
            }
            return totalCheckListItems;
        }

        /// <summary>
        /// Incomplete means fewer recorded items than the procedure defines. For example, 5
        /// recorded against a total of 7 returns true. Both arguments are ignored, and the
        /// procedure must be a CalnProcedureCheckList or the cast throws.
        /// </summary>
        public override bool IncompleteCalibration(bool beforeSaving, RepeatTypes repeatType)
        {
            return (TotalChecklistItemResultCount() < ((CalnProcedureCheckList)eventResult.CalnProcedure).TotalChecklistItemCount());
        }

        /// <summary>
        /// Passes the caller's status through unchanged.
        /// </summary>
        public override AdditionalErrorStatuses AdditionalErrorStatus(AdditionalErrorStatuses additionalErrorStatus)
        {
            return additionalErrorStatus;
        }

        /// <summary>
        /// Checklist lists always report at least one valid point, so they are never filtered out
        /// for lacking one.
        /// </summary>
        public override bool IsAnyOfPointsValidEx()
        {
            return true;
        }
	}

	/// <summary>
	///	The TelviTo.ResultCheckListItem class provides access to the given calibration results.
	/// </summary>
	public class ResultCheckListItem : CheckListItem
	{
        /// <summary>
        /// The check result for a single checklist item. Note holds free text recorded alongside
        /// that result.
        /// </summary>
        public CheckStatus Status
        {
            get;
            set;
        }

        public string Note
        {
            get;
            set;
        }

        public ResultCheckListItem()
        { 
             
        }
	}

	/// <summary>
	///	The TelviTo.ResultCheckListGroup class provides access to the given calibration results.
	/// </summary>
	public class ResultCheckListGroup : ResultPointBase
	{
		/// <summary>
		/// The constructor starts this as an empty list, but the setter accepts null, which
		/// TotalChecklistItemResultCount tolerates.
		/// </summary>
		public List<ResultCheckListItem> ResultCheckListItems
        {
            get;
            set;
        }

        public int Index
        {
            get;
            set;
        }

        public string Name
        {
            get;
            set;
        }

		/// <summary>
		/// Any access to these private members from inside this class throws NotSupportedException.
		/// </summary>
		private string Remark
		{
			get { throw new NotSupportedException(); }
		}

		private double MaxDeviation
		{
			get { throw new NotSupportedException(); }
		}

		public ResultCheckListGroup()
        {
            ResultCheckListItems = new List<ResultCheckListItem>();
        }

        #region ResultPointBase implementation

        /// <summary>
        /// Groups do not support the result-point status queries. Code that handles them as generic
        /// ResultPointBase objects must not read IsValid, IsEmpty or IsSkipped, or it will get
        /// NotSupportedException.
        /// </summary>
        public override bool IsValid
        {
            get { throw new NotSupportedException(); }
        }

        public override bool IsEmpty
        {
            get { throw new NotSupportedException(); }
        }

        public override bool IsSkipped
        {
            get { throw new NotSupportedException(); }
        }

        #endregion
    }

	#endregion
}
