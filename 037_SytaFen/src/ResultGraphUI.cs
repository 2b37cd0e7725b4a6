/*
 * Renders one calibration event result as a chart. SetData clears the chart and sets the axis
 * captions for the instrument function's kind. It then adds one data series per repeat (switch,
 * scale or regular), optional average series, and finally the error-limit or set/reset reference
 * lines. Drawing is bracketed by BeginUpdate and EndUpdate, which hide the chart and suspend
 * layout while series are rebuilt. Series colors come from a countdown shared through the
 * colorIndex field: SetData seeds it from getRepeatCount, and each series takes its color from
 * getNextColor, which decrements it. The two setters only store options that the next SetData call
 * reads.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ValtaRa;
using Constants = ValtaRa.Constants;
using BxChartControlLibrary;

namespace SytaFen
{
    /// <summary>
    /// User control that wraps a single chart and rebuilds its full content on every SetData call;
    /// nothing from an earlier call survives, because BeginUpdate deletes all series.
    /// </summary>
    public class ResultGraphUI : UserControl
    {
        // Designer
        protected BxChartControl BxChartControl1;
        /// <summary>
        /// Countdown that picks each series color; SetData sets it from getRepeatCount and every
        /// getNextColor call decrements it, so it only has meaning during one SetData run.
        /// </summary>
        protected int colorIndex;
        /// <summary>
        /// Supplies the error-type unit for axis captions and the axis format string derived from
        /// the error-limit resolution.
        /// </summary>
        private Helpers Helpfuncs;
        /// <summary>
        /// Multiplier applied to the largest error limit, or to the switch limit, when the left
        /// axis range is fixed; with the default 2 and a limit of 0.5 a regular axis runs from -1
        /// to 1.
        /// </summary>
        private double dErrorGraphScaling = 2;
        /// <summary>
        /// When true, data points carry their expanded uncertainty as a third value and series get
        /// a tick size of 3; points whose uncertainty is an illegal value are drawn without it.
        /// </summary>
        private bool bShowExpandedUncertaintyInGraph;
        
        /// <summary>
        /// Designer container, left null here; Dispose only disposes it when it has been set.
        /// </summary>
        private Container components = null;
        public ResultGraphUI()
            : base()
        {
            // Creates the chart child control; this must run before any method that touches
            // BxChartControl1.
            InitializeComponent();

            Helpfuncs = new Helpers();
        }

        /// <summary>
        /// Only stores the option and does not redraw, so it takes effect on the next SetData call.
        /// </summary>
        public void SetShowExpandedUncertaintyInGraph(bool bShowExpandedUncertainty)
        {
            bShowExpandedUncertaintyInGraph = bShowExpandedUncertainty;
        }

        /// <summary>
        /// Stores the left-axis widening factor for later SetData calls; no range is recomputed
        /// here. A factor of 0 passes 0 and 0 as a fixed regular left range, and a negative factor
        /// passes the two ends in reverse order.
        /// </summary>
        public void SetErrorGraphScaling(double ErrorGraphScaling)
        {
            dErrorGraphScaling = ErrorGraphScaling;
        }

        /// <summary>
        /// Rebuilds the chart for one event result. With autoScale false, the axis ranges are fixed
        /// from the error limits. showAverage adds an average series per phase when that phase has
        /// more than one tally and an average list exists. Check-list functions leave the chart
        /// untouched, including the series from the previous call.
        /// </summary>
        public void SetData(EventResult result, bool autoScale, bool showAverage)
        {
            // Returns before BeginUpdate, so the chart keeps whatever it showed before.
            if(result.InstruFunction.IsCheckList() == true)
            {
                return;
            }

            // Hides the chart, deletes all series and resets colorIndex; EndUpdate in the finally
            // block restores visibility and layout even if drawing throws.
            BeginUpdate();
            try
            {
                // Switch functions plot states rather than errors, so the bottom axis and its grid
                // are hidden and the left caption names both ends of the state axis with the input
                // unit between them.
                if (result.InstruFunction.IsSwitch())
                {
                    // Both this caption and the true/false flags in AddSwitchResultToGraph swap on
                    // SetState OPEN, so the two must be changed together.
                    if (((IOBlockState)result.InstruFunction.Output).SetState == Constants.States.OPEN)
                    {
                        string resetClose = TalbedexLang.LangMan.GetuniversalText("graph_switch_reset_close", "Reset/Close");
                        string setOpen = TalbedexLang.LangMan.GetuniversalText("graph_switch_set_open", "Set/Open");

                        BxChartControl1.BottomAxisVisible = false;
                        BxChartControl1.BottomGridLinesVisible = false;
                        BxChartControl1.LeftAxisLabel =  resetClose + " [" + result.InstruFunction.Input.Unit.Symbol + "] " + setOpen;
                    }
                    else
                    {
                        string resetOpen = TalbedexLang.LangMan.GetuniversalText("graph_switch_reset_open", "Reset/Open");
                        string setClose = TalbedexLang.LangMan.GetuniversalText("graph_switch_set_close", "Set/Close");

                        BxChartControl1.BottomAxisVisible = false;
                        BxChartControl1.BottomGridLinesVisible = false;
                        BxChartControl1.LeftAxisLabel = resetOpen + " [" + result.InstruFunction.Input.Unit.Symbol + "] " + setClose;
                    }
                }
                else if (result.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                {
                    string errorCaption = TalbedexLang.LangMan.GetuniversalText("graph_output_caption", "Output Error");
                    string inputCaption = TalbedexLang.LangMan.GetuniversalText("graph_input_caption", "Input");

                    BxChartControl1.BottomAxisVisible = true;
                    BxChartControl1.BottomGridLinesVisible = true;
                    BxChartControl1.LeftAxisLabel = errorCaption + " [" + Helpfuncs.GetErrTypeUnit(result.InstruFunction) + "]";
                    BxChartControl1.BottomAxisLabel = inputCaption + " [" + result.InstruFunction.Input.Unit.Symbol + "]";
                }
                else if (result.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT)
                {
                    string errorCaption = TalbedexLang.LangMan.GetuniversalText("graph_output2_caption", "Input Error");
                    string inputCaption = TalbedexLang.LangMan.GetuniversalText("graph_input_caption", "Input");

                    BxChartControl1.BottomAxisVisible = true;
                    BxChartControl1.BottomGridLinesVisible = true;
                    BxChartControl1.LeftAxisLabel = errorCaption + " [" + Helpfuncs.GetErrTypeUnit(result.InstruFunction) + "]";
                    BxChartControl1.BottomAxisLabel = inputCaption + " [" + result.InstruFunction.Input.Unit.Symbol + "]";
                }
                else if (result.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
                {
                    string errorCaption = TalbedexLang.LangMan.GetuniversalText("graph_output3_caption", "Projected Input Error");
                    string inputCaption = TalbedexLang.LangMan.GetuniversalText("graph_input_caption", "Input");

                    BxChartControl1.BottomAxisVisible = true;
                    BxChartControl1.BottomGridLinesVisible = true;
                    BxChartControl1.LeftAxisLabel = errorCaption + " [" + Helpfuncs.GetErrTypeUnit(result.InstruFunction) + "]";
                    BxChartControl1.BottomAxisLabel = inputCaption + " [" + result.InstruFunction.Input.Unit.Symbol + "]";
                }
                else
                {
                    // Any other reference side leaves both captions empty; axis visibility keeps
                    // its setting from the previous call.
                    BxChartControl1.LeftAxisLabel = "";
                    BxChartControl1.BottomAxisLabel = "";
                }

                // Per-phase tallies that gate the average series below: a switch repeat adds its
                // number of result points, and any other repeat adds one.
                int asFoundRepeats = 0;
                int asLeftRepeats = 0;

                // Seeds the color countdown with the series count from getRepeatCount;
                // getNextColor then decrements it once per series. Example: two As Found repeats
                // of a regular function, with averages shown, give 3. Repeat 2 then gets Blue,
                // repeat 1 Red and the average Green.
                colorIndex = getRepeatCount(result, showAverage);
                // Walks the repeats from last to first so that, with the countdown, a regular
                // function with N repeats and no averages gives repeat k color index k (1 Green, 2
                // Red, 3 Blue).
                for (int repeatCounter = result.Repeats.Count; repeatCounter >= 1; repeatCounter--)
                {
                    // Set to true only in the regular branch, where it is passed on as
                    // showGraphLine so those series are drawn with a line width of 1.
                    bool isOffset = false;

                    CalnRepeatResult calnRepeatResult = result.Repeats[repeatCounter - 1];

                    // Branches on each repeat's own kind; each Add method casts every result point
                    // in its foreach to ResultPointSwitch, ResultPointScale or ResultPointXmtr.
                    if (calnRepeatResult.IsSwitch())
                    {
                        AddSwitchResultToGraph(calnRepeatResult, result.InstruFunction, false);

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
                        {
                            // Switch repeats count points, so a single repeat holding two switch
                            // results already enables an average.
                            asFoundRepeats += calnRepeatResult.ResultPoints.Count;
                        }

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsLeft)
                        {
                            asLeftRepeats += calnRepeatResult.ResultPoints.Count;
                        }
                    }
                    else if (calnRepeatResult.IsScale())
                    {
                        // Only Linearity repeats are drawn, but every scale repeat still adds to
                        // the phase tallies below.
                        if (calnRepeatResult.RepeatType == Constants.RepeatTypes.Linearity)
                        {
                            AddScaleResultToGraph(calnRepeatResult, result.InstruFunction.ErrCalculation, false);
                        }

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
                        {
                            asFoundRepeats++;
                        }

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsLeft)
                        {
                            asLeftRepeats++;
                        }
                    }
                    else
                    {
                        isOffset = true;
                        AddRegularResultToGraph(calnRepeatResult, result.InstruFunction.ErrCalculation, false, isOffset);

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
                        {
                            asFoundRepeats++;
                        }

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsLeft)
                        {
                            asLeftRepeats++;
                        }
                    }
                }

                if (showAverage)
                {
                    // Scale functions are averaged with AddScaleResultToGraph, which expects
                    // ResultPointScale points.
                    if (result.InstruFunction.IsSwitch())
                    {
                        // An average is added only when the phase tally exceeds one and the
                        // average list is non-null and non-empty. FirstCaln is drawn for As Found
                        // and LastCaln for As Left, while the series label comes from the average
                        // result's own phase.
                        if (asFoundRepeats > 1 && result.AverageResultList != null && result.AverageResultList.Count > 0)
                        {
                            AddSwitchResultToGraph(result.AverageResultList.FirstCaln, result.InstruFunction, true);
                        }

                        if (asLeftRepeats > 1 && result.AverageResultList != null && result.AverageResultList.Count > 0)
                        {
                            AddSwitchResultToGraph(result.AverageResultList.LastCaln, result.InstruFunction, true);
                        }
                    }
                    else if (result.InstruFunction.IsScale())
                    {
                        if (asFoundRepeats > 1 && result.AverageResultList != null && result.AverageResultList.Count > 0)
                        {
                            AddScaleResultToGraph(result.AverageResultList.FirstCaln, result.InstruFunction.ErrCalculation, true);
                        }

                        if (asLeftRepeats > 1 && result.AverageResultList != null && result.AverageResultList.Count > 0)
                        {
                            AddScaleResultToGraph(result.AverageResultList.LastCaln, result.InstruFunction.ErrCalculation, true);
                        }
                    }
                    else
                    {
                        // Regular averages are drawn with a line, like the regular repeats above.
                        bool isOffset = true;
                        if (asFoundRepeats > 1 && result.AverageResultList != null && result.AverageResultList.Count > 0)
                        {
                            AddRegularResultToGraph(result.AverageResultList.FirstCaln, result.InstruFunction.ErrCalculation, true, isOffset);
                        }

                        if (asLeftRepeats > 1 && result.AverageResultList != null && result.AverageResultList.Count > 0)
                        {
                            AddRegularResultToGraph(result.AverageResultList.LastCaln, result.InstruFunction.ErrCalculation, true, isOffset);
                        }
                    }
                }
                // Reference lines are added after all data series; this call also sets the axis
                // ranges and the left format string.
                AddErrorLimitToGraph(result, autoScale);
            }
            finally
            {
                EndUpdate();
            }

        }

        /// <summary>
        /// Counts the data series SetData is expected to add, which becomes the starting color
        /// index. Switch and regular functions contribute one per repeat, and scale functions one
        /// per Linearity repeat. With showAverage, one more is added for each phase whose tally
        /// exceeds one when the average list is non-empty. Example: a switch with one As Found
        /// repeat of three points and averages on gives 1 + 1 = 2.
        /// </summary>
        private int getRepeatCount(EventResult eventresult, bool showAverage)
        {
            int repeatModel    = 0;
            int asFoundRepeats = 0;
            int asLeftRepeats  = 0;

            if (eventresult.InstruFunction.IsSwitch())
            {
                repeatModel = eventresult.Repeats.Count;
            }
            else if (eventresult.InstruFunction.IsScale())
            {
                foreach (CalnRepeatResult calnRepeatResult in eventresult.Repeats)
                {
                    if (calnRepeatResult.RepeatType == Constants.RepeatTypes.Linearity)
                    {
                        repeatModel++;
                    }
                }
            }
            else
            {
                repeatModel += eventresult.Repeats.Count;
            }

            // Switch repeats add their point count to the phase tally, scale repeats count only
            // when they are Linearity, and other repeats count one each.
            foreach (CalnRepeatResult calnRepeatResult in eventresult.Repeats)
            {

                if (eventresult.InstruFunction.IsSwitch())
                {
                    if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
                    {
                        asFoundRepeats += calnRepeatResult.ResultPoints.Count;
                    }

                    if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsLeft)
                    {
                        asLeftRepeats += calnRepeatResult.ResultPoints.Count;
                    }
                }
                else if (eventresult.InstruFunction.IsScale())
                {
                    if (calnRepeatResult.RepeatType == Constants.RepeatTypes.Linearity)
                    {
                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
                        {
                            asFoundRepeats++;
                        }

                        if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsLeft)
                        {
                            asLeftRepeats++;
                        }
                    }
                }
                else
                {
                    if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
                    {
                        asFoundRepeats++;
                    }

                    if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsLeft)
                    {
                        asLeftRepeats++;
                    }
                }
            }

            // Both branches apply the same test; only the tallies computed above differ by
            // function kind.
            if (showAverage)
            {
                if (eventresult.InstruFunction.IsSwitch())
                {
                    if (asFoundRepeats > 1 && eventresult.AverageResultList != null && eventresult.AverageResultList.Count > 0)
                    {
                        repeatModel++;
                    }

                    if (asLeftRepeats > 1 && eventresult.AverageResultList != null && eventresult.AverageResultList.Count > 0)
                    {
                        repeatModel++;
                    }
                }
                else
                {
                    if (asFoundRepeats > 1 && eventresult.AverageResultList != null && eventresult.AverageResultList.Count > 0)
                    {
                        repeatModel++;
                    }

                    if (asLeftRepeats > 1 && eventresult.AverageResultList != null && eventresult.AverageResultList.Count > 0)
                    {
                        repeatModel++;
                    }
                }
            }

            return repeatModel;
        }

        /// <summary>
        /// Adds one series for a scale repeat or average: x is the input value and y the displayed
        /// error, optionally with the expanded uncertainty. Points that are invalid or have an
        /// illegal DispError are skipped, so a series may have no points and still be added and use
        /// up a color.
        /// </summary>
        private void AddScaleResultToGraph(CalnRepeatResult calnRepeatResult, ErrCalculation errCalc, bool Average)
        {
            BxSeries dataSeries = new BxSeries();

            // The bottom grid count is half the point count rounded up, but never below 5: 7
            // points give 4, raised to 5, and 12 points give 6. Each series overwrites it, so the
            // last series drawn decides.
            int intervalSize = 0;
            if (calnRepeatResult.ResultPoints.Count % 2 == 1)
            {
                intervalSize = (int)((calnRepeatResult.ResultPoints.Count / 2.0) + 0.5);
            }
            else
            {
                intervalSize = calnRepeatResult.ResultPoints.Count / 2;
            }

            BxChartControl1.BottomGridCount = Math.Max(intervalSize, 5);

            // Each point must be a ResultPointScale; a point of another type makes the foreach
            // cast throw InvalidCastException.
            foreach (ResultPointScale resultPoint in calnRepeatResult.ResultPoints)
            {
                if (resultPoint.IsValid)
                {
                    if (!resultPoint.DispError.IsIllegalValue)
                    {
                        if (bShowExpandedUncertaintyInGraph && !resultPoint.ExpandedUncertainty.IsIllegalValue)
                        {
                            // The uncertainty's Reading is narrowed to float for the chart.
                            dataSeries.AddPoint((double)resultPoint.InputVar.Value, (double)resultPoint.DispError, (float)resultPoint.ExpandedUncertainty.Reading);
                        }
                        else
                        {
                            dataSeries.AddPoint((double)resultPoint.InputVar.Value, (double)resultPoint.DispError);
                        }
                    }
                }
            }

            // Takes the color for the current countdown value; getNextColor also decrements
            // colorIndex for the next series.
            Color penColor = getNextColor(colorIndex);

            dataSeries.LineColor = penColor;
            dataSeries.LineWidth = 1;
            if (bShowExpandedUncertaintyInGraph)
            {
                // Tick size is only set when expanded uncertainty is shown; otherwise it is left
                // unset.
                dataSeries.TickSize = 3;
            }

            string averageStr = TalbedexLang.LangMan.GetuniversalText("graph_AVG", "AVG");

            // Any phase other than AsFound is labelled As Left; repeats are named by RepeatNr and
            // averages by the AVG text.
            if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
            {
                string asFoundStr = TalbedexLang.LangMan.GetuniversalText("graph_AsFound", "As Found");

                if (Average)
                {
                    dataSeries.SeriesName = asFoundStr + " (" + averageStr + ")";
                }
                else
                {
                    dataSeries.SeriesName = asFoundStr + " (" + calnRepeatResult.RepeatNr + ")";
                }
                dataSeries.SeriesType = Series_Type.AsFound;
            }
            else
            {
                string asLeftStr = TalbedexLang.LangMan.GetuniversalText("graph_AsLeft", "As Left");

                if (Average)
                {
                    dataSeries.SeriesName = asLeftStr + " (" + averageStr + ")";
                }
                else
                {
                    dataSeries.SeriesName = asLeftStr + " (" + calnRepeatResult.RepeatNr + ")";
                }
                dataSeries.SeriesType = Series_Type.AsLeft;
            }

            BxChartControl1.SeriesCollection.AddSeries(dataSeries);
        }

        /// <summary>
        /// Same as AddScaleResultToGraph but for regular points, with showGraphLine choosing a line
        /// width of 1 or 0.
        /// </summary>
        private void AddRegularResultToGraph(CalnRepeatResult calnRepeatResult, ErrCalculation errCalc, bool Average, bool showGraphLine)
        {
            BxSeries dataSeries = new BxSeries();

            int intervalSize = 0;
            // Same grid rule as the scale case: half the point count rounded up, with a minimum of
            // 5.
            if (calnRepeatResult.ResultPoints.Count % 2 == 1)
            {
                intervalSize = (int)((calnRepeatResult.ResultPoints.Count / 2.0) + 0.5);
            }
            else
            {
                intervalSize = calnRepeatResult.ResultPoints.Count / 2;
            }

            BxChartControl1.BottomGridCount = Math.Max(intervalSize, 5);

            // Points are cast to ResultPointXmtr; another point type makes the foreach throw.
            foreach (ResultPointXmtr resultPoint in calnRepeatResult.ResultPoints)
            {

                if (resultPoint.IsValid)
                {
                    if (!resultPoint.DispError.IsIllegalValue)
                    {
                        if (bShowExpandedUncertaintyInGraph && !resultPoint.ExpandedUncertainty.IsIllegalValue)
                        {
                            dataSeries.AddPoint((double)resultPoint.InputVar.Value, (double)resultPoint.DispError, (float)resultPoint.ExpandedUncertainty.Reading);
                        }
                        else
                        {
                            dataSeries.AddPoint((double)resultPoint.InputVar.Value, (double)resultPoint.DispError);
                        }
                    }
                }
            }

            Color penColor = getNextColor(colorIndex);

            dataSeries.LineColor = penColor;
            // Width 0 is used when showGraphLine is false; SetData passes true for both repeats
            // and averages.
            if (showGraphLine)
            {
                dataSeries.LineWidth = 1;
            }
            else
            {
                dataSeries.LineWidth = 0;
            }
            if (bShowExpandedUncertaintyInGraph)
            {
                dataSeries.TickSize = 3;
            }

            string averageStr = TalbedexLang.LangMan.GetuniversalText("graph_AVG", "AVG");

            if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
            {
                string asFoundStr = TalbedexLang.LangMan.GetuniversalText("graph_AsFound", "As Found");

                if (Average)
                {
                    dataSeries.SeriesName = asFoundStr + " (" + averageStr + ")";
                }
                else
                {
                    dataSeries.SeriesName = asFoundStr + " (" + calnRepeatResult.RepeatNr + ")";
                }
                dataSeries.SeriesType = Series_Type.AsFound;
            }
            else
            {
                string asLeftStr = TalbedexLang.LangMan.GetuniversalText("graph_AsLeft", "As Left");

                if (Average)
                {
                    dataSeries.SeriesName = asLeftStr + " (" + averageStr + ")";
                }
                else
                {
                    dataSeries.SeriesName = asLeftStr + " (" + calnRepeatResult.RepeatNr + ")";
                }
                dataSeries.SeriesType = Series_Type.AsLeft;
            }

            BxChartControl1.SeriesCollection.AddSeries(dataSeries);
        }

        /// <summary>
        /// Adds one series for a switch repeat or average. Each valid point adds two chart points,
        /// its set point and its reset point, and each carries a state flag instead of an error
        /// value. Invalid points are skipped whole. The bottom grid count is not touched here.
        /// </summary>
        private void AddSwitchResultToGraph(CalnRepeatResult calnRepeatResult, InstrumentFunction InsFunc, bool Average)
        {
            BxSeries dataSeries = new BxSeries();

            foreach (ResultPointSwitch resultPoint in calnRepeatResult.ResultPoints)
            {
                if (resultPoint.IsValid)
                {
                    // With the output's SetState OPEN, the set point is flagged true and the reset
                    // point false; otherwise the flags are swapped. The left caption in SetData
                    // swaps on the same test.
                    if (((IOBlockState)InsFunc.Output).SetState == Constants.States.OPEN)
                    {
                        if(bShowExpandedUncertaintyInGraph && !resultPoint.SetExpandedUncertainty.IsIllegalValue)
                        {
                            // The uncertainty is converted through double to float. Set and reset
                            // uncertainties are checked separately, so a set point may carry one
                            // while its reset point does not.
                            dataSeries.AddPoint((double) resultPoint.SetPoint.Value, true, (float)(double)resultPoint.SetExpandedUncertainty);
                        }
                        else
                        {
                            dataSeries.AddPoint((double)resultPoint.SetPoint.Value, true);
                        }

                        if (bShowExpandedUncertaintyInGraph && !resultPoint.ResetExpandedUncertainty.IsIllegalValue)
                        {
                            dataSeries.AddPoint((double)resultPoint.ResetPoint.Value, false, (float)(double)resultPoint.ResetExpandedUncertainty);
                        }
                        else
                        {
                            dataSeries.AddPoint((double)resultPoint.ResetPoint.Value, false);
                        }
                    }
                    else
                    {
                        if (bShowExpandedUncertaintyInGraph && !resultPoint.SetExpandedUncertainty.IsIllegalValue)
                        {
                            dataSeries.AddPoint((double)resultPoint.SetPoint.Value, false, (float)(double)resultPoint.SetExpandedUncertainty);
                        }
                        else
                        {
                            dataSeries.AddPoint((double)resultPoint.SetPoint.Value, false);
                        }

                        if (bShowExpandedUncertaintyInGraph && !resultPoint.ResetExpandedUncertainty.IsIllegalValue)
                        {
                            dataSeries.AddPoint((double)resultPoint.ResetPoint.Value, true, (float)(double)resultPoint.ResetExpandedUncertainty);
                        }
                        else
                        {
                            dataSeries.AddPoint((double)resultPoint.ResetPoint.Value, true);
                        }
                    }
                }
            }

            // Takes the next countdown color, decrementing colorIndex, exactly as the other two
            // Add methods do.
            Color penColor = getNextColor(colorIndex);
            dataSeries.LineColor = penColor;
            dataSeries.LineWidth = 1;
            if (bShowExpandedUncertaintyInGraph)
            {
                dataSeries.TickSize = 3;
            }

            string averageStr = TalbedexLang.LangMan.GetuniversalText("graph_AVG", "AVG");

            if (calnRepeatResult.CalnPhase == Constants.CalnPhases.AsFound)
            {
                string asFoundStr = TalbedexLang.LangMan.GetuniversalText("graph_AsFound", "As Found");
                if (Average)
                {
                    dataSeries.SeriesName = asFoundStr + " (" + averageStr + ")";
                }
                else
                {
                    dataSeries.SeriesName = asFoundStr + " (" + calnRepeatResult.RepeatNr + ")";
                }

                // Switch series use the SwitchAsFound and SwitchAsLeft types instead of AsFound
                // and AsLeft.
                dataSeries.SeriesType = Series_Type.SwitchAsFound;
            }
            else
            {
                string asLeftStr = TalbedexLang.LangMan.GetuniversalText("graph_AsLeft", "As Left");
                if (Average)
                {
                    dataSeries.SeriesName = asLeftStr + " (" + averageStr + ")";
                }
                else
                {
                    dataSeries.SeriesName = asLeftStr + " (" + calnRepeatResult.RepeatNr + ")";
                }
                dataSeries.SeriesType = Series_Type.SwitchAsLeft;
            }

            BxChartControl1.SeriesCollection.AddSeries(dataSeries);
        }
        /// <summary>
        /// Adds the reference lines and fixes the axis ranges. Switch functions get two horizontal
        /// lines at the configured set and reset points. Scale functions get stepped bands from
        /// AddErrorLimitToScaleGraph. All others get the error-limit curve mirrored about zero,
        /// plus optional Adjust If, Adjust To and Do Not Adjust If curves. Every path ends with
        /// automatic ranging switched off on all four axes.
        /// </summary>
        protected void AddErrorLimitToGraph(EventResult eventData, bool autoScale)
        {
            // Shared by the switch and regular paths; the scale path builds its own series
            // instead.
            BxSeries upperErrLim = new BxSeries();
            BxSeries lowerErrLim = new BxSeries();

            upperErrLim.LineColor = Color.Blue;
            upperErrLim.LineWidth = 1;
            upperErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid;

            lowerErrLim.LineColor = Color.Blue;
            lowerErrLim.LineWidth = 1;
            lowerErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid;

            if (eventData.InstruFunction.IsSwitch())
            {
                string setPointStr = TalbedexLang.LangMan.GetuniversalText("graph_SetPoint", "Set Point");
                string resetPointStr = TalbedexLang.LangMan.GetuniversalText("graph_ResetPoint", "Reset Point");

                // With fixed scaling, the left range runs from the lower of the set and reset
                // points minus the factor times the limit from
                // ErrLimits.ToAbsolute(0).RejectIfCombined, up to the higher point plus the same
                // margin. Example: set 10, reset 8, limit 0.5 and factor 2 give 7 to 11.
                if (autoScale == false)
                {
                    if (((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading >
                        ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading)
                    {
                        BxChartControl1.LeftMinMaxValues((((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading - (dErrorGraphScaling * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).RejectIfCombined(new Value(0, eventData.RoundAwayFromZero)).Reading)),
                            (((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading + (dErrorGraphScaling * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).RejectIfCombined(new Value(0, eventData.RoundAwayFromZero)).Reading)));
                    }
                    else
                    {
                        BxChartControl1.LeftMinMaxValues((((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading - (dErrorGraphScaling * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).RejectIfCombined(new Value(0, eventData.RoundAwayFromZero)).Reading)),
                            (((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading + (dErrorGraphScaling * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).RejectIfCombined(new Value(0, eventData.RoundAwayFromZero)).Reading)));
                    }
                }

                // Left axis labels use the format that Helpfuncs derives from the error-limit
                // resolution.
                BxChartControl1.LeftFormatString = Helpfuncs.SetFormatString(eventData.CalnProcedure.ErrLimits.Resolution);

                // The higher of the two points becomes the upper line and takes its name, so each
                // legend label follows its value.
                if (((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading >
                    ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading)
                {
                    upperErrLim.SeriesName = setPointStr;
                    lowerErrLim.SeriesName = resetPointStr;

                    // Each line spans the bottom axis from the chart's current minimum to its
                    // current maximum. The switch path never sets the bottom range itself, so that
                    // span is whatever range the chart already holds.
                    upperErrLim.AddPoint(BxChartControl1.BottomMinimumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading);
                    upperErrLim.AddPoint(BxChartControl1.BottomMaximumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading);

                    lowerErrLim.AddPoint(BxChartControl1.BottomMinimumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading);
                    lowerErrLim.AddPoint(BxChartControl1.BottomMaximumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading);
                }
                else
                {
                    upperErrLim.SeriesName = resetPointStr;
                    lowerErrLim.SeriesName = setPointStr;

                    upperErrLim.AddPoint(BxChartControl1.BottomMinimumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading);
                    upperErrLim.AddPoint(BxChartControl1.BottomMaximumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading);

                    lowerErrLim.AddPoint(BxChartControl1.BottomMinimumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading);
                    lowerErrLim.AddPoint(BxChartControl1.BottomMaximumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading);
                }

                BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);

            }
            else
            {
                // Scale functions take their limits from the stepped scale-error tables instead of
                // ErrorLimitCoordinates.
                if (eventData.InstruFunction.IsScale())
                {
                    AddErrorLimitToScaleGraph(eventData);
                }
                else
                {
                    string errLimitStr = TalbedexLang.LangMan.GetuniversalText("graph_ErrLimit", "Error Limit");
                    upperErrLim.SeriesName = errLimitStr;
                    lowerErrLim.SeriesName = errLimitStr;

                    double maxErrLim = 0;
                    // ErrorLimitCoordinates(200) yields x and limit pairs; each limit is drawn at
                    // +y and -y. maxErrLim keeps the largest y and starts at 0, so it is never
                    // negative. Example: a peak limit of 0.25 with factor 2 fixes the left axis at
                    // -0.5 to 0.5.
                    foreach (double[] coordinates in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
                    {
                        maxErrLim = Math.Max(coordinates[1], maxErrLim);

                        upperErrLim.AddPoint(coordinates[0], coordinates[1]);
                        lowerErrLim.AddPoint(coordinates[0], -coordinates[1]);
                    }

                    // Fixed scaling sets the bottom axis to the input range and the left axis to
                    // the widened peak limit.
                    if (autoScale == false)
                    {
                        BxChartControl1.LeftAutomaticMinMax = false;
                        BxChartControl1.BottomMinMaxValues((double)eventData.InstruFunction.Input.Range.Low, (double)eventData.InstruFunction.Input.Range.High);
                        BxChartControl1.LeftMinMaxValues(dErrorGraphScaling * (-maxErrLim), dErrorGraphScaling * maxErrLim);
                    }
                    else
                    {
                        BxChartControl1.LeftAutomaticMinMax = true;
                    }
                    
                    // The bottom axis is set to the input range in both cases.
                    BxChartControl1.BottomMinMaxValues((double)eventData.InstruFunction.Input.Range.Low, (double)eventData.InstruFunction.Input.Range.High);
                    BxChartControl1.LeftFormatString = Helpfuncs.SetFormatString(eventData.CalnProcedure.ErrLimits.Resolution);

                    BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                    // AddSeries returns the index of the added series; hiding the lower curve's
                    // legend text leaves one legend entry per limit pair.
                    int noOfSeries = BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);
                    BxChartControl1.SetLegendTextVisibility(noOfSeries, false);

                    // Tolerance for  'Adjust If'
                    if (eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf.IsIllegalValue == false &&
                        (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf != 0.0)
                    {
                        // Each optional tolerance is drawn only when its value is legal and
                        // non-zero, as the error-limit curve scaled by that value: a limit of 0.25
                        // with Adjust If 0.8 gives a band of plus and minus 0.2. New series
                        // objects are created because the first pair is already in the collection.
                        upperErrLim = new BxSeries();
                        lowerErrLim = new BxSeries();

                        string adjustIfStr = TalbedexLang.LangMan.GetuniversalText("graph_AdjustIf", "Adjust If");
                        upperErrLim.SeriesName = adjustIfStr;
                        lowerErrLim.SeriesName = adjustIfStr;
                        upperErrLim.LineColor = Color.Brown;
                        upperErrLim.LineWidth = 1;
                        upperErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;

                        lowerErrLim.LineColor = Color.Brown;
                        lowerErrLim.LineWidth = 1;
                        lowerErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;

                        foreach (double[] coordinates in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
                        {
                            upperErrLim.AddPoint(coordinates[0], coordinates[1] * (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf);
                            lowerErrLim.AddPoint(coordinates[0], -coordinates[1] * (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf);
                        }

                        BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                        noOfSeries = BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);
                        BxChartControl1.SetLegendTextVisibility(noOfSeries, false);
                    }

                    // Tolerance for  'Adjust To'
                    if (eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo.IsIllegalValue == false &&
                        (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo != 0.0)
                    {
                        // Same construction as Adjust If, with the Adjust To factor and a
                        // sandy-brown dash-dot line.
                        upperErrLim = new BxSeries();
                        lowerErrLim = new BxSeries();

                        string doNotAdjustToStr = TalbedexLang.LangMan.GetuniversalText("graph_AdjustTo", "Adjust To");
                        upperErrLim.SeriesName = doNotAdjustToStr;
                        lowerErrLim.SeriesName = doNotAdjustToStr;
                        upperErrLim.LineColor = Color.SandyBrown;
                        upperErrLim.LineWidth = 1;
                        upperErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;

                        lowerErrLim.LineColor = Color.SandyBrown;
                        lowerErrLim.LineWidth = 1;
                        lowerErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;

                        foreach (double[] coordinates in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
                        {
                            upperErrLim.AddPoint(coordinates[0], coordinates[1] * (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo);
                            lowerErrLim.AddPoint(coordinates[0], -coordinates[1] * (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo);
                        }

                        BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                        noOfSeries = BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);
                        BxChartControl1.SetLegendTextVisibility(noOfSeries, false);
                    }

                    // Tolerance for  'Do Not Adjust If'
                    if (eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf.IsIllegalValue == false &&
                        (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf != 0.0)
                    {
                        // Same construction again for Do Not Adjust If, in chocolate; these
                        // tolerance curves are added after the main limit pair.
                        upperErrLim = new BxSeries();
                        lowerErrLim = new BxSeries();

                        string doNotAdjustToStr = TalbedexLang.LangMan.GetuniversalText("graph_NotAdjustIf", "Do Not Adjust If");
                        upperErrLim.SeriesName = doNotAdjustToStr;
                        lowerErrLim.SeriesName = doNotAdjustToStr;
                        upperErrLim.LineColor = Color.Chocolate;
                        upperErrLim.LineWidth = 1;
                        upperErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;

                        lowerErrLim.LineColor = Color.Chocolate;
                        lowerErrLim.LineWidth = 1;
                        lowerErrLim.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;

                        foreach (double[] coordinates in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
                        {
                            upperErrLim.AddPoint(coordinates[0], coordinates[1] * (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf);
                            lowerErrLim.AddPoint(coordinates[0], -coordinates[1] * (double)eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf);
                        }

                        BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                        noOfSeries = BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);
                        BxChartControl1.SetLegendTextVisibility(noOfSeries, false);
                    }
                }
            }

            // Applies to every branch, so after this call the chart keeps the ranges set above, or
            // its earlier ranges where none were set.
            BxChartControl1.LeftAutomaticMinMax = false;
            BxChartControl1.TopAutomaticMinMax = false;
            BxChartControl1.RightAutomaticMinMax = false;
            BxChartControl1.BottomAutomaticMinMax = false;
        }

        /// <summary>
        /// Draws the scale error bands. When the procedure has ServiceErrors, a half-height band
        /// (divider 2, brown dashed) is drawn first, then the full band (divider 1, blue dotted).
        /// The left axis is fixed at plus and minus the scaling factor times the value the full
        /// band returns for its last step.
        /// </summary>
        private void AddErrorLimitToScaleGraph(EventResult eventData)
        {
            if (((CalnProcedureScale)eventData.CalnProcedure).ServiceErrors)
            {
                // The half band's return value is discarded; only the full band sets the axis
                // range.
                AddErrorLimitToScaleGraph(eventData, 2);
            }

            double maxErrLim = AddErrorLimitToScaleGraph(eventData, 1);
            BxChartControl1.LeftMinMaxValues(dErrorGraphScaling * (-maxErrLim), dErrorGraphScaling * maxErrLim);
        }

        /// <summary>
        /// Builds a stepped band from the procedure's scale tables. Step k spans ScaleErrorRange k
        /// to k+1, the first starting at the input range low, at height RejectIfScaleError k
        /// divided by divider. Vertical segments join the steps at each boundary. Example: low 0,
        /// high 100, range2 50, range3 200, reject1 0.1, reject2 0.2 give 0.1 on 0 to 50, 0.2 on 50
        /// to 100, and return 0.2.
        /// </summary>
        private double AddErrorLimitToScaleGraph(EventResult eventData, int divider)
        {
            BxSeries upperErrLim = new BxSeries();
            BxSeries lowerErrLim = new BxSeries();

            double MinValue = 0;
            double MaxValue = 0;
            double MpeValue = 0;
            int lineWidth = 0;
            System.Drawing.Drawing2D.DashStyle lineStyle;
            Color lineColor;

            // Divider 2 marks the half band; any other divider gets the full band's style.
            if (divider == 2)
            {
                lineStyle = System.Drawing.Drawing2D.DashStyle.Dash;
                lineWidth = 1;
                lineColor = Color.Brown;
            }
            else
            {
                lineStyle = System.Drawing.Drawing2D.DashStyle.Dot;
                lineWidth = 2;
                lineColor = Color.Blue;
            }

            // The bottom axis is fixed to the input range before any band is drawn.
            BxChartControl1.BottomMinMaxValues(eventData.InstruFunction.Input.Range.Low.Reading, eventData.InstruFunction.Input.Range.High.Reading);

            int noOfSeries;
            // The reject index runs one behind the range index, so reject value k pairs with the
            // step ending at range k+1.
            int indexRejectScaleError = 1;
            int indexMpeScaleError = 2;

            MinValue = (double)eventData.InstruFunction.Input.Range.Low;
            MaxValue = GetScaleErrorRange(eventData, indexMpeScaleError);
            MpeValue = GetRejectIfScaleError(eventData, indexRejectScaleError);

            bool bFirstLayer = true;
            // Left labels use the local SetFormatString with the largest MPE resolution, not the
            // Helpfuncs variant used elsewhere.
            BxChartControl1.LeftFormatString = SetFormatString(((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.ErrorCalculation.GetMaxMPEResolution(eventData));
            do
            {
                // From the second pass on, a vertical segment at the previous step's end joins the
                // old height to the new one. The next step's range and value are read only after
                // that.
                if (!bFirstLayer)
                {
                    double stepMpeValue = GetRejectIfScaleError(eventData, indexRejectScaleError);

                    upperErrLim.AddPoint(MaxValue, MpeValue / divider);
                    upperErrLim.AddPoint(MaxValue, stepMpeValue / divider);

                    lowerErrLim.AddPoint(MaxValue, -MpeValue / divider);
                    lowerErrLim.AddPoint(MaxValue, -stepMpeValue / divider);

                    upperErrLim.LineColor = lineColor;
                    upperErrLim.LineWidth = lineWidth;
                    upperErrLim.LineStyle = lineStyle;

                    lowerErrLim.LineColor = lineColor;
                    lowerErrLim.LineWidth = lineWidth;
                    lowerErrLim.LineStyle = lineStyle;

                    // Points accumulate in the same two series objects, which are passed to
                    // AddSeries again on every pass.
                    noOfSeries = BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                    BxChartControl1.SetLegendTextVisibility(noOfSeries, false);
                    noOfSeries = BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);
                    BxChartControl1.SetLegendTextVisibility(noOfSeries, false);

                    MinValue = GetScaleErrorRange(eventData, indexMpeScaleError - 1);
                    MaxValue = GetScaleErrorRange(eventData, indexMpeScaleError);
                    MpeValue = GetRejectIfScaleError(eventData, indexRejectScaleError);
                }


                // Clamps the step end to the input high. This also catches NaN and the
                // double.MaxValue returned for an index past 10, which ends the loop.
                if (MaxValue > (double)eventData.InstruFunction.Input.Range.High || double.IsNaN(MaxValue))
                {
                    MaxValue = (double)eventData.InstruFunction.Input.Range.High;
                }


                upperErrLim.AddPoint(MinValue, MpeValue / divider);
                upperErrLim.AddPoint(MaxValue, MpeValue / divider);

                lowerErrLim.AddPoint(MinValue, -MpeValue / divider);
                lowerErrLim.AddPoint(MaxValue, -MpeValue / divider);

                upperErrLim.LineColor = lineColor;
                upperErrLim.LineWidth = lineWidth;
                upperErrLim.LineStyle = lineStyle;

                lowerErrLim.LineColor = lineColor;
                lowerErrLim.LineWidth = lineWidth;
                lowerErrLim.LineStyle = lineStyle;

                noOfSeries = BxChartControl1.SeriesCollection.AddSeries(upperErrLim);
                BxChartControl1.SetLegendTextVisibility(noOfSeries, false);
                noOfSeries = BxChartControl1.SeriesCollection.AddSeries(lowerErrLim);
                BxChartControl1.SetLegendTextVisibility(noOfSeries, false);

                bFirstLayer = false;
                indexRejectScaleError++;
                indexMpeScaleError++;
            }
            while (MaxValue < (double)eventData.InstruFunction.Input.Range.High);
            // MpeValue holds the last step's reject value before division.
            return MpeValue;
        }

        /// <summary>
        /// Builds a numeric format with resolution decimal places: 3 gives 0.000, while 0 or a
        /// negative value gives 0.
        /// </summary>
        private string SetFormatString(int resolution)
        {
            string formatStr = "0";
            if (resolution > 0)
            {
                formatStr += ".";
            }

            for (int counter = 0; counter < resolution; counter++)
            {
                formatStr += "0";
            }

            return formatStr;
        }

        /// <summary>
        /// Maps index 1 to 10 to the matching RejectIfScaleError value; any other index gives 0.
        /// The procedure must be a CalnProcedureScale or the cast throws.
        /// </summary>
        private double GetRejectIfScaleError(EventResult eventData, int index)
        {
            switch (index)
            {
                case 1: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError1;
                case 2: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError2;
                case 3: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError3;
                case 4: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError4;
                case 5: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError5;
                case 6: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError6;
                case 7: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError7;
                case 8: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError8;
                case 9: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError9;
                case 10: return (double)((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError10;
                default: return 0;
            }
        }

        /// <summary>
        /// Maps index 1 to 10 to the matching ScaleErrorRange; other indexes give double.MaxValue,
        /// which AddErrorLimitToScaleGraph clamps to the input high to end its loop.
        /// </summary>
        private double GetScaleErrorRange(EventResult eventData, int index)
        {
            switch (index)
            {
                case 1: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange1;
                case 2: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange2;
                case 3: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange3;
                case 4: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange4;
                case 5: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange5;
                case 6: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange6;
                case 7: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange7;
                case 8: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange8;
                case 9: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange9;
                case 10: return ((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange10;
                default: return double.MaxValue;
            }
        }

        /// <summary>
        /// Must run before any series is added. It hides the chart, suspends layout on the control
        /// and on the chart, deletes all series and resets the color countdown.
        /// </summary>
        protected void BeginUpdate()
        {
            BxChartControl1.Visible = false;
            this.SuspendLayout();
            BxChartControl1.SuspendLayout();

            BxChartControl1.SeriesCollection.DeleteAll();


            colorIndex = 0;
        }

        /// <summary>
        /// Undoes BeginUpdate: resumes layout on the control and on the chart, then shows the chart
        /// again.
        /// </summary>
        protected void EndUpdate()
        {
            this.ResumeLayout();
            BxChartControl1.ResumeLayout();
            BxChartControl1.Visible = true;
        }

        /// <summary>
        /// Returns the color for index and decrements colorIndex as a side effect, whatever the
        /// index. Indexes 1 to 8 map to fixed colors; 0, negative values and anything above 8 give
        /// black. With more than eight series, the first ones drawn are therefore black.
        /// </summary>
        private Color getNextColor(int index)
        {
            switch (index)
            {
                case 1: 
                    colorIndex--;
                    return Color.Green;
                case 2: 
                    colorIndex--;
                    return Color.Red;
                case 3: 
                    colorIndex--;
                    return Color.Blue;
                case 4: 
                    colorIndex--;
                    return Color.DeepPink;
                case 5: 
                    colorIndex--;
                    return Color.Yellow;
                case 6: 
                    colorIndex--;
                    return Color.Cyan;
                case 7: 
                    colorIndex--;
                    return Color.Orange;
                case 8: 
                    colorIndex--;
                    return Color.Brown;
                default: 
                    colorIndex--;
                    return Color.Black;
            }
        }
        #region Component Designer generated code
        /// <summary>
        /// Disposes the designer container when managed resources are being disposed, then lets the
        /// base control dispose its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-built layout: creates the chart and anchors it to all four sides so it resizes
        /// with the control. It also sets default axes, fonts and legend, which SetData and
        /// AddErrorLimitToGraph partly override.
        /// </summary>
        private void InitializeComponent()
        {
            this.BxChartControl1 = new BxChartControlLibrary.BxChartControl();
            this.SuspendLayout();
            // 
            // BxChartControl1
            // 
            this.BxChartControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.BxChartControl1.BottomAutomaticMinMax = true;
            this.BxChartControl1.BottomAxisLabel = "Axis label";
            this.BxChartControl1.BottomAxisLabelRotation = 0;
            this.BxChartControl1.BottomAxisVisible = true;
            this.BxChartControl1.BottomBackColor = System.Drawing.SystemColors.Control;
            this.BxChartControl1.BottomFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.BottomForeColor = System.Drawing.SystemColors.ControlText;
            this.BxChartControl1.BottomFormatString = "0.00";
            this.BxChartControl1.BottomGridCount = 7;
            this.BxChartControl1.BottomGridLinesVisible = true;
            this.BxChartControl1.BottomGridPenColor = System.Drawing.Color.DarkGray;
            this.BxChartControl1.BottomGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash;
            this.BxChartControl1.BottomGridPenWidth = 1F;
            this.BxChartControl1.BottomLabelColor = System.Drawing.Color.Black;
            this.BxChartControl1.BottomLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.BxChartControl1.BottomLabelVisible = true;
            this.BxChartControl1.BottomMaximumValue = 1;
            this.BxChartControl1.BottomMinimumValue = 0;
            this.BxChartControl1.BottomRotateGridLabels = 0;
            this.BxChartControl1.BottomTimeDateAxis = false;
            this.BxChartControl1.BottomZeroLineWidthIncrease = 0F;
            this.BxChartControl1.ChartBackColor = System.Drawing.Color.White;
            this.BxChartControl1.HeaderColor = System.Drawing.SystemColors.ControlText;
            this.BxChartControl1.HeaderFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.HeaderText = "Header text";
            this.BxChartControl1.HeaderVisible = false;
            this.BxChartControl1.LeftAutomaticMinMax = true;
            this.BxChartControl1.LeftAxisLabel = "Axis label";
            this.BxChartControl1.LeftAxisLabelRotation = 270;
            this.BxChartControl1.LeftAxisVisible = true;
            this.BxChartControl1.LeftBackColor = System.Drawing.SystemColors.Control;
            this.BxChartControl1.LeftFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.LeftForeColor = System.Drawing.SystemColors.ControlText;
            this.BxChartControl1.LeftFormatString = "0.00";
            this.BxChartControl1.LeftGridCount = 5;
            this.BxChartControl1.LeftGridLinesVisible = true;
            this.BxChartControl1.LeftGridPenColor = System.Drawing.Color.Gray;
            this.BxChartControl1.LeftGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash;
            this.BxChartControl1.LeftGridPenWidth = 1F;
            this.BxChartControl1.LeftLabelColor = System.Drawing.Color.Black;
            this.BxChartControl1.LeftLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.LeftLabelVisible = true;
            this.BxChartControl1.LeftMaximumValue = 1;
            this.BxChartControl1.LeftMinimumValue = 0;
            this.BxChartControl1.LeftRotateGridLabels = 0;
            this.BxChartControl1.LeftTimeDateAxis = false;
            this.BxChartControl1.LeftZeroLineWidthIncrease = 1F;
            this.BxChartControl1.LegendBackColor = System.Drawing.SystemColors.Info;
            this.BxChartControl1.LegendFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.LegendFontColor = System.Drawing.SystemColors.ControlText;
            this.BxChartControl1.LegendType = BxChartControlLibrary.Legend_Type.Right;
            this.BxChartControl1.LegendVisible = true;
            this.BxChartControl1.Location = new System.Drawing.Point(10, 16);
            this.BxChartControl1.Name = "BxChartControl1";
            this.BxChartControl1.RightAutomaticMinMax = true;
            this.BxChartControl1.RightAxisLabel = "Axis label";
            this.BxChartControl1.RightAxisLabelRotation = 270;
            this.BxChartControl1.RightAxisVisible = true;
            this.BxChartControl1.RightBackColor = System.Drawing.SystemColors.Control;
            this.BxChartControl1.RightFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.RightForeColor = System.Drawing.SystemColors.ControlText;
            this.BxChartControl1.RightFormatString = "0.00";
            this.BxChartControl1.RightGridCount = 5;
            this.BxChartControl1.RightGridLinesVisible = true;
            this.BxChartControl1.RightGridPenColor = System.Drawing.Color.Black;
            this.BxChartControl1.RightGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid;
            this.BxChartControl1.RightGridPenWidth = 1F;
            this.BxChartControl1.RightLabelColor = System.Drawing.Color.Black;
            this.BxChartControl1.RightLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.BxChartControl1.RightLabelVisible = true;
            this.BxChartControl1.RightMaximumValue = 1;
            this.BxChartControl1.RightMinimumValue = 0;
            this.BxChartControl1.RightRotateGridLabels = 0;
            this.BxChartControl1.RightTimeDateAxis = false;
            this.BxChartControl1.RightZeroLineWidthIncrease = 1F;
            this.BxChartControl1.ShowEditorForms = false;
            this.BxChartControl1.Size = new System.Drawing.Size(779, 376);
            this.BxChartControl1.TabIndex = 1;
            this.BxChartControl1.TopAutomaticMinMax = true;
            this.BxChartControl1.TopAxisLabel = "Axis label";
            this.BxChartControl1.TopAxisLabelRotation = 0;
            this.BxChartControl1.TopAxisVisible = true;
            this.BxChartControl1.TopBackColor = System.Drawing.SystemColors.Control;
            this.BxChartControl1.TopFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.BxChartControl1.TopForeColor = System.Drawing.SystemColors.ControlText;
            this.BxChartControl1.TopFormatString = "0.00";
            this.BxChartControl1.TopGridCount = 7;
            this.BxChartControl1.TopGridLinesVisible = true;
            this.BxChartControl1.TopGridPenColor = System.Drawing.Color.Black;
            this.BxChartControl1.TopGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid;
            this.BxChartControl1.TopGridPenWidth = 1F;
            this.BxChartControl1.TopLabelColor = System.Drawing.Color.Black;
            this.BxChartControl1.TopLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.BxChartControl1.TopLabelVisible = true;
            this.BxChartControl1.TopMaximumValue = 1;
            this.BxChartControl1.TopMinimumValue = 0;
            this.BxChartControl1.TopRotateGridLabels = 0;
            this.BxChartControl1.TopTimeDateAxis = false;
            this.BxChartControl1.TopZeroLineWidthIncrease = 0F;
            // 
            // ResultGraphUI
            // 
            this.Controls.Add(this.BxChartControl1);
            this.Location = new System.Drawing.Point(10, 0);
            this.Name = "ResultGraphUI";
            this.Size = new System.Drawing.Size(800, 400);
            this.ResumeLayout(false);

        }
        #endregion
    }
}
