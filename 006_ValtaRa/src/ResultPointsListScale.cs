/*
 * Holds the ordered calibration points of a scale test and derives results from them. Those
 * results are skip and validity checks, completeness against the procedure's configured point
 * counts, repeatability standard deviation, minimum-weight and USP41 figures, and zero, span,
 * hysteresis and non-conformity errors. SplitToSegments cuts the non-skipped points into rising
 * and falling runs and caches them in upSegments and downSegments behind the alreadySplit flag;
 * Add clears that flag so the next segment-based result rebuilds them. Most results first test for
 * abnormal or fully skipped points and answer NaN then. Error values come from each point's
 * DispError or AbsError depending on the display error type, and ranges and reference side are
 * read through the event result's procedure.
 */
using System;
using System.IO;
using System.Xml;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.Serialization.Formatters.Binary;
using Algorithms;
using ValtaRa.Constants;

namespace ValtaRa
{
    /// <summary>
    /// A point list whose items are ResultPointScale objects kept in InnerList. It is marked
    /// serializable so DeepCopy can round-trip it through BinaryFormatter, and since no field is
    /// excluded, the cached segment lists and flags travel with the copy.
    /// </summary>
    [Serializable]
    public class ResultPointsListScale : ResultPointsListBase
    {
        /// <summary>
        /// Set once SplitToSegments has built upSegments and downSegments; while it is true those
        /// lists are reused as they are. Within this class only Add resets it to false, so a split
        /// built earlier is reused until the next Add.
        /// </summary>
        private bool alreadySplit = false;
        /// <summary>
        /// Rising runs built by SplitToSegments, each a ResultPointsListScale created with this
        /// list's eventResult; null until the first split. ZeroError, SpanError, MaxHysteresis and
        /// MaxNonConformity copy it into a local list before filtering, so the cached runs stay
        /// intact.
        /// </summary>
        private ArrayList upSegments;
        /// <summary>
        /// Falling runs, built and used the same way as upSegments. A turning point normally ends
        /// one run and starts the next, so the same point can sit in both lists.
        /// </summary>
        private ArrayList downSegments;
        /// <summary>
        /// True when the earliest run is rising. SplitToSegments writes it only inside its turn
        /// branches, does not reset it at the start of a split and leaves it alone for a single
        /// remaining point, so in those cases it keeps its previous value. getSign and the pairing
        /// rules in ZeroError, SpanError and MaxHysteresis depend on it.
        /// </summary>
        private bool firstSegmentIsUp = true;

        /// <summary>
        /// Parameterless constructor; unlike the other constructors it passes no eventResult to the
        /// base class.
        /// </summary>
        public ResultPointsListScale()
        {
        }

        /// <summary>
        /// Binds the list to an event result through the base constructor. SplitToSegments and
        /// ZeroError build their scratch and segment lists with this same eventResult, so those
        /// lists reach the same procedure.
        /// </summary>
        internal ResultPointsListScale(EventResult eventResult) : base(eventResult)
        {
        }

        // perform a deep Copy of the object via serialization
        // Note: Using generics the object doesn't have to be cast when the method returns a result.
        public static ResultPointsListScale DeepCopy <ResultPointsListScale>(ResultPointsListScale item)
        {
            // The object graph is written to an in-memory stream and read back, which yields a
            // separate copy of this list and of every serializable object it reaches. The type
            // parameter carries the same name as the class, so inside this method that name refers
            // to the caller's type argument, and the final cast is to that type.
            BinaryFormatter formatter = new BinaryFormatter();
            MemoryStream stream = new MemoryStream();
            formatter.Serialize(stream, item);
            // Rewinds before deserializing; otherwise the formatter would start reading at the end
            // of what it has just written.
            stream.Seek(0, System.IO.SeekOrigin.Begin);
            ResultPointsListScale result = (ResultPointsListScale)formatter.Deserialize(stream);
            stream.Close();
            return result;
        }

        // public properties

        new public ResultPointScale this[int indx]
        {
            // An empty list yields null for any index. On a non-empty list an index outside the
            // range throws from the underlying ArrayList. AllLatestPointsEmpty reads points
            // through this indexer.
            get
            {
                if (this.Count <= 0) return null;
                else return (ResultPointScale)(InnerList[indx]);
            }
        }

        /// <summary>
        /// First point in stored order, or null when the list is empty; ZeroError and SpanError use
        /// it with LastPoint to measure how far a segment travels.
        /// </summary>
        public ResultPointScale FirstPoint
        {
            get
            {
                if (this.Count <= 0) return null;
                else return ((ResultPointScale)(this.InnerList[0]));
            }
        }

        /// <summary>
        /// Last point in stored order, or null when empty. For a one-point segment FirstPoint and
        /// LastPoint are the same object, so that segment's travel is zero.
        /// </summary>
        public ResultPointScale LastPoint
        {
            get
            {
                if (this.Count <= 0) return null;
                else return ((ResultPointScale)(this.InnerList[this.Count - 1]));
            }
        }

        // private properties

        private ErrCalculation errCalculation
        {
            // Reaches the error calculator through the event result's procedure and instrument
            // function on every read. Segments are created with this list's eventResult, so their
            // errCalculation, reference side and display error type come from the same procedure
            // as this list's.
            get
            {
                return eventResult.CalnProcedure.InstruFunction.ErrCalculation;
            }
        }


        // public methods
        public override void SetEqualSkippedStatusForPoints()
        {
            // Every point goes through MakeSureListsAreNotShared for both variables before any
            // clearing, whether or not it is skipped.
            foreach (ResultPointScale point in InnerList)
            {
                MakeSureListsAreNotShared(point.InputVar);
                MakeSureListsAreNotShared(point.OutputVar);

                // For a skipped point the calibrator and module ID lists are emptied only where
                // they exist, and then both readings are marked SkippedValue so the status checks
                // below count the point as skipped.
                if (point.IsSkipped)
                {
                    if (point.InputVar.CalibratorID != null)
                    {
                        point.InputVar.CalibratorID.Clear();
                    }

                    if (point.InputVar.ModuleID != null)
                    {
                        point.InputVar.ModuleID.Clear();
                    }

                    if (point.OutputVar.CalibratorID != null)
                    {
                        point.OutputVar.CalibratorID.Clear();
                    }

                    if (point.OutputVar.ModuleID != null)
                    {
                        point.OutputVar.ModuleID.Clear();
                    }

                    // Both sides get the status, although IsAnyOfPointsSkipped and
                    // IsAllPointsSkipped already treat a point as skipped when either side carries
                    // it.
                    point.InputVar.ReadingStatus = ReadingStatuses.SkippedValue;
                    point.OutputVar.ReadingStatus = ReadingStatuses.SkippedValue;

                }
            }
        }

        /// <summary>
        /// True as soon as the input or output side of any point is abnormal; an empty list gives
        /// false. Most derived results below test this first and answer NaN when it holds.
        /// </summary>
        public override bool IsAnyOfPointsAbnormal()
        {
            foreach (ResultPointScale point in this)
            {
                if (point.InputVar.AbnormalStatus) return true;
                if (point.OutputVar.AbnormalStatus) return true;
            }
            return false;
        }

        /// <summary>
        /// True when either side of any point has the SkippedValue status; an empty list gives
        /// false.
        /// </summary>
        public override bool IsAnyOfPointsSkipped()
        {
            foreach (ResultPointScale point in this)
            {
                if (point.InputVar.ReadingStatus == ReadingStatuses.SkippedValue) return true;
                if (point.OutputVar.ReadingStatus == ReadingStatuses.SkippedValue) return true;
            }
            return false;
        }

        /// <summary>
        /// A point counts as skipped here when either of its sides is skipped, so false is returned
        /// only on meeting a point with neither side skipped. An empty list has no such point and
        /// returns true, which sends the NaN guards below down their NaN path for an empty list.
        /// </summary>
        public override bool IsAllPointsSkipped()
        {
            foreach (ResultPointScale point in this)
            {
                if ((point.InputVar.ReadingStatus != ReadingStatuses.SkippedValue) && (point.OutputVar.ReadingStatus != ReadingStatuses.SkippedValue)) return false;
            }
            return true;
        }

        /// <summary>
        /// True if any point reports IsValid; the validity rule itself belongs to ResultPointScale.
        /// </summary>
        public override bool IsAnyOfPointsValid()
        {
            foreach (ResultPointScale point in this)
            {
                if (point.IsValid) return true;
            }
            return false;
        }

        /// <summary>
        /// Like IsAnyOfPointsValid, but a skipped point also satisfies it, so a list holding only
        /// skipped points returns true here and false there.
        /// </summary>
        public override bool IsAnyOfPointsValidEx()
        {
            foreach (ResultPointScale point in this)
            {
                if (point.IsValid) return true;
                if (point.IsSkipped) return true;
            }
            return false;
        }

        /// <summary>
        /// For each of the four repeat types the list is incomplete when it holds fewer points than
        /// the procedure defines for that type. When checking before saving, it is also incomplete
        /// when AllLatestPointsEmpty finds the trailing points empty. Example: with five
        /// eccentricity points configured and four recorded, the result is true whatever
        /// beforeSaving is. The procedure is cast to CalnProcedureScale, so a procedure of another
        /// type throws InvalidCastException.
        /// </summary>
        public override bool  IncompleteCalibration(bool beforeSaving, RepeatTypes repeatType)
        // if for saving results, then the criteria of complete should conform to the number of points that are
        // included in the saved template, not necessary to the number of points in the default points
        {
            if( repeatType == RepeatTypes.Eccentricity )
            {
                return (this.Count < ((CalnProcedureScale)eventResult.CalnProcedure).EccentricityCalnPoints.Count ||( beforeSaving && AllLatestPointsEmpty(repeatType)));
            }
            else if( repeatType == RepeatTypes.Repeatability )
            {
                return (this.Count < ((CalnProcedureScale)eventResult.CalnProcedure).RepeatabilityCalnPoints.Count ||( beforeSaving && AllLatestPointsEmpty(repeatType)));
            }
            else if( repeatType == RepeatTypes.Linearity)
            {
                return (this.Count < ((CalnProcedureScale)eventResult.CalnProcedure).LinearityCalnPoints.Count ||( beforeSaving && AllLatestPointsEmpty(repeatType)));
            }
            else if( repeatType == RepeatTypes.MinimumWeight )
            {
                return (this.Count < ((CalnProcedureScale)eventResult.CalnProcedure).MinimumWeightCalnPoints.Count ||( beforeSaving && AllLatestPointsEmpty(repeatType)));
            }
            else
            {
                // Any other repeat type is never treated as incomplete.
                return false;
            }
        }
        /// <summary>
        /// Scans from the position of the last configured point of the given type to the end of the
        /// list and returns false at the first non-empty point. Example: four configured and six
        /// recorded points means indices three, four and five are checked. With fewer recorded than
        /// configured points, or for another repeat type, no scan runs and the answer stays true.
        /// Because of the short-circuit or, IncompleteCalibration reaches this call only when the
        /// count is already at least the configured number.
        /// </summary>
        private bool AllLatestPointsEmpty(RepeatTypes repeatType)
        {
            bool res = true;

            if (repeatType == RepeatTypes.Eccentricity)
            {
                if (this.Count >= ((CalnProcedureScale)this.eventResult.CalnProcedure).EccentricityCalnPoints.Count)
                {
                    // Starting at N - 1 makes the last configured point part of the check, not
                    // only the extra points after it.
                    for (int i = ((CalnProcedureScale)this.eventResult.CalnProcedure).EccentricityCalnPoints.Count - 1; i < this.Count; i++)
                    {
                        if (!(this[i].IsEmpty))
                        {
                            res = false;
                            break;
                        }
                    }
                }
            }
            else if (repeatType == RepeatTypes.Repeatability)
            {
                if (this.Count >= ((CalnProcedureScale)this.eventResult.CalnProcedure).RepeatabilityCalnPoints.Count)
                {
                    for (int i = ((CalnProcedureScale)this.eventResult.CalnProcedure).RepeatabilityCalnPoints.Count - 1; i < this.Count; i++)
                    {
                        if (!(this[i].IsEmpty))
                        {
                            res = false;
                            break;
                        }
                    }
                }
            }
            else if (repeatType == RepeatTypes.Linearity)
            {
                if (this.Count >= ((CalnProcedureScale)this.eventResult.CalnProcedure).LinearityCalnPoints.Count)
                {
                    for (int i = ((CalnProcedureScale)this.eventResult.CalnProcedure).LinearityCalnPoints.Count - 1; i < this.Count; i++)
                    {
                        if (!(this[i].IsEmpty))
                        {
                            res = false;
                            break;
                        }
                    }
                }
            }
            else if (repeatType == RepeatTypes.MinimumWeight)
            {
                if (this.Count >= ((CalnProcedureScale)this.eventResult.CalnProcedure).MinimumWeightCalnPoints.Count)
                {
                    for (int i = ((CalnProcedureScale)this.eventResult.CalnProcedure).MinimumWeightCalnPoints.Count - 1; i < this.Count; i++)
                    {
                        if (!(this[i].IsEmpty))
                        {
                            res = false;
                            break;
                        }
                    }
                }
            }

            return res;
        }

        /// <summary>
        /// Hands the given status back unchanged; the list sets no additional error status on its
        /// points.
        /// </summary>
        public override AdditionalErrorStatuses AdditionalErrorStatus(AdditionalErrorStatuses additionalErrorStatus)
        // could not set error status to the points
        {
            return additionalErrorStatus;
        }

        /// <summary>
        /// Decides direction from the first two points' raw input readings only: equal or rising
        /// readings count as increasing, and a list of zero or one point is treated as increasing
        /// too. Later points are not consulted.
        /// </summary>
        public bool IsIncreasing()
        {
            if (Count > 1)
            {
                // RawReading is compared here, whereas the deviation and segment code work with
                // Reading.
                if (((ResultPointScale)InnerList[0]).InputVar.Value.RawReading <= ((ResultPointScale)InnerList[1]).InputVar.Value.RawReading) return true;
                else return false;
            }
            else return true;
        }

        /// <summary>
        /// Largest magnitude of AbsError among valid points, so the result is zero or positive.
        /// Invalid points are ignored, so if no point is valid the result is 0. Abnormal points or
        /// an all-skipped list give NaN.
        /// </summary>
        public virtual double MaxAbsError
        {
            get
            {
                double res=0;
                // A single abnormal side anywhere makes the whole result NaN, even when valid
                // points exist.
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return double.NaN;
                foreach (ResultPointScale point in InnerList)
                {
                    // The magnitude is taken, so the sign of the largest error is not kept.
                    if (point.IsValid) res = Math.Max(res, Math.Abs((double)(point.AbsError)));
                }
                return res;
            }
        }

        /// <summary>
        /// Maximum repeatability standard deviation from StandardDeviationForOutput, wrapped as a
        /// Value with the event result's rounding mode.
        /// </summary>
        public virtual Value ScaleRepeatabilityStdDeviation
        {
            get
            {
                return new Value(StandardDeviationForOutput(), eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Returns the same figure as ScaleRepeatabilityStdDeviation; both come from
        /// StandardDeviationForOutput on this list.
        /// </summary>
        public virtual Value ScaleMinimumWeightStdDeviation
        {
            get
            {
                return new Value(StandardDeviationForOutput(), eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Wraps MinimiWeightUncertainty, which returns NaN for abnormal or all-skipped lists, for
        /// mixed loads and for any exception.
        /// </summary>
        public virtual Value ScaleMinimumWeightUncertainty
        {
            get
            {
                return new Value(MinimiWeightUncertainty(), eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Wraps USP41Repeatability and takes the resolution from the error limits'
        /// RejectIfMinimumWeightUncertErrorResolution. That limit is read here, outside the try
        /// block of USP41Repeatability.
        /// </summary>
        public virtual Value ScaleUSP41Repeatability
        {
            get
            {
                return new Value(USP41Repeatability(), ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertErrorResolution, eventResult.RoundAwayFromZero);
            }
        }
        /// <summary>
        /// Returns the signed USP41 accuracy error of largest magnitude, as picked by
        /// USP41RepeatabilityMaxAccuracyError.
        /// </summary>
        public virtual Value ScaleUSP41RepeatabilityMaxAccuracyError
        {
            get
            {
                return USP41RepeatabilityMaxAccuracyError();
            }
        }
        /// <summary>
        /// Groups consecutive valid points by input value and passes one Value per group, with this
        /// whole list, to ErrCalculation.RepeatabilityCalculation, then returns the largest result.
        /// Example: valid inputs 10, 10, 10, 20, 20 give groups 10 and 20; results 0.04 and 0.07
        /// make the answer 0.07. A load that reappears after a different one, as in 10, 20, 10,
        /// forms another group and is calculated again, which leaves the maximum unchanged.
        /// </summary>
        public double StandardDeviationForOutput()
        {
            if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return double.NaN;

            bool first = true;
            ArrayList pureRepPointsXList = new ArrayList();
            Value xPrev = new Value(double.NaN, Value.UseAwayFromZeroRounding);
            foreach (ResultPointScale point in InnerList)
            {
                // first pure the up segment data of the points without skipped or abnormal points
                if (point.IsValid)
                {
                    // A value is recorded only when the next valid point's input reading differs,
                    // so the last Value of each run of equal inputs stands for that run. Invalid
                    // points are passed over entirely and neither break nor join runs.
                    if (!first)
                    {
                        if ((double)xPrev != point.InputVar.Value.Reading)
                        {
                            pureRepPointsXList.Add(xPrev);
                        }
                    }
                    xPrev = point.InputVar.Value;
                    first = false;
                }
            }
            // The final run has no later change to record it, so its Value is added after the loop
            // when xPrev does not report IsIllegalValue.
            if (!xPrev.IsIllegalValue) pureRepPointsXList.Add(xPrev);

            // With a single load, that load's calculation result is returned directly.
            if (pureRepPointsXList.Count == 1) return (double)this.eventResult.CalnProcedure.InstruFunction.ErrCalculation.RepeatabilityCalculation((Value)pureRepPointsXList[0], this, Value.UseAwayFromZeroRounding);
            else
            {
                // With several loads the largest result wins. Starting from 0 means an empty group
                // list returns 0.
                double res = 0;
                for (int i = 0; i <= pureRepPointsXList.Count - 1; i++)
                {
                    double stdev = 0;
                    stdev = (double)this.eventResult.CalnProcedure.InstruFunction.ErrCalculation.RepeatabilityCalculation((Value)pureRepPointsXList[i], this, Value.UseAwayFromZeroRounding);
                    if (stdev > res) res = stdev;
                }
                return res;
            }
        }
        /// <summary>
        /// Minimum-weight relative uncertainty: MinimumWeightKValue times the repeatability
        /// standard deviation, divided by the load. Example: k 2, standard deviation 0.05 and load
        /// 100 give 0.001. Valid points must agree on one raw input reading, otherwise the result
        /// is NaN, and any exception also ends in NaN.
        /// </summary>
        public double MinimiWeightUncertainty()
        {
            try
            {
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return double.NaN;
                double resultInputWeightMassValue = 0.0;
                foreach (ResultPointScale point in InnerList)
                {
                    if (point.IsValid)
                    {
                        // A running value of 0.0 stands for "no load seen yet", so a zero reading
                        // never triggers the mismatch test for the point after it.
                        if (resultInputWeightMassValue != 0.0)
                        {
                            if (point.InputVar.Value.RawReading != resultInputWeightMassValue) return double.NaN;
                        }
                        resultInputWeightMassValue = point.InputVar.Value.RawReading;
                    }
                }
                // When no point is valid the load stays 0.0, and the division then follows
                // floating-point rules instead of throwing.
                return ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.MinimumWeightKValue * StandardDeviationForOutput() / resultInputWeightMassValue;
            }
            catch
            {
                // Any exception, including a failed cast to CalnProcedureScale or a missing error
                // limit object, ends as NaN.
                return double.NaN;
            }
        }
        /// <summary>
        /// USP41 repeatability. The standard deviation is raised to at least
        /// USP41STDReplacementFactor times the scale division d, multiplied by MinimumWeightKValue
        /// and divided by the common load. Example: factor 0.41, d 0.1 and deviation 0.02 raise the
        /// deviation to 0.041; with k 2 and load 100 the result is 0.00082. Mixed loads, an illegal
        /// factor, a NaN d or deviation, or any exception give NaN.
        /// </summary>
        private double USP41Repeatability()
        {
            try
            {
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return double.NaN;
                // NaN here means the valid points do not share one load, and it is returned as is.
                double resultInputWeightMassValue = GetUSP41RepeatabilityInputWeightMass();
                if (double.IsNaN(resultInputWeightMassValue)) return resultInputWeightMassValue;

                // d is the scale division at this load, computed with the accuracy class set to
                // HB44_CLASS_I by GetUSP41Repeatability_d_Value.
                double d = GetUSP41Repeatability_d_Value();
                double std = StandardDeviationForOutput();
                if ((!double.IsNaN(d))
                    &&
                    ((CalnProcedureScale)eventResult.CalnProcedure != null)
                    &&
                    (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits != null)
                    )
                {
                    if ((!((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41STDReplacementFactor.IsIllegalValue)
                        && (!double.IsNaN(std))
                        )
                    {
                        // The floor applies only when the measured deviation is below factor times
                        // d; a larger deviation is kept as measured.
                        if (std < (double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41STDReplacementFactor * d)
                        {
                            std = (double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41STDReplacementFactor * d;
                        }

                        return ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.MinimumWeightKValue * std / resultInputWeightMassValue;
                    }
                }
                return double.NaN;
            }
            catch
            {
                return double.NaN;
            }
        }
        /// <summary>
        /// Scans valid points for the highest and lowest USP41AccuracyDispError and returns the one
        /// of greater magnitude with its sign; on equal magnitude the highest wins. Example: errors
        /// -0.3 and 0.2 return -0.3. The sentinels start at Double.MinValue and Double.MaxValue, so
        /// with no valid point their magnitudes tie and the Double.MinValue sentinel comes back.
        /// </summary>
        private Value USP41RepeatabilityMaxAccuracyError()
        {
            if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            Value max = new Value(Double.MinValue, eventResult.RoundAwayFromZero);
            Value min = new Value(Double.MaxValue, eventResult.RoundAwayFromZero);

            foreach (ResultPointScale point in InnerList)
            {
                if ((point.IsValid) && ((double)point.USP41AccuracyDispError > (double)max)) max = point.USP41AccuracyDispError;
            }
            foreach (ResultPointScale point in InnerList)
            {
                if ((point.IsValid) && ((double)point.USP41AccuracyDispError < (double)min)) min = point.USP41AccuracyDispError;
            }
            if (Math.Abs((double)max) >= Math.Abs((double)min))
            {
                return max;
            }
            else
            {
                return min;
            }
        }
        /// <summary>
        /// Calculated USP41 minimum weight: MinimumWeightKValue divided by
        /// RejectIfMinimumWeightUncertError, times the measured standard deviation, carrying d's
        /// resolution. Example: k 2, limit 0.001 and deviation 0.05 give 100. Unlike
        /// USP41Repeatability the deviation is not raised to the replacement floor, and the load is
        /// only checked for being shared, not used in the formula.
        /// </summary>
        public virtual Value USP41RepeatabilityCalculatedMinimumWeight
        {
            get
            {
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                double resultInputWeightMassValue = GetUSP41RepeatabilityInputWeightMass();
                // A shared-load failure yields a NaN Value with the event result's rounding, while
                // the other failure paths use Value.UseAwayFromZeroRounding.
                if (double.IsNaN(resultInputWeightMassValue)) return new Value(resultInputWeightMassValue, eventResult.RoundAwayFromZero);

                // d is built from its string form, and only its Resolution is copied onto the
                // result.
                Value d = new Value(GetUSP41Repeatability_d_Value().ToString(), eventResult.RoundAwayFromZero);
                double std = StandardDeviationForOutput();
                if ((!d.IsIllegalValue)
                    &&
                    ((CalnProcedureScale)eventResult.CalnProcedure != null)
                    &&
                    (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits != null)
                    )
                {
                    if ((!((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.IsIllegalValue)
                        && (!double.IsNaN(std)))
                    {
                        return new Value(((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.MinimumWeightKValue * (1 / (double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError) * std, eventResult.RoundAwayFromZero) { Resolution = d.Resolution };
                    }
                }
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
        }
        /// <summary>
        /// Theoretical USP41 minimum weight: MinimumWeightKValue divided by
        /// RejectIfMinimumWeightUncertError, times USP41STDReplacementFactor, times d, with d's
        /// resolution. Example: k 2, limit 0.001, factor 0.41 and d 0.1 give 82. No measured
        /// deviation enters, so the load, through d, and the limits decide the result; both the
        /// limit and the factor must be legal values.
        /// </summary>
        public virtual Value USP41RepeatabilityTheoreticalMinimumWeight
        {
            get
            {
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                double resultInputWeightMassValue = GetUSP41RepeatabilityInputWeightMass();
                if (double.IsNaN(resultInputWeightMassValue)) return new Value(resultInputWeightMassValue, eventResult.RoundAwayFromZero);

                Value d = new Value(GetUSP41Repeatability_d_Value().ToString(), eventResult.RoundAwayFromZero);
                if ((!d.IsIllegalValue)
                    &&
                    ((CalnProcedureScale)eventResult.CalnProcedure != null)
                    &&
                    (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits != null)
                    )
                {
                    if ((!((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.IsIllegalValue)
                        && (!((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41STDReplacementFactor.IsIllegalValue))
                    {
                        // d's Resolution is passed as the resolution argument of the new Value.
                        return new Value(((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.MinimumWeightKValue * (1 / (double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError) * (double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41STDReplacementFactor * d.RawReading, d.Resolution, eventResult.RoundAwayFromZero) ;
                    }
                }
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
        }
        /// <summary>
        /// Returns the raw input reading of the valid points when they agree, NaN when two differ
        /// or the list is abnormal or fully skipped, and 0.0 when no point is valid. The USP41
        /// figures use it as the load, and GetUSP41Repeatability_d_Value uses it to pick the
        /// division.
        /// </summary>
        private double GetUSP41RepeatabilityInputWeightMass()
        {
            if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return double.NaN;
            double resultInputWeightMassValue = 0.0;
            foreach (ResultPointScale point in InnerList)
            {
                if (point.IsValid)
                {
                    // As in MinimiWeightUncertainty, 0.0 means no load seen yet, so a valid zero
                    // reading followed by another load does not produce NaN.
                    if (resultInputWeightMassValue != 0.0)
                    {
                        if (point.InputVar.Value.RawReading != resultInputWeightMassValue) return double.NaN;
                    }
                    resultInputWeightMassValue = point.InputVar.Value.RawReading;
                }
            }
            return resultInputWeightMassValue;
        }
        /// <summary>
        /// Sets the shared procedure's accuracy class to HB44_CLASS_I, asks the error calculator
        /// for the scale division at the common load and then restores the previous class. Anything
        /// reading the procedure's class during the call sees class I. A NaN load is passed on
        /// inside the Value given to GetScaleDivisionForInputValue.
        /// </summary>
        private double GetUSP41Repeatability_d_Value()
        {
            AccuracyClasses oldAccuracyClass = ((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass;
            // always take from class I when calculating USP41 Repeatability
            ((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass = AccuracyClasses.HB44_CLASS_I;
            // The load is recomputed here through GetUSP41RepeatabilityInputWeightMass and is not
            // taken from the caller.
            double d = errCalculation.GetScaleDivisionForInputValue(this.eventResult, new Value(this.GetUSP41RepeatabilityInputWeightMass(), eventResult.RoundAwayFromZero));
            ((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass = oldAccuracyClass;
            return d;
        }
        /// <summary>
        /// The same selection as USP41RepeatabilityMaxAccuracyError, applied to DispError: among
        /// valid points, the signed extreme of largest magnitude wins. Abnormal or all-skipped
        /// lists give NaN.
        /// </summary>
        public virtual Value MaxDispError
        {
            get
            {
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                Value max = new Value(Double.MinValue, eventResult.RoundAwayFromZero);
                Value min = new Value(Double.MaxValue, eventResult.RoundAwayFromZero);

                foreach (ResultPointScale point in InnerList)
                {
                    if ((point.IsValid) && ((double)point.DispError > (double)max)) max = point.DispError;
                }
                foreach (ResultPointScale point in InnerList)
                {
                    if ((point.IsValid) && ((double)point.DispError < (double)min)) min = point.DispError;
                }
                if (Math.Abs((double)max) >= Math.Abs((double)min))
                {
                    return max;
                }
                else
                {
                    return min;
                }
            }
        }

        /// <summary>
        /// Zero error: the error at the input range low, estimated from the runs that reach the low
        /// end. Each remaining run's input readings and errors go to Interpolation.StraightLine,
        /// which is evaluated at Input.Range.Low, and the estimates are averaged. When no run
        /// survives the filters, the plain mean of every point's error is used instead. The mean is
        /// pre-rounded with the GetMaxMPEResolution resolution.
        /// </summary>
        public virtual Value ZeroError
        {
            get
            {
                if ( // no stable points!
                    (this.IsAnyOfPointsAbnormal())
                    ||
                    (this.IsAllPointsSkipped())
                    )
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);

                // Builds or reuses the cached runs; the local copies below are filtered so the
                // cache itself stays unchanged.
                SplitToSegments();

                int indx = 0;
                // indx is reused as the write position when each run's values are copied into
                // arrays.
                ArrayList uSegments = new ArrayList();
                ArrayList dSegments = new ArrayList();
                uSegments.AddRange(upSegments);
                dSegments.AddRange(downSegments);

                // The filtering is mirrored on firstSegmentIsUp. If the sequence starts rising,
                // the first up run is dropped whenever any down run survives; if it starts
                // falling, the first down run is dropped whenever any up run survives. Removal
                // walks each list backwards so indices still to visit keep their meaning.
                if (firstSegmentIsUp)
                {
                    if (dSegments.Count > 0)
                    {
                        for (int i = dSegments.Count - 1; i >= 0; i--)
                        {
                            ResultPointsListScale list = (ResultPointsListScale)dSegments[i];
                            // For INPUT and PROJECTEDINPUT reference sides the output readings and
                            // output range low are used, for other sides the input ones. A down
                            // run is dropped when its fall from first to last point is smaller
                            // than |last| minus range low. Example: with range low 0, a fall from
                            // 100 to 10 covers 90, which is not below 10, so it stays; a fall from
                            // 50 to 40 covers 10, below 40, and is dropped.
                            if (((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if ((double)(list.FirstPoint.OutputVar.Value - list.LastPoint.OutputVar.Value) < Math.Abs((double)(list.LastPoint.OutputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low) dSegments.Remove(list);
                            }
                            else
                            {
                                if ((double)(list.FirstPoint.InputVar.Value - list.LastPoint.InputVar.Value) < Math.Abs((double)(list.LastPoint.InputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low) dSegments.Remove(list);
                            }
                        }
                    }
                    if (uSegments.Count > 0)
                    {
                        for (int i = uSegments.Count - 1; i >= 0; i--)
                        {
                            ResultPointsListScale list = (ResultPointsListScale)uSegments[i];
                            if (((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // An up run is dropped under the mirrored rule, when its rise from
                                // first to last is less than |first| minus range low. Example:
                                // with range low 0, a rise from 5 to 100 stays and a rise from 60
                                // to 80 goes.
                                if (i == 0 & dSegments.Count > 0) uSegments.Remove(list);
                                else if ((double)(list.LastPoint.OutputVar.Value - list.FirstPoint.OutputVar.Value) < Math.Abs((double)(list.FirstPoint.OutputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low) uSegments.Remove(list);
                            }
                            else
                            {
                                if (i == 0 & dSegments.Count > 0) uSegments.Remove(list);
                                else if ((double)(list.LastPoint.InputVar.Value - list.FirstPoint.InputVar.Value) < Math.Abs((double)(list.FirstPoint.InputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low) uSegments.Remove(list);
                            }
                        }
                    }
                }
                else
                {
                    // Falling-start case: the same tests, with the roles of the first up and first
                    // down run swapped.
                    if (uSegments.Count > 0)
                    {
                        for (int i = uSegments.Count - 1; i >= 0; i--)
                        {
                            ResultPointsListScale list = (ResultPointsListScale)uSegments[i];
                            if (((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if ((double)(list.LastPoint.OutputVar.Value - list.FirstPoint.OutputVar.Value) < Math.Abs((double)(list.FirstPoint.OutputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                            }
                            else
                            {
                                if ((double)(list.LastPoint.InputVar.Value - list.FirstPoint.InputVar.Value) < Math.Abs((double)(list.FirstPoint.InputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                            }
                        }
                    }
                    if (dSegments.Count > 0)
                    {
                        for (int i = dSegments.Count - 1; i >= 0; i--)
                        {
                            ResultPointsListScale list = (ResultPointsListScale)dSegments[i];
                            if (((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // The first down run is dropped while any up run remains; the
                                // other down runs face the fall test described above.
                                if (i == 0 & uSegments.Count > 0) dSegments.Remove(list);
                                else if ((double)(list.FirstPoint.OutputVar.Value - list.LastPoint.OutputVar.Value) < Math.Abs((double)(list.LastPoint.OutputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low) dSegments.Remove(list);
                            }
                            else
                            {
                                if (i == 0 & uSegments.Count > 0) dSegments.Remove(list);
                                else if ((double)(list.FirstPoint.InputVar.Value - list.LastPoint.InputVar.Value) < Math.Abs((double)(list.LastPoint.InputVar.Value)) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low) dSegments.Remove(list);
                            }
                        }
                    }
                }
                ArrayList zEs = new ArrayList();
                // No run qualified, so each point of the whole list adds its own error. This point
                // list has not been through RemoveSkippedPoints, unlike the source of the runs.
                if ((uSegments.Count == 0) && (dSegments.Count == 0))
                {
                    // A scratch list, built with the same event result, collects every point of
                    // this list.
                    ResultPointsListScale tmp = new ResultPointsListScale(eventResult);
                    tmp.InnerList.AddRange(this);
                    foreach (ResultPointScale point in tmp.InnerList)
                    {
                        // The PercentOfSpan and Absolute display types use DispError and every
                        // other type uses AbsError. The same choice recurs in SpanError,
                        // MaxNonConformity and GetTestPoints.
                        if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                        {
                            zEs.Add((double)point.DispError);
                        }
                        else
                        {
                            zEs.Add((double)(point.AbsError));
                        }
                    }
                }
                else
                {
                    // For each run, x collects each point's input reading and y its error in run
                    // order. The ArrayLists are cleared and reused per run and then copied into
                    // arrays for Interpolation.
                    ArrayList valuesX = new ArrayList();
                    ArrayList valuesY = new ArrayList();
                    foreach (ResultPointsListScale pList in uSegments)
                    {
                        valuesX.Clear();
                        valuesY.Clear();
                        foreach (ResultPointScale point in pList)
                        {
                            valuesX.Add(point.InputVar.Value.Reading);
                            if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                            {
                                valuesY.Add(point.DispError);
                            }
                            else
                            {
                                valuesY.Add(point.AbsError);
                            }
                        }
                        double[] x = new double[valuesX.Count];
                        double[] y = new double[valuesY.Count];
                        indx = 0;
                        foreach (double v in valuesX)
                        {
                            x[indx] = v;
                            indx += 1;
                        }
                        indx = 0;
                        foreach (Value v in valuesY)
                        {
                            y[indx] = (double)v;
                            indx += 1;
                        }
                        // indx ends at the number of errors copied, so only non-empty runs add an
                        // estimate.
                        if (indx > 0)
                        {
                            double res = 0;
                            // The run's estimate at the input range low; the evaluation point is
                            // on the input range whichever reference side is in use.
                            res = Interpolation.StraightLine((double)this.eventResult.CalnProcedure.InstruFunction.Input.Range.Low, x, y);
                            zEs.Add(res);
                        }
                    }
                    foreach (ResultPointsListScale pList in dSegments)
                    {
                        valuesX.Clear();
                        valuesY.Clear();
                        foreach (ResultPointScale point in pList)
                        {
                            valuesX.Add(point.InputVar.Value.Reading);
                            if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                            {
                                valuesY.Add(point.DispError);
                            }
                            else
                            {
                                valuesY.Add(point.AbsError);
                            }
                        }
                        {
                            double[] x = new double[valuesX.Count];
                            {
                                double[] y = new double[valuesY.Count];
                                indx = 0;
                                foreach (double v in valuesX)
                                {
                                    x[indx] = v;
                                    indx += 1;
                                }
                                indx = 0;
                                foreach (Value v in valuesY)
                                {
                                    y[indx] = (double)v;
                                    indx += 1;
                                }
                                if (indx > 0)
                                {
                                    double res = 0;
                                    res = Interpolation.StraightLine((double)this.eventResult.CalnProcedure.InstruFunction.Input.Range.Low, x, y);
                                    zEs.Add(res);

                                }
                            }
                        }
                    }
                }
                // Plain mean of the estimates, so each up or down run counts once however many
                // points it holds.
                double zeroResult = 0;
                foreach (double ze in zEs)
                {
                    zeroResult += ze;
                }
                zeroResult /= zEs.Count;
                // The mean is pre-rounded with the resolution from GetMaxMPEResolution and the
                // event result's rounding mode.
                return Value.ValueWithPreRounding(zeroResult, errCalculation.GetMaxMPEResolution(eventResult), eventResult.RoundAwayFromZero);
            }
        }


        /// <summary>
        /// Span error. Each run that covers at least a fifth of the range contributes the
        /// StraightLine estimate at Input.Range.High minus the estimate at Input.Range.Low, and the
        /// contributions are averaged. Example: estimates of 0.1 at low and 0.5 at high give 0.4.
        /// NaN when the list is abnormal or fully skipped, or when no run qualifies.
        /// </summary>
        public virtual Value SpanError
        {
            get
            {
                if ( // no stable points!
                    (this.IsAnyOfPointsAbnormal())
                    ||
                    (this.IsAllPointsSkipped())
                    )
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);

                SplitToSegments();

                int indx = 0;
                ArrayList uSegments = new ArrayList();
                ArrayList dSegments = new ArrayList();

                uSegments.AddRange(upSegments);
                dSegments.AddRange(downSegments);

                // Same pairing rule as ZeroError: the first run of the starting direction is
                // dropped whenever any run of the other direction survives.
                if (firstSegmentIsUp)
                {
                    if (dSegments.Count > 0)
                    {
                        // first clear out dSegments where span step between the first and the last point is less than 20% of full span
                        for (int i = dSegments.Count - 1; i >= 0; i--)
                        {
                            if (((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // A run stays only if the distance between its first and last
                                // reading, on the side chosen by reference side, is at least 20
                                // percent of the absolute range span. Example: a range of 0 to 200
                                // gives 40, so a run from 0 to 30 is dropped and one from 0 to 100
                                // is kept.
                                if (Math.Abs((double)(((ResultPointsListScale)dSegments[i]).FirstPoint.OutputVar.Value - ((ResultPointsListScale)dSegments[i]).LastPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low))) dSegments.Remove((ResultPointsListScale)dSegments[i]);
                            }
                            else
                            {
                                if (Math.Abs((double)(((ResultPointsListScale)dSegments[i]).FirstPoint.InputVar.Value - ((ResultPointsListScale)dSegments[i]).LastPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low))) dSegments.Remove((ResultPointsListScale)dSegments[i]);
                            }
                        }
                    }
                    if (uSegments.Count > 0)
                    {
                        // first clear out uSegments where span step between the first and the last point is less than 20% of full span
                        for (int i = uSegments.Count - 1; i >= 0; i--)
                        {
                            if (((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if (i == 0 & dSegments.Count > 0) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                                else if (Math.Abs((double)(((ResultPointsListScale)uSegments[i]).LastPoint.OutputVar.Value - ((ResultPointsListScale)uSegments[i]).FirstPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low))) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                            }
                            else
                            {
                                if (i == 0 & dSegments.Count > 0) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                                else if (Math.Abs((double)(((ResultPointsListScale)uSegments[i]).LastPoint.InputVar.Value - ((ResultPointsListScale)uSegments[i]).FirstPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low))) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                            }
                        }
                    }
                }
                else
                {
                    if (uSegments.Count > 0)
                    {
                        // first clear out uSegments where span step between the first and the last point is less than 20% of full span
                        for (int i = uSegments.Count - 1; i >= 0; i--)
                        {
                            if (((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)uSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if (Math.Abs((double)(((ResultPointsListScale)uSegments[i]).LastPoint.OutputVar.Value - ((ResultPointsListScale)uSegments[i]).FirstPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low))) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                            }
                            else
                            {
                                if (Math.Abs((double)(((ResultPointsListScale)uSegments[i]).LastPoint.InputVar.Value - ((ResultPointsListScale)uSegments[i]).FirstPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low))) uSegments.Remove((ResultPointsListScale)uSegments[i]);
                            }
                        }
                    }
                    if (dSegments.Count > 0)
                    {
                        // first clear out dSegments where span step between the first and the last point is less than 20% of full span
                        for (int i = dSegments.Count - 1; i >= 0; i--)
                        {
                            if (((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || ((ResultPointsListScale)dSegments[i]).errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if (i == 0 & uSegments.Count > 0) dSegments.Remove((ResultPointsListScale)dSegments[i]);
                                else if (Math.Abs((double)(((ResultPointsListScale)dSegments[i]).FirstPoint.OutputVar.Value - ((ResultPointsListScale)dSegments[i]).LastPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low))) dSegments.Remove((ResultPointsListScale)dSegments[i]);
                            }
                            else
                            {
                                if (i == 0 & uSegments.Count > 0) dSegments.Remove((ResultPointsListScale)dSegments[i]);
                                else if (Math.Abs((double)(((ResultPointsListScale)dSegments[i]).FirstPoint.InputVar.Value - ((ResultPointsListScale)dSegments[i]).LastPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low))) dSegments.Remove((ResultPointsListScale)dSegments[i]);
                            }
                        }
                    }
                }
                // Unlike ZeroError there is no whole-list fallback when every run is filtered out.
                if ((uSegments.Count == 0) && (dSegments.Count == 0)) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

                ArrayList res = new ArrayList();

                ArrayList valuesX = new ArrayList();
                ArrayList valuesY = new ArrayList();

                // One spread per qualifying run; an empty run adds nothing because indx stays 0.
                foreach (ResultPointsListScale pList in uSegments)
                {
                    valuesX.Clear();
                    valuesY.Clear();
                    foreach (ResultPointScale point in pList)
                    {
                        valuesX.Add(point.InputVar.Value.Reading);
                        if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                        {
                            valuesY.Add(point.DispError);
                        }
                        else
                        {
                            valuesY.Add(point.AbsError);
                        }
                    }
                    double[] x = new double[valuesX.Count];
                    double[] y = new double[valuesY.Count];
                    indx = 0;
                    foreach (double v in valuesX)
                    {
                        x[indx] = v;
                        indx += 1;
                    }
                    indx = 0;
                    foreach (Value v in valuesY)
                    {
                        y[indx] = (double)v;
                        indx += 1;
                    }
                    if (indx > 0)
                    {
                        double err = 0;
                        // Both ends of the input range are evaluated from the same x and y arrays
                        // of the run.
                        double high = Interpolation.StraightLine((double)this.eventResult.CalnProcedure.InstruFunction.Input.Range.High, x, y);
                        double low = Interpolation.StraightLine((double)this.eventResult.CalnProcedure.InstruFunction.Input.Range.Low, x, y);
                        // Both reference-side branches compute high minus low, so the reference
                        // side does not change the result here.
                        if (eventResult.CalnProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || eventResult.CalnProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT) err = high - low;
                        else err = high - low;
                        res.Add(err);
                    }
                }
                foreach (ResultPointsListScale pList in dSegments)
                {
                    valuesX.Clear();
                    valuesY.Clear();
                    foreach (ResultPointScale point in pList)
                    {
                        valuesX.Add(point.InputVar.Value.Reading);
                        if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                        {
                            valuesY.Add(point.DispError);
                        }
                        else
                        {
                            valuesY.Add(point.AbsError);
                        }
                    }
                    {
                        double[] x = new double[valuesX.Count];
                        {
                            double[] y = new double[valuesY.Count];
                            indx = 0;
                            foreach (double v in valuesX)
                            {
                                x[indx] = v;
                                indx += 1;
                            }
                            indx = 0;
                            foreach (Value v in valuesY)
                            {
                                y[indx] = (double)v;
                                indx += 1;
                            }
                            if (indx > 0)
                            {
                                double err = 0;
                                double high = Interpolation.StraightLine((double)this.eventResult.CalnProcedure.InstruFunction.Input.Range.High, x, y);
                                double low = Interpolation.StraightLine((double)this.eventResult.CalnProcedure.InstruFunction.Input.Range.Low, x, y);
                                if (eventResult.CalnProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || eventResult.CalnProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT) err = high - low;
                                else err = high - low;
                                res.Add(err);

                            }
                        }
                    }
                }
                double spanResult = 0;
                foreach (double s in res)
                {
                    spanResult += s;
                }
                // res holds one entry per non-empty qualifying run; its mean is pre-rounded the
                // same way as in ZeroError.
                spanResult /= res.Count;
                return Value.ValueWithPreRounding(spanResult, errCalculation.GetMaxMPEResolution(eventResult), eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Largest hysteresis between rising and falling runs, with a sign from getSign. For each
        /// point of a run, the opposite run's error is linearly interpolated at the same input
        /// reading and the absolute difference is compared with the running maximum. Each run is
        /// compared with the opposite run at the current pairing index and with the next one. NaN
        /// when either direction has no run, when points are abnormal or all skipped, or when
        /// anything in the scan throws.
        /// </summary>
        public virtual Value MaxHysteresis
        {
            get
            {
                try
                {
                    if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    this.SplitToSegments();
                    // These locals copy the cached runs and share the fields' names, so this. is
                    // needed to reach the fields.
                    ArrayList upSegments = new ArrayList();
                    ArrayList downSegments = new ArrayList();
                    upSegments.AddRange(this.upSegments);
                    downSegments.AddRange(this.downSegments);
                    int indx = 0;
                    bool inSpanIsPositive = true;
                    bool outSpanIsPositive = true;
                    // res is the absolute maximum found over every pairing, and sign is taken from
                    // the comparison that last raised it.
                    if ((upSegments.Count > 0) && (downSegments.Count > 0))
                    {
                        Value res = new Value(0, eventResult.RoundAwayFromZero);
                        Value prevRes = new Value(0, eventResult.RoundAwayFromZero);
                        int sign = 1;
                        double[] downListX = null;
                        double[] downListY = null;
                        int count = 0;
                        int i1 = 0;
                        int i0 = 0;
                        // First pass: each up run is scanned against down runs. The down run's
                        // readings fall, so index count - i1 starts at its last, lowest-reading
                        // point and moves toward its start as i1 grows.
                        foreach (ResultPointsListScale pList in upSegments)
                        {
                            double[] upListX = GetTestPoints(pList, true);
                            double[] upListY = GetTestPoints(pList, false);
                            // Only compares when a down run exists at the current pairing index.
                            if (indx < downSegments.Count)
                            {
                                downListX = GetTestPoints((ResultPointsListScale)downSegments[indx], true);
                                downListY = GetTestPoints((ResultPointsListScale)downSegments[indx], false);
                                // count is the last index of the down run; i1 and i0 restart for
                                // each pairing.
                                count = downListX.Length - 1;
                                i1 = 0;
                                i0 = 0;
                                // i0 tracks the up point's position so its error lines up with x.
                                // i1 is not reset between up points, so the bracket search keeps
                                // moving forward as rising x values climb the down run.
                                foreach (double x in upListX)
                                {
                                    if (x >= downListX[count - i1])
                                    {
                                        // Advances i1 until down points count - i1 and count - i1
                                        // - 1 bracket x, stopping at the run's first pair.
                                        while (!((x >= downListX[count - i1]) && (x <= downListX[count - i1 - 1])))
                                        {
                                            if (i1 >= count - 1) break;
                                            i1 += 1;
                                        }
                                        // Linear interpolation between the two bracketing down
                                        // points. Example: down points at 50 with error 0.2 and at
                                        // 100 with error 0.4 give 0.3 at x 75; with an up error of
                                        // 0.1 the difference is 0.2.
                                        if ((x >= downListX[count - i1]) && (x <= downListX[count - i1 - 1]))
                                        {
                                            // estimate the down
                                            double estimateDownY = ((downListY[count - i1 - 1] - downListY[count - i1]) / (downListX[count - i1 - 1] - downListX[count - i1])) * (x - downListX[count - i1]) + downListY[count - i1];
                                            prevRes = res;
                                            res = new Value(Math.Max((double)res, Math.Abs(estimateDownY - upListY[i0])), eventResult.RoundAwayFromZero);
                                            // The span directions are read again only when the
                                            // comparison reports a change in the maximum. getSign
                                            // receives the up error first and the interpolated
                                            // down error second.
                                            if (res != prevRes)
                                            {
                                                inSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0);
                                                outSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0);
                                                sign = getSign(upListY[i0], estimateDownY, pList.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    i0 += 1;
                                }
                            }
                            // Pairing index. When the test starts falling, indx advances after
                            // each up run, so up run k is compared with down runs k and k + 1.
                            // When it starts rising, the first up run keeps indx 0 and skips its
                            // second comparison, so up run k is compared with down runs k - 1 and
                            // k.
                            if (!firstSegmentIsUp) indx += 1;
                            else if ((indx == 0) && (upSegments.IndexOf(pList) == 0)) continue;
                            else indx += 1;
                            // Second comparison against the next down run, with fresh search
                            // positions.
                            if (indx < downSegments.Count)
                            {
                                downListX = GetTestPoints((ResultPointsListScale)downSegments[indx], true);
                                downListY = GetTestPoints((ResultPointsListScale)downSegments[indx], false);
                                count = downListX.Length - 1;
                                i1 = 0;
                                i0 = 0;
                                foreach (double x in upListX)
                                {
                                    if (x >= downListX[count - i1])
                                    {
                                        while (!((x >= downListX[count - i1]) && (x <= downListX[count - i1 - 1])))
                                        {
                                            if (i1 >= count - 1) break;
                                            i1 += 1;
                                        }
                                        if ((x >= downListX[count - i1]) && (x <= downListX[count - i1 - 1]))
                                        {
                                            // estimate the down
                                            double estimateDownY = ((downListY[count - i1 - 1] - downListY[count - i1]) / (downListX[count - i1 - 1] - downListX[count - i1])) * (x - downListX[count - i1]) + downListY[count - i1];
                                            prevRes = res;
                                            res = new Value(Math.Max((double)res, Math.Abs(estimateDownY - upListY[i0])), eventResult.RoundAwayFromZero);
                                            if (res != prevRes)
                                            {
                                                inSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0);
                                                outSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0);
                                                sign = getSign(upListY[i0], estimateDownY, pList.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    i0 += 1;
                                }
                            }
                        }
                        // Second pass with the roles reversed: each down run is scanned against up
                        // runs. The names keep their first-pass form only: here upListX and
                        // upListY hold the down run being scanned, and downListX and downListY the
                        // up run used as reference.
                        indx = 0;
                        foreach (ResultPointsListScale pList in downSegments)
                        {
                            double[] upListX = GetTestPoints(pList, true);
                            double[] upListY = GetTestPoints(pList, false);
                            downListX = null;
                            downListY = null;
                            count = 0;
                            if (indx < upSegments.Count)
                            {
                                downListX = GetTestPoints((ResultPointsListScale)upSegments[indx], true);
                                downListY = GetTestPoints((ResultPointsListScale)upSegments[indx], false);
                                count = downListX.Length - 1;
                                i1 = 0;
                                i0 = 0;
                                foreach (double x in upListX)
                                {
                                    // The reference up run rises, so count - i1 starts at its
                                    // highest reading. A down point is interpolated only when it
                                    // lies at or below that reading, between points count - i1 - 1
                                    // and count - i1.
                                    if (x <= downListX[count - i1])
                                    {
                                        while (!((x <= downListX[count - i1]) && (x >= downListX[count - i1 - 1])))
                                        {
                                            if (i1 >= count - 1) break;
                                            i1 += 1;
                                        }
                                        if ((x <= downListX[count - i1]) && (x >= downListX[count - i1 - 1]))
                                        {
                                            // estimate the down
                                            double estimateDownY = ((downListY[count - i1 - 1] - downListY[count - i1]) / (downListX[count - i1 - 1] - downListX[count - i1])) * (x - downListX[count - i1]) + downListY[count - i1];
                                            prevRes = res;
                                            res = new Value(Math.Max((double)res, Math.Abs(estimateDownY - upListY[i0])), eventResult.RoundAwayFromZero);
                                            if (res != prevRes)
                                            {
                                                inSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0);
                                                outSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0);
                                                // The arguments are swapped so getSign still
                                                // receives the up run's error first.
                                                sign = getSign(estimateDownY, upListY[i0], pList.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    i0 += 1;
                                }
                            }
                            // Mirror of the first pass. When the test starts rising, down run k is
                            // compared with up runs k and k + 1. When it starts falling, the first
                            // down run stays at index 0, so down run k is compared with up runs k
                            // - 1 and k.
                            if (firstSegmentIsUp) indx += 1;
                            else if ((indx == 0) && (downSegments.IndexOf(pList) == 0)) continue;
                            else indx += 1;
                            if (indx < upSegments.Count)
                            {
                                downListX = GetTestPoints((ResultPointsListScale)upSegments[indx], true);
                                downListY = GetTestPoints((ResultPointsListScale)upSegments[indx], false);
                                count = downListX.Length - 1;
                                i1 = 0;
                                i0 = 0;
                                foreach (double x in upListX)
                                {
                                    if (x <= downListX[count - i1])
                                    {
                                        while (!((x <= downListX[count - i1]) && (x >= downListX[count - i1 - 1])))
                                        {
                                            if (i1 >= count - 1) break;
                                            i1 += 1;
                                        }
                                        if ((x <= downListX[count - i1]) && (x >= downListX[count - i1 - 1]))
                                        {
                                            // estimate the down
                                            double estimateDownY = ((downListY[count - i1 - 1] - downListY[count - i1]) / (downListX[count - i1 - 1] - downListX[count - i1])) * (x - downListX[count - i1]) + downListY[count - i1];
                                            prevRes = res;
                                            res = new Value(Math.Max((double)res, Math.Abs(estimateDownY - upListY[i0])), eventResult.RoundAwayFromZero);
                                            if (res != prevRes)
                                            {
                                                inSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0);
                                                outSpanIsPositive = (eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0);
                                                sign = getSign(estimateDownY, upListY[i0], pList.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    i0 += 1;
                                }
                            }
                        }
                        // Example: a maximum of 0.2 with sign -1 returns -0.2, pre-rounded with
                        // the GetMaxMPEResolution resolution.
                        return Value.ValueWithPreRounding((double)sign * (double)res, errCalculation.GetMaxMPEResolution(eventResult), eventResult.RoundAwayFromZero);
                    }
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                catch
                {
                    // Any exception during the scan gives NaN instead of propagating.
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
        }

        /// <summary>
        /// Returns one value per point of the given run in stored order: input readings when x is
        /// true, otherwise the error chosen by the display error type. DispError contributes its
        /// Reading but AbsError its RawReading.
        /// </summary>
        private double[] GetTestPoints(ResultPointsListScale tplist, bool x)
        {
            List<double> list = new List<double>();
            foreach (ResultPointScale point in tplist)
            {
                if (x)
                {
                    list.Add(point.InputVar.Value.Reading);
                }
                else
                {
                    if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                    {
                        list.Add(point.DispError.Reading);
                    }
                    else
                    {
                        list.Add(point.AbsError.RawReading);
                    }
                }
            }
            return list.ToArray();
        }

        /// <summary>
        /// Sign for the hysteresis result. With an OUTPUT or PROJECTEDINPUT reference: if the test
        /// starts rising and the input span is positive, +1 when upErr &lt; downErr. Otherwise, if
        /// the output span is positive or both spans are negative, +1 when upErr &gt; downErr. In
        /// the remaining case, +1 when upErr &lt; downErr. Equal errors always give -1. Example:
        /// OUTPUT reference, rising start, positive input span, up 0.1 and down 0.3 give +1.
        /// </summary>
        private int getSign(double upErr, double downErr, ErrCalculation.ReferenceSides refSide, bool inSpanIsPositive, bool outSpanIsPositive)
        {
            if (refSide == ErrCalculation.ReferenceSides.OUTPUT || refSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
            {
                if (firstSegmentIsUp && inSpanIsPositive)
                {
                    if (upErr < downErr)
                    {
                        return 1;
                    }
                    else
                    {
                        return -1;
                    }
                }
                else if (outSpanIsPositive || ((!inSpanIsPositive) && (!outSpanIsPositive)))
                {
                    if (upErr > downErr)
                    {
                        return 1;
                    }
                    else
                    {
                        return -1;
                    }
                }
                else
                {
                    if (upErr < downErr)
                    {
                        return 1;
                    }
                    else
                    {
                        return -1;
                    }
                }
            }
            else
            {
                // Any other reference side, INPUT included, runs the same three cases with each
                // comparison reversed.
                if (firstSegmentIsUp && inSpanIsPositive)
                {
                    if (upErr > downErr)
                    {
                        return 1;
                    }
                    else
                    {
                        return -1;
                    }
                }
                else if (outSpanIsPositive || ((!inSpanIsPositive) && (!outSpanIsPositive)))
                {
                    if (upErr < downErr)
                    {
                        return 1;
                    }
                    else
                    {
                        return -1;
                    }
                }
                else
                {
                    if (upErr > downErr)
                    {
                        return 1;
                    }
                    else
                    {
                        return -1;
                    }
                }
            }
        }

        /// <summary>
        /// Largest absolute non-conformity across runs of more than two points, each run evaluated
        /// by Interpolation.NonConformity on its input readings and errors. Runs of one or two
        /// points are passed over, and if none is long enough the result is NaN. Up and down runs
        /// are treated alike, and the first-run rules of ZeroError and SpanError do not apply.
        /// </summary>
        public virtual Value MaxNonConformity
        {
            get
            {
                if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped())) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

                this.SplitToSegments();

                double res = 0.0;
                int indx = 0;
                ArrayList uSegments = new ArrayList();
                ArrayList dSegments = new ArrayList();
                uSegments.AddRange(this.upSegments);
                dSegments.AddRange(this.downSegments);
                ArrayList valuesX = new ArrayList();
                ArrayList valuesY = new ArrayList();
                ArrayList nonConformities = new ArrayList();

                foreach (ResultPointsListScale pList in uSegments)
                {
                    // A run needs at least three points to contribute.
                    if (pList.Count > 2)
                    {
                        valuesX.Clear();
                        valuesY.Clear();
                        foreach (ResultPointScale point in pList)
                        {
                            valuesX.Add(point.InputVar.Value.Reading);
                            if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                            {
                                valuesY.Add(point.DispError);
                            }
                            else
                            {
                                valuesY.Add(point.AbsError);
                            }
                        }
                        double[] x = new double[valuesX.Count];
                        double[] y = new double[valuesY.Count];
                        indx = 0;
                        foreach (double v in valuesX)
                        {
                            x[indx] = v;
                            indx += 1;
                        }
                        indx = 0;
                        foreach (Value v in valuesY)
                        {
                            y[indx] = (double)v;
                            indx += 1;
                        }
                        nonConformities.Add(Interpolation.NonConformity(x, y));
                    }
                }
                foreach (ResultPointsListScale pList in dSegments)
                {
                    if (pList.Count > 2)
                    {
                        valuesX.Clear();
                        valuesY.Clear();
                        foreach (ResultPointScale point in pList)
                        {
                            valuesX.Add(point.InputVar.Value.Reading);
                            if ((errCalculation.DisplayErrorType == MeasErrorTypes.PercentOfSpan) || (errCalculation.DisplayErrorType == MeasErrorTypes.Absolute))
                            {
                                valuesY.Add(point.DispError);
                            }
                            else
                            {
                                valuesY.Add(point.AbsError);
                            }
                        }
                        {
                            double[] x = new double[valuesX.Count];
                            {
                                double[] y = new double[valuesY.Count];
                                indx = 0;
                                foreach (double v in valuesX)
                                {
                                    x[indx] = v;
                                    indx += 1;
                                }
                                indx = 0;
                                foreach (Value v in valuesY)
                                {
                                    y[indx] = (double)v;
                                    indx += 1;
                                }
                                nonConformities.Add(Interpolation.NonConformity(x, y));
                            }
                        }
                    }
                }
                foreach (double a in nonConformities)
                {
                    // res stays non-negative, so it ends as the largest magnitude among the run
                    // results.
                    res = Math.Max(Math.Abs(res), Math.Abs(a));
                }
                // With no qualifying run res would still read 0.0, so this count test is what
                // turns that case into NaN.
                if (nonConformities.Count == 0)
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                return Value.ValueWithPreRounding(Math.Abs(res), errCalculation.GetMaxMPEResolution(eventResult), eventResult.RoundAwayFromZero);
            }
        }


        /// <summary>
        /// Creates a point bound to this list's event result, appends it and returns it for the
        /// caller to fill.
        /// </summary>
        public override ResultPointBase Add()
        {
            ResultPointBase tmp;
            tmp = new ResultPointScale(this.eventResult);
            // Resetting the flag makes the next segment-based result rebuild the runs with the new
            // point included.
            alreadySplit = false;
            InnerList.Add(tmp);
            return tmp;
        }

        /// <summary>
        /// Cuts the non-skipped points into monotonic runs and caches them. Direction is judged on
        /// input readings when the reference side is OUTPUT and on output readings otherwise. A run
        /// ends where the direction reverses, and the turning point closes one run and opens the
        /// next. Example on input readings: 0, 50, 100, 50, 0 gives up run 0, 50, 100 and down run
        /// 100, 50, 0, with firstSegmentIsUp true.
        /// </summary>
        private void SplitToSegments()
        {
            // Cached runs are reused until Add clears the flag.
            if (alreadySplit) return;

            this.upSegments = new ArrayList();
            this.downSegments = new ArrayList();
            // Abnormal or all-skipped lists get empty run lists and are still marked split, so
            // later calls do not retry until Add.
            if ((this.IsAnyOfPointsAbnormal()) || (this.IsAllPointsSkipped()))
            {
                alreadySplit = true;
                return;
            }

            // segmentStart marks the first point of the run being built, and up holds the current
            // direction, which starts as rising. The placeholder in prev is never compared,
            // because comparisons begin at the second point.
            int indx = 0;
            int segmentStart = 0;
            bool up = true;
            ResultPointScale prev = new ResultPointScale();
            ResultPointsListScale tmpList = new ResultPointsListScale(this.eventResult);
            // The points go into a scratch list whose skipped points are then removed, so this
            // list's own contents are left as they are.
            tmpList.InnerList.AddRange(this);
            tmpList.RemoveSkippedPoints();

            // A single remaining point becomes one up run on its own, and firstSegmentIsUp is not
            // changed for it.
            if (tmpList.InnerList.Count == 1)
            {
                ResultPointsListScale segment = new ResultPointsListScale(this.eventResult);
                segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, 0, 1));
                upSegments.Add(segment);
            }
            else if (tmpList.errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
            {
                foreach (ResultPointScale point in tmpList.InnerList)
                {
                    if (indx > 0)
                    {
                        // A step downward, or the last point while rising, closes the current up
                        // run. Equal consecutive readings do not count as a turn.
                        if ((((double)point.InputVar.Value < (double)prev.InputVar.Value) || (indx == tmpList.InnerList.Count - 1)) && up)
                        {
                            // When the very first step goes down and more points follow, no up run
                            // is made; the direction flips and segmentStart stays 0, so the first
                            // point opens the down run.
                            if ((indx == 1) && (indx < tmpList.InnerList.Count - 1)) up = false; //there is only one up point in series followed by more than one down points
                            else
                            {
                                // The first run recorded counts as up only when no down run exists
                                // yet.
                                if (this.downSegments.Count == 0) firstSegmentIsUp = true;
                                ResultPointsListScale segment = new ResultPointsListScale(this.eventResult);
                                if (indx == tmpList.InnerList.Count - 1)
                                {
                                    // The final step goes down: the up run ends before the last
                                    // point, and the last two points form a separate two-point
                                    // down run.
                                    if ((double)point.InputVar.Value < (double)prev.InputVar.Value)
                                    {
                                        // last point in input series so make new series with one point only into down segments
                                        segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                        upSegments.Add(segment);
                                        segment = new ResultPointsListScale(this.eventResult); // make a copy with the 2 points in the same down segment
                                        // Point indx - 1 is shared: it closes the up run and opens
                                        // the two-point down run.
                                        segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, indx-1, 2));
                                        downSegments.Add(segment);
                                    }
                                    else
                                    {
                                        // last point in input series so make new series with one point only
                                        segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart + 1));
                                        // The final step rises or stays level: the up run takes
                                        // every point from segmentStart through the last.
                                        upSegments.Add(segment);
                                    }
                                }
                                else
                                {
                                    // Ordinary turn: the up run covers segmentStart up to the
                                    // point before this one. Example: with 0, 50, 100, 50 the turn
                                    // at the fourth point takes 0, 50, 100.
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                    upSegments.Add(segment);
                                    // The next run starts one point back, so the peak stays in
                                    // both runs.
                                    segmentStart = indx - 1;
                                    up = false;
                                }
                            }
                        }
                        // Mirror test for a falling run: a step upward or the last point closes
                        // it. This is a separate if, not an else, but it cannot fire on the same
                        // point as the up branch: a flipping step has fallen, and the last-point
                        // branches leave up true.
                        if ((((double)point.InputVar.Value > (double)prev.InputVar.Value) || (indx == tmpList.InnerList.Count - 1)) && !up)
                        {
                            // The first run recorded counts as down only when no up run exists
                            // yet.
                            if (this.upSegments.Count == 0) firstSegmentIsUp = false;
                            ResultPointsListScale segment = new ResultPointsListScale(this.eventResult);
                            if (indx == tmpList.InnerList.Count - 1)
                            {
                                // The final step goes up: the down run ends before the last point,
                                // and the last two points form a two-point up run.
                                if ((double)point.InputVar.Value > (double)prev.InputVar.Value)
                                {
                                    // last point in input series so make new series with 2 points and add it to up segments
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                    downSegments.Add(segment);
                                    segment = new ResultPointsListScale(this.eventResult); // make a copy with the 2 points in the same up segment
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, indx - 1, 2));
                                    upSegments.Add(segment);
                                }
                                else
                                {
                                    // last point in input series so make new series with one point only in down segments
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart + 1));
                                    downSegments.Add(segment);
                                }
                            }
                            else
                            {
                                segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                downSegments.Add(segment);
                                // The trough likewise stays in both runs by starting the next up
                                // run one point back.
                                segmentStart = indx - 1;
                                up = true;
                            }
                        }
                    }
                    prev = point;
                    indx += 1;
                }
            }
            else // REFTOINPUT
            {
                // Same walk as above, judged on output readings. This branch covers INPUT,
                // PROJECTEDINPUT and every side other than OUTPUT.
                foreach (ResultPointScale point in tmpList.InnerList)
                {
                    if (indx > 0)
                    {
                        if ((((double)point.OutputVar.Value < (double)prev.OutputVar.Value) || (indx == tmpList.InnerList.Count - 1)) && up)
                        {
                            if ((indx == 1) && (indx < tmpList.InnerList.Count - 1)) up = false; //there is only one up point in series followed by more than one down points
                            else
                            {
                                if (this.downSegments.Count == 0) firstSegmentIsUp = true;
                                ResultPointsListScale segment = new ResultPointsListScale(this.eventResult);
                                if (indx == tmpList.InnerList.Count -1)
                                {
                                    if ((double)point.OutputVar.Value < (double)prev.OutputVar.Value)
                                    {
                                        // last point in input series so make new series with one point only into down segments
                                        segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                        upSegments.Add(segment);
                                        segment = new ResultPointsListScale(this.eventResult);
                                        segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, indx - 1, 2));
                                        downSegments.Add(segment);

                                    }
                                    else
                                    {
                                        // last point in input series so make new series with one point only
                                        segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart + 1));
                                        upSegments.Add(segment);
                                    }
                                }
                                else
                                {
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                    upSegments.Add(segment);
                                    segmentStart = indx - 1;
                                    up = false;
                                }
                            }
                        }
                        if ((((double)point.OutputVar.Value > (double)prev.OutputVar.Value) || (indx == tmpList.InnerList.Count - 1)) && !up)
                        {
                            if (this.upSegments.Count == 0) firstSegmentIsUp = false;
                            ResultPointsListScale segment = new ResultPointsListScale(this.eventResult);
                            if (indx == tmpList.InnerList.Count -1)
                            {
                                if ((double)point.OutputVar.Value > (double)prev.OutputVar.Value)
                                {
                                    // last point in input series so make new series with 2 points and add it to up segments
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                    downSegments.Add(segment);
                                    segment = new ResultPointsListScale(this.eventResult);
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, indx - 1, 2));
                                    upSegments.Add(segment);

                                }
                                else
                                {
                                    // last point in output series so make new series with one point only in down segments
                                    segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart + 1));
                                    downSegments.Add(segment);
                                }
                            }
                            else
                            {
                                segment.InnerList.AddRange(CFHelpers.BreakOutRange(tmpList.InnerList, segmentStart, indx - segmentStart));
                                downSegments.Add(segment);
                                segmentStart = indx - 1;
                                up = true;
                            }
                        }
                    }
                    prev = point;
                    indx += 1;
                }
            }
            // Marked split after either walk or the single-point case.
            alreadySplit = true;
        }

        // OBS! Only valid for DispError!

        public double Error(MeasErrorTypes errType, double err)
        {
            // Returns err unchanged; errType is not used.
            return err;
        }


        /// <summary>
        /// Makes sure the runs are built and returns the cached list itself, so changes a caller
        /// makes to it alter the cache that the error results read.
        /// </summary>
        internal ArrayList UpSegments()
        {
            this.SplitToSegments();
            return this.upSegments;
        }

        /// <summary>
        /// Down-run counterpart of UpSegments, returning the cached list in the same way.
        /// </summary>
        internal ArrayList DownSegments()
        {
            this.SplitToSegments();
            return this.downSegments;
        }

        // persistence   

        internal ResultPointsListScale(XmlTextReader xmlRd, EventResult eventResult)
        {
            // eventResult is assigned before ReadValues runs, so it is already in place while
            // values are read.
            this.eventResult = eventResult;
            this.ReadValues(xmlRd);
        }
        /// <summary>
        /// This override writes nothing, so the cached runs and firstSegmentIsUp are not written by
        /// it.
        /// </summary>
        protected override void VirtualValueWriter(XmlTextWriter xmlWr)
        {
        }

        }

}
