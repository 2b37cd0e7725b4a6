/*
 * Holds calibration result points, each with input and output readings, and derives summary
 * figures from them: maximum errors, zero and span error, hysteresis and non-conformity. Every one
 * of these figures returns NaN when a point is abnormal or every point counts as skipped. The
 * direction-dependent figures first call SplitToSegments, which walks the non-skipped points and
 * cuts them into rising and falling runs. It caches those runs in upSegments and downSegments
 * until Add clears alreadySplit. ZeroError and SpanError filter the runs, evaluate each kept run's
 * error line at the range ends and average the results, while MaxHysteresis compares each run with
 * its neighbouring runs in the other direction. Ranges, the error type and the reference side all
 * come from eventResult.CalnProcedure through the errCalculation property.
 */
namespace ValtaRa
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.IO;
    using System.Runtime.Serialization.Formatters.Binary;
    using System.Xml;

    /// <summary>
    /// BinaryFormatter, used by DeepCopy, requires this attribute on the objects it writes; the
    /// cached run lists and split flags carry no NonSerialized marker, so a copy carries them along
    /// with the points.
    /// </summary>
    [Serializable]
    public class ResultPointsListXmtr : ResultPointsListBase
    {
        /// <summary>
        /// Set once SplitToSegments has filled upSegments and downSegments. Only Add clears it, so
        /// every later segment-based figure and every UpSegments or DownSegments call reuses the
        /// same runs until a point is added.
        /// </summary>
        private bool alreadySplit;
        /// <summary>
        /// Rising runs built by SplitToSegments, each a ResultPointsListXmtr, kept in the order
        /// they were found; a turning point belongs both to the run it ends and to the run it
        /// starts.
        /// </summary>
        private ArrayList upSegments;
        /// <summary>
        /// Falling runs, built the same way as upSegments; MaxHysteresis pairs them with rising
        /// runs by their positions in the two lists.
        /// </summary>
        private ArrayList downSegments;
        /// <summary>
        /// Whether the first run emitted by the last split was rising. It decides which run the
        /// zero and span filters drop, how MaxHysteresis pairs runs and which branch getSign takes.
        /// It is not reset at the start of a split, only set when a split emits its first run.
        /// </summary>
        private bool firstSegmentIsUp = true;

        public ResultPointsListXmtr()
        {
        }

        /// <summary>
        /// Ties the list to its event result, from which errCalculation, the ranges and the
        /// rounding resolution are read.
        /// </summary>
        internal ResultPointsListXmtr(EventResult eventResult) : base(eventResult)
        {
        }

        /// <summary>
        /// Returns an independent copy of item by writing it with BinaryFormatter into a
        /// MemoryStream and reading it back, so the points and every other serializable object
        /// reachable from item are duplicated rather than shared.
        /// </summary>
        public static ResultPointsListXmtr DeepCopy<ResultPointsListXmtr>(ResultPointsListXmtr item)
        {
            BinaryFormatter formatter = new BinaryFormatter();
            MemoryStream stream = new MemoryStream();
            formatter.Serialize(stream, item);
            // Serialize leaves the position at the end of the stream; rewinding to zero lets
            // Deserialize read the graph from its first byte.
            stream.Seek(0L, SeekOrigin.Begin);
            ResultPointsListXmtr copy = (ResultPointsListXmtr)formatter.Deserialize(stream);
            stream.Close();
            return copy;
        }

        /// <summary>
        /// Gives null only when the list is empty. On a non-empty list an index outside 0..Count-1
        /// makes the ArrayList throw ArgumentOutOfRangeException. Elements are cast to
        /// ResultPointXmtr, the type Add creates.
        /// </summary>
        public ResultPointXmtr this[int indx]
        {
            get
            {
                if (Count <= 0)
                {
                    return null;
                }
                return (ResultPointXmtr)InnerList[indx];
            }
        }

        /// <summary>
        /// Null for an empty list. ZeroError and SpanError read FirstPoint and LastPoint of each
        /// run to measure how far that run travels.
        /// </summary>
        public ResultPointXmtr FirstPoint
        {
            get
            {
                if (Count <= 0)
                {
                    return null;
                }
                return (ResultPointXmtr)InnerList[0];
            }
        }

        /// <summary>
        /// Null for an empty list, otherwise the element at Count - 1. For a run built by
        /// SplitToSegments this is its turning point or the list's final point.
        /// </summary>
        public ResultPointXmtr LastPoint
        {
            get
            {
                if (Count <= 0)
                {
                    return null;
                }
                return (ResultPointXmtr)InnerList[Count - 1];
            }
        }

        /// <summary>
        /// Calls MakeSureListsAreNotShared on both variables of every point, skipped or not, before
        /// any list is cleared. For skipped points it then empties whichever calibrator and module
        /// ID lists exist, leaves null lists null, and marks both variables SkippedValue, so the
        /// status checks below see such a point as skipped on both sides.
        /// </summary>
        public override void SetEqualSkippedStatusForPoints()
        {
            foreach (ResultPointXmtr point in InnerList)
            {
                MakeSureListsAreNotShared(point.InputVar);
                MakeSureListsAreNotShared(point.OutputVar);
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
                    point.InputVar.ReadingStatus = Constants.ReadingStatuses.SkippedValue;
                    point.OutputVar.ReadingStatus = Constants.ReadingStatuses.SkippedValue;
                }
            }
        }

        /// <summary>
        /// True as soon as one point has an abnormal input or output. Every summary figure then
        /// returns NaN, and SplitToSegments leaves both run lists empty.
        /// </summary>
        public override bool IsAnyOfPointsAbnormal()
        {
            foreach (ResultPointXmtr point in this)
            {
                if (point.InputVar.AbnormalStatus)
                {
                    return true;
                }
                if (point.OutputVar.AbnormalStatus)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// True if any point has either variable marked SkippedValue; an empty list gives false.
        /// </summary>
        public override bool IsAnyOfPointsSkipped()
        {
            foreach (ResultPointXmtr point in this)
            {
                if (point.InputVar.ReadingStatus == Constants.ReadingStatuses.SkippedValue)
                {
                    return true;
                }
                if (point.OutputVar.ReadingStatus == Constants.ReadingStatuses.SkippedValue)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// A point counts as skipped here when either of its variables is SkippedValue, so the
        /// result is false only if some point has both sides unskipped. An empty list gives true,
        /// which makes every summary figure return NaN when there are no points.
        /// </summary>
        public override bool IsAllPointsSkipped()
        {
            foreach (ResultPointXmtr point in this)
            {
                if (point.InputVar.ReadingStatus != Constants.ReadingStatuses.SkippedValue && point.OutputVar.ReadingStatus != Constants.ReadingStatuses.SkippedValue)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Relies on each point's own IsValid. IsAnyOfPointsValidEx also accepts skipped points, so
        /// a list of only skipped points passes there but not here.
        /// </summary>
        public override bool IsAnyOfPointsValid()
        {
            foreach (ResultPointXmtr point in this)
            {
                if (point.IsValid)
                {
                    return true;
                }
            }
            return false;
        }

        public override bool IsAnyOfPointsValidEx()
        {
            foreach (ResultPointXmtr point in this)
            {
                if (point.IsValid || point.IsSkipped)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Reports incomplete when there are fewer results than the procedure has calibration
        /// points, or, before saving, when every point from the last expected position onward is
        /// empty. Example: 5 procedure points and 4 results give true at once; 5 points and 6
        /// results with beforeSaving check results 4 and 5 through AllLatestPointsEmpty.
        /// </summary>
        public override bool IncompleteCalibration(bool beforeSaving, Constants.RepeatTypes repeatType)
        {
            return Count < ((CalnProcedureXmtr)eventResult.CalnProcedure).CalnPoints.Count || beforeSaving && AllLatestPointsEmpty();
        }

        /// <summary>
        /// Scans from index pointCount - 1 to the end and stops at the first non-empty point. With
        /// fewer results than pointCount no point is checked and true is returned, but
        /// IncompleteCalibration has already returned true before calling it in that case.
        /// </summary>
        private bool AllLatestPointsEmpty()
        {
            bool allEmpty = true;
            int pointCount = ((CalnProcedureXmtr)eventResult.CalnProcedure).CalnPoints.Count;
            if (Count >= pointCount)
            {
                for (int index = pointCount - 1; index < Count; index++)
                {
                    if (!this[index].IsEmpty)
                    {
                        allEmpty = false;
                        break;
                    }
                }
            }
            return allEmpty;
        }

        /// <summary>
        /// Passes the given status through unchanged; this list type adds no status of its own.
        /// </summary>
        public override Constants.AdditionalErrorStatuses AdditionalErrorStatus(Constants.AdditionalErrorStatuses additionalErrorStatus)
        {
            return additionalErrorStatus;
        }

        /// <summary>
        /// Judges direction only from the raw input readings of the first two points. Equal
        /// readings count as increasing, and a list with fewer than two points also reports
        /// increasing. Example: 4.0 then 8.0 gives true, 8.0 then 4.0 gives false.
        /// </summary>
        public bool IsIncreasing()
        {
            if (Count > 1)
            {
                if (((ResultPointXmtr)InnerList[0]).InputVar.Value.RawReading <= ((ResultPointXmtr)InnerList[1]).InputVar.Value.RawReading)
                {
                    return true;
                }
                return false;
            }
            return true;
        }

        /// <summary>
        /// Largest magnitude of AbsError among valid points. Invalid points are ignored, so a list
        /// without any valid point yields 0 rather than NaN.
        /// </summary>
        public virtual double MaxAbsError
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return double.NaN;
                }
                double maxError = 0d;
                foreach (ResultPointXmtr point in InnerList)
                {
                    if (point.IsValid)
                    {
                        maxError = Math.Max(maxError, Math.Abs((double)point.AbsError));
                    }
                }
                return maxError;
            }
        }

        public virtual Value MaxDispError
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                // Both start at the extremes of double so that the first valid point replaces
                // each. If no point is valid, both keep those values; their magnitudes are equal,
                // so the comparison below returns highest, double.MinValue.
                Value highest = new Value(double.MinValue, eventResult.RoundAwayFromZero);
                Value lowest = new Value(double.MaxValue, eventResult.RoundAwayFromZero);
                foreach (ResultPointXmtr point in InnerList)
                {
                    if (point.IsValid && (double)point.DispError > (double)highest)
                    {
                        highest = point.DispError;
                    }
                }
                foreach (ResultPointXmtr point in InnerList)
                {
                    if (point.IsValid && (double)point.DispError < (double)lowest)
                    {
                        lowest = point.DispError;
                    }
                }
                // Returns whichever extreme lies farther from zero, keeping its sign; ties go to
                // highest. Example: errors 0.3, -0.5 and 0.1 give highest 0.3, lowest -0.5 and
                // result -0.5.
                if (Math.Abs((double)highest) >= Math.Abs((double)lowest))
                {
                    return highest;
                }
                return lowest;
            }
        }

        /// <summary>
        /// Picks the DispError of the valid point with the greatest ErrorSignificance and breaks
        /// ties by the larger magnitude of DispError. Example: significances 0.5, 0.8 and 0.8 with
        /// errors 1.0, -2.0 and 3.0. The first point sets 1.0, the second raises the maximum and
        /// sets -2.0, and the third ties and wins by magnitude, giving 3.0. With no valid point the
        /// start value double.MinValue is returned.
        /// </summary>
        public virtual Value MaxSignificantError
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                double maxSignificance = double.MinValue;
                Value result = new Value(double.MinValue, eventResult.RoundAwayFromZero);
                foreach (ResultPointXmtr point in InnerList)
                {
                    if (point.IsValid)
                    {
                        if (Math.Max(maxSignificance, (double)point.ErrorSignificance) > maxSignificance)
                        {
                            result = point.DispError;
                        }
                        else if ((double)point.ErrorSignificance == maxSignificance && Math.Abs((double)point.DispError) > Math.Abs((double)result))
                        {
                            result = point.DispError;
                        }
                        // Only a legal significance raises the running maximum that the following
                        // points are compared against.
                        if (!point.ErrorSignificance.IsIllegalValue)
                        {
                            maxSignificance = Math.Max(maxSignificance, (double)point.ErrorSignificance);
                        }
                    }
                }
                return result;
            }
        }

        /// <summary>
        /// Returns the greatest legal ErrorSignificance among valid points, wrapped in a Value
        /// built with the extra argument 1. If no valid point has a legal significance, the result
        /// stays double.MinValue.
        /// </summary>
        public virtual Value MaxSignificantErrorPercentOfLimit
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                double maxSignificance = double.MinValue;
                foreach (ResultPointXmtr point in InnerList)
                {
                    if (point.IsValid)
                    {
                        if (!point.ErrorSignificance.IsIllegalValue)
                        {
                            maxSignificance = Math.Max(maxSignificance, (double)point.ErrorSignificance);
                        }
                    }
                }
                return new Value(maxSignificance, 1, eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Estimates the error at the low end of the input range. Runs from SplitToSegments are
        /// filtered, and each kept run's inputs and errors go to
        /// Algorithms.Interpolation.StraightLine with Input.Range.Low. The per-run values are
        /// averaged and pre-rounded to ErrLimits.Resolution. If no run survives the filter, the
        /// errors of all points are averaged instead.
        /// </summary>
        public virtual Value ZeroError
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                // Fills or reuses the cached runs and sets firstSegmentIsUp, which chooses the
                // filter branch below.
                SplitToSegments();
                int index = 0;
                // Filtering works on copies, so removing runs here leaves the cached upSegments
                // and downSegments intact for the other figures.
                ArrayList ups = new ArrayList();
                ArrayList downs = new ArrayList();
                ups.AddRange(upSegments);
                downs.AddRange(downSegments);
                ResultPointsListXmtr segment;
                List<double> zeroErrors;
                double average;
                // Runs in the direction opposite to the first run are filtered first, because
                // whether the first run itself is dropped depends on whether any opposite run
                // remains.
                if (firstSegmentIsUp)
                {
                    if (downs.Count > 0)
                    {
                        // Walking backwards keeps the indexes not yet visited stable while
                        // ArrayList.Remove deletes the current run.
                        for (int downIndex = downs.Count - 1; downIndex >= 0; downIndex--)
                        {
                            segment = (ResultPointsListXmtr)downs[downIndex];
                            // With an INPUT or PROJECTEDINPUT reference side the travel is
                            // measured on output values, otherwise on input values.
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // A falling run is kept only if its travel is at least the
                                // magnitude of its end value minus the range low, so it must come
                                // down to about the low end. Example: output low 4 and a run from
                                // 20 to 12 give a travel of 8, equal to 12 - 4, so the run is
                                // kept; a run from 16 to 12 travels only 4 and is removed.
                                if ((double)(segment.FirstPoint.OutputVar.Value - segment.LastPoint.OutputVar.Value) < Math.Abs((double)segment.LastPoint.OutputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low)
                                {
                                    downs.Remove(segment);
                                }
                            }
                            else if ((double)(segment.FirstPoint.InputVar.Value - segment.LastPoint.InputVar.Value) < Math.Abs((double)segment.LastPoint.InputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low)
                            {
                                downs.Remove(segment);
                            }
                        }
                    }
                    if (ups.Count > 0)
                    {
                        for (int upIndex = ups.Count - 1; upIndex >= 0; upIndex--)
                        {
                            segment = (ResultPointsListXmtr)ups[upIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // The first rising run is dropped whenever any falling run
                                // survived the filter above, so the estimate then comes from the
                                // remaining runs.
                                if (upIndex == 0 && downs.Count > 0)
                                {
                                    ups.Remove(segment);
                                }
                                else if ((double)(segment.LastPoint.OutputVar.Value - segment.FirstPoint.OutputVar.Value) < Math.Abs((double)segment.FirstPoint.OutputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low)
                                {
                                    ups.Remove(segment);
                                }
                            }
                            else if (upIndex == 0 && downs.Count > 0)
                            {
                                ups.Remove(segment);
                            }
                            else if ((double)(segment.LastPoint.InputVar.Value - segment.FirstPoint.InputVar.Value) < Math.Abs((double)segment.FirstPoint.InputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low)
                            {
                                ups.Remove(segment);
                            }
                        }
                    }
                }
                else
                {
                    // Mirror of the branch above for a list whose first run falls. Rising runs get
                    // only the travel test, measured from their start value. Then falling runs are
                    // tested, and the first falling run is dropped if any rising run remains.
                    if (ups.Count > 0)
                    {
                        for (int upIndex = ups.Count - 1; upIndex >= 0; upIndex--)
                        {
                            segment = (ResultPointsListXmtr)ups[upIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if ((double)(segment.LastPoint.OutputVar.Value - segment.FirstPoint.OutputVar.Value) < Math.Abs((double)segment.FirstPoint.OutputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low)
                                {
                                    ups.Remove(segment);
                                }
                            }
                            else if ((double)(segment.LastPoint.InputVar.Value - segment.FirstPoint.InputVar.Value) < Math.Abs((double)segment.FirstPoint.InputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low)
                            {
                                ups.Remove(segment);
                            }
                        }
                    }
                    if (downs.Count > 0)
                    {
                        for (int downIndex = downs.Count - 1; downIndex >= 0; downIndex--)
                        {
                            segment = (ResultPointsListXmtr)downs[downIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if (downIndex == 0 && ups.Count > 0)
                                {
                                    downs.Remove(segment);
                                }
                                else if ((double)(segment.FirstPoint.OutputVar.Value - segment.LastPoint.OutputVar.Value) < Math.Abs((double)segment.LastPoint.OutputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Output.Range.Low)
                                {
                                    downs.Remove(segment);
                                }
                            }
                            else if (downIndex == 0 && ups.Count > 0)
                            {
                                downs.Remove(segment);
                            }
                            else if ((double)(segment.FirstPoint.InputVar.Value - segment.LastPoint.InputVar.Value) < Math.Abs((double)segment.LastPoint.InputVar.Value) - (double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low)
                            {
                                downs.Remove(segment);
                            }
                        }
                    }
                }
                zeroErrors = new List<double>();
                // No run passed the filters, so the error of every point in this list, skipped
                // points included, goes straight into the average instead of a value at the range
                // low.
                if (ups.Count == 0 && downs.Count == 0)
                {
                    ResultPointsListXmtr allPoints = new ResultPointsListXmtr(eventResult);
                    allPoints.InnerList.AddRange(this);
                    foreach (ResultPointXmtr point in allPoints.InnerList)
                    {
                        // PercentOfSpan and Absolute display types use DispError, and every other
                        // type uses AbsError; each figure below and GetTestPoints make the same
                        // choice.
                        if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                        {
                            zeroErrors.Add((double)point.DispError);
                        }
                        else
                        {
                            zeroErrors.Add((double)point.AbsError);
                        }
                    }
                }
                else
                {
                    // inputs and errors are reused for every run and cleared at its start; their
                    // contents are copied into double arrays for StraightLine.
                    ArrayList inputs = new ArrayList();
                    ArrayList errors = new ArrayList();
                    foreach (ResultPointsListXmtr upSegment in ups)
                    {
                        inputs.Clear();
                        errors.Clear();
                        double[] inputArray, errorArray;
                        foreach (ResultPointXmtr point in upSegment)
                        {
                            // The input reading is always the x value, whichever side is the
                            // reference.
                            inputs.Add(point.InputVar.Value.Reading);
                            if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                            {
                                errors.Add(point.DispError);
                            }
                            else
                            {
                                errors.Add(point.AbsError);
                            }
                        }
                        inputArray = new double[inputs.Count];
                        errorArray = new double[errors.Count];
                        index = 0;
                        foreach (double input in inputs)
                        {
                            inputArray[index] = input;
                            index++;
                        }
                        index = 0;
                        foreach (Value error in errors)
                        {
                            errorArray[index] = (double)error;
                            index++;
                        }
                        // index now holds the number of errors copied, so a run without points
                        // adds nothing.
                        if (index > 0)
                        {
                            double zeroValue = 0d;
                            // Evaluates this run's error line at the low end of the input range,
                            // giving the run's zero error.
                            zeroValue = Algorithms.Interpolation.StraightLine((double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low, inputArray, errorArray);
                            zeroErrors.Add(zeroValue);
                        }
                    }
                    // Falling runs are processed exactly like rising ones, with their points kept
                    // in measured order.
                    foreach (ResultPointsListXmtr downSegment in downs)
                    {
                        inputs.Clear();
                        errors.Clear();
                        double[] inputArray, errorArray;
                        foreach (ResultPointXmtr point in downSegment)
                        {
                            inputs.Add(point.InputVar.Value.Reading);
                            if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                            {
                                errors.Add(point.DispError);
                            }
                            else
                            {
                                errors.Add(point.AbsError);
                            }
                        }
                        inputArray = new double[inputs.Count];
                        errorArray = new double[errors.Count];
                        index = 0;
                        foreach (double input in inputs)
                        {
                            inputArray[index] = input;
                            index++;
                        }
                        index = 0;
                        foreach (Value error in errors)
                        {
                            errorArray[index] = (double)error;
                            index++;
                        }
                        if (index > 0)
                        {
                            double zeroValue = 0d;
                            zeroValue = Algorithms.Interpolation.StraightLine((double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low, inputArray, errorArray);
                            zeroErrors.Add(zeroValue);
                        }
                    }
                }
                average = 0d;
                foreach (double zeroValue in zeroErrors)
                {
                    average += zeroValue;
                }
                // Mean of the per-run zero errors. Example: runs giving 0.12 and 0.08 average to
                // 0.10 before pre-rounding to ErrLimits.Resolution.
                average /= zeroErrors.Count;
                return Value.ValueWithPreRounding(average, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Estimates how much the error changes across the input range. Runs that travel less than
        /// a fifth of the range are dropped, and each kept run's error line is evaluated at
        /// Input.Range.High and Input.Range.Low. The differences are then averaged. Unlike
        /// ZeroError, it returns NaN when no run survives.
        /// </summary>
        public virtual Value SpanError
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                SplitToSegments();
                int index = 0;
                ArrayList ups = new ArrayList();
                ArrayList downs = new ArrayList();
                ups.AddRange(upSegments);
                downs.AddRange(downSegments);
                ResultPointsListXmtr segment;
                ArrayList spanErrors, inputs, errors;
                double highError, lowError, average;
                if (firstSegmentIsUp)
                {
                    if (downs.Count > 0)
                    {
                        for (int downIndex = downs.Count - 1; downIndex >= 0; downIndex--)
                        {
                            segment = (ResultPointsListXmtr)downs[downIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // The 0.2 factor keeps only runs covering at least 20 % of the
                                // range, measured on the output when the reference side is INPUT
                                // or PROJECTEDINPUT. Example: an output range of 4 to 20 gives a
                                // threshold of 3.2, so a run from 4 to 6 is removed and a run from
                                // 20 to 4 is kept.
                                if (Math.Abs((double)(segment.FirstPoint.OutputVar.Value - segment.LastPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low)))
                                {
                                    downs.Remove(segment);
                                }
                            }
                            else if (Math.Abs((double)(segment.FirstPoint.InputVar.Value - segment.LastPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low)))
                            {
                                downs.Remove(segment);
                            }
                        }
                    }
                    if (ups.Count > 0)
                    {
                        for (int upIndex = ups.Count - 1; upIndex >= 0; upIndex--)
                        {
                            segment = (ResultPointsListXmtr)ups[upIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                // As in ZeroError, the first rising run is discarded once any
                                // falling run remains.
                                if (upIndex == 0 && downs.Count > 0)
                                {
                                    ups.Remove(segment);
                                }
                                else if (Math.Abs((double)(segment.LastPoint.OutputVar.Value - segment.FirstPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low)))
                                {
                                    ups.Remove(segment);
                                }
                            }
                            else if (upIndex == 0 && downs.Count > 0)
                            {
                                ups.Remove(segment);
                            }
                            else if (Math.Abs((double)(segment.LastPoint.InputVar.Value - segment.FirstPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low)))
                            {
                                ups.Remove(segment);
                            }
                        }
                    }
                }
                else
                {
                    // Branch for a list whose first run falls. Rising runs get only the 20 % test.
                    // Then falling runs are tested, and the first falling run is dropped if any
                    // rising run remains.
                    if (ups.Count > 0)
                    {
                        for (int upIndex = ups.Count - 1; upIndex >= 0; upIndex--)
                        {
                            segment = (ResultPointsListXmtr)ups[upIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if (Math.Abs((double)(segment.LastPoint.OutputVar.Value - segment.FirstPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low)))
                                {
                                    ups.Remove(segment);
                                }
                            }
                            else if (Math.Abs((double)(segment.LastPoint.InputVar.Value - segment.FirstPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low)))
                            {
                                ups.Remove(segment);
                            }
                        }
                    }
                    if (downs.Count > 0)
                    {
                        for (int downIndex = downs.Count - 1; downIndex >= 0; downIndex--)
                        {
                            segment = (ResultPointsListXmtr)downs[downIndex];
                            if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                if (downIndex == 0 && ups.Count > 0)
                                {
                                    downs.Remove(segment);
                                }
                                else if (Math.Abs((double)(segment.FirstPoint.OutputVar.Value - segment.LastPoint.OutputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Output.Range.High - eventResult.CalnProcedure.InstruFunction.Output.Range.Low)))
                                {
                                    downs.Remove(segment);
                                }
                            }
                            else if (downIndex == 0 && ups.Count > 0)
                            {
                                downs.Remove(segment);
                            }
                            else if (Math.Abs((double)(segment.FirstPoint.InputVar.Value - segment.LastPoint.InputVar.Value)) < Math.Abs(0.2 * (double)(eventResult.CalnProcedure.InstruFunction.Input.Range.High - eventResult.CalnProcedure.InstruFunction.Input.Range.Low)))
                            {
                                downs.Remove(segment);
                            }
                        }
                    }
                }
                // Without a usable run no span can be estimated.
                if (ups.Count == 0 && downs.Count == 0)
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                spanErrors = new ArrayList();
                inputs = new ArrayList();
                errors = new ArrayList();
                foreach (ResultPointsListXmtr upSegment in ups)
                {
                    inputs.Clear();
                    errors.Clear();
                    double[] inputArray, errorArray;
                    foreach (ResultPointXmtr point in upSegment)
                    {
                        inputs.Add(point.InputVar.Value.Reading);
                        if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                        {
                            errors.Add(point.DispError);
                        }
                        else
                        {
                            errors.Add(point.AbsError);
                        }
                    }
                    inputArray = new double[inputs.Count];
                    errorArray = new double[errors.Count];
                    index = 0;
                    foreach (double input in inputs)
                    {
                        inputArray[index] = input;
                        index++;
                    }
                    index = 0;
                    foreach (Value error in errors)
                    {
                        errorArray[index] = (double)error;
                        index++;
                    }
                    if (index > 0)
                    {
                        // Span error of this run is the error at the high end minus the error at
                        // the low end. Example: 0.05 at Low and 0.15 at High give 0.10.
                        highError = Algorithms.Interpolation.StraightLine((double)eventResult.CalnProcedure.InstruFunction.Input.Range.High, inputArray, errorArray);
                        lowError = Algorithms.Interpolation.StraightLine((double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low, inputArray, errorArray);
                        double spanValue = 0d;
                        if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                        {
                            spanValue = highError - lowError;
                        }
                        else
                        {
                            spanValue = highError - lowError;
                        }
                        spanErrors.Add(spanValue);
                    }
                }
                foreach (ResultPointsListXmtr downSegment in downs)
                {
                    inputs.Clear();
                    errors.Clear();
                    double[] inputArray, errorArray;
                    foreach (ResultPointXmtr point in downSegment)
                    {
                        inputs.Add(point.InputVar.Value.Reading);
                        if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                        {
                            errors.Add(point.DispError);
                        }
                        else
                        {
                            errors.Add(point.AbsError);
                        }
                    }
                    inputArray = new double[inputs.Count];
                    errorArray = new double[errors.Count];
                    index = 0;
                    foreach (double input in inputs)
                    {
                        inputArray[index] = input;
                        index++;
                    }
                    index = 0;
                    foreach (Value error in errors)
                    {
                        errorArray[index] = (double)error;
                        index++;
                    }
                    if (index > 0)
                    {
                        highError = Algorithms.Interpolation.StraightLine((double)eventResult.CalnProcedure.InstruFunction.Input.Range.High, inputArray, errorArray);
                        lowError = Algorithms.Interpolation.StraightLine((double)eventResult.CalnProcedure.InstruFunction.Input.Range.Low, inputArray, errorArray);
                        double spanValue = 0d;
                        if (errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                        {
                            spanValue = highError - lowError;
                        }
                        else
                        {
                            spanValue = highError - lowError;
                        }
                        spanErrors.Add(spanValue);
                    }
                }
                average = 0d;
                foreach (double spanValue in spanErrors)
                {
                    average += spanValue;
                }
                // Averages over all kept runs, rising and falling counted alike, then pre-rounds
                // to ErrLimits.Resolution.
                average /= spanErrors.Count;
                return Value.ValueWithPreRounding(average, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Finds the largest gap between rising and falling error curves at the same input, signed
        /// by getSign. Each rising run is compared with the falling runs next to it in time, and
        /// each falling run with its neighbouring rising runs. The other curve's error is linearly
        /// interpolated at every input it brackets. Any exception inside returns NaN, as does a
        /// list lacking runs in either direction.
        /// </summary>
        public virtual Value MaxHysteresis
        {
            get
            {
                try
                {
                    if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                    {
                        return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                    SplitToSegments();
                    ArrayList ups = new ArrayList();
                    ArrayList downs = new ArrayList();
                    ups.AddRange(upSegments);
                    downs.AddRange(downSegments);
                    int pairIndex = 0;
                    bool inSpanIsPositive = true;
                    bool outSpanIsPositive = true;
                    // Hysteresis needs at least one run in each direction; otherwise the NaN after
                    // this block is returned.
                    if (ups.Count > 0 && downs.Count > 0)
                    {
                        Value maxHysteresis = new Value(0d, eventResult.RoundAwayFromZero);
                        Value previousMax = new Value(0d, eventResult.RoundAwayFromZero);
                        // sign keeps the direction of the current maximum and is recomputed only
                        // when the maximum changes.
                        int sign = 1;
                        double[] downInputs = null;
                        double[] downErrors = null;
                        int lastIndex = 0;
                        int offset = 0;
                        int pointIndex = 0;
                        // pairIndex selects the falling run compared with this rising run. The
                        // code first compares with downs[pairIndex], then advances and compares
                        // with the next falling run, so each rising run meets the falling runs on
                        // both sides of it.
                        foreach (ResultPointsListXmtr upSegment in ups)
                        {
                            // Inputs and errors of the run as arrays, in the run's measured order.
                            double[] upInputs = GetTestPoints(upSegment, true);
                            double[] upErrors = GetTestPoints(upSegment, false);
                            if (pairIndex < downs.Count)
                            {
                                downInputs = GetTestPoints((ResultPointsListXmtr)downs[pairIndex], true);
                                downErrors = GetTestPoints((ResultPointsListXmtr)downs[pairIndex], false);
                                // The search starts at the last element of the falling run, which
                                // holds its lowest input.
                                lastIndex = downInputs.Length - 1;
                                offset = 0;
                                pointIndex = 0;
                                foreach (double input in upInputs)
                                {
                                    // Up inputs below the falling run's lowest input cannot be
                                    // bracketed and are skipped; pointIndex still advances after
                                    // the block, so upErrors stays aligned with upInputs.
                                    if (input >= downInputs[lastIndex - offset])
                                    {
                                        // Moves the bracket towards the start of the falling run
                                        // until downInputs[lastIndex - offset] <= input <=
                                        // downInputs[lastIndex - offset - 1]. offset is not reset
                                        // between up inputs, so rising inputs continue from the
                                        // last bracket. The guard stops at offset lastIndex - 1,
                                        // where the bracket is the first two points.
                                        while (!(input >= downInputs[lastIndex - offset] && input <= downInputs[lastIndex - offset - 1]))
                                        {
                                            if (offset >= lastIndex - 1)
                                            {
                                                break;
                                            }
                                            offset++;
                                        }
                                        // The loop may stop at the guard without a bracket, so the
                                        // test is repeated and an unbracketed input is skipped.
                                        if (input >= downInputs[lastIndex - offset] && input <= downInputs[lastIndex - offset - 1])
                                        {
                                            // Linear interpolation of the falling run's error at
                                            // this input. Example: down inputs 8 and 4 with errors
                                            // 0.2 and 0.1 and an up input of 6 give (0.2 - 0.1) /
                                            // (8 - 4) * (6 - 4) + 0.1 = 0.15.
                                            double interpolated = (downErrors[lastIndex - offset - 1] - downErrors[lastIndex - offset]) / (downInputs[lastIndex - offset - 1] - downInputs[lastIndex - offset]) * (input - downInputs[lastIndex - offset]) + downErrors[lastIndex - offset];
                                            previousMax = maxHysteresis;
                                            // Running maximum of the gap between interpolated down
                                            // error and up error; with the example above and an up
                                            // error of 0.05 the gap is 0.10.
                                            maxHysteresis = new Value(Math.Max((double)maxHysteresis, Math.Abs(interpolated - upErrors[pointIndex])), eventResult.RoundAwayFromZero);
                                            if (maxHysteresis != previousMax)
                                            {
                                                // The signs of the input and output spans, together
                                                // with the run's reference side, decide in getSign
                                                // whether the gap counts as positive.
                                                inSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0d;
                                                outSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0d;
                                                // The up error goes first and the interpolated down
                                                // error second; the falling-run loop below passes
                                                // its values in the same roles.
                                                sign = getSign(upErrors[pointIndex], interpolated, upSegment.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    pointIndex++;
                                }
                            }
                            // When the list starts with a falling run, rising run k lies between
                            // falling runs k and k+1, so pairIndex always advances.
                            if (!firstSegmentIsUp)
                            {
                                pairIndex++;
                            }
                            else
                            {
                                // When the list starts rising, the first rising run has only
                                // falling run 0 after it. The second comparison is skipped and
                                // pairIndex stays 0, so the next rising run meets falling runs 0
                                // and 1.
                                if (pairIndex == 0 && ups.IndexOf(upSegment) == 0)
                                {
                                    continue;
                                }
                                pairIndex++;
                            }
                            // Second comparison, with the falling run that follows this rising
                            // run; the search is the same as above.
                            if (pairIndex < downs.Count)
                            {
                                downInputs = GetTestPoints((ResultPointsListXmtr)downs[pairIndex], true);
                                downErrors = GetTestPoints((ResultPointsListXmtr)downs[pairIndex], false);
                                lastIndex = downInputs.Length - 1;
                                offset = 0;
                                pointIndex = 0;
                                foreach (double input in upInputs)
                                {
                                    if (input >= downInputs[lastIndex - offset])
                                    {
                                        while (!(input >= downInputs[lastIndex - offset] && input <= downInputs[lastIndex - offset - 1]))
                                        {
                                            if (offset >= lastIndex - 1)
                                            {
                                                break;
                                            }
                                            offset++;
                                        }
                                        if (input >= downInputs[lastIndex - offset] && input <= downInputs[lastIndex - offset - 1])
                                        {
                                            double interpolated = (downErrors[lastIndex - offset - 1] - downErrors[lastIndex - offset]) / (downInputs[lastIndex - offset - 1] - downInputs[lastIndex - offset]) * (input - downInputs[lastIndex - offset]) + downErrors[lastIndex - offset];
                                            previousMax = maxHysteresis;
                                            maxHysteresis = new Value(Math.Max((double)maxHysteresis, Math.Abs(interpolated - upErrors[pointIndex])), eventResult.RoundAwayFromZero);
                                            if (maxHysteresis != previousMax)
                                            {
                                                inSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0d;
                                                outSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0d;
                                                sign = getSign(upErrors[pointIndex], interpolated, upSegment.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    pointIndex++;
                                }
                            }
                        }
                        // Same pairing seen from the falling runs: each falling run is compared
                        // with its neighbouring rising runs, with the roles of the two curves
                        // swapped.
                        pairIndex = 0;
                        foreach (ResultPointsListXmtr downSegment in downs)
                        {
                            downInputs = GetTestPoints(downSegment, true);
                            downErrors = GetTestPoints(downSegment, false);
                            double[] upInputs = null;
                            double[] upErrors = null;
                            int upLastIndex = 0;
                            if (pairIndex < ups.Count)
                            {
                                upInputs = GetTestPoints((ResultPointsListXmtr)ups[pairIndex], true);
                                upErrors = GetTestPoints((ResultPointsListXmtr)ups[pairIndex], false);
                                upLastIndex = upInputs.Length - 1;
                                offset = 0;
                                pointIndex = 0;
                                foreach (double input in downInputs)
                                {
                                    // Rising inputs are searched from their last, highest element
                                    // downwards; falling inputs above that value cannot be
                                    // bracketed and are skipped.
                                    if (input <= upInputs[upLastIndex - offset])
                                    {
                                        while (!(input <= upInputs[upLastIndex - offset] && input >= upInputs[upLastIndex - offset - 1]))
                                        {
                                            if (offset >= upLastIndex - 1)
                                            {
                                                break;
                                            }
                                            offset++;
                                        }
                                        if (input <= upInputs[upLastIndex - offset] && input >= upInputs[upLastIndex - offset - 1])
                                        {
                                            double interpolated = (upErrors[upLastIndex - offset - 1] - upErrors[upLastIndex - offset]) / (upInputs[upLastIndex - offset - 1] - upInputs[upLastIndex - offset]) * (input - upInputs[upLastIndex - offset]) + upErrors[upLastIndex - offset];
                                            previousMax = maxHysteresis;
                                            maxHysteresis = new Value(Math.Max((double)maxHysteresis, Math.Abs(interpolated - downErrors[pointIndex])), eventResult.RoundAwayFromZero);
                                            if (maxHysteresis != previousMax)
                                            {
                                                inSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0d;
                                                outSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0d;
                                                // The interpolated rising error is passed as upErr,
                                                // so getSign sees the same orientation as in the
                                                // rising-run loop.
                                                sign = getSign(interpolated, downErrors[pointIndex], downSegment.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    pointIndex++;
                                }
                            }
                            // Mirror of the rule for rising runs. A list starting rising puts
                            // falling run k between rising runs k and k+1. A list starting falling
                            // skips the second comparison for its first falling run.
                            if (firstSegmentIsUp)
                            {
                                pairIndex++;
                            }
                            else
                            {
                                if (pairIndex == 0 && downs.IndexOf(downSegment) == 0)
                                {
                                    continue;
                                }
                                pairIndex++;
                            }
                            if (pairIndex < ups.Count)
                            {
                                upInputs = GetTestPoints((ResultPointsListXmtr)ups[pairIndex], true);
                                upErrors = GetTestPoints((ResultPointsListXmtr)ups[pairIndex], false);
                                upLastIndex = upInputs.Length - 1;
                                offset = 0;
                                pointIndex = 0;
                                foreach (double input in downInputs)
                                {
                                    if (input <= upInputs[upLastIndex - offset])
                                    {
                                        while (!(input <= upInputs[upLastIndex - offset] && input >= upInputs[upLastIndex - offset - 1]))
                                        {
                                            if (offset >= upLastIndex - 1)
                                            {
                                                break;
                                            }
                                            offset++;
                                        }
                                        if (input <= upInputs[upLastIndex - offset] && input >= upInputs[upLastIndex - offset - 1])
                                        {
                                            double interpolated = (upErrors[upLastIndex - offset - 1] - upErrors[upLastIndex - offset]) / (upInputs[upLastIndex - offset - 1] - upInputs[upLastIndex - offset]) * (input - upInputs[upLastIndex - offset]) + upErrors[upLastIndex - offset];
                                            previousMax = maxHysteresis;
                                            maxHysteresis = new Value(Math.Max((double)maxHysteresis, Math.Abs(interpolated - downErrors[pointIndex])), eventResult.RoundAwayFromZero);
                                            if (maxHysteresis != previousMax)
                                            {
                                                inSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Input.Range.Span >= 0d;
                                                outSpanIsPositive = eventResult.CalnProcedure.InstruFunction.Output.Range.Span >= 0d;
                                                sign = getSign(interpolated, downErrors[pointIndex], downSegment.errCalculation.ReferenceSide, inSpanIsPositive, outSpanIsPositive);
                                            }
                                        }
                                    }
                                    pointIndex++;
                                }
                            }
                        }
                        // Magnitude of the largest gap with the sign of the pair that produced it,
                        // pre-rounded to ErrLimits.Resolution.
                        return Value.ValueWithPreRounding(sign * (double)maxHysteresis, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
                    }
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                catch
                {
                    // Any exception raised while indexing or interpolating yields NaN instead of
                    // propagating.
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
        }

        /// <summary>
        /// Returns the largest magnitude of Algorithms.Interpolation.NonConformity over all runs,
        /// rising or falling, that have more than two points; returns NaN if no run qualifies.
        /// </summary>
        public virtual Value MaxNonConformity
        {
            get
            {
                if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                SplitToSegments();
                double maxNonConformity = 0d;
                int index = 0;
                ArrayList ups = new ArrayList();
                ArrayList downs = new ArrayList();
                ups.AddRange(upSegments);
                downs.AddRange(downSegments);
                ArrayList nonConformities = new ArrayList();
                ArrayList inputs = new ArrayList();
                ArrayList errors = new ArrayList();
                double[] inputArray, errorArray;
                foreach (ResultPointsListXmtr upSegment in ups)
                {
                    // Runs of two points or fewer are skipped before any data is gathered.
                    if (upSegment.Count > 2)
                    {
                        inputs.Clear();
                        errors.Clear();
                        foreach (ResultPointXmtr point in upSegment)
                        {
                            inputs.Add(point.InputVar.Value.Reading);
                            if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                            {
                                errors.Add(point.DispError);
                            }
                            else
                            {
                                errors.Add(point.AbsError);
                            }
                        }
                        inputArray = new double[inputs.Count];
                        errorArray = new double[errors.Count];
                        index = 0;
                        foreach (double input in inputs)
                        {
                            inputArray[index] = input;
                            index++;
                        }
                        index = 0;
                        foreach (Value error in errors)
                        {
                            errorArray[index] = (double)error;
                            index++;
                        }
                        // Each qualifying run contributes one value; the largest magnitude is
                        // picked below.
                        nonConformities.Add(Algorithms.Interpolation.NonConformity(inputArray, errorArray));
                    }
                }
                foreach (ResultPointsListXmtr downSegment in downs)
                {
                    if (downSegment.Count > 2)
                    {
                        inputs.Clear();
                        errors.Clear();
                        foreach (ResultPointXmtr point in downSegment)
                        {
                            inputs.Add(point.InputVar.Value.Reading);
                            if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                            {
                                errors.Add(point.DispError);
                            }
                            else
                            {
                                errors.Add(point.AbsError);
                            }
                        }
                        inputArray = new double[inputs.Count];
                        errorArray = new double[errors.Count];
                        index = 0;
                        foreach (double input in inputs)
                        {
                            inputArray[index] = input;
                            index++;
                        }
                        index = 0;
                        foreach (Value error in errors)
                        {
                            errorArray[index] = (double)error;
                            index++;
                        }
                        nonConformities.Add(Algorithms.Interpolation.NonConformity(inputArray, errorArray));
                    }
                }
                foreach (double nonConformity in nonConformities)
                {
                    // Compares magnitudes only, so maxNonConformity is never negative once the
                    // loop has run.
                    maxNonConformity = Math.Max(Math.Abs(maxNonConformity), Math.Abs(nonConformity));
                }
                // Checked after the loop because an empty list leaves maxNonConformity at 0, which
                // would otherwise be returned as a real result.
                if (nonConformities.Count == 0)
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                return Value.ValueWithPreRounding(Math.Abs(maxNonConformity), eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
            }
        }

        /// <summary>
        /// Returns either the input readings or the errors of a run as an array, in run order.
        /// Errors use DispError.Reading for PercentOfSpan and Absolute display types and
        /// AbsError.RawReading for the others.
        /// </summary>
        private double[] GetTestPoints(ResultPointsListXmtr tplist, bool inputs)
        {
            List<double> values = new List<double>();
            foreach (ResultPointXmtr point in tplist)
            {
                if (inputs)
                {
                    values.Add(point.InputVar.Value.Reading);
                }
                else if (errCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan || errCalculation.DisplayErrorType == Constants.MeasErrorTypes.Absolute)
                {
                    values.Add(point.DispError.Reading);
                }
                else
                {
                    values.Add(point.AbsError.RawReading);
                }
            }
            return values.ToArray();
        }

        /// <summary>
        /// Sign for the hysteresis result, from which of the up and down errors is larger. For an
        /// OUTPUT or PROJECTEDINPUT side with a rising first run and a non-negative input span, up
        /// below down gives +1; on the other sides the same case needs up above down. Equal errors
        /// always give -1.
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
                    return -1;
                }
                // Reached when the list starts falling or the input span is negative. A
                // non-negative output span, or both spans negative, flips the comparison; a
                // negative output span with a non-negative input span keeps it.
                if (outSpanIsPositive || !inSpanIsPositive && !outSpanIsPositive)
                {
                    if (upErr > downErr)
                    {
                        return 1;
                    }
                    return -1;
                }
                if (upErr < downErr)
                {
                    return 1;
                }
                return -1;
            }
            // Same decision tree for the remaining reference sides, with every comparison
            // reversed.
            if (firstSegmentIsUp && inSpanIsPositive)
            {
                if (upErr > downErr)
                {
                    return 1;
                }
                return -1;
            }
            if (outSpanIsPositive || !inSpanIsPositive && !outSpanIsPositive)
            {
                if (upErr < downErr)
                {
                    return 1;
                }
                return -1;
            }
            if (upErr > downErr)
            {
                return 1;
            }
            return -1;
        }

        /// <summary>
        /// Creates a point tied to this list's event result, appends it and clears alreadySplit so
        /// the next segment-based figure splits the list again.
        /// </summary>
        public override ResultPointBase Add()
        {
            ResultPointBase point = new ResultPointXmtr(eventResult);
            alreadySplit = false;
            InnerList.Add(point);
            return point;
        }

        /// <summary>
        /// Cuts the non-skipped points into monotonic runs, reading direction from input values
        /// when the reference side is OUTPUT and from output values otherwise. A run ends at the
        /// point before a reversal, and the next run starts at that same point, so neighbouring
        /// runs share their turning point. Example with inputs 0, 50, 100, 50, 0: the drop at index
        /// 3 closes the rising run 0, 50, 100. The end of the list closes the falling run 100, 50,
        /// 0.
        /// </summary>
        private void SplitToSegments()
        {
            // Reuses the runs from the last split until Add clears the flag.
            if (alreadySplit)
            {
                return;
            }
            upSegments = new ArrayList();
            downSegments = new ArrayList();
            // Abnormal or all-skipped lists get empty run lists and are marked as split;
            // firstSegmentIsUp keeps its previous value.
            if (IsAnyOfPointsAbnormal() || IsAllPointsSkipped())
            {
                alreadySplit = true;
                return;
            }
            int index = 0;
            int segmentStart = 0;
            bool goingUp = true;
            // previous is read only from index 1 on, by which time it holds the preceding point.
            ResultPointXmtr previous = new ResultPointXmtr();
            ResultPointsListXmtr validPoints = new ResultPointsListXmtr(eventResult);
            // RemoveSkippedPoints runs on a separate list that holds the same points, not on this
            // list.
            validPoints.InnerList.AddRange(this);
            validPoints.RemoveSkippedPoints();
            // A single remaining point becomes one rising run; with no falling run, MaxHysteresis
            // then returns NaN.
            if (validPoints.InnerList.Count == 1)
            {
                ResultPointsListXmtr single = new ResultPointsListXmtr(eventResult);
                single.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, 0, 1));
                upSegments.Add(single);
                firstSegmentIsUp = true;
            }
            else if (validPoints.errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
            {
                // Reference side OUTPUT: direction is read from input values. goingUp starts true,
                // so an initial drop is handled by the index 1 case below.
                foreach (ResultPointXmtr point in validPoints.InnerList)
                {
                    if (index > 0)
                    {
                        // A drop while rising, or reaching the last point while rising, closes the
                        // current rising run.
                        if (((double)point.InputVar.Value < (double)previous.InputVar.Value || index == validPoints.InnerList.Count - 1) && goingUp)
                        {
                            // A drop between the first two points of a longer list means it starts
                            // falling. The direction switches without emitting a run, so the
                            // falling run starts at index 0.
                            if (index == 1 && index < validPoints.InnerList.Count - 1)
                            {
                                goingUp = false;
                            }
                            else
                            {
                                // firstSegmentIsUp is set to true only when no falling run has
                                // been emitted yet in this split.
                                if (downSegments.Count == 0)
                                {
                                    firstSegmentIsUp = true;
                                }
                                ResultPointsListXmtr upSegment = new ResultPointsListXmtr(eventResult);
                                // At the last point the run is closed here and the loop ends.
                                if (index == validPoints.InnerList.Count - 1)
                                {
                                    // The last point itself reverses direction, so the rising run
                                    // ends at the previous point and those final two points form a
                                    // falling run. Example: inputs 0, 50, 100, 80 give the rising
                                    // run 0, 50, 100 and the falling run 100, 80.
                                    if ((double)point.InputVar.Value < (double)previous.InputVar.Value)
                                    {
                                        upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                                        upSegments.Add(upSegment);
                                        upSegment = new ResultPointsListXmtr(eventResult);
                                        upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, index - 1, 2));
                                        downSegments.Add(upSegment);
                                        break;
                                    }
                                    // The last point continues the rise and is included, giving a
                                    // count of index - segmentStart + 1.
                                    upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart + 1));
                                    upSegments.Add(upSegment);
                                    break;
                                }
                                // The run covers segmentStart to index - 1; the next run starts at
                                // index - 1, the turning point.
                                upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                                upSegments.Add(upSegment);
                                segmentStart = index - 1;
                                goingUp = false;
                            }
                        }
                        // A rise while falling, or the last point while falling, closes the
                        // falling run. Right after the block above switched direction, the current
                        // point is below previous, so this test does not fire in the same step.
                        if (((double)point.InputVar.Value > (double)previous.InputVar.Value || index == validPoints.InnerList.Count - 1) && !goingUp)
                        {
                            // firstSegmentIsUp is set to false only when no rising run has been
                            // emitted yet in this split.
                            if (upSegments.Count == 0)
                            {
                                firstSegmentIsUp = false;
                            }
                            ResultPointsListXmtr downSegment = new ResultPointsListXmtr(eventResult);
                            if (index == validPoints.InnerList.Count - 1)
                            {
                                // The last point rises again, so the falling run ends at the
                                // previous point and the final two points form a rising run.
                                if ((double)point.InputVar.Value > (double)previous.InputVar.Value)
                                {
                                    downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                                    downSegments.Add(downSegment);
                                    downSegment = new ResultPointsListXmtr(eventResult);
                                    downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, index - 1, 2));
                                    upSegments.Add(downSegment);
                                    break;
                                }
                                // The last point continues the fall and closes the run, itself
                                // included.
                                downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart + 1));
                                downSegments.Add(downSegment);
                                break;
                            }
                            downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                            downSegments.Add(downSegment);
                            // As with rising runs, the turning point at index - 1 opens the next
                            // run.
                            segmentStart = index - 1;
                            goingUp = true;
                        }
                    }
                    previous = point;
                    index++;
                }
            }
            else
            {
                // Every other reference side: the same walk, reading direction from output values.
                foreach (ResultPointXmtr point in validPoints.InnerList)
                {
                    if (index > 0)
                    {
                        if (((double)point.OutputVar.Value < (double)previous.OutputVar.Value || index == validPoints.InnerList.Count - 1) && goingUp)
                        {
                            if (index == 1 && index < validPoints.InnerList.Count - 1)
                            {
                                goingUp = false;
                            }
                            else
                            {
                                if (downSegments.Count == 0)
                                {
                                    firstSegmentIsUp = true;
                                }
                                ResultPointsListXmtr upSegment = new ResultPointsListXmtr(eventResult);
                                if (index == validPoints.InnerList.Count - 1)
                                {
                                    if ((double)point.OutputVar.Value < (double)previous.OutputVar.Value)
                                    {
                                        upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                                        upSegments.Add(upSegment);
                                        upSegment = new ResultPointsListXmtr(eventResult);
                                        upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, index - 1, 2));
                                        downSegments.Add(upSegment);
                                        break;
                                    }
                                    upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart + 1));
                                    upSegments.Add(upSegment);
                                    break;
                                }
                                upSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                                upSegments.Add(upSegment);
                                segmentStart = index - 1;
                                goingUp = false;
                            }
                        }
                        if (((double)point.OutputVar.Value > (double)previous.OutputVar.Value || index == validPoints.InnerList.Count - 1) && !goingUp)
                        {
                            if (upSegments.Count == 0)
                            {
                                firstSegmentIsUp = false;
                            }
                            ResultPointsListXmtr downSegment = new ResultPointsListXmtr(eventResult);
                            if (index == validPoints.InnerList.Count - 1)
                            {
                                if ((double)point.OutputVar.Value > (double)previous.OutputVar.Value)
                                {
                                    downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                                    downSegments.Add(downSegment);
                                    downSegment = new ResultPointsListXmtr(eventResult);
                                    downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, index - 1, 2));
                                    upSegments.Add(downSegment);
                                    break;
                                }
                                downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart + 1));
                                downSegments.Add(downSegment);
                                break;
                            }
                            downSegment.InnerList.AddRange(CFHelpers.BreakOutRange(validPoints.InnerList, segmentStart, index - segmentStart));
                            downSegments.Add(downSegment);
                            segmentStart = index - 1;
                            goingUp = true;
                        }
                    }
                    previous = point;
                    index++;
                }
            }
            // Every break in the walks above also lands here, so any finished split is cached.
            alreadySplit = true;
        }

        /// <summary>
        /// Converts an error value into the requested display form, using the reference range or
        /// corrected value from errCalculation. Absolute, and any type without a case, returns err
        /// unchanged.
        /// </summary>
        public double Error(Constants.MeasErrorTypes errType, double err)
        {
            switch (errType)
            {
                case Constants.MeasErrorTypes.PercentOfSpan:
                    err = 100d * ErrCalculation.RelativeToSpan(err, errCalculation.GetReferenceRange());
                    break;
                case Constants.MeasErrorTypes.PercentOfReading:
                    err = 100d * ErrCalculation.RelativeToReading(err, errCalculation.CorrValue);
                    break;
                case Constants.MeasErrorTypes.PercentOfRate:
                    err = 100d * ErrCalculation.RelativeToRate(err, errCalculation.CorrValue, errCalculation.GetReferenceRange());
                    break;
                case Constants.MeasErrorTypes.Absolute:
                    break;
            }
            return err;
        }

        /// <summary>
        /// Read through eventResult.CalnProcedure.InstruFunction on every access, so it follows
        /// whatever procedure the event result holds at that moment.
        /// </summary>
        private ErrCalculation errCalculation
        {
            get
            {
                return eventResult.CalnProcedure.InstruFunction.ErrCalculation;
            }
        }

        /// <summary>
        /// Splits on demand and returns the cached list itself, not a copy; a caller that changes
        /// it changes the runs that ZeroError, SpanError and the other figures start from.
        /// </summary>
        internal ArrayList UpSegments()
        {
            SplitToSegments();
            return upSegments;
        }

        /// <summary>
        /// Same as UpSegments for the falling runs, sharing the same cache and flag.
        /// </summary>
        internal ArrayList DownSegments()
        {
            SplitToSegments();
            return downSegments;
        }

        /// <summary>
        /// Sets eventResult before ReadValues, so the XML is read with the event result already in
        /// place.
        /// </summary>
        internal ResultPointsListXmtr(XmlTextReader xmlRd, EventResult eventResult)
        {
            this.eventResult = eventResult;
            ReadValues(xmlRd);
        }

        /// <summary>
        /// Adds nothing to the XML written for this list type.
        /// </summary>
        protected override void VirtualValueWriter(XmlTextWriter xmlWr)
        {
        }
    }
}
