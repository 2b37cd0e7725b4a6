/*
 * Shows and edits the points of one calibration repeat as a grid of input, output, error,
 * calibrator, module, uncertainty, resolution, instruction and note columns, beside a chart of
 * error against input with error-limit bands. UpdateGridAndGraphWithValues loads the handler's
 * current result and calls UpdateUIWithRowValues for each point. That method also prunes
 * calibrator and module IDs it cannot resolve and recomputes uncertainties on the point itself.
 * Grid edit and selection events write back into the same ResultPointXmtr objects, then refresh
 * rows and the chart heading. Chart series 0 keeps one slot per grid row, so adding or removing a
 * row must update both.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

using ValtaRa;
using Constants = ValtaRa.Constants;
using SytaFen;
using JalriZo;
using TalbedexLang;
using BxChartControlLibrary;
using ValleRo;

namespace MileRia
{
	/// <summary>
	/// Manual-entry view for transmitter result points. Members it uses without declaring them
	/// (_handler, repeatBar1, CalibratorList, LoadModuleList, _instrumentServices,
	/// _calibratorServices and the selection-change checks) come from ResultEntryViewBase.
	/// </summary>
	public class ResultEntryViewXmtr : ResultEntryViewBase
	{
		#region Fields

		/// <summary>
		/// Read in three places. When false, LoadCalibratorsList uses the base overload that takes
		/// true, and module lists are reloaded from the selected calibrators before modules are
		/// resolved or offered. When true, those reloads are skipped and the module drop-down
		/// builds no list.
		/// </summary>
		private bool _getAllCalibratorSpecs;
		/// <summary>
		/// The point appended by the most recent grid new-row. BeforeAddNewRow and BeforeChangeRow
		/// find its index to reject or remove that row while its input or output cell is still
		/// empty.
		/// </summary>
		private ValtaRa.ResultPointXmtr lastAddedTestPoint = null;
		/// <summary>
		/// Grid columns, kept as fields so event handlers can tell which column an edit belongs to
		/// by reference comparison. Their index order is fixed by the AddRange call in the
		/// constructor.
		/// </summary>
		private NorroRio.Column pointColumn;
		private NorroRio.Column inputColumn;
		private NorroRio.Column outputColumn;
		private NorroRio.Column errorColumn;
		private NorroRio.Column inCalColumn;
		private NorroRio.Column inModuleColumn;
		private NorroRio.Column inUncertColumn;
		private NorroRio.Column outCalColumn;
		private NorroRio.Column outModuleColumn;
		private NorroRio.Column outUncertColumn;
		private NorroRio.Column inResolColumn;
		private NorroRio.Column outResolColumn;
		private NorroRio.Column instructionColumn;
		private NorroRio.Column noteColumn;
        /// <summary>
        /// Bottom panel holding the entry date and the user selection. Results and events are
        /// filled from it, and ValidateEditEvent moves its Date to the current time after a real
        /// change.
        /// </summary>
        private EnvData envData1;
        private System.Windows.Forms.Panel panResultEntry;
        /// <summary>
        /// The grid's Width is the split position between grid and chart. The constructor,
        /// SetControlLocation, the size button and the resize handlers all set it directly.
        /// </summary>
        private NorroRio.GridControl gridControl1;
        private System.Windows.Forms.Splitter splitGraph;
        private System.Windows.Forms.Panel panGraph;
        private System.Windows.Forms.Button butGraphSize;
        /// <summary>
        /// Series 0 holds the measured points, one slot per grid row, indexed by row.
        /// AddErrorLimitToGraph appends the limit series after it.
        /// </summary>
        private BxChartControlLibrary.BxChartControl bxChartControl1;
        /// <summary>
        /// Settings passed to the public constructor. They supply the calibrator sort order, the
        /// autoscale switch, the error-graph scaling multiplier and the overdue-warning switch.
        /// </summary>
        private EntrySettings _entrySettings;
        // Required designer variable.
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// Deep copy of the first result point list this view loads. It is never refreshed
        /// afterwards and serves as the reference values for the max-deviation colouring in
        /// UpdateUIWithRowValues.
        /// </summary>
        private ValtaRa.ResultPointsListXmtr definedPointList;
		#endregion Fields 

		#region Constructors

		/// <summary>
		/// Used for creating a new result.
		/// </summary>
		public ResultEntryViewXmtr(IInstrumentServices instrumentServices, ICalibratorServices calibratorServices, EntrySettings settings, Handler hhandler): this(hhandler)
		{
            // The chained protected constructor has already built all columns, so the steps below
            // only configure services and settings and prune columns.
            _handler = hhandler;
            _instrumentServices = instrumentServices;
            _calibratorServices = calibratorServices;
            // The shared environment-conditions view supplies the temperatures and extra input and
            // output uncertainties used in UpdateUIWithRowValues, so it gets the same instrument
            // services and settings as this view.
            _handler.EnvConditionsView.InstrumentServices = instrumentServices;
            _handler.EnvConditionsView.SetFieldVisibleSettings(settings, false, false);
            this.envData1.setSettings(settings);
            _entrySettings = settings; 

            //Remove uncert columns
            if (!settings.ShowUncertainty)
            {
                // The four columns are removed after the protected constructor added all fourteen,
                // and both resolution columns go too. The flag then stops UpdateUIWithRowValues
                // from writing into any of the four removed columns.
                _showUncertainty = false;
                this.gridControl1.Columns.Remove(this.inUncertColumn);
                this.gridControl1.Columns.Remove(this.outUncertColumn);
                this.gridControl1.Columns.Remove(this.inResolColumn);
                this.gridControl1.Columns.Remove(this.outResolColumn);
            }
		}
        /// <summary>
        /// Defaults to true, so a view created only through the protected constructor keeps and
        /// fills all fourteen columns.
        /// </summary>
        private bool _showUncertainty = true;
        /// <summary>
        /// Constructor.
        /// </summary>
        protected ResultEntryViewXmtr(Handler hhandler): base(hhandler)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			
			// These subscriptions tie the view to result switches. The Before handler saves UI
			// data into the outgoing result, and the After handler reloads grid, chart and panels
			// for the new one.
			_handler.AfterCalnRepeatResultChangedEvent += new EventHandler(Handler_AfterCalnRepeatResultChangedEvent);
			_handler.BeforeCalnRepeatResultChangedEvent += new EventHandler(Handler_BeforeCalnRepeatResultChangedEvent);       
			
			// Each caption is looked up by key with an English fallback. SetColumnCaptions later
			// rebuilds the input, output, uncertainty and error captions with a unit suffix.
			string inputLangUncertCaption = LangMan.GetuniversalText("grid_input_uncert_caption",  "Input Uncertainty");
			string outputLangUncertCaption = LangMan.GetuniversalText("grid_output_uncert_caption",  "Output Uncertainty");

            string inResolCaption = LangMan.GetuniversalText("grid_input_resolution", "Input Resolution");
            string outResolCaption = LangMan.GetuniversalText("grid_output_resolution", "Output Resolution");

			string inCalLangCaption = LangMan.GetuniversalText("grid_input_cal_caption",  "Input Calibrator");
			string inModLangCaption = LangMan.GetuniversalText("grid_input_mod_caption",  "Input Module");
			string outCalLangCaption = LangMan.GetuniversalText("grid_output_cal_caption",  "Output Calibrator");
			string outModLangCaption = LangMan.GetuniversalText("grid_output_mod_caption",  "Output Module");
			string instruction = LangMan.GetuniversalText("grid_instruction",  "Instruction");
			string noteCaption = LangMan.GetuniversalText("grid_note", "Note");

			//Point 
			pointColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_point", "Point"), 32); 
			// WhiteSmoke background together with ReadOnly marks a computed column.
			// ValidateEditEvent also cancels edits in the error, uncertainty and resolution
			// columns.
			pointColumn.BackColor = Color.WhiteSmoke;
			pointColumn.ReadOnly = true;

			//Input
			inputColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_input_caption", "Input"), 64,typeof(string)); 

			//Output
			outputColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_output_caption", "Output"), 64, typeof(string));

			//Error
			errorColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_error", "Error"), 84, typeof(string));
			errorColumn.BackColor = Color.WhiteSmoke;
			errorColumn.ReadOnly = true;

            //Input Calibrator
			inCalColumn = new NorroRio.Column(inCalLangCaption, 128);
			// The calibrator and module columns hold an ArrayList of Calibrator or MeasModule
			// objects in each cell's Values. The choices come from SelectionList, which
			// LoadCalibratorsList and the drop-down handler fill.
			inCalColumn.DataType = typeof(Calibrator);			
			inCalColumn.CheckedSelectionListOnly=true;

            //Input Module
			inModuleColumn = new NorroRio.Column(inModLangCaption, 128);
			inModuleColumn.DataType = typeof(MeasModule);
			inModuleColumn.CheckedSelectionListOnly=true;
            
            //Input uncertainty
			inUncertColumn = new NorroRio.Column(inputLangUncertCaption, 64);
			inUncertColumn.DataType=typeof(string);
			inUncertColumn.BackColor = Color.WhiteSmoke;
			inUncertColumn.ReadOnly = true;

            //Output Calibrator
			outCalColumn = new NorroRio.Column(outCalLangCaption, 128);
			outCalColumn.DataType = typeof(Calibrator);
			outCalColumn.CheckedSelectionListOnly=true;

			//Output Module
			outModuleColumn = new NorroRio.Column(outModLangCaption, 128);
			outModuleColumn.DataType = typeof(MeasModule);
			outModuleColumn.CheckedSelectionListOnly=true;
			
			//Output uncertainty			
			outUncertColumn = new NorroRio.Column(outputLangUncertCaption, 64);
			outUncertColumn.DataType=typeof(string);
			outUncertColumn.BackColor = Color.WhiteSmoke;
			outUncertColumn.ReadOnly = true;

            //Input Resolution
            inResolColumn = new NorroRio.Column(inResolCaption, 64);
            inResolColumn.DataType = typeof(string);
            inResolColumn.BackColor = Color.WhiteSmoke;
            inResolColumn.ReadOnly = true;

            //Output Resolution            
            outResolColumn = new NorroRio.Column(outResolCaption, 64);
            outResolColumn.DataType = typeof(string);
            outResolColumn.BackColor = Color.WhiteSmoke;
            outResolColumn.ReadOnly = true;           
			
			//Instruction
			instructionColumn = new NorroRio.Column(instruction, 128, typeof(string)); 
			instructionColumn.DataType=typeof(string);
			instructionColumn.BackColor = Color.WhiteSmoke;
			instructionColumn.ReadOnly = true;
            // Long instruction or note texts are marked as truncated. Double-clicking such text is
            // routed to GridControl1_LongTextDoubleClickedEvent, subscribed below.
            instructionColumn.IndicateTruncatedContent = true;
			
			// Note
			noteColumn = new NorroRio.Column(noteCaption, 128, typeof(string));
            noteColumn.IndicateTruncatedContent = true;  
						
			gridControl1.BeginUpdate();
			// This order defines the column indexes that GetControlLocation saves and
			// SetControlLocation restores widths by.
			gridControl1.Columns.AddRange(new NorroRio.Column[]{pointColumn, 
								inputColumn, outputColumn, errorColumn, inCalColumn,
				inModuleColumn, inUncertColumn, outCalColumn, outModuleColumn, outUncertColumn, inResolColumn, outResolColumn, instructionColumn, noteColumn});	
			// Ten placeholder rows until a result is loaded. UpdateGridAndGraphWithValues then
			// resizes the grid through ClearData with the point count.
			gridControl1.CurrentRowCount = 10;
			gridControl1.CaptionHeight = 42;
			gridControl1.EndUpdate();
            // With the widths set above, GetGridMinSize is 32+64+64+84+2 = 246, so the grid starts
            // 271 pixels wide.
            gridControl1.Width = this.GetGridMinSize() + 25;
			gridControl1.CaptionBackColor = Color.WhiteSmoke;
			gridControl1.EditingEnabled = true;
            gridControl1.LongTextDoubleClickedEvent += new NorroRio.LongTextDoubleClickedEventDelegate(this.GridControl1_LongTextDoubleClickedEvent); 

            // The splitter minimum is a third of the starting grid width, by integer division: 271
            // / 3 = 90.
            splitGraph.MinSize = gridControl1.Width / 3;
        }
		#endregion Constructors 

		#region Properties

		/// <summary>
		/// Both user properties just forward to envData1, which owns the user list and the
		/// selection.
		/// </summary>
		public override ValleRo.RenleRo.User[] UserArray
		{
			get
			{
				return envData1.UserArray;
			}
			set
			{
				envData1.UserArray = value;
			}
		}

		public override ValleRo.RenleRo.User SelectedUser
		{
			get
			{
				return envData1.SelectedUser;
			}
			set
			{
				envData1.SelectedUser = value;
			}
		}

		#endregion Properties

		#region Methods

		/// <summary>
		/// The UI is pushed into the current repeat result and into repeatBar1's event result
		/// before trailing empty points are cleared. The returned object is that same shared event
		/// result, not a copy.
		/// </summary>
		public override EventResult GetEventResult()
		{
			UpdateGeneralDataWithUI(_handler.CurrentCalnResult);
			UpdateEventDataWithUI(repeatBar1.EventResult);
			repeatBar1.EventResult.ClearEmptyPointFromBottom();
			return repeatBar1.EventResult;
		}

        /// <summary>
        /// Sorting always follows _entrySettings.CalibratorSortOrder. Which base overload runs
        /// depends on _getAllCalibratorSpecs.
        /// </summary>
        internal override void LoadCalibratorsList(ValtaRa.Constants.CalibratorSortOrder calibratorSortOrder)
        {
            if (_getAllCalibratorSpecs)
            {
                base.LoadCalibratorsList(this._entrySettings.CalibratorSortOrder);
            }
            else
            {
                base.LoadCalibratorsList(true, this._entrySettings.CalibratorSortOrder);
            }
            // Both calibrator columns get the same CalibratorList object as their selection list,
            // and the instrument services receive it too, so all three see the same calibrators.
            inCalColumn.SelectionList = CalibratorList;
            outCalColumn.SelectionList = CalibratorList;

            _instrumentServices.SetCalibList(CalibratorList); 
        }

		/// <summary>
		/// A null result clears the grid and every chart series. Otherwise the grid and series 0
		/// are rebuilt from calResult's points, error limits are drawn from repeatBar1.EventResult,
		/// and the heading is recomputed, which also notifies the handler.
		/// </summary>
		internal override void UpdateGridAndGraphWithValues(CalnRepeatResult calResult, bool showGraphLine )
		{
            if(calResult == null)
            {
                gridControl1.ClearData();
                bxChartControl1.SeriesCollection.DeleteAll();
            }
            else
            {
                // Only the first non-null result seen is copied. Later calls keep that first list
                // as the reference for deviation colouring.
                if (definedPointList == null)
                {
                    definedPointList = ValtaRa.ResultPointsListXmtr.DeepCopy((ValtaRa.ResultPointsListXmtr)calResult.ResultPoints);
                }
                // ClearData is given the point count, so the grid gets one row per result point
                // before rows are filled by index.
                gridControl1.ClearData(calResult.ResultPoints.Count);
                bxChartControl1.SuspendLayout();
                bxChartControl1.SeriesCollection.DeleteAll();
                // All series are deleted and a fresh series 0 is added, so index 0 always means
                // measured points. AddErrorLimitToGraph appends its series after it.
                bxChartControl1.SeriesCollection.AddSeries(new BxSeries());
                // This heading is replaced a few lines later by UpdateGraphHeading, which rebuilds
                // it with the completeness and pass or fail text.
                if (calResult.CalnPhase == ValtaRa.Constants.CalnPhases.AsFound)
                    bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsFound", "As Found");
                else
                    bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsLeft", "As Left");    
                bxChartControl1.SeriesCollection[0].SeriesType = Series_Type.AsFound;
                // Handler_AfterCalnRepeatResultChangedEvent always passes true, giving a line
                // width of 1. False gives width 0.
                if (showGraphLine)
                    bxChartControl1.SeriesCollection[0].LineWidth = 1;                
                else
                    bxChartControl1.SeriesCollection[0].LineWidth = 0;

                //Make Instruction rows
                Int32 i = 0;
                foreach (CalnPoint calpoint in ((CalnProcedureXmtr)calResult.GetEventResult().CalnProcedure).CalnPoints)	
                {
                    if(instructionColumn.Rows.Count > i)                        
                    {
                        instructionColumn.Rows[i].Value = calpoint.Remark;
                        i++;
                    }                        
                }

                // For each point a chart slot is appended first, then UpdateUIWithRowValues fills
                // the row. Both use the point's IndexOf position, so the slots stay aligned with
                // the grid rows.
                foreach (ResultPointXmtr xmtres in calResult.ResultPoints)
                {
                    if (xmtres.IsValid)
                    {
                        //Draw point
                        if (xmtres.DispError.IsIllegalValue)
                            bxChartControl1.SeriesCollection[0].AddPoint(null);
                        else
                            bxChartControl1.SeriesCollection[0].AddPoint(xmtres.InputVar.Value, 0);
                        UpdateUIWithRowValues(calResult.ResultPoints.IndexOf(xmtres), xmtres);
                    }
                    else
                    {
                        bxChartControl1.SeriesCollection[0].AddPoint(null);
                        UpdateUIWithRowValues(calResult.ResultPoints.IndexOf(xmtres), xmtres);
                    }
                }

                // draw error limit
                AddErrorLimitToGraph( repeatBar1.EventResult);

                this.UpdateGraphHeading();
                bxChartControl1.ResumeLayout();
            }

        }

		/// <summary>
		/// Adds the error-limit curve and up to three scaled bands to the chart. It also sets the
		/// left label format from the limit resolution and sets the axis ranges. Every band is a
		/// pair of series, upper and mirrored lower, sampled at 200 coordinates.
		/// </summary>
		protected  void AddErrorLimitToGraph(EventResult eventData )
		{		
			// draw error limit			
			BxSeries	upperErrorLimitSeriesPos = new BxSeries();
			BxSeries	lowerErrorLimitSeriesPos = new BxSeries();

			//Adjust if limit 
			BxSeries	upperErrorLimitSeriesAdjIfPos = new BxSeries();
			BxSeries	lowerErrorLimitSeriesAdjIfPos = new BxSeries();

			//Adjust to limit
			BxSeries	upperErrorLimitSeriesAdjToPos = new BxSeries();
			BxSeries	lowerErrorLimitSeriesAdjToPos = new BxSeries();

			//do not adjust if limit
			BxSeries	upperErrorLimitSeriesNotAdjIfPos = new BxSeries();
			BxSeries	lowerErrorLimitSeriesNotAdjIfPos = new BxSeries();
            //Set axis scale
            bxChartControl1.LeftFormatString = this.SetFormatString(eventData.CalnProcedure.ErrLimits.Resolution);
            // The bottom axis first spans the readings of the instrument function's input range.
            // When AutoScale is off, it is set again further down from the range ends.
            bxChartControl1.BottomMinMaxValues(eventData.InstruFunction.Input.Range.Low.Reading, eventData.InstruFunction.Input.Range.High.Reading);
            double maxAbsValue = 0;
			// coords[0] is the X coordinate and coords[1] the limit at that point. The lower curve
			// mirrors it as -coords[1]. maxAbsValue starts at 0 and keeps the largest coords[1].
			foreach(Double[] coords in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
			{
				maxAbsValue = (Math.Max(coords[1], maxAbsValue));

				upperErrorLimitSeriesPos.AddPoint(coords[0],  coords[1]);
				lowerErrorLimitSeriesPos.AddPoint(coords[0],  -coords[1]);
			}

            // With AutoScale off, the left axis is fixed at plus or minus the multiplier times the
            // largest limit. For example, a multiplier of 1.5 and a largest limit of 0.2 give -0.3
            // to 0.3. With AutoScale on, the chart picks the range itself.
            if (!_entrySettings.AutoScale)
            {
                bxChartControl1.LeftAutomaticMinMax = false;
                bxChartControl1.BottomMinMaxValues( eventData.InstruFunction.Input.Range.Low, eventData.InstruFunction.Input.Range.High);
                bxChartControl1.LeftMinMaxValues(_entrySettings.ErrorGraphScalingMultiplier * -maxAbsValue, _entrySettings.ErrorGraphScalingMultiplier * maxAbsValue);
            }
            else
                bxChartControl1.LeftAutomaticMinMax = true;

			// add error limit
			String leglabel = LangMan.GetuniversalText("graph_ErrLimit",  "Error Limit");
			// Both halves of the main limit share one legend label and a blue dotted style of
			// width 2. The band series below use thinner dash-dot lines in brown shades.
			upperErrorLimitSeriesPos.LineColor = Color.Blue;
			upperErrorLimitSeriesPos.LineWidth = 2;
			upperErrorLimitSeriesPos.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot;
			upperErrorLimitSeriesPos.SeriesName = leglabel;

			lowerErrorLimitSeriesPos.LineColor = Color.Blue;
			lowerErrorLimitSeriesPos.LineWidth = 2;
			lowerErrorLimitSeriesPos.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot;
			lowerErrorLimitSeriesPos.SeriesName = leglabel;
            
			bxChartControl1.SeriesCollection.AddSeries(upperErrorLimitSeriesPos);
			bxChartControl1.SeriesCollection.AddSeries(lowerErrorLimitSeriesPos);

			//Draw adjust if error limit
			if(!eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf.IsIllegalValue && eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf != 0)
			{
				upperErrorLimitSeriesAdjIfPos = new BxSeries();
				lowerErrorLimitSeriesAdjIfPos = new BxSeries();
				leglabel = LangMan.GetuniversalText("graph_AdjustIf",  "Adjust If");
				upperErrorLimitSeriesAdjIfPos.SeriesName = leglabel;
				lowerErrorLimitSeriesAdjIfPos.SeriesName = leglabel;
				foreach(Double[] coords in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
				{
					upperErrorLimitSeriesAdjIfPos.AddPoint(coords[0],  coords[1] * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf.Reading);
					lowerErrorLimitSeriesAdjIfPos.AddPoint(coords[0],  -coords[1] * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustIf.Reading);
				}
				upperErrorLimitSeriesAdjIfPos.LineColor = Color.Brown;
				upperErrorLimitSeriesAdjIfPos.LineWidth = 1;
				upperErrorLimitSeriesAdjIfPos.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;
				lowerErrorLimitSeriesAdjIfPos.LineColor = Color.Brown;
				lowerErrorLimitSeriesAdjIfPos.LineWidth = 1;
				lowerErrorLimitSeriesAdjIfPos.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;
				bxChartControl1.SeriesCollection.AddSeries(upperErrorLimitSeriesAdjIfPos);
				bxChartControl1.SeriesCollection.AddSeries(lowerErrorLimitSeriesAdjIfPos);
			}

			//Draw adjust to error limit
			if(!eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo.IsIllegalValue && eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo != 0)
			{
				upperErrorLimitSeriesAdjToPos = new BxSeries();
				lowerErrorLimitSeriesAdjToPos = new BxSeries();
				leglabel = LangMan.GetuniversalText("graph_AdjustTo",  "Adjust To");
				upperErrorLimitSeriesAdjToPos.SeriesName = leglabel;
				lowerErrorLimitSeriesAdjToPos.SeriesName = leglabel;
				foreach(Double[] coords in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
				{
					upperErrorLimitSeriesAdjToPos.AddPoint(coords[0],  coords[1] * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo.Reading);
					lowerErrorLimitSeriesAdjToPos.AddPoint(coords[0],  -coords[1] * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).AdjustTo.Reading);
				}
				upperErrorLimitSeriesAdjToPos.LineColor = Color.SandyBrown;
				upperErrorLimitSeriesAdjToPos.LineWidth = 1;
				upperErrorLimitSeriesAdjToPos.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;
				lowerErrorLimitSeriesAdjToPos.LineColor = Color.SandyBrown;
				lowerErrorLimitSeriesAdjToPos.LineWidth = 1;
				lowerErrorLimitSeriesAdjToPos.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;
				bxChartControl1.SeriesCollection.AddSeries(upperErrorLimitSeriesAdjToPos);
				bxChartControl1.SeriesCollection.AddSeries(lowerErrorLimitSeriesAdjToPos);			
			}

			//Draw do not adjust if error limit
			if(!eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf.IsIllegalValue && eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf != 0)
			{
				upperErrorLimitSeriesNotAdjIfPos = new BxSeries();
				lowerErrorLimitSeriesNotAdjIfPos = new BxSeries();
				leglabel = LangMan.GetuniversalText("graph_NotAdjustIf",  "Do Not Adjust If");
				upperErrorLimitSeriesNotAdjIfPos.SeriesName = leglabel;
				lowerErrorLimitSeriesNotAdjIfPos.SeriesName = leglabel;
				foreach(Double[] coords in eventData.CalnProcedure.ErrLimits.ErrorLimitCoordinates(200))
				{
					upperErrorLimitSeriesNotAdjIfPos.AddPoint(coords[0],  coords[1] * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf.Reading);
					lowerErrorLimitSeriesNotAdjIfPos.AddPoint(coords[0],  -coords[1] * eventData.CalnProcedure.ErrLimits.ToAbsolute(0).DoNotAdjustIf.Reading);
				}
				upperErrorLimitSeriesNotAdjIfPos.LineColor = Color.Chocolate;
				upperErrorLimitSeriesNotAdjIfPos.LineWidth = 1;
				upperErrorLimitSeriesNotAdjIfPos.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;
				lowerErrorLimitSeriesNotAdjIfPos.LineColor = Color.Chocolate;
				lowerErrorLimitSeriesNotAdjIfPos.LineWidth = 1;
				lowerErrorLimitSeriesNotAdjIfPos.LineStyle = System.Drawing.Drawing2D.DashStyle.DashDot;
				bxChartControl1.SeriesCollection.AddSeries(upperErrorLimitSeriesNotAdjIfPos);
				bxChartControl1.SeriesCollection.AddSeries(lowerErrorLimitSeriesNotAdjIfPos);			
			}
		}

		/// <summary>
		/// Writes one point into grid row idx and chart slot idx, and also modifies the point. It
		/// drops calibrator and module IDs it cannot resolve, rebuilds module uncertainties, and
		/// sets input, output and expanded uncertainties. Chart slot idx and repeatBar1.EventResult
		/// must already exist, and definedPointList must be loaded when deviation colouring
		/// applies.
		/// </summary>
		private void UpdateUIWithRowValues(Int32 idx, ResultPointXmtr point )
		{
			// Point numbers are shown 1-based, so row 0 shows 1.
			pointColumn.Rows[idx].Value = idx+1;
			//Input
			if(point.InputVar.Exists)
			{
				// Any stability other than green or blue is shown by appending a tilde. For
				// example, an input of 4.02 with yellow stability shows as "4.02~".
				// ValidateEditEvent turns a trailing tilde back into yellow stability.
				if(point.InputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.InputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue)
				{
					inputColumn.Rows[idx].Value = point.InputVar.ToString() + "~";
				}
				else
				{
					inputColumn.Rows[idx].Value = point.InputVar.ToString();
                }
                // Colouring applies only when the procedure references the input side. The cell
                // turns red when the point's MaxDeviation is positive and OutsideMaxDeviation is
                // true against the defined point with the same index, and black otherwise.
                if (repeatBar1.EventResult.CalnProcedure.CalnPointsRef == ValtaRa.Constants.EntityRoles.Input && idx < definedPointList.Count && point.MaxDeviation > 0)
                {
                    if (point.OutsideMaxDeviation(definedPointList[idx].InputVar.Value))
                    {
                        inputColumn.Rows[idx].Color = Color.Red;
                    }
                    else
                    {
                        inputColumn.Rows[idx].Color = Color.Black;
                    }
                }
                else if (repeatBar1.EventResult.CalnProcedure.CalnPointsRef == ValtaRa.Constants.EntityRoles.Input && idx >= definedPointList.Count)
                {
                    inputColumn.Rows[idx].Color = Color.Red;
                }
                else
                {
                    inputColumn.Rows[idx].Color = Color.Black;
                }
			}
			else
			 {
				 inputColumn.Rows[idx].Value = null;
			 }
            
			//Output
            if (point.OutputVar.Exists)
			{
				// Same tilde and colouring rules as the input cell, applied to the output side and
				// to procedures that reference the output.
				if(point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue)
				{
					outputColumn.Rows[idx].Value = point.OutputVar.ToString() + "~";
				}
				else
				{
					outputColumn.Rows[idx].Value = point.OutputVar.ToString();
                }
                if (repeatBar1.EventResult.CalnProcedure.CalnPointsRef == ValtaRa.Constants.EntityRoles.Output && idx < definedPointList.Count && point.MaxDeviation > 0)
                {
                    if (point.OutsideMaxDeviation(definedPointList[idx].OutputVar.Value))
                    {
                        outputColumn.Rows[idx].Color = Color.Red;
                    }
                    else
                    {
                        outputColumn.Rows[idx].Color = Color.Black;
                    }
                }
                else if (repeatBar1.EventResult.CalnProcedure.CalnPointsRef == ValtaRa.Constants.EntityRoles.Output && idx >= definedPointList.Count)
                {
                    outputColumn.Rows[idx].Color = Color.Red;
                }
                else
                {
                    outputColumn.Rows[idx].Color = Color.Black;
                }
			}
			else
			 {
				 outputColumn.Rows[idx].Value = null;
			 }
			
			//Error
			if(point.IsValid)
			{				
				// The error gets a tilde if either side is neither green nor blue. Its colour is
				// green or red from Passed, and only valid points show an error.
				if(point.InputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.InputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue || 
					point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue)
				{
					errorColumn.Rows[idx].Value = point.DispError + "~";
				}
				else
				{
					errorColumn.Rows[idx].Value = point.DispError;
				}
				if(point.Passed)
				{
					errorColumn.Rows[idx].Color = Color.Green;				
				}
				else
				{
					errorColumn.Rows[idx].Color = Color.Red;					
				}
			}
			else
			{
				errorColumn.Rows[idx].Value = null;
			}

			//Input calibrator
            ArrayList validValues, invalidValues;
			// Each stored calibrator ID is looked up in CalibratorList. IDs that are not found, or
			// whose serial checkIfDisabledSerial reports as disabled, are collected as invalid;
			// the rest become the cell's Calibrator list.
			if(CalibratorList != null && point.InputVar.CalibratorID != null )
			{
                validValues = new ArrayList();
                invalidValues = new ArrayList();
                foreach (CalibratorID calrId in point.InputVar.CalibratorID)
                {
                    Calibrator cal = CalibratorList.GetCalibratorByCalibratorID(calrId);
                    if( cal != null  )
                    {
                        ValleRo.Helpers.SerialType serialType = ValleRo.Helpers.SerialType.Calibrator;
                        if (ValleRo.Helpers.checkIfDisabledSerial(serialType.ToString(), cal.Model, cal.SerialNbr))
                        {
                            // The message names the serial number. The ID is then treated as
                            // invalid, so it is removed from the point or the whole list is nulled
                            // below, and a later refresh of this row does not show the message
                            // again.
                            MessageBox.Show(this, LangMan.GetDialogText("disabled_calibratorserial", @"This Calibrator (serial number %1) is Blacklisted and not allowed to be used with ELVILIX. Contact the helpdesk (support@helpdesk.example) for more information.", cal.SerialNbr), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            invalidValues.Add(calrId);
                            continue;
                        }
                    }

                    if (cal != null)
                    {
                        validValues.Add(cal);
                    }
                    else
                    {
                        invalidValues.Add(calrId);
                    }
                }
                // Invalid IDs are removed from the point only when at least one calibrator is
                // valid. With none valid, the cell and the point's ID list are both cleared.
                if( validValues.Count > 0 )
                {
                    if (invalidValues.Count > 0)
                    {
                        foreach (CalibratorID extraCalrId in invalidValues)
                            point.InputVar.CalibratorID.Remove(extraCalrId);
                    }
                    inCalColumn.Rows[idx].Values = validValues;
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

            // Modules are resolved only against the calibrators now in the cell. Without
            // calibrators, the module cell, module IDs and module uncertainties are all cleared.
            if (inCalColumn.Rows[idx].Values != null)
            {
				// If using previous cal values, then load modules from calibrators
				if( !this._getAllCalibratorSpecs && this._handler.RepeatBar.CalProcedure.UsePreviousCalibrationValuesInManualEntry )
                {
					foreach (Calibrator cal in (ArrayList)inCalColumn.Rows[idx].Values)
					{
						if (cal != null)
						{
							this.LoadModuleList(cal);
						}
					}
				}

                ArrayList uniqueValues = new ArrayList(), invalidModules = new ArrayList();
                // ModuleUncertainty is rebuilt on every refresh. Each module ID adds at most one
                // entry.
                if (point.InputVar.ModuleID != null)
                {                    
                    point.InputVar.ModuleUncertainty = new List<Value>();
                    foreach (ModuleID modId in point.InputVar.ModuleID)
                    {
                        bool exists = false;
                        // The calibrators are searched in cell order. The first one holding the
                        // module supplies it, and the break statements below stop the search for
                        // that module ID.
                        foreach (Calibrator calr in (ArrayList)inCalColumn.Rows[idx].Values)
                        {
                            if( calr != null && calr.IOModules != null )
                            {
                                MeasModule module = (MeasModule)calr.IOModules.GetModuleByModuleID(modId);
                                if( module != null )
                                {
                                    // A module's uncertainty is left out only when the point has
                                    // more than one module and the module's model sets
                                    // ExcludeUncertainty. A single module always contributes.
                                    Boolean excludeUncert = ( ( point.InputVar.ModuleID.Count > 1 ) && module.Model.ExcludeUncertainty );
                                    exists = true;
                                    // External modules are added once per DbCode, so one shared
                                    // external module listed under two calibrators shows once.
                                    // Internal modules are always added.
                                    if (module.External == true)
                                    {
                                        if (uniqueValues.Count > 0)
                                        {
                                            bool alreadyAdded = false;
                                            foreach (Module extMod in uniqueValues)
                                            {
                                                if( extMod.DbCode == module.DbCode )
                                                    alreadyAdded = true;
                                            }
                                            if( !alreadyAdded )
                                                uniqueValues.Add(module);
                                        }
                                        else
                                            uniqueValues.Add(module);
                                    }
                                    else
                                    {
                                        uniqueValues.Add(module);
                                    }

                                    if( point.InputVar.Exists )
                                    {
                                        try
                                        {
                                            // The uncertainty is looked up at the point's input
                                            // value in the function's input unit, with the
                                            // calibrator and reference-junction temperatures from
                                            // the environment view, then converted back to the
                                            // input unit.
                                            Value uncertValue = module.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.InputVar.Value), _handler.EnvConditionsView.InCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now ).GetNewUnit( repeatBar1.EventResult.InstruFunction.Input.Unit ).Value;
                                            // If the value is still illegal after any retry,
                                            // nothing is added. This differs from an exception,
                                            // which adds a NaN entry.
                                            if( uncertValue.IsIllegalValue )
                                            {
                                                if( repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == Constants.IOMethods.Calibrator20mA
                                                    || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == Constants.IOMethods.BmxCbxEmfGenMv
                                                    || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == Constants.IOMethods.BmxCbxEmfReadMv)
                                                {
                                                    Constants.IOMethods defIOMethod = repeatBar1.EventResult.InstruFunction.Input.DataIOMethod;
                                                    // This retries the uncertainty lookup with
                                                    // DataIOMethod temporarily set to Undefined, for the
                                                    // three IO methods listed, when the first lookup
                                                    // gives an illegal value. The original method is
                                                    // restored straight after, also when the retry
                                                    // throws.
                                                    repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = Constants.IOMethods.UNDEFINED;
                                                    try
                                                    {
                                                        uncertValue = module.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.InputVar.Value), _handler.EnvConditionsView.InCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now ).GetNewUnit( repeatBar1.EventResult.InstruFunction.Input.Unit ).Value;
                                                    }
                                                    finally
                                                    {
                                                        repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = defIOMethod;
                                                    }
                                                }
                                            }
											if (!uncertValue.IsIllegalValue && !excludeUncert) 							
												point.InputVar.ModuleUncertainty.Add(uncertValue);
                                        }
										catch( Exception )
                                        {
											if (!excludeUncert) 							
                                            point.InputVar.ModuleUncertainty.Add( new Value( double.NaN, Value.UseAwayFromZeroRounding ) );
                                        }
                                        break;
                                    }
									// With no input value, a NaN entry is added unless the module
									// is excluded. The list therefore keeps one entry per
									// contributing module.
									if (excludeUncert)
										 break;
									else
									{
										point.InputVar.ModuleUncertainty.Add( new Value( double.NaN, Value.UseAwayFromZeroRounding ) );
										break;
									}
                                }
                            }
                        }
                        // Module IDs not found in any selected calibrator are collected and
                        // removed from the point below, but only if at least one module was found;
                        // otherwise all module data is cleared.
                        if (!exists)
                            invalidModules.Add(modId);
                        
                    }
                }
                if (uniqueValues.Count > 0)
                {
                    if (invalidModules.Count > 0)
                    {
                        foreach (ModuleID extraModId in invalidModules)
                            point.InputVar.ModuleID.Remove(extraModId);
                    }
                    inModuleColumn.Rows[idx].Values = uniqueValues;
                }
                else
                {
                    inModuleColumn.Rows[idx].Values = null;
                    point.InputVar.ModuleID = null;
                    point.InputVar.ModuleUncertainty = null;
                }
            }
            else
            {
                inModuleColumn.Rows[idx].Values = null;
                point.InputVar.ModuleID = null;
                point.InputVar.ModuleUncertainty = null;
            }

			//Input uncertainty
			if(point.InputVar.Exists)
			{
                // Combines the module uncertainties, a NaN resolution term, the environment view's
                // input uncertainty and the reading status. Any failure or illegal result leaves
                // the point's Uncertainty as NaN.
                try
                {
                    try
                    {
                        point.InputVar.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.Uncertainty(true, point.InputVar.ModuleUncertainty, new Value( double.NaN, Value.UseAwayFromZeroRounding ), _handler.EnvConditionsView.InputUncertainty, point.InputVar.ReadingStatus, Value.UseAwayFromZeroRounding);
                    }
                    catch
                    {
                        point.InputVar.Uncertainty = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                    }
                    finally
                    {
                        if( point.InputVar.Uncertainty.IsIllegalValue )
                            point.InputVar.Uncertainty = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                    }

                    if (!point.InputVar.Uncertainty.IsIllegalValue)
                    {
                        // The raw reading is shown with up to five decimals. For example,
                        // 0.0123456 shows as "0.01235" and 0.5 as "0.5".
                        if (_showUncertainty)
                            inUncertColumn.Rows[idx].Value = point.InputVar.Uncertainty.RawReading.ToString("0.#####");
                    }
                    else
                    {
                        if (_showUncertainty)
                            inUncertColumn.Rows[idx].Value = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                    }
                }
                catch (Exception)
                {
                }
            }
			else
			{
				// A missing input still gets a NaN uncertainty, so later steps never read a stale
				// value.
				point.InputVar.Uncertainty = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                if (_showUncertainty)
                    inUncertColumn.Rows[idx].Value = new Value( double.NaN, Value.UseAwayFromZeroRounding );
			}

			//Output calibrator
			if(CalibratorList != null && point.OutputVar.CalibratorID != null)
			{
                // Same lookup, disabled-serial check and pruning as for the input calibrators,
                // applied to OutputVar.
                validValues = new ArrayList();
                invalidValues = new ArrayList();
                foreach (CalibratorID calrId in point.OutputVar.CalibratorID)
                {
                    Calibrator cal = CalibratorList.GetCalibratorByCalibratorID(calrId);
                    if (cal != null)
                    {                        
                        ValleRo.Helpers.SerialType serialType = ValleRo.Helpers.SerialType.Calibrator;
                        if (ValleRo.Helpers.checkIfDisabledSerial(serialType.ToString(), cal.Model, cal.SerialNbr))
                        {
                            MessageBox.Show(this, LangMan.GetDialogText("disabled_calibratorserial", @"This Calibrator (serial number %1) is Blacklisted and not allowed to be used with ELVILIX. Contact the helpdesk (support@helpdesk.example) for more information.", cal.SerialNbr), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            invalidValues.Add(calrId);
                            continue;
                        }
                    }

                    if (cal != null)
                    {
                        validValues.Add(cal);
                    }
                    else
                    {
                        invalidValues.Add(calrId);
                    }
                }
                if( validValues.Count > 0 )
                {
                    if (invalidValues.Count > 0)
                    {
                        foreach (CalibratorID extraCalrId in invalidValues)
                            point.OutputVar.CalibratorID.Remove(extraCalrId);
                    }
                    outCalColumn.Rows[idx].Values = validValues;
                }
                else
                {
                    outCalColumn.Rows[idx].Values = null;
                    point.OutputVar.CalibratorID = null;
                }
			}
			else
			{
				outCalColumn.Rows[idx].Values = null;
				point.OutputVar.CalibratorID = null;
			}
            
            // Output modules follow the input rules. The retry after an illegal uncertainty is
            // made only for the Calibrator20mA IO method, using the output calibrator temperature.
            if (outCalColumn.Rows[idx].Values != null)            
            {
				// If using previous cal values, then load modules from calibrators
				if( !this._getAllCalibratorSpecs && this._handler.RepeatBar.CalProcedure.UsePreviousCalibrationValuesInManualEntry )
                {
					foreach (Calibrator cal in (ArrayList)outCalColumn.Rows[idx].Values)
					{
						if (cal != null)
						{
							this.LoadModuleList(cal);
						}
					}
				}

                ArrayList uniqueValues = new ArrayList(), invalidModules = new ArrayList(); 
                if (point.OutputVar.ModuleID != null)
                {
                    point.OutputVar.ModuleUncertainty = new List<Value>();
                    foreach (ModuleID modId in point.OutputVar.ModuleID)
                    {
                        bool exists = false;
                        foreach (Calibrator calr in (ArrayList)outCalColumn.Rows[idx].Values)
                        {
                            if( calr != null && calr.IOModules != null )
                            {
                                MeasModule module = (MeasModule)calr.IOModules.GetModuleByModuleID(modId);
                                if( module != null )
                                {
                                    Boolean excludeUncert = ( ( point.OutputVar.ModuleID.Count > 1 ) && module.Model.ExcludeUncertainty );
                                    exists = true;
                                    if (module.External == true)
                                    {
                                        if (uniqueValues.Count > 0)
                                        {
                                            bool alreadyAdded = false;
                                            foreach(Module extMod in uniqueValues)
                                            {
                                                if( extMod.DbCode == module.DbCode )
                                                    alreadyAdded = true;
                                            }
                                            if(!alreadyAdded)
                                                uniqueValues.Add(module);
                                        }
                                        else
                                            uniqueValues.Add(module);
                                    }
                                    else
                                    {
                                        uniqueValues.Add(module);
                                    }

                                    if( point.OutputVar.Exists )
                                    {
                                        try
                                        {
                                            Value uncertValue = module.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Output, new QuantityValue(repeatBar1.EventResult.InstruFunction.Output.Unit, point.OutputVar.Value), _handler.EnvConditionsView.OutCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now ).GetNewUnit( repeatBar1.EventResult.InstruFunction.Output.Unit ).Value;
                                            if( uncertValue.IsIllegalValue && repeatBar1.EventResult.InstruFunction.Output.DataIOMethod == Constants.IOMethods.Calibrator20mA)
                                            {
                                                // Output retry: this is reached only when the method
                                                // is Calibrator20mA, so restoring that constant puts
                                                // back the original value, also when the retry
                                                // throws.
                                                repeatBar1.EventResult.InstruFunction.Output.DataIOMethod = Constants.IOMethods.UNDEFINED;
                                                try
                                                {
                                                    uncertValue = module.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Output, new QuantityValue(repeatBar1.EventResult.InstruFunction.Output.Unit, point.OutputVar.Value), _handler.EnvConditionsView.OutCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now ).GetNewUnit( repeatBar1.EventResult.InstruFunction.Output.Unit ).Value;
                                                }
                                                finally
                                                {
                                                    repeatBar1.EventResult.InstruFunction.Output.DataIOMethod = Constants.IOMethods.Calibrator20mA;
                                                }
                                            }

											if (!uncertValue.IsIllegalValue && !excludeUncert) 							
												point.OutputVar.ModuleUncertainty.Add(uncertValue);
                                        }
										catch( Exception )
                                        {
											if (!excludeUncert) 							
                                            point.OutputVar.ModuleUncertainty.Add( new Value( double.NaN, Value.UseAwayFromZeroRounding ) );
                                        }
                                        break;
                                    }
									if (excludeUncert)
										 break;
									else
									{
										point.OutputVar.ModuleUncertainty.Add( new Value( double.NaN, Value.UseAwayFromZeroRounding ) );
										break;
									}
                                }
                            }
                        }
                        if (!exists)
                            invalidModules.Add(modId);
                        
                    }
                }
                if (uniqueValues.Count > 0)
                {
                    if (invalidModules.Count > 0)
                    {
                        foreach (ModuleID extraModId in invalidModules)
                            point.OutputVar.ModuleID.Remove(extraModId);
                    }
                    outModuleColumn.Rows[idx].Values = uniqueValues;
                }
                else
                {
                    outModuleColumn.Rows[idx].Values = null;
                    point.OutputVar.ModuleID = null;
                    point.OutputVar.ModuleUncertainty = null;
                }
            }
            else
            {
                outModuleColumn.Rows[idx].Values = null;
                point.OutputVar.ModuleID = null;
                point.OutputVar.ModuleUncertainty = null;
            }

			//Output uncertainty
			if(point.OutputVar.Exists)
			{                
                try
                {
                    try
                    {
                        // For Action, DigitalReadOut and MaintenanceAlarm outputs, a resolution
                        // term enters the uncertainty. It uses RequiredResolution when defined and
                        // otherwise the output value's precision string. Other categories pass NaN
                        // as for the input.
                        if (repeatBar1.EventResult.InstruFunction.Output.Category == Constants.Categories.Action || repeatBar1.EventResult.InstruFunction.Output.Category == Constants.Categories.DigitalReadOut 
                            || repeatBar1.EventResult.InstruFunction.Output.Category == Constants.Categories.MaintenanceAlarm)
                        {
                            Value requiredResolutionValue;
                            if (repeatBar1.EventResult.InstruFunction.Output.RequiredResolutionDefined)
                            {
                                requiredResolutionValue = new Value(repeatBar1.EventResult.InstruFunction.Output.RequiredResolution, Value.UseAwayFromZeroRounding);
                            }
                            else
                            {
                                requiredResolutionValue = new Value(point.OutputVar.Value.ToPrecisionString(), Value.UseAwayFromZeroRounding);
                            }
                            point.OutputVar.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.Uncertainty(true, point.OutputVar.ModuleUncertainty, requiredResolutionValue , _handler.EnvConditionsView.OutputUncertainty, point.OutputVar.ReadingStatus, Value.UseAwayFromZeroRounding);
                        }
                        else
                        {
                            point.OutputVar.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.Uncertainty(true, point.OutputVar.ModuleUncertainty, new Value( double.NaN, Value.UseAwayFromZeroRounding ), _handler.EnvConditionsView.OutputUncertainty, point.OutputVar.ReadingStatus, Value.UseAwayFromZeroRounding);
                        }
                    }
                    catch
                    {
                        point.OutputVar.Uncertainty = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                    }
                    finally
                    {                        
                        if( point.OutputVar.Uncertainty.IsIllegalValue )
                            point.OutputVar.Uncertainty = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                    }
                    if (!point.OutputVar.Uncertainty.IsIllegalValue)
                    {
                        if (_showUncertainty)
                            outUncertColumn.Rows[idx].Value = point.OutputVar.Uncertainty.RawReading.ToString("0.#####");
                    }
                    else
                    {
                        if (_showUncertainty)
                            outUncertColumn.Rows[idx].Value = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                    }
                }
                catch (Exception)
                {
                }
            }
			else
			{
				point.OutputVar.Uncertainty = new Value( double.NaN, Value.UseAwayFromZeroRounding );
                if (_showUncertainty)
                    outUncertColumn.Rows[idx].Value = new Value( double.NaN, Value.UseAwayFromZeroRounding );
			}

            // Only valid points get an ExpandedUncertainty. The expanded value from ErrCalculation
            // is passed through point.Error with the display error type, so it is stored in the
            // same error form as the error column.
            if (point.IsValid)
            {
                point.ExpandedUncertainty = new Value( new Value( point.Error( repeatBar1.EventResult.InstruFunction.ErrCalculation.DisplayErrorType, ( double )repeatBar1.EventResult.InstruFunction.ErrCalculation.ExpandedUncertainty(point.InputVar, point.OutputVar, _handler.EnvConditionsView.InputUncertainty, _handler.EnvConditionsView.OutputUncertainty, new Value( double.NaN, Value.UseAwayFromZeroRounding ) ) ), Value.UseAwayFromZeroRounding ).RawReading, Value.UseAwayFromZeroRounding );
                
            }

            // input res
            if (point.InputVar.Exists)
            {
                // Resolution cells show the measured value's ToPrecisionString, and are cleared
                // when the side has no value.
                if (_showUncertainty)
                    inResolColumn.Rows[idx].Value = point.InputVar.Value.ToPrecisionString();
            }
            else
            {
                if (_showUncertainty)
                    inResolColumn.Rows[idx].Value =  null;
            }

            // output res
            if (point.OutputVar.Exists)
            {
                if (_showUncertainty)
                    outResolColumn.Rows[idx].Value = point.OutputVar.Value.ToPrecisionString();
            }
            else
            {
                if (_showUncertainty)
                    outResolColumn.Rows[idx].Value = null;
            }          

			// The note cell mirrors the point's Remark, which ValidateEditEvent writes back on
			// edit.
			noteColumn.Rows[idx].Value = point.Remark;
            
			// Chart slot idx must already exist. A valid point with a legal error gets X from the
			// input and Y from DispError, creating a BxPoint if the slot is null. Invalid points
			// or illegal errors empty the slot.
			if(point.IsValid)
			{
				if( bxChartControl1.SeriesCollection[0][idx] == null )
				{					
					if(point.DispError.IsIllegalValue)
                        bxChartControl1.SeriesCollection[0][idx] = null;
					else
                    {
					    BxPoint bxPoint = new BxPoint();
					    bxPoint.X = point.InputVar.Value;
                        bxPoint.Y = point.DispError;
                        bxChartControl1.SeriesCollection[0][idx] = bxPoint;
                    }				    				 
				}
				else
				{					
					if(point.DispError.IsIllegalValue)
                        bxChartControl1.SeriesCollection[0][idx] = null;
					else
					{
						bxChartControl1.SeriesCollection[0][idx].X = point.InputVar.Value;
							bxChartControl1.SeriesCollection[0][idx].Y = point.DispError;
					}
				}
			}
			else
			{
				bxChartControl1.SeriesCollection[0][idx] = null;
			}
		}

		/// <summary>
		/// Builds the chart heading from the phase, an incomplete marker, pass or fail, and any
		/// adjust status of the handler's current result. It then calls _handler.ResultChanged, so
		/// every caller also notifies the handler.
		/// </summary>
		private void UpdateGraphHeading()
		{
			//Heading
			if(this._handler.CurrentCalnResult.CalnPhase == Constants.CalnPhases.AsFound)
				bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsFound",  "As Found");				
			else
				bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsLeft",  "As Left");
			// The incomplete marker is checked only when the result has points. It is appended
			// with a comma only when its translation is not empty, which avoids a dangling comma.
			if (this._handler.CurrentCalnResult.ResultPoints.Count > 0)
			{
				if (this._handler.CurrentCalnResult.ResultPoints.IncompleteCalibration(true, this._handler.CurrentCalnResult.RepeatType))
				{
					if (LangMan.GetuniversalText("Repeat_incomplete",  "Incomplete").Length > 0)
						bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("Repeat_incomplete",  "Incomplete");
				}
			}
			// The PASSED and FAILED texts are appended without a separator because their fallbacks
			// start with " - ". The adjust texts follow the same non-empty check as the incomplete
			// marker.
			if(this._handler.CurrentCalnResult.Passed)
			{
				//Pass                                
				bxChartControl1.HeaderText += LangMan.GetuniversalText("ManualEntryPassed",  " - PASSED");
				if( this._handler.CurrentCalnResult.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedAdjust )
				{
					if( LangMan.GetuniversalText( "adjust_text", "ADJUST" ).Length > 0 )
						bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText( "adjust_text", "ADJUST" );
				}
				else if( this._handler.CurrentCalnResult.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedDoNotAdjust )
				{
					if( LangMan.GetuniversalText( "do_not_adjust_text", "DO NOT ADJUST" ).Length > 0 )
						bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText( "do_not_adjust_text", "DO NOT ADJUST" );
				}
			}
			else
			{             
				bxChartControl1.HeaderText += LangMan.GetuniversalText("ManualEntryFailed",  " - FAILED");                
			}			
			//Inform handler that something has changed in the result
			this._handler.ResultChanged(this._handler.frmManEntry);
		}

		/// <summary>
		/// Copies both the bottom panel and the shared environment-conditions view into the result.
		/// GetEventResult and the Before result-changed handler call it before the result is read
		/// or switched.
		/// </summary>
		internal override void UpdateGeneralDataWithUI(CalnRepeatResult result)
		{
			//Call the handler
			envData1.FillCalnResultWithDataFromUI( result );
            this._handler.EnvConditionsView.FillCalnResultWithDataFromUI( result );
		}

		private void UpdateEventDataWithUI( EventResult eventresult )
		{
			//call the handler
			envData1.FillCalnEventWithDataFromUI( eventresult );
		}

		/// <summary>
		/// Set the grid captions and the graph axis labels.
		/// </summary>
		/// <param name="instruFunc"></param>
		public override void SetColumnCaptions(InstrumentFunction instruFunc)
		{
			// For example, an input unit symbol of mA gives the input caption "Input" and "[mA]"
			// on two lines, and the bottom axis label "Input [mA]".
			string langinput = LangMan.GetuniversalText("grid_input_caption", "Input");
			string langoutput = LangMan.GetuniversalText("grid_output_caption", "Output");
			string inputLangUncertCaption = LangMan.GetuniversalText("grid_input_uncert_caption",  "Input Uncertainty");
			string outputLangUncertCaption = LangMan.GetuniversalText("grid_output_uncert_caption",  "Output Uncertainty");
			SytaFen.Helpers tmpUI = new SytaFen.Helpers();

			inputColumn.Caption = langinput + "\r\n[" +instruFunc.Input.Unit.Symbol.ToString()+ "]";				
			outputColumn.Caption = langoutput  +"\r\n[" + instruFunc.Output.Unit.Symbol.ToString()+ "]";		    
			inUncertColumn.Caption = inputLangUncertCaption + "\r\n[" + instruFunc.Input.Unit.Symbol.ToString()+ "]";
			outUncertColumn.Caption = outputLangUncertCaption + "\r\n[" + instruFunc.Output.Unit.Symbol.ToString()+"]";

			// The error caption and left axis label follow the reference side. For a side other
			// than OUTPUT, INPUT or PROJECTEDINPUT, both keep their previous text.
			if(instruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
			{				
				string outputErrLangcaption = LangMan.GetuniversalText("grid_output_err_caption",  "Output Error");
				errorColumn.Caption = outputErrLangcaption + "\r\n[" + tmpUI.GetErrTypeUnit(instruFunc) + "]";
				bxChartControl1.LeftAxisLabel = outputErrLangcaption + " [" + tmpUI.GetErrTypeUnit(instruFunc) + "]";				
			}
			else if(instruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT)
			{			
                string inputErrLangcaption = LangMan.GetuniversalText( "grid_input_err_caption", "Input Error" );
				errorColumn.Caption = inputErrLangcaption + "\r\n[" + tmpUI.GetErrTypeUnit(instruFunc) + "]";
				bxChartControl1.LeftAxisLabel = inputErrLangcaption + " [" + tmpUI.GetErrTypeUnit(instruFunc) + "]";				
			}
            else if( instruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT )
            {               
                string pInputErrLangcaption = LangMan.GetuniversalText( "grid_projectedinput_err_caption", "Projected Input Error" );
                errorColumn.Caption = pInputErrLangcaption + "\r\n[" + tmpUI.GetErrTypeUnit( instruFunc ) + "]";
                bxChartControl1.LeftAxisLabel = pInputErrLangcaption + " [" + tmpUI.GetErrTypeUnit( instruFunc ) + "]";
            }			
			bxChartControl1.BottomAxisLabel = langinput +  " [" + instruFunc.Input.Unit.Symbol.ToString() + "]";
		}

		/// <summary>
		/// A null location changes nothing. A saved splitter width is used only when positive, and
		/// the size button's arrow is then updated against the current maximum.
		/// </summary>
		public override void SetControlLocation(ControlLocation ctlLocation)
		{
			//Splitter panel
			if (ctlLocation != null)
			{
				if(ctlLocation.GraphSplitter > 0)
				{
                    gridControl1.Width = ctlLocation.GraphSplitter;
				}
				if (ctlLocation.GridColumns != null)
				{				
					// Widths are matched to columns by index. They line up with the intended
					// columns only when the saved layout came from a view with the same column
					// set.
					int i = 0;
					// Saved widths are applied by position. Widths beyond the current column set
					// are ignored.
					foreach (Int32 width in ctlLocation.GridColumns)
					{
						if (i >= this.gridControl1.Columns.Count) break;
						this.gridControl1.Columns[i].Width = width;
						i += 1;
					}
                }
                this.SetGraphSizeText( this.GetGridMaxSize() );
            }
		}

		/// <summary>
		/// Creates a location when null and overwrites its splitter width and its whole list of
		/// column widths in grid column order.
		/// </summary>
		public override ControlLocation GetControlLocation( ControlLocation ctlLocation)
		{
			if (ctlLocation == null)
				ctlLocation = new ControlLocation();
			ctlLocation.GraphSplitter = gridControl1.Width;
            ctlLocation.GridColumns = new List<Int32>();
			foreach (NorroRio.Column col in this.gridControl1.Columns)
			{
				ctlLocation.GridColumns.Add(col.Width);
			}

			return ctlLocation;
		}

		/// <summary>
		/// A row counts as complete only when both the input and output cells hold a value. Row
		/// addition and row-change checks use this test.
		/// </summary>
		private bool IsValuesOk(Int32 rowIndex)
		{
			return (inputColumn.Rows[rowIndex].Value != null && outputColumn.Rows[rowIndex].Value != null);
        }

		/// <summary>
		/// Writes one edited cell back into the matching result point, then refreshes every row and
		/// the heading. Edits in rows without a result point are ignored.
		/// </summary>
		private void gridControl1_ValidateEditEvent(object sender, NorroRio.ValidateEditEventArgs e)
		{
            bool stuffChanged = false;
            if (this._handler.CurrentCalnResult == null)
                return;
            if (this._handler.CurrentCalnResult.ResultPoints.Count <= e.Row.Index)
            { 
                return;
            }
			// The unsaved flag is set for any edit on an existing point, even when the value turns
			// out unchanged.
			_handler.DataChangedButNotSaved = true;
			ResultPointsListXmtr rpList = (ResultPointsListXmtr)_handler.CurrentCalnResult.ResultPoints;
			try
			{
				if( e.Row.Column == this.inputColumn )
				{
					// A change is detected by comparing the cell text with the stored value's
					// text. Only stuffChanged drives the date update further down.
					if(e.Row.Value != null)
					{
                        //Check value change    
                        if (!e.Row.Value.ToString().Equals(rpList[e.Row.Index].InputVar.Value.ToString()))
                            stuffChanged = true;

                        //update the input value
                        if (e.Row.Value.ToString().Length < 1)
						{
							// Empty text stores NaN and marks the reading as skipped, rather than
							// leaving the old value.
							rpList[e.Row.Index].InputVar.Value			= new Value( double.NaN, Value.UseAwayFromZeroRounding );
							rpList[e.Row.Index].InputVar.ReadingStatus	= Constants.ReadingStatuses.SkippedValue;
						}
						else if(((string)e.Row.Value).StartsWith("~") || ((string)e.Row.Value).TrimEnd().EndsWith("~"))
						{                            
							// A leading or trailing tilde is read back as yellow stability, and
							// every tilde is stripped before parsing. For example, "4.02~" stores
							// 4.02 as yellow, and "4.02" stores it as green.
							rpList[e.Row.Index].InputVar.Value = new Value(((string)e.Row.Value).Replace("~", ""), Value.UseAwayFromZeroRounding);
							rpList[e.Row.Index].InputVar.Stability = (int)ValleRo.Helpers.StabilityColors.Yellow;
						}
						else
						{
							rpList[e.Row.Index].InputVar.Value = new Value( (string)e.Row.Value, Value.UseAwayFromZeroRounding);
							rpList[e.Row.Index].InputVar.Stability = (int)ValleRo.Helpers.StabilityColors.Green;
						}
					}
				}
				else if( e.Row.Column == this.outputColumn )
				{
					if(e.Row.Value != null)
					{
                        //Check value change    
                        if (!e.Row.Value.ToString().Equals(rpList[e.Row.Index].OutputVar.Value.ToString()))
                            stuffChanged = true;

						if(e.Row.Value.ToString().Length < 1)
						{
							rpList[e.Row.Index].OutputVar.Value			= new Value( double.NaN, Value.UseAwayFromZeroRounding );
							rpList[e.Row.Index].OutputVar.ReadingStatus	= Constants.ReadingStatuses.SkippedValue;
						}
						else if(((string)e.Row.Value).StartsWith("~") || ((string)e.Row.Value).TrimEnd().EndsWith("~"))
						{                            
							rpList[e.Row.Index].OutputVar.Value = new Value(((string)e.Row.Value).Replace("~", ""), Value.UseAwayFromZeroRounding);
							rpList[e.Row.Index].OutputVar.Stability = (int)ValleRo.Helpers.StabilityColors.Yellow;
						}
						else
						{                            
							rpList[e.Row.Index].OutputVar.Value = new Value( (string)e.Row.Value, Value.UseAwayFromZeroRounding);
							rpList[e.Row.Index].OutputVar.Stability = (int)ValleRo.Helpers.StabilityColors.Green;
						}
					}
				}
				else if( e.Row.Column == this.errorColumn )
				{                    
					// The error, resolution and uncertainty columns are computed, so edits in them
					// are cancelled.
					e.Cancel = true;
				}
				else if( e.Row.Column == this.inCalColumn )
				{
					if (e.Row.Value != null)
					{
                        //Check value change                        
                        stuffChanged = this.IsChangedCalibratorSelection(e.Row.Values, rpList[e.Row.Index].InputVar.CalibratorID);

                        // The ID list is rebuilt from the calibrators now in the cell. If any
                        // rebuilt ID has manufacturer, model and serial all null, the whole list
                        // is set to null.
                        rpList[e.Row.Index].InputVar.CalibratorID = new List<CalibratorID>();   //clear the list
						if( e.Row.Values != null )
						{
							foreach( Calibrator value in (ArrayList)e.Row.Values )
							{                                
								if ( value != null )
								{
									rpList[e.Row.Index].InputVar.CalibratorID.Add(value.GetCalibratorID());                                    
								}
							}                            
						}
						foreach (CalibratorID calID in rpList[e.Row.Index].InputVar.CalibratorID)
						{
							if(calID.Manufacturer == null && calID.ModelID == null && calID.SerialNumber == null)
							{
								rpList[e.Row.Index].InputVar.CalibratorID = null;
							}
						}
					}
					else
					{
						// Emptying the calibrator cell clears the module IDs too, since modules
						// are resolved only through the selected calibrators.
						rpList[e.Row.Index].InputVar.CalibratorID = null;
						rpList[e.Row.Index].InputVar.ModuleID = null;
					}
				}
				else if( e.Row.Column == this.inModuleColumn )
				{
					// Module edits rebuild the ModuleID list the same way, with the same all-null
					// check. Emptying the cell clears only the modules.
					if (e.Row.Value != null)
					{
                        //Check value change
                        stuffChanged = this.IsChangedModuleSelection(e.Row.Values, rpList[e.Row.Index].InputVar.ModuleID);

                        rpList[e.Row.Index].InputVar.ModuleID = new List<ModuleID>();   //clear the list
						if( e.Row.Values != null )
						{                            
							foreach( Module value in (ArrayList)e.Row.Values )
							{
								if ( value != null )
								{
									rpList[e.Row.Index].InputVar.ModuleID.Add(value.GetModuleID());
								}
							}
						}
						foreach (ModuleID modID in rpList[e.Row.Index].InputVar.ModuleID)
						{
							if(modID.Manufacturer == null && modID.ModelID == null && modID.SerialNumber == null)
							{
								rpList[e.Row.Index].InputVar.ModuleID = null;
							}
						}
                    }
					else
					{
						rpList[e.Row.Index].InputVar.ModuleID = null;
					}
				}
				else if( e.Row.Column == this.outCalColumn )
				{
					// Output calibrator and module edits mirror the input branches on OutputVar.
					if (e.Row.Value != null)
					{
                        //Check value change                       
                        stuffChanged = this.IsChangedCalibratorSelection(e.Row.Values, rpList[e.Row.Index].OutputVar.CalibratorID);
                        
                        rpList[e.Row.Index].OutputVar.CalibratorID = new List<CalibratorID>();   //clear the list
						if( e.Row.Values != null )
						{
							foreach( Calibrator value in (ArrayList)e.Row.Values )
							{
								if ( value != null )
								{
									rpList[e.Row.Index].OutputVar.CalibratorID.Add(value.GetCalibratorID());
								}
							}
						}
						foreach (CalibratorID calID in rpList[e.Row.Index].OutputVar.CalibratorID)
						{
							if(calID.Manufacturer == null && calID.ModelID == null && calID.SerialNumber == null)
							{
								rpList[e.Row.Index].OutputVar.CalibratorID = null;
							}
						}
                    }
					else
					{
						rpList[e.Row.Index].OutputVar.CalibratorID = null;
						rpList[e.Row.Index].OutputVar.ModuleID = null;
					}
				}
				else if( e.Row.Column == this.outModuleColumn )
				{
					if (e.Row.Value != null)
					{
                        //Check value change                        
                        stuffChanged = this.IsChangedModuleSelection(e.Row.Values, rpList[e.Row.Index].OutputVar.ModuleID);

                        rpList[e.Row.Index].OutputVar.ModuleID = new List<ModuleID>();   //clear the list
						if( e.Row.Values != null )
						{
							foreach( Module value in (ArrayList)e.Row.Values )
							{
								if ( value != null )
								{
									rpList[e.Row.Index].OutputVar.ModuleID.Add(value.GetModuleID());
								}
							}
						}
						foreach (ModuleID modID in rpList[e.Row.Index].OutputVar.ModuleID)
						{
							if(modID.Manufacturer == null && modID.ModelID == null && modID.SerialNumber == null)
							{
								rpList[e.Row.Index].OutputVar.ModuleID = null;
							}
						}
                    }
					else
					{
						rpList[e.Row.Index].OutputVar.ModuleID = null;
					}
				}
				else if( e.Row.Column == this.inResolColumn )
				{					
					e.Cancel = true;
				}
				else if( e.Row.Column == this.outResolColumn )
				{					
					e.Cancel = true;
				}
				else if( e.Row.Column == this.inUncertColumn )
				{
					e.Cancel = true;
				}
				else if( e.Row.Column == this.outUncertColumn )
				{
					e.Cancel = true;
				}
                else if (e.Row.Column == this.noteColumn)
                {
                    // The note is compared with the stored Remark before it is written, so an
                    // unchanged note does not move the date.
                    if (e.Row.Value != null)
                    {
                        //Check value change
                        if (!e.Row.Value.Equals(rpList[e.Row.Index].Remark))
                            stuffChanged = true;                        

						rpList[e.Row.Index].Remark = (string)e.Row.Value;						
					}
				}

                //update date and time if something has been changed this way
                if (stuffChanged)
                {
                    //If there is nothing in the date, we don't want to start adding things in there, 
                    //unless it is the first calibration event
                    if (envData1.Date.TimeOfDay.TotalSeconds != 0)
                    {
                        // After a real change, the date moves to now only when its time of day is
                        // not midnight. A date at 00:00:00 is left unchanged.
                        envData1.Date = DateTime.Now;
                    }
                }
			}
			catch(System.FormatException exc)
			{
				// A FormatException raised while applying the edit is shown as a warning. The rows
				// are still refreshed from the point's current state afterwards.
				MessageBox.Show(this, exc.Message, LangMan.GetuniversalText("error_heading",  "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
			//Update all points
			UpdateUIWithRowValues(e.Row.Index, (ResultPointXmtr)_handler.CurrentCalnResult.ResultPoints[e.Row.Index]);							
			// Every row is recomputed after the edited one, so pass or fail, colours,
			// uncertainties and chart slots reflect the whole result before the heading is
			// rebuilt.
			foreach( ResultPointXmtr point in _handler.CurrentCalnResult.ResultPoints)
			{
                UpdateUIWithRowValues(_handler.CurrentCalnResult.ResultPoints.IndexOf(point), point);
			}
			UpdateGraphHeading();
		}

		/// <summary>
		/// When a calibrator or module selection list closes, the edited row's selection is copied
		/// down to the following rows until the first row that already has IDs, or the end of the
		/// points. Each copied row is refreshed, and overdue warnings follow when enabled.
		/// </summary>
		private void gridControl1_SelectionListUpEvent(object sender, NorroRio.GridEventArgs e)
		{
            if (e.Row.Column == this.inModuleColumn)
            {
                ResultPointsListXmtr rpList = (ResultPointsListXmtr)_handler.CurrentCalnResult.ResultPoints;
				//for all rows after the point
				for (int i = e.Row.Index +1; i < this.inModuleColumn.Rows.Count; i++)
				{
					//Don't change if cell is different than the same as in cells below
					if( i >= rpList.Count || ( rpList[i].InputVar.ModuleID != null && rpList[i].InputVar.ModuleID.Count > 0 ) )
						break;

					// Module IDs are copied only to rows whose calibrator cell shows the same text
					// as the edited row; other rows get no modules. For example, edit row 1 with
					// rows 2 and 3 empty and row 4 filled, and rows 2 and 3 are updated.
					if (this.inCalColumn.Rows[i].ToString() == this.inCalColumn.Rows[e.Row.Index].ToString())
					{
						// The assignment shares the edited row's list object with the rows below,
						// until one of them is edited and gets a new list in ValidateEditEvent.
						rpList[i].InputVar.ModuleID = rpList[e.Row.Index].InputVar.ModuleID;                    
					}
					else
						rpList[i].InputVar.ModuleID = null;
                    UpdateUIWithRowValues(i, (ResultPointXmtr)_handler.CurrentCalnResult.ResultPoints[i]);
                }
				// Only external modules are checked. Overdue is judged against the entry date in
				// envData1, and each overdue module shows its own warning.
				if (this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null )
				{
					foreach( Module mod in (ArrayList)e.Row.Values )
					{
						if( mod.External && mod.IsModuleCalibrationOverdue( this.envData1.Date ) )
						{
							String caption = LangMan.GetDialogText( "ExtModuleOverdueWarningCaption", "Warning, external module overdue" );
							String message = LangMan.GetDialogText( "ExtModuleOverdueWarningMessageManEntry", "The calibration for external module %1 with serial number %2 is overdue.", ( mod.Model != null ? mod.Model.Model : "" ), mod.SerialNbr );
							MessageBox.Show( this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning );
						}
					}
				}

            }
            else if( e.Row.Column == this.inCalColumn )
            {
                ResultPointsListXmtr rpList = (ResultPointsListXmtr)_handler.CurrentCalnResult.ResultPoints;
				//for all rows after the point
				for (int i = e.Row.Index +1; i < this.inCalColumn.Rows.Count; i++)
				{
					//Don't change if cell is different than the same as in cells below
					if( i >= rpList.Count || ( rpList[i].InputVar.CalibratorID != null && rpList[i].InputVar.CalibratorID.Count > 0 ) )
						break;
					
					// Calibrator IDs are copied to every following empty row without comparing
					// anything. Each row is then refreshed, which also resolves and prunes the
					// copied IDs.
					rpList[i].InputVar.CalibratorID = rpList[e.Row.Index].InputVar.CalibratorID;
                    UpdateUIWithRowValues(i, (ResultPointXmtr)_handler.CurrentCalnResult.ResultPoints[i]);
				}
				if( this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null )
				{
					foreach( Calibrator calibrator in (ArrayList)e.Row.Values )
					{
						// Calibrators are checked through the calibrator services by manufacturer,
						// model and serial against the entry date. Each overdue one shows its own
						// warning.
						if( this._calibratorServices.IsCalibratorOverdue( this.envData1.Date, calibrator.Manufacturer, calibrator.Model, calibrator.SerialNbr ) )
						{
							String caption = LangMan.GetDialogText( "CalibratorOverdueWarningCaption", "Warning, calibrator overdue" );
							String message = LangMan.GetDialogText( "CalibratorOverdueWarningMessageManEntry", "The calibration for calibrator %1 with serial number %2 is overdue.", calibrator.Model, calibrator.SerialNbr );
							MessageBox.Show( this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning );
						}
					}
				}
			}
			else if (e.Row.Column == this.outModuleColumn)
            {
                ResultPointsListXmtr rpList = (ResultPointsListXmtr)_handler.CurrentCalnResult.ResultPoints;
				//for all rows after the point
				for (int i = e.Row.Index +1; i < this.outModuleColumn.Rows.Count; i++)
				{
					//Don't change if cell is different than the same as in cells below
					if( i >= rpList.Count || ( rpList[i].OutputVar.ModuleID != null && rpList[i].OutputVar.ModuleID.Count > 0 ) )
						break;

					if (this.outCalColumn.Rows[i].ToString() == this.outCalColumn.Rows[e.Row.Index].ToString())
					{
						rpList[i].OutputVar.ModuleID = rpList[e.Row.Index].OutputVar.ModuleID;
					}
					else
						rpList[i].OutputVar.ModuleID = null;
                    UpdateUIWithRowValues(i, (ResultPointXmtr)_handler.CurrentCalnResult.ResultPoints[i]);
				}
				if( this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null )
				{
					foreach( Module mod in (ArrayList)e.Row.Values )
					{
						if( mod.External && mod.IsModuleCalibrationOverdue( this.envData1.Date ) )
						{
							String caption = LangMan.GetDialogText( "ExtModuleOverdueWarningCaption", "Warning, external module overdue" );
							String message = LangMan.GetDialogText( "ExtModuleOverdueWarningMessageManEntry", "The calibration for external module %1 with serial number %2 is overdue.", ( mod.Model != null ? mod.Model.Model : "" ), mod.SerialNbr );
							MessageBox.Show( this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning );
						}
					}
				}
            }
            else if (e.Row.Column == this.outCalColumn)
            {
                ResultPointsListXmtr rpList = (ResultPointsListXmtr)_handler.CurrentCalnResult.ResultPoints;
				//for all rows after the point
				for (int i = e.Row.Index +1; i < this.outCalColumn.Rows.Count; i++)
				{
					//Don't change if cell is different than the same as in cells below
					if( i >= rpList.Count || ( rpList[i].OutputVar.CalibratorID != null && rpList[i].OutputVar.CalibratorID.Count > 0 ) )
						break;

					rpList[i].OutputVar.CalibratorID = rpList[e.Row.Index].OutputVar.CalibratorID;
                    UpdateUIWithRowValues(i, (ResultPointXmtr)_handler.CurrentCalnResult.ResultPoints[i]);
				}
				if( this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null )
				{
					foreach( Calibrator calibrator in (ArrayList)e.Row.Values )
					{
						if( this._calibratorServices.IsCalibratorOverdue( this.envData1.Date, calibrator.Manufacturer, calibrator.Model, calibrator.SerialNbr ) )
						{
							String caption = LangMan.GetDialogText( "CalibratorOverdueWarningCaption", "Warning, calibrator overdue" );
							String message = LangMan.GetDialogText( "CalibratorOverdueWarningMessageManEntry", "The calibration for calibrator %1 with serial number %2 is overdue.", calibrator.Model, calibrator.SerialNbr );
							MessageBox.Show( this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning );
						}
					}
				}
			}
		}

		/// <summary>
		/// Before a module list opens, builds the choices from the calibrators in that row. When
		/// _getAllCalibratorSpecs is set, the list stays empty. A row without calibrators gets a
		/// null selection list.
		/// </summary>
		private void gridControl1_SelectionListDropDownEvent(object sender, NorroRio.GridEventArgs e)
		{
			if( e.Row.Column == this.inModuleColumn )
            {
                if (this.inCalColumn.Rows[e.Row.Index].Values != null)
                {
                    ArrayList invalidCalibrators = (ArrayList)this.inCalColumn.Rows[e.Row.Index].Values;
                    if (invalidCalibrators != null)
                    {
                        ArrayList filteredModuleList = new ArrayList();
						// Only reload from calibrators if using previous calibration values
						if( !this._getAllCalibratorSpecs )
                        {
							// For each calibrator, LoadModuleList reloads its modules. Rows from
							// this one down whose module cell holds the same list object have
							// their calibrator cell replaced by fresh lookups by calibrator ID.
							// This includes the current row, whose calibrators are read again
							// below.
							foreach( Calibrator calr in invalidCalibrators )
							{
								// new external module guid may have been added to some modules, must ensure that same guid is used in other cells (which used to point to a now purged guid )
								// need to load all module lists again and remap
								this.LoadModuleList(calr); 

								for( int i = e.Row.Index; i < e.Row.Column.Rows.Count; ++i )
								{
									if (e.Row.Values != null && e.Row.Column.Rows[i].Values == e.Row.Values)
									{
										ArrayList validCalr = new ArrayList();
										foreach (Calibrator invCalr in invalidCalibrators)
										{
											validCalr.Add(this.CalibratorList.GetCalibratorByCalibratorID(invCalr.GetCalibratorID()));
										}
										this.inCalColumn.Rows[i].Values = validCalr;
									}
								}
							}
							// The calibrator column and the instrument services are given
							// CalibratorList again after the reload.
							this.inCalColumn.SelectionList = CalibratorList;
							_instrumentServices.SetCalibList(CalibratorList);

							// Internal modules are listed in calibrator order, then external
							// modules follow, each DbCode once. For example, two calibrators
							// sharing one external module list it a single time at the end.
							ArrayList extModuleList = new ArrayList();
							//remove duplicate external modules
							foreach (Object calr in (ArrayList)this.inCalColumn.Rows[e.Row.Index].Values)
							{
								foreach (Module module in ((Calibrator)calr).IOModules)
								{
									if (module.External)
									{
										if (extModuleList.Count > 0)
										{
											bool alreadyAdded = false;
											foreach (Object extMod in extModuleList)
											{
												// compare the guids to see if it's already there
												if (((Module)extMod).DbCode == module.DbCode)
													alreadyAdded = true;
											}
											if (!alreadyAdded)
												extModuleList.Add(module);
										}
										else
											extModuleList.Add(module);
									}
									else
									{
										filteredModuleList.Add(module);
									}
								}
							}
							filteredModuleList.AddRange(extModuleList);
						}
			
						this.inModuleColumn.SelectionList = filteredModuleList;
					}
                }
                else
                {
                    this.inModuleColumn.SelectionList = null;
                }
            }
            else if( e.Row.Column == this.outModuleColumn )
            {
                // Same list building for the output module column, from the output calibrator
                // cell.
                if (this.outCalColumn.Rows[e.Row.Index].Values != null)
                {
                    ArrayList invalidCalibrators = (ArrayList)this.outCalColumn.Rows[e.Row.Index].Values;
                    if (invalidCalibrators != null)
                    {
                        ArrayList filteredModuleList = new ArrayList();
						// Only reload from calibrators if using previous calibration values
						if( !this._getAllCalibratorSpecs )
                        {
							foreach( Calibrator calr in invalidCalibrators )
							{
								// new external module guid may have been added to some modules, must ensure that same guid is used in other cells (which used to point to a now purged guid )
								// need to load all module lists again and remap
								this.LoadModuleList(calr); 

								for( int i = e.Row.Index; i < e.Row.Column.Rows.Count; ++i )
								{
									if (e.Row.Values != null && e.Row.Column.Rows[i].Values == e.Row.Values)
									{
										ArrayList validCalr = new ArrayList();
										foreach (Calibrator invCalr in invalidCalibrators)
										{
											validCalr.Add(this.CalibratorList.GetCalibratorByCalibratorID(invCalr.GetCalibratorID()));
										}
										this.outCalColumn.Rows[i].Values = validCalr;
									}
								}
							}

							this.outCalColumn.SelectionList = CalibratorList;
							_instrumentServices.SetCalibList(CalibratorList);

							ArrayList extModuleList = new ArrayList();
							//remove duplicate external modules
							foreach (Object calr in (ArrayList)this.outCalColumn.Rows[e.Row.Index].Values)
							{
								foreach (Module module in ((Calibrator)calr).IOModules)
								{
									if(module.External)
									{
										if(extModuleList.Count > 0)
										{
											bool alreadyAdded = false;
											foreach(Object extMod in extModuleList)
											{
												// compare the guids to see if it's already there
												if( ((Module)extMod).DbCode == module.DbCode )
													alreadyAdded = true;
											}
											if(!alreadyAdded)
												extModuleList.Add(module);
										}
										else
											extModuleList.Add(module);
									}
									else
									{
										filteredModuleList.Add(module);
									}
								}
							}
							filteredModuleList.AddRange(extModuleList);
						}			

						this.outModuleColumn.SelectionList = filteredModuleList;
					}
                }
                else
                {
                    this.outModuleColumn.SelectionList = null;
                }
            }
		}
		#endregion Methods 
		#region Event Handlers

 		/// <summary>
 		/// After a selection, empty cells below the edited row take the same choice, up to the
 		/// first cell that already has values. Module cells copy only where the calibrator cell
 		/// holds the same Calibrator as the edited row; other columns copy the whole value list.
 		/// </summary>
 		private void gridControl1_SelectionListSelectEvent(object sender, NorroRio.GridEventArgs e)
		{
		    //for all rows after the point
		    for (int i = e.Row.Index +1; i < e.Row.Column.Rows.Count; i++)
		    {
		        //Don't change if cell is different than the same as in cells below
		        if (e.Row.Column.Rows[i].Values != null)
		            break;
			
		        if (e.Row.Column == this.inModuleColumn )
				{
					if ((Calibrator)this.inCalColumn.Rows[i].Value == (Calibrator)this.inCalColumn.Rows[e.Row.Index].Value)
						e.Row.Column.Rows[i].Value = e.Row.Value;
					else
						e.Row.Column.Rows[i].Value = null;

				}
				else if (e.Row.Column == this.outModuleColumn )
				{
					if ((Calibrator)this.outCalColumn.Rows[i].Value == (Calibrator)this.outCalColumn.Rows[e.Row.Index].Value)
					{
						e.Row.Column.Rows[i].Value = e.Row.Value;
					}
					else
						e.Row.Column.Rows[i].Value = null;
				}
				else
					e.Row.Column.Rows[i].Values = e.Row.Values;
		    }
		}

		/// <summary>
		/// A new row is refused only while the current row is the last point added through the grid
		/// and its input or output cell is still empty.
		/// </summary>
		private void gridControl1_BeforeAddNewRowEvent(object sender, NorroRio.AddNewRowEventArgs e)
		{
			if(e.Row.Index == _handler.CurrentCalnResult.ResultPoints.IndexOf(lastAddedTestPoint))
			{
				if(!IsValuesOk(e.Row.Index))
				{
					e.Cancel = true;
				}
				else
				{
					e.Cancel = false;
				}
			}
			else
			{
				e.Cancel = false;
			}
		}

		/// <summary>
		/// Each grid row added gets a new result point and an empty chart slot, so grid rows,
		/// points and series 0 stay aligned by index.
		/// </summary>
		private void gridControl1_AfterAddNewRowEvent(object sender, NorroRio.GridEventArgs e)
		{
			lastAddedTestPoint = (ResultPointXmtr)_handler.CurrentCalnResult.ResultPoints.Add();
			bxChartControl1.SeriesCollection[0].AddPoint(null);
		}

		/// <summary>
		/// Leaving the newest grid row without both values undoes its addition: the point is
		/// removed, the last chart slot is deleted, the row count drops by one, and the heading is
		/// rebuilt.
		/// </summary>
		private void gridControl1_BeforeChangeRowEvent(object sender, NorroRio.GridEventArgs e)
		{			
            if (this._handler.CurrentCalnResult == null)
                return;
            if(e.Row.Index == _handler.CurrentCalnResult.ResultPoints.IndexOf(lastAddedTestPoint))
			{
				if(!IsValuesOk(e.Row.Index))
				{
					_handler.CurrentCalnResult.ResultPoints.Remove(lastAddedTestPoint);
					lastAddedTestPoint = null;

					// The newest row is assumed to be the last, so its chart slot is at
					// CurrentRowCount minus one.
					bxChartControl1.SeriesCollection[0].DeletePoint(gridControl1.CurrentRowCount - 1);
					gridControl1.CurrentRowCount--;
					UpdateGraphHeading();				
				}				
			}
		}

		/// <summary>
		/// Saves the environment and user data into the outgoing result before the handler switches
		/// results. Nothing is saved when no result is current.
		/// </summary>
		private void Handler_BeforeCalnRepeatResultChangedEvent(object sender, EventArgs e)
		{
			if(this._handler.CurrentCalnResult != null)
			{
				UpdateGeneralDataWithUI(this._handler.CurrentCalnResult);
			}
		}

		/// <summary>
		/// Reloads for the new current result, in order: grid and chart, then the bottom panel,
		/// then the shared environment view with the procedure's instrument function.
		/// </summary>
		private void Handler_AfterCalnRepeatResultChangedEvent(object sender, EventArgs e)
		{
			bool showGraphLines = true;
            UpdateGridAndGraphWithValues(this._handler.CurrentCalnResult, showGraphLines);			
			this.envData1.UpdateUIWithCalnRepeatData(this._handler.CurrentCalnResult);
			this._handler.EnvConditionsView.UpdateUIWithCalnRepeatData(this._handler.CurrentCalnResult, this._handler.RepeatBar.CalProcedure.InstruFunction);
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only the designer container is disposed here. The rest is left to base.Dispose.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.envData1 = new EnvData( this._handler );
			this.panResultEntry = new System.Windows.Forms.Panel();
			this.panGraph = new System.Windows.Forms.Panel();
			this.butGraphSize = new System.Windows.Forms.Button();
			this.bxChartControl1 = new BxChartControlLibrary.BxChartControl();
			this.splitGraph = new System.Windows.Forms.Splitter();
			this.gridControl1 = new NorroRio.GridControl();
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
			this.envData1.Location = new System.Drawing.Point( 0, 294 );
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
			this.bxChartControl1.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom )
						| System.Windows.Forms.AnchorStyles.Left )
						| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.bxChartControl1.BackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.BottomAutomaticMinMax = true;
			this.bxChartControl1.BottomAxisLabel = "Axis label";
			this.bxChartControl1.BottomAxisLabelRotation = 0;
			this.bxChartControl1.BottomAxisVisible = true;
			this.bxChartControl1.BottomBackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.BottomFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( (System.Byte)( 0 ) ));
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
			this.bxChartControl1.BottomMaximumValue = 1;
			this.bxChartControl1.BottomMinimumValue = 0;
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
			this.bxChartControl1.LeftFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( (System.Byte)( 0 ) ));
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
			this.bxChartControl1.LeftMaximumValue = 1;
			this.bxChartControl1.LeftMinimumValue = 0;
			this.bxChartControl1.LeftRotateGridLabels = 0;
			this.bxChartControl1.LeftTimeDateAxis = false;
			this.bxChartControl1.LeftZeroLineWidthIncrease = 2F;
			this.bxChartControl1.LegendBackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.LegendFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( (System.Byte)( 0 ) ));
			this.bxChartControl1.LegendFontColor = System.Drawing.SystemColors.ControlText;
			this.bxChartControl1.LegendType = BxChartControlLibrary.Legend_Type.Right;
			this.bxChartControl1.LegendVisible = false;
			this.bxChartControl1.Location = new System.Drawing.Point(0, 0);
			this.bxChartControl1.Name = "bxChartControl1";
			this.bxChartControl1.RightAutomaticMinMax = true;
			this.bxChartControl1.RightAxisLabel = "Axis label";
			this.bxChartControl1.RightAxisLabelRotation = 270;
			this.bxChartControl1.RightAxisVisible = false;
			this.bxChartControl1.RightBackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.RightFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( (System.Byte)( 0 ) ));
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
			this.bxChartControl1.RightMaximumValue = 1;
			this.bxChartControl1.RightMinimumValue = 0;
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
			this.bxChartControl1.TopFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( (System.Byte)( 0 ) ));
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
			this.bxChartControl1.TopMaximumValue = 1;
			this.bxChartControl1.TopMinimumValue = 0;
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
			// ResultEntryViewXmtr
			// 
			this.BackColor = System.Drawing.SystemColors.Window;
			this.Controls.Add(this.panResultEntry);
			this.Controls.Add(this.envData1);
			this.Name = "ResultEntryViewXmtr";
			this.Size = new System.Drawing.Size(680, 388);
			this.Resize += new System.EventHandler(this.RegularResult_Resize);
			this.Controls.SetChildIndex(this.repeatBar1, 0);
			this.Controls.SetChildIndex(this.envData1, 0);
			this.Controls.SetChildIndex(this.panResultEntry, 0);
			this.panResultEntry.ResumeLayout(false);
			this.panGraph.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
        /// <summary>
        /// The button toggles between the narrowest grid (four leading columns) and the widest grid
        /// the panel allows. "&gt;" means the grid can still widen.
        /// </summary>
        private void butGraphSize_Click(object sender, System.EventArgs e)
        {
            if (butGraphSize.Text == ">")
            {
                butGraphSize.Text = "<";
                this.gridControl1.Width = this.GetGridMaxSize(); 
            }

            else
            {
                this.gridControl1.Width = this.GetGridMinSize();
                butGraphSize.Text = ">";
            }
        }


        /// <summary>
        /// Only the point, input, output and error widths count, plus 2. With the starting widths
        /// this is 246.
        /// </summary>
        private int GetGridMinSize()
        {
            return this.pointColumn.Width + this.inputColumn.Width + 
                this.outputColumn.Width + this.errorColumn.Width + 2;
        }
        /// <summary>
        /// The widest grid leaves room for the size button, splitter, panel padding and 4 pixels.
        /// With the designer sizes, a 680 wide parent gives 680 - (14 + 0 + 4 + 8 + 8 + 4) = 642. A
        /// parent width of 0 keeps the current width.
        /// </summary>
        private int GetGridMaxSize()
        {
            if( this.gridControl1.Parent.Width > 0 )
            {
                return this.gridControl1.Parent.Width - 
                    ( this.butGraphSize.Width + this.butGraphSize.Left + this.splitGraph.Width + 
                         this.panResultEntry.DockPadding.Left + this.panResultEntry.DockPadding.Right + 
                         4 );
            }
            else
                return this.gridControl1.Width;
        }
        /// <summary>
        /// On resize, the grid is shrunk to the new maximum when wider. For example, a 700 wide
        /// grid against a maximum of 642 becomes 642.
        /// </summary>
        private void RegularResult_Resize(object sender, System.EventArgs e)
        {
            Int32 maxSize = this.GetGridMaxSize();
            this.gridControl1.Width = Math.Min( this.gridControl1.Width, maxSize );
            this.SetGraphSizeText(maxSize);
        }

        /// <summary>
        /// Keeps the size button at the bottom of the splitter's height and refreshes its arrow.
        /// </summary>
        private void bxChartControl1_Resize(object sender, System.EventArgs e)
        {
            this.butGraphSize.Top = this.splitGraph.Height - this.butGraphSize.Height;
            this.SetGraphSizeText( this.GetGridMaxSize() );

        }

        /// <summary>
        /// Shows "&gt;" while the grid is below the maximum and "&lt;" once it reaches it.
        /// </summary>
        private void SetGraphSizeText( Int32 maxSize )
        { 
            if (this.gridControl1.Width < maxSize)
                butGraphSize.Text = ">";
            else
                butGraphSize.Text = "<";
        }

        /// <summary>
        /// Every hover-over-point event from the chart is marked as handled here.
        /// </summary>
        private void bxChartControl1_MouseTopOfPoint(object sender, BxChartControlLibrary.MouseTopOfPointEventArgs e)
        {
            e.Handled = true;
        }       

        /// <summary>
        /// The double-clicked cell's text is passed to RenmeNia.DtHelpers.OpenNotepadWithText.
        /// </summary>
        private void GridControl1_LongTextDoubleClickedEvent(object sender, NorroRio.GridEventArgs e)
        {
            RenmeNia.DtHelpers.OpenNotepadWithText(e.Row.ToString());
        }
		#endregion Event Handlers
    }
}
