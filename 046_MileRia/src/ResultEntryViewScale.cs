/*
 * Shows and edits the result points of a scale calibration: a grid of points beside an error
 * chart, with environment data docked below. Rendering starts in UpdateGridAndGraphWithValues,
 * which resets the chart and calls UpdateUIWithRowValues for each point. That method fills the
 * grid cells and also writes derived values back into the point: weight sums, pruned calibrator
 * and module IDs, and uncertainties. Grid edits go through gridControl1_ValidateEditEvent into the
 * ResultPointsListScale, and then every row is recalculated. The handler's before and after
 * repeat-changed events save the UI into the outgoing repeat and then draw the incoming one. Much
 * of the logic reads _handler.CurrentCalnResult rather than its arguments.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;
using RenmeNia;
using NorroRio;
using ValleRo;
using ValleRo.RenleRo;
using User = ValleRo.RenleRo.User;
using Calibrator = ValtaRa.Calibrator;
using ValtaRa;
using Constants = ValtaRa.Constants;
using SytaFen;
using Helpers = SytaFen.Helpers;
using TalbedexLang;
using BxChartControlLibrary;

namespace MileRia
{
    /// <summary>
    /// Regular result UI container.
    /// </summary>
    public class ResultEntryViewScale : ResultEntryViewBase
    {
        /// <summary>
        /// Point appended by gridControl1_AfterAddNewRowEvent. The before-add and before-change row
        /// handlers compare a row's index with this point's index. They refuse a further new row,
        /// or remove this point again, while its input or output cell is still empty.
        /// </summary>
        private ResultPointScale lastAddedTestPoint;
        /// <summary>
        /// The protected constructor creates these columns. Their position in the grid comes from
        /// the AddRange order there, not from the field order. Saved column widths in
        /// ControlLocation are stored and applied by that grid position.
        /// </summary>
        private NorroRio.Column pointColumn;
        private NorroRio.Column nominalColumn;
        private NorroRio.Column inputColumn;
        private NorroRio.Column outputColumn;
        private NorroRio.Column errorColumn;
        private NorroRio.Column inCalColumn;
        private NorroRio.Column inModuleColumn;
        private NorroRio.Column inUncertColumn;
        private NorroRio.Column tareWeightColumn;
        private NorroRio.Column substitutionLoadColumn;
        private NorroRio.Column substitutionLoadUncertaintyColumn;
        private NorroRio.Column additionalWeightColumn;
        private NorroRio.Column outUncertColumn;
        private NorroRio.Column inResolColumn;
        private NorroRio.Column outResolColumn;
        private NorroRio.Column instructionColumn;
        private NorroRio.Column noteColumn;
        /// <summary>
        /// Environment and user panel docked at the bottom. It supplies the user properties and the
        /// Date that a changed grid value refreshes. It also copies its fields into repeat and
        /// event results.
        /// </summary>
        private EnvData envData1;
        private System.Windows.Forms.Panel panResultEntry;
        private NorroRio.GridControl gridControl1;
        private System.Windows.Forms.Splitter splitGraph;
        private System.Windows.Forms.Panel panGraph;
        private System.Windows.Forms.Button butGraphSize;
        private BxChartControlLibrary.BxChartControl bxChartControl1;
        /// <summary>
        /// Read in LoadCalibratorsList to pick the base overload. While false, calibrator module
        /// lists are reloaded when rows are drawn and when the module drop-down opens.
        /// </summary>
        private bool getAllCalibratorSpecs;
        /// <summary>
        /// Optional picture set through SetEccPicture. For eccentricity repeats it is laid exactly
        /// over the chart; for other repeats it is hidden behind it.
        /// </summary>
        private System.Windows.Forms.PictureBox eccPicture;
        /// <summary>
        /// Assigned only by the public constructor, after the chained protected constructor has
        /// finished, so code run from the protected constructor must not read it. It supplies the
        /// calibrator sort order, the auto-scale flag, the graph scaling multiplier and the
        /// overdue-warning switch.
        /// </summary>
        private EntrySettings _entrySettings;
        private System.ComponentModel.Container components;

        /// <summary>
        /// Method is used for getting the event result from the UI.
        /// </summary>
        /// <returns></returns>
        public override EventResult GetEventResult()
        {
            // UpdateUIWithRowValues reads repeat type, phase and USP41 mode from
            // _handler.CurrentCalnResult. The loop below therefore makes each repeat current in
            // turn so that its points are recalculated under its own settings. The original is
            // kept so it can be restored afterwards.
            var originalResult = _handler.CurrentCalnResult;

            // Each pass redraws the grid and chart with that repeat. This is a side effect: the
            // final call below leaves the view on the original repeat again.
            foreach (CalnRepeatResult myResult in repeatBar1.EventResult.Repeats)
            {
                _handler.CurrentCalnResult = myResult;
                UpdateGridAndGraphWithValues(myResult, true);
            }
            // Restores the repeat that was current on entry and redraws it. Without this the view
            // would be left showing the last repeat in the list.
            _handler.CurrentCalnResult = originalResult;
            
            UpdateGridAndGraphWithValues(_handler.CurrentCalnResult, true);
            // UI data is copied into the current repeat and into the event only after all points
            // are recalculated. ClearEmptyPointFromBottom then trims trailing empty points before
            // the event result is returned.
            UpdateGeneralDataWithUI(_handler.CurrentCalnResult);
            UpdateEventDataWithUI(repeatBar1.EventResult);
            repeatBar1.EventResult.ClearEmptyPointFromBottom();

            return repeatBar1.EventResult;
        }

        /// <summary>
        /// User array.
        /// </summary>
        public override User[] UserArray
        {
            get
            {
                // The user list and selection live in envData1; these properties only pass values
                // through to it.
                return this.envData1.UserArray;
            }
            set
            {
                this.envData1.UserArray = value;
            }
        }
        /// <summary>
        /// Selected user.
        /// </summary>
        public override User SelectedUser
        {
            get
            {
                return this.envData1.SelectedUser;
            }
            set
            {
                this.envData1.SelectedUser = value;
            }
        }

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="hhandler">Main form handler.</param>
        public ResultEntryViewScale(IInstrumentServices instrumentServices,
            ICalibratorServices calibratorServices,
            EntrySettings settings,
            Handler hhandler)
            : this(hhandler)
        {
            // The chained protected constructor has already built the grid and subscribed to
            // handler events by this point. The services stored here are needed by
            // LoadCalibratorsList and the module drop-down handler, so those must not run before
            // construction completes.
            _handler = hhandler;
            _instrumentServices = instrumentServices;
            _calibratorServices = calibratorServices;
            // The environment-conditions view shared through the handler receives the same
            // instrument services. It takes its field visibility from the same settings that the
            // bottom panel receives.
            _handler.EnvConditionsView.InstrumentServices = instrumentServices;
            _handler.EnvConditionsView.SetFieldVisibleSettings(settings, false, true);
            envData1.setSettings(settings);
            _entrySettings = settings;
            
        }
        /// <summary>
        /// Sets the picture box shown for eccentricity results.
        /// </summary>
        public void SetEccPicture(PictureBox EccPicture)
        {
            // Only the reference is stored here. Position, size and visibility are set on each
            // redraw in UpdateGridAndGraphWithValues.
            this.eccPicture = EccPicture;
        }
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="hhandler">Main form handler.</param>
        protected ResultEntryViewScale(Handler hhandler)
            : base(hhandler)
        {
            // InitializeComponent builds the child controls, and envData1 is created with
            // _handler. The handler subscriptions that follow need _handler as well, so these
            // steps must stay after base(hhandler).
            InitializeComponent();
            
            // Before-change copies the UI into the outgoing repeat result; after-change draws the
            // incoming one. Together they keep entered environment data with the repeat it was
            // typed for.
            _handler.AfterCalnRepeatResultChangedEvent += new System.EventHandler(this.Handler_AfterCalnRepeatResultChangedEvent);
            _handler.BeforeCalnRepeatResultChangedEvent += new System.EventHandler(this.Handler_BeforeCalnRepeatResultChangedEvent);

            // Captions come from LangMan with English fallbacks. SetColumnCaptions later rebuilds
            // most of them with a second line holding the unit in brackets.
            string inUncertCaption = LangMan.GetuniversalText("grid_input_uncert_caption", "Input Uncertainty");
            string outUncertCaption = LangMan.GetuniversalText("grid_output_uncert_caption", "Output Uncertainty");
            string inResoltCaption = LangMan.GetuniversalText("grid_input_resolution", "Input Resolution");
            string outResolCaption = LangMan.GetuniversalText("grid_output_resolution", "Output Resolution");
            string inputModuleCaption = LangMan.GetuniversalText("grid_weightset_caption", "Weight Set");
            string outputModuleCaption = LangMan.GetuniversalText("grid_weights_caption", "Weights");
            string instructionCaption = LangMan.GetuniversalText("grid_instruction", "Instruction");
            string noteCaption = LangMan.GetuniversalText("grid_note", "Note");
            string tareWeight = LangMan.GetuniversalText("grid_tareweight", "Tare Weight");
            string substitutionLoad = LangMan.GetuniversalText("grid_substitutionload", "Substitution Load");
            string substitutionLoadUncertainty = LangMan.GetuniversalText("grid_substitutionload_uncertainty", "Substitution Load Uncertainty");
            string additionalWeight = LangMan.GetuniversalText("grid_additionalweight", "Additional Weight"); 

            // Grey read-only columns show values computed in UpdateUIWithRowValues. White columns
            // (output, tare, substitution load and its uncertainty, additional weight,
            // calibrators, modules, note) take user input. ValidateEditEvent also cancels edits on
            // the error, resolution and uncertainty columns.
            pointColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_point", "Point"), 32);
            pointColumn.BackColor = Color.WhiteSmoke;
            pointColumn.ReadOnly = true;

            nominalColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_nominal_caption", "Nominal Value"), 64, typeof(string));
            nominalColumn.BackColor = Color.WhiteSmoke;
            nominalColumn.ReadOnly = true;
  
            inputColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_input_caption", "Input"), 64, typeof(string));
            inputColumn.BackColor = Color.WhiteSmoke;
            inputColumn.ReadOnly = true;

            outputColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_output_caption", "Output"), 64, typeof(string));
            
            errorColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_error", "Error"), 84, typeof(string));
            errorColumn.BackColor = Color.WhiteSmoke;
            errorColumn.ReadOnly = true;

            // Multi-select column of Calibrator objects restricted to its selection list.
            // LoadCalibratorsList assigns the list, and rows store ArrayLists of the chosen
            // calibrators.
            inCalColumn = new NorroRio.Column(inputModuleCaption, 128);
            inCalColumn.DataType = typeof(Calibrator);
            inCalColumn.CheckedSelectionListOnly = true;
            // Multi-select column of MeasModule objects. Its selection list is built in the
            // drop-down handler from the modules of the row's selected calibrators.
            inModuleColumn = new NorroRio.Column(outputModuleCaption, 128);
            inModuleColumn.DataType = typeof(MeasModule);
            inModuleColumn.CheckedSelectionListOnly = true;

            inUncertColumn = new NorroRio.Column(inUncertCaption, 64);
            inUncertColumn.DataType = typeof(string);
            inUncertColumn.BackColor = Color.WhiteSmoke;
            inUncertColumn.ReadOnly = true;

            tareWeightColumn = new NorroRio.Column(tareWeight, 64);
            tareWeightColumn.DataType = typeof(string);

            substitutionLoadColumn = new NorroRio.Column(substitutionLoad, 64);
            substitutionLoadColumn.DataType = typeof(string);

            substitutionLoadUncertaintyColumn = new NorroRio.Column(substitutionLoadUncertainty, 64);
            substitutionLoadUncertaintyColumn.DataType = typeof(string);

            additionalWeightColumn = new NorroRio.Column(additionalWeight, 64);
            additionalWeightColumn.DataType = typeof(string);

            outUncertColumn = new NorroRio.Column(outUncertCaption, 64);
            outUncertColumn.DataType = typeof(string);
            outUncertColumn.BackColor = Color.WhiteSmoke;
            outUncertColumn.ReadOnly = true;

            inResolColumn = new NorroRio.Column(inResoltCaption, 64);
            inResolColumn.DataType = typeof(string);
            inResolColumn.BackColor = Color.WhiteSmoke;
            inResolColumn.ReadOnly = true;

            outResolColumn = new NorroRio.Column(outResolCaption, 64);
            outResolColumn.DataType = typeof(string);
            outResolColumn.BackColor = Color.WhiteSmoke;
            outResolColumn.ReadOnly = true;

            // Filled from each CalnPoint.Remark of the procedure when the grid is drawn. Truncated
            // text is marked, and a double-click opens the full text through
            // GridControl1_LongTextDoubleClickedEvent.
            instructionColumn = new NorroRio.Column(instructionCaption, 128, typeof(string));
            instructionColumn.DataType = typeof(string);
            instructionColumn.BackColor = Color.WhiteSmoke;
            instructionColumn.ReadOnly = true;
            instructionColumn.IndicateTruncatedContent = true;

            noteColumn = new NorroRio.Column(noteCaption, 128, typeof(string));
            noteColumn.IndicateTruncatedContent = true;
   

            // Columns are added inside one BeginUpdate/EndUpdate pair. The 42-pixel caption height
            // leaves room for the two-line "name, [unit]" captions set by SetColumnCaptions.
            gridControl1.BeginUpdate();
            gridControl1.Columns.AddRange(new NorroRio.Column[] { pointColumn, nominalColumn, inCalColumn, inModuleColumn,  substitutionLoadColumn, tareWeightColumn, additionalWeightColumn, inputColumn, outputColumn, errorColumn, inUncertColumn, outUncertColumn, substitutionLoadUncertaintyColumn, inResolColumn, outResolColumn, instructionColumn, noteColumn });
            gridControl1.CurrentRowCount = 10;
            gridControl1.CaptionHeight = 42;
            gridControl1.EndUpdate();
            // The initial width is the minimum grid width plus 25. With the default widths the
            // minimum is 32 + 64 + 64 + 84 + 2 = 246, so the grid starts 271 wide.
            this.gridControl1.Width = GetGridMinSize() + 25;
            gridControl1.CaptionBackColor = Color.WhiteSmoke;
            
            gridControl1.EditingEnabled = true;
            gridControl1.LongTextDoubleClickedEvent += GridControl1_LongTextDoubleClickedEvent;
            // The splitter cannot shrink the grid below a third of its starting width. With the
            // default widths that is 271 / 3 = 90 in integer division.
            splitGraph.MinSize = this.gridControl1.Width / 3;

        }


        /// <summary>
        /// Picks the base overload by getAllCalibratorSpecs, taking the sort order from
        /// _entrySettings.
        /// </summary>
        internal override void LoadCalibratorsList(ValtaRa.Constants.CalibratorSortOrder calibratorSortOrder)
        {
            if (this.getAllCalibratorSpecs)
            {
                base.LoadCalibratorsList(_entrySettings.CalibratorSortOrder);
            }
            else
            {
                base.LoadCalibratorsList(true, true, _entrySettings.CalibratorSortOrder);
            }
            // The freshly loaded list becomes the calibrator column's choices and is also handed
            // to _instrumentServices. The module drop-down repeats the same two steps after
            // reloading modules.
            this.inCalColumn.SelectionList = this.CalibratorList;
            // save calibratorlist to IInstrumentServices object
            _instrumentServices.SetCalibList(CalibratorList);
        }


        /// <summary>
        /// Returns the nominal values, as strings, for the repeat type of CRR, taken from the scale
        /// procedure's point list for that type. ToSpan is applied against the output range when
        /// the points reference the output side, and against the input range otherwise. Any other
        /// repeat type gives an empty list, so the nominal column stays blank. The result is
        /// indexed by grid row in UpdateUIWithRowValues.
        /// </summary>
        System.Collections.ArrayList CreatePoints(CalnProcedureScale scale, CalnRepeatResult CRR)
        {
            ArrayList points = new ArrayList();
            CalnPointsList nominalPoints;
            if (CRR.RepeatType == Constants.RepeatTypes.Linearity)
            {
                nominalPoints = scale.LinearityCalnPoints.ToSpan(((CalnProcedure)scale).CalnPointsRef == Constants.EntityRoles.Output ? ((CalnProcedure)scale).InstruFunction.Output.Range : ((CalnProcedure)scale).InstruFunction.Input.Range);
            }
            else if (CRR.RepeatType == Constants.RepeatTypes.Eccentricity)
            {
                nominalPoints = scale.EccentricityCalnPoints.ToSpan(((CalnProcedure)scale).CalnPointsRef == Constants.EntityRoles.Output ? ((CalnProcedure)scale).InstruFunction.Output.Range : ((CalnProcedure)scale).InstruFunction.Input.Range);
            }
            else if (CRR.RepeatType == Constants.RepeatTypes.Repeatability)
            {
                nominalPoints = scale.RepeatabilityCalnPoints.ToSpan(((CalnProcedure)scale).CalnPointsRef == Constants.EntityRoles.Output ? ((CalnProcedure)scale).InstruFunction.Output.Range : ((CalnProcedure)scale).InstruFunction.Input.Range);
            }
            else if (CRR.RepeatType == Constants.RepeatTypes.MinimumWeight)
            {
                nominalPoints = scale.MinimumWeightCalnPoints.ToSpan(((CalnProcedure)scale).CalnPointsRef == Constants.EntityRoles.Output ? ((CalnProcedure)scale).InstruFunction.Output.Range : ((CalnProcedure)scale).InstruFunction.Input.Range);
            }
            else
            {
                nominalPoints = new CalnPointsList();
            }
            // Values are turned into strings here, so UpdateUIWithRowValues only calls ToString on
            // them again.
            for (int i = 0; i < nominalPoints.Count; i++)
            {
                points.Add(nominalPoints[i].Value.ToString());
            }
            return points;
        }

        /// <summary>
        /// Deep copies of the first ResultPoints seen for each repeat type. They are taken once per
        /// view and never refreshed, and as-found and as-left repeats of one type share a copy.
        /// They act as the reference points for the max-deviation check on the input column.
        /// </summary>
        ResultPointsListScale definedEccentricityPointList;
        ResultPointsListScale definedLinearityPointList;
        ResultPointsListScale definedMinimumWeightPointList;
        ResultPointsListScale definedRepeatabilityPointList;

        /// <summary>
        /// Chooses the reference copy by the current repeat's type, not by any argument; types
        /// outside the four give null.
        /// </summary>
        private ResultPointsListScale definedPointList()
        {
            if(_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Linearity)
            {
                return this.definedLinearityPointList;
            }
            else if (_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Eccentricity)
            {
                return this.definedEccentricityPointList ;
            }
            else if (_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability)
            {
                return this.definedRepeatabilityPointList;
            }
            else if (_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.MinimumWeight)
            {
                return this.definedMinimumWeightPointList;
            }
            else
            {
                return null;
            }
        }

        internal override void UpdateGridAndGraphWithValues(CalnRepeatResult calResult, bool showGraphLine)
        {
            // A null result clears the grid and removes every chart series. The else branch does
            // nothing else.
            if (calResult != null)
            {
                // For eccentricity the picture takes the chart's parent, anchor and bounds, so it
                // covers the chart exactly. The size button is brought to front after the picture
                // so it stays clickable on top.
                if (this.eccPicture != null)
                {
                    if (calResult.RepeatType == Constants.RepeatTypes.Eccentricity)
                    {
                        this.eccPicture.Parent = this.bxChartControl1.Parent;
                        this.eccPicture.Anchor = this.bxChartControl1.Anchor;
                        this.eccPicture.Bounds = this.bxChartControl1.Bounds;
                        this.eccPicture.Visible = true;
                        this.eccPicture.BringToFront();
                        this.butGraphSize.BringToFront();
                    }
                    else
                    {
                        this.eccPicture.Visible = false;
                        this.eccPicture.SendToBack();
                    }

                }

                // Only the first result of each type is copied. DeepCopy keeps later edits to the
                // live points from changing the reference used for deviation colouring.
                if (calResult.RepeatType == Constants.RepeatTypes.Eccentricity)
                {
                    if (this.definedEccentricityPointList == null)
                    {
                        this.definedEccentricityPointList = ResultPointsListScale.DeepCopy<ResultPointsListScale>((ResultPointsListScale)calResult.ResultPoints);
                    }
                }
                if (calResult.RepeatType == Constants.RepeatTypes.Linearity)
                {
                    if (this.definedLinearityPointList == null)
                    {
                        this.definedLinearityPointList = ResultPointsListScale.DeepCopy<ResultPointsListScale>((ResultPointsListScale)calResult.ResultPoints);
                    }
                }
                if (calResult.RepeatType == Constants.RepeatTypes.MinimumWeight)
                {
                    if (this.definedMinimumWeightPointList == null)
                    {
                        this.definedMinimumWeightPointList = ResultPointsListScale.DeepCopy<ResultPointsListScale>((ResultPointsListScale)calResult.ResultPoints);
                    }
                }
                if (calResult.RepeatType == Constants.RepeatTypes.Repeatability)
                {
                    if (this.definedRepeatabilityPointList == null)
                    {
                        this.definedRepeatabilityPointList = ResultPointsListScale.DeepCopy<ResultPointsListScale>((ResultPointsListScale)calResult.ResultPoints);
                    }
                }


                // Resets the grid to as many rows as the result has points before the rows are
                // filled.
                this.gridControl1.ClearData(calResult.ResultPoints.Count);

                // Series 0 is rebuilt first and holds one entry per result point. Limit series
                // added afterwards by AddErrorLimitToGraph come after it, so index 0 is the
                // measured-error series used throughout this class.
                bxChartControl1.SuspendLayout();
                this.bxChartControl1.SeriesCollection.DeleteAll();
                this.bxChartControl1.SeriesCollection.AddSeries(new BxSeries());

                // This header is replaced at the end by UpdateGraphHeading, which adds the
                // incomplete and pass/fail parts.
                if (calResult.CalnPhase == Constants.CalnPhases.AsFound)
                {
                    this.bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsFound", "As Found");
                }
                else
                {
                    this.bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsLeft", "As Left");
                }

                bxChartControl1.SeriesCollection[0].SeriesType = Series_Type.Undefined;
                // Nominal strings come from the view's CalProcedure. The instruction remarks come
                // from the procedure of the result's own event.
                System.Collections.ArrayList points = this.CreatePoints((CalnProcedureScale)CalProcedure, calResult);
                CalnPointsList calPoints = null;
                if (calResult.RepeatType == Constants.RepeatTypes.Eccentricity)
                {
                    calPoints = ((CalnProcedureScale)calResult.GetEventResult().CalnProcedure).EccentricityCalnPoints;
                }
                else if (calResult.RepeatType == Constants.RepeatTypes.Linearity)
                {
                    calPoints = ((CalnProcedureScale)calResult.GetEventResult().CalnProcedure).LinearityCalnPoints;
                }
                else if (calResult.RepeatType == Constants.RepeatTypes.MinimumWeight)
                {
                    calPoints = ((CalnProcedureScale)calResult.GetEventResult().CalnProcedure).MinimumWeightCalnPoints;
                }
                else if (calResult.RepeatType == Constants.RepeatTypes.Repeatability)
                {
                    calPoints = ((CalnProcedureScale)calResult.GetEventResult().CalnProcedure).RepeatabilityCalnPoints;
                }
                if (calPoints != null)
                {
                    // pointNbr advances only while a matching grid row exists. Remarks are matched
                    // to rows by position, and extra calibration points are ignored.
                    int pointNbr = 0;
                    foreach (CalnPoint currentPoint in calPoints)
                    {
                        if (this.instructionColumn.Rows.Count > pointNbr)
                        {
                            this.instructionColumn.Rows[pointNbr].Value = currentPoint.Remark;
                            pointNbr++;
                        }
                    }
                }
                // Each point first adds a placeholder to series 0: null when the point is invalid
                // or its error is illegal, otherwise (input value, 0). UpdateUIWithRowValues then
                // writes the real X and Y into the same index, keeping chart index equal to row
                // index.
                foreach (ResultPointScale point in calResult.ResultPoints)
                {
                    if (point.IsValid)
                    {
                        if (point.DispError.IsIllegalValue)
                        {
                            this.bxChartControl1.SeriesCollection[0].AddPoint(null);
                        }
                        else
                        {
                            this.bxChartControl1.SeriesCollection[0].AddPoint((double)point.InputVar.Value, (double)0);
                        }
                        // IndexOf scans the list to find the row for this point, so each row costs
                        // a search through the points.
                        this.UpdateUIWithRowValues(calResult.ResultPoints.IndexOf(point), point, points);
                    }
                    else
                    {
                        this.bxChartControl1.SeriesCollection[0].AddPoint(null);
                        this.UpdateUIWithRowValues(calResult.ResultPoints.IndexOf(point), point, points);
                    }
                }
                // Limit lines are drawn from repeatBar1's event result, after the measured series,
                // so they sit above it in the collection. The heading is built last.
                this.AddErrorLimitToGraph(this.repeatBar1.EventResult);
                this.UpdateGraphHeading();
                bxChartControl1.ResumeLayout();
            }
            else
            {
                this.gridControl1.ClearData();
                bxChartControl1.SeriesCollection.DeleteAll();
            }
        }

        /// <summary>
        /// Method is used for determining if the given range high value is below the range of the
        /// next scale division.
        /// </summary>
        /// <returns>True if range_high is below the next scale division range.</returns>        
        private bool InRange(int scaleDivisionIndex, double range_high, EventResult eventData)
        {
            // Asks the error calculation for the boundary of the next division (index + 1). The
            // result is true only when range_high is strictly below it. With a next boundary of
            // 500, 499.9 gives true and 500 gives false.
            double divisionRange = eventData.InstruFunction.ErrCalculation.GetScaleDivisionRange(scaleDivisionIndex + 1, eventData);

            if (range_high < divisionRange)
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Method is used for determining the rejectIfScaleError value according to the range index
        /// </summary>
        /// <returns>The rejectIfScaleError value</returns>        
        private double GetRejectIfScaleError(EventResult eventData, int index)
        {
            // Maps band numbers 1 to 10 onto the procedure's RejectIfScaleError limits. Any other
            // number returns 0, so a caller stepping past band 10 gets a zero limit.
            switch (index)
            {
                case 1:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError1;
                    }
                case 2:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError2;
                    }
                case 3:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError3;
                    }
                case 4:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError4;
                    }
                case 5:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError5;
                    }
                case 6:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError6;
                    }
                case 7:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError7;
                    }
                case 8:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError8;
                    }
                case 9:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError9;
                    }
                case 10:
                    {
                        return (double)((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.RejectIfScaleError10;
                    }
            }
            return (double)0;
        }

        /// <summary>
        /// Method is used for determining the ScaleErrorRange value according to the range index
        /// </summary>
        /// <returns>The ScaleErrorRange value</returns>        
        private double GetScaleErrorRange(EventResult eventData, int index)
        {
            // Maps band numbers 1 to 10 onto the procedure's band boundaries. Any other number
            // returns double.MaxValue, which the band loop in AddErrorLimitToGraph clamps to the
            // range high, ending it.
            switch (index)
            {
                case 1:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange1;
                    }
                case 2:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange2;
                    }
                case 3:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange3;
                    }
                case 4:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange4;
                    }
                case 5:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange5;
                    }
                case 6:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange6;
                    }
                case 7:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange7;
                    }
                case 8:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange8;
                    }
                case 9:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange9;
                    }
                case 10:
                    {
                        return ((ValtaRa.CalnProcedureScale)eventData.CalnProcedure).ScaleErrorRange10;
                    }
            }
            return double.MaxValue;
        }
        /// <summary>
        /// Method is used add error limit to graph with current values.
        /// </summary>
        /// <param name="eventData">The eventdata from which input/output names and values are parsed.</param>

        protected void AddErrorLimitToGraph(EventResult eventData)
        {
            // In USP41 repeatability mode a single pair of flat lines at ± the USP41 accuracy
            // limit spans the input range. Otherwise the banded limits are drawn: first at half
            // size in brown when service errors are enabled, then at full size. The full-size
            // call's last limit then sets the left axis when auto-scale is off.
            BxSeries topSeries = new BxSeries();
            BxSeries bottomSeries = new BxSeries();

            double rejectIfScaleError;
            double startValue;
            double endValue;
            // The repeat type and USP41 flag come from the handler's current repeat and procedure,
            // not from eventData.
            if ((_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && ((((CalnProcedureScale)_handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true)))
            {
                rejectIfScaleError = (double)((CalnProcedureScale)_handler.RepeatBar.CalProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit;
                startValue = (double)eventData.InstruFunction.Input.Range.Low;
                endValue = (double)eventData.InstruFunction.Input.Range.High;
                topSeries.AddPoint(startValue, rejectIfScaleError);
                topSeries.AddPoint(endValue, rejectIfScaleError);

                bottomSeries.AddPoint(startValue, -rejectIfScaleError);
                bottomSeries.AddPoint(endValue, -rejectIfScaleError);
                topSeries.LineColor = Color.Blue;
                topSeries.LineWidth = 2;
                topSeries.LineStyle = DashStyle.Dot;
                bottomSeries.LineColor = Color.Blue;
                bottomSeries.LineWidth = 2;
                bottomSeries.LineStyle = DashStyle.Dot;
                bxChartControl1.SeriesCollection.AddSeries(topSeries);
                bxChartControl1.SeriesCollection.AddSeries(bottomSeries);
                
            }
            else
            {
                // The divider-2 call only adds lines. Its return value is discarded, so the
                // half-size limits never influence axis scaling.
                if (((CalnProcedureScale)eventData.CalnProcedure).ServiceErrors == true)
                {
                    AddErrorLimitToGraph(eventData, 2);
                }

                // rejectIfScaleError is the limit of the last band drawn, the one that reaches the
                // range high.
                rejectIfScaleError = AddErrorLimitToGraph(eventData, 1);
            }
            //Sets graph scaling.
            if (!_entrySettings.AutoScale)
            {
                // Manual scaling fixes the bottom axis to the input range and the left axis to ±
                // multiplier × limit. A limit of 0.2 with multiplier 3 gives a left axis from -0.6
                // to 0.6.
                this.bxChartControl1.LeftAutomaticMinMax = false;
                bxChartControl1.BottomMinMaxValues((double)eventData.InstruFunction.Input.Range.Low, (double)eventData.InstruFunction.Input.Range.High);
                bxChartControl1.LeftMinMaxValues((_entrySettings.ErrorGraphScalingMultiplier * -rejectIfScaleError), (_entrySettings.ErrorGraphScalingMultiplier * rejectIfScaleError));
            }
            else
            {
                this.bxChartControl1.LeftAutomaticMinMax = true;
            }
        }

        /// <summary>
        /// Method is used add error limit to graph with current values.
        /// </summary>
        /// <param name="eventData">The eventdata from which input/output names and values are parsed.</param>

        private double AddErrorLimitToGraph(EventResult eventData, int divider)
        {
            // Draws a stepped ± limit envelope over the input range, with each band's limit
            // divided by divider. Brown dashed width 1 is used when divider is 2, otherwise blue
            // dotted width 2. The same two series objects collect the points of every band. The
            // method returns the undivided limit of the last band.
            BxSeries topSeries = new BxSeries();
            BxSeries bottomSeries = new BxSeries();

            double rejectIfScaleError;
            double startValue;
            double endValue;

            DashStyle lineStyle;
            int lineWidth = 0;
            Color tempColor;

            
            if (divider == 2)
            {
                lineStyle = DashStyle.Dash;
                lineWidth = 1;
                tempColor = Color.Brown;
            }
            else
            {
                lineStyle = DashStyle.Dot;
                lineWidth = 2;
                tempColor = Color.Blue;
            }
            
            // The bottom axis is set to the input range; the caller sets the same limits again
            // when auto-scale is off.
            bxChartControl1.BottomMinMaxValues(eventData.InstruFunction.Input.Range.Low.Reading, eventData.InstruFunction.Input.Range.High.Reading);

            // i indexes the band limit and j the band's upper boundary, so band i runs up to
            // boundary i + 1. The first band starts at the range low.
            int i = 1;
            int j = 2;
            startValue = (double)eventData.InstruFunction.Input.Range.Low;
            endValue = GetScaleErrorRange(eventData, j);
            rejectIfScaleError = GetRejectIfScaleError(eventData, i);


            bool rangeIsReduced = true;
            // The left axis format follows the largest MPE resolution, formatted through
            // SetFormatString.
            bxChartControl1.LeftFormatString = SetFormatString(((CalnProcedureScale)eventData.CalnProcedure).ScaleErrorLimits.ErrorCalculation.GetMaxMPEResolution(eventData));
            do
            {
                // Skipped on the first pass. Later passes add a vertical step at the previous
                // boundary from the old limit to the next one, then move start, end and limit to
                // the next band. Example: range 0 to 1000 with boundary 2 = 200, boundary 3 = 600
                // and boundary 4 = 1200. The bands are 0–200 at limit 1, a step at 200, 200–600 at
                // limit 2, a step at 600, then 600–1000 at limit 3 with 1200 clamped.
                if (rangeIsReduced == false)
                {
                    double nextReferenceError = GetRejectIfScaleError(eventData, i);
                    topSeries.AddPoint(endValue, rejectIfScaleError / divider);
                    topSeries.AddPoint(endValue, nextReferenceError / divider);

                    bottomSeries.AddPoint(endValue, -rejectIfScaleError / divider);
                    bottomSeries.AddPoint(endValue, -nextReferenceError / divider);

                    topSeries.LineColor = tempColor;
                    topSeries.LineWidth = lineWidth;
                    topSeries.LineStyle = lineStyle;
                    bottomSeries.LineColor = tempColor;
                    bottomSeries.LineWidth = lineWidth;
                    bottomSeries.LineStyle = lineStyle;
                    bxChartControl1.SeriesCollection.AddSeries(topSeries);
                    bxChartControl1.SeriesCollection.AddSeries(bottomSeries);
                    startValue = GetScaleErrorRange(eventData, j - 1);
                    endValue = GetScaleErrorRange(eventData, j);
                    rejectIfScaleError = GetRejectIfScaleError(eventData, i);

                }
                // A boundary above the range high, or NaN, is cut to the range high, which also
                // satisfies the loop exit below. Past band 10 the boundary is double.MaxValue, so
                // the loop runs at most ten times.
                if (endValue > (double)eventData.InstruFunction.Input.Range.High || double.IsNaN(endValue))
                {
                    endValue = (double)eventData.InstruFunction.Input.Range.High;
                }
                topSeries.AddPoint(startValue, rejectIfScaleError / divider);
                topSeries.AddPoint(endValue, rejectIfScaleError / divider);

                bottomSeries.AddPoint(startValue, -rejectIfScaleError / divider);
                bottomSeries.AddPoint(endValue, -rejectIfScaleError / divider);

                topSeries.LineColor = tempColor;
                topSeries.LineWidth = lineWidth;
                topSeries.LineStyle = lineStyle;
                bottomSeries.LineColor = tempColor;
                bottomSeries.LineWidth = lineWidth;
                bottomSeries.LineStyle = lineStyle;
                bxChartControl1.SeriesCollection.AddSeries(topSeries);
                bxChartControl1.SeriesCollection.AddSeries(bottomSeries);

                rangeIsReduced = false;
                i = i + 1;
                j = j + 1;

            }
            while (!(endValue >= (double)eventData.InstruFunction.Input.Range.High));
            return rejectIfScaleError;


        }

        /// <summary>
        /// Method is used for adding current result values to list and indicator arrays.
        /// </summary>
        /// <param name="idx">Current index.</param>
        /// <param name="point"> The result point whose values are stored.</param>
        private void UpdateUIWithRowValues(int idx, ValtaRa.ResultPointScale point, ArrayList nominalPoints)
        {
            // incrNumber carries the resolution chosen for the running weight sum in
            // moduleResolution. That sum ends up as the point's input value.
            int incrNumber = 0;
            // Rows are renumbered by position: the shown number and point.PointNumber are both
            // index + 1, replacing any earlier number.
            pointColumn.Rows[idx].Value = (idx + 1);
            point.PointNumber = (idx + 1);
            // Rows beyond the nominal list keep an empty nominal cell.
            if (idx < nominalPoints.Count)
            {
                this.nominalColumn.Rows[idx].Value = nominalPoints[idx].ToString();
            }
            #region outputColumn
            if (point.OutputVar.Exists)
            {
                // Output readings whose stability is neither Green nor Blue get a trailing "~". On
                // edit, ValidateEditEvent strips the "~" and sets Yellow stability, so the mark
                // survives a round trip.
                if (point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue)
                {
                    outputColumn.Rows[idx].Value = point.OutputVar.ToString() + "~";
                }
                else
                {
                    outputColumn.Rows[idx].Value = point.OutputVar.ToString();
                }
            }
            else
            {
                outputColumn.Rows[idx].Value = null;
            }
            #endregion
            #region tareWeightColumn
            // Illegal (NaN) values show as empty cells in the tare, substitution and
            // additional-weight columns.
            if (!point.TareWeight.IsIllegalValue)
            {
                tareWeightColumn.Rows[idx].Value = point.TareWeight.ToString();
            }
            else
            {
                tareWeightColumn.Rows[idx].Value = null;
            }
            #endregion
            #region substitutionLoadColumn
            if (!point.SubstitutionLoad.IsIllegalValue)
            {
                substitutionLoadColumn.Rows[idx].Value = point.SubstitutionLoad.ToString();
            }
            else
            {
                substitutionLoadColumn.Rows[idx].Value = null;
            }
            #endregion
            #region substitutionLoadUncertaintyColumn
            if (!point.SubstitutionLoadUncertainty.IsIllegalValue)
            {
                substitutionLoadUncertaintyColumn.Rows[idx].Value = point.SubstitutionLoadUncertainty.ToString();
            }
            else
            {
                substitutionLoadUncertaintyColumn.Rows[idx].Value = null;
            }
            #endregion
            #region additionalWeightColumn
            if (!point.AdditionalWeight.IsIllegalValue)
            {
                additionalWeightColumn.Rows[idx].Value = point.AdditionalWeight.ToString();
            }
            else
            {
                additionalWeightColumn.Rows[idx].Value = null;
            }
            #endregion
            #region inCalColumn & inModuleColumn
            // Stored calibrator IDs are looked up in CalibratorList. If at least one resolves, IDs
            // that do not resolve are removed from the point and the found calibrators fill the
            // cell. If none resolve, the cell and the point's ID list become null. Example: IDs A
            // and B with only A listed leaves the point holding A alone.
            if (this.CalibratorList != null && point.InputVar.CalibratorID != null)
            {
                ArrayList values = new ArrayList();
                ArrayList invalids = new ArrayList();
                
                foreach (CalibratorID id in point.InputVar.CalibratorID)
                {
                    Calibrator calibrationDevice = this.CalibratorList.GetCalibratorByCalibratorID(id);
                    if (calibrationDevice != null)
                        values.Add(calibrationDevice);
                    else
                        invalids.Add(id);
                }
                // Unresolved IDs are removed only after the loop over the ID list, so the list is
                // not changed while it is being enumerated.
                if (values.Count > 0)
                {
                    //Remove calibrators that are no longer available from calibratorID array
                    if (invalids.Count > 0)
                    {
                        foreach (CalibratorID id in invalids)
                        {
                            point.InputVar.CalibratorID.Remove(id);
                        }
                    }

                    inCalColumn.Rows[idx].Values = values;
                }
                else
                {
                    inCalColumn.Rows[idx].Values = null;
                    point.InputVar.CalibratorID = null;
                }
            }
            else
            {
                inCalColumn.Rows[idx].Values = null;
                point.InputVar.CalibratorID = null;
            }

            ArrayList moduleValues = new ArrayList();
            Value moduleResolution = new Value(0, Value.UseAwayFromZeroRounding);
            incrNumber = 0;
            // Select correct modules from the current input.
            if (inCalColumn.Rows[idx].Values != null && point.InputVar.ModuleID != null)
            {
                // if same CALR is selected,
                // set Modules corresponding new Calibrators
                if (!this.getAllCalibratorSpecs)                    // only when not get all CALR specs from db
                {
                    // Module lists are reloaded for each selected calibrator before the module IDs
                    // are matched, but only in this mode and when the procedure uses previous
                    // calibration values.
                    if (((CalnProcedureScale)this.CalProcedure).UsePreviousCalibrationValuesInManualEntry)
                    {
                        foreach (Calibrator calr in (ArrayList)inCalColumn.Rows[idx].Values)
                        {
                            if (calr != null)
                            {
                                base.LoadModuleList(calr);
                            }
                        }
                    }
                }


                // Each module ID is searched in every selected calibrator's IOModules. A module
                // found under two calibrators is added twice. An ID found under none is marked
                // invalid and pruned below, as with calibrators.
                ArrayList values = new ArrayList();
                ArrayList invalids = new ArrayList();
                foreach (ModuleID id in point.InputVar.ModuleID)
                {
                    bool found = false;
                    foreach (Calibrator calr in (ArrayList)inCalColumn.Rows[idx].Values)
                    {
                        if (calr != null && calr.IOModules != null)
                        {
                            MeasModule module = (MeasModule)calr.IOModules.GetModuleByModuleID(id);
                            if (module != null)
                            {
                                found = true;
                                values.Add(module);
                            }
                        }
                    }
                    if (!found)
                    {
                        invalids.Add(id);
                    }
                }
                
                if (values.Count > 0)
                {
                    //Remove modules that are no longer available from moduleID array
                    if (invalids.Count > 0)
                    {
                        foreach (ModuleID id in invalids)
                        {
                            point.InputVar.ModuleID.Remove(id);
                        }
                    }

                    inModuleColumn.Rows[idx].Values = values;
                    // Only Weight modules add to the sum. The resolution rule keeps the new
                    // weight's resolution when the running one is 10 or more, or is not larger
                    // than the weight's; otherwise it keeps the running one. Example: running 2
                    // with weight 3 gives 3; running 3 with weight 1 keeps 3.
                    foreach (MeasModule module in values)
                    {
                        if (module is Weight)
                        {
                            // When the procedure's Mass setting is NominalMass, the weights' nominal
                            // masses are summed. Otherwise their conventional masses are summed.
                            // Weights with no mass in the input unit add nothing.
                            if (((CalnProcedureScale)CalProcedure).Mass == Constants.MassModes.NominalMass)
                            {
                                QuantityValue nominalMass = ((Weight)module).GetNominalMass(CalProcedure.InstruFunction.Input.Unit);

                                if (nominalMass != (QuantityValue)null)
                                {
                                    if (moduleResolution.Resolution >= 10 || moduleResolution.Resolution <= nominalMass.Value.Resolution)
                                    {
                                        incrNumber = nominalMass.Value.Resolution;
                                    }
                                    else
                                    {
                                        incrNumber = moduleResolution.Resolution;
                                    }

                                    moduleResolution = new Value(moduleResolution.RawReading + nominalMass.Value.RawReading, Value.UseAwayFromZeroRounding);
                                    moduleResolution.Resolution = incrNumber;
                                }
                            }
                            else
                            {
                                QuantityValue conventionalMass = ((Weight)module).GetConventionalMass(CalProcedure.InstruFunction.Input.Unit);

                                if (conventionalMass != (QuantityValue)null)
                                {
                                    if (moduleResolution.Resolution >= 10 || moduleResolution.Resolution <= conventionalMass.Value.Resolution)
                                    {
                                        incrNumber = conventionalMass.Value.Resolution;
                                    }
                                    else
                                    {
                                        incrNumber = moduleResolution.Resolution;
                                    }
                                    moduleResolution = new Value(moduleResolution.RawReading + conventionalMass.Value.RawReading, Value.UseAwayFromZeroRounding);
                                    moduleResolution.Resolution = incrNumber;
                                }
                            }

                            // Each weight's uncertainty is taken at the point's current input
                            // value, in the input unit, at the calibrator temperature, with both
                            // dates set to now. At this step the input value is still the old one;
                            // the new sum is stored further down.
                            moduleValues.Add(module.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.InputVar.Value), _handler.EnvConditionsView.InCalibratorTemperature, null, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value);
                        }
                    }
                    // ModuleUncertainty is the combined load uncertainty of the weights alone,
                    // with zero substitution uncertainty and no extra input uncertainty. The
                    // finally block also runs after the catch, so a thrown call, an illegal result
                    // or an exact zero all end as NaN.
                    try
                    {
                        point.InputVar.ModuleUncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleLoadUncertainty((CalnProcedureScale)this.CalProcedure, point, moduleValues, 0, null, Value.UseAwayFromZeroRounding);
                    }
                    catch
                    {
                        point.InputVar.ModuleUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                    finally
                    {
                        if (point.InputVar.ModuleUncertainty.IsIllegalValue || point.InputVar.ModuleUncertainty.RawReading == 0)
                        {
                            point.InputVar.ModuleUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }
                }
                else
                {
                    inModuleColumn.Rows[idx].Values = null;
                    point.InputVar.ModuleID = null;
                    point.InputVar.ModuleUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
            else
            {
                inModuleColumn.Rows[idx].Values = null;
                point.InputVar.ModuleID = null;
                point.InputVar.ModuleUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            #endregion
            // A legal substitution load is added to the weight sum. The module resolution is kept
            // when it is below 10 and above the load's; otherwise the load's resolution wins.
            // Example: module 3 with load 1 keeps 3; module 1 with load 2 takes 2.
            if (!point.SubstitutionLoad.IsIllegalValue)
            {
                if (moduleResolution.Resolution < 10 && moduleResolution.Resolution > point.SubstitutionLoad.Resolution)
                {
                    incrNumber = moduleResolution.Resolution;
                }
                else
                {
                    incrNumber = point.SubstitutionLoad.Resolution;
                }
                if (!point.SubstitutionLoad.IsIllegalValue)
                {
                    moduleResolution = new Value(moduleResolution.RawReading + point.SubstitutionLoad.RawReading, Value.UseAwayFromZeroRounding);
                }
                else
                {
                    moduleResolution = new Value(moduleResolution.RawReading, Value.UseAwayFromZeroRounding);
                }
                moduleResolution.Resolution = incrNumber;
            }
            // Above 10, the resolution is taken again from the value parsed from its own string
            // form.
            if (moduleResolution.Resolution > 10)
            {
                Value moduleResolutionVal = new Value(Convert.ToString(moduleResolution), Value.UseAwayFromZeroRounding);
                moduleResolution.Resolution = moduleResolutionVal.Resolution;
            }
            // The input value is overwritten with the weights-plus-substitution sum on every call.
            // Tare and additional weight are not part of it, and with neither weights nor a
            // substitution load it stays the starting zero Value.
            point.InputVar.Value = moduleResolution;
            #region inputColumn
            if (point.InputVar.Exists)
            {
                inputColumn.Rows[idx].Value = point.InputVar.ToString();

                // When points reference the input side, the input turns red if it lies outside the
                // point's max deviation from the reference copy's input at the same row. It is
                // also red when the row has no reference point. Otherwise it is black.
                if (repeatBar1.EventResult.CalnProcedure.CalnPointsRef == Constants.EntityRoles.Input && idx < this.definedPointList().Count && point.MaxDeviation > 0)
                {
                    if (point.OutsideMaxDeviation(this.definedPointList()[idx].InputVar.Value))
                    {
                        inputColumn.Rows[idx].Color = System.Drawing.Color.Red;
                    }
                    else
                    {
                        inputColumn.Rows[idx].Color = System.Drawing.Color.Black;
                    }
                }
                else
                    if (repeatBar1.EventResult.CalnProcedure.CalnPointsRef == Constants.EntityRoles.Input && idx >= this.definedPointList().Count)
                {
                    inputColumn.Rows[idx].Color = System.Drawing.Color.Red;
                }
                else
                {
                    inputColumn.Rows[idx].Color = System.Drawing.Color.Black;
                }
            }
            else
            {
                inputColumn.Rows[idx].Value = null;
            }
            #endregion
            #region errorColumn
            // In USP41 repeatability the USP41 accuracy error and its pass flag are shown instead
            // of the display error and Passed. Unstable output gets the same "~" suffix as the
            // output column.
            if (point.IsValid)
            {
                if (point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue)
                {
                    if ((_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && (((CalnProcedureScale)_handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true))
                    {
                        errorColumn.Rows[idx].Value = point.USP41AccuracyDispError.ToString() + "~";
                    }
                    else
                    {
                        errorColumn.Rows[idx].Value = point.DispError.ToString() + "~";
                    }
                }
                else
                {
                    if ((_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && (((CalnProcedureScale)_handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true))
                    {
                        errorColumn.Rows[idx].Value = point.USP41AccuracyDispError;
                    }
                    else
                    {
                        errorColumn.Rows[idx].Value = point.DispError;
                    }
                }

                if ((_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && (((CalnProcedureScale)_handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true))
                {

                    if (point.USP41PassedAccuracy == true)
                    {
                        errorColumn.Rows[idx].Color = System.Drawing.Color.Green;
                    }
                    else
                    {
                        errorColumn.Rows[idx].Color = System.Drawing.Color.Red;
                    }
                }
                else
                {
                    if (point.Passed == true)
                    {
                        errorColumn.Rows[idx].Color = System.Drawing.Color.Green;
                    }
                    else
                    {
                        errorColumn.Rows[idx].Color = System.Drawing.Color.Red;
                    }
                }
            }
            else
            {
                errorColumn.Rows[idx].Value = null;
            }
            #endregion
            #region inUncertColumn
            // Input uncertainty now includes the substitution-load uncertainty and the environment
            // input uncertainty. Failure or zero gives NaN, and the cell then falls back to the
            // weights-only ModuleUncertainty, then to NaN. "0.#######" prints up to seven
            // decimals, so 0.00012 shows as "0.00012" and 1.5 as "1.5". The outer catch swallows
            // any exception, leaving the cell as it was.
            if (point.InputVar.Exists)
            {
                try
                {
                    try
                    {
                        point.InputVar.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleLoadUncertainty((CalnProcedureScale)this.CalProcedure, point, moduleValues, point.SubstitutionLoadUncertainty.RawReading, this._handler.EnvConditionsView.InputUncertainty, Value.UseAwayFromZeroRounding);
                    }
                    catch
                    {
                        point.InputVar.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                    finally
                    {
                        if (point.InputVar.Uncertainty.IsIllegalValue || point.InputVar.Uncertainty.RawReading == 0)
                        {
                            point.InputVar.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }
                    if (!point.InputVar.Uncertainty.IsIllegalValue)
                    {
                        inUncertColumn.Rows[idx].Value = point.InputVar.Uncertainty.RawReading.ToString("0.#######");
                    }
                    else if (!point.InputVar.ModuleUncertainty.IsIllegalValue)
                    {
                        inUncertColumn.Rows[idx].Value = point.InputVar.ModuleUncertainty.RawReading.ToString("0.#######");
                    }
                    else
                    {
                        inUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                }
                catch (Exception ex)
                {
                    ex.ToString();
                }
            }
            else
            {
                point.InputVar.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                inUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            #endregion
            #region outUncertColumn
            if (point.OutputVar.Exists)
            {
                try
                {
                    try
                    {
                        CalnRepeatResult eccentricityCRR = null;
                        CalnRepeatResult repeatabilityCRR = null;
                        CalnRepeatResult linearityCRR = null;
                        // Finds the eccentricity, repeatability and linearity repeats in the same
                        // phase as the current repeat; if a type occurs twice, the later one is
                        // used. Each found repeat feeds one component uncertainty stored on the
                        // point, and a missing repeat leaves that component NaN.
                        foreach (CalnRepeatResult CRR in repeatBar1.EventResult.Repeats)
                        {
                            if (this._handler.CurrentCalnResult.CalnPhase == CRR.CalnPhase && CRR.RepeatType == Constants.RepeatTypes.Eccentricity)
                            {
                                eccentricityCRR = CRR;
                            }
                            else if (this._handler.CurrentCalnResult.CalnPhase == CRR.CalnPhase && CRR.RepeatType == Constants.RepeatTypes.Repeatability)
                            {
                                repeatabilityCRR = CRR;
                            }
                            else if (this._handler.CurrentCalnResult.CalnPhase == CRR.CalnPhase && CRR.RepeatType == Constants.RepeatTypes.Linearity)
                            {
                                linearityCRR = CRR;
                            }

                        }
                        if (eccentricityCRR != null)
                        {
                            point.EccentricityUncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleEccentricityUncertainty((CalnProcedureScale)this.CalProcedure, point, eccentricityCRR, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            point.EccentricityUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                        }
                        if (repeatabilityCRR != null)
                        {
                            point.RepeatabilityUncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleRepeatabilityUncertainty((CalnProcedureScale)this.CalProcedure, point, repeatabilityCRR);
                        }
                        else
                        {
                            point.RepeatabilityUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                        }
                        if (linearityCRR != null)
                        {
                            point.HysteresisUncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleHysteresisUncertainty((CalnProcedureScale)this.CalProcedure, point, linearityCRR, Value.UseAwayFromZeroRounding);

                        }
                        else
                        {
                            point.HysteresisUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                        }
                        // Resolution components are computed only when the output is Weight or
                        // Force; other categories set both to 0 before ScaleDisplayUncertainty
                        // combines everything with the environment output uncertainty.
                        if (repeatBar1.EventResult.InstruFunction.Output.Category == Constants.Categories.Weight || repeatBar1.EventResult.InstruFunction.Output.Category == Constants.Categories.Force)
                        {
                            point.NoLoadResolutionUncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleNoLoadResolutionUncertainty((CalnProcedureScale)this.CalProcedure, point, Value.UseAwayFromZeroRounding);
                            point.LoadResolutionUncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleLoadResolutionUncertainty((CalnProcedureScale)this.CalProcedure, point, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            point.NoLoadResolutionUncertainty = new Value(0, Value.UseAwayFromZeroRounding);
                            point.LoadResolutionUncertainty = new Value(0, Value.UseAwayFromZeroRounding);
                        }
                        point.OutputVar.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.ScaleDisplayUncertainty((CalnProcedureScale)this.CalProcedure, point, this._handler.EnvConditionsView.OutputUncertainty, Value.UseAwayFromZeroRounding);
                    }
                    catch
                    {
                        point.OutputVar.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                    finally
                    {
                        // As for the input side, an exception, an illegal value or an exact zero
                        // all leave the output uncertainty NaN, and the cell then shows a NaN
                        // Value.
                        if (point.OutputVar.Uncertainty.IsIllegalValue || point.OutputVar.Uncertainty.RawReading == 0)
                        {
                            point.OutputVar.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }

                    if (!point.OutputVar.Uncertainty.IsIllegalValue)
                    {
                        outUncertColumn.Rows[idx].Value = point.OutputVar.Uncertainty.RawReading.ToString("0.#######");
                    }
                    else
                    {
                        outUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                }
                catch (Exception ex)
                {
                    ex.ToString();
                }
            }
            else
            {
                point.OutputVar.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                outUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            #endregion
            #region inResolColumn
            // Both resolution columns show the value's precision string, not a separate field;
            // they are empty when the variable does not exist.
            if (point.InputVar.Exists)
            {
                inResolColumn.Rows[idx].Value = point.InputVar.Value.ToPrecisionString();
            }
            else
            {
                inResolColumn.Rows[idx].Value = null;
            }
            #endregion
            #region outResolColumn
            if (point.OutputVar.Exists)
            {
                outResolColumn.Rows[idx].Value = point.OutputVar.Value.ToPrecisionString();
            }
            else
            {
                outResolColumn.Rows[idx].Value = null;
            }
            #endregion
            #region noteColumn
            this.noteColumn.Rows[idx].Value = point.Remark;
            #endregion

            //point stuffs
            if (point.IsValid)
            {
                // Replaces the placeholder added for this row with the real point: X is the input
                // sum, Y the display error, or the USP41 accuracy error in USP41 repeatability. An
                // existing point is updated in place, and an illegal DispError empties the slot.
                // Index idx must already exist in series 0, as ensured by the placeholders from
                // UpdateGridAndGraphWithValues and gridControl1_AfterAddNewRowEvent.
                if (this.bxChartControl1.SeriesCollection[0][idx] == null)
                {
                    Value accuracy = point.DispError;
                    if (accuracy.IsIllegalValue)
                    {
                        this.bxChartControl1.SeriesCollection[0][idx] = null;
                    }
                    else
                    {
                        BxPoint graphPoint = new BxPoint();
                        graphPoint.X = (double)point.InputVar.Value;
                        if ((_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && (((CalnProcedureScale)_handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true))
                        {
                            graphPoint.Y = (double)point.USP41AccuracyDispError;
                        }
                        else
                        {
                            graphPoint.Y = (double)point.DispError;
                        }
                        this.bxChartControl1.SeriesCollection[0][idx] = graphPoint;
                    }
                }
                else
                {
                    if (point.DispError.IsIllegalValue)
                    {
                        this.bxChartControl1.SeriesCollection[0][idx] = null;
                    }
                    else
                    {
                        this.bxChartControl1.SeriesCollection[0][idx].X = (double)point.InputVar.Value;
                        if ((_handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && (((CalnProcedureScale)_handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true))
                        {
                            this.bxChartControl1.SeriesCollection[0][idx].Y = (double)point.USP41AccuracyDispError;
                        }
                        else
                        {
                            this.bxChartControl1.SeriesCollection[0][idx].Y = (double)point.DispError;
                        }
                    }
                }
            }
            else
            {
                this.bxChartControl1.SeriesCollection[0][idx] = null;
            }
        }
        #region heading for BxbChartControl1

        /// <summary>
        /// Method is used update the Graph HeaderText i.e displaying as left or as found
        /// </summary> 
        private void UpdateGraphHeading()
        {
            // The header is rebuilt from scratch in this order: phase, ", Incomplete", " - PASSED"
            // or " - FAILED", then ", ADJUST" or ", DO NOT ADJUST". Parts whose translation is
            // empty are left out. With the default texts, an incomplete passed as-left repeat
            // needing adjustment reads "As Left, Incomplete - PASSED, ADJUST".
            if (this._handler.CurrentCalnResult.CalnPhase == Constants.CalnPhases.AsFound)
            {
                this.bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsFound", "As Found");
            }
            else
            {
                this.bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsLeft", "As Left");
            }

            if (this._handler.CurrentCalnResult.ResultPoints.Count > 0 && this._handler.CurrentCalnResult.ResultPoints.IncompleteCalibration(true, this._handler.CurrentCalnResult.RepeatType))
            {
                if (LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0)
                {
                    this.bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");
                }
            }

            if (this._handler.CurrentCalnResult.Passed)
            {
                this.bxChartControl1.HeaderText += LangMan.GetuniversalText("ManualEntryPassed", " - PASSED");
                if (this._handler.CurrentCalnResult.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedAdjust)
                {
                    if (LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0)
                    {
                        this.bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
                    }
                }
                else if (this._handler.CurrentCalnResult.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedDoNotAdjust)
                {
                    if (LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0)
                    {
                        this.bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
                    }
                }

            }
            else
            {
                this.bxChartControl1.HeaderText += LangMan.GetuniversalText("ManualEntryFailed", " - FAILED");
            }

            // The handler is told the result changed on every heading rebuild. That happens after
            // each redraw, each cell edit and each removed empty row.
            this._handler.ResultChanged(this._handler.frmManEntry);
        }

        #endregion//end BxbChartControl

        /// <summary>
        /// Method is used for updating general data with UI values.
        /// </summary>
        /// <param name="result">CalnRepeatResult.</param>
        internal override void UpdateGeneralDataWithUI(CalnRepeatResult result)
        {
            // Copies entered environment data from the bottom panel and from the shared conditions
            // view into the given repeat result.
            this.envData1.FillCalnResultWithDataFromUI(result);
            this._handler.EnvConditionsView.FillCalnResultWithDataFromUI(result);
        }

        /// <summary>
        /// Method is used for updating event data with UI values.
        /// </summary>
        /// <param name="eventresult">EventResult.</param>
        private void UpdateEventDataWithUI(EventResult eventresult)
        {
            // Copies the bottom panel's event-level fields into the event result; only
            // GetEventResult calls it in this class.
            this.envData1.FillCalnEventWithDataFromUI(eventresult);
        }
        /// <summary>
        /// Method is used for updating the ui with new colmun captions according to current units
        /// </summary>
        public override void SetColumnCaptions(InstrumentFunction instruFunc)
        {
            string inputCaption = LangMan.GetuniversalText("grid_input_caption", "Input");
            string outputCaption = LangMan.GetuniversalText("grid_output_caption", "Output");
            string inUncertCaption = LangMan.GetuniversalText("grid_input_uncert_caption", "Input Uncertainty");
            string outUncertCaption = LangMan.GetuniversalText("grid_output_uncert_caption", "Output Uncertainty");
            LangMan.GetuniversalText("grid_expanded_uncert_caption", "Expanded Uncertainty");
            string tareWeight = LangMan.GetuniversalText("grid_tareweight", "Tare Weight");
            string substitutionLoad = LangMan.GetuniversalText("grid_substitutionload", "Substitution Load");
            string nominalCaption = LangMan.GetuniversalText("grid_nominal_caption", "Nominal Value");
            string substitutionLoadUncertainty = LangMan.GetuniversalText("grid_substitutionload_uncertainty", "Substitution Load Uncertainty");
            string additionalWeight = LangMan.GetuniversalText("grid_additionalweight", "Additional Weight");
            Helpers helper = new Helpers();
            // Each caption is the text, a line break, then the unit in brackets. With an input
            // unit symbol of kg the input column shows "Input" over "[kg]". Nominal, input, input
            // uncertainty, tare, substitution, substitution uncertainty and additional weight use
            // the input unit. Output and output uncertainty use the output unit.
            nominalColumn.Caption = (nominalCaption + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");
            inputColumn.Caption = (inputCaption + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");
            outputColumn.Caption = (outputCaption + "\r\n[" + instruFunc.Output.Unit.Symbol.ToString() + "]");
            inUncertColumn.Caption = (inUncertCaption + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");
            outUncertColumn.Caption = (outUncertCaption + "\r\n[" + instruFunc.Output.Unit.Symbol.ToString() + "]");
            tareWeightColumn.Caption = (tareWeight + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");
            substitutionLoadColumn.Caption = (substitutionLoad + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");
            substitutionLoadUncertaintyColumn.Caption = (substitutionLoadUncertainty + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");
            additionalWeightColumn.Caption = (additionalWeight + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString() + "]");

            // The error caption and left axis label follow the reference side; other sides leave
            // them unchanged. Handler_AfterCalnRepeatResultChangedEvent later overrides them for
            // USP41 repeatability.
            if (instruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
            {
                string outputErrorCaption = LangMan.GetuniversalText("grid_output_err_caption", "Output Error");
                errorColumn.Caption = (outputErrorCaption + "\r\n[" + helper.GetErrTypeUnit(instruFunc) + "]");
                bxChartControl1.LeftAxisLabel = outputErrorCaption + " [" + helper.GetErrTypeUnit(instruFunc) + "]";
            }
            else if (instruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT)
            {
                string inputErrorCaption = LangMan.GetuniversalText("grid_input_err_caption", "Input Error");
                errorColumn.Caption = (inputErrorCaption + "\r\n[" + helper.GetErrTypeUnit(instruFunc) + "]");
                bxChartControl1.LeftAxisLabel = inputErrorCaption + " [" + helper.GetErrTypeUnit(instruFunc) + "]";
            }
            else if (instruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
            {
                string projectedInputErrorCaption = LangMan.GetuniversalText("grid_projectedinput_err_caption", "Projected Input Error");
                errorColumn.Caption = (projectedInputErrorCaption + "\r\n[" + helper.GetErrTypeUnit(instruFunc) + "]");
                bxChartControl1.LeftAxisLabel = projectedInputErrorCaption + " [" + helper.GetErrTypeUnit(instruFunc) + "]";
            }
            bxChartControl1.BottomAxisLabel = inputCaption + " [" + instruFunc.Input.Unit.Symbol.ToString() + "]";
        }

        /// <summary>
        /// Method is used for setting current control location.
        /// </summary>
        /// <param name="ctlLocation">Location whose values are used when setting current control location.</param>
        public override void SetControlLocation(ControlLocation ctlLocation)
        {
            // A null location changes nothing. A zero or negative splitter keeps the current grid
            // width. Column widths are applied by position in the grid's column order.
            if (ctlLocation != null)
            {
                if (ctlLocation.GraphSplitter > 0)
                {
                    this.gridControl1.Width = ctlLocation.GraphSplitter;
                }
                if (ctlLocation.GridColumns != null)
                {
                    int i = 0;
                    foreach (int colWidth in ctlLocation.GridColumns)
                    {
                        this.gridControl1.Columns[i].Width = colWidth;
                        ++i;
                    }
                }
                SetGraphSizeText(GetGridMaxSize());
            }
        }
        /// <summary>
        /// Method is used for saving current control location.
        /// </summary>
        /// <param name="ctlLocation">Location which values are used when getting current control location.</param>
        /// <returns>Current control location.</returns>
        public override ControlLocation GetControlLocation(ControlLocation ctlLocation)
        {
            // Creates a location when none is given, then records the grid width and every column
            // width in grid order; SetControlLocation reads them back in the same order.
            if (ctlLocation == null) ctlLocation = new ControlLocation();
            ctlLocation.GraphSplitter = this.gridControl1.Width;
            ctlLocation.GridColumns = new List<int>();
            foreach (NorroRio.Column column in this.gridControl1.Columns)
            {
                ctlLocation.GridColumns.Add(column.Width);
            }

            return ctlLocation;
        }
        /// <summary>
        /// A row counts as complete only when both its input and output cells are non-null. Input
        /// is null only when the point's input variable does not exist.
        /// </summary>
        private bool IsValuesOk(int rowIndex)
        {
            if (inputColumn.Rows[rowIndex].Value == null || outputColumn.Rows[rowIndex].Value == null)
            {
                return false;
            }
            return true;
        }

        #region Grid Control Events
        private void gridControl1_ValidateEditEvent(object sender,
                        NorroRio.ValidateEditEventArgs e)
        {
            bool isValueChanged = false;
            // Edits are ignored without a current repeat, or on grid rows past the last result
            // point. Otherwise the data is flagged as unsaved before any parsing, so even a
            // rejected value marks it.
            if (this._handler.CurrentCalnResult == null)
            {
                return;
            }
            if (this._handler.CurrentCalnResult.ResultPoints.Count <= e.Row.Index)
            {
                return;
            }

            this._handler.DataChangedButNotSaved = true;

            ResultPointsListScale resultPointsList = (ResultPointsListScale)this._handler.CurrentCalnResult.ResultPoints;
            try
            {
                // For the text columns, a null cell leaves the point unchanged and an empty string
                // stores NaN. Input and output also get SkippedValue for an empty string. Any
                // other text is parsed as a Value, which can throw the FormatException handled
                // below. isValueChanged compares the raw text with the point's current string.
                if (e.Row.Column == this.pointColumn)
                {
                    if (e.Row.Value != null)
                        resultPointsList[e.Row.Index].PointNumber = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding).ToInt32();
                }
                else if (e.Row.Column == this.inputColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!((string)e.Row.Value).Equals(resultPointsList[e.Row.Index].InputVar.Value.ToString()))
                        {
                            isValueChanged = true;
                        }
                        if (e.Row.Value.ToString().Length < 1)
                        {
                            resultPointsList[e.Row.Index].InputVar.Value = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                            resultPointsList[e.Row.Index].InputVar.ReadingStatus = Constants.ReadingStatuses.SkippedValue;
                        }
                        else
                        {
                            resultPointsList[e.Row.Index].InputVar.Value = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
                        }
                    }
                }
                else if (e.Row.Column == this.tareWeightColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!((string)e.Row.Value).Equals(resultPointsList[e.Row.Index].TareWeight.ToString()))
                        {
                            isValueChanged = true;
                        }
                        if (e.Row.Value.ToString().Length > 0)
                        {
                            resultPointsList[e.Row.Index].TareWeight = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            resultPointsList[e.Row.Index].TareWeight = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }
                }
                else if (e.Row.Column == this.substitutionLoadColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!((string)e.Row.Value).Equals(resultPointsList[e.Row.Index].SubstitutionLoad.ToString()))
                        {
                            isValueChanged = true;
                        }
                        if (e.Row.Value.ToString().Length > 0)
                        {
                            resultPointsList[e.Row.Index].SubstitutionLoad = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            resultPointsList[e.Row.Index].SubstitutionLoad = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }
                }
                else if (e.Row.Column == this.substitutionLoadUncertaintyColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!((string)e.Row.Value).Equals(resultPointsList[e.Row.Index].SubstitutionLoadUncertainty.ToString()))
                        {
                            isValueChanged = true;
                        }
                        if (e.Row.Value.ToString().Length > 0)
                        {
                            resultPointsList[e.Row.Index].SubstitutionLoadUncertainty = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            resultPointsList[e.Row.Index].SubstitutionLoadUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }
                }
                else if (e.Row.Column == this.additionalWeightColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!((string)e.Row.Value).Equals(resultPointsList[e.Row.Index].AdditionalWeight.ToString()))
                        {
                            isValueChanged = true;
                        }
                        if (e.Row.Value.ToString().Length > 0)
                        {
                            resultPointsList[e.Row.Index].AdditionalWeight = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            resultPointsList[e.Row.Index].AdditionalWeight = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                        }
                    }
                }
                else if (e.Row.Column == this.outputColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!((string)e.Row.Value).Equals(resultPointsList[e.Row.Index].OutputVar.Value.ToString()))
                        {
                            isValueChanged = true;
                        }
                        if (e.Row.Value.ToString().Length < 1)
                        {
                            resultPointsList[e.Row.Index].OutputVar.Value = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                            resultPointsList[e.Row.Index].OutputVar.ReadingStatus = Constants.ReadingStatuses.SkippedValue;
                        }
                        else if (((string)e.Row.Value).StartsWith("~") || ((string)e.Row.Value).TrimEnd().EndsWith("~"))
                        {
                            resultPointsList[e.Row.Index].OutputVar.Value = new Value(((string)e.Row.Value).Replace("~", ""), Value.UseAwayFromZeroRounding);
                            resultPointsList[e.Row.Index].OutputVar.Stability = (int)ValleRo.Helpers.StabilityColors.Yellow;
                        }
                        else
                        {
                            resultPointsList[e.Row.Index].OutputVar.Value = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
                            resultPointsList[e.Row.Index].OutputVar.Stability = (int)ValleRo.Helpers.StabilityColors.Green;
                        }
                    }
                }
                else if (e.Row.Column == this.errorColumn)
                {
                    e.Cancel = true;
                }
                else if (e.Row.Column == this.inCalColumn)
                {
                    if (e.Row.Values != null)
                    {
                        // The point's calibrator IDs are rebuilt from the selected calibrators.
                        // Existing module IDs survive only when a module in this row's module cell
                        // has the same manufacturer, model and serial number. Clearing the
                        // calibrators clears both ID lists.
                        isValueChanged = IsChangedCalibratorSelection(e.Row.Values, resultPointsList[e.Row.Index].InputVar.CalibratorID != null ? resultPointsList[e.Row.Index].InputVar.CalibratorID.Cast<CalibratorID>().ToList<CalibratorID>() : null);
                        resultPointsList[e.Row.Index].InputVar.CalibratorID = new ArrayList();
                        foreach (Calibrator calibrator in (ArrayList)e.Row.Values)
                        {
                            if (calibrator != null)
                            {
                                resultPointsList[e.Row.Index].InputVar.CalibratorID.Add(calibrator.GetCalibratorID());
                            }
                        }

                        if (resultPointsList[e.Row.Index].InputVar.ModuleID != null)
                        {
                            ArrayList moduleIdArray = new ArrayList();
                            foreach (ModuleID moduleID in resultPointsList[e.Row.Index].InputVar.ModuleID)
                            {
                                foreach (MeasModule module in (ArrayList)this.inModuleColumn.Rows[e.Row.Index].Values)
                                {
                                    if ((moduleID.Manufacturer == module.GetModuleID().Manufacturer) && (moduleID.ModelID == module.GetModuleID().ModelID) && (moduleID.SerialNumber == module.GetModuleID().SerialNumber))
                                    {
                                        moduleIdArray.Add(moduleID);
                                        break;
                                    }
                                }
                            }
                            resultPointsList[e.Row.Index].InputVar.ModuleID = moduleIdArray;
                        }
                    }
                    else
                    {
                        resultPointsList[e.Row.Index].InputVar.CalibratorID = null;
                        resultPointsList[e.Row.Index].InputVar.ModuleID = null;
                    }
                }
                else if (e.Row.Column == this.inModuleColumn)
                {
                    if (e.Row.Values != null)
                    {
                        isValueChanged = IsChangedModuleSelection(e.Row.Values, resultPointsList[e.Row.Index].InputVar.ModuleID != null ? resultPointsList[e.Row.Index].InputVar.ModuleID.Cast<ModuleID>().ToList<ModuleID>() : null);
                        resultPointsList[e.Row.Index].InputVar.ModuleID = new ArrayList();
                        foreach (MeasModule module in (ArrayList)e.Row.Values)
                        {
                            if (module != null)
                            {
                                resultPointsList[e.Row.Index].InputVar.ModuleID.Add(module.GetModuleID());
                            }
                        }
                    }
                    else
                        resultPointsList[e.Row.Index].InputVar.ModuleID = null;
                }
                else if (e.Row.Column == this.inResolColumn)
                {
                    e.Cancel = true;
                }
                else if (e.Row.Column == this.outResolColumn)
                {
                    e.Cancel = true;
                }
                else if (e.Row.Column == this.inUncertColumn)
                {
                    e.Cancel = true;
                }
                else if (e.Row.Column == this.outUncertColumn)
                {
                    e.Cancel = true;
                }
                else if (e.Row.Column == this.noteColumn)
                {
                    if (e.Row.Value != null)
                    {
                        if (!e.Row.Value.Equals(resultPointsList[e.Row.Index].Remark))
                        {
                            isValueChanged = true;
                        }
                        resultPointsList[e.Row.Index].Remark = (string)e.Row.Value;
                    }
                }

                if (isValueChanged == true)
                {
                    // A real change refreshes the bottom panel's date to now, unless its time part
                    // is exactly midnight. A date at 00:00:00 is kept, while one at 14:30 is
                    // replaced.
                    if (envData1.Date.TimeOfDay.TotalSeconds != 0)
                    {
                        envData1.Date = DateTime.Now;
                    }
                }

            }
            catch (FormatException ex)
            {
                MessageBox.Show(this, ex.Message, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }

            // The edited row is recalculated, then every row including it again. Changes such as
            // new calibrators also prune module IDs and change sums in other rows. The heading is
            // rebuilt last.
            ArrayList points = this.CreatePoints((CalnProcedureScale)this.CalProcedure, this._handler.CurrentCalnResult);

            UpdateUIWithRowValues(e.Row.Index, (ResultPointScale)this._handler.CurrentCalnResult.ResultPoints[e.Row.Index], points);
            foreach (ResultPointScale point in this._handler.CurrentCalnResult.ResultPoints)
            {
                UpdateUIWithRowValues(this._handler.CurrentCalnResult.ResultPoints.IndexOf(point), point, points);
            }

            this.UpdateGraphHeading();
        }

        private void gridControl1_SelectionListUpEvent(object sender, NorroRio.GridEventArgs e)
        {
            // when values are copied using selection lists -> fill other rows also

            // if calibrator is selected, copy the calibrator id

            // if module is selected, assign row values to other rows where calibrator id matches 

            ArrayList points = this.CreatePoints((CalnProcedureScale)this.CalProcedure, this._handler.CurrentCalnResult);

            // Copies the chosen modules down to following rows until a row that already has
            // modules or the end of the points. A row gets them only when its calibrator cell's
            // text equals the source row's; other rows are cleared. Linearity stops after one row.
            // The same ID list instance is assigned, so the rows share it.
            if (e.Row.Column == this.inModuleColumn)
            {
                ResultPointsListScale dEC = (ResultPointsListScale)this._handler.CurrentCalnResult.ResultPoints;

                for (int i = e.Row.Index + 1; i < this.inModuleColumn.Rows.Count; i++)
                {
                    if (i >= (dEC).Count || (dEC[i].InputVar.ModuleID != null && dEC[i].InputVar.ModuleID.Count > 0))
                    {
                        break;
                    }
                    else
                    {
                        if (this.inCalColumn.Rows[i].ToString() == this.inCalColumn.Rows[e.Row.Index].ToString())
                        {
                            dEC[i].InputVar.ModuleID = dEC[e.Row.Index].InputVar.ModuleID;
                        }
                        else
                        {
                            dEC[i].InputVar.ModuleID = null;
                        }
                    }
                    UpdateUIWithRowValues(i, (ResultPointScale)this._handler.CurrentCalnResult.ResultPoints[i], points);
                    if (this._handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Linearity)
                    {
                        break;
                    }
                }
            }
            else if (e.Row.Column == this.inCalColumn)
            {
                ResultPointsListScale dEC = (ResultPointsListScale)this._handler.CurrentCalnResult.ResultPoints;

                // Copies the calibrator IDs down to following rows until one that already has
                // calibrators, sharing the same list instance, and recalculates each copied row.
                for (int i = e.Row.Index + 1; i < this.inCalColumn.Rows.Count; i++)
                {
                    if (i >= (dEC).Count || ((dEC)[i].InputVar.CalibratorID != null && (dEC)[i].InputVar.CalibratorID.Count > 0))
                    {
                        break;
                    }
                    (dEC)[i].InputVar.CalibratorID = (dEC)[e.Row.Index].InputVar.CalibratorID;
                    UpdateUIWithRowValues(i, (ResultPointScale)this._handler.CurrentCalnResult.ResultPoints[i], points);
                }

                // With the warning enabled, each selected calibrator overdue on the bottom panel's
                // date gets its own message box.
                if (this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null)
                {
                    foreach (Calibrator calibrator in (ArrayList)e.Row.Values)
                    {
                        if (this._calibratorServices.IsCalibratorOverdue(envData1.Date, calibrator.Manufacturer, calibrator.Model.ToString(), calibrator.SerialNbr))
                        {
                            string title = LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
                            string message = LangMan.GetDialogText("CalibratorOverdueWarningMessageManEntry", "The calibration for calibrator %1 with serial number %2 is overdue.", calibrator.Model, calibrator.SerialNbr);
                            MessageBox.Show(this, message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        }
                    }

                }
            }


        }

        private void gridControl1_SelectionListDropDownEvent(object sender, NorroRio.GridEventArgs e)
        {
            // Opening the module list reloads the modules of each calibrator in this row. Rows
            // from here down whose module cell holds the very same list object as the edited cell
            // get fresh calibrator objects by ID from the reloaded list. The module choices become
            // all IOModules of this row's calibrators. With getAllCalibratorSpecs set the list is
            // left empty.
            if (e.Row.Column == this.inModuleColumn)
            {
                ArrayList calibrators = (ArrayList)this.inCalColumn.Rows[e.Row.Index].Values;

                if (calibrators != null)
                {
                    ArrayList modules = new ArrayList();

                    if (!this.getAllCalibratorSpecs)
                    {
                        foreach (Calibrator calibrator in calibrators)
                        {
                            base.LoadModuleList(calibrator);
                            for (int i = e.Row.Index; i < e.Row.Column.Rows.Count; i++)
                            {
                                if (e.Row.Values != null && e.Row.Column.Rows[i].Values == e.Row.Values)
                                {
                                    ArrayList updatedCalrList = new ArrayList();
                                    foreach (Calibrator c in calibrators)
                                    {
                                        updatedCalrList.Add(this.CalibratorList.GetCalibratorByCalibratorID(c.GetCalibratorID()));
                                    }

                                    this.inCalColumn.Rows[i].Values = updatedCalrList;
                                }
                            }
                        }
                        this.inCalColumn.SelectionList = this.CalibratorList;
                        // save calibratorlist to IInstrumentServices object
                        _instrumentServices.SetCalibList(CalibratorList);
                        foreach (Calibrator calibrator in (ArrayList)this.inCalColumn.Rows[e.Row.Index].Values)
                        {
                            modules.AddRange(calibrator.IOModules);
                        }

                    }

                    this.inModuleColumn.SelectionList = modules;
                }
                else
                {
                    this.inModuleColumn.SelectionList = null;
                }
            }

        }

        /// <summary>
        /// A picked value is copied to the following empty rows until a filled row is reached.
        /// Modules stop at once for linearity, and are copied only where the calibrators
        /// match.
        /// </summary>
        private static bool SameCalibrators(object first, object second)
        {
            // Compares two calibrator cells element by element and in order with default equality.
            // Anything that is not a list gives false, including null. Example: [A, B] against [B,
            // A] is false, while two empty lists are equal.
            IList firstList = first as IList;
            IList secondList = second as IList;
            if (firstList == null || secondList == null)
            {
                return false;
            }
            return firstList.Cast<object>().SequenceEqual(secondList.Cast<object>());
        }

        private void gridControl1_SelectionListSelectEvent(object sender, NorroRio.GridEventArgs e)
        {
            // Copies the chosen values into following rows whose cell is empty, stopping at the
            // first filled row. For modules, linearity copies nothing, and a row takes the modules
            // only when its calibrators match the source row; otherwise it is cleared. All copied
            // rows share the same ArrayList.
            for (int i = e.Row.Index + 1; i < e.Row.Column.Rows.Count; i++)
            {
                if (e.Row.Column.Rows[i].Values != null)
                    break;
                else
                {
                    if (e.Row.Column == this.inModuleColumn)
                    {
                        if (this._handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Linearity)
                        {
                            break;
                        }
                        if (SameCalibrators(this.inCalColumn.Rows[i].Values, this.inCalColumn.Rows[e.Row.Index].Values))
                        {
                            e.Row.Column.Rows[i].Values = e.Row.Values;
                        }
                        else
                        {
                            e.Row.Column.Rows[i].Values = null;
                        }
                    }
                    else
                    {
                        e.Row.Column.Rows[i].Values = e.Row.Values;
                    }
                }
            }
        }

        private void gridControl1_BeforeAddNewRowEvent(object sender, NorroRio.AddNewRowEventArgs e)
        {
            // Refuses another new row while the row added last is still missing its input or
            // output.
            if (e.Row.Index == this._handler.CurrentCalnResult.ResultPoints.IndexOf(this.lastAddedTestPoint) && !IsValuesOk(e.Row.Index))
            {
                e.Cancel = true;
                return;
            }
            e.Cancel = false;
        }

        private void gridControl1_AfterAddNewRowEvent(object sender, NorroRio.GridEventArgs e)
        {
            // The new point and a null chart placeholder are added together, so series 0 keeps one
            // slot per row for UpdateUIWithRowValues.
            this.lastAddedTestPoint = (ResultPointScale)this._handler.CurrentCalnResult.ResultPoints.Add();
            this.bxChartControl1.SeriesCollection[0].AddPoint(null);
        }

        private void gridControl1_BeforeChangeRowEvent(object sender, NorroRio.GridEventArgs e)
        {
            if (this._handler.CurrentCalnResult == null)
            {
                return;
            }
            // Leaving the last added row while it is incomplete removes its point, its chart slot
            // and one grid row, then refreshes the heading.
            if (e.Row.Index == this._handler.CurrentCalnResult.ResultPoints.IndexOf(this.lastAddedTestPoint) && !IsValuesOk(e.Row.Index))
            {
                this._handler.CurrentCalnResult.ResultPoints.Remove(this.lastAddedTestPoint);
                this.lastAddedTestPoint = null;
                this.bxChartControl1.SeriesCollection[0].DeletePoint(this.gridControl1.CurrentRowCount - 1);

                this.gridControl1.CurrentRowCount--;
                this.UpdateGraphHeading();
            }
        }
        #endregion

        #region chart control Events
        private void bxChartControl1_MouseTopOfPoint(object sender, MouseTopOfPointEventArgs e)
        {
            // Marks every point-hover event from the chart as handled.
            e.Handled = true;
            return;
        }
        #endregion

        #region Viewhandler event handling
        private void Handler_BeforeCalnRepeatResultChangedEvent(object sender, System.EventArgs e)
        {
            // Stores old data to the previous repeatresult
            if (this._handler.CurrentCalnResult != null)
            {
                UpdateGeneralDataWithUI(this._handler.CurrentCalnResult);
            }
        }

        private void Handler_AfterCalnRepeatResultChangedEvent(object sender, System.EventArgs e)
        {
            // Updates new data to the current ui.
            UpdateGridAndGraphWithValues(this._handler.CurrentCalnResult, true);
            envData1.UpdateUIWithCalnRepeatData(this._handler.CurrentCalnResult);
            this._handler.EnvConditionsView.UpdateUIWithCalnRepeatData(this._handler.CurrentCalnResult, this._handler.RepeatBar.CalProcedure.InstruFunction);

            Helpers helper = new Helpers();
            if ((this._handler.CurrentCalnResult != null) && (this._handler.CurrentCalnResult.RepeatType == Constants.RepeatTypes.Repeatability) && (((CalnProcedureScale)this._handler.RepeatBar.CalProcedure).USP41RepeatabilityTest == true))
            {
                if (this._handler.RepeatBar.CalProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                {
                    string outputErrorCaption = LangMan.GetuniversalText("grid_output_accuracy_caption", "Accuracy");
                    errorColumn.Caption = (outputErrorCaption + "\r\n[" + LangMan.GetuniversalText("percent_of_load", "% of load") + "]");
                    bxChartControl1.LeftAxisLabel = outputErrorCaption + " [" + LangMan.GetuniversalText("percent_of_load", "% of load") + "]";
                }
            }
            else if (this._handler.RepeatBar.CalProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
            {
                string outputErrorCaption = LangMan.GetuniversalText("grid_output_err_caption", "Output Error");
                errorColumn.Caption = (outputErrorCaption + "\r\n[" + helper.GetErrTypeUnit(this._handler.RepeatBar.CalProcedure.InstruFunction) + "]");
                bxChartControl1.LeftAxisLabel = outputErrorCaption + " [" + helper.GetErrTypeUnit(this._handler.RepeatBar.CalProcedure.InstruFunction) + "]";
            }
        }
        #endregion

        #region Dispose of the view, some mappings are need to make before dispose the object.
        protected override void Dispose(bool disposing)
        {
            // Only the designer component container is disposed here; everything else is left to
            // the base class.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose (disposing);
        }
        #endregion

        #region Windows Form Designer generated code
        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.envData1 = new MileRia.EnvData(this._handler);
            this.panResultEntry = new System.Windows.Forms.Panel();
            this.panGraph = new System.Windows.Forms.Panel();
            this.butGraphSize = new System.Windows.Forms.Button();
            this.bxChartControl1 = new BxChartControlLibrary.BxChartControl();
            this.splitGraph = new System.Windows.Forms.Splitter();
            this.gridControl1 = new NorroRio.GridControl();
            this.eccPicture = new System.Windows.Forms.PictureBox();
            this.panResultEntry.SuspendLayout();
            this.panGraph.SuspendLayout();
            this.SuspendLayout();

            // 
            // repeatBar1
            // 
            this.repeatBar1.BackColor = System.Drawing.SystemColors.Window;
            this.repeatBar1.Name = "repeatBar1";
            this.repeatBar1.Size = new System.Drawing.Size(680, 28);
            // 
            // envData1
            // 
            this.envData1.BackColor = System.Drawing.SystemColors.Window;
            this.envData1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.envData1.Location = new System.Drawing.Point(0, 294);
            this.envData1.Name = "envData1";
            this.envData1.SelectedUser = null;
            this.envData1.Size = new System.Drawing.Size(680, 94);
            this.envData1.TabIndex = 5;
            this.envData1.UserArray = new ValleRo.RenleRo.User[0];
            // 
            // panResultEntry
            // 
            this.panResultEntry.BackColor = System.Drawing.SystemColors.Window;
            this.panResultEntry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panResultEntry.Controls.Add(this.panGraph);
            this.panResultEntry.Controls.Add(this.splitGraph);
            this.panResultEntry.Controls.Add(this.gridControl1);
            this.panResultEntry.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panResultEntry.DockPadding.Left = 8;
            this.panResultEntry.DockPadding.Right = 8;
            this.panResultEntry.DockPadding.Top = 2;
            this.panResultEntry.Location = new System.Drawing.Point(0, 28);
            this.panResultEntry.Name = "panResultEntry";
            this.panResultEntry.Size = new System.Drawing.Size(680, 266);
            this.panResultEntry.TabIndex = 8;
            // 
            // panGraph
            // 
            this.panGraph.BackColor = System.Drawing.SystemColors.Window;
            this.panGraph.Controls.Add(this.butGraphSize);
            this.panGraph.Controls.Add(this.bxChartControl1);
            this.panGraph.Controls.Add(this.eccPicture);
            this.panGraph.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panGraph.Location = new System.Drawing.Point(278, 2);
            this.panGraph.Name = "panGraph";
            this.panGraph.Size = new System.Drawing.Size(392, 262);
            this.panGraph.TabIndex = 8;
            // 
            // butGraphSize
            // 
            this.butGraphSize.BackColor = System.Drawing.SystemColors.Window;
            this.butGraphSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.butGraphSize.Location = new System.Drawing.Point(0, 240);
            this.butGraphSize.Name = "butGraphSize";
            this.butGraphSize.Size = new System.Drawing.Size(14, 18);
            this.butGraphSize.TabIndex = 6;
            this.butGraphSize.Text = ">";
            this.butGraphSize.Click += new System.EventHandler(this.butGraphSize_Click);
            // 
            // bxChartControl1
            // 
            this.bxChartControl1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.bxChartControl1.BackColor = System.Drawing.SystemColors.Window;
            this.bxChartControl1.BottomAutomaticMinMax = true;
            this.bxChartControl1.BottomAxisLabel = "Axis label";
            this.bxChartControl1.BottomAxisLabelRotation = 0;
            this.bxChartControl1.BottomAxisVisible = true;
            this.bxChartControl1.BottomBackColor = System.Drawing.SystemColors.Window;
            this.bxChartControl1.BottomFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.bxChartControl1.BottomForeColor = System.Drawing.SystemColors.ControlText;
            this.bxChartControl1.BottomFormatString = "f";
            this.bxChartControl1.BottomGridCount = 5;
            this.bxChartControl1.BottomGridLinesVisible = true;
            this.bxChartControl1.BottomGridPenColor = System.Drawing.Color.DarkGray;
            this.bxChartControl1.BottomGridPenDash = System.Drawing.Drawing2D.DashStyle.Dot;
            this.bxChartControl1.BottomGridPenWidth = 1F;
            this.bxChartControl1.BottomLabelColor = System.Drawing.Color.Black;
            this.bxChartControl1.BottomLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.bxChartControl1.BottomLabelVisible = true;
            this.bxChartControl1.BottomMaximumValue = 1D;
            this.bxChartControl1.BottomMinimumValue = 0D;
            this.bxChartControl1.BottomRotateGridLabels = 0;
            this.bxChartControl1.BottomTimeDateAxis = false;
            this.bxChartControl1.BottomZeroLineWidthIncrease = 0F;
            this.bxChartControl1.ChartBackColor = System.Drawing.Color.White;
            this.bxChartControl1.HeaderColor = System.Drawing.Color.Black;
            this.bxChartControl1.HeaderFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.bxChartControl1.HeaderText = "";
            this.bxChartControl1.HeaderVisible = false;
            this.bxChartControl1.LeftAutomaticMinMax = true;
            this.bxChartControl1.LeftAxisLabel = "Axis label";
            this.bxChartControl1.LeftAxisLabelRotation = 270;
            this.bxChartControl1.LeftAxisVisible = true;
            this.bxChartControl1.LeftBackColor = System.Drawing.SystemColors.Window;
            this.bxChartControl1.LeftFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.bxChartControl1.LeftForeColor = System.Drawing.SystemColors.ControlText;
            this.bxChartControl1.LeftFormatString = "f";
            this.bxChartControl1.LeftGridCount = 5;
            this.bxChartControl1.LeftGridLinesVisible = true;
            this.bxChartControl1.LeftGridPenColor = System.Drawing.Color.DarkGray;
            this.bxChartControl1.LeftGridPenDash = System.Drawing.Drawing2D.DashStyle.Dot;
            this.bxChartControl1.LeftGridPenWidth = 1F;
            this.bxChartControl1.LeftLabelColor = System.Drawing.Color.Black;
            this.bxChartControl1.LeftLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.bxChartControl1.LeftLabelVisible = true;
            this.bxChartControl1.LeftMaximumValue = 1D;
            this.bxChartControl1.LeftMinimumValue = 0D;
            this.bxChartControl1.LeftRotateGridLabels = 0;
            this.bxChartControl1.LeftTimeDateAxis = false;
            this.bxChartControl1.LeftZeroLineWidthIncrease = 2F;
            this.bxChartControl1.LegendBackColor = System.Drawing.SystemColors.Window;
            this.bxChartControl1.LegendFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.bxChartControl1.LegendFontColor = System.Drawing.SystemColors.ControlText;
            this.bxChartControl1.LegendType = BxChartControlLibrary.Legend_Type.Left;
            this.bxChartControl1.LegendVisible = false;
            this.bxChartControl1.Location = new System.Drawing.Point(0, 0);
            this.bxChartControl1.Name = "bxChartControl1";
            this.bxChartControl1.RightAutomaticMinMax = true;
            this.bxChartControl1.RightAxisLabel = "Axis label";
            this.bxChartControl1.RightAxisLabelRotation = 270;
            this.bxChartControl1.RightAxisVisible = false;
            this.bxChartControl1.RightBackColor = System.Drawing.SystemColors.Window;
            this.bxChartControl1.RightFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.bxChartControl1.RightForeColor = System.Drawing.SystemColors.ControlText;
            this.bxChartControl1.RightFormatString = "f";
            this.bxChartControl1.RightGridCount = 5;
            this.bxChartControl1.RightGridLinesVisible = false;
            this.bxChartControl1.RightGridPenColor = System.Drawing.Color.DarkGray;
            this.bxChartControl1.RightGridPenDash = System.Drawing.Drawing2D.DashStyle.Dot;
            this.bxChartControl1.RightGridPenWidth = 1F;
            this.bxChartControl1.RightLabelColor = System.Drawing.Color.Black;
            this.bxChartControl1.RightLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 20F);
            this.bxChartControl1.RightLabelVisible = true;
            this.bxChartControl1.RightMaximumValue = 1D;
            this.bxChartControl1.RightMinimumValue = 0D;
            this.bxChartControl1.RightRotateGridLabels = 1;
            this.bxChartControl1.RightTimeDateAxis = false;
            this.bxChartControl1.RightZeroLineWidthIncrease = 2F;
            this.bxChartControl1.ShowEditorForms = false;
            this.bxChartControl1.Size = new System.Drawing.Size(392, 262);
            this.bxChartControl1.TabIndex = 1;
            this.bxChartControl1.TopAutomaticMinMax = true;
            this.bxChartControl1.TopAxisLabel = "Axis label";
            this.bxChartControl1.TopAxisLabelRotation = 0;
            this.bxChartControl1.TopAxisVisible = false;
            this.bxChartControl1.TopBackColor = System.Drawing.SystemColors.Window;
            this.bxChartControl1.TopFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.bxChartControl1.TopForeColor = System.Drawing.SystemColors.ControlText;
            this.bxChartControl1.TopFormatString = "f";
            this.bxChartControl1.TopGridCount = 5;
            this.bxChartControl1.TopGridLinesVisible = false;
            this.bxChartControl1.TopGridPenColor = System.Drawing.Color.DarkGray;
            this.bxChartControl1.TopGridPenDash = System.Drawing.Drawing2D.DashStyle.Dot;
            this.bxChartControl1.TopGridPenWidth = 1F;
            this.bxChartControl1.TopLabelColor = System.Drawing.Color.Black;
            this.bxChartControl1.TopLabelFont = new System.Drawing.Font("Microsoft Sans Serif", 10F);
            this.bxChartControl1.TopLabelVisible = true;
            this.bxChartControl1.TopMaximumValue = 1D;
            this.bxChartControl1.TopMinimumValue = 0D;
            this.bxChartControl1.TopRotateGridLabels = 0;
            this.bxChartControl1.TopTimeDateAxis = false;
            this.bxChartControl1.TopZeroLineWidthIncrease = 0F;
            this.bxChartControl1.Resize += new System.EventHandler(this.bxChartControl1_Resize);
            this.bxChartControl1.MouseTopOfPoint += new BxChartControlLibrary.MouseTopOfPoint(this.bxChartControl1_MouseTopOfPoint);
            // 
            // splitGraph
            // 
            this.splitGraph.BackColor = System.Drawing.SystemColors.Control;
            this.splitGraph.Location = new System.Drawing.Point(274, 2);
            this.splitGraph.Name = "splitGraph";
            this.splitGraph.Size = new System.Drawing.Size(4, 262);
            this.splitGraph.TabIndex = 4;
            this.splitGraph.TabStop = false;
            // 
            // gridControl1
            // 
            this.gridControl1.BackColor = System.Drawing.SystemColors.Control;
            this.gridControl1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.gridControl1.CaptionBackColor = System.Drawing.SystemColors.Control;
            this.gridControl1.CaptionHeight = 16;
            this.gridControl1.CurrentRowCount = 0;
            this.gridControl1.Dock = System.Windows.Forms.DockStyle.Left;
            this.gridControl1.DockPadding.All = 1;
            this.gridControl1.Location = new System.Drawing.Point(8, 2);
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Size = new System.Drawing.Size(266, 262);
            this.gridControl1.TabIndex = 3;
            this.gridControl1.WorkSpaceColor = System.Drawing.Color.WhiteSmoke;
            this.gridControl1.AfterAddNewRowEvent += new NorroRio.AfterAddNewRowEventDelegate(this.gridControl1_AfterAddNewRowEvent);
            this.gridControl1.SelectionListDropDownEvent += new NorroRio.SelectionListDropDownEventDelegate(this.gridControl1_SelectionListDropDownEvent);
            this.gridControl1.BeforeChangeRowEvent += new NorroRio.ChangeRowEventDelegate(this.gridControl1_BeforeChangeRowEvent);
            this.gridControl1.SelectionListSelectEvent += new NorroRio.SelectionListSelectEventDelegate(this.gridControl1_SelectionListSelectEvent);
            this.gridControl1.BeforeAddNewRowEvent += new NorroRio.BeforeAddNewRowEventDelegate(this.gridControl1_BeforeAddNewRowEvent);
            this.gridControl1.ValidateEditEvent += new NorroRio.ValidateEditEventDelegate(this.gridControl1_ValidateEditEvent);
            this.gridControl1.SelectionListUpEvent += new NorroRio.SelectionListUpEventDelegate(this.gridControl1_SelectionListUpEvent);
            // 
            // ResultEntryViewScale
            // 
            this.BackColor = System.Drawing.SystemColors.Window;
            this.Controls.Add(this.panResultEntry);
            this.Controls.Add(this.envData1);
            this.Name = "ResultEntryViewScale";
            this.Size = new System.Drawing.Size(680, 388);
            this.Resize += new System.EventHandler(this.RegularResult_Resize);
            this.Controls.SetChildIndex(this.repeatBar1, 0);
            this.panResultEntry.ResumeLayout(false);
            this.panGraph.ResumeLayout(false);
            this.Controls.SetChildIndex(this.envData1, 0);
            this.Controls.SetChildIndex(this.panResultEntry, 0);
            this.ResumeLayout(false);

        }
        #endregion


        #region Privates

        private void butGraphSize_Click(object sender, System.EventArgs e)
        {
            // ">" widens the grid to its maximum and flips to "<", and "<" shrinks it back to the
            // minimum of the four core columns.
            if (this.butGraphSize.Text == ">")
            {
                this.butGraphSize.Text = "<";
                this.gridControl1.Width = GetGridMaxSize();
            }
            else
            {
                this.gridControl1.Width = GetGridMinSize();
                this.butGraphSize.Text = ">";
            }
        }

        private int GetGridMinSize()
        {
            // Sum of the point, input, output and error column widths plus 2; with default widths
            // 32 + 64 + 64 + 84 + 2 = 246.
            return this.pointColumn.Width + this.inputColumn.Width + this.outputColumn.Width + this.errorColumn.Width + 2;
        }

        private int GetGridMaxSize()
        {
            // Parent width minus the size button width and left, the splitter, both panel paddings
            // and 4. With the designer sizes: 680 - (14 + 0 + 4 + 8 + 8 + 4) = 642. A parent of
            // zero width keeps the current grid width.
            if (this.gridControl1.Parent.Width > 0)
                return (gridControl1.Parent.Width - (this.butGraphSize.Width + this.butGraphSize.Left + this.splitGraph.Width + panResultEntry.DockPadding.Left + panResultEntry.DockPadding.Right + 4));
            else
                return this.gridControl1.Width;
        }

        private void RegularResult_Resize(object sender, System.EventArgs e)
        {
            // On resize the grid only shrinks to fit the new maximum, never grows, and the button
            // text is updated to match.
            int maxSize = GetGridMaxSize();
            this.gridControl1.Width = Math.Min(this.gridControl1.Width, maxSize);
            SetGraphSizeText(maxSize);
        }

        private void bxChartControl1_Resize(object sender, System.EventArgs e)
        {
            // Keeps the size button at the bottom edge of the splitter: with the designer heights
            // 262 - 18 = 244.
            this.butGraphSize.Top = splitGraph.Height - this.butGraphSize.Height;
            SetGraphSizeText(GetGridMaxSize());
        }

        private void SetGraphSizeText(int maxSize)
        {
            // ">" while the grid is narrower than the maximum, meaning it can grow; "<" once it
            // has reached it.
            if (this.gridControl1.Width < maxSize)
            {
                this.butGraphSize.Text = ">";
            }
            else
            {
                this.butGraphSize.Text = "<";
            }
        }

        #endregion

        private void GridControl1_LongTextDoubleClickedEvent(object sender, NorroRio.GridEventArgs e)
        {
            // Passes the double-clicked cell's text to DtHelpers.OpenNotepadWithText.
            DtHelpers.OpenNotepadWithText(e.Row.ToString());
        }

    } // EO Public Class ResultEntryViewScale
} // EO Namespace MileRia
