/*
 * Records the outcome of one calibration event: a procedure, an ordered list of repeat results,
 * and values derived from them such as the event time and per-phase averages. Each repeat is
 * tagged with a calibration phase such as as-found or as-left, and holds its own result points and
 * conditions. New repeats come from CreateRepeatResult or CopyLastAsFoundResultToAsLeft. Both
 * carry operator, environment and time data over from the last repeat, and the first seeds points
 * from the procedure's calibration points. AverageResultList is rebuilt on every read: it averages
 * conditions and uncertainties, then averages points either for switches or by transmitter
 * direction segments. ReadValues and WriteValues store the event as an XML element holding its
 * repeats followed by its procedure, so loading assigns the procedure last and its setter then
 * adjusts the points already loaded.
 */
using System;
using System.Xml;
using System.Collections;
using System.Collections.Generic;
using Algorithms;

namespace ValtaRa
{
    /// <summary>
    /// 為一次校驗的部份結果資料結構
    /// </summary>
    [Serializable]
    public class EventResult : IComparable
    {
        /// <summary>
        /// Version written to the InternalVersion attribute by WriteValues. The public
        /// InternalVersion field starts with this value, but ReadValues replaces the field with
        /// whatever the file holds, so writing the event back emits this constant rather than the
        /// loaded value.
        /// </summary>
        private const string _INTERNALVERSION = "1.2";

        /// <summary>
        /// Certificate number stored as the CertNo attribute; ReadValues takes it as-is, so a file
        /// without the attribute leaves it null.
        /// </summary>
        public string CertNo;

        public int EventCode { get; set; }
        public bool IsValid { get; set; }
        public bool IsLocked { get; set; }
        public string InternalVersion = _INTERNALVERSION;
        /// <summary>
        /// Taken from the global Value.UseAwayFromZeroRounding when the object is constructed, not
        /// looked up later. Every Value this class constructs for created or averaged data passes
        /// this flag, so changing the global setting afterwards does not affect existing events.
        /// </summary>
        public bool RoundAwayFromZero = Value.UseAwayFromZeroRounding;


        // 這個屬性有須要寫入檔案
        private CalnProcedure _calnProc;

        #region Constructors

        /// <summary>
        /// Each constructor creates the repeat list bound to this event before anything else, so
        /// Repeats is not null right after construction and the time properties can test LastCaln
        /// directly.
        /// </summary>
        public EventResult()
        {
            repeatsList = new CalnRepeatResultList(this);
        }
        /// <summary>
        /// Assigns the field directly rather than through the CalnProcedure setter; the list is
        /// still empty at this point, so the setter's point adjustment would have nothing to walk.
        /// </summary>
        public EventResult(CalnProcedure calnProc):this()        
        {
            _calnProc = calnProc;
        }
        #endregion

        #region Properties

        #region Data from ICalnEvent

        public CalnProcedure CalnProcedure
        {
            get
            {
                return _calnProc;
            }
            set
            {
                // Setting the procedure reapplies fixed resolution to points already stored. This
                // happens when the function is not a check list and its input, or an existing
                // output, defines a required resolution; every non-null point list of every repeat
                // is then walked. ReadValues relies on this, because the procedure element follows
                // the repeats in the file and is assigned once they are loaded. Assigning null
                // only clears the procedure.
                _calnProc = value;
                //當使用指示值分辨率為DCS或DCV時，指示值依實際寫入時的分辨率為有效數字
                if (_calnProc!=null && _calnProc.InstruFunction!=null && !_calnProc.InstruFunction.IsCheckList())
                {              
                    // Output may be null here, so it is tested before its flag is read; Input is
                    // used without a check and must exist whenever InstruFunction does.
                    if (_calnProc.InstruFunction.Input.RequiredResolutionDefined || 
                        (_calnProc.InstruFunction.Output != null && _calnProc.InstruFunction.Output.RequiredResolutionDefined))
                    {
                        foreach (CalnRepeatResult repeat in Repeats)
                        {
                            if (repeat.ResultPoints != null)
                            {
                                foreach (ResultPointBase resultPoint in repeat.ResultPoints)
                                {
                                    resultPoint.ReflectFixedResolutionToResultPoint();
                                }
                            }
                        }
                    }
                }
            }
        }

        private CalnRepeatResultList repeatsList;
        public CalnRepeatResultList Repeats
        {
            get
            {
                return repeatsList;
            }
            set
            {
                repeatsList = value;
                // Replacing the list hands this event to it through SetEventResult; a null value
                // is dereferenced by that call, so the setter needs a real list.
                repeatsList.SetEventResult(this);
            }
        }

        //校驗時間
        public DateTime Time
        {
            // Each time-related property follows one rule. When LastCaln is null it returns a
            // fallback: MinValue, null or false. Otherwise it reads the value from the newest
            // repeat that has a valid point, or from LastCaln when no repeat has one.
            get
            {
                if (repeatsList.LastCaln != null)
                    return GetLastValidRepeat().CalnTime;
                else return DateTime.MinValue;
            }
        }
        //校驗電腦所在之時區
        public TimeZone TimeZone
        {
            get
            {
                if (repeatsList.LastCaln != null)
                    return GetLastValidRepeat().CalnTimeZone;
                else return null;
            }
        }
        //校驗電腦之時間與UTC時間的時差
        public TimeSpan CalibrationTimeUTCOffset
        {
            get
            {
                if (repeatsList.LastCaln != null)
                    return GetLastValidRepeat().CalnTimeUTCOffset;
                else return TimeSpan.MinValue;
            }
        }
        //校驗電腦之時間是否為夏令時間
        public bool CalibrationTimeIsDaylightSavingTime
        {
            get
            {
                if (repeatsList.LastCaln != null)
                    return GetLastValidRepeat().CalnTimeIsDaylightSavingTime;
                else return false;
            }
        }
        public TimeSpan CalibrationTimeUTCOffsetIncludingDayLightSaving
        {
            get
            {
                if (repeatsList.LastCaln != null)
                    return GetLastValidRepeat().CalibrationTimeUTCOffsetIncludingDayLightSaving;
                else return TimeSpan.MinValue;
            }
        }
        /// <summary>
        /// Scans from the last repeat toward the first and returns the first one whose points
        /// report IsAnyOfPointsValidEx as true. For repeats [A valid, B invalid, C invalid] it
        /// returns A, and when none qualifies it falls back to LastCaln. Each repeat's ResultPoints
        /// is dereferenced without a null check.
        /// </summary>
        private CalnRepeatResult GetLastValidRepeat()
        {
            for (int i=repeatsList.Count-1;i>=0;i--)
            {
                if (repeatsList[i].ResultPoints.IsAnyOfPointsValidEx() == true)
                    return repeatsList[i];
            }
            return repeatsList.LastCaln;
        }

        #endregion

        /// <summary>
        /// Sum of the TaskTime of all repeats, 0 for an empty list. Repeats made by
        /// CreateRepeatResult or CopyLastAsFoundResultToAsLeft start at 0 rather than inheriting
        /// the previous repeat's time.
        /// </summary>
        public double TaskTime
        {
            get
            {
                double t = 0;
                foreach (CalnRepeatResult cr in repeatsList)
                    t += cr.TaskTime;
                return t;
            }
        }     

        #region Derived Calculation Result Properties

        /// <summary>
        /// Reads through the procedure without a null check, so it throws on an event that has no
        /// procedure yet; the same holds for InstruFunction below.
        /// </summary>
        public Constants.EventClasses Class
        {
            get
            {
                return InstruFunction.EventClass;
            }
        }

        public InstrumentFunction InstruFunction
        {
            get {
                return _calnProc.InstruFunction;
            }
        }

        /// <summary>
        /// Recomputed on every read, so each access builds fresh repeat objects and edits to them
        /// are not kept anywhere; assignment is rejected with NotSupportedException. Virtual so a
        /// derived class can supply its own averages.
        /// </summary>
        public virtual CalnRepeatResultList AverageResultList
        {
            get
            {
                return CalculateAverageResults();
            }
            set
            {
                throw (new NotSupportedException());
            }
        }
        #endregion
        #endregion //Properties


        #region Methods

        /// <summary>
        /// Creates a repeat, appends it to the end of Repeats and returns it. Operator,
        /// environment, uncertainty and time data are first copied from the current last repeat.
        /// With createPoints false the repeat has no points. With true, transmitter and scale
        /// points come from the procedure's calibration point lists and switch points are one per
        /// test repeat. bInputAndOutput also fills the side that is not the calibration reference.
        /// repeatType is stored on the repeat and also selects the scale point list and the
        /// eccentricity handling.
        /// </summary>
        public CalnRepeatResult CreateRepeatResult(bool createPoints, Constants.RepeatTypes repeatType, bool bInputAndOutput)
        {
            CalnRepeatResult result = new CalnRepeatResult(this);
            result.RepeatType = repeatType;
            // Runs before the new repeat is appended, so the data comes from the repeat that was
            // last before this call.
            if (repeatsList.LastCaln != null)
            {
                CopyRepeatDataProbablySameInNewResult(repeatsList.LastCaln, result);
            }
            if ( createPoints ) //如果只有創建一個 result, 不需要 Point
            {             
                if ( CalnProcedure is CalnProcedureXmtr )
                {
                    CalnProcedureXmtr calnProc = (CalnProcedureXmtr)CalnProcedure;
                    // The calibration points are turned into a concrete list by ToSpan against the
                    // range of the side they refer to: the output range when CalnPointsRef is
                    // Output, the input range otherwise.
                    CalnPointsList calnPts = calnProc.CalnPoints.ToSpan(
                        calnProc.CalnPointsRef == Constants.EntityRoles.Output ? calnProc.InstruFunction.Output.Range : calnProc.InstruFunction.Input.Range );
                    for ( int i = 0; i < calnPts.Count; i++ )
                    {
                        ResultPointXmtr resultPt = (ResultPointXmtr)result.ResultPoints.Add();
                        resultPt.MaxDeviation = calnPts[i].MaxDeviation;
                        // Input-referenced points set the input nominal and, if asked, compute the
                        // output with Relationship.F; output-referenced points do the reverse with
                        // G. The computed side keeps the calibration point's resolution. For
                        // example, with a linear F from 0–100 to 4–20, an input point of 50.0 gets
                        // an output of 12.0 at the same resolution.
                        if ( CalnProcedure.CalnPointsRef == Constants.EntityRoles.Input )
                        {
                            resultPt.InputVar.Value = calnPts[i].Value;
                            if ( bInputAndOutput )
                                resultPt.OutputVar.Value = new Value(calnProc.InstruFunction.Relationship.F((double)calnPts[i].Value),
                                    calnPts[i].Value.Resolution, RoundAwayFromZero);
                        }
                        else
                        {
                            resultPt.OutputVar.Value = calnPts[i].Value;
                            if ( bInputAndOutput ) 
                                resultPt.InputVar.Value = new Value(calnProc.InstruFunction.Relationship.G((double)calnPts[i].Value),
                                    calnPts[i].Value.Resolution, RoundAwayFromZero);
                        }
                    }
                }
                else if ( CalnProcedure is CalnProcedureScale )
                {
                    CalnProcedureScale calnProc = (CalnProcedureScale)CalnProcedure;
                    CalnPointsList calnPts;
                    // The repeat type chooses which scale calibration list is used. Any other type
                    // yields an empty list, so the repeat is added without points even when
                    // createPoints is true.
                    if ( repeatType == Constants.RepeatTypes.Linearity )
                    {
                        calnPts = calnProc.LinearityCalnPoints.ToSpan(
                            calnProc.CalnPointsRef == Constants.EntityRoles.Output ? calnProc.InstruFunction.Output.Range : calnProc.InstruFunction.Input.Range );
                    }
                    else if ( repeatType == Constants.RepeatTypes.Eccentricity )
                    {
                        calnPts = calnProc.EccentricityCalnPoints.ToSpan(
                            calnProc.CalnPointsRef == Constants.EntityRoles.Output ? calnProc.InstruFunction.Output.Range : calnProc.InstruFunction.Input.Range );
                    }
                    else if ( repeatType == Constants.RepeatTypes.Repeatability )
                    {
                        calnPts = calnProc.RepeatabilityCalnPoints.ToSpan(
                            calnProc.CalnPointsRef == Constants.EntityRoles.Output ? calnProc.InstruFunction.Output.Range : calnProc.InstruFunction.Input.Range );
                    }
                    else if (repeatType == Constants.RepeatTypes.MinimumWeight)
                    {
                        calnPts = calnProc.MinimumWeightCalnPoints.ToSpan(
                        calnProc.CalnPointsRef == Constants.EntityRoles.Output ? calnProc.InstruFunction.Output.Range : calnProc.InstruFunction.Input.Range);
                    }
                    else
                        calnPts = new CalnPointsList();
                    for ( int i = 0; i < calnPts.Count; i++ )
                    {
                        ResultPointScale resultPt = (ResultPointScale)result.ResultPoints.Add();
                        resultPt.MaxDeviation = calnPts[i].MaxDeviation;
                        if ( CalnProcedure.CalnPointsRef == Constants.EntityRoles.Input )
                            resultPt.InputVar.Value = calnPts[i].Value;
                        else
                            resultPt.OutputVar.Value = calnPts[i].Value;

                        // In eccentricity runs the first point is marked as the centre point only
                        // when the list has exactly four or five points; with any other count no
                        // point is marked.
                        if (repeatType == Constants.RepeatTypes.Eccentricity) 
                        {
                            if (i == 0 && calnPts.Count == 4) {
                                //在四角誤差校驗時，判斷結果表是否為中心點
                                resultPt.IsCentricPoint = true; //中心點
                            }

                            if (i == 0 && calnPts.Count == 5)
                            {
                                //在五角誤差校驗時，判斷結果表是否為中心點
                                resultPt.IsCentricPoint = true; //中心點
                            }
                        }

                    }
                }
                else if ( CalnProcedure is CalnProcedureSwitch )
                {
                    // Switch repeats get TestRepeatCount blank points instead of points from a
                    // calibration list. With bInputAndOutput, the expected set and reset points
                    // are copied from the output, which the cast requires to be an IOBlockState.
                    for ( int i = 0; i < ((CalnProcedureSwitch)CalnProcedure).TestRepeatCount; i++ )
                    {
                        ResultPointSwitch resultPt = (ResultPointSwitch)result.ResultPoints.Add();
                        if ( bInputAndOutput )
                        {
                            resultPt.SetPoint.Value = ((IOBlockState)((CalnProcedureSwitch)CalnProcedure).InstruFunction.Output).SetPoint;
                            resultPt.ResetPoint.Value = ((IOBlockState)((CalnProcedureSwitch)CalnProcedure).InstruFunction.Output).ReSetPoint;
                        }
                    }
                }
            }
            // Appended only after its points are built; the returned instance is now the last
            // repeat and the source for the next call's carried-over data.
            repeatsList.Add(result);
            return result;
        }
        public CalnRepeatResult CreateRepeatResult()
        {
            // Shorthand for a bare repeat: no points, Linearity as repeat type and no computed
            // side, but still with the data carried over from the last repeat.
            return CreateRepeatResult(false, Constants.RepeatTypes.Linearity, false);
        }

        /// <summary>
        /// Delegates to each repeat's point list; the rule for equal skipped status is kept by that
        /// list.
        /// </summary>
        public void SetEqualSkippedStatusForPoints()
        {
            foreach (CalnRepeatResult result in repeatsList)
            {
                result.ResultPoints.SetEqualSkippedStatusForPoints();
            }
        }
        /// <summary>
        /// Trims empty points from the end of each repeat. Scanning backwards, it removes points
        /// while IsEmpty is true and stops at the first non-empty one. So [p1, empty, p3, empty,
        /// empty] becomes [p1, empty, p3], and an all-empty repeat ends with no points. Removing
        /// from the back keeps the indices still to be visited valid.
        /// </summary>
        public void ClearEmptyPointFromBottom()
        {
            foreach (CalnRepeatResult result in repeatsList)
            {
                for (int i = result.ResultPoints.Count - 1; i >= 0; i--)
                {
                    if (result.ResultPoints[i].IsEmpty == false)
                        break;

                    result.ResultPoints.RemoveAt(i);
                }
            }
        }
        /// <summary>
        /// Copies data likely to stay the same between consecutive repeats: phase, technicians,
        /// temperatures, pressure and humidity, uncertainties, note, calibration time with its zone
        /// details, and the user-defined texts and checks. Reference-type values get new objects
        /// built from the source rather than the source references, so the destination holds its
        /// own objects. Points and repeat type are not copied.
        /// </summary>
        public void CopyRepeatDataProbablySameInNewResult(CalnRepeatResult source, CalnRepeatResult dest)
        {
            dest.CalnPhase = source.CalnPhase;
            // A null source field stays null for each optional value below; string.Copy gives the
            // destination its own string instance.
            dest.Technician = source.Technician != null ? string.Copy(source.Technician) : null;
            dest.Technician2 = source.Technician2 != null ? string.Copy(source.Technician2) : null;
            dest.TechnicianID = source.TechnicianID != null ? string.Copy(source.TechnicianID) : null;
            dest.TechnicianID2 = source.TechnicianID2 != null ? string.Copy(source.TechnicianID2) : null;

            dest.EnviHumidity = source.EnviHumidity != null ? new QuantityValue(source.EnviHumidity) : null;
            dest.EnviPressure = source.EnviPressure != null ? new QuantityValue(source.EnviPressure) : null;
            dest.EnviTemp = source.EnviTemp != null ? new QuantityValue(source.EnviTemp) : null;
            dest.EnviTemp2 = source.EnviTemp2 != null ? new QuantityValue(source.EnviTemp2) : null;
            dest.InCalibratorTemp = source.InCalibratorTemp != null ? new QuantityValue(source.InCalibratorTemp) : null;
            dest.OutCalibratorTemp = source.OutCalibratorTemp != null ? new QuantityValue(source.OutCalibratorTemp) : null;
            dest.InstruTemp = source.InstruTemp != null ? new QuantityValue(source.InstruTemp) : null;
            dest.RJTemp = source.RJTemp != null ? new QuantityValue(source.RJTemp) : null;
            dest.InputUncertainty = source.InputUncertainty != null ? new UncertaintyVariable(source.InputUncertainty) : null;
            dest.OutputUncertainty = source.OutputUncertainty != null ? new UncertaintyVariable(source.OutputUncertainty) : null;

            // Task time is per repeat, so the new repeat starts from zero while the calibration
            // time itself is inherited from the source.
            dest.TaskTime = 0;
            dest.CalNote = source.CalNote != null ? string.Copy(source.CalNote) : null;
            dest.CalnTime = source.CalnTime;
            dest.CalnTimeIsDaylightSavingTime = source.CalnTimeIsDaylightSavingTime;
            dest.CalnTimeUTCOffset = source.CalnTimeUTCOffset;
            dest.CalnTimeZone = source.CalnTimeZone;

            dest.RepeatUFText1 = source.RepeatUFText1 != null ? string.Copy(source.RepeatUFText1) : null;
            dest.RepeatUFText2 = source.RepeatUFText2 != null ? string.Copy(source.RepeatUFText2) : null;
            dest.RepeatUFText3 = source.RepeatUFText3 != null ? string.Copy(source.RepeatUFText3) : null;
            dest.RepeatUFText4 = source.RepeatUFText4 != null ? string.Copy(source.RepeatUFText4) : null;
            dest.RepeatUFText5 = source.RepeatUFText5 != null ? string.Copy(source.RepeatUFText5) : null;
            dest.RepeatUFCheck1 = source.RepeatUFCheck1;
            dest.RepeatUFCheck2 = source.RepeatUFCheck2;
            dest.RepeatUFCheck3 = source.RepeatUFCheck3;
            dest.RepeatUFCheck4 = source.RepeatUFCheck4;
            dest.RepeatUFCheck5 = source.RepeatUFCheck5;
        }

        /// <summary>
        /// Appends an as-left repeat that repeats the points of the current last repeat, plus the
        /// data copied by CopyRepeatDataProbablySameInNewResult and the last repeat's type. The
        /// last repeat is used whatever its phase. It must exist, because LastCaln is dereferenced
        /// without a check. For a procedure that is neither transmitter, switch nor scale, the new
        /// repeat gets no points.
        /// </summary>
        public void CopyLastAsFoundResultToAsLeft()
        {
            CalnRepeatResult newResult = new CalnRepeatResult(this);
            CopyRepeatDataProbablySameInNewResult(repeatsList.LastCaln, newResult);
            if (CalnProcedure is CalnProcedureXmtr)
            {
                foreach (ResultPointXmtr sPt in repeatsList.LastCaln.ResultPoints)
                {
                    // Transmitter and switch points are new objects whose variables and remark are
                    // assigned from the source point; other point fields keep the defaults of the
                    // new object.
                    ResultPointXmtr resultPt = new ResultPointXmtr(this);
                    resultPt.InputVar = sPt.InputVar;
                    resultPt.OutputVar = sPt.OutputVar;
                    resultPt.Remark = sPt.Remark;
                    newResult.ResultPoints.Add(resultPt);
                }
            }
            else if (CalnProcedure is CalnProcedureSwitch)
            {
                foreach (ResultPointSwitch sPt in repeatsList.LastCaln.ResultPoints)
                {
                    ResultPointSwitch resultPtSw = new ResultPointSwitch(this);
                    resultPtSw.SetPoint = sPt.SetPoint;
                    resultPtSw.ResetPoint = sPt.ResetPoint;
                    resultPtSw.Remark = sPt.Remark;
                    newResult.ResultPoints.Add(resultPtSw);
                }
            }
            else if (CalnProcedure is CalnProcedureScale)
            {
                // For scale points the freshly constructed point is replaced by the source point
                // itself, so the same point objects end up in both the last repeat and the new
                // as-left repeat.
                foreach (ResultPointScale sPt in repeatsList.LastCaln.ResultPoints)
                {
                    ResultPointScale newSPt = new ResultPointScale(this);
                    newSPt = sPt;
                    newResult.ResultPoints.Add(newSPt);
                }
            }
            // The phase is set to AsLeft after the copy, overriding the phase
            // CopyRepeatDataProbablySameInNewResult took from the source.
            newResult.CalnPhase = Constants.CalnPhases.AsLeft;
            newResult.TaskTime = 0;
            newResult.RepeatType = repeatsList.LastCaln.RepeatType;
            repeatsList.Add(newResult);
        }

        /// <summary>
        /// True only when at least one as-found repeat exists and no as-left repeat does; each
        /// check scans the list until it finds a match.
        /// </summary>
        public bool HasAsFoundButNotAsLeft()
        {
            if (HasAsFound() && !HasAsLeft())
                return true;
            else
                return false;
        }

        public bool HasAsFound()
        {
            foreach (CalnRepeatResult resultRepeat in repeatsList)
            {
                if (resultRepeat.CalnPhase == Constants.CalnPhases.AsFound)
                    return true;
            }
            return false;
        }

        public bool HasAsLeft()
        {
            foreach (CalnRepeatResult resultRepeat in repeatsList)
            {
                if (resultRepeat.CalnPhase == Constants.CalnPhases.AsLeft)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Counted on each read by scanning all repeats through CountResults.
        /// </summary>
        public int AsLeftResultCount
        {
            get
            {
                return CountResults(Constants.CalnPhases.AsLeft);
            }
        }

        /// <summary>
        /// Keeps as-left repeats behind as-found ones. A repeat may become as-left when it is the
        /// only as-found or as-left repeat, when it is the last repeat, or when the repeat right
        /// after it is already as-left. For [Found, Found, Left] the second repeat may change but
        /// the first may not.
        /// </summary>
        public bool CanRepeatBeChangedToAsLeft(CalnRepeatResult currentRepeat)
        {
            if (AsLeftResultCount + AsFoundResultCount == 1)
                return true;

            // IndexOf returns -1 for a repeat not in the list; that passes this test only when the
            // list is empty.
            if (repeatsList.IndexOf(currentRepeat) + 1 == repeatsList.Count)
                return true;

            CalnRepeatResult nextRepeat;
            nextRepeat = (repeatsList.IndexOf(currentRepeat) + 1 > repeatsList.Count ?
                            repeatsList[repeatsList.Count] :
                            repeatsList[repeatsList.IndexOf(currentRepeat) + 1]);
            if (nextRepeat.CalnPhase != Constants.CalnPhases.AsLeft)
                return false;

            return true;
        }
        /// <summary>
        /// Mirrors the as-left rule. A repeat may become as-found when it is the only as-found or
        /// as-left repeat, when it is first, or when the repeat just before it is not as-left. For
        /// [Found, Left, Left] the second repeat may change back but the third may not, since an
        /// as-found repeat would then follow an as-left one.
        /// </summary>
        public bool CanRepeatBeChangedToAsFound(CalnRepeatResult currentRepeat)
        {
            if (AsLeftResultCount + AsFoundResultCount == 1)
                return true;

            if (repeatsList.IndexOf(currentRepeat) == 0)
                return true;

            CalnRepeatResult prevRepeat;
            prevRepeat = (repeatsList.IndexOf(currentRepeat) - 1 < 0 ?
                            repeatsList[0] :
                            repeatsList[repeatsList.IndexOf(currentRepeat) - 1]);
            if (prevRepeat.CalnPhase == Constants.CalnPhases.AsLeft)
                return false;

            return true;
        } 

        public int AsFoundResultCount
        {
            get
            {
                return CountResults(Constants.CalnPhases.AsFound);
            }
        }

        /// <summary>
        /// True as soon as any repeat has ShowDateOnly set; an empty list gives false.
        /// </summary>
        public bool ShowDateOnly()
        {
            foreach (CalnRepeatResult resultRepeat in repeatsList)
            {
                if ( resultRepeat.ShowDateOnly ) return true;
            }
            return false;
        }
        #region IComparable implementation

        /// <summary>
        /// Orders events by Time, which comes from the newest repeat with a valid point; events
        /// without repeats have DateTime.MinValue and sort first. Any object that is not an
        /// EventResult, including null, makes this event compare as greater.
        /// </summary>
        public int CompareTo(object obj)
        {
            if (obj is EventResult)
            {
                EventResult t = (EventResult)obj;
                if (Time < t.Time) return (-1);
                else if (Time > t.Time) return (1);
                else return (0);
            }
            else
            {
                return (+1);
            }
        }

        #endregion

        /// <summary>
        /// Counts repeats whose CalnPhase equals the given phase; a phase no repeat uses gives 0.
        /// </summary>
        private int CountResults(Constants.CalnPhases type)
        {
            int count = 0;
            foreach (CalnRepeatResult resultRepeat in repeatsList)
            {
                if (resultRepeat.CalnPhase == type)
                    count++;
            }
            return count;
        }

        #endregion
        #region Other Methods
        /// <summary>
        /// 算出 asFundResult , asLeftResult, Average
        /// </summary>
        private CalnRepeatResultList CalculateAverageResults()
        {
            // Only functions that are neither scale nor check list get averages; scale and
            // check-list events return an empty list. Each phase adds its averaged repeat only
            // when that repeat has points, so the list holds zero, one or two repeats, with
            // as-found first.
            CalnRepeatResultList calnResultList = new CalnRepeatResultList(this);

            if (!InstruFunction.IsScale() && !InstruFunction.IsCheckList())
            {
                CalnRepeatResult averageAsFound = CalculateAverageRepeat(Constants.CalnPhases.AsFound);
                if (averageAsFound.ResultPoints.Count > 0)
                    calnResultList.Add(averageAsFound);

                CalnRepeatResult averageAsLeft = CalculateAverageRepeat(Constants.CalnPhases.AsLeft);
                if (averageAsLeft.ResultPoints.Count > 0)
                    calnResultList.Add(averageAsLeft);
            }

            return calnResultList;
        }

        /// <summary>
        /// Builds one synthetic repeat for the given phase from all repeats in that phase. Each
        /// condition quantity is averaged over repeats where it is present, legal and in the same
        /// unit as the first accepted one. It keeps the largest defined resolution seen.
        /// Uncertainty components are averaged over legal non-zero readings. Points are then
        /// averaged by the switch or transmitter routine. Quantities with no contributing repeat
        /// are left unset.
        /// </summary>
        private CalnRepeatResult CalculateAverageRepeat(Constants.CalnPhases useCalPhase)
        {
            CalnRepeatResult avgResult = new CalnRepeatResult(this);
            avgResult.CalnPhase = useCalPhase;

            int countInCaln = 0;
            double inCalnTemp = 0;
            // int.MinValue marks "no defined resolution seen"; if every contributing reading has
            // an undefined resolution, int.MinValue itself is passed to the Value constructor.
            int inCalnResolution = int.MinValue;
            // A unit with code 0 marks "no unit chosen yet". The first accepted reading's unit
            // replaces it, and later readings in any other unit are skipped rather than converted.
            MeasUnit inCalnUnit = new MeasUnit(0, 0, "", 1, 0, 0);

            int countOutCaln = 0;
            double outCalnTemp = 0;
            int outCalnResolution = int.MinValue;
            MeasUnit outCalnUnit = new MeasUnit(0, 0, "", 1, 0, 0);

            int countRJ = 0;
            // RJResolution holds the summed reference-junction readings despite its name;
            // rjResolution holds their resolution.
            double RJResolution = 0;
            int rjResolution = int.MinValue;
            MeasUnit rjUnit = new MeasUnit(0, 0, "", 1, 0, 0);

            int countInstruTemp = 0;
            double instruTemp = 0;
            int instruResolution = int.MinValue;
            MeasUnit instruUnit = new MeasUnit(0, 0, "", 1, 0, 0);

            int countEnviTemp = 0;
            double enviTemp = 0;
            int enviResolution = int.MinValue;
            MeasUnit enviUnit = new MeasUnit(0, 0, "", 1, 0, 0);

            int countEnviTemp2 = 0;
            double enviTemp2 = 0;
            int enviResolution2 = int.MinValue;
            MeasUnit enviUnit2 = new MeasUnit(0, 0, "", 1, 0, 0);

            int countEnviHumidity = 0;
            double enviHumidity = 0;
            int enviHumidityResolution = int.MinValue;

            int countEnviPressure = 0;
            double enviPressure = 0;
            int enviPressureResolution = int.MinValue;
            MeasUnit enviPressureUnit = new MeasUnit(0, 0, "", 1, 0, 0);

            // Example for EnviTemp with three repeats in the phase: 23.4 at resolution 1, 23.56 at
            // resolution 2, and a third reading in another unit. The first two are accepted and
            // the third is skipped, giving 46.96 / 2 = 23.48 stored at resolution 2 in the first
            // reading's unit.
            foreach (CalnRepeatResult repeat in Repeats)
            {
                if (repeat.CalnPhase == useCalPhase)
                {
                    if (repeat.InCalibratorTemp != null && !repeat.InCalibratorTemp.Value.IsIllegalValue &&
                        (inCalnUnit.UnitCode == 0 || (inCalnUnit.UnitCode != 0 && repeat.InCalibratorTemp.Unit.Equals(inCalnUnit))))
                    {
                        inCalnTemp = inCalnTemp + repeat.InCalibratorTemp.Value.Reading;
                        countInCaln++;
                        // The unit is copied into a new MeasUnit, and later readings are compared
                        // against it with Equals.
                        if (inCalnUnit.UnitCode == 0)
                        {
                            inCalnUnit = new MeasUnit(repeat.InCalibratorTemp.Unit);
                        }
                        if (repeat.InCalibratorTemp.Value.UndefinedResolution == false)
                        {
                            if (repeat.InCalibratorTemp.Value.Resolution > inCalnResolution)
                            {
                                inCalnResolution = repeat.InCalibratorTemp.Value.Resolution;
                            }
                        }
                    }

                    if (repeat.OutCalibratorTemp != null && !repeat.OutCalibratorTemp.Value.IsIllegalValue &&
                        (outCalnUnit.UnitCode == 0 || (outCalnUnit.UnitCode != 0 && repeat.OutCalibratorTemp.Unit.Equals(outCalnUnit))))
                    {
                        outCalnTemp = outCalnTemp + repeat.OutCalibratorTemp.Value.Reading;
                        countOutCaln++;
                        if (outCalnUnit.UnitCode == 0)
                        {
                            outCalnUnit = new MeasUnit(repeat.OutCalibratorTemp.Unit);
                        }
                        if (repeat.OutCalibratorTemp.Value.UndefinedResolution == false)
                        {
                            if (repeat.OutCalibratorTemp.Value.Resolution > outCalnResolution)
                            {
                                outCalnResolution = repeat.OutCalibratorTemp.Value.Resolution;
                            }
                        }
                    }

                    if (repeat.RJTemp != null && !repeat.RJTemp.Value.IsIllegalValue &&
                        (rjUnit.UnitCode == 0 || (rjUnit.UnitCode != 0 && repeat.RJTemp.Unit.Equals(rjUnit))))
                    {
                        RJResolution = RJResolution + repeat.RJTemp.Value.Reading;
                        countRJ++;
                        if (rjUnit.UnitCode == 0)
                        {
                            rjUnit = new MeasUnit(repeat.RJTemp.Unit);
                        }
                        if (repeat.RJTemp.Value.UndefinedResolution == false)
                        {
                            if (repeat.RJTemp.Value.Resolution > rjResolution)
                            {
                                rjResolution = repeat.RJTemp.Value.Resolution;
                            }
                        }
                    }

                    if (repeat.InstruTemp != null && !repeat.InstruTemp.Value.IsIllegalValue &&
                        (instruUnit.UnitCode == 0 || (instruUnit.UnitCode != 0 && repeat.InstruTemp.Unit.Equals(instruUnit))))
                    {
                        instruTemp = instruTemp + repeat.InstruTemp.Value.Reading;
                        countInstruTemp++;
                        if (instruUnit.UnitCode == 0)
                        {
                            instruUnit = new MeasUnit(repeat.InstruTemp.Unit);
                        }
                        if (repeat.InstruTemp.Value.UndefinedResolution == false)
                        {
                            if (repeat.InstruTemp.Value.Resolution > instruResolution)
                            {
                                instruResolution = repeat.InstruTemp.Value.Resolution;
                            }
                        }
                    }

                    if (repeat.EnviTemp != null && !repeat.EnviTemp.Value.IsIllegalValue &&
                        (enviUnit.UnitCode == 0 || (enviUnit.UnitCode != 0 && repeat.EnviTemp.Unit.Equals(enviUnit))))
                    {
                        enviTemp = enviTemp + repeat.EnviTemp.Value.Reading;
                        countEnviTemp++;
                        if (enviUnit.UnitCode == 0)
                        {
                            enviUnit = new MeasUnit(repeat.EnviTemp.Unit);
                        }
                        if (repeat.EnviTemp.Value.UndefinedResolution == false)
                        {
                            if (repeat.EnviTemp.Value.Resolution > enviResolution)
                            {
                                enviResolution = repeat.EnviTemp.Value.Resolution;
                            }
                        }
                    }

                    if (repeat.EnviTemp2 != null && !repeat.EnviTemp2.Value.IsIllegalValue &&
                        (enviUnit2.UnitCode == 0 || (enviUnit2.UnitCode != 0 && repeat.EnviTemp2.Unit.Equals(enviUnit2))))
                    {
                        enviTemp2 = enviTemp2 + repeat.EnviTemp2.Value.Reading;
                        countEnviTemp2++;
                        if (enviUnit2.UnitCode == 0)
                        {
                            enviUnit2 = new MeasUnit(repeat.EnviTemp2.Unit);
                        }
                        if (repeat.EnviTemp2.Value.UndefinedResolution == false)
                        {
                            if (repeat.EnviTemp2.Value.Resolution > enviResolution2)
                            {
                                enviResolution2 = repeat.EnviTemp2.Value.Resolution;
                            }
                        }
                    }

                    // Humidity has no unit tracking: every legal reading is summed, and the
                    // average is stored with Unit.Percent.
                    if (repeat.EnviHumidity != null && !repeat.EnviHumidity.Value.IsIllegalValue)
                    {
                        enviHumidity = enviHumidity + repeat.EnviHumidity.Value.Reading;
                        countEnviHumidity++;
                        if (repeat.EnviHumidity.Value.UndefinedResolution == false)
                        {
                            if (repeat.EnviHumidity.Value.Resolution > enviHumidityResolution)
                            {
                                enviHumidityResolution = repeat.EnviHumidity.Value.Resolution;
                            }
                        }
                    }

                    if (repeat.EnviPressure != null && !repeat.EnviPressure.Value.IsIllegalValue &&
                         (enviPressureUnit.UnitCode == 0 || (enviPressureUnit.UnitCode != 0 && repeat.EnviPressure.Unit.Equals(enviPressureUnit))))
                    {
                        enviPressure = enviPressure + repeat.EnviPressure.Value.Reading;
                        countEnviPressure++;
                        if (enviPressureUnit.UnitCode == 0)
                        {
                            enviPressureUnit = new MeasUnit(repeat.EnviPressure.Unit);
                        }
                        if (repeat.EnviPressure.Value.UndefinedResolution == false)
                        {
                            if (repeat.EnviPressure.Value.Resolution > enviPressureResolution)
                            {
                                enviPressureResolution = repeat.EnviPressure.Value.Resolution;
                            }
                        }
                    }
                }
            }

            // A quantity is set only when at least one reading was accepted, which also keeps the
            // division from using a zero count.
            if (countInCaln > 0)
            {
                avgResult.InCalibratorTemp = new QuantityValue(inCalnUnit, new Value(inCalnTemp / countInCaln, inCalnResolution,RoundAwayFromZero));
            }
            if (countOutCaln > 0)
            {
                avgResult.OutCalibratorTemp = new QuantityValue(outCalnUnit, new Value(outCalnTemp / countOutCaln, outCalnResolution, RoundAwayFromZero));
            }
            if (countRJ > 0)
            {
                avgResult.RJTemp = new QuantityValue(rjUnit, new Value(RJResolution / countRJ, rjResolution, RoundAwayFromZero));
            }
            if (countInstruTemp > 0)
            {
                avgResult.InstruTemp = new QuantityValue(instruUnit, new Value(instruTemp / countInstruTemp, instruResolution, RoundAwayFromZero));
            }
            if (countEnviTemp > 0)
            {
                avgResult.EnviTemp = new QuantityValue(enviUnit, new Value(enviTemp / countEnviTemp, enviResolution, RoundAwayFromZero));
            }
            if (countEnviTemp2 > 0)
            {
                avgResult.EnviTemp2 = new QuantityValue(enviUnit2, new Value(enviTemp2 / countEnviTemp2, enviResolution2, RoundAwayFromZero));
            }
            if (countEnviHumidity > 0)
            {
                avgResult.EnviHumidity = new QuantityValue(Unit.Percent, new Value(enviHumidity / countEnviHumidity, enviHumidityResolution, RoundAwayFromZero));
            }
            if (countEnviPressure > 0)
            {
                avgResult.EnviPressure = new QuantityValue(enviPressureUnit, new Value(enviPressure / countEnviPressure, enviPressureResolution, RoundAwayFromZero));
            }


            // A second pass over the same phase handles the four input and four output uncertainty
            // components. Readings of exactly 0 are excluded along with illegal ones, so for
            // component values 0.2, 0 and 0.4 the average is 0.6 / 2 = 0.3, not 0.2.
            int countInUnertainty1 = 0;
            double inUnertainty1 = 0;
            int countInUnertainty2 = 0;
            double inUnertainty2 = 0;
            int countInUnertainty3 = 0;
            double inUnertainty3 = 0;
            int countInUnertainty4 = 0;
            double inUnertainty4 = 0;

            int countOutUnertainty1 = 0;
            double outUnertainty1 = 0;
            int countOutUnertainty2 = 0;
            double outUnertainty2 = 0;
            int countOutUnertainty3 = 0;
            double outUnertainty3 = 0;
            int countOutUnertainty4 = 0;
            double outUnertainty4 = 0;
            foreach (CalnRepeatResult repeat in Repeats)
            {
                if (repeat.CalnPhase == useCalPhase)
                {
                    if (repeat.InputUncertainty != null)
                    {
                        if(!repeat.InputUncertainty.Uncertainty1.IsIllegalValue  && repeat.InputUncertainty.Uncertainty1.Reading!=0)
                        {
                            inUnertainty1 = inUnertainty1 + repeat.InputUncertainty.Uncertainty1.Reading;
                            countInUnertainty1++;
                        }
                        if(!repeat.InputUncertainty.Uncertainty2.IsIllegalValue && repeat.InputUncertainty.Uncertainty2.Reading != 0)
                        {
                            inUnertainty2 = inUnertainty2 + repeat.InputUncertainty.Uncertainty2.Reading;
                            countInUnertainty2++;
                        }
                        if(!repeat.InputUncertainty.Uncertainty3.IsIllegalValue && repeat.InputUncertainty.Uncertainty3.Reading != 0)
                        {
                            inUnertainty3 = inUnertainty3 + repeat.InputUncertainty.Uncertainty3.Reading;
                            countInUnertainty3++;
                        }
                        if (!repeat.InputUncertainty.Uncertainty4.IsIllegalValue && repeat.InputUncertainty.Uncertainty4.Reading != 0)
                        {
                            inUnertainty4 = inUnertainty4 + repeat.InputUncertainty.Uncertainty4.Reading;
                            countInUnertainty4++;
                        }
                    }
                 
                    if (repeat.OutputUncertainty != null)
                    {
                        if(!repeat.OutputUncertainty.Uncertainty1.IsIllegalValue && repeat.OutputUncertainty.Uncertainty1.Reading != 0)
                        {
                            outUnertainty1 = outUnertainty1 + repeat.OutputUncertainty.Uncertainty1.Reading;
                            countOutUnertainty1++;
                        }
                        if(!repeat.OutputUncertainty.Uncertainty2.IsIllegalValue && repeat.OutputUncertainty.Uncertainty2.Reading != 0)
                        {
                            outUnertainty2 = outUnertainty2 + repeat.OutputUncertainty.Uncertainty2.Reading;
                            countOutUnertainty2++;
                        }
                        if(!repeat.OutputUncertainty.Uncertainty3.IsIllegalValue && repeat.OutputUncertainty.Uncertainty3.Reading != 0)
                        {
                            outUnertainty3 = outUnertainty3 + repeat.OutputUncertainty.Uncertainty3.Reading;
                            countOutUnertainty3++;
                        }
                        if (!repeat.OutputUncertainty.Uncertainty4.IsIllegalValue && repeat.OutputUncertainty.Uncertainty4.Reading != 0)
                        {
                            outUnertainty4 = outUnertainty4 + repeat.OutputUncertainty.Uncertainty4.Reading;
                            countOutUnertainty4++;
                        }
                    }
                }
            }
            if (countInUnertainty1 > 0)
            {
                // Averaged uncertainties are built without a resolution argument, unlike the
                // condition quantities. They are assigned onto the InputUncertainty and
                // OutputUncertainty objects the new repeat already holds.
                avgResult.InputUncertainty.Uncertainty1=new Value(inUnertainty1 / countInUnertainty1, RoundAwayFromZero);
            }
            if (countInUnertainty2 > 0)
            {
                avgResult.InputUncertainty.Uncertainty2 = new Value(inUnertainty2 / countInUnertainty2, RoundAwayFromZero);
            }
            if (countInUnertainty3 > 0)
            {
                avgResult.InputUncertainty.Uncertainty3 = new Value(inUnertainty3 / countInUnertainty3, RoundAwayFromZero);
            }
            if (countInUnertainty4 > 0)
            {
                avgResult.InputUncertainty.Uncertainty4 = new Value(inUnertainty4 / countInUnertainty4, RoundAwayFromZero);
            }


            if (countOutUnertainty1 > 0)
            {
                avgResult.OutputUncertainty.Uncertainty1 = new Value(outUnertainty1 / countOutUnertainty1, RoundAwayFromZero);
            }
            if (countOutUnertainty2 > 0)
            {
                avgResult.OutputUncertainty.Uncertainty2 = new Value(outUnertainty2 / countOutUnertainty2, RoundAwayFromZero);
            }
            if (countOutUnertainty3 > 0)
            {
                avgResult.OutputUncertainty.Uncertainty3 = new Value(outUnertainty3 / countOutUnertainty3, RoundAwayFromZero);
            }
            if (countOutUnertainty4 > 0)
            {
                avgResult.OutputUncertainty.Uncertainty4 = new Value(outUnertainty4 / countOutUnertainty4, RoundAwayFromZero);
            }


            // Switch functions average set and reset points; every other function reaching here
            // uses transmitter direction averaging, since scale and check lists were filtered out
            // earlier.
            if (InstruFunction.IsSwitch())
            {
                avgResult.ResultPoints = CalculateAverageSwitchResult(useCalPhase);
            }
            else
            {
                avgResult.ResultPoints = CalculateAverageResultPoints(useCalPhase);
            }


            return avgResult;
        }
        
        /// <summary>
        /// Gathers every switch point from repeats in the given phase into one list and, when it is
        /// not empty, produces a single average point. Its set and reset values come from the
        /// list's averages with one more decimal than the finest recorded resolution, capped at 5.
        /// Calibrator and module IDs carry over only when the points agree on module IDs. The
        /// standard deviations are copied from the list's own statistics. With no matching points
        /// the returned list is empty.
        /// </summary>
        private ResultPointsListSwitch CalculateAverageSwitchResult(Constants.CalnPhases  useCalPhase)
        {// 平均的的值是經過水準校正後的值

            ResultPointsListSwitch averageSwitchPtsList = new ResultPointsListSwitch(this);
            //重複性 
            ResultPointsListSwitch pointsList = new ResultPointsListSwitch(this);
            if ( Repeats.Count > 0 )
            {
                //! 平均設值點 = 所有值點加總/重複性測試次數
                //! 平均復歸點 = 所有復歸點加總/重複性測試次數
                //! 平均絕對設值偏差
                //! 平均絕對復歸偏差
                //! 平均絕對設值偏差標準偏差= 所有設值點標準偏差加總/重複測試設值點標準偏差個數
                //! 平均絕對復歸偏差久標準偏差= 所有復歸點標準偏差加總/重複測試設值點標準偏差個數
                //! 平均設值點誤差DevA
                //! 平均復歸點誤差DevR
                //! 平均死頻標準偏差久標準偏差= 所有死頻點標準偏差加總/重複測試設值點標準偏差個數
                //! 平均設值點誤差標準偏差srA=平均絕對設值點偏差進行Z函數轉換
                //! 平均復歸點誤差標準偏差srR=平均絕對復歸點偏差進行Z函數轉換
                //! 平均死頻標準偏差sDBR=平均死頻標準偏差進行Z函數轉換
                //Result Point
                foreach (CalnRepeatResult calnResult in Repeats)
                {
                    // The cast requires each repeat of this phase to hold a switch point list; the
                    // same point objects are gathered into a separate list for the statistics.
                    if ( calnResult.CalnPhase == useCalPhase )
                    {
                        foreach (ResultPointSwitch switchPoint in (ResultPointsListSwitch)calnResult.ResultPoints )
                        {
                            pointsList.Add(switchPoint);												
                        }
                    }
                }
                
                if (pointsList.Count>0)   
                {
                    //Setpoint resolution
                    int setPointsResolution = -1;
                    // -1 marks "not seen yet"; each ends as the largest resolution among points
                    // where that value exists. With set-point resolutions 2 and 3, the average is
                    // stored at min(5, 3 + 1) = 4. If no point has a reset value, -1 leads to
                    // min(5, 0) = 0.
                    int resetPointsResolution = -1;       
                    foreach (ResultPointSwitch switchPoint in pointsList)
                    {
                        foreach (ResultPointSwitch repPoint in pointsList)
                        {
                            if (repPoint.SetPoint.Exists)
                            {
                                if (setPointsResolution == -1)
                                {
                                    setPointsResolution = repPoint.SetPoint.Value.Resolution;
                                }
                                else
                                {
                                    setPointsResolution = Math.Max(setPointsResolution, repPoint.SetPoint.Value.Resolution);
                                }
                            }


                            if (repPoint.ResetPoint.Exists)
                            {
                                if (resetPointsResolution == -1)
                                {
                                    resetPointsResolution = repPoint.ResetPoint.Value.Resolution;
                                }
                                else
                                {
                                    resetPointsResolution = Math.Max(resetPointsResolution, repPoint.ResetPoint.Value.Resolution);
                                }
                            }
                        }
                    }



                    ResultPointSwitch averageSwitchPoint = new ResultPointSwitch();
                    // AvgSetPoint and AvgResetPoint come from the gathered list; their raw
                    // readings are re-rounded here at the widened resolution.
                    averageSwitchPoint.SetPoint.Value = new Value(pointsList.AvgSetPoint.RawReading, Math.Min(5, (setPointsResolution + 1)), RoundAwayFromZero);
                    averageSwitchPoint.ResetPoint.Value = new Value(pointsList.AvgResetPoint.RawReading,Math.Min(5, (resetPointsResolution + 1)), RoundAwayFromZero);
							
                    //SetPoint.CalibratorID
                    //resultPointsList 內的值點應該都相同
                    System.Collections.ArrayList setPointCalibratorIDSArray = new System.Collections.ArrayList();
                    System.Collections.ArrayList setPointCalibratorModuleIDSArray = new System.Collections.ArrayList();
                    System.Collections.ArrayList resetPointCalibratorIDSArray = new System.Collections.ArrayList();
                    System.Collections.ArrayList resetPointCalibratorModuleIDSArray = new System.Collections.ArrayList();
                    // Only non-empty calibrator and module ID lists are collected, so points
                    // without IDs take no part in the agreement check below.
                    foreach (ResultPointSwitch switchPoint in pointsList)
                    {
                        if ( switchPoint.SetPoint.CalibratorID != null && switchPoint.SetPoint.CalibratorID.Count > 0 )
                            setPointCalibratorIDSArray.Add(switchPoint.SetPoint.CalibratorID);
                        if ( switchPoint.SetPoint.ModuleID != null && switchPoint.SetPoint.ModuleID.Count > 0 )
                            setPointCalibratorModuleIDSArray.Add(switchPoint.SetPoint.ModuleID);
                        if ( switchPoint.ResetPoint.CalibratorID != null && switchPoint.ResetPoint.CalibratorID.Count > 0 )
                            resetPointCalibratorIDSArray.Add(switchPoint.ResetPoint.CalibratorID);
                        if ( switchPoint.ResetPoint.ModuleID != null && switchPoint.ResetPoint.ModuleID.Count > 0 )
                            resetPointCalibratorModuleIDSArray.Add(switchPoint.ResetPoint.ModuleID);

                    }
                    // Each module ID list is compared with the previous one. A length difference,
                    // or a non-null entry unequal to the entry at the index IndexOf gives for it,
                    // marks disagreement. For [[A,B],[A,B]] the IDs are kept; for [[A,B],[A]] or
                    // [[A,B],[A,C]] both ID lists of the average point are set to null.
                    bool setPointHaveModuleIDDifferject = false;
                    List<ModuleID> standardsetPointCalibratorModuleIDS = null;
                    foreach (List<ModuleID> calibratorModuleIDS in setPointCalibratorModuleIDSArray)
                    {
                        if (standardsetPointCalibratorModuleIDS != null)
                        {
                            if (calibratorModuleIDS.Count == standardsetPointCalibratorModuleIDS.Count)
                            {
                                foreach (ModuleID standardModuleID in standardsetPointCalibratorModuleIDS)
                                {
                                    if (standardModuleID != null && standardModuleID.Equals(calibratorModuleIDS[standardsetPointCalibratorModuleIDS.IndexOf(standardModuleID)]) == false)
                                    {
                                        setPointHaveModuleIDDifferject = true;
                                        break;
                                    }
                                }
                               
                            }
                            else
                            {
                                setPointHaveModuleIDDifferject = true;
                                break;
                            }
                        }
                        standardsetPointCalibratorModuleIDS = calibratorModuleIDS;
                    }
                    // On agreement the IDs are copied from the first point that had any;
                    // calibrator IDs themselves are not compared between points, only module IDs.
                    if (setPointHaveModuleIDDifferject == false)
                    {
                        if (setPointCalibratorIDSArray != null && setPointCalibratorIDSArray.Count > 0)
                        {
                            foreach (CalibratorID calibratorID in (System.Collections.Generic.List<CalibratorID>)setPointCalibratorIDSArray[0])
                                averageSwitchPoint.SetPoint.CalibratorID.Add(calibratorID);
                        }
                        if (setPointCalibratorModuleIDSArray != null && setPointCalibratorModuleIDSArray.Count > 0)
                        {
                            foreach (ModuleID moduleID in (System.Collections.Generic.List<ModuleID>)setPointCalibratorModuleIDSArray[0])
                                averageSwitchPoint.SetPoint.ModuleID.Add(moduleID);
                        }
                    }
                    else
                    {
                        averageSwitchPoint.SetPoint.CalibratorID = null;
                        averageSwitchPoint.SetPoint.ModuleID = null;
                    }
                    //ResetPoint.CalibratorID
                    //resultPointsList 內的值點應該都相同
                    bool resetPointHaveModuleIDDifferject = false;
                    // The same agreement check runs for reset points, reusing the reference-list
                    // variable after setting it back to null.
                    standardsetPointCalibratorModuleIDS = null;
                    foreach (List<ModuleID> calibratorModuleIDS in resetPointCalibratorModuleIDSArray)
                    {
                        if (standardsetPointCalibratorModuleIDS != null)
                        {
                           if (calibratorModuleIDS.Count == standardsetPointCalibratorModuleIDS.Count)
                            {
                                foreach (ModuleID standardModuleID in standardsetPointCalibratorModuleIDS)
                                {
                                    if (standardModuleID != null && standardModuleID.Equals(calibratorModuleIDS[standardsetPointCalibratorModuleIDS.IndexOf(standardModuleID)]) == false)
                                    {
                                        resetPointHaveModuleIDDifferject = true;
                                        break;
                                    }
                                }          
                            }
                            else
                            {
                                resetPointHaveModuleIDDifferject = true;
                                break;
                            }
                        }
                        standardsetPointCalibratorModuleIDS = calibratorModuleIDS;
                    }

                    if (resetPointHaveModuleIDDifferject == false)
                    {
                        if (resetPointCalibratorIDSArray != null && resetPointCalibratorIDSArray.Count > 0)
                        {
                            foreach (CalibratorID calibratorID in (System.Collections.Generic.List<CalibratorID>)resetPointCalibratorIDSArray[0])
                                averageSwitchPoint.ResetPoint.CalibratorID.Add(calibratorID);
                        }
                        if (resetPointCalibratorModuleIDSArray != null && resetPointCalibratorModuleIDSArray.Count > 0)
                        {
                            foreach (ModuleID moduleID in (System.Collections.Generic.List<ModuleID>)resetPointCalibratorModuleIDSArray[0])
                                averageSwitchPoint.ResetPoint.ModuleID.Add(moduleID);
                        }
                    }
                    else
                    {
                        averageSwitchPoint.ResetPoint.CalibratorID = null;
                        averageSwitchPoint.ResetPoint.ModuleID = null;
                    }
							
                    // These deviations are taken from the gathered list's own statistics rather
                    // than computed here.
                    averageSwitchPoint.AbsoluteSetStandardDeviation = pointsList.AbsoluteStdSetDeviation;
                    averageSwitchPoint.SetStandardDeviation = pointsList.SetPointErrorStdDeviation;
                    averageSwitchPoint.AbsoluteResetStandardDeviation = pointsList.AbsoluteStdResetDeviation;
                    averageSwitchPoint.ResetStandardDeviation = pointsList.ResetPointErrorStdDeviation;
                    averageSwitchPoint.DeadBandStandardDeviation = pointsList.StdDevDeadband;
                    averageSwitchPoint.AbsoluteSetStandardDeviationOfAverage = pointsList.AbsoluteStdSetDeviationOfAverage;
                    averageSwitchPoint.AbsoluteResetStandardDeviationOfAverage = pointsList.AbsoluteStdResetDeviationOfAverage;
                    averageSwitchPoint.DeadBandStandardDeviationOfAverage = pointsList.StdDevDeadbandOfAverage;
                    averageSwitchPtsList.Add(averageSwitchPoint);
                }
            }
            return averageSwitchPtsList;
        }

        /// <summary>
        /// Collects the UpSegments and DownSegments of every repeat in the phase, then averages
        /// them through CalibrationPointAverage. The direction in which the first repeat runs is
        /// passed first. With no repeats at all an empty list is returned.
        /// </summary>
        private ResultPointsListXmtr CalculateAverageResultPoints(Constants.CalnPhases  useCalPhase)
        {// 平均的的值是經過水準校正後的值
            System.Collections.ArrayList firstDirectionSegments = new System.Collections.ArrayList();  //增加或減少
            System.Collections.ArrayList secondDirectionSegments = new System.Collections.ArrayList(); //減少或增加
            // maxSpan_index walks through the collected up segments. After each repeat, if the
            // segment at that index has more than one point, the event is treated as not a single
            // one-way run and the index advances by one.
            int maxSpan_index = 0;
            if (Repeats.Count > 0)       
            {
                bool isOneRepeat = true;
                foreach (CalnRepeatResult szResult in Repeats)
                {
                    if (szResult.CalnPhase == useCalPhase)
                    {
                        // The cast requires each repeat in the phase to hold a transmitter point
                        // list.
                        firstDirectionSegments.AddRange(((ResultPointsListXmtr)szResult.ResultPoints).UpSegments());
                        if (firstDirectionSegments.Count > maxSpan_index && ((ResultPointsListXmtr)firstDirectionSegments[maxSpan_index]).Count > 1)
                        {
                            isOneRepeat = false;
                            maxSpan_index += 1;
                        }
                        secondDirectionSegments.AddRange(((ResultPointsListXmtr)szResult.ResultPoints).DownSegments());
                    }
                }

                // When no checked up segment had more than one point but down segments exist, the
                // up segments are moved behind the down segments and the first list is emptied, so
                // all points are averaged as one direction.
                if (isOneRepeat && secondDirectionSegments.Count > 0)
                {
                    secondDirectionSegments.AddRange(firstDirectionSegments);
                    firstDirectionSegments.Clear();
                }

                // Direction order follows the first repeat of the whole event, not of this phase;
                // with an increasing first repeat the up segments are averaged first.
                if (((ResultPointsListXmtr)Repeats.FirstCaln.ResultPoints).IsIncreasing())
                    return  CalibrationPointAverage(firstDirectionSegments, secondDirectionSegments);
                else
                    return CalibrationPointAverage(secondDirectionSegments, firstDirectionSegments );
            }
            return new ResultPointsListXmtr(this); 
        }

        /// <summary>
        /// Averages transmitter points by direction in four passes that share averagePtsList and
        /// avgPointIndex. Passes one and two build one averaged point per point of each direction's
        /// reference segment, averaging inputs. Pass two drops its first point when that point
        /// repeats the last averaged input of pass one, which marks a shared turning point. Passes
        /// three and four then fill in averaged outputs and deviations in the same order, so they
        /// must stay aligned with the points the first two passes created.
        /// </summary>
        private ResultPointsListXmtr CalibrationPointAverage(System.Collections.ArrayList FirstDirectionSegments,System.Collections.ArrayList SecondDirectionSegments)
        {
            ResultPointsListXmtr averagePtsList = new ResultPointsListXmtr(this);
            int maxSegment_index = 0;
            int secondMaxSegment_index;
            bool isTurningPointShared;

            if (FirstDirectionSegments.Count > 0)
            {
                // Each segment is compared only with the one just before it, so the index ends at
                // the last segment that is longer than its predecessor. For lengths [5, 3, 4] it
                // ends at 2, for [3, 5, 5] at 1, and when no segment qualifies it stays 0.
                for (int i=1;i<FirstDirectionSegments.Count;i++)
                {
                    if (((ResultPointsListXmtr)FirstDirectionSegments[ i]).Count > ((ResultPointsListXmtr)FirstDirectionSegments[ i - 1]).Count)
                        maxSegment_index = i;
                }

                // One averaged point is produced per point of the reference segment, in its order,
                // so that segment fixes how many points this direction contributes.
                foreach (ResultPointXmtr point in (ResultPointsListXmtr)FirstDirectionSegments[ maxSegment_index])
                {
                    ArrayList pointSubsets = new ArrayList();
                    pointSubsets.Clear();
                    double avgInput=point.InputVar.Value.RawReading;
                    int inputResolution = point.InputVar.Value.Resolution;
                    int outputResolution = point.OutputVar.Value.Resolution;
                    pointSubsets.Add(point);
                    int avgCount=1;
                    // Each point of the other segments is matched to the reference point with the
                    // closest raw input, and joins this average only when that nearest point is
                    // the current one. With reference inputs 0, 25 and 50, a reading at 26 joins
                    // 25. On a tie the earlier reference point keeps the match, because only a
                    // strictly smaller distance replaces it.
                    for (int  j = 0; j < FirstDirectionSegments.Count; j++)
                    {
                        ResultPointXmtr t_result = new ResultPointXmtr();
                        if (j != maxSegment_index)
                        {
                            foreach (ResultPointXmtr point1 in (ResultPointsListXmtr)FirstDirectionSegments[j])
                            {
                                bool isFirst = true;
                                double spanDifference = 0;
                                foreach (ResultPointXmtr subPoint in (ResultPointsListXmtr)FirstDirectionSegments[maxSegment_index])
                                {
                                    if (isFirst)
                                    {
                                        spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                        t_result = subPoint;
                                        isFirst = false;
                                    }
                                    else
                                    {
                                        if (Math.Abs(point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading) < Math.Abs(spanDifference))
                                        {
                                            spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                            t_result = subPoint;
                                        }
                                    }
                                }
                                // Membership is decided by Equals; a point nearest to another
                                // reference point is left for that point's average.
                                if (t_result.Equals(point))
                                {
                                    avgInput = avgInput + point1.InputVar.Value.RawReading;
                                    inputResolution = Math.Max(inputResolution, point1.InputVar.Value.Resolution);
                                    outputResolution = Math.Max(outputResolution, point1.OutputVar.Value.Resolution);
                                    avgCount = avgCount + 1;
                                    pointSubsets.Add(point1);
                                }
                            }
                        }
                    }
                    ResultPointXmtr averagePoint = new ResultPointXmtr();
                    // Example: inputs 50.02 and 49.98 at resolution 2, plus 50.0 at resolution 1,
                    // average to 150.0 / 3 = 50.0. The result is stored at min(5, 2 + 1) = 3
                    // decimals, one beyond the finest contributing input and never more than 5.
                    averagePoint.InputVar.Value = new Value(avgInput / avgCount, Math.Min(5, (inputResolution + 1)), RoundAwayFromZero);
                    averagePoint.InputVar.RoundAwayFromZero = RoundAwayFromZero;
                    // Input calibrator and module IDs follow the same agreement rule as for switch
                    // points: they survive only when all non-empty module ID lists match.
                    ArrayList resultPointsCalibratorIDSArray = new System.Collections.ArrayList();
                    ArrayList resultPointsCalibratorModuleIDSArray = new System.Collections.ArrayList();
                    foreach (ResultPointXmtr resultPoint in pointSubsets)
                    {
                        if ( resultPoint.InputVar.CalibratorID != null && resultPoint.InputVar.CalibratorID.Count > 0 )
                            resultPointsCalibratorIDSArray.Add(resultPoint.InputVar.CalibratorID);
                        if ( resultPoint.InputVar.ModuleID != null && resultPoint.InputVar.ModuleID.Count > 0 )
                            resultPointsCalibratorModuleIDSArray.Add(resultPoint.InputVar.ModuleID);
                    }
                    //resultPointsList 內的值點應該都相同
                    bool haveModuleIDDifferject = false;
                    List<ModuleID> standardvarCalibratorModuleIDS=null;
                    foreach (List<ModuleID> calibratorModuleIDS in resultPointsCalibratorModuleIDSArray)
                    {
                        if (standardvarCalibratorModuleIDS != null)
                        {
                            if (calibratorModuleIDS.Count == standardvarCalibratorModuleIDS.Count)
                            {
                                 foreach (ModuleID standardModuleID in standardvarCalibratorModuleIDS)
                                {
                                    if (standardModuleID != null && standardModuleID.Equals(calibratorModuleIDS[standardvarCalibratorModuleIDS.IndexOf(standardModuleID)]) == false)
                                    {
                                        haveModuleIDDifferject = true;
                                        break;
                                    }
                                }                           
                            }
                            else
                            {
                                haveModuleIDDifferject = true;
                                break;
                            }
                        }
                        standardvarCalibratorModuleIDS = calibratorModuleIDS;
                    }

                    if (haveModuleIDDifferject == false)
                    {
                        if (resultPointsCalibratorIDSArray != null && resultPointsCalibratorIDSArray.Count > 0)
                        {
                            foreach (CalibratorID calibratorID in (System.Collections.Generic.List<CalibratorID>)resultPointsCalibratorIDSArray[0])
                                averagePoint.InputVar.CalibratorID.Add(calibratorID);
                        }
                        if (resultPointsCalibratorModuleIDSArray != null && resultPointsCalibratorModuleIDSArray.Count > 0)
                        {
                            foreach (ModuleID moduleID in (System.Collections.Generic.List<ModuleID>)resultPointsCalibratorModuleIDSArray[0])
                                averagePoint.InputVar.ModuleID.Add(moduleID);
                        }
                    }
                    else
                    {
                        averagePoint.InputVar.CalibratorID = null;
                        averagePoint.InputVar.ModuleID = null;
                    }

                    double temp_output;
                    // The provisional output is the relationship function of the averaged input,
                    // or the new point's own output reading when there is no relationship. Pass
                    // three replaces it, but first uses it as the expected value that every
                    // reading is shifted toward.
                    if (InstruFunction.Relationship != null)
                        temp_output = ((XmtrFunction)InstruFunction.Relationship).F(averagePoint.InputVar.Value.Reading);
                    else
                        temp_output = averagePoint.OutputVar.Value.RawReading;
                    averagePoint.OutputVar.Value = new Value(temp_output, Math.Min(5, (outputResolution + 1)), RoundAwayFromZero);
                    averagePoint.OutputVar.RoundAwayFromZero = RoundAwayFromZero;
                    averagePtsList.Add(averagePoint);
                }
            }

            // The turning point is assumed shared until the first second-direction point proves
            // otherwise; pass four reads this flag.
            isTurningPointShared = true;
            secondMaxSegment_index = 0;
            if (SecondDirectionSegments.Count > 0)
            {
                for (int i = 1; i < SecondDirectionSegments.Count; i++)
                {
                    if (((ResultPointsListXmtr)SecondDirectionSegments[i]).Count > ((ResultPointsListXmtr)SecondDirectionSegments[i-1]).Count)
                        secondMaxSegment_index = i;
                }

                bool isFirstPoint = true;
                // Pass two mirrors pass one for the second direction, with the same nearest-input
                // matching inside that direction's segments.
                foreach (ResultPointXmtr point in (ResultPointsListXmtr)SecondDirectionSegments[secondMaxSegment_index])
                {
                    ArrayList pointSubsets = new ArrayList();
                    pointSubsets.Clear();
                    double avgInput = point.InputVar.Value.RawReading;
                    int inputResolution = point.InputVar.Value.Resolution;
                    int outputResolution = point.OutputVar.Value.Resolution;
                    pointSubsets.Add(point);
                    int avgCount = 1;
                    for (int j = 0; j < SecondDirectionSegments.Count; j++)
                    {
                        ResultPointXmtr t_result = new ResultPointXmtr();
                        if (j != secondMaxSegment_index)
                        {
                            foreach (ResultPointXmtr point1 in (ResultPointsListXmtr)SecondDirectionSegments[j])
                            {
                                bool isFirst = true;
                                double spanDifference = 0;
                                foreach (ResultPointXmtr subPoint in (ResultPointsListXmtr)SecondDirectionSegments[secondMaxSegment_index])
                                {
                                    if (isFirst)
                                    {
                                        spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                        t_result = subPoint;
                                        isFirst = false;
                                    }
                                    else
                                    {
                                        if (Math.Abs(point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading) < Math.Abs(spanDifference))
                                        {
                                            spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                            t_result = subPoint;
                                        }
                                    }
                                }
                                if (t_result.Equals(point))
                                {
                                    avgInput = avgInput + point1.InputVar.Value.RawReading;
                                    inputResolution = Math.Max(inputResolution, point1.InputVar.Value.Resolution);
                                    outputResolution = Math.Max(outputResolution, point1.OutputVar.Value.Resolution);
                                    avgCount = avgCount + 1;
                                    pointSubsets.Add(point1);
                                }
                            }
                        }
                    }
                    ResultPointXmtr averagePoint = new ResultPointXmtr();
                    // Same widening as pass one: one decimal more than the finest contributing
                    // input, at most 5.
                    averagePoint.InputVar.Value = new Value(avgInput / avgCount, Math.Min(5, (inputResolution + 1)), RoundAwayFromZero);
                    averagePoint.InputVar.RoundAwayFromZero = RoundAwayFromZero;
                    ArrayList resultPointsCalibratorIDSArray = new System.Collections.ArrayList();
                    ArrayList resultPointsCalibratorModuleIDSArray = new System.Collections.ArrayList();

                    foreach (ResultPointXmtr resultPoint in pointSubsets)
                    {
                        if ( resultPoint.InputVar.CalibratorID != null && resultPoint.InputVar.CalibratorID.Count > 0 )
                            resultPointsCalibratorIDSArray.Add(resultPoint.InputVar.CalibratorID);
                        if ( resultPoint.InputVar.ModuleID != null  && resultPoint.InputVar.ModuleID.Count > 0 )
                            resultPointsCalibratorModuleIDSArray.Add(resultPoint.InputVar.ModuleID);
                    }
                    //resultPointsList 內的值點應該都相同
                    bool haveModuleIDDifferject = false;
                    List<ModuleID> standardvarCalibratorModuleIDS=null;
                    foreach (List<ModuleID> calibratorModuleIDS in resultPointsCalibratorModuleIDSArray)
                    {
                        if (standardvarCalibratorModuleIDS != null)
                        {
                            if (calibratorModuleIDS.Count == standardvarCalibratorModuleIDS.Count)
                            {
                                foreach (ModuleID standardModuleID in standardvarCalibratorModuleIDS)
                                {
                                    if (standardModuleID != null && standardModuleID.Equals(calibratorModuleIDS[standardvarCalibratorModuleIDS.IndexOf(standardModuleID)]) == false)
                                    {
                                        haveModuleIDDifferject = true;
                                        break;
                                    }
                                }
                            }
                            else
                            {
                                haveModuleIDDifferject = true;
                                break;
                            }
                        }
                        standardvarCalibratorModuleIDS = calibratorModuleIDS;
                    }

                    if (haveModuleIDDifferject == false)
                    {
                        if (resultPointsCalibratorIDSArray != null && resultPointsCalibratorIDSArray.Count > 0)
                        {
                            foreach (CalibratorID calibratorID in (System.Collections.Generic.List<CalibratorID>)resultPointsCalibratorIDSArray[0])
                                averagePoint.InputVar.CalibratorID.Add(calibratorID);
                        }
                        if (resultPointsCalibratorModuleIDSArray != null && resultPointsCalibratorModuleIDSArray.Count > 0)
                        {
                            foreach (ModuleID moduleID in (System.Collections.Generic.List<ModuleID>)resultPointsCalibratorModuleIDSArray[0])
                                averagePoint.InputVar.ModuleID.Add(moduleID);
                        }
                    }
                    else
                    {
                        averagePoint.InputVar.CalibratorID = null;
                        averagePoint.InputVar.ModuleID = null;
                    }

                    double temp_output;
                    if (InstruFunction.Relationship != null)
                        temp_output = ((XmtrFunction)InstruFunction.Relationship).F(averagePoint.InputVar.Value.RawReading);
                    else
                        temp_output = averagePoint.OutputVar.Value.RawReading;
                    averagePoint.OutputVar.Value = new Value(temp_output, Math.Min(5, (outputResolution + 1)), RoundAwayFromZero);
                    averagePoint.OutputVar.RoundAwayFromZero = RoundAwayFromZero;

                    // The first averaged point of this direction is dropped when its input
                    // compares equal with == to the last point already averaged, as at a turning
                    // point both directions share. Inputs 0, 50, 100 up and 100, 50, 0 down then
                    // give 0, 50, 100, 50, 0. Every later point is added.
                    if (isFirstPoint == false || averagePtsList.Count <= 0 || !(averagePoint.InputVar.Value == averagePtsList[averagePtsList.Count-1].InputVar.Value))
                    {
                        // Recorded so pass four skips the same first point and keeps avgPointIndex
                        // aligned with the points actually added.
                        if (isFirstPoint == true) isTurningPointShared = false;
                        averagePtsList.Add(averagePoint);
                    }
                    isFirstPoint = false;
                }
            }


            int  avgPointIndex;
            avgPointIndex = 0;
            // Pass three: for each reference point of the first direction, each matched reading's
            // output is shifted to the averaged input before averaging. Unlike pass one, this loop
            // also covers the reference segment itself, whose points match themselves, so avgCount
            // counts every contributing reading.
            if (FirstDirectionSegments.Count > 0)
            {
                foreach (ResultPointXmtr point in (ResultPointsListXmtr)FirstDirectionSegments[maxSegment_index])
                {
                    ArrayList pointSubsets = new ArrayList();
                    pointSubsets.Clear();
                    ArrayList pointOutputDeviation = new ArrayList();
                    pointSubsets.Add(point);
                    double avgOutput = 0;
                    int avgCount = 0;
                    int outputResolution = -1;
                    int minOutputResolution = -1;
                    for (int j = 0; j < FirstDirectionSegments.Count; j++)
                    {
                        ResultPointXmtr t_result = new ResultPointXmtr();
                        foreach (ResultPointXmtr point1 in (ResultPointsListXmtr)FirstDirectionSegments[j])
                        {
                            bool isFirst = true;
                            double spanDifference = 0;
                            foreach (ResultPointXmtr subPoint in (ResultPointsListXmtr)FirstDirectionSegments[maxSegment_index])
                            {
                                if (isFirst)
                                {
                                    spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                    t_result = subPoint;
                                    isFirst = false;
                                }
                                else
                                {
                                    if (Math.Abs(point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading) < Math.Abs(spanDifference))
                                    {
                                        spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                        t_result = subPoint;
                                    }
                                }
                            }
                            if (t_result.Equals(point))
                            {
                                double yExpectValue;
                                if (InstruFunction.Relationship != null)
                                    yExpectValue = ((XmtrFunction)InstruFunction.Relationship).F(point1.InputVar.Value.Reading);
                                else
                                    yExpectValue = averagePtsList[avgPointIndex].OutputVar.Value.RawReading;
                                // Corrected output = measured output + (expected output at the
                                // averaged input − expected output at this reading's input). With
                                // a linear F from 0–100 to 4–20, averaged input 50.0 expects 12.0
                                // and a reading at 50.2 expects 12.032. A measured 12.04 therefore
                                // becomes 12.04 + (12.0 − 12.032) = 12.008. Without a relationship
                                // the correction is zero.
                                double pointOutputValue = point1.OutputVar.Value.Reading+(averagePtsList[avgPointIndex].OutputVar.Value.RawReading-yExpectValue);
                                // minOutputResolution tracks the fewest decimals among readings
                                // for the fixed-resolution rule below; outputResolution tracks the
                                // most decimals for the averaged value.
                                if (minOutputResolution != -1)
                                {
                                    if (minOutputResolution > point1.OutputVar.Value.Resolution)
                                        minOutputResolution = point1.OutputVar.Value.Resolution;
                                }
                                else
                                {
                                    minOutputResolution = point1.OutputVar.Value.Resolution;
                                }
                                avgOutput = avgOutput + pointOutputValue;
                                if (outputResolution == -1)
                                {
                                    outputResolution = point1.OutputVar.Value.Resolution;
                                }
                                else
                                {
                                    outputResolution = Math.Max(outputResolution, point1.OutputVar.Value.Resolution);
                                }
                                avgCount = avgCount + 1;
                                pointOutputDeviation.Add(pointOutputValue);
                                pointSubsets.Add(point1);
                            }
                        }
                    }

                    // Replaces the provisional output from pass one with the mean of the corrected
                    // readings, at one decimal more than the finest contributing reading, capped
                    // at 5.
                    averagePtsList[avgPointIndex].OutputVar.Value = new Value(avgOutput / avgCount, Math.Min(5, (outputResolution + 1)), RoundAwayFromZero);
                    averagePtsList[avgPointIndex].OutputVar.RoundAwayFromZero = RoundAwayFromZero;
                    if (this != null && CalnProcedure != null && CalnProcedure.InstruFunction != null)
                    {
                        // A required output resolution from the function takes precedence.
                        // Otherwise analog and digital readouts get a fixed resolution of 10^-n
                        // from the fewest decimals seen, so n = 2 gives 0.01. Other output
                        // categories leave FixedResolution unchanged here.
                        if(CalnProcedure.InstruFunction.Output.RequiredResolutionDefined==true)
                        {
                            averagePtsList[avgPointIndex].OutputVar.FixedResolution=CalnProcedure.InstruFunction.Output.RequiredResolution;
                        }
                        else if(CalnProcedure.InstruFunction.Output.Category==Constants.Categories.AnalogReadOut || CalnProcedure.InstruFunction.Output.Category==Constants.Categories.DigitalReadOut)
                        {
                            averagePtsList[avgPointIndex].OutputVar.FixedResolution=Math.Pow(10,-1*(double)minOutputResolution);
                        }
                    }

                    ArrayList resultPointsCalibratorIDSArray = new System.Collections.ArrayList();
                    ArrayList resultPointsCalibratorModuleIDSArray = new System.Collections.ArrayList();

                    // Output calibrator and module IDs follow the same agreement rule as the
                    // inputs, using the readings gathered for this point.
                    foreach (ResultPointXmtr resultPoint in pointSubsets)
                    {
                        if ( resultPoint.OutputVar.CalibratorID != null && resultPoint.OutputVar.CalibratorID.Count > 0 )
                            resultPointsCalibratorIDSArray.Add(resultPoint.OutputVar.CalibratorID);
                        if ( resultPoint.OutputVar.ModuleID != null && resultPoint.OutputVar.ModuleID.Count > 0 )
                            resultPointsCalibratorModuleIDSArray.Add(resultPoint.OutputVar.ModuleID);
                    }
                    //resultPointsList 內的值點應該都相同
                    bool haveModuleIDDifferject = false;
                    List<ModuleID> standardvarCalibratorModuleIDS = null;
                    foreach (List<ModuleID> calibratorModuleIDS in resultPointsCalibratorModuleIDSArray)
                    {
                        if (standardvarCalibratorModuleIDS != null)
                        {
                            if (calibratorModuleIDS.Count == standardvarCalibratorModuleIDS.Count)
                            {
                                foreach (ModuleID standardModuleID in standardvarCalibratorModuleIDS)
                                {
                                    if (standardModuleID != null && standardModuleID.Equals(calibratorModuleIDS[standardvarCalibratorModuleIDS.IndexOf(standardModuleID)]) == false)
                                    {
                                        haveModuleIDDifferject = true;
                                        break;
                                    }
                                }
                            }
                            else
                            {
                                haveModuleIDDifferject = true;
                                break;
                            }
                        }
                        standardvarCalibratorModuleIDS = calibratorModuleIDS;
                    }

                    if (haveModuleIDDifferject == false)
                    {
                        if (resultPointsCalibratorIDSArray != null && resultPointsCalibratorIDSArray.Count > 0)
                        {
                            foreach (CalibratorID calibratorID in (System.Collections.Generic.List<CalibratorID>)resultPointsCalibratorIDSArray[0])
                                averagePtsList[avgPointIndex].OutputVar.CalibratorID.Add(calibratorID);
                        }
                        if (resultPointsCalibratorModuleIDSArray != null && resultPointsCalibratorModuleIDSArray.Count > 0)
                        {
                            foreach (ModuleID moduleID in (System.Collections.Generic.List<ModuleID>)resultPointsCalibratorModuleIDSArray[0])
                                averagePtsList[avgPointIndex].OutputVar.ModuleID.Add(moduleID);
                        }
                    }
                    else
                    {
                        averagePtsList[avgPointIndex].OutputVar.CalibratorID = null;
                        averagePtsList[avgPointIndex].OutputVar.ModuleID = null;
                    }

                    // A single reading has no spread, so all three deviations are set to zero
                    // instead of dividing by avgCount − 1 = 0.
                    if (avgCount == 1)
                    {
                        averagePtsList[avgPointIndex].AbsoluteStandardDeviation = new Value(0.0, RoundAwayFromZero);
                        averagePtsList[avgPointIndex].AbsoluteStandardDeviationOfAverage = new Value(0.0, RoundAwayFromZero);
                        averagePtsList[avgPointIndex].StandardDeviation = new Value(0.0, RoundAwayFromZero);
                    }
                    else
                    {
                        // Sample standard deviation of the corrected readings around the new
                        // average. Example: 12.008 and 11.992 around 12.0 give ref_Dev = 0.000128
                        // and s = √(0.000128 / 1) ≈ 0.01131. The deviation of the average is s /
                        // √2 = 0.008.
                        double ref_Dev = 0;
                        foreach (double pointDeviation in pointOutputDeviation)
                        {
                            ref_Dev = ref_Dev + (Math.Pow(( pointDeviation - averagePtsList[avgPointIndex].OutputVar.Value.RawReading), 2));
                        }

                        // On the output reference side the deviations stay in output units. On the
                        // input or projected-input side they are rescaled by input span / output
                        // span; with spans 100 and 16, 0.01131 becomes 0.0707. Any other reference
                        // side leaves both absolute deviations as the new point holds them.
                        if (InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                        {
                            averagePtsList[avgPointIndex].AbsoluteStandardDeviation = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)), RoundAwayFromZero);
                            averagePtsList[avgPointIndex].AbsoluteStandardDeviationOfAverage = new Value(Math.Sqrt(ref_Dev / (avgCount - 1))/Math.Sqrt((double)avgCount), RoundAwayFromZero);
                        }
                        else if (InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT ||InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                        {
                            averagePtsList[avgPointIndex].AbsoluteStandardDeviation = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)) / InstruFunction.Output.Range.Span * InstruFunction.Input.Range.Span, RoundAwayFromZero);
                            averagePtsList[avgPointIndex].AbsoluteStandardDeviationOfAverage = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)) / Math.Sqrt((double)avgCount) / InstruFunction.Output.Range.Span * InstruFunction.Input.Range.Span, RoundAwayFromZero);
                        }

                        // The displayed deviation converts the absolute one through the point's
                        // Error method, using the function's display error type.
                        averagePtsList[avgPointIndex].StandardDeviation = new Value(averagePtsList[avgPointIndex].Error(this.InstruFunction.ErrCalculation.DisplayErrorType,averagePtsList[avgPointIndex].AbsoluteStandardDeviation.RawReading), RoundAwayFromZero);
                    }
                    // One averaged point is consumed per reference point, in the order pass one
                    // created them.
                    avgPointIndex = avgPointIndex + 1;
                }
            }
            // Pass four repeats pass three for the second direction, continuing avgPointIndex from
            // where pass three stopped.
            if (SecondDirectionSegments.Count > 0)
            {
                bool isFirstPoint = true;
                foreach (ResultPointXmtr point in (ResultPointsListXmtr)SecondDirectionSegments[secondMaxSegment_index])
                {
                    ArrayList pointSubsets = new ArrayList();
                    // When pass two dropped the shared turning point, its reference point is
                    // skipped here too, so avgPointIndex is not advanced and still points at the
                    // next second-direction average.
                    if (!(isFirstPoint && isTurningPointShared))
                    {
                        pointSubsets.Clear();
                        ArrayList pointOutputDeviation = new ArrayList();
                        double avgOutput = 0;
                        int avgCount = 0;
                        int outputResolution = -1;
                        int minOutputResolution = -1;
                        pointSubsets.Add(point);
                        for (int j = 0; j < SecondDirectionSegments.Count; j++)
                        {
                            ResultPointXmtr t_result = new ResultPointXmtr();
                            foreach (ResultPointXmtr point1 in (ResultPointsListXmtr)SecondDirectionSegments[j])
                            {
                                bool isFirst = true;
                                double spanDifference = 0;
                                foreach (ResultPointXmtr subPoint in (ResultPointsListXmtr)SecondDirectionSegments[secondMaxSegment_index])
                                {
                                    if (isFirst)
                                    {
                                        spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                        t_result = subPoint;
                                        isFirst = false;
                                    }
                                    else
                                    {
                                        if (Math.Abs(point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading) < Math.Abs(spanDifference))
                                        {
                                            spanDifference = (point1.InputVar.Value.RawReading - subPoint.InputVar.Value.RawReading);
                                            t_result = subPoint;
                                        }
                                    }
                                }
                                if (t_result.Equals(point))
                                {
                                    double yExpectValue;
                                    if (InstruFunction.Relationship != null)
                                        yExpectValue = ((XmtrFunction)InstruFunction.Relationship).F(point1.InputVar.Value.Reading);
                                    else
                                        yExpectValue = averagePtsList[avgPointIndex].OutputVar.Value.RawReading;
                                    double pointOutputValue = point1.OutputVar.Value.Reading + (averagePtsList[avgPointIndex].OutputVar.Value.RawReading - yExpectValue);
                                    if (minOutputResolution != -1)
                                    {
                                        if (minOutputResolution > point1.OutputVar.Value.Resolution)
                                            minOutputResolution = point1.OutputVar.Value.Resolution;
                                    }
                                    else
                                    {
                                        minOutputResolution = point1.OutputVar.Value.Resolution;
                                    }

                                    avgOutput = avgOutput + pointOutputValue;
                                    if (outputResolution == -1)
                                    {
                                        outputResolution = point1.OutputVar.Value.Resolution;
                                    }
                                    else
                                    {
                                        outputResolution = Math.Max(outputResolution, point1.OutputVar.Value.Resolution);
                                    }
                                    avgCount = avgCount + 1;
                                    pointOutputDeviation.Add(pointOutputValue);
                                    pointSubsets.Add(point1);
                                }
                            }
                        }

                        averagePtsList[avgPointIndex].OutputVar.Value = new Value(avgOutput / avgCount, Math.Min(5, (outputResolution + 1)), RoundAwayFromZero);
                        averagePtsList[avgPointIndex].OutputVar.RoundAwayFromZero = RoundAwayFromZero;
                        if (this != null && CalnProcedure != null && CalnProcedure.InstruFunction != null)
                        {
                            if(CalnProcedure.InstruFunction.Output.RequiredResolutionDefined==true)
                            {
                                averagePtsList[avgPointIndex].OutputVar.FixedResolution=CalnProcedure.InstruFunction.Output.RequiredResolution;
                            }
                            else if(CalnProcedure.InstruFunction.Output.Category==Constants.Categories.AnalogReadOut || CalnProcedure.InstruFunction.Output.Category==Constants.Categories.DigitalReadOut)
                            {
                                averagePtsList[avgPointIndex].OutputVar.FixedResolution=Math.Pow(10,-1*(double)minOutputResolution);
                            }
                        }

                        ArrayList resultPointsCalibratorIDSArray = new System.Collections.ArrayList();
                        ArrayList resultPointsCalibratorModuleIDSArray = new System.Collections.ArrayList();

                        foreach (ResultPointXmtr resultPoint in pointSubsets)
                        {
                            if ( resultPoint.OutputVar.CalibratorID != null && resultPoint.OutputVar.CalibratorID.Count > 0 )
                                resultPointsCalibratorIDSArray.Add(resultPoint.OutputVar.CalibratorID);
                            if ( resultPoint.OutputVar.ModuleID != null && resultPoint.OutputVar.ModuleID.Count > 0 )
                                resultPointsCalibratorModuleIDSArray.Add(resultPoint.OutputVar.ModuleID);
                        }
                        //resultPointsList 內的值點應該都相同
                        bool haveModuleIDDifferject = false;
                        List<ModuleID> standardvarCalibratorModuleIDS = null;
                        foreach (List<ModuleID> calibratorModuleIDS in resultPointsCalibratorModuleIDSArray)
                        {
                            if (standardvarCalibratorModuleIDS != null)
                            {
                                if (calibratorModuleIDS.Count == standardvarCalibratorModuleIDS.Count)
                                {
                                    foreach (ModuleID standardModuleID in standardvarCalibratorModuleIDS)
                                    {
                                        if (standardModuleID != null && standardModuleID.Equals(calibratorModuleIDS[standardvarCalibratorModuleIDS.IndexOf(standardModuleID)]) == false)
                                        {
                                            haveModuleIDDifferject = true;
                                            break;
                                        }
                                    }
                                }
                                else
                                {
                                    haveModuleIDDifferject = true;
                                    break;
                                }
                            }
                            standardvarCalibratorModuleIDS = calibratorModuleIDS;
                        }
                        if (haveModuleIDDifferject == false)
                        {
                            if (resultPointsCalibratorIDSArray != null && resultPointsCalibratorIDSArray.Count > 0)
                            {
                                foreach (CalibratorID calibratorID in (System.Collections.Generic.List<CalibratorID>)resultPointsCalibratorIDSArray[0])
                                    averagePtsList[avgPointIndex].OutputVar.CalibratorID.Add(calibratorID);
                            }
                            if (resultPointsCalibratorModuleIDSArray != null && resultPointsCalibratorModuleIDSArray.Count > 0)
                            {
                                foreach (ModuleID moduleID in (System.Collections.Generic.List<ModuleID>)resultPointsCalibratorModuleIDSArray[0])
                                    averagePtsList[avgPointIndex].OutputVar.ModuleID.Add(moduleID);
                            }
                        }
                        else
                        {
                            averagePtsList[avgPointIndex].OutputVar.CalibratorID = null;
                            averagePtsList[avgPointIndex].OutputVar.ModuleID = null;
                        }

                        if (avgCount == 1)
                        {
                            averagePtsList[avgPointIndex].AbsoluteStandardDeviation = new Value(0.0, RoundAwayFromZero);
                            averagePtsList[avgPointIndex].AbsoluteStandardDeviationOfAverage = new Value(0.0, RoundAwayFromZero);
                            averagePtsList[avgPointIndex].StandardDeviation = new Value(0.0, RoundAwayFromZero);
                        }
                        else
                        {
                            double ref_Dev = 0;
                            foreach (double pointDeviation in pointOutputDeviation)
                            {
                                ref_Dev = ref_Dev + Math.Pow(pointDeviation - averagePtsList[avgPointIndex].OutputVar.Value.RawReading, 2);
                            }

                            if (InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                            {
                                averagePtsList[avgPointIndex].AbsoluteStandardDeviation = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)), RoundAwayFromZero);
                                averagePtsList[avgPointIndex].AbsoluteStandardDeviationOfAverage = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)) / Math.Sqrt((double)avgCount), RoundAwayFromZero);
                            }
                            else if (InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT || InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                            {
                                averagePtsList[avgPointIndex].AbsoluteStandardDeviation = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)) / InstruFunction.Output.Range.Span * InstruFunction.Input.Range.Span, RoundAwayFromZero);
                                averagePtsList[avgPointIndex].AbsoluteStandardDeviationOfAverage = new Value(Math.Sqrt(ref_Dev / (avgCount - 1)) / Math.Sqrt((double)avgCount) / InstruFunction.Output.Range.Span * InstruFunction.Input.Range.Span, RoundAwayFromZero);
                            }
                            averagePtsList[avgPointIndex].StandardDeviation = new Value(averagePtsList[avgPointIndex].Error(this.InstruFunction.ErrCalculation.DisplayErrorType,averagePtsList[avgPointIndex].AbsoluteStandardDeviation.RawReading), RoundAwayFromZero);
                        }
                        avgPointIndex = avgPointIndex + 1;
                    }
                    isFirstPoint = false;
                }
            }
           // The list holds first-direction points followed by second-direction points, each with
           // averaged input, output and deviations.
           return averagePtsList;
        }
        /// <summary>
        /// Builds an event directly from an XML reader; the repeat list is created first so
        /// ReadValues has somewhere to add loaded repeats.
        /// </summary>
        internal EventResult(System.Xml.XmlTextReader xmlRd)
        {
            repeatsList = new CalnRepeatResultList(this);
            ReadValues(xmlRd);
        }

        /// <summary>
        /// 讀取此 EventResult 來自檔案的內容
        /// </summary>
        internal void ReadValues(System.Xml.XmlTextReader xmlRd)
        {
            // Attributes are read while the reader sits on the event's start element; a missing
            // attribute yields null.
            InternalVersion = xmlRd.GetAttribute("InternalVersion");
            CertNo = xmlRd.GetAttribute("CertNo");
            // Reads child elements until the end element named after this type. Repeat elements
            // become repeats appended in file order. Procedure elements choose the procedure class
            // by element name, and any other element or node is passed over.
            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {
                    //依命名規則
                    if (xmlRd.Name == typeof(CalnRepeatResult).Name)
                    {
                        CalnRepeatResult r = new CalnRepeatResult(xmlRd, this);
                        Repeats.Add(r);
                    }
                    else if (xmlRd.Name == typeof(CalnProcedureXmtr).Name)
                    {
                        // Assigned through the property so repeats read earlier get the
                        // fixed-resolution update.
                        CalnProcedure = new CalnProcedureXmtr(xmlRd);
                    }
                    else if (xmlRd.Name == typeof(CalnProcedureSwitch).Name)
                    {
                        CalnProcedure = new CalnProcedureSwitch(xmlRd);
                    }
                    else if (xmlRd.Name == typeof(CalnProcedureScale).Name)
                    {
                        CalnProcedure = new CalnProcedureScale(xmlRd);
                    }
                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement)
                {
                    // Matches the runtime type name, the same name WriteValues uses for the start
                    // element.
                    if (xmlRd.Name == GetType().Name)
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the event element with its attributes, then each repeat, then a comment and the
        /// procedure. The order matters on reading: the procedure arrives after the repeats, so its
        /// setter sees the loaded points. A null procedure is left out.
        /// </summary>
        internal void WriteValues(System.Xml.XmlTextWriter xmlWr)
        {
            // 這個函數的寫法必須與 ReadValuse 完全對應
            xmlWr.WriteStartElement(GetType().Name);
            xmlWr.WriteAttributeString("InternalVersion", _INTERNALVERSION);
            xmlWr.WriteAttributeString("CertNo", CertNo);
            if (Repeats != null)
            {
                foreach (CalnRepeatResult repeat in Repeats)
                    repeat.WriteValues(xmlWr);
            }
            // ReadValues acts only on element and end-element nodes, so this comment node is
            // skipped when reading.
            xmlWr.WriteComment("Procedure used to perform this event.");
            if ( _calnProc != null )
            {
                _calnProc.WriteValues(xmlWr);
            }
            xmlWr.WriteEndElement();
        }

        /// <summary>
        /// 取得校驗儀器的 name-device-positionid 之組合字串
        /// </summary>
        public string GetFriendlyID()
        {
            // Builds "PositionID / DeviceID / Name" from the parts that are set. P1, D7 and N give
            // "P1 / D7 / N". With no position the result is "D7 / N", a name alone gives " / N",
            // and nothing gives "". After a position, DeviceID is appended whenever it is not
            // null, even when empty.
            string strResult;
            if (!string.IsNullOrEmpty(CalnProcedure.InstruFunction.PositionID))
            {
                strResult = CalnProcedure.InstruFunction.PositionID;
                if (CalnProcedure.InstruFunction.DeviceID != null)
                {
                    strResult = strResult + " / ";
                    strResult = strResult + CalnProcedure.InstruFunction.DeviceID;
                }

            }
            else if (!string.IsNullOrEmpty(CalnProcedure.InstruFunction.DeviceID))
            {
                strResult = CalnProcedure.InstruFunction.DeviceID;
            }
            else
            {
                strResult = "";
            }

            if (!string.IsNullOrEmpty(CalnProcedure.InstruFunction.Name))
            {
                strResult = strResult + " / ";
                strResult = strResult + CalnProcedure.InstruFunction.Name;
            }
            return strResult;
        }

        /// <summary>
        /// Passes the event, the Value and its double conversion to the error calculation's D-value
        /// rounding; it needs CalnProcedure and its function to be set.
        /// </summary>
        public string GetFormatAccordingTodValue(Value val)
        {
            return CalnProcedure.InstruFunction.ErrCalculation.RoundToDValueToString(this, val, (double)val);
        }
        #endregion
    }
}
