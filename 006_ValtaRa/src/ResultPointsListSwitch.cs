/*
 * Holds the switch test points of one repeat and derives set, reset, deviation and dead band
 * statistics from them. Each public statistic gathers a list through Readings, Deviations or
 * DeadBands, which return null when NoStatistics holds. It then passes that list to Extreme,
 * SignedExtreme, LargestMagnitude, Average or StdDeviation, each of which turns a null or empty
 * list into a NaN Value. The eventResult field shared with the base supplies the rounding setting
 * of results, the procedure for the completeness check and the error calculation for display
 * deviations, so it must be set before those members are read.
 */
namespace ValtaRa
{
    using System;
    using System.Collections.Generic;
    using System.Xml;

    /// <summary>
    /// Result points of one switch repeat: a ResultPointSwitch per test repetition, with the set,
    /// reset and deadband statistics that the result views, the database layer and the averaging
    /// in EventResult read. Every statistic is NaN when any point is abnormal or all are skipped.
    /// </summary>
    [Serializable]
    public class ResultPointsListSwitch : ResultPointsListBase
    {
        public ResultPointsListSwitch()
        {
        }

        /// <summary>
        /// The eventResult passed here is the one that Add, the completeness check and every
        /// statistic read.
        /// </summary>
        internal ResultPointsListSwitch(EventResult eventResult) : base(eventResult)
        {
        }

        public ResultPointSwitch this[int indx]
        {
            get
            {
                // An empty list gives null for any index; otherwise the index goes straight to
                // InnerList with no range check here.
                if (Count <= 0)
                {
                    return null;
                }
                return (ResultPointSwitch)InnerList[indx];
            }
        }

        public ResultPointSwitch FirstPoint
        {
            get
            {
                if (Count <= 0)
                {
                    return null;
                }
                return (ResultPointSwitch)InnerList[0];
            }
        }

        public ResultPointSwitch LastPoint
        {
            // Null on an empty list, like FirstPoint, so callers can test for null instead of
            // checking Count.
            get
            {
                if (Count <= 0)
                {
                    return null;
                }
                return (ResultPointSwitch)InnerList[Count - 1];
            }
        }

        /// <summary>
        /// Set and reset are separate transitions, so each side keeps its own skipped status; a
        /// skipped side loses its calibrator and module IDs.
        /// </summary>
        public override void SetEqualSkippedStatusForPoints()
        {
            foreach (ResultPointSwitch point in InnerList)
            {
                MakeSureListsAreNotShared(point.SetPoint);
                MakeSureListsAreNotShared(point.ResetPoint);
                // Each side is checked on its own, so a point with a skipped set and a measured
                // reset keeps its reset IDs.
                foreach (Variable side in new Variable[] { point.SetPoint, point.ResetPoint })
                {
                    if (side.SkippedValue)
                    {
                        // A null ID list is left null; only existing lists are emptied.
                        if (side.CalibratorID != null)
                        {
                            side.CalibratorID.Clear();
                        }
                        if (side.ModuleID != null)
                        {
                            side.ModuleID.Clear();
                        }
                    }
                }
            }
        }

        public override bool IsAnyOfPointsAbnormal()
        {
            // One abnormal side on any point is enough, and this makes every statistic NaN through
            // NoStatistics.
            foreach (ResultPointSwitch point in InnerList)
            {
                if (point.SetPoint.AbnormalStatus || point.ResetPoint.AbnormalStatus)
                {
                    return true;
                }
            }
            return false;
        }

        public override bool IsAnyOfPointsSkipped()
        {
            foreach (ResultPointSwitch point in InnerList)
            {
                if (point.IsSkipped)
                {
                    return true;
                }
            }
            return false;
        }

        public override bool IsAllPointsSkipped()
        {
            // An empty list counts as all skipped, so with no points every statistic below is NaN.
            foreach (ResultPointSwitch point in InnerList)
            {
                if (!point.IsSkipped)
                {
                    return false;
                }
            }
            return true;
        }

        public override bool IsAnyOfPointsValid()
        {
            foreach (ResultPointSwitch point in InnerList)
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
            // Looser than IsAnyOfPointsValid: a skipped point counts as well as a valid one.
            foreach (ResultPointSwitch point in InnerList)
            {
                if (point.IsValid || point.IsSkipped)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Incomplete when fewer points are recorded than the procedure's test repetitions, or,
        /// before saving, when the trailing points are all empty.
        /// </summary>
        public override bool IncompleteCalibration(bool beforeSaving, Constants.RepeatTypes repeatType)
        {
            // The cast requires the event's procedure to be a CalnProcedureSwitch; TestRepeatCount
            // is the number of points a complete calibration needs.
            int pointCount = ((CalnProcedureSwitch)eventResult.CalnProcedure).TestRepeatCount;
            if (Count < pointCount)
            {
                return true;
            }
            if (beforeSaving && Count > 0)
            {
                // The scan starts at the last required point: with TestRepeatCount 3 and 4 points
                // it looks at indexes 2 and 3, and only if both are empty is the calibration
                // incomplete. With TestRepeatCount 0 it scans from index 0.
                for (int index = Math.Max(pointCount - 1, 0); index < Count; index++)
                {
                    if (!this[index].IsEmpty)
                    {
                        return false;
                    }
                }
                return true;
            }
            // After saving, or when nothing is to be scanned, having at least the required number
            // of points means complete.
            return false;
        }

        public override Constants.AdditionalErrorStatuses AdditionalErrorStatus(Constants.AdditionalErrorStatuses additionalErrorStatus)
        {
            // Switch lists pass the given status through unchanged.
            return additionalErrorStatus;
        }

        public override ResultPointBase Add()
        {
            // The new point is bound to this list's eventResult and appended after all existing
            // points, including those read from XML.
            ResultPointBase point = new ResultPointSwitch(eventResult);
            InnerList.Add(point);
            return point;
        }

        #region Results public members

        /// <summary>
        /// Each statistic is recomputed from the current points on every read, so adding or
        /// changing points shows at once.
        /// </summary>
        public virtual Value MaxSetPoint { get { return Extreme(SetReadings(), true); } }

        public virtual Value MaxResetPoint { get { return Extreme(ResetReadings(), true); } }

        public virtual Value MinSetPoint { get { return Extreme(SetReadings(), false); } }

        public virtual Value MinResetPoint { get { return Extreme(ResetReadings(), false); } }

        public virtual Value AvgSetPoint { get { return Average(SetReadings()); } }

        public virtual Value AvgResetPoint { get { return Average(ResetReadings()); } }

        /// <summary>
        /// The signed set deviation of largest magnitude; on equal magnitude the positive one wins.
        /// </summary>
        public virtual Value MaxSetDeviation { get { return LargestMagnitude(Deviations(true)); } }

        public virtual Value MaxResetDeviation { get { return LargestMagnitude(Deviations(false)); } }

        public virtual Value AvgSetDeviation { get { return Average(Deviations(true)); } }

        public virtual Value AvgResetDeviation { get { return Average(Deviations(false)); } }

        /// <summary>
        /// Largest deviation at or above zero; NaN when every deviation is below zero.
        /// </summary>
        public virtual Value MaxPositiveSetDeviation { get { return SignedExtreme(Deviations(true), true); } }

        /// <summary>
        /// Most negative deviation at or below zero; NaN when every deviation is above zero. A zero
        /// deviation belongs to both the positive and the negative side.
        /// </summary>
        public virtual Value MaxNegativeSetDeviation { get { return SignedExtreme(Deviations(true), false); } }

        public virtual Value MaxPositiveResetDeviation { get { return SignedExtreme(Deviations(false), true); } }

        public virtual Value MaxNegativeResetDeviation { get { return SignedExtreme(Deviations(false), false); } }

        /// <summary>
        /// Dead bands come only from valid points, unlike readings, which come from every existing
        /// side.
        /// </summary>
        public virtual Value MinDeadBand { get { return Extreme(DeadBands(), false); } }

        public virtual Value MaxDeadBand { get { return Extreme(DeadBands(), true); } }

        public virtual Value AvgDeadBand { get { return Average(DeadBands()); } }

        /// <summary>
        /// Sample standard deviation (n - 1) of the set readings, in engineering units.
        /// </summary>
        public virtual Value AbsoluteStdSetDeviation { get { return StdDeviation(SetReadings(), false); } }

        public virtual Value AbsoluteStdResetDeviation { get { return StdDeviation(ResetReadings(), false); } }

        /// <summary>
        /// Standard deviation of the average: the sample standard deviation divided by sqrt(n).
        /// </summary>
        public virtual Value AbsoluteStdSetDeviationOfAverage { get { return StdDeviation(SetReadings(), true); } }

        public virtual Value AbsoluteStdResetDeviationOfAverage { get { return StdDeviation(ResetReadings(), true); } }

        /// <summary>
        /// The absolute standard deviation converted by the point's Error routine into the
        /// display error type of the instrument function.
        /// </summary>
        public virtual Value SetPointErrorStdDeviation { get { return DisplayStdDeviation(true); } }

        public virtual Value ResetPointErrorStdDeviation { get { return DisplayStdDeviation(false); } }

        public virtual Value StdDevDeadband { get { return StdDeviation(DeadBands(), false); } }

        public virtual Value StdDevDeadbandOfAverage { get { return StdDeviation(DeadBands(), true); } }

        #endregion

        #region Private members

        private static Value NaN
        {
            // NaN results carry the fixed away-from-zero flag, not the event's own rounding
            // setting.
            get { return new Value(double.NaN, Value.UseAwayFromZeroRounding); }
        }

        private bool NoStatistics
        {
            // Walks the list up to twice on every call, and each statistic calls it once through
            // its list builder.
            get { return IsAnyOfPointsAbnormal() || IsAllPointsSkipped(); }
        }

        /// <summary>
        /// Readings of the measured (not skipped) set or reset side; null when no statistics apply.
        /// </summary>
        private List<Value> Readings(bool setPoint)
        {
            if (NoStatistics)
            {
                return null;
            }
            List<Value> values = new List<Value>();
            foreach (ResultPointSwitch point in InnerList)
            {
                Variable side = setPoint ? point.SetPoint : point.ResetPoint;
                // Sides that do not exist are left out, so the set and reset lists can differ in
                // length.
                if (side.Exists)
                {
                    values.Add(side.Value);
                }
            }
            return values;
        }

        private List<Value> SetReadings()
        {
            return Readings(true);
        }

        private List<Value> ResetReadings()
        {
            return Readings(false);
        }

        private List<Value> Deviations(bool setPoint)
        {
            if (NoStatistics)
            {
                return null;
            }
            List<Value> values = new List<Value>();
            foreach (ResultPointSwitch point in InnerList)
            {
                Value deviation = setPoint ? point.SetPointDeviation : point.ResetPointDeviation;
                // NaN deviations are dropped, so one unmeasured deviation does not turn the whole
                // statistic NaN.
                if (!double.IsNaN(deviation.RawReading))
                {
                    values.Add(deviation);
                }
            }
            return values;
        }

        private List<Value> DeadBands()
        {
            if (NoStatistics)
            {
                return null;
            }
            List<Value> values = new List<Value>();
            foreach (ResultPointSwitch point in InnerList)
            {
                if (point.IsValid)
                {
                    values.Add(point.DeadBand);
                }
            }
            return values;
        }

        private static Value Extreme(List<Value> values, bool highest)
        {
            if (values == null || values.Count == 0)
            {
                return NaN;
            }
            Value result = values[0];
            foreach (Value value in values)
            {
                // The strict comparison keeps the first of equal values: for 2, 5, 5 the first 5
                // is returned.
                if (highest ? value.RawReading > result.RawReading : value.RawReading < result.RawReading)
                {
                    result = value;
                }
            }
            return result;
        }

        private static Value SignedExtreme(List<Value> values, bool positive)
        {
            if (values == null)
            {
                return NaN;
            }
            // Example: deviations -0.3, 0.1, 0.2 give 0.2 on the positive side and -0.3 on the
            // negative side; an empty filtered list becomes NaN in Extreme.
            List<Value> sideValues = values.FindAll(delegate(Value value) { return positive ? value.RawReading >= 0.0 : value.RawReading <= 0.0; });
            return Extreme(sideValues, positive);
        }

        private static Value LargestMagnitude(List<Value> values)
        {
            Value highest = Extreme(values, true);
            Value lowest = Extreme(values, false);
            // Example: -0.4 and 0.3 give -0.4 because 0.3 is smaller in magnitude; 0.4 and -0.4
            // give 0.4. A NaN highest means the list was null or empty, and it is returned as the
            // result.
            if (double.IsNaN(highest.RawReading) || Math.Abs(highest.RawReading) >= Math.Abs(lowest.RawReading))
            {
                return highest;
            }
            return lowest;
        }

        private Value Average(List<Value> values)
        {
            if (values == null || values.Count == 0)
            {
                return NaN;
            }
            double sum = 0.0;
            foreach (Value value in values)
            {
                sum += value.RawReading;
            }
            // Plain arithmetic mean of the raw readings: 1, 2 and 4 give 7 / 3 ≈ 2.333, stored
            // with the event's rounding setting.
            return new Value(sum / values.Count, eventResult.RoundAwayFromZero);
        }

        /// <summary>
        /// A single reading has no spread and gives 0, as in the averaged transmitter points.
        /// </summary>
        private Value StdDeviation(List<Value> values, bool ofAverage)
        {
            if (values == null || values.Count == 0)
            {
                return NaN;
            }
            if (values.Count == 1)
            {
                // With one reading the n - 1 divisor below would be zero, so zero spread is
                // returned directly.
                return new Value(0.0, eventResult.RoundAwayFromZero);
            }
            // The mean is taken from Average through the Value-to-double conversion.
            double average = (double)Average(values);
            double sum = 0.0;
            foreach (Value value in values)
            {
                sum += Math.Pow(value.RawReading - average, 2);
            }
            // Example: readings 1, 2, 3 have mean 2 and squared sum 2, so sqrt(2 / 2) = 1; the
            // deviation of the average is then 1 / sqrt(3) ≈ 0.577.
            double deviation = Math.Sqrt(sum / (values.Count - 1));
            if (ofAverage)
            {
                deviation /= Math.Sqrt((double)values.Count);
            }
            return new Value(deviation, eventResult.RoundAwayFromZero);
        }

        private Value DisplayStdDeviation(bool setPoint)
        {
            Value absolute = setPoint ? AbsoluteStdSetDeviation : AbsoluteStdResetDeviation;
            ErrCalculation errCalculation = eventResult.CalnProcedure.InstruFunction.ErrCalculation;
            // NaN when there is no absolute deviation or the instrument function has no error
            // calculation.
            if (double.IsNaN(absolute.RawReading) || errCalculation == null)
            {
                return NaN;
            }
            // A scratch point bound to the same event result only supplies the Error routine; it
            // is never added to the list.
            ResultPointSwitch point = new ResultPointSwitch(eventResult);
            return new Value(point.Error(setPoint, errCalculation.DisplayErrorType, absolute.RawReading), eventResult.RoundAwayFromZero);
        }

        #endregion

        /// <summary>
        /// Builds the list from XML. eventResult is set before reading because the point
        /// calculations go through it.
        /// </summary>
        internal ResultPointsListSwitch(XmlTextReader xmlRd, EventResult eventResult)
        {
            this.eventResult = eventResult;
            ReadValues(xmlRd);
        }

        /// <summary>
        /// The switch list adds no XML of its own here.
        /// </summary>
        protected override void VirtualValueWriter(XmlTextWriter xmlWr)
        {
        }
    }
}
