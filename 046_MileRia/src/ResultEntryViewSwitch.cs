/*
 * A Windows Forms view for entering switch calibration results by hand. It shows a grid with one
 * row per switch cycle: set and reset readings, their errors, the calibrators and modules used,
 * uncertainties, precisions and a note. Beside the grid is a chart of the same readings between
 * two error-limit lines. Handler events drive it: before the current repeat result changes, the
 * environment UI is saved into the old result; afterwards the grid and chart are rebuilt point by
 * point through UpdateUIWithRowValues. Grid edit and selection events write back into the
 * ResultPointSwitch objects and then redraw the affected rows, so derived cells, uncertainties and
 * chart points stay in step with the stored data.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Printing;
using System.Diagnostics;
using NorroRio;

using ValleRo;
using Helpers = ValleRo.Helpers;
using ValleRo.RenleRo;
using User = ValleRo.RenleRo.User;
using Calibrator = ValtaRa.Calibrator;
using ValtaRa;
using ValtaRa.Constants;
using SytaFen;
using TalbedexLang;
using RenmeNia;
using BxChartControlLibrary;

namespace MileRia
{
	/// <summary>
	/// Manual result entry view for switch calibrations.
	/// </summary>
	public class ResultEntryViewSwitch : ResultEntryViewBase
	{
		/// <summary>
		/// Environment data panel docked at the bottom. User selection, the result date and the
		/// event-level data are read from it and written to it.
		/// </summary>
		private EnvData envData1;
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// The fourteen column fields are built in the handler constructor rather than in
		/// InitializeComponent. When uncertainty is hidden, four of them are removed from the grid
		/// again, so every write to those four columns is guarded by showUncertainty.
		/// </summary>
		private NorroRio.Column pointColumn;
		private NorroRio.Column setPointColumn;
		private NorroRio.Column resetPointColumn;
		private NorroRio.Column setErrorColumn;
		private NorroRio.Column resetErrorColumn;
		private NorroRio.Column setCalColumn;
		private NorroRio.Column setModuleColumn;
		private NorroRio.Column setUncertColumn;
		private NorroRio.Column resetCalColumn;
		private NorroRio.Column resetModuleColumn;
		private NorroRio.Column resetUncertColumn;
		private NorroRio.Column setPrecisionColumn;
		private NorroRio.Column resetPrecisionColumn;
		private NorroRio.Column noteColumn;
		private System.Windows.Forms.Panel panResultEntry;
		private NorroRio.GridControl gridControl1;
		private System.Windows.Forms.Splitter splitGraph;
		private System.Windows.Forms.Panel panGraph;
		private System.Windows.Forms.Button butGraphSize;
		private BxChartControlLibrary.BxChartControl bxChartControl1;

		/// <summary>
		/// The result point created by the most recent grid new-row action. BeforeAddNewRowEvent
		/// and BeforeChangeRowEvent compare a row's index with this point's index to block or
		/// discard an incomplete trailing row. It is set to null once that row is removed.
		/// </summary>
		private ResultPointSwitch lastAddedTestPoint;
		/// <summary>
		/// Set only by SetColumnCaptions. UpdateUIWithRowValues reads its output's SetState when it
		/// creates fresh chart points, so captions must be set before rows added through the grid
		/// are drawn.
		/// </summary>
		private InstrumentFunction instruFunc;
		/// <summary>
		/// Chooses between loading every calibrator spec and loading only the reduced set. While it
		/// is false, modules are fetched on demand through LoadModuleList in the drop-down handler
		/// and during row refresh.
		/// </summary>
		private bool getAllCalibratorSpecs;
		/// <summary>
		/// Supplied only by the four-argument constructor. LoadCalibratorsList,
		/// AddErrorLimitToGraph and the overdue warnings read it, so a view built through the
		/// handler-only constructor must not reach those paths.
		/// </summary>
		private EntrySettings _entrySettings;

		#region GetEventResult
		/// <summary>
		/// Returns the event result
		/// </summary>
		public override EventResult GetEventResult()
		{
			// The UI is copied into the result objects before anything is returned, so edits still
			// sitting in the environment controls are part of the returned event result.
			UpdateGeneralDataWithUI(_handler.CurrentCalnResult);
			UpdateEventDataWithUI(repeatBar1.EventResult);
			// Empty points at the end of the list are dropped before the caller sees the result.
			// Empty points between filled ones are left in place.
			repeatBar1.EventResult.ClearEmptyPointFromBottom();
			return repeatBar1.EventResult;
		}
		#endregion GetEventResult

		#region Users
		/// <summary> Users that can be selected in the environment data. </summary>
		public override User[] UserArray
		{
			// Both user properties only forward to envData1. The view keeps no copy of its own.
			get { return envData1.UserArray; }
			set { envData1.UserArray = value; }
		}

		/// <summary> The user selected in the environment data. </summary>
		public override User SelectedUser
		{
			get { return envData1.SelectedUser; }
			set { envData1.SelectedUser = value; }
		}
		#endregion Users

		#region Constructor
		/// <summary>
		/// The chained handler constructor runs first, so all fourteen columns already exist in the
		/// grid when the settings below remove some of them.
		/// </summary>
		public ResultEntryViewSwitch(IInstrumentServices instrumentServices, ICalibratorServices calibratorServices, EntrySettings settings, Handler hhandler)
			: this(hhandler)
		{
			_handler = hhandler;
			_instrumentServices = instrumentServices;
			_calibratorServices = calibratorServices;
			// The environment conditions view receives the same instrument services and the same
			// settings, so its field visibility follows this view's settings.
			_handler.EnvConditionsView.InstrumentServices = instrumentServices;

			_handler.EnvConditionsView.SetFieldVisibleSettings(settings, true, false);
			this.envData1.setSettings(settings);
			this._entrySettings = settings;

			// Hiding uncertainty removes the two uncertainty columns and the two precision columns
			// from the grid but keeps the column objects. showUncertainty then stops
			// UpdateUIWithRowValues from writing to them.
			if (!settings.ShowUncertainty)
			{
				this.showUncertainty = false;
				gridControl1.Columns.Remove(this.setUncertColumn);
				gridControl1.Columns.Remove(this.resetUncertColumn);
				gridControl1.Columns.Remove(this.setPrecisionColumn);
				gridControl1.Columns.Remove(this.resetPrecisionColumn);
			}
		}

		/// <summary>
		/// Starts as true. Only the four-argument constructor clears it, when the settings turn
		/// uncertainty off.
		/// </summary>
		private bool showUncertainty = true;

		/// <summary>
		/// Builds the controls, subscribes to the handler's repeat-change events and creates all
		/// grid columns with localized captions. The columns are added in one fixed order, and
		/// saved layouts rely on that order.
		/// </summary>
		public ResultEntryViewSwitch(Handler hhandler)
			: base(hhandler)
		{
			// Required for Windows Form Designer support
			InitializeComponent();

			// The After event redraws the grid, chart and environment panels from the new repeat
			// result. The Before event saves the environment UI into the outgoing result first, so
			// switching repeats does not lose environment edits.
			_handler.AfterCalnRepeatResultChangedEvent += new EventHandler(Handler_AfterCalnRepeatResultChangedEvent);
			_handler.BeforeCalnRepeatResultChangedEvent += new EventHandler(Handler_BeforeCalnRepeatResultChangedEvent);

			// These captions are only starting values. SetColumnCaptions later replaces the point
			// and error captions with two-line texts that include units.
			string setPointUncertCaption = LangMan.GetuniversalText("grid_sp_uncert_caption", "Set Point Uncertainty");
			string resetPointUncertCaption = LangMan.GetuniversalText("grid_rp_uncert_caption", "Reset Point Uncertainty");
			string setCalibratorCaption = LangMan.GetuniversalText("grid_set_cal_caption", "Set Calibrator");
			string setModuleCaption = LangMan.GetuniversalText("grid_set_mod_caption", "Set Module");
			string resetCalibratorCaption = LangMan.GetuniversalText("grid_reset_cal_caption", "Reset Calibrator");
			string resetModuleCaption = LangMan.GetuniversalText("grid_reset_mod_caption", "Reset Module");
			string setPrecisionCaption = LangMan.GetuniversalText("grid_set_precision", "Set Precision");
			string resetPrecisionCaption = LangMan.GetuniversalText("grid_reset_precision", "Reset Precision");
			string noteCaption = LangMan.GetuniversalText("grid_note", "Note");

			// Read-only cycle number column. UpdateUIWithRowValues fills it with the row index
			// plus one, so the first cycle shows 1.
			pointColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_switch_cycle", "Switch Cycle"), 48);
			pointColumn.BackColor = Color.WhiteSmoke;
			pointColumn.ReadOnly = true;

			// The point columns are typed as string because cells hold text: a plain number, or a
			// number with a "~" marker for a reading that is not stable. ValidateEditEvent parses
			// that text back.
			setPointColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_set_point_caption", "Set Point"), 64, typeof(string));
			resetPointColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_reset_point_caption", "Reset Point"), 64, typeof(string));
			// The error columns are grey and read-only because they only show deviations computed
			// from the stored readings. ValidateEditEvent also cancels any edit made in them.
			setErrorColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_set_error_caption", "Set Error"), 100, typeof(string));
			setErrorColumn.BackColor = Color.WhiteSmoke;
			setErrorColumn.ReadOnly = true;
			resetErrorColumn = new NorroRio.Column(LangMan.GetuniversalText("grid_reset_error_caption", "Reset Error"), 115, typeof(string));
			resetErrorColumn.BackColor = Color.WhiteSmoke;
			resetErrorColumn.ReadOnly = true;
			
			// The calibrator and module columns hold lists of objects rather than text. Row code
			// reads them back through Values as an ArrayList of Calibrator or MeasModule items.
			setCalColumn = new NorroRio.Column(setCalibratorCaption, 128);
			setCalColumn.DataType = typeof(Calibrator);
			setCalColumn.CheckedSelectionListOnly = true;

			// The set module column's selection list is rebuilt from the row's chosen set
			// calibrators each time the drop-down opens.
			setModuleColumn = new NorroRio.Column(setModuleCaption, 128);
			setModuleColumn.DataType = typeof(MeasModule);
			setModuleColumn.CheckedSelectionListOnly = true;

			// Uncertainty cells are text produced by UpdateUIWithRowValues, or a NaN Value when no
			// uncertainty can be computed.
			setUncertColumn = new NorroRio.Column(setPointUncertCaption, 64);
			setUncertColumn.DataType = typeof(string);
			setUncertColumn.BackColor = Color.WhiteSmoke;
			setUncertColumn.ReadOnly = true;

			resetCalColumn = new NorroRio.Column(resetCalibratorCaption, 128);
			resetCalColumn.DataType= typeof(Calibrator);
			resetCalColumn.CheckedSelectionListOnly = true;

			resetModuleColumn = new NorroRio.Column(resetModuleCaption, 128);
			resetModuleColumn.DataType = typeof(MeasModule);
			resetModuleColumn.CheckedSelectionListOnly = true;

			resetUncertColumn = new NorroRio.Column(resetPointUncertCaption, 64);
			resetUncertColumn.DataType = typeof(string);
			resetUncertColumn.BackColor = Color.WhiteSmoke;
			resetUncertColumn.ReadOnly = true;

			// Precision cells show the reading's ToPrecisionString text. Like the uncertainty
			// columns they are removed when uncertainty is hidden.
			setPrecisionColumn = new NorroRio.Column(setPrecisionCaption, 64);
			setPrecisionColumn.DataType = typeof(string);
			setPrecisionColumn.BackColor = Color.WhiteSmoke;
			setPrecisionColumn.ReadOnly = true;
			resetPrecisionColumn = new NorroRio.Column(resetPrecisionCaption, 64);
			resetPrecisionColumn.DataType = typeof(string);
			resetPrecisionColumn.BackColor = Color.WhiteSmoke;
			resetPrecisionColumn.ReadOnly = true;

			// Notes can be longer than the cell is wide. The long-text double-click handler below
			// opens the row's text in full.
			noteColumn = new NorroRio.Column(noteCaption, 128, typeof(string));
			noteColumn.IndicateTruncatedContent = true;

			gridControl1.BeginUpdate();
			// This order defines column positions. GetControlLocation saves widths by position and
			// SetControlLocation applies them back by position.
			gridControl1.Columns.AddRange( new NorroRio.Column[] {
				pointColumn,
				setPointColumn, setErrorColumn,
				resetPointColumn, resetErrorColumn,
				setCalColumn, setModuleColumn, setUncertColumn,
				resetCalColumn, resetModuleColumn, resetUncertColumn,
				setPrecisionColumn, resetPrecisionColumn,
				noteColumn});
			// The grid starts with one row. UpdateGridAndGraphWithValues later resizes it to the
			// number of result points.
			gridControl1.CurrentRowCount = 1;
			// Two-line captions need the extra height: SetColumnCaptions puts the unit in brackets
			// on a second line.
			gridControl1.CaptionHeight = 42;  // 2 rivit
			gridControl1.EndUpdate();
			// Start width is the compact size plus a 25 margin. With the default widths
			// 48+64+64+100+115+2 = 393, the grid starts 418 wide.
			gridControl1.Width = GetGridMinSize( ) + 25;
			gridControl1.CaptionBackColor = Color.WhiteSmoke;
			gridControl1.BackColor = Color.WhiteSmoke;
			// Editing is enabled for the whole grid. Read-only and derived columns are protected
			// by their ReadOnly flag and by the cancels in ValidateEditEvent.
			gridControl1.EditingEnabled = true;
            // A double-click on truncated long text passes the row's ToString text to
            // DtHelpers.OpenNotepadWithText.
            gridControl1.LongTextDoubleClickedEvent += new LongTextDoubleClickedEventDelegate(gridControl1_LongTextDoubleClickedEvent);

			// Initial value for minimum grid size
			this.splitGraph.MinSize = this.gridControl1.Width / 3;
		}
		#endregion Constructor
		
		#region LoadCalibratorsList
		/// <summary>
		/// The sort order is taken from _entrySettings. The flag picks between the overload that
		/// loads every calibrator spec and the overload that loads the reduced set.
		/// </summary>
		internal override void LoadCalibratorsList(CalibratorSortOrder calibratorSortOrder)
		{
			if (getAllCalibratorSpecs)
			{
				base.LoadCalibratorsList(this._entrySettings.CalibratorSortOrder);	// Load all calibrator specs.
			}
				// Load only calibrator specs that are set to be used with ELVILIX to improve performance!!!
			else
			{
				base.LoadCalibratorsList(true, this._entrySettings.CalibratorSortOrder);
			}
			
			// The set and reset calibrator columns share one selection list, so both drop-downs
			// offer the same calibrators. The same list is passed to the instrument services.
			this.setCalColumn.SelectionList = CalibratorList;
			this.resetCalColumn.SelectionList = CalibratorList;
			
			// This is to check the instrument - calibrator compatibles when getting the calibator specs.
			_instrumentServices.SetCalibList(CalibratorList);
		}
		#endregion

		/// <summary> Clean up any resources being used. </summary>
		protected override void Dispose( bool disposing )
		{
			// Only the designer components container is disposed here. The base class handles the
			// rest.
			if( disposing && components != null )
			{
				components.Dispose();
			}
			base.Dispose( disposing );
		}

		#region UpdateGridAndGraphWithValues
		/// <summary>Update repeat bar to the current repeat's values.</summary>
		internal override void UpdateGridAndGraphWithValues(CalnRepeatResult calResult, bool showGraphLine)
		{
    		// A null result empties the grid and removes every chart series, including the
    		// error-limit lines, and returns before any heading or scaling work.
    		if (calResult == null)
			{
				gridControl1.ClearData();
				bxChartControl1.SeriesCollection.DeleteAll();
				return;
			}
			
			// The point count is passed so the grid is cleared to match the number of result
			// points about to be drawn.
			gridControl1.ClearData(calResult.ResultPoints.Count);

			bxChartControl1.SuspendLayout();
			// All series are deleted and series 0 is created fresh on every refresh.
			// AddErrorLimitToGraph then appends the two limit lines as series 1 and 2, so repeated
			// refreshes never pile up lines.
			bxChartControl1.SeriesCollection.DeleteAll();
			bxChartControl1.SeriesCollection.AddSeries(new BxSeries());
			// The header is set to the phase text here and rebuilt in full, with pass and fail
			// text, by UpdateGraphHeading at the end.
			if(calResult.CalnPhase == CalnPhases.AsFound)
				bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsFound", "As Found");
			else
				bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsLeft", "As Left");

			// Cycles have no meaningful horizontal value, so the bottom axis is hidden. The limit
			// lines span its designer range of 0 to 1.
			bxChartControl1.BottomAxisVisible = false;
			bxChartControl1.SeriesCollection [0].SeriesType = Series_Type.SwitchAsLeft;
	
			// Each point adds exactly two chart entries, set then reset, so cycle i always
			// occupies chart slots 2i and 2i+1. Invalid points get two null entries to keep that
			// pairing.
			foreach(ResultPointSwitch point in calResult.ResultPoints)
			{
				if(point.IsValid)
				{
					// The bool marks which of the pair is the reset reading. UpdateUIWithRowValues
					// then finds these slots filled and only updates their Y values.
					bxChartControl1.SeriesCollection [0].AddPoint((double)point.SetPoint.Value, false);
					bxChartControl1.SeriesCollection [0].AddPoint((double)point.ResetPoint.Value, true);
					UpdateUIWithRowValues(calResult.ResultPoints.IndexOf(point), point);
				}
				else
				{
					// Null placeholders leave a gap in the chart but keep later cycles in their 2i
					// slots.
					bxChartControl1.SeriesCollection [0].AddPoint(null);
					bxChartControl1.SeriesCollection [0].AddPoint(null);
					UpdateUIWithRowValues(calResult.ResultPoints.IndexOf(point), point);
				}
			}

			// The limit lines are added after the data series so they land after series 0. The
			// heading is refreshed last because it reports pass and fail state.
			AddErrorLimitToGraph (repeatBar1.EventResult);
			UpdateGraphHeading();

			bxChartControl1.ResumeLayout();
		}
		#endregion UpdateGridAndGraphWithValues
		
		#region AddErrorLimitToGraph
		/// <summary>
		/// Add the set point and reset point lines to the graph
		/// </summary>
		protected void AddErrorLimitToGraph (EventResult eventData)
		{
			//Scaling of the graph based on the error limit
			if(!_entrySettings.AutoScale)
			{
				// With auto-scale off, the left axis is fixed to the span between the two switch
				// thresholds, widened on both sides by the multiplier times the absolute error
				// limit evaluated at 0.
				bxChartControl1.LeftAutomaticMinMax = false;
				// The lower of the two thresholds becomes the bottom of the axis. For example, set
				// 10, reset 8, limit 0.5 and multiplier 2 give a range from 8 - 1 = 7 to 10 + 1 =
				// 11.
				if(((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading > ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading)
					bxChartControl1.LeftMinMaxValues(((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading - _entrySettings.ErrorGraphScalingMultiplier * eventData.CalnProcedure.ErrLimits.ToAbsolute(0d).RejectIfCombined(new Value(0d, Value.UseAwayFromZeroRounding)).Reading, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading + _entrySettings.ErrorGraphScalingMultiplier * eventData.CalnProcedure.ErrLimits.ToAbsolute(0d).RejectIfCombined(new Value(0d, Value.UseAwayFromZeroRounding)).Reading);
				else
					bxChartControl1.LeftMinMaxValues(((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading - _entrySettings.ErrorGraphScalingMultiplier * eventData.CalnProcedure.ErrLimits.ToAbsolute(0d).RejectIfCombined(new Value(0d, Value.UseAwayFromZeroRounding)).Reading, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading + _entrySettings.ErrorGraphScalingMultiplier * eventData.CalnProcedure.ErrLimits.ToAbsolute(0d).RejectIfCombined(new Value(0d, Value.UseAwayFromZeroRounding)).Reading);
			}
			else
				bxChartControl1.LeftAutomaticMinMax = true;
			// Five left grid lines are used in both scaling modes, replacing the designer value of
			// 4.
			bxChartControl1.LeftGridCount = 5;

			//create new lines
			BxSeries upper = new BxSeries();
			BxSeries lower = new BxSeries();

			// Left axis labels are formatted from the error-limit resolution through the base
			// class's SetFormatString.
			bxChartControl1.LeftFormatString = SetFormatString(eventData.CalnProcedure.ErrLimits.Resolution);

			// Each limit line is horizontal: two points at the bottom axis minimum and maximum, at
			// the set threshold for the upper line and the reset threshold for the lower line.
			upper.AddPoint(bxChartControl1.BottomMinimumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading );
			upper.AddPoint(bxChartControl1.BottomMaximumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).SetPoint.Reading );

			lower.AddPoint(bxChartControl1.BottomMinimumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading );
			lower.AddPoint(bxChartControl1.BottomMaximumValue, ((IOBlockState)eventData.CalnProcedure.InstruFunction.Output).ReSetPoint.Reading );
			
			// Both lines carry the same localized name and the same blue dotted style, so they
			// appear as one kind of line.
			string legendText = LangMan.GetuniversalText("graph_ErrLimit", "Error Limit");

			upper.LineColor = Color.Blue;
			upper.LineWidth = 2;
			upper.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot;
			upper.SeriesName = legendText;
			lower.LineColor = Color.Blue;
			lower.LineWidth = 2;
			lower.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot;
			lower.SeriesName = legendText;

			//add new lines
			bxChartControl1.SeriesCollection.AddSeries (upper);
			bxChartControl1.SeriesCollection.AddSeries (lower);		
		}

		#endregion AddErrorLimitToGraph

        /// <summary>
        /// The double-clicked row's ToString text is what gets opened. No cell-specific formatting
        /// is applied.
        /// </summary>
        void gridControl1_LongTextDoubleClickedEvent(object sender, GridEventArgs e)
        {
            DtHelpers.OpenNotepadWithText(e.Row.ToString());
        }

		#region Handlers

		#region Handler_BeforeCalnRepeatResultChangedEvent
		/// <summary> Before data is changed, store data in UI. </summary>
		private void Handler_BeforeCalnRepeatResultChangedEvent(object sender, EventArgs e)
		{
			// Nothing is saved when no repeat result is current, for example before the first
			// result is loaded.
			if (_handler.CurrentCalnResult != null)
				UpdateGeneralDataWithUI(_handler.CurrentCalnResult);
		}
		#endregion Handler_BeforeCalnRepeatResultChangedEvent

		#region Handler_AfterCalnRepeatResultChangedEvent
		/// <summary> After new data is set to CalnResult in handler, update UI accordingly. </summary>
		private void Handler_AfterCalnRepeatResultChangedEvent(object sender, EventArgs e)
		{
			// The grid and chart are redrawn before the environment panels, and the conditions
			// view also receives the repeat bar's instrument function for the new result.
			UpdateGridAndGraphWithValues(_handler.CurrentCalnResult, true);
			// The environment panel is refilled from the new result, replacing values that the
			// Before handler has already saved into the old one.
			envData1.UpdateUIWithCalnRepeatData(_handler.CurrentCalnResult);
			_handler.EnvConditionsView.UpdateUIWithCalnRepeatData(_handler.CurrentCalnResult, _handler.RepeatBar.CalProcedure.InstruFunction);
		}
		#endregion Handler_AfterCalnRepeatResultChangedEvent

		#endregion Handlers

		#region UpdateUIWithRowValues
		/// <summary>Method to update values of a row.</summary>
		private void UpdateUIWithRowValues (int idx, ResultPointSwitch point)
		{
			//Set Cycle#, SetPoint, ResetPoint and UnitSymbol
			pointColumn.Rows[idx].Value = idx + 1;
			
			//Set Point column
			if (point.SetPoint.Exists)
			{
				// Green and Blue stability show the plain value. Any other stability adds a
				// trailing "~" to both the point and the error text. ValidateEditEvent reads that
				// same marker back as Yellow stability, so "10.2~" round-trips as 10.2, unstable.
				if (point.SetPoint.Stability != (int)Helpers.StabilityColors.Green && point.SetPoint.Stability != (int)Helpers.StabilityColors.Blue)     //an average value is used
				{
					this.setPointColumn.Rows[idx].Value = point.SetPoint.ToString() + "~";
					this.setErrorColumn.Rows[idx].Value = point.SetPointDeviation.ToString() + "~";
				}
				else
				{
					this.setPointColumn.Rows[idx].Value = point.SetPoint.ToString();
					// In the stable case the deviation object itself goes into the cell, and the
					// grid formats it. Only the unstable case stores a string.
					this.setErrorColumn.Rows[idx].Value = point.SetPointDeviation;
				}
				// The error cell's colour reports pass or fail for that threshold alone: green
				// when SetPointPassed, red otherwise.
				if (point.SetPointPassed)
					this.setErrorColumn.Rows[idx].Color = Color.Green;
				else
					this.setErrorColumn.Rows[idx].Color = Color.Red;
			}
			else
			{
				// A missing set reading blanks both the point cell and the error cell.
				this.setPointColumn.Rows[idx].Value = null;
				this.setErrorColumn.Rows[idx].Value = null;
			}
			//Reset Point column
			if (point.ResetPoint.Exists)
			{
				// The reset reading follows the same stability, "~" marker and colour rules as the
				// set reading, using its own deviation and pass flag.
				if (point.ResetPoint.Stability != (int)Helpers.StabilityColors.Green && point.ResetPoint.Stability != (int)Helpers.StabilityColors.Blue) //an average value is used
				{
					this.resetPointColumn.Rows[idx].Value = point.ResetPoint.ToString() + "~";
					this.resetErrorColumn.Rows[idx].Value = point.ResetPointDeviation.ToString() + "~";
				}
				else
				{
					this.resetPointColumn.Rows[idx].Value = point.ResetPoint.ToString();
					this.resetErrorColumn.Rows[idx].Value = point.ResetPointDeviation;
				}
				if (point.ResetPointPassed)
					this.resetErrorColumn.Rows[idx].Color = Color.Green;
				else 
					this.resetErrorColumn.Rows[idx].Color = Color.Red;
			}
			else
			{
				this.resetPointColumn.Rows[idx].Value = null;
				this.resetErrorColumn.Rows[idx].Value = null;
			}

			//Edit Grid "Calibrator" and "Module" columns
			//Transform calibrator ID-list to table of real calibrators
			if (this.CalibratorList != null && point.SetPoint.CalibratorID != null)
			{
				// Stored calibrator IDs are resolved to Calibrator objects from CalibratorList.
				// IDs that cannot be found, and blacklisted calibrators, are collected for
				// removal.
				ArrayList calibrators = new ArrayList();
				ArrayList removeCalList = new ArrayList();
				foreach (CalibratorID calID in point.SetPoint.CalibratorID)
				{
					Calibrator cal = CalibratorList.GetCalibratorByCalibratorID(calID);

					if (cal != null)
					{
						// Check that calibrator-device is not on the blacklist as disabled...if it's on the list do not allow user to select it. (CM- case num: 20373)
						Helpers.SerialType serialTypeCha = Helpers.SerialType.ELVILIXAllowed;
						// The blacklist check uses model and serial number. Because it runs on
						// every refresh of the row, a blacklisted calibrator raises its error box
						// each time the row is redrawn while its ID is still stored.
						if (Helpers.checkIfDisabledSerial(serialTypeCha.ToString(), cal.Model, cal.SerialNbr))
						{
							MessageBox.Show(this, LangMan.GetDialogText("disabled_calibratorserial", "This Calibrator (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (support@vendor.example) for more information.", cal.SerialNbr), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
							removeCalList.Add(calID);
							continue; // Do not add to calibrators!
						}
					}
					// An ID that CalibratorList cannot resolve is dropped from the point, just
					// like a blacklisted one.
					if (cal != null) calibrators.Add(cal);
					else removeCalList.Add(calID);
				} 
				if (calibrators.Count > 0)
				{
					// Removal waits until the foreach over CalibratorID has finished, because
					// changing a List while it is being enumerated throws. IDs are pruned only if
					// at least one calibrator resolved: for IDs [A, B] with only A found, the cell
					// and the point both end with [A].
					if (removeCalList.Count > 0)
					{
						foreach (CalibratorID calID in removeCalList)
						{
							point.SetPoint.CalibratorID.Remove(calID);
						}
					}
					// The cell receives the resolved objects, and the module block below checks
					// this cell for null before it does anything.
					this.setCalColumn.Rows[idx].Values = calibrators;
				}
				else
				{
					// When no calibrator resolves, the cell and the point's IDs are cleared. The
					// module block's condition then fails, so the modules are cleared as well.
					this.setCalColumn.Rows[idx].Values = null;
					point.SetPoint.CalibratorID = null;
				}
			}
			else
			{
				this.setCalColumn.Rows[idx].Values = null;
				point.SetPoint.CalibratorID = null;
			}
			//Third column: module
			if (this.setCalColumn.Rows[idx].Values != null && point.SetPoint.ModuleID != null)
			{
				// When only ELVILIX calibrator specs are loaded, modules are fetched on demand before
				// their IDs can be resolved. Without this, saved module IDs would not be found and
				// would be dropped.
				if (!getAllCalibratorSpecs && _handler.RepeatBar.CalProcedure.UsePreviousCalibrationValuesInManualEntry)
				{
					foreach (Calibrator cal in (ArrayList)this.setCalColumn.Rows[idx].Values)
					{
						if (cal != null) LoadModuleList(cal);
					}
				}
				// The module cell is rebuilt from the stored module IDs, looked up only in the
				// calibrators now shown in the set calibrator cell.
				ArrayList modules = new ArrayList();
				
				//Transform module ID-list to table of real modules
				ArrayList removeModList = new ArrayList();
				// Module uncertainties are recomputed from scratch on every refresh. At most one
				// entry is added per resolved module ID, and excluded or illegal results add none.
				point.SetPoint.ModuleUncertainty = new List<Value>();

				// For each module ID, the calibrators are searched in cell order. The breaks below
				// stop at the first calibrator that owns the module, so that calibrator's module
				// object is the one used.
				foreach (ModuleID modID in point.SetPoint.ModuleID)
				{
					// found stays false only if no selected calibrator has the module. Such IDs
					// are pruned afterwards under the same rule as calibrators.
					bool found = false;
					foreach (Calibrator cal in (ArrayList)this.setCalColumn.Rows[idx].Values)
					{
						if (cal !=null && cal.IOModules != null)
						{
							MeasModule mod = (MeasModule)cal.IOModules.GetModuleByModuleID(modID);
							if (mod != null)
							{
								// A module's own ExcludeUncertainty flag counts only when more
								// than one module ID is stored. A single module always contributes
								// its uncertainty.
								bool excludeUncertainty = point.SetPoint.ModuleID.Count > 1 && mod.Model.ExcludeUncertainty;
								found = true;
								// External modules are deduplicated by DbCode, so one external
								// module reached through two calibrators appears once. Internal
								// modules are always added.
								if (mod.External)
								{
									if (modules.Count > 0)
									{
										bool dublicate = false;
										foreach (Module dm in modules)
										{
											if ((((DAModule)dm).DbCode) == (((DAModule)mod).DbCode))
											{
												dublicate = true;
											}
										}
										if (!dublicate)
										{
											modules.Add(mod);
										}
									}
									else
									{
										modules.Add(mod);
									}
								}
								else
								{
									modules.Add(mod);
								}
								// Uncertainty is evaluated at the set reading, converted into the
								// input quantity's unit. Without a set reading a NaN placeholder
								// is added instead.
								if (point.SetPoint.Exists)
								{
									try
									{
										// This call passes the calibrator temperature and
										// RjTemperature from the environment conditions view, with
										// the current time for both date arguments.
										Value tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.SetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
										if (tempEu.IsIllegalValue)
										{
											if (repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fBIGAIN || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMultiReading || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMINMAX)
											{
												IOMethods iom = repeatBar1.EventResult.InstruFunction.Input.DataIOMethod;
												// The uncertainty is retried with the input's I/O
												// method cleared, and the original method is put
												// back on the next lines. If the second call throws,
												// the catch below runs before the method is
												// restored, so the input keeps IOMethods.UNDEFINED.
												repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED;
												tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.SetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
												repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = iom;
											}
										}
										// Only a legal result that is not excluded is kept. An
										// illegal result after the retry adds nothing.
										if (!tempEu.IsIllegalValue && !excludeUncertainty) point.SetPoint.ModuleUncertainty.Add(tempEu);

										// The break ends the search over calibrators once the
										// module has been matched and processed.
										break;
									}
									catch
									{
										// A throwing uncertainty call adds NaN rather than
										// nothing, unless the module is excluded.
										if (!excludeUncertainty) point.SetPoint.ModuleUncertainty.Add(new Value(double.NaN, Value.UseAwayFromZeroRounding));
										break;
									}
								}
								else
								{
									if (!excludeUncertainty)
										point.SetPoint.ModuleUncertainty.Add(new Value(double.NaN, Value.UseAwayFromZeroRounding));
									break;
								}
							}
						}
					}
					// Module IDs not found under any selected calibrator are queued for removal
					// after the enumeration ends.
					if (!found) removeModList.Add(modID);
				}
				// Pruning happens only when at least one module resolved, as with calibrators. If
				// none resolved, the IDs and the module uncertainties are both set to null.
				if (modules.Count > 0)
				{
					if (removeModList.Count > 0)
					{
						foreach (ModuleID modID in removeModList)
						{
							point.SetPoint.ModuleID.Remove(modID);
						}
					}
					this.setModuleColumn.Rows[idx].Values = modules;
				} 
				else
				{
					this.setModuleColumn.Rows[idx].Values = null;
					point.SetPoint.ModuleID = null;
					point.SetPoint.ModuleUncertainty = null;
				}
			}
			else
			{
				this.setModuleColumn.Rows[idx].Values = null;
				point.SetPoint.ModuleID = null;
				point.SetPoint.ModuleUncertainty = null;
			}
			
			//Fourth column: set point error uncertainty
			if (point.SetPoint.Exists)
			{
				// The outer try silently swallows any exception from the display step, so the row
				// refresh always goes on to the reset side.
				try
				{
					// The inner try computes the combined uncertainty. Its catch and finally make
					// sure a Value is always stored, NaN when the calculation fails.
					try
					{
						// Module terms are collected again here from the modules shown in the
						// cell, not from ModuleUncertainty.
						List<Value> mods = new List<Value> ();
						if (setModuleColumn.Rows[idx].Values != null)
						{
							foreach(MeasModule mod in (ArrayList)setModuleColumn.Rows[idx].Values)
							{
								// Exclusion here depends on how many modules the cell shows, not
								// on how many module IDs are stored.
								bool excludeUncertainty = ((ArrayList)setModuleColumn.Rows[idx].Values).Count > 1 && mod.Model.ExcludeUncertainty;

								// Unlike the per-module call above, this call passes null where
								// that one passed RjTemperature.
								Value tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.SetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, null, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
								if (tempEu.IsIllegalValue)
								{
									if (repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fBIGAIN || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMultiReading || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMINMAX)
									{
										IOMethods iom = repeatBar1.EventResult.InstruFunction.Input.DataIOMethod;
										repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED;
										tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.SetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, null, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
										repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = iom;
									}
								}
								if (!tempEu.IsIllegalValue && !excludeUncertainty)
									mods.Add(tempEu);
							}
						}
						// The combined value comes from the instrument's ErrCalculation using the
						// module terms, a NaN value, the global input uncertainty and the
						// reading's status.
						point.SetPoint.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.Uncertainty(true, mods,
							new Value(double.NaN, Value.UseAwayFromZeroRounding),
							_handler.EnvConditionsView.InputUncertainty, // global value box
							point.SetPoint.ReadingStatus,  Value.UseAwayFromZeroRounding);
					}
					catch
					{
						// Any failure in the calculation stores NaN rather than leaving an earlier
						// uncertainty in place.
						point.SetPoint.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);	
					}
					finally
					{
						// Every illegal result is normalised to a NaN Value, so the check just
						// below sees one form.
						if (point.SetPoint.Uncertainty.IsIllegalValue)
							point.SetPoint.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
					}
					// Legal values are shown as text with up to five decimals, so 0.0123456
					// becomes "0.01235" and 2.5 stays "2.5". Illegal ones show a NaN Value.
					if (!point.SetPoint.Uncertainty.IsIllegalValue)
					{
						if (showUncertainty)
							this.setUncertColumn.Rows[idx].Value = point.SetPoint.Uncertainty.RawReading.ToString("0.#####"); 
							//rounds max 5 decimals, but no trailing zeros.
					}
					else if (showUncertainty)
						this.setUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				catch (Exception)
				{
				}
			}
			else 
			{
				// Without a set reading there is nothing to compute, so the uncertainty is stored
				// as NaN, and shown as NaN only when the column exists.
				point.SetPoint.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				if (showUncertainty)
					this.setUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			
			// Reset column start ===============================================================================================================================================
			//Sixth column: calibrator
			if (this.CalibratorList != null && point.ResetPoint.CalibratorID != null)
			{
				// The reset calibrator cell is resolved against ResetPoint's own ID list, with the
				// same blacklist, pruning and clearing rules as the set side.
				ArrayList calibrators = new ArrayList();

				ArrayList removeCalList = new ArrayList();
				foreach (CalibratorID calID in point.ResetPoint.CalibratorID)
				{
					Calibrator cal = CalibratorList.GetCalibratorByCalibratorID(calID);
					if (cal != null)
					{
						// Check that calibrator-device is not on the blacklist as disabled...if it's on the list do not allow user to select it. (CM- case num: 20373)
						Helpers.SerialType serialTypeCha = Helpers.SerialType.ELVILIXAllowed;
						if (Helpers.checkIfDisabledSerial(serialTypeCha.ToString(), cal.Model, cal.SerialNbr))
						{
							MessageBox.Show(this, LangMan.GetDialogText("disabled_calibratorserial", "This Calibrator (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (support@vendor.example) for more information.", cal.SerialNbr), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Error);
							removeCalList.Add(calID);
							continue; // Do not add to calibrators!
						}
					}
					if (cal != null) calibrators.Add(cal);
					else removeCalList.Add(calID);
				} 
				if (calibrators.Count > 0)
				{
					if (removeCalList.Count > 0)
					{
						foreach (CalibratorID calID in removeCalList)
						{
							point.ResetPoint.CalibratorID.Remove(calID);
						}
					}
					this.resetCalColumn.Rows[idx].Values = calibrators;
				}
				else
				{
					this.resetCalColumn.Rows[idx].Values = null;
					point.ResetPoint.CalibratorID = null;
				}
			}
			else
			{
				this.resetCalColumn.Rows[idx].Values = null;
				point.ResetPoint.CalibratorID = null;
			}
			//Seventh column: module
			if (this.resetCalColumn.Rows[idx].Values != null && point.ResetPoint.ModuleID != null)
			{
				// On-demand module loading for the reset side uses the reset calibrator cell and
				// the same condition as the set side.
				if (!getAllCalibratorSpecs && _handler.RepeatBar.CalProcedure.UsePreviousCalibrationValuesInManualEntry)
				{
					foreach (Calibrator cal in (ArrayList)this.resetCalColumn.Rows[idx].Values)
					{
						if (cal != null) LoadModuleList(cal);
					}
				}
				ArrayList modules = new ArrayList();
				//Transform module ID-list to table of real modules
				ArrayList removeModList = new ArrayList();
				// Reset module uncertainties are rebuilt per refresh with the same
				// first-calibrator match, DbCode deduplication and exclusion rules as the set
				// side.
				point.ResetPoint.ModuleUncertainty = new List<Value>();

				foreach (ModuleID modID in point.ResetPoint.ModuleID)
				{
					bool found = false;
					foreach (Calibrator cal in (ArrayList)this.resetCalColumn.Rows[idx].Values)
					{
						if (cal !=null && cal.IOModules != null)
						{
							MeasModule mod = (MeasModule)cal.IOModules.GetModuleByModuleID(modID);
							if (mod != null)
							{
								// Here exclusion counts the reset point's own module IDs.
								bool excludeUncertainty = point.ResetPoint.ModuleID.Count > 1 && mod.Model.ExcludeUncertainty;
								found = true;
								if (mod.External)
								{
									if (modules.Count > 0)
									{
										bool dublicate = false;
										foreach (Module dm in modules)
										{
											if ((((DAModule)dm).DbCode) == (((DAModule)mod).DbCode))
											{
												dublicate = true;
											}
										}
										if (!dublicate)
										{
											modules.Add(mod);
										}
									}
									else
									{
										modules.Add(mod);
									}
								}
								else
								{
									modules.Add(mod);
								}
								if (point.ResetPoint.Exists)
								{
									try
									{
										// The per-module reset uncertainty is evaluated at the
										// reset reading with the calibrator temperature and
										// RjTemperature.
										Value tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.ResetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
										if (tempEu.IsIllegalValue)
										{
											if (repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fBIGAIN || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMultiReading || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMINMAX)
											{
												IOMethods iom = repeatBar1.EventResult.InstruFunction.Input.DataIOMethod;
												// This is the reset point version of the temporary
												// I/O method switch. A throw before restore leaves
												// the input with IOMethods.UNDEFINED.
												repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED;
												tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.ResetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, _handler.EnvConditionsView.RjTemperature, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
												repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = iom;
											}
										}
										if (!tempEu.IsIllegalValue && !excludeUncertainty) point.ResetPoint.ModuleUncertainty.Add(tempEu);

										break;
									}
									catch
									{
										if (!excludeUncertainty) point.ResetPoint.ModuleUncertainty.Add(new Value(double.NaN, Value.UseAwayFromZeroRounding));
										break;
									}
								}
								else
								{
									if (!excludeUncertainty)
										point.ResetPoint.ModuleUncertainty.Add(new Value(double.NaN, Value.UseAwayFromZeroRounding));
									break;
								}
							}
						}
					}
					if (!found) removeModList.Add(modID);
				}
				if (modules.Count > 0)
				{
					if (removeModList.Count > 0)
					{
						foreach (ModuleID modID in removeModList)
						{
							point.ResetPoint.ModuleID.Remove(modID);
						}
					}
					this.resetModuleColumn.Rows[idx].Values = modules;
				} 
				else
				{
					this.resetModuleColumn.Rows[idx].Values = null;
					point.ResetPoint.ModuleID = null;
					point.ResetPoint.ModuleUncertainty = null;
				}
			}
			else
			{
				this.resetModuleColumn.Rows[idx].Values = null;
				point.ResetPoint.ModuleID = null;
				point.ResetPoint.ModuleUncertainty = null;
			}
			
			//Eighth column: reset point error uncertainty
			if (point.ResetPoint.Exists)
			{
				try
				{
					try
					{
						List<Value> mods = new List<Value> ();
						if (resetModuleColumn.Rows[idx].Values != null)
						{
							foreach(MeasModule mod in (ArrayList)resetModuleColumn.Rows[idx].Values)
							{
								bool excludeUncertainty = ((ArrayList)resetModuleColumn.Rows[idx].Values).Count > 1 && mod.Model.ExcludeUncertainty;

								Value tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.ResetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, null, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
								if (tempEu.IsIllegalValue)
								{
									if (repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fBIGAIN || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMultiReading || repeatBar1.EventResult.InstruFunction.Input.DataIOMethod == IOMethods.NI6014fMINMAX)
									{
										IOMethods iom = repeatBar1.EventResult.InstruFunction.Input.DataIOMethod;
										repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED;
										tempEu = mod.GetUncertaintyValue(repeatBar1.EventResult.InstruFunction.Input, new QuantityValue(repeatBar1.EventResult.InstruFunction.Input.Unit, point.ResetPoint.Value), _handler.EnvConditionsView.InCalibratorTemperature, null, DateTime.Now, DateTime.Now).GetNewUnit(repeatBar1.EventResult.InstruFunction.Input.Unit).Value;
										repeatBar1.EventResult.InstruFunction.Input.DataIOMethod = iom;
									}
								}
								if (!tempEu.IsIllegalValue && !excludeUncertainty)
									mods.Add(tempEu);
							}
						}
						// The reset uncertainty uses the global output uncertainty, where the set
						// side used the input uncertainty.
						point.ResetPoint.Uncertainty = repeatBar1.EventResult.InstruFunction.ErrCalculation.Uncertainty(true, mods,
							new Value(double.NaN, Value.UseAwayFromZeroRounding),
							_handler.EnvConditionsView.OutputUncertainty, // global value box
							point.ResetPoint.ReadingStatus, Value.UseAwayFromZeroRounding);
					}
					catch
					{
						// As on the set side, a failure stores NaN, and the finally below
						// normalises any illegal result.
						point.ResetPoint.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
					}
					finally
					{
					   if (point.ResetPoint.Uncertainty.IsIllegalValue)
					       point.ResetPoint.Uncertainty = new Value(
					           double.NaN, Value.UseAwayFromZeroRounding);
					}

					if (!point.ResetPoint.Uncertainty.IsIllegalValue)
					{
						if(showUncertainty)
							this.resetUncertColumn.Rows[idx].Value = point.ResetPoint.Uncertainty.RawReading.ToString("0.#####"); 
							//rounds max 5 decimals, but no trailing zeros.
					}
					else if (showUncertainty)
						this.resetUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				}
				catch (Exception)
				{
				}
			}
			else 
			{
				point.ResetPoint.Uncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
				if (showUncertainty)
					this.resetUncertColumn.Rows[idx].Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}


			//set precision
			if (point.SetPoint.Exists)
			{
				// Precision cells are written only while their columns exist. A missing reading
				// blanks the cell.
				if (showUncertainty)
					this.setPrecisionColumn.Rows[idx].Value = point.SetPoint.Value.ToPrecisionString();
			}
			else if (showUncertainty)
				this.setPrecisionColumn.Rows[idx].Value = null;
			if (point.ResetPoint.Exists)
			{
				if (showUncertainty)
					this.resetPrecisionColumn.Rows[idx].Value = point.ResetPoint.Value.ToPrecisionString();
			}
			else if (showUncertainty)
				this.resetPrecisionColumn.Rows[idx].Value = null;

			//Ninth column: note
			this.noteColumn.Rows[idx].Value = point.Remark;
			
			// Row idx maps to chart slot idx + (idx - 1) + 1, which is 2 * idx. Row 3 therefore
			// uses slots 6 and 7, matching the pairs added in UpdateGridAndGraphWithValues and
			// AfterAddNewRowEvent.
			if (point.IsValid)
			{
				//Calculate the place of the point in the graph series
				idx = idx + (idx - 1) + 1;	
				// An empty slot means the row came from the grid's new-row action, which only adds
				// null placeholders. Two BxPoints are created here, with the set reading in the
				// even slot.
				if (this.bxChartControl1.SeriesCollection[0][idx] == null)
				{

					//Check on switch type from resultpoint, to form the chart data series in right way
					BxPoint p1 = new BxPoint();
					BxPoint p2 = new BxPoint();
					// Only the open and closed flags depend on the output's set state. With OPEN,
					// the set reading is flagged open and the reset reading closed. Otherwise the
					// flags are reversed.
					if(((IOBlockState)instruFunc.Output).SetState == States.OPEN)
					{
						p1.Y = (double)point.SetPoint.Value;
						p1.SwitchOpen = true;
						bxChartControl1.SeriesCollection [0][idx] = p1;
						p2.Y = (double)point.ResetPoint.Value;
						p2.SwitchOpen = false;
						bxChartControl1.SeriesCollection [0][idx + 1] = p2;
					}
					else
					{
						p2.Y = (double)point.SetPoint.Value;
						p2.SwitchOpen = false;
						bxChartControl1.SeriesCollection [0][idx] = p2;
						p1.Y = (double)point.ResetPoint.Value;
						p1.SwitchOpen = true;
						bxChartControl1.SeriesCollection [0][idx + 1] = p1;
					}
				}
				else
				{
					// Existing chart points keep their open and closed flags. Only their Y values
					// follow the edited readings.
					bxChartControl1.SeriesCollection [0][idx].Y = (double)point.SetPoint.Value;
					bxChartControl1.SeriesCollection [0][idx + 1].Y = (double)point.ResetPoint.Value;
				}
			}
			else
			{
				// An invalid row clears both of its slots, so the chart shows a gap for that
				// cycle.
				idx = idx + (idx - 1) + 1;
				bxChartControl1.SeriesCollection [0][idx] = null;
				bxChartControl1.SeriesCollection [0][idx + 1] = null;
			}
		}
		#endregion UpdateUIWithRowValues

		#region SetColumnCaptions
		/// <summary>
		/// Set the column captions, ie insert the correct unit into them.
		/// </summary>
		public override void SetColumnCaptions(InstrumentFunction instruFunc)
		{
			// The instrument function is stored for UpdateUIWithRowValues, and captions are
			// rebuilt from it.
			this.instruFunc = instruFunc;
			// set localisation
			SytaFen.Helpers helper = new SytaFen.Helpers();
			string txtHeader;
			string txtLegend;
			string setPointString = LangMan.GetuniversalText("grid_set_point_caption", "Set Point");
			string resetPointString = LangMan.GetuniversalText("grid_reset_point_caption", "Reset Point");
			string setErrorString = LangMan.GetuniversalText("grid_set_error_caption", "Set Error");
			string resetErrorString = LangMan.GetuniversalText("grid_reset_error_caption", "Reset Error");

			// Point captions put the input unit on a second line. With a unit symbol "bar", the
			// caption reads "Set Point" over "[bar]".
			setPointColumn.Caption = setPointString + "\r\n[" + instruFunc.Input.Unit.Symbol + "]";
			resetPointColumn.Caption = resetPointString + "\r\n[" + instruFunc.Input.Unit.Symbol + "]";

			// Error captions use the unit that SytaFen.Helpers reports for the instrument's error
			// type, which may differ from the input unit.
			setErrorColumn.Caption = setErrorString + "\r\n[" + helper.GetErrTypeUnit(instruFunc) + "]";
			resetErrorColumn.Caption = resetErrorString + "\r\n[" + helper.GetErrTypeUnit(instruFunc) + "]";

			//localisation for texts
			if(((IOBlockState)instruFunc.Output).SetState == States.OPEN)
			{
				// The left axis label puts the reset wording on one side and the set wording on
				// the other. Which states they name depends on whether the output's set state is
				// OPEN.
				txtHeader = LangMan.GetuniversalText("graph_switch_reset_close", "Reset/Close");
				txtLegend = LangMan.GetuniversalText("graph_switch_set_open", "Set/Open");
				bxChartControl1.LeftAxisLabel = txtHeader + " [" + instruFunc.Input.Unit.Symbol + "] " + txtLegend;
			}
			else
			{
				txtHeader = LangMan.GetuniversalText("graph_switch_reset_open", "Reset/Open");
				txtLegend = LangMan.GetuniversalText("graph_switch_set_close", "Set/Close");
				bxChartControl1.LeftAxisLabel = txtHeader + " [" + instruFunc.Input.Unit.Symbol + "] " + txtLegend;
			}
		}
		#endregion SetColumnCaptions

		#region SetControlLocation
		/// <summary>
		/// Set the control location according the passed ControlLocation
		/// </summary>
		public override void SetControlLocation(ControlLocation ctlLocation)
		{
			// A null layout leaves the view untouched. A splitter value of zero or less keeps the
			// current grid width.
			if (ctlLocation != null)
			{
				// set graph sizes
				if (ctlLocation.GraphSplitter > 0)
					gridControl1.Width = ctlLocation.GraphSplitter;	// set splitter between grid and graph
				// Saved widths are applied in column position order. A layout saved while all
				// fourteen columns were present is applied to whatever columns now hold those
				// positions.
				if (ctlLocation.GridColumns != null)
				{// set grid column sizes
					int i = 0;
					// Saved widths are applied in order by column position. Widths beyond the
					// current column set are ignored.
					foreach (int j in ctlLocation.GridColumns)
					{
						if (i >= gridControl1.Columns.Count) break;
						gridControl1.Columns[i].Width = j;
						i++;
					}
				}
				// The arrow on the size button is re-evaluated against the maximum width after the
				// grid width may have changed.
				SetGraphSizeText(GetGridMaxSize()); // is grid in 50:50 state
			}
		}

		#endregion SetControlLocation

		#region GetControlLocation
		/// <summary>
		/// Returns the ControlLocation object
		/// </summary>
		public override ControlLocation GetControlLocation(ControlLocation ctlLocation)
		{
			// A null argument gets a new ControlLocation, so callers always receive an object.
			if (ctlLocation == null)
				ctlLocation = new ControlLocation();
			// The splitter position is stored as the grid's width, which is the value
			// SetControlLocation writes back.
			ctlLocation.GraphSplitter = gridControl1.Width;
			// Column widths are replaced, not appended, and are stored in the grid's current
			// column order.
			ctlLocation.GridColumns = new List<int>();
			foreach (Column col in gridControl1.Columns)
			{
				ctlLocation.GridColumns.Add(col.Width);
			}
			return ctlLocation;
		}

		#endregion GetControlLocation

		#region UpdateGeneralDataWithUI
		/// <summary>
		/// Updates the general calibrution result data with the data currently in the environment controls
		/// </summary>
		internal override void UpdateGeneralDataWithUI(CalnRepeatResult result)
		{
			// Both the environment data panel and the environment conditions view write into the
			// same repeat result.
			envData1.FillCalnResultWithDataFromUI(result);
			_handler.EnvConditionsView.FillCalnResultWithDataFromUI(result);
		}
		#endregion UpdateGeneralDataWithUI

		#region UpdateEventDataWithUI
		private void UpdateEventDataWithUI(EventResult eventresult)
		{
			// Event-level data comes only from envData1. The conditions view is not involved here.
			envData1.FillCalnEventWithDataFromUI(eventresult);
		}
		#endregion 

		#region IsValuesOk
		private bool IsValuesOk(int rowIndex)
		{
			// This only checks that both cells hold something. Text is not parsed here; parsing
			// happens in ValidateEditEvent.
			bool ok = false;
			if (this.setPointColumn.Rows[rowIndex].Value != null && this.resetPointColumn.Rows[rowIndex].Value != null)
			{
				ok = true;
			}
			return ok;
		}
		#endregion IsValuesOk

		#region GridControl 'standard' events... 

		private void gridControl1_ValidateEditEvent(object sender, NorroRio.ValidateEditEventArgs e)
		{
			bool datachanged = false;
			// Edits to rows that have no result point behind them are ignored, and no row redraw
			// follows.
			if (this._handler.CurrentCalnResult == null) return;
			if (_handler.CurrentCalnResult.ResultPoints.Count <= e.Row.Index) return;
			// The unsaved flag is set for any edit on a real point, even one that turns out to
			// change nothing.
			_handler.DataChangedButNotSaved = true;
			// The grid row index is used directly as the index into this list of switch points.
			ResultPointsListSwitch points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;

			try
			{
				// Each column either parses its text back into the point, stores selected objects
				// as IDs, or cancels the edit because it shows derived data.
				if (e.Row.Column == this.setPointColumn)
				{
					// value changed
					if (e.Row.Value != null)
					{
						// A change is detected by comparing the cell text with the stored value's
						// text.
						if (!e.Row.Value.ToString().Equals(points[e.Row.Index].SetPoint.Value.ToString()))
						{
							datachanged = true;
						}
						//value deleted
						if (e.Row.Value.ToString().Length < 1)
						{
							// Clearing a cell stores NaN and marks the reading as skipped rather
							// than removing the point.
							points[e.Row.Index].SetPoint.Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
							points[e.Row.Index].SetPoint.ReadingStatus = ReadingStatuses.SkippedValue;
						}
						else if (((string)e.Row.Value).StartsWith("~") || ((string)e.Row.Value).TrimEnd().EndsWith("~"))
						{
							// A "~" at the start, or at the end after trailing spaces are trimmed,
							// marks an unstable reading. Every "~" is stripped, the rest is parsed
							// and stability is set to Yellow, so "~10.2" and "10.2~ " both store
							// 10.2.
							points[e.Row.Index].SetPoint.Value = new Value(((string)e.Row.Value).Replace("~", ""), Value.UseAwayFromZeroRounding);
							points[e.Row.Index].SetPoint.Stability = (int)Helpers.StabilityColors.Yellow;
						}
						else
						{
							// Plain text is parsed as a stable, Green reading. A FormatException
							// raised while handling the edit is reported by the catch below.
							points[e.Row.Index].SetPoint.Value = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
							points[e.Row.Index].SetPoint.Stability = (int)Helpers.StabilityColors.Green;
						}
					}
				}
				else if (e.Row.Column == this.resetPointColumn)
				{
					// value changed
					if (e.Row.Value != null)
					{
						if (!e.Row.Value.ToString().Equals(points[e.Row.Index].ResetPoint.Value.ToString()))
						{
							datachanged = true;
						}
						//value deleted
						if (e.Row.Value.ToString().Length < 1)
						{
							points[e.Row.Index].ResetPoint.Value = new Value(double.NaN, Value.UseAwayFromZeroRounding);
							points[e.Row.Index].ResetPoint.ReadingStatus = ReadingStatuses.SkippedValue;
						}
						else if (((string)e.Row.Value).StartsWith("~") || ((string)e.Row.Value).TrimEnd().EndsWith("~"))
						{
							points[e.Row.Index].ResetPoint.Value = new Value(((string)e.Row.Value).Replace("~", ""), Value.UseAwayFromZeroRounding);
							points[e.Row.Index].ResetPoint.Stability = (int)Helpers.StabilityColors.Yellow;
						}
						else
						{
							points[e.Row.Index].ResetPoint.Value = new Value((string)e.Row.Value, Value.UseAwayFromZeroRounding);
							points[e.Row.Index].ResetPoint.Stability = (int)Helpers.StabilityColors.Green;
						}
					}
				}
				else if (e.Row.Column == this.setErrorColumn)
				{
					// Error, uncertainty and precision cells are derived from the readings, so any
					// edit to them is cancelled. The row is still redrawn from the stored point.
					e.Cancel = true;
				}
				else if (e.Row.Column == this.resetErrorColumn)
				{
					e.Cancel = true;
				}
				else if (e.Row.Column == this.setCalColumn)
				{
					if (e.Row.Value != null)
					{
						// The change flag is taken from IsChangedCalibratorSelection before the
						// stored IDs are replaced.
						datachanged = IsChangedCalibratorSelection(e.Row.Values, points[e.Row.Index].SetPoint.CalibratorID);

						// The set calibrator selection is written to both the set side and the
						// reset side of the point. Clearing it clears calibrators and modules on
						// both sides.
						points[e.Row.Index].SetPoint.CalibratorID = new List<CalibratorID>();
						if (e.Row.Values != null)
						{
							foreach (Calibrator cal in (ArrayList)e.Row.Values)
							{
								points[e.Row.Index].SetPoint.CalibratorID.Add(cal.GetCalibratorID());
							}
						}
						// An empty calibrator identification means no calibrator
						foreach (CalibratorID calID in points[e.Row.Index].SetPoint.CalibratorID)
						{
							// If any selected calibrator yields an ID with no manufacturer, model
							// or serial, the whole list becomes null and the row has no
							// calibrator.
							if (calID.Manufacturer == null && calID.ModelID == null && calID.SerialNumber == null)
								points[e.Row.Index].SetPoint.CalibratorID = null;
						}
					}
					else
					{
						points[e.Row.Index].SetPoint.CalibratorID = null;
						points[e.Row.Index].SetPoint.ModuleID = null;
					}
					// The reset side receives the same calibrator IDs and the same empty-ID rule
					// as the set side.
					if(e.Row.Value != null)
					{
						points[e.Row.Index].ResetPoint.CalibratorID = new List<CalibratorID>();
						if (e.Row.Values != null)
						{
							foreach (Calibrator cal in (ArrayList)e.Row.Values)
							{
								points[e.Row.Index].ResetPoint.CalibratorID.Add(cal.GetCalibratorID());
							}
						}
						foreach (CalibratorID calID in points[e.Row.Index].ResetPoint.CalibratorID)
						{
							if (calID.Manufacturer == null && calID.ModelID == null && calID.SerialNumber == null)
								points[e.Row.Index].ResetPoint.CalibratorID = null;
						}
					}
					else
					{
						points[e.Row.Index].ResetPoint.CalibratorID = null;
						points[e.Row.Index].ResetPoint.ModuleID = null;
					}
				}
				else if (e.Row.Column == this.setModuleColumn)
				{
					if (e.Row.Value != null)
					{
						// Module selection in the set column is mirrored to the reset side as
						// well. An empty module ID clears that side's module list.
						datachanged = IsChangedModuleSelection(e.Row.Values, points[e.Row.Index].SetPoint.ModuleID);
						points[e.Row.Index].SetPoint.ModuleID = new List<ModuleID>();
						if (e.Row.Values != null)
						{
							foreach (Module mod in (ArrayList)e.Row.Values)
							{
								points[e.Row.Index].SetPoint.ModuleID.Add(mod.GetModuleID());
							}
						}
						// An empty module identification means no module
						foreach (ModuleID modID in points[e.Row.Index].SetPoint.ModuleID)
						{
							if (modID.Manufacturer == null && modID.ModelID == null && modID.SerialNumber == null)
								points[e.Row.Index].SetPoint.ModuleID = null;
						}
					}
					else
					{
						points[e.Row.Index].SetPoint.ModuleID = null;
					}
					if (e.Row.Value != null)
					{
						points[e.Row.Index].ResetPoint.ModuleID = new List<ModuleID>();
						if (e.Row.Values != null)
						{
							foreach (Module mod in (ArrayList)e.Row.Values)
							{
								points[e.Row.Index].ResetPoint.ModuleID.Add(mod.GetModuleID());
							}
						}
						foreach (ModuleID modID in points[e.Row.Index].ResetPoint.ModuleID)
						{
							if (modID.Manufacturer == null && modID.ModelID == null && modID.SerialNumber == null)
								points[e.Row.Index].ResetPoint.ModuleID = null;
						}
					}
					else
					{
						points[e.Row.Index].ResetPoint.ModuleID = null;
					}
				}
				else if (e.Row.Column == this.resetCalColumn)
				{
					if (e.Row.Value != null)
					{
						// Editing the reset calibrator changes only the reset side. Clearing it
						// also clears the reset modules.
						datachanged = datachanged = IsChangedCalibratorSelection(e.Row.Values, points[e.Row.Index].ResetPoint.CalibratorID);
						points[e.Row.Index].ResetPoint.CalibratorID = new List<CalibratorID>();
						if (e.Row.Values != null)
						{
							foreach (Calibrator cal in (ArrayList)e.Row.Values)
							{
								points[e.Row.Index].ResetPoint.CalibratorID.Add(cal.GetCalibratorID());
							}
						}
						foreach (CalibratorID calID in points[e.Row.Index].ResetPoint.CalibratorID)
						{
							if (calID.Manufacturer == null && calID.ModelID == null && calID.SerialNumber == null)
								points[e.Row.Index].ResetPoint.CalibratorID = null;
						}
					}
					else
					{
						points[e.Row.Index].ResetPoint.CalibratorID = null;
						points[e.Row.Index].ResetPoint.ModuleID = null;
					}
				}
				else if (e.Row.Column == this.resetModuleColumn)
				{
					if (e.Row.Value != null)
					{
						// The reset module column writes only ResetPoint.ModuleID.
						datachanged = IsChangedModuleSelection(e.Row.Values, points[e.Row.Index].ResetPoint.ModuleID);
						points[e.Row.Index].ResetPoint.ModuleID = new List<ModuleID>();
						if (e.Row.Values != null)
						{
							foreach (Module mod in (ArrayList)e.Row.Values)
							{
								points[e.Row.Index].ResetPoint.ModuleID.Add(mod.GetModuleID());
							}
						}
						foreach (ModuleID modID in points[e.Row.Index].ResetPoint.ModuleID)
						{
							if (modID.Manufacturer == null && modID.ModelID == null && modID.SerialNumber == null)
								points[e.Row.Index].ResetPoint.ModuleID = null;
						}
					}
					else
					{
						points[e.Row.Index].ResetPoint.ModuleID = null;
					}
				}
				else if (e.Row.Column == this.setUncertColumn)
				{
					// The uncertainty and precision columns are cancelled for the same reason as
					// the error columns.
					e.Cancel = true;
				}
				else if (e.Row.Column == this.resetUncertColumn)
				{
					e.Cancel = true;
				}
				else if (e.Row.Column == this.setPrecisionColumn)
				{
					e.Cancel = true;
				}
				else if (e.Row.Column == this.resetPrecisionColumn)
				{
					e.Cancel = true;
				}
				else if (e.Row.Column == this.noteColumn)
				{
					// A null edit leaves the remark unchanged. Any non-null text, including an
					// empty string, replaces it.
					if (e.Row.Value != null)
					{
						if (!e.Row.Value.Equals(points[e.Row.Index].Remark))
						{
							datachanged = true;
						}
						points[e.Row.Index].Remark = (String)e.Row.Value;
					}
				}
				// The date is touched only when the data actually changed.
				if (datachanged)
				{
					// A date whose time of day is exactly midnight is kept, so a date-only entry
					// is not overwritten. Any other date is set to the current time, for example
					// 14:03 becomes now.
					if (envData1.Date.TimeOfDay.TotalSeconds != 0)
					{
						envData1.Date = DateTime.Now;
					}
				}
			}
			catch (System.FormatException ex)
			{
				// After a FormatException the stored point is unchanged, so the redraw below puts
				// the previous value back into the cell.
				MessageBox.Show(this, ex.Message, LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
			// Every handled edit ends with a redraw of this row from the stored point, and with
			// the heading, which reports pass or fail.
			UpdateUIWithRowValues(e.Row.Index, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[e.Row.Index]);
			UpdateGraphHeading();
		}

		private void gridControl1_SelectionListUpEvent(object sender, NorroRio.GridEventArgs e)
		{
			// When a selection list closes, the selection is copied down to the following rows.
			// Copying stops at the first row that already has its own selection, or at the end of
			// the points.
			if (e.Row.Column == this.setModuleColumn)
			{
				// Copy value to following rows only if there are no values set there yet.
				ResultPointsListSwitch points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;
				// For example, with five rows, a selection on row 1 and row 3 already holding
				// modules, only row 2 is filled.
				for (int i = e.Row.Index + 1; i < setModuleColumn.Rows.Count; i++)
				{
					// The stop check runs before copying, so rows with existing module IDs keep
					// them and stop the copying there.
					if (i >= points.Count || (points[i].SetPoint.ModuleID != null && points[i].SetPoint.ModuleID.Count > 0)) break;
					else
					{
						// Module IDs are copied only to rows whose set calibrator cell text
						// matches the source row. Other rows get their modules cleared.
						if (setCalColumn.Rows[i].ToString() == setCalColumn.Rows[e.Row.Index].ToString())
						{
							points[i].SetPoint.ModuleID = points[e.Row.Index].SetPoint.ModuleID;
						}
						else
						{
							points[i].SetPoint.ModuleID = null;
						}
					}
					// Each copied row is redrawn, which resolves the copied IDs against that row's
					// calibrators and recomputes its uncertainties.
					UpdateUIWithRowValues(i, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[i]);
				}

				points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;
				// The reset side is walked in a separate loop, with its own stop rule based on
				// existing reset module IDs.
				for (int i = e.Row.Index + 1; i < resetModuleColumn.Rows.Count; i++)
				{
					if (i >= points.Count || (points[i].ResetPoint.ModuleID != null && points[i].ResetPoint.ModuleID.Count > 0)) break;
					else
					{
						if (resetCalColumn.Rows[i].ToString() == resetCalColumn.Rows[e.Row.Index].ToString())
						{
							points[i].ResetPoint.ModuleID = points[e.Row.Index].SetPoint.ModuleID;
						}
						else
						{
							points[i].ResetPoint.ModuleID = null;
						}
					}
					UpdateUIWithRowValues(i, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[i]);
				}

				// When overdue warnings are on, each selected external module is checked against
				// the environment date, and each overdue module gets its own warning box.
				if (this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null)
				{
					foreach (Module mod in (ArrayList)e.Row.Values)
					{
						// only external ones
						if (mod.External)
						{
							if (mod.IsModuleCalibrationOverdue(this.envData1.Date))
							{
								string title = LangMan.GetDialogText("ExtModuleOverdueWarningCaption", "Warning, external module overdue");
								string message = LangMan.GetDialogText("ExtModuleOverdueWarningMessageManEntry", "The calibration for external module %1 with serial number %2 is overdue.", mod.Model != null ? mod.Model.Model : "", mod.SerialNbr);
								MessageBox.Show(this, message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
							}
						}
					}
				}
			}
			else if (e.Row.Column == this.setCalColumn)
			{
				// A set calibrator selection is copied down to both the set and the reset
				// calibrator IDs of the following rows, each side with its own stop rule.
				ResultPointsListSwitch points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;
				for (int i = e.Row.Index + 1; i < setCalColumn.Rows.Count; i++)
				{
					if (i >= points.Count || (points[i].SetPoint.CalibratorID != null && points[i].SetPoint.CalibratorID.Count > 0)) break;
					else points[i].SetPoint.CalibratorID = points[e.Row.Index].SetPoint.CalibratorID;
					UpdateUIWithRowValues(i, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[i]);
				}
				points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;
				for (int i = e.Row.Index + 1; i < resetCalColumn.Rows.Count; i++)
				{
					if (i >= points.Count || (points[i].ResetPoint.CalibratorID != null && points[i].ResetPoint.CalibratorID.Count > 0)) break;
					else points[i].ResetPoint.CalibratorID = points[e.Row.Index].SetPoint.CalibratorID;
					UpdateUIWithRowValues(i, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[i]);
				}

				// Every selected calibrator is checked through the calibrator services against the
				// environment date. Internal modules are not checked.
				if (this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null)
				{
					foreach (Calibrator cal in (ArrayList)e.Row.Values)
					{
						if (_calibratorServices.IsCalibratorOverdue(this.envData1.Date, cal.Manufacturer, cal.Model, cal.SerialNbr))
						{
							string title = LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
							string message = LangMan.GetDialogText("CalibratorOverdueWarningMessageManEntry", "The calibration for calibrator %1 with serial number %2 is overdue.", cal.Model, cal.SerialNbr);
							MessageBox.Show(this, message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
					}
				}
			}
			else if (e.Row.Column == this.resetModuleColumn)
			{
				// Copy value to following rows only if there are no values set there yet & calibrator is the same.
				ResultPointsListSwitch points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;
				// This follows the same copy-down rules as the set module column, but in
				// AllSameRepeat it stops after the first following row.
				for (int i = e.Row.Index + 1; i < resetModuleColumn.Rows.Count; i++)
				{
					if (i >= points.Count || (points[i].ResetPoint.ModuleID != null && points[i].ResetPoint.ModuleID.Count > 0)) break;
					else
					{
						if (resetCalColumn.Rows[i].ToString() == resetCalColumn.Rows[e.Row.Index].ToString())
						{
							points[i].ResetPoint.ModuleID = points[e.Row.Index].ResetPoint.ModuleID;
						}
						else
						{
							points[i].ResetPoint.ModuleID = null;
						}
					}
					UpdateUIWithRowValues(i, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[i]);
					// The check comes after the row update, so in AllSameRepeat exactly one
					// following row is changed.
					if (_handler.CurrentCalnResult.RepeatType == RepeatTypes.AllSameRepeat)
					{
						break;
					}
				}

				if (this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null)
				{
					foreach (Module mod in (ArrayList)e.Row.Values)
					{
						// only external ones
						if (mod.External)
						{
							if (mod.IsModuleCalibrationOverdue(this.envData1.Date))
							{
								string title = LangMan.GetDialogText("ExtModuleOverdueWarningCaption", "Warning, external module overdue");
								string message = LangMan.GetDialogText("ExtModuleOverdueWarningMessageManEntry", "The calibration for external module %1 with serial number %2 is overdue.", mod.Model != null ? mod.Model.Model : "", mod.SerialNbr);
								MessageBox.Show(this, message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
							}
						}
					}
				}
			}
			else if (e.Row.Column == this.resetCalColumn)
			{
				// A reset calibrator selection is copied down only to the reset side of the
				// following rows.
				ResultPointsListSwitch points = (ResultPointsListSwitch)_handler.CurrentCalnResult.ResultPoints;
				for (int i = e.Row.Index + 1; i < resetCalColumn.Rows.Count; i++)
				{
					if (i >= points.Count || (points[i].ResetPoint.CalibratorID != null && points[i].ResetPoint.CalibratorID.Count > 0)) break;
					else points[i].ResetPoint.CalibratorID = points[e.Row.Index].ResetPoint.CalibratorID;
					UpdateUIWithRowValues(i, (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints[i]);
				}

				if (this._entrySettings.WarnIfCalibratorOverDue && e.Row.Values != null)
				{
					foreach (Calibrator cal in (ArrayList)e.Row.Values)
					{
						if (_calibratorServices.IsCalibratorOverdue(this.envData1.Date, cal.Manufacturer, cal.Model, cal.SerialNbr))
						{
							string title = LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
							string message = LangMan.GetDialogText("CalibratorOverdueWarningMessageManEntry", "The calibration for calibrator %1 with serial number %2 is overdue.", cal.Model, cal.SerialNbr);
							MessageBox.Show(this, message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
					}
				}
			}
		}

		private void gridControl1_SelectionListDropDownEvent(object sender, NorroRio.GridEventArgs e)
		{
			// Before the set module list opens, it is rebuilt from the modules of the row's set
			// calibrators.
			if (e.Row.Column == this.setModuleColumn)
			{
				// Get set calibrator's module(s)
				ArrayList calibrators = (ArrayList)this.setCalColumn.Rows[e.Row.Index].Values;
				// With no set calibrator in the row, the module list is emptied so nothing can be
				// picked.
				if (calibrators != null)
				{
					// Internal modules are collected here in calibrator order. External ones are
					// gathered separately and appended at the end.
					ArrayList modules = new ArrayList();
					// When only the reduced set of specs is loaded, modules are fetched per
					// calibrator first. The column's selection list and the instrument services
					// are then refreshed with CalibratorList.
					if (!getAllCalibratorSpecs)
					{
						foreach (Calibrator cal in calibrators)
						{	// Load modules needed.
							// For rows from this one down whose cell holds the same object as this
							// cell, the set calibrator cell is replaced with the calibrator looked
							// up again from CalibratorList.
							this.LoadModuleList(cal);
							for (int i = e.Row.Index; i < e.Row.Column.Rows.Count; i++)
							{
								if (e.Row.Value != null && e.Row.Column.Rows[i].Value == e.Row.Value)
								{
									setCalColumn.Rows[i].Value = CalibratorList.GetCalibratorByCalibratorID(cal.GetCalibratorID());
								}
							}
							this.setCalColumn.SelectionList = this.CalibratorList;
							_instrumentServices.SetCalibList(CalibratorList);
						}
					}
					ArrayList ExtModules = new ArrayList();
					foreach (Calibrator cal in (ArrayList)this.setCalColumn.Rows[e.Row.Index].Values)
					{
						// For example, calibrator A with internal m1 and external X (DbCode 5),
						// and calibrator B with internal m2 and the same X, give the list [m1, m2,
						// X].
						foreach (Module mod in cal.IOModules)
						{
							if (mod.External)
							{
								if (ExtModules.Count > 0)
								{
									bool dublicate = false;
									foreach (Module dm in ExtModules)
									{
										if ((((DAModule)dm).DbCode) == (((DAModule)mod).DbCode))
										{
											dublicate = true;
										}
									}
									if (!dublicate)
									{
										ExtModules.Add(mod);
									}
								}
								else
								{
									ExtModules.Add(mod);
								}
							}
							else
							{
								modules.Add(mod);
							}
						} 
					}
					// External modules always come after the internal ones in the drop-down.
					modules.AddRange(ExtModules);
					this.setModuleColumn.SelectionList = modules;
				}
				else
				{	// Clear actual selection list.
					this.setModuleColumn.SelectionList = null;
				}
				// If the reset calibrator cell is empty, the reset lists are filled in advance
				// from the set side. Here every module of the set calibrators is added, external
				// ones without the DbCode check.
				if (this.resetCalColumn.Rows[e.Row.Index].Values == null)
				{
					ArrayList modules = new ArrayList();
					// Assume calibrators are same for reset and set..
					this.resetCalColumn.SelectionList = this.setCalColumn.SelectionList;
					if (calibrators != null)
					{
						foreach (Calibrator cal in (ArrayList)this.setCalColumn.Rows[e.Row.Index].Values)
						{
							modules.AddRange(cal.IOModules);
						}
						this.resetModuleColumn.SelectionList = modules;
					}
					else this.resetModuleColumn.SelectionList = null;
				}
			}
			else if (e.Row.Column == this.resetModuleColumn)
			{
				// Get reset calibrator's module(s)
				ArrayList calibrators = (ArrayList)this.resetCalColumn.Rows[e.Row.Index].Values;
				// The reset module list is built the same way from the reset calibrator cell. It
				// is cleared when that cell is empty.
				if (calibrators != null)
				{
					ArrayList modules = new ArrayList();
					// On-demand loading also refreshes the reset calibrator column's selection
					// list and the instrument services.
					if (!getAllCalibratorSpecs)
					{
						foreach (Calibrator cal in calibrators)
						{	// Load modules needed.
							this.LoadModuleList(cal);
							for (int i = e.Row.Index; i < e.Row.Column.Rows.Count; i++)
							{
								if (e.Row.Value != null && e.Row.Column.Rows[i].Value == e.Row.Value)
								{
									resetCalColumn.Rows[i].Value = CalibratorList.GetCalibratorByCalibratorID(cal.GetCalibratorID());
								}
							}
							this.resetCalColumn.SelectionList = this.CalibratorList;
							_instrumentServices.SetCalibList(CalibratorList);
						}
					}
					{
						ArrayList ExtModules = new ArrayList();
						// The reset list uses the same internal-first order and DbCode
						// deduplication as the set list.
						foreach (Calibrator cal in (ArrayList)this.resetCalColumn.Rows[e.Row.Index].Values)
						{
							foreach (Module mod in cal.IOModules)
							{
								if (mod.External)
								{
									if (ExtModules.Count > 0)
									{
										bool dublicate = false;
										foreach (Module dm in ExtModules)
										{
											if ((((DAModule)dm).DbCode) == (((DAModule)mod).DbCode))
											{
												dublicate = true;
											}
										}
										if (!dublicate)
										{
											ExtModules.Add(mod);
										}
									}
									else
									{
										ExtModules.Add(mod);
									}
								}
								else
								{
									modules.Add(mod);
								}
							}
						}
						modules.AddRange(ExtModules);
						this.resetModuleColumn.SelectionList = modules;
					}
				}
				else
				{	// Clear actual selection list.
					this.resetModuleColumn.SelectionList = null;
				}
			}
		}

		private void gridControl1_SelectionListSelectEvent(object sender, NorroRio.GridEventArgs e)
		{
			// On selection, empty cells below in the same column are filled, stopping at the first
			// cell that already has values. This handler writes only grid cells, not result
			// points.
			for (int i = e.Row.Index + 1; i < e.Row.Column.Rows.Count; i++)
			{
				if (e.Row.Column.Rows[i].Values != null) break;
				else
				{
					// Module columns copy only where the matching calibrator cell text equals the
					// source row's, and clear the cell otherwise. In AllSameRepeat nothing is
					// copied.
					if (e.Row.Column == this.setModuleColumn)
					{
						// Set column modules depend on set column calibrator.
						if (_handler.CurrentCalnResult.RepeatType == RepeatTypes.AllSameRepeat)
						{
							break;
						}
						else
						{
							if (setCalColumn.Rows[i].ToString() == setCalColumn.Rows[e.Row.Index].ToString())
							{
								e.Row.Column.Rows[i].Values = e.Row.Values;
							}
							else
							{
								e.Row.Column.Rows[i].Values = null;
							}
						}
					}
					else if (e.Row.Column == this.resetModuleColumn)
					{
						// Reset column modules depend on reset column calibrator.
						if (_handler.CurrentCalnResult.RepeatType == RepeatTypes.AllSameRepeat)
						{
							break;
						}
						else
						{
							if (resetCalColumn.Rows[i].ToString() == resetCalColumn.Rows[e.Row.Index].ToString())
							{
								e.Row.Column.Rows[i].Values = e.Row.Values;
							}
							else
							{
								e.Row.Column.Rows[i].Values = null;
							}
						}
					}
					else e.Row.Column.Rows[i].Values = e.Row.Values; 
				}
			}
		}

		private void gridControl1_BeforeAddNewRowEvent(object sender, NorroRio.AddNewRowEventArgs e)
		{
			// A new row is refused only when the current row is the last added point and its set
			// or reset cell is still empty. Every other row may add.
			if (((NorroRio.GridEventArgs)e).Row.Index == _handler.CurrentCalnResult.ResultPoints.IndexOf(lastAddedTestPoint))
			{
				// do not allow to add succeeding empty rows...
				if (!IsValuesOk(((NorroRio.GridEventArgs)e).Row.Index))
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

		private void gridControl1_AfterAddNewRowEvent(object sender, NorroRio.GridEventArgs e)
		{
			// handler's add new row adds new row to  collection and triggers after new data added -> view to update grid and graph...
			lastAddedTestPoint = (ResultPointSwitch)_handler.CurrentCalnResult.ResultPoints.Add();
			bxChartControl1.SeriesCollection [0].AddPoint(null);
			bxChartControl1.SeriesCollection [0].AddPoint(null);
		}

		private void gridControl1_BeforeChangeRowEvent(object sender, NorroRio.GridEventArgs e)
		{
			// do not allow changing only one row with unfilled values...
			if (e.Row.Index == _handler.CurrentCalnResult.ResultPoints.IndexOf(lastAddedTestPoint))
			{
				// Leaving the last added row with a missing set or reset reading discards that
				// row.
				if (!IsValuesOk(e.Row.Index))
				{
					// The discarded point is removed from the result, the grid loses its last row,
					// and the two last chart entries are deleted, so rows and chart slots stay
					// paired.
					_handler.CurrentCalnResult.ResultPoints.Remove(lastAddedTestPoint);
					lastAddedTestPoint = null;
					this.gridControl1.CurrentRowCount--;
					bxChartControl1.SeriesCollection [0].DeletePoint(bxChartControl1.SeriesCollection [0].Count - 1);
					bxChartControl1.SeriesCollection [0].DeletePoint(bxChartControl1.SeriesCollection [0].Count - 1);
					UpdateGraphHeading();
				}
			}
		}
		#endregion GridControl 'standard' events...

		private void bxChartControl1_MouseTopOfPoint(object sender, MouseTopOfPointEventArgs e)
		{
			// Handled so that values are not shown at all when hovering above the points.
			e.Handled = true;
		}

		#region UpdateGraphSize

		/// <summary>
		/// Update the graph heading text
		/// </summary>
		private void UpdateGraphHeading()
		{
			// The heading is built in order: phase, then ", Incomplete" when points exist, the
			// calibration is incomplete and that text is non-empty, then pass or fail. With the
			// default texts this gives, for example, "As Found, Incomplete - FAILED".
			if (_handler.CurrentCalnResult.CalnPhase == CalnPhases.AsFound)
				bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsFound", "As Found");
			else
				bxChartControl1.HeaderText = LangMan.GetuniversalText("ManEntryAsLeft", "As Left");
			//Add incomplete text always before adding passed/failed text
			if (_handler.CurrentCalnResult.ResultPoints.Count > 0 && _handler.CurrentCalnResult.ResultPoints.IncompleteCalibration(true, _handler.CurrentCalnResult.RepeatType) && (LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0))
				bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");
			// A passed result can also carry an adjust or do-not-adjust suffix. A localized text
			// of empty length suppresses that suffix.
			if (_handler.CurrentCalnResult.Passed)
			{
				bxChartControl1.HeaderText += LangMan.GetuniversalText("ManualEntryPassed", " - PASSED");
				if (_handler.CurrentCalnResult.AdditionalErrorStatus == AdditionalErrorStatuses.PassedAdjust && (LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0))
					bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
				else if (_handler.CurrentCalnResult.AdditionalErrorStatus == AdditionalErrorStatuses.PassedDoNotAdjust && (LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0))
					bxChartControl1.HeaderText += ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
			}
			else
				bxChartControl1.HeaderText += LangMan.GetuniversalText("ManualEntryFailed", " - FAILED");

			// The handler is notified on every heading update, so every row edit reaches it.
			_handler.ResultChanged(_handler.frmManEntry);
		}

		/// <summary> "<" and ">" button to split application between grid and graph. </summary>		
		private void butGraphSize_Click(object sender, System.EventArgs e)
		{
			// The button text records the state: ">" widens the grid to the maximum width and
			// switches to "<", and "<" shrinks the grid back to the compact width.
			if (butGraphSize.Text == ">")
			{
				butGraphSize.Text = "<";
				gridControl1.Width = GetGridMaxSize( );
			}
			else 
			{
				gridControl1.Width = GetGridMinSize();
				butGraphSize.Text = ">";
			}
		}

		private void butGraphSize_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{			
		}

		#region Help windows size related

		/// <summary> Returns the current grid minimum width. </summary>
		private int GetGridMinSize()
		{
			// The compact width covers the cycle, set and reset point, and set and reset error
			// columns, plus 2. With the default widths this is 393.
			return (pointColumn.Width + setPointColumn.Width +
				resetPointColumn.Width + 
				setErrorColumn.Width + resetErrorColumn.Width + 2);
		}

		/// <summary> Returns the current grid maximum width. </summary>
		private int GetGridMaxSize()
		{
			// The space the parent leaves after the button, splitter, padding and a 4-pixel
			// margin. With the designer sizes, 712 - (14 + 0 + 4 + 8 + 8 + 4) gives 674. A parent
			// of zero width returns the current grid width.
			if (gridControl1.Parent.Width > 0)
			{
				int max = gridControl1.Parent.Width - 
					(this.butGraphSize.Width + butGraphSize.Left + this.splitGraph.Width + panResultEntry.DockPadding.Left + panResultEntry.DockPadding.Right + 4); // for size handling black line
				return max;
			}
			else
			{
				return gridControl1.Width;
			}
		}
		#endregion Help windows size related

		/// <summary> Updates the GridControl's width. </summary>
		private void SwitchResult_Resize(object sender, System.EventArgs e)
		{
			// When the view shrinks, the grid is clamped to the new maximum but is never widened
			// here.
			int max = GetGridMaxSize();
			gridControl1.Width = Math.Min(gridControl1.Width, max); 
			SetGraphSizeText(max);
		}

		private void bxChartControl1_Resize(object sender, System.EventArgs e)
		{
			// The size button is kept at the bottom of the splitter's height whenever the chart
			// resizes.
			butGraphSize.Top = splitGraph.Height - butGraphSize.Height;
			SetGraphSizeText(GetGridMaxSize());
		}

		/// <summary>
		/// Set the split button's text according to the grid size.
		/// </summary>
		private void SetGraphSizeText(int maxSize)
		{
			// ">" is shown whenever the grid is narrower than the maximum. Only a grid at or
			// beyond the maximum shows "<".
			if (gridControl1.Width < maxSize) butGraphSize.Text = ">";
			else butGraphSize.Text = "<";
		}
		#endregion UpdateGraphSize

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.envData1 = new EnvData(this._handler);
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
			this.repeatBar1.Name = "repeatBar1";
			this.repeatBar1.Size = new System.Drawing.Size(712, 28);
			// 
			// envData1
			// 
			this.envData1.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.envData1.Location = new System.Drawing.Point(0, 308);
			this.envData1.Name = "envData1";
			this.envData1.SelectedUser = null;
			this.envData1.Size = new System.Drawing.Size(712, 92);
			this.envData1.TabIndex = 6;
			this.envData1.UserArray = new ValleRo.RenleRo.User[0];
			// 
			// panResultEntry
			// 
			this.panResultEntry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.panResultEntry.Controls.Add(this.panGraph);
			this.panResultEntry.Controls.Add(this.splitGraph);
			this.panResultEntry.Controls.Add(this.gridControl1);
			this.panResultEntry.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panResultEntry.DockPadding.Left = 8;
			this.panResultEntry.DockPadding.Right = 8;
			this.panResultEntry.Location = new System.Drawing.Point(0, 28);
			this.panResultEntry.Name = "panResultEntry";
			this.panResultEntry.Size = new System.Drawing.Size(712, 280);
			this.panResultEntry.TabIndex = 12;
			// 
			// panGraph
			// 
			this.panGraph.Controls.Add(this.butGraphSize);
			this.panGraph.Controls.Add(this.bxChartControl1);
			this.panGraph.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panGraph.Location = new System.Drawing.Point(496, 0);
			this.panGraph.Name = "panGraph";
			this.panGraph.Size = new System.Drawing.Size(206, 278);
			this.panGraph.TabIndex = 13;
			// 
			// butGraphSize
			// 
			this.butGraphSize.BackColor = System.Drawing.SystemColors.Window;
			this.butGraphSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.butGraphSize.Location = new System.Drawing.Point(0, 256);
			this.butGraphSize.Name = "butGraphSize";
			this.butGraphSize.Size = new System.Drawing.Size(14, 18);
			this.butGraphSize.TabIndex = 6;
			this.butGraphSize.Text = ">";
			this.butGraphSize.Click += new System.EventHandler(this.butGraphSize_Click);
			// 
			// bxChartControl1
			// 
			this.bxChartControl1.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right;
			this.bxChartControl1.BackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.BottomAutomaticMinMax = false;
			this.bxChartControl1.BottomAxisLabel = "Axis label";
			this.bxChartControl1.BottomAxisLabelRotation = 0;
			this.bxChartControl1.BottomAxisVisible = false;
			this.bxChartControl1.BottomBackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.BottomFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.bxChartControl1.BottomForeColor = System.Drawing.SystemColors.ControlText;
			this.bxChartControl1.BottomFormatString = "f";
			this.bxChartControl1.BottomGridCount = 4;
			this.bxChartControl1.BottomGridLinesVisible = false;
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
			this.bxChartControl1.LeftFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.bxChartControl1.LeftForeColor = System.Drawing.SystemColors.ControlText;
			this.bxChartControl1.LeftFormatString = "f";
			this.bxChartControl1.LeftGridCount = 4;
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
			this.bxChartControl1.LegendFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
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
			this.bxChartControl1.RightFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.bxChartControl1.RightForeColor = System.Drawing.SystemColors.ControlText;
			this.bxChartControl1.RightFormatString = "f";
			this.bxChartControl1.RightGridCount = 3;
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
			this.bxChartControl1.Size = new System.Drawing.Size(206, 254);
			this.bxChartControl1.TabIndex = 1;
			this.bxChartControl1.TopAutomaticMinMax = true;
			this.bxChartControl1.TopAxisLabel = "Axis label";
			this.bxChartControl1.TopAxisLabelRotation = 0;
			this.bxChartControl1.TopAxisVisible = false;
			this.bxChartControl1.TopBackColor = System.Drawing.SystemColors.Window;
			this.bxChartControl1.TopFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.bxChartControl1.TopForeColor = System.Drawing.SystemColors.ControlText;
			this.bxChartControl1.TopFormatString = "f";
			this.bxChartControl1.TopGridCount = 4;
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
			this.splitGraph.Location = new System.Drawing.Point(492, 0);
			this.splitGraph.Name = "splitGraph";
			this.splitGraph.Size = new System.Drawing.Size(4, 278);
			this.splitGraph.TabIndex = 12;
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
			this.gridControl1.Location = new System.Drawing.Point(8, 0);
			this.gridControl1.Name = "gridControl1";
			this.gridControl1.Size = new System.Drawing.Size(484, 278);
			this.gridControl1.TabIndex = 10;
			this.gridControl1.WorkSpaceColor = System.Drawing.Color.WhiteSmoke;
			this.gridControl1.AfterAddNewRowEvent += new NorroRio.AfterAddNewRowEventDelegate(this.gridControl1_AfterAddNewRowEvent);
			this.gridControl1.SelectionListDropDownEvent += new NorroRio.SelectionListDropDownEventDelegate(this.gridControl1_SelectionListDropDownEvent);
			this.gridControl1.BeforeChangeRowEvent += new NorroRio.ChangeRowEventDelegate(this.gridControl1_BeforeChangeRowEvent);
			this.gridControl1.SelectionListSelectEvent += new NorroRio.SelectionListSelectEventDelegate(this.gridControl1_SelectionListSelectEvent);
			this.gridControl1.BeforeAddNewRowEvent += new NorroRio.BeforeAddNewRowEventDelegate(this.gridControl1_BeforeAddNewRowEvent);
			this.gridControl1.ValidateEditEvent += new NorroRio.ValidateEditEventDelegate(this.gridControl1_ValidateEditEvent);
			this.gridControl1.SelectionListUpEvent += new NorroRio.SelectionListUpEventDelegate(this.gridControl1_SelectionListUpEvent);
			// 
			// ResultEntryViewSwitch
			// 
			this.Controls.Add(this.panResultEntry);
			this.Controls.Add(this.envData1);
			this.Name = "ResultEntryViewSwitch";
			this.Size = new System.Drawing.Size(712, 400);
			this.Resize += new System.EventHandler(this.SwitchResult_Resize);
			this.Controls.SetChildIndex(this.envData1, 0);
			this.Controls.SetChildIndex(this.repeatBar1, 0);
			this.Controls.SetChildIndex(this.panResultEntry, 0);
			this.panResultEntry.ResumeLayout(false);
			this.panGraph.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion
	}
}
