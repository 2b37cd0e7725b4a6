/*
 * Shows one calibration repeat result, or an average of several repeats, as a read-only grid with
 * a heading line, a date and technician line, and a pass or fail label. SetData chooses one of
 * three layouts from the instrument function (switch, scale, or the regular input/output layout
 * for everything else) and first stores the unit and error-caption strings that the grid builders
 * read. Each Fill method then writes the labels and calls its Create method to rebuild the columns
 * into the Col fields. It sizes the rows with ClearData, writes one row per result point in list
 * order, and finally resizes the control from the row count. The SetShow flags are only read while
 * columns are built and rows are filled, so they must be set before SetData to have any effect.
 */
namespace SytaFen
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Windows.Forms;

	using ValtaRa;
	using Constants = ValtaRa.Constants;
	using AlmeTor;
	using ValleRo;
	using RenmeNia;
	using TalbedexLang;
	using NorroRio;

	/// <summary>
	/// The designer places the heading label lblAsf at the top left, lblCalDate just after it,
	/// lblPassed at the top right, the grid below them, and picEccentricity to the right of the
	/// grid, which is used only for scale eccentricity results. Each fill recomputes the control's
	/// Height and may change the grid's Width, so the size read after SetData belongs to the last
	/// result shown.
	/// </summary>
	public class ResultRegularGridUI : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// These are the columns for all three layouts. Each Create method assigns new instances to
		/// the columns its layout uses and adds a subset of them to gridControl1, so a field can
		/// still hold a column from an earlier layout that is no longer in the grid. The Fill loops
		/// write only to columns that their own Create method has just built.
		/// </summary>
		private NorroRio.Column ColSetPoint;
		private NorroRio.Column ColResetPoint;
		private NorroRio.Column ColSPDev;
		private NorroRio.Column ColRPDev;
		private NorroRio.Column ColSPUncert;
		private NorroRio.Column ColRPUncert;
		private NorroRio.Column ColSetCal;
		private NorroRio.Column ColSetMod;
		private NorroRio.Column ColResetCal;
		private NorroRio.Column ColResetMod;
		private NorroRio.Column ColSPStdDeviation;
		private NorroRio.Column ColRPStdDeviation;
		private NorroRio.Column ColAvgDeadband;
		private NorroRio.Column ColDeadbandStdDeviation;
		private NorroRio.Column ColSetExpandedUncertainty;
		private NorroRio.Column ColResetExpandedUncertainty;
		private NorroRio.Column ColInput;
		private NorroRio.Column ColOutput;
		private NorroRio.Column ColOutputError;
		private NorroRio.Column ColInputUncert;
		private NorroRio.Column ColOutputUncert;
		private NorroRio.Column ColExpandedUncert;
		private NorroRio.Column ColRejectIfError;
		private NorroRio.Column ColErrorSignificance;
		private NorroRio.Column ColInputCal;
		private NorroRio.Column ColInputMod;
		private NorroRio.Column ColOutputCal;
		private NorroRio.Column ColOutputMod;
		private NorroRio.Column ColNote;
		private NorroRio.Column ColStdDeviation;
		private NorroRio.Column ColTareWeight;
		private NorroRio.Column ColSubstitutionLoad;
		private NorroRio.Column ColAdditionalWeight;
		private NorroRio.Column ColPointNr;

		/// <summary>
		/// SetData sets these unit symbols and the error caption, and the Create methods read them
		/// when they build column captions. The switch path sets only _sInputUnit and _sErrorUnit
		/// and leaves the others as they were, which does not matter because CreateSwitchGrid reads
		/// only those two. _sScaleErrorUnit is set and read only on the scale path.
		/// </summary>
		protected string _sInputUnit;
		protected string _sOutputUnit;
		protected string _sErrorUnit;
		protected string _sScaleErrorUnit;
		/// <summary>
		/// This is the first caption line of the error column. It is empty when the reference side
		/// is none of OUTPUT, INPUT or PROJECTEDINPUT, and that caption then shows only the
		/// bracketed unit line.
		/// </summary>
		protected string _sErrorText;

		/// <summary>
		/// These display flags are written only by the SetShow methods. _showUncertainty starts as
		/// true and the other two start as false. Changing one after SetData alters nothing on
		/// screen until the next SetData rebuilds the columns.
		/// </summary>
		private bool _showExpandedUncertainty;
		private bool _showUncertainty = true;
		private bool _showUtcOffset;
		/// <summary>
		/// Heading labels: lblAsf holds the phase and repeat text, lblCalDate holds the date and
		/// technicians, and lblPassed holds the verdict. Their text, colour and left position are
		/// rewritten on every fill.
		/// </summary>
		protected AlmeTor.Label lblCalDate;
		protected AlmeTor.Label lblAsf;
		/// <summary>
		/// The grid has EditingEnabled set to false, and every column is also made read-only after
		/// each rebuild.
		/// </summary>
		private NorroRio.GridControl gridControl1;
		protected AlmeTor.Label lblPassed;
		internal System.Windows.Forms.PictureBox picEccentricity;
		/// <summary>
		/// Holds the eccentricity pattern images, loaded from the resource stream in
		/// InitializeComponent. SetEccPicture addresses them by index 0 to 4.
		/// </summary>
		private System.Windows.Forms.ImageList ImageList1;
		/// <summary>
		/// Public copies of the average flag from the last SetData call and of whether its result
		/// was in the As Found phase. This control writes them but never reads them.
		/// </summary>
		public bool IsAverage;
		public bool IsAsFound;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Builds only the designer layout. The grid has no columns until SetData runs one of the
		/// Create methods.
		/// </summary>
		public ResultRegularGridUI()
		{
			//
			// Required for Windows.Forms Class Composition Designer support
			//
			InitializeComponent();
		}


		#region public
		/// <summary>
		/// Set the result object to be displayed. Additionally the CalnProcedure is needed to show the max. deviation value in colour
		/// </summary>
		public void SetData(CalnRepeatResult result, CalnProcedure calnProc, bool average)
		{
			// calnProc must match the function type. The scale path casts it to CalnProcedureScale
			// unconditionally, and the regular fill casts it to CalnProcedureXmtr when it checks
			// max deviations, so a mismatched procedure throws InvalidCastException.
			InstrumentFunction instrFunction = calnProc.InstruFunction;
			this.IsAverage = average;
			// Only the As Found phase sets this flag. Every other phase counts as not As Found,
			// and the Fill methods label those results As Left.
			this.IsAsFound = result.CalnPhase == Constants.CalnPhases.AsFound;

			Helpers helper = new Helpers();

			// The branch order matters: IsSwitch is tested before IsScale, and any function that
			// is neither falls through to the regular grid.
			if (instrFunction.IsSwitch())
			{
				_sInputUnit  = instrFunction.Input.Unit.Symbol;
				// The switch grid needs no output unit or error caption. Set and reset points are
				// shown in the input unit, and their errors in _sErrorUnit.
				_sErrorUnit  = helper.GetErrTypeUnit(instrFunction);
				FillSwitchGrid(result, average);
			}
			else if (instrFunction.IsScale())
			{
				_sInputUnit  = instrFunction.Input.Unit.Symbol;
				_sOutputUnit = instrFunction.Output.Unit.Symbol;
				_sErrorUnit  = helper.GetErrTypeUnit(instrFunction);
				// When the procedure's USP41 repeatability option is on, a Repeatability result
				// shows its error in percent of load, while all other scale results keep the
				// error-type unit. Only the error column's caption uses this unit; the expanded
				// uncertainty and standard deviation captions stay in _sErrorUnit.
				if (((CalnProcedureScale) calnProc).USP41RepeatabilityTest && result.RepeatType == Constants.RepeatTypes.Repeatability)
				{
					_sScaleErrorUnit = LangMan.GetuniversalText("percent_of_load", "% of load");
				}
				else
				{
					_sScaleErrorUnit = helper.GetErrTypeUnit(instrFunction);
				}

				// The caption follows the error reference side. On the scale path the USP41 option
				// replaces both the Output Error and Input Error captions with Accuracy for every
				// repeat type, not only for Repeatability. Projected Input Error is never
				// replaced.
				if (instrFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
				{
					String s;
					if (((CalnProcedureScale) calnProc).USP41RepeatabilityTest)
					{
						s = LangMan.GetuniversalText("grid_accuracy_caption", "Accuracy");
					}
					else
					{
						s = LangMan.GetuniversalText("grid_output_err_caption", "Output Error");
					}
					_sErrorText = s;
				}
				else if (instrFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT)
				{
					String s;
					if (((CalnProcedureScale) calnProc).USP41RepeatabilityTest)
					{
						s = LangMan.GetuniversalText("grid_accuracy_caption", "Accuracy");
					}
					else
					{
						s = LangMan.GetuniversalText("grid_input_err_caption", "Input Error");
					}
					_sErrorText = s;
				}
				else if (instrFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
				{
					_sErrorText = LangMan.GetuniversalText("grid_projectedinput_err_caption", "Projected Input Error");
				}
				else
				{
					// An unrecognised reference side gives an empty caption line rather than an
					// exception.
					_sErrorText = "";
				}
				// FillScaleGrid reads the unit and caption fields assigned above, so those
				// assignments must come first.
				FillScaleGrid(result, calnProc, average);
			}
			else
			{
				_sInputUnit  = instrFunction.Input.Unit.Symbol;
				_sOutputUnit = instrFunction.Output.Unit.Symbol;
				_sErrorUnit  = helper.GetErrTypeUnit(instrFunction);
				// This is the same caption choice as on the scale path, without the USP41
				// override.
				if (instrFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
				{
					_sErrorText = LangMan.GetuniversalText("grid_output_err_caption", "Output Error");
				}
				else if (instrFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT)
				{
					_sErrorText = LangMan.GetuniversalText("grid_input_err_caption", "Input Error");
				}
				else if (instrFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
				{
					_sErrorText = LangMan.GetuniversalText("grid_projectedinput_err_caption", "Projected Input Error");
				}
				else
				{
					_sErrorText = "";
				}
				// FillRegularGrid takes the average flag before calnProc, the opposite order to
				// FillScaleGrid.
				FillRegularGrid(result, average, calnProc);
			}
		}
		/// <summary>
		/// Determines if the expanded uncertainty should be shown 
		/// </summary>
		/// <param name="showExpandedUncertainty"></param>
		public void SetShowExpandedUncertainty(bool showExpandedUncertainty)
		{
			// The value is only stored here. When true, every layout adds expanded uncertainty
			// columns, in both the average view and the single-repeat view.
			this._showExpandedUncertainty = showExpandedUncertainty;
		}


		/// <summary>
		/// Determines if the uncertainty should be shown 
		/// </summary>
		/// <param name="showUncertainty"></param>
		public void SetShowUncertainty(bool showUncertainty)
		{
			// The value is only stored here. When false, the single-repeat layouts drop the point
			// uncertainty columns, and the regular and switch layouts widen their calibrator and
			// module columns instead. The average layouts never show point uncertainties.
			this._showUncertainty = showUncertainty;
		}


		/// <summary>
		/// Determines if the UTC offset should be shown
		/// </summary>
		/// <param name="showUtcOffset"></param>
		public void SetShowUtcOffset(bool showUtcOffset)
		{
			// This flag is read only by GetCalDateAndMadeByText, which is not called for averaged
			// results. An averaged view therefore ignores it.
			this._showUtcOffset = showUtcOffset;
		}

		#endregion


		#region protected
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed components are released only on an explicit Dispose. A call with disposing
			// false goes straight to the base class. components owns ImageList1, because that list
			// was created with it as its container.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion


		/// <summary>
		/// Designer-generated layout that assumes the starting size of 512 by 208. The grid is
		/// anchored on all four sides so it stretches with the control, while lblPassed and
		/// picEccentricity stay anchored to the top right. The grid's LongTextDoubleClickedEvent is
		/// wired here to the handler at the end of the class.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ResultRegularGridUI));
            this.lblCalDate = new AlmeTor.Label();
            this.lblAsf = new AlmeTor.Label();
            this.gridControl1 = new NorroRio.GridControl();
            this.lblPassed = new AlmeTor.Label();
            this.picEccentricity = new System.Windows.Forms.PictureBox();
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.picEccentricity)).BeginInit();
            this.SuspendLayout();
            // 
            // lblCalDate
            // 
            this.lblCalDate.AutoSize = true;
            this.lblCalDate.BxParallelParentField = null;
            this.lblCalDate.BxPreviousField = null;
            this.lblCalDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCalDate.Location = new System.Drawing.Point(242, 14);
            this.lblCalDate.Name = "lblCalDate";
            this.lblCalDate.Size = new System.Drawing.Size(75, 13);
            this.lblCalDate.TabIndex = 10;
            this.lblCalDate.Text = "DD.MM.YYYY";
            // 
            // lblAsf
            // 
            this.lblAsf.AutoSize = true;
            this.lblAsf.BxParallelParentField = null;
            this.lblAsf.BxPreviousField = null;
            this.lblAsf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAsf.Location = new System.Drawing.Point(10, 14);
            this.lblAsf.Name = "lblAsf";
            this.lblAsf.Size = new System.Drawing.Size(60, 13);
            this.lblAsf.TabIndex = 9;
            this.lblAsf.Text = "As Found";
            // 
            // gridControl1
            // 
            this.gridControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gridControl1.AutoScroll = true;
            this.gridControl1.BackColor = System.Drawing.SystemColors.Control;
            this.gridControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.gridControl1.CaptionBackColor = System.Drawing.SystemColors.Control;
            this.gridControl1.CaptionHeight = 42;
            this.gridControl1.CurrentRowCount = 0;
            this.gridControl1.EditingEnabled = false;
            this.gridControl1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.gridControl1.Location = new System.Drawing.Point(10, 32);
            this.gridControl1.Name = "gridControl1";
            this.gridControl1.Padding = new System.Windows.Forms.Padding(1);
            this.gridControl1.Size = new System.Drawing.Size(310, 168);
            this.gridControl1.TabIndex = 11;
            this.gridControl1.WorkSpaceColor = System.Drawing.Color.White;
            this.gridControl1.LongTextDoubleClickedEvent += new NorroRio.LongTextDoubleClickedEventDelegate(this.gridControl1_LongTextDoubleClickedEvent);
            // 
            // lblPassed
            // 
            this.lblPassed.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblPassed.AutoSize = true;
            this.lblPassed.BxParallelParentField = null;
            this.lblPassed.BxPreviousField = null;
            this.lblPassed.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblPassed.Location = new System.Drawing.Point(440, 14);
            this.lblPassed.Name = "lblPassed";
            this.lblPassed.Size = new System.Drawing.Size(56, 13);
            this.lblPassed.TabIndex = 12;
            this.lblPassed.Text = "PASSED";
            this.lblPassed.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // picEccentricity
            // 
            this.picEccentricity.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.picEccentricity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.picEccentricity.Location = new System.Drawing.Point(327, 32);
            this.picEccentricity.Name = "picEccentricity";
            this.picEccentricity.Size = new System.Drawing.Size(176, 176);
            this.picEccentricity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.picEccentricity.TabIndex = 13;
            this.picEccentricity.TabStop = false;
            // 
            // ImageList1
            // 
            this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "Triangle_3_CalProc_256.bmp");
            this.ImageList1.Images.SetKeyName(1, "Triangle_4_CalProc_256.bmp");
            this.ImageList1.Images.SetKeyName(2, "Square-Circle_5_CalProc_256.bmp");
            this.ImageList1.Images.SetKeyName(3, "Rectangle_8_CalProc_256.bmp");
            this.ImageList1.Images.SetKeyName(4, "Two_Squares_10_CalProc_256.bmp");
            // 
            // ResultRegularGridUI
            // 
            this.Controls.Add(this.picEccentricity);
            this.Controls.Add(this.lblPassed);
            this.Controls.Add(this.gridControl1);
            this.Controls.Add(this.lblCalDate);
            this.Controls.Add(this.lblAsf);
            this.Name = "ResultRegularGridUI";
            this.Size = new System.Drawing.Size(512, 208);
            ((System.ComponentModel.ISupportInitialize)(this.picEccentricity)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

		}


		/// <summary>
		/// Fills the scale layout in a fixed order: picture, heading, date line, pass label,
		/// columns, rows, then size. The picture is hidden first and shown again only for
		/// eccentricity, so a control reused for another repeat type does not keep an old image
		/// visible.
		/// </summary>
		private void FillScaleGrid(CalnRepeatResult resultData, CalnProcedure calnProc, bool average)
		{
			String s = "";
			this.picEccentricity.Visible = false;

			// s holds the test name for the heading. The default texts begin with a space, and an
			// unknown repeat type leaves s empty, so the heading then starts with a blank followed
			// by the repeat number.
			if (resultData.RepeatType == Constants.RepeatTypes.Eccentricity)
			{
				this.picEccentricity.Visible = true;
				// The pattern image is chosen from the number of eccentricity points the procedure
				// defines, not from how many result points were measured.
				SetEccPicture(((CalnProcedureScale) calnProc).EccentricityCalnPoints.Count);
				s = LangMan.GetuniversalText("RepeatEccentricityTest", " Eccentricity Test");
			}
			else if (resultData.RepeatType == Constants.RepeatTypes.Linearity)
			{
				s = LangMan.GetuniversalText("RepeatWeighingTest", " Weighing Test");
			}
			else if (resultData.RepeatType == Constants.RepeatTypes.Repeatability)
			{
				s = LangMan.GetuniversalText("RepeatRepeatabilityTest", " Repeatability Test");
			}
			else if (resultData.RepeatType == Constants.RepeatTypes.MinimumWeight)
			{
				s = LangMan.GetuniversalText("RepeatMinimumWeightTest", " Minimum Weight Test");
			}

			// Worked example with the default texts: repeat 2 of a Weighing Test in a phase other
			// than As Found reads ' Weighing Test 2 - As Left'. An averaged result drops the test
			// name and number and reads 'Average - As Left'.
			if (resultData.CalnPhase == Constants.CalnPhases.AsFound)
			{
				string asfCaption = LangMan.GetuniversalText("grid_regular_asf_caption", "As Found");
				string averageCaption = LangMan.GetuniversalText("grid_regular_average_caption", "Average");

				if (average)
					this.lblAsf.Text = averageCaption + " - " + asfCaption;
				else
					this.lblAsf.Text = s + " " + resultData.RepeatNr +" - " + asfCaption;
			}
			else
			{
				string aslCaption = LangMan.GetuniversalText("grid_regular_asl_caption", "As Left");
				string averageCaption = LangMan.GetuniversalText("grid_regular_average_caption", "Average");
				if (average)
					this.lblAsf.Text = averageCaption + " - " + aslCaption;
				else
					this.lblAsf.Text = s + " " + resultData.RepeatNr + " - " + aslCaption;
			}

			// Incomplete is appended only when its localised text is non-empty, so an empty
			// translation suppresses the suffix. The localised text is looked up twice, once for
			// the check and once for the append.
			if ((resultData.ResultPoints.IncompleteCalibration(false, resultData.RepeatType)) && (LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0))
				this.lblAsf.Text += ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");

			// Calibration Date left border
			this.lblCalDate.Left = (this.lblAsf.Left + this.lblAsf.Width) + 8;

			// Calibration Date and Made By
			if (! average)
				this.lblCalDate.Text = GetCalDateAndMadeByText(resultData);
			else
				this.lblCalDate.Text = "";

			// A null PassedDatabase shows FAILED in red, the same as false. On a pass, the adjust
			// suffix takes precedence over do-not-adjust when both apply. Each suffix is skipped
			// when its text is empty, and a failed result never gets one.
			if (resultData.PassedDatabase.HasValue)
			{
				if (resultData.PassedDatabase.Value)
				{
					this.lblPassed.Text = LangMan.GetuniversalText("grid_passed_text", "PASSED");
					lblPassed.ForeColor = System.Drawing.Color.Green;
					if (resultData.ResultPoints.AdditionalErrorStatus(Constants.AdditionalErrorStatuses.PassedAdjust) == Constants.AdditionalErrorStatuses.PassedAdjust && LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0)
						this.lblPassed.Text += ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
					else if (resultData.ResultPoints.AdditionalErrorStatus(Constants.AdditionalErrorStatuses.PassedDoNotAdjust) == Constants.AdditionalErrorStatuses.PassedDoNotAdjust && LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0)
						this.lblPassed.Text += ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
				}
				else
				{
					this.lblPassed.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED");
					lblPassed.ForeColor = System.Drawing.Color.Red;
				}
			}
			else
			{
				this.lblPassed.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED");
				lblPassed.ForeColor = System.Drawing.Color.Red;
			}

			// The columns must be rebuilt before the loop, because the loop writes through the Col
			// fields that CreateScaleGrid has just reassigned. ClearData then sizes the grid to
			// one row per result point.
			CreateScaleGrid(average, resultData);

			int i = 0;
			gridControl1.ClearData(resultData.ResultPoints.Count);
			// Row i is the i-th result point, and that same i is used to index the procedure's
			// point lists below. Each point is cast to ResultPointScale, so a list holding any
			// other point type throws InvalidCastException here.
			foreach (ResultPointScale point in resultData.ResultPoints)
			{
				string s1 = "";
				// s1 marks an unstable weighing. When the output's stability is neither green nor
				// blue, '~' is appended to both the output value and the error value. Input
				// stability is not checked on this path.
				if (point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue )
					s1 = "~";

				if (resultData.RepeatType == Constants.RepeatTypes.Eccentricity)
				{
					// Point numbers are written only for eccentricity results, and the centric
					// point gets a trailing '*'. For example, a centric point numbered 5 shows
					// '5*', while an off-centre point 3 shows just 3.
					if (point.IsCentricPoint)
						ColPointNr.Rows[i].Value = point.PointNumber.ToString() + "*";
					else
						ColPointNr.Rows[i].Value = point.PointNumber;
				}

				// Substitution load, tare weight and additional weight are per-repeat readings, so
				// their columns exist only in the single-repeat view.
				if (!average)
				{
					ColSubstitutionLoad.Rows[i].Value = point.SubstitutionLoad.ToString();
					ColTareWeight.Rows[i].Value = point.TareWeight.ToString();
					ColAdditionalWeight.Rows[i].Value = point.AdditionalWeight.ToString();
				}
				// A reading with an error status shows the status text instead of a number.
				// ValueNotAvailable stays black and every other status turns red. For a good
				// reading, the input cell turns red when the output variable reports an abnormal
				// status, and the output cell below does the same with the input variable.
				if (point.InputVar.ReadingStatus == Constants.ReadingStatuses.NoError)
				{
					ColInput.Rows[i].Value = point.InputVar.Value.ToString();
					if (point.OutputVar.AbnormalStatus)
						ColInput.Rows[i].Color = System.Drawing.Color.Red;
					else
						ColInput.Rows[i].Color = System.Drawing.Color.Black;
				}
				else
				{
					ColInput.Rows[i].Value = GetReadingStatusText(point.InputVar.ReadingStatus);
					if (point.InputVar.ReadingStatus == Constants.ReadingStatuses.ValueNotAvailable)
						ColInput.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColInput.Rows[i].Color = System.Drawing.Color.Red;
				}
				if (point.OutputVar.ReadingStatus == Constants.ReadingStatuses.NoError)
				{
					ColOutput.Rows[i].Value = point.OutputVar.Value.ToString() + s1;
					if (point.InputVar.AbnormalStatus)
						ColOutput.Rows[i].Color = System.Drawing.Color.Red;
					else
						ColOutput.Rows[i].Color = System.Drawing.Color.Black;
				}
				else
				{
					ColOutput.Rows[i].Value = GetReadingStatusText(point.OutputVar.ReadingStatus);
					if (point.OutputVar.ReadingStatus == Constants.ReadingStatuses.ValueNotAvailable)
						ColOutput.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColOutput.Rows[i].Color = System.Drawing.Color.Red;
				}

				// An invalid point shows the INVALID status text in place of the error. Its colour
				// still comes from the pass flags checked next.
				if (point.IsValid)
					ColOutputError.Rows[i].Value = point.DispError.ToString() + s1;
				else
					ColOutputError.Rows[i].Value = GetReadingStatusText(Constants.ReadingStatuses.INVALID);

				// Under USP41 repeatability the error colour follows USP41PassedAccuracy, and in
				// every other case it follows Passed.
				if (((CalnProcedureScale) calnProc).USP41RepeatabilityTest && resultData.RepeatType == Constants.RepeatTypes.Repeatability)
				{
					if (point.USP41PassedAccuracy)
						ColOutputError.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColOutputError.Rows[i].Color = System.Drawing.Color.Red;
				}
				else
				{
					if (point.Passed)
						ColOutputError.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColOutputError.Rows[i].Color = System.Drawing.Color.Red;
				}

				// Max-deviation checks run only when the procedure's calibration points are
				// referenced on the input side and the point has an input. Row i is matched to
				// entry i of the procedure list that belongs to the current repeat type.
				if (point.InputVar.Exists && calnProc.CalnPointsRef == Constants.EntityRoles.Input)
				{
					// If the matching entry exists and has a positive MaxDeviation, that value is
					// copied onto the result point, so this display code changes the point itself.
					// The input cell then turns red when OutsideMaxDeviation reports the reading
					// outside the limit. A MaxDeviation of zero or less skips the check and leaves
					// the earlier colour.
					if (((resultData.RepeatType == Constants.RepeatTypes.Linearity) && ((i < ((CalnProcedureScale) calnProc).LinearityCalnPoints.Count) && (((CalnProcedureScale) calnProc).LinearityCalnPoints[i].MaxDeviation > 0))) ||
						((resultData.RepeatType == Constants.RepeatTypes.Eccentricity) && ((i < ((CalnProcedureScale) calnProc).EccentricityCalnPoints.Count) && (((CalnProcedureScale) calnProc).EccentricityCalnPoints[i].MaxDeviation > 0))) ||
						((resultData.RepeatType == Constants.RepeatTypes.Repeatability) && ((i < ((CalnProcedureScale) calnProc).RepeatabilityCalnPoints.Count) && (((CalnProcedureScale) calnProc).RepeatabilityCalnPoints[i].MaxDeviation > 0))) ||
						((resultData.RepeatType == Constants.RepeatTypes.MinimumWeight) && ((i < ((CalnProcedureScale) calnProc).MinimumWeightCalnPoints.Count) && (((CalnProcedureScale) calnProc).MinimumWeightCalnPoints[i].MaxDeviation > 0))))
					{
						if (resultData.RepeatType == Constants.RepeatTypes.Linearity)
							point.MaxDeviation = ((CalnProcedureScale) calnProc).LinearityCalnPoints[i].MaxDeviation;
						else if (resultData.RepeatType == Constants.RepeatTypes.Eccentricity)
							point.MaxDeviation = ((CalnProcedureScale) calnProc).EccentricityCalnPoints[i].MaxDeviation;
						else if (resultData.RepeatType == Constants.RepeatTypes.Repeatability)
							point.MaxDeviation = ((CalnProcedureScale) calnProc).RepeatabilityCalnPoints[i].MaxDeviation;
						else if (resultData.RepeatType == Constants.RepeatTypes.MinimumWeight)
							point.MaxDeviation = ((CalnProcedureScale) calnProc).MinimumWeightCalnPoints[i].MaxDeviation;

						if (((resultData.RepeatType == Constants.RepeatTypes.Linearity) && (point.OutsideMaxDeviation((Value)((CalnProcedureScale) calnProc).LinearityCalnPoints[i]))) ||
							((resultData.RepeatType == Constants.RepeatTypes.Eccentricity) && (point.OutsideMaxDeviation((Value)((CalnProcedureScale) calnProc).EccentricityCalnPoints[i]))) ||
							((resultData.RepeatType == Constants.RepeatTypes.Repeatability) && (point.OutsideMaxDeviation((Value)((CalnProcedureScale) calnProc).RepeatabilityCalnPoints[i]))) ||
							((resultData.RepeatType == Constants.RepeatTypes.MinimumWeight) && (point.OutsideMaxDeviation((Value)((CalnProcedureScale) calnProc).MinimumWeightCalnPoints[i]))))
						{
							this.ColInput.Rows[i].Color = System.Drawing.Color.Red;
						}
					}
					else
					{
						// A result row past the end of the procedure's list is flagged red. For
						// example, with 5 linearity points defined, rows 0 to 4 are checked
						// against their limits and every row from 5 onward turns red.
						if (((resultData.RepeatType == Constants.RepeatTypes.Linearity) && (i >= ((CalnProcedureScale) calnProc).LinearityCalnPoints.Count)) ||
							((resultData.RepeatType == Constants.RepeatTypes.Eccentricity) && (i >= ((CalnProcedureScale) calnProc).EccentricityCalnPoints.Count)) ||
							((resultData.RepeatType == Constants.RepeatTypes.Repeatability) && (i >= ((CalnProcedureScale) calnProc).RepeatabilityCalnPoints.Count)) ||
							((resultData.RepeatType == Constants.RepeatTypes.MinimumWeight) && (i >= ((CalnProcedureScale) calnProc).MinimumWeightCalnPoints.Count)))
						{
							this.ColInput.Rows[i].Color = System.Drawing.Color.Red;
						}
					}
				}

				#region average || !average
				// Averaged results show expanded uncertainty and standard deviation. Single
				// repeats show the uncertainties, weight set, weights and note. ColStdDeviation
				// exists only when CreateScaleGrid ran with average set, and the same flag chooses
				// this branch.
				if (average)
				{
					if (this._showExpandedUncertainty)
						ColExpandedUncert.Rows[i].Value = point.ExpandedUncertainty.ToString();

					ColStdDeviation.Rows[i].Value = point.StandardDeviation.ToString();
				}
				else
				{
					if (this._showExpandedUncertainty)
						ColExpandedUncert.Rows[i].Value = point.ExpandedUncertainty.ToString();

					if (this._showUncertainty)
						ColInputUncert.Rows[i].Value = point.InputVar.Uncertainty.ToString();

					if (this._showUncertainty)
						ColOutputUncert.Rows[i].Value = point.OutputVar.Uncertainty.ToString();

					// Calibrator IDs are joined with '; ', so two IDs A and B give 'A; B', and an
					// empty list leaves an empty cell. On this path the Weight Set and Weights
					// columns show the input side's calibrator and module IDs.
					string cals = "";
					foreach (CalibratorID calID in point.InputVar.CalibratorID)
					{
						if (cals != "")
							cals += "; ";
						cals += calID.ToString();
					}
					ColInputCal.Rows[i].Value = cals;

					string mods = "";
					foreach (ModuleID modID in point.InputVar.ModuleID)
					{
						if (mods != "")
							mods += "; ";
						mods += modID.ToString();
					}
					ColInputMod.Rows[i].Value = mods;

					ColNote.Rows[i].Value = point.Remark;
				}
				#endregion
				i++;
			}
			// Height follows the row count. A single repeat uses CaptionHeight + i·RowHeight + 60,
			// and an average uses one row fewer plus 58. With the designer CaptionHeight of 42, a
			// RowHeight of 20 and 5 points, the average view is 42 + 80 + 58 = 180 and a single
			// repeat is 42 + 100 + 60 = 202.
			if (average)
				this.Height = gridControl1.CaptionHeight + ((i - 1) * gridControl1.RowHeight) + 58;
			else
				if (this.picEccentricity.Visible)
			{
				// This block is reached only for single repeats. With the picture shown, the
				// control is at least the picture height plus 50, which is 176 + 50 = 226 at the
				// designer size. The grid is narrowed by the picture width plus 10, which is 186
				// pixels, when grid and picture together exceed the control's width. An averaged
				// eccentricity result keeps the grid width it already had.
				if (this.picEccentricity.Height + 50 > (gridControl1.CaptionHeight + (i * gridControl1.RowHeight) + 60))
					this.Height = this.picEccentricity.Height + 50;
				else
					this.Height = gridControl1.CaptionHeight + (i * gridControl1.RowHeight) + 60;

				if (this.gridControl1.Width + this.picEccentricity.Width + 10 > this.Size.Width)
					this.gridControl1.Width = this.gridControl1.Width - (this.picEccentricity.Width + 10);
			}
			else
			{
				// Without the picture, the grid is widened by the same 186 pixels when there is
				// room, which reclaims the space taken by an earlier eccentricity display.
				if (this.gridControl1.Width + this.picEccentricity.Width + 10 < this.Size.Width)
					this.gridControl1.Width = this.gridControl1.Width + this.picEccentricity.Width + 10;
				this.Height = gridControl1.CaptionHeight + (i * gridControl1.RowHeight) + 60;		
			}

			// lblPassed is aligned to the grid's right edge after any width change, ending 12
			// pixels inside it.
			this.lblPassed.Left = this.gridControl1.Right - this.lblPassed.Width - 12;
		}


		#region Create Grid Functions
		/// <summary>
		/// Rebuilds all scale columns from scratch on each call. Captions put the unit on a second
		/// line through '\r\n', so an input unit of g gives 'Input' over '[g]'.
		/// </summary>
		private void CreateScaleGrid(bool average, CalnRepeatResult resultData)
		{
			this.gridControl1.Columns.Clear();
			string inputCaption = LangMan.GetuniversalText("grid_input_caption", "Input");
			string outputCaption = LangMan.GetuniversalText("grid_output_caption", "Output");
			string inputUncertCaption = LangMan.GetuniversalText("grid_input_uncert_caption", "Input Uncertainty");
			string outputUncertCaption = LangMan.GetuniversalText("grid_output_uncert_caption", "Output Uncertainty");
			string expandedUncertCaption = LangMan.GetuniversalText("grid_expanded_uncert_caption", "Expanded Uncertainty");
			string weightSetCaption = LangMan.GetuniversalText("grid_weightset_caption", "Weight Set");
			string weightsCaption = LangMan.GetuniversalText("grid_weights_caption", "Weights");
			string noteCaption = LangMan.GetuniversalText("grid_note", "Note");
			string stdDeviationCaption = LangMan.GetuniversalText("grid_std_deviation", "Standard Deviation");
			string tareWeightCaption = LangMan.GetuniversalText("grid_tareweight", "Tare Weight");
			string substitutionLoadCaption = LangMan.GetuniversalText("grid_substitutionload", "Substitution Load");
			string additionalWeightCaption = LangMan.GetuniversalText("grid_additionalweight", "Additional Weight");
			string pointCaption = LangMan.GetuniversalText("grid_point", "Point");

			ColPointNr = new NorroRio.Column(pointCaption, 30);
			ColInput = new NorroRio.Column(inputCaption + "\r\n[" + this._sInputUnit + "]", 60);
			ColOutput = new NorroRio.Column(outputCaption + "\r\n[" + this._sOutputUnit + "]", 60);
			// Only the error column uses _sScaleErrorUnit, so under USP41 repeatability it reads
			// '% of load' while expanded uncertainty and standard deviation keep the error-type
			// unit.
			ColOutputError = new NorroRio.Column(this._sErrorText + "\r\n[" + this._sScaleErrorUnit + "]", 100);
			ColExpandedUncert = new NorroRio.Column(expandedUncertCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			// Columns used only by averages or only by single repeats are created only in their
			// own mode. The Fill loop writes to exactly the same subset.
			if (average)
				ColStdDeviation = new NorroRio.Column(stdDeviationCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			else
			{
				ColSubstitutionLoad = new NorroRio.Column(substitutionLoadCaption + "\r\n[" + this._sInputUnit + "]", 100);
				ColAdditionalWeight = new NorroRio.Column(additionalWeightCaption + "\r\n[" + this._sInputUnit + "]", 100);
				ColTareWeight = new NorroRio.Column(tareWeightCaption + "\r\n[" + this._sInputUnit + "]", 100);
				ColInputUncert = new NorroRio.Column(inputUncertCaption + "\r\n[" + this._sInputUnit + "]", 100);
				ColOutputUncert = new NorroRio.Column(outputUncertCaption + "\r\n[" + this._sOutputUnit + "]", 100);
				ColInputCal = new NorroRio.Column(weightSetCaption, 100);
				ColInputMod = new NorroRio.Column(weightsCaption, 100);
				ColNote = new NorroRio.Column(noteCaption, 128);
				ColNote.IndicateTruncatedContent = true;
			}

			// Averages show input, output, error, the optional expanded uncertainty and standard
			// deviation. Single repeats put the point number first for eccentricity, then input,
			// output, error, the optional uncertainties, weight set, weights, substitution load,
			// tare, additional weight and note.
			if (average)
			{
				this.gridControl1.Columns.Add(ColInput);
				this.gridControl1.Columns.Add(ColOutput);
				this.gridControl1.Columns.Add(ColOutputError);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColExpandedUncert);
				this.gridControl1.Columns.Add(ColStdDeviation);
			}
			else
			{
                if (resultData.RepeatType == Constants.RepeatTypes.Eccentricity)
                    this.gridControl1.Columns.Add(ColPointNr);
				
				this.gridControl1.Columns.Add(ColInput);
				this.gridControl1.Columns.Add(ColOutput);
				this.gridControl1.Columns.Add(ColOutputError);
				if (this._showUncertainty)
					this.gridControl1.Columns.Add(ColInputUncert);
				if (this._showUncertainty)
					this.gridControl1.Columns.Add(ColOutputUncert);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColExpandedUncert);

				this.gridControl1.Columns.Add(ColInputCal);
				this.gridControl1.Columns.Add(ColInputMod);
				this.gridControl1.Columns.Add(ColSubstitutionLoad);
				this.gridControl1.Columns.Add(ColTareWeight);
				this.gridControl1.Columns.Add(ColAdditionalWeight);
				this.gridControl1.Columns.Add(ColNote);
			}
			// Every column is made read-only with a white background, in line with the grid's
			// disabled editing.
			foreach (Column col in this.gridControl1.Columns)
			{
				col.ReadOnly = true;
				col.BackColor = System.Drawing.Color.White;
			}
		}
		/// <summary>
		/// Fills the regular input/output layout in the same order as FillScaleGrid. It always
		/// hides the picture, starts the heading with 'Repeat', and can check max deviations on
		/// either the input or the output side.
		/// </summary>
		private void FillRegularGrid(CalnRepeatResult resultData, bool average, CalnProcedure calnProc)
		{
			this.picEccentricity.Visible = false;

			// Widens the grid by the picture width plus 10 when there is room, reclaiming space an
			// earlier eccentricity display may have taken.
			if (this.gridControl1.Width + this.picEccentricity.Width + 10 < this.Size.Width)
				this.gridControl1.Width = this.gridControl1.Width + this.picEccentricity.Width + 10;

			if (resultData.CalnPhase == Constants.CalnPhases.AsFound)
			{
				string asfCaption = LangMan.GetuniversalText("grid_regular_asf_caption", "As Found");
				string repeatCaption = LangMan.GetuniversalText("grid_regular_repeat_caption", "Repeat");
				string averageCaption = LangMan.GetuniversalText("grid_regular_average_caption", "Average");

				// With the default texts, repeat 3 in the As Found phase reads 'Repeat 3 - As
				// Found'.
				if (average)
					this.lblAsf.Text = averageCaption + " - " + asfCaption;
				else
					this.lblAsf.Text = repeatCaption + " " + resultData.RepeatNr +" - " + asfCaption;
			}
			else
			{
				string aslCaption = LangMan.GetuniversalText("grid_regular_asl_caption", "As Left");
				string repeatCaption = LangMan.GetuniversalText("grid_regular_repeat_caption", "Repeat");
				string averageCaption = LangMan.GetuniversalText("grid_regular_average_caption", "Average");
				if (average)
					this.lblAsf.Text = averageCaption + " - " + aslCaption;
				else
					this.lblAsf.Text = repeatCaption + " " + resultData.RepeatNr + " - " + aslCaption;
			}

			if ((resultData.ResultPoints.IncompleteCalibration(false, resultData.RepeatType)) && (LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0))
				this.lblAsf.Text += ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");

			// Calibration Date left border
			this.lblCalDate.Left = (this.lblAsf.Left + this.lblAsf.Width) + 8;

			// Calibration Date and Made By
			if (! average)
				this.lblCalDate.Text = GetCalDateAndMadeByText(resultData);
			else
				this.lblCalDate.Text = "";

			// The pass label follows the same logic as the scale path, with a null result shown as
			// FAILED in red.
			if (resultData.PassedDatabase.HasValue)
			{
				if (resultData.PassedDatabase.Value)
				{
					this.lblPassed.Text = LangMan.GetuniversalText("grid_passed_text", "PASSED");
					lblPassed.ForeColor = System.Drawing.Color.Green;
					if (resultData.ResultPoints.AdditionalErrorStatus(Constants.AdditionalErrorStatuses.PassedAdjust) == Constants.AdditionalErrorStatuses.PassedAdjust && LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0)
						this.lblPassed.Text += ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
					else if (resultData.ResultPoints.AdditionalErrorStatus(Constants.AdditionalErrorStatuses.PassedDoNotAdjust) == Constants.AdditionalErrorStatuses.PassedDoNotAdjust && LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0)
						this.lblPassed.Text += ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
				}
				else
				{
					this.lblPassed.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED");
					lblPassed.ForeColor = System.Drawing.Color.Red;
				}
			}
			else
			{
				this.lblPassed.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED");
				lblPassed.ForeColor = System.Drawing.Color.Red;
			}

			// CreateGrid must run before ClearData and the loop, because both work on the columns
			// it creates.
			this.CreateGrid(average);

			int i = 0;
			gridControl1.ClearData(resultData.ResultPoints.Count);
			// Each point is cast to ResultPointXmtr, and row i is paired with procedure
			// calibration point i.
			foreach (ResultPointXmtr point in resultData.ResultPoints)
			{
				// Stability marks: s1 belongs to the input, s2 to the output, and s3 to the error
				// whenever either side is unstable. For example, a stable input with an unstable
				// output puts '~' on the output and the error but not on the input.
				string s1 = "";
				if (point.InputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.InputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue )
					s1 = "~";

				string s2 = "";
				if (point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.OutputVar.Stability != (int)ValleRo.Helpers.StabilityColors.Blue )
					s2 = "~";

				string s3 = "";
				if (s1.Length > 0 || s2.Length > 0 )
					s3 = "~";

				if (point.InputVar.ReadingStatus == Constants.ReadingStatuses.NoError)
				{
					ColInput.Rows[i].Value = point.InputVar.Value.ToString() + s1;
					if (point.OutputVar.AbnormalStatus)
						ColInput.Rows[i].Color = System.Drawing.Color.Red;
					else
						ColInput.Rows[i].Color = System.Drawing.Color.Black;
				}
				else
				{
					ColInput.Rows[i].Value = GetReadingStatusText(point.InputVar.ReadingStatus);
					if (point.InputVar.ReadingStatus == Constants.ReadingStatuses.ValueNotAvailable)
						ColInput.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColInput.Rows[i].Color = System.Drawing.Color.Red;
				}
				if (point.OutputVar.ReadingStatus == Constants.ReadingStatuses.NoError)
				{
					ColOutput.Rows[i].Value = point.OutputVar.Value.ToString() + s2;
					if (point.InputVar.AbnormalStatus)
						ColOutput.Rows[i].Color = System.Drawing.Color.Red;
					else
						ColOutput.Rows[i].Color = System.Drawing.Color.Black;
				}
				else
				{
					ColOutput.Rows[i].Value = GetReadingStatusText(point.OutputVar.ReadingStatus);
					if (point.OutputVar.ReadingStatus == Constants.ReadingStatuses.ValueNotAvailable)
						ColOutput.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColOutput.Rows[i].Color = System.Drawing.Color.Red;
				}

				// An invalid point shows the INVALID text in place of the error, and its colour
				// still follows Passed.
				if (point.IsValid)
					ColOutputError.Rows[i].Value = point.DispError.ToString() + s3;
				else
					ColOutputError.Rows[i].Value = GetReadingStatusText(Constants.ReadingStatuses.INVALID);

				if (point.Passed)
					ColOutputError.Rows[i].Color = System.Drawing.Color.Black;
				else
					ColOutputError.Rows[i].Color = System.Drawing.Color.Red;

				// Max-deviation checks run on the side named by CalnPointsRef: an input reference
				// colours the input cell and an output reference colours the output cell. Because
				// the reference holds a single value, at most one of the two blocks runs. calnProc
				// is cast to CalnProcedureXmtr only inside these blocks.
				if (point.InputVar.Exists && calnProc.CalnPointsRef == Constants.EntityRoles.Input)
				{
					// A positive MaxDeviation at index i is copied onto the point and then
					// checked. A row past the procedure's point count turns red; for example, 4
					// procedure points and 6 result rows leave rows 4 and 5 red.
					if ((i < ((CalnProcedureXmtr) calnProc).CalnPoints.Count) && (((CalnProcedureXmtr) calnProc).CalnPoints[i].MaxDeviation > 0))
					{
						point.MaxDeviation = ((CalnProcedureXmtr) calnProc).CalnPoints[i].MaxDeviation;
						if (point.OutsideMaxDeviation((Value)((CalnProcedureXmtr) calnProc).CalnPoints[i]))
						{
							this.ColInput.Rows[i].Color = System.Drawing.Color.Red;
						}
					}
					else
					{
						if (point.InputVar.Exists && calnProc.CalnPointsRef == Constants.EntityRoles.Input)
						{
							if (i >= ((CalnProcedureXmtr) calnProc).CalnPoints.Count)
							{
								this.ColInput.Rows[i].Color = System.Drawing.Color.Red;
							}
						}
					}
				}

				// This block mirrors the input-side check for procedures referenced on the output
				// side, and colours the output cell.
				if (point.OutputVar.Exists && calnProc.CalnPointsRef == Constants.EntityRoles.Output)
				{
					if ((i < ((CalnProcedureXmtr) calnProc).CalnPoints.Count) && (((CalnProcedureXmtr) calnProc).CalnPoints[i].MaxDeviation > 0))
					{
						point.MaxDeviation = ((CalnProcedureXmtr) calnProc).CalnPoints[i].MaxDeviation;
						if (point.OutsideMaxDeviation((Value)((CalnProcedureXmtr) calnProc).CalnPoints[i]))
						{
							this.ColOutput.Rows[i].Color = System.Drawing.Color.Red;
						}
					}
					else
					{
						if (point.OutputVar.Exists && calnProc.CalnPointsRef == Constants.EntityRoles.Output)
						{
							if (i >= ((CalnProcedureXmtr) calnProc).CalnPoints.Count)
							{
								this.ColOutput.Rows[i].Color = System.Drawing.Color.Red;
							}
						}
					}
				}

				#region average || !average
				// Averaged results show only the expanded uncertainty, when enabled, and the
				// standard deviation.
				if (average)
				{
					if (this._showExpandedUncertainty)
						ColExpandedUncert.Rows[i].Value = point.ExpandedUncertainty.ToString();

					ColStdDeviation.Rows[i].Value = point.StandardDeviation.ToString();
				}
				else
				{
					if (this._showExpandedUncertainty)
						ColExpandedUncert.Rows[i].Value = point.ExpandedUncertainty.ToString();

					if (this._showUncertainty)
						ColInputUncert.Rows[i].Value = point.InputVar.Uncertainty.ToString();

					if (this._showUncertainty)
						ColOutputUncert.Rows[i].Value = point.OutputVar.Uncertainty.ToString();

					// Valid points show the reject limit at their calibration point and the error
					// significance, while invalid points show the INVALID text in both cells. In
					// both cases the significance cell is red when either reading is abnormal or
					// the point failed.
					if (point.IsValid)
					{
						ColRejectIfError.Rows[i].Value = point.ErrorLimitAtCalibrationPoint.ToString();
						ColErrorSignificance.Rows[i].Value = point.ErrorSignificance.ToString();
						if (point.InputVar.AbnormalStatus || point.OutputVar.AbnormalStatus || !point.Passed)
							ColErrorSignificance.Rows[i].Color = System.Drawing.Color.Red;
						else
							ColErrorSignificance.Rows[i].Color = System.Drawing.Color.Black;
					}
					else
					{
						ColRejectIfError.Rows[i].Value = GetReadingStatusText(Constants.ReadingStatuses.INVALID);
						ColErrorSignificance.Rows[i].Value = GetReadingStatusText(Constants.ReadingStatuses.INVALID);
						if (point.InputVar.AbnormalStatus || point.OutputVar.AbnormalStatus || !point.Passed)
							ColErrorSignificance.Rows[i].Color = System.Drawing.Color.Red;
						else
							ColErrorSignificance.Rows[i].Color = System.Drawing.Color.Black;
					}

					// Calibrator and module lists are checked for null, and a null list leaves its
					// cell unwritten. Non-null lists are joined with '; '.
					if (point.InputVar.CalibratorID != null)
					{
						string cals = "";
						foreach (CalibratorID calID in point.InputVar.CalibratorID)
						{
							if (cals != "")
								cals += "; ";
							cals += calID.ToString();
						}
						ColInputCal.Rows[i].Value = cals;
					}

					if (point.InputVar.ModuleID != null)
					{
						string mods = "";
						foreach (ModuleID modID in point.InputVar.ModuleID)
						{
							if (mods != "")
								mods += "; ";
							mods += modID.ToString();
						}
						ColInputMod.Rows[i].Value = mods;
					}

					if (point.OutputVar.CalibratorID != null)
					{
						string cals = "";
						foreach (CalibratorID calID in point.OutputVar.CalibratorID)
						{
							if (cals != "")
								cals += "; ";
							cals += calID.ToString();
						}
						ColOutputCal.Rows[i].Value = cals;
					}

					if (point.OutputVar.ModuleID != null)
					{
						string mods = "";
						foreach (ModuleID modID in point.OutputVar.ModuleID)
						{
							if (mods != "")
								mods += "; ";
							mods += modID.ToString();
						}
						ColOutputMod.Rows[i].Value = mods;
					}
					ColNote.Rows[i].Value = point.Remark;
				}
				#endregion
				i++;
			}
			// This path has no picture, so height depends only on the rows. Averages use one row
			// fewer and add 58 instead of 60.
			if (average)
				this.Height = gridControl1.CaptionHeight + ((i - 1) * gridControl1.RowHeight) + 58;
			else
				this.Height = gridControl1.CaptionHeight + (i * gridControl1.RowHeight) + 60;			

			// Here lblPassed sits 4 pixels inside the grid's right edge, compared with 12 in the
			// scale and switch layouts.
			this.lblPassed.Left = this.gridControl1.Right - this.lblPassed.Width - 4;
		}
		/// <summary>
		/// Rebuilds the regular columns on each call. The error column's caption uses _sErrorText
		/// with _sErrorUnit.
		/// </summary>
		private void CreateGrid(bool average)
		{
			this.gridControl1.Columns.Clear();
			string inputCaption = LangMan.GetuniversalText("grid_input_caption", "Input");
			string outputCaption = LangMan.GetuniversalText("grid_output_caption", "Output");
			string inputUncertCaption = LangMan.GetuniversalText("grid_input_uncert_caption", "Input Uncertainty");
			string outputUncertCaption = LangMan.GetuniversalText("grid_output_uncert_caption", "Output Uncertainty");
			string expandedUncertCaption = LangMan.GetuniversalText("grid_expanded_uncert_caption", "Expanded Uncertainty");
			string rejectIfErrorCaption = LangMan.GetuniversalText("grid_reject_if_error", "Reject If Error >");
			string errorSignificanceCaption = LangMan.GetuniversalText("grid_error_significance", "Error Significance [% of Error Limit]");
			string inputCalCaption = LangMan.GetuniversalText("grid_input_cal_caption", "Input Calibrator");
			string inputModCaption = LangMan.GetuniversalText("grid_input_mod_caption", "Input Module");
			string outputCalCaption = LangMan.GetuniversalText("grid_output_cal_caption", "Output Calibrator");
			string outputModCaption = LangMan.GetuniversalText("grid_output_mod_caption", "Output Module");
			string noteCaption = LangMan.GetuniversalText("grid_note", "Note");
			string stdDeviationCaption = LangMan.GetuniversalText("grid_std_deviation", "Standard Deviation");

			ColInput = new NorroRio.Column(inputCaption + "\r\n[" + this._sInputUnit + "]", 60);
			ColOutput = new NorroRio.Column(outputCaption + "\r\n[" + this._sOutputUnit + "]", 60);
			ColOutputError = new NorroRio.Column(this._sErrorText + "\r\n[" + this._sErrorUnit + "]", 100);
			ColExpandedUncert = new NorroRio.Column(expandedUncertCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			if (average)
				ColStdDeviation = new NorroRio.Column(stdDeviationCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			else
			{
				ColInputUncert = new NorroRio.Column(inputUncertCaption + "\r\n[" + this._sInputUnit + "]", 100);
				ColOutputUncert = new NorroRio.Column(outputUncertCaption + "\r\n[" + this._sOutputUnit + "]", 100);
				ColRejectIfError = new NorroRio.Column(rejectIfErrorCaption + "\r\n[" + this._sErrorUnit + "]" , 100);
				ColErrorSignificance = new NorroRio.Column(errorSignificanceCaption, 100);
				// Hiding the uncertainties widens each of the four calibrator and module columns
				// from 100 to 125 pixels, 100 pixels in total. The two hidden uncertainty columns
				// would have taken 200 pixels.
				int calMidWidth = 100;
				if (!this._showUncertainty)
					calMidWidth = 125;
				ColInputCal = new NorroRio.Column(inputCalCaption, calMidWidth);
				ColInputMod = new NorroRio.Column(inputModCaption, calMidWidth);
				ColOutputCal = new NorroRio.Column(outputCalCaption, calMidWidth);
				ColOutputMod = new NorroRio.Column(outputModCaption, calMidWidth);
				ColNote = new NorroRio.Column(noteCaption, 128);
				ColNote.IndicateTruncatedContent = true;
			}

			// Averages show input, output, error, the optional expanded uncertainty and standard
			// deviation. Single repeats add the reject limit and error significance right after
			// the error, then the optional uncertainties, the calibrators, the modules and the
			// note.
			if (average)
			{
				this.gridControl1.Columns.Add(ColInput);
				this.gridControl1.Columns.Add(ColOutput);
				this.gridControl1.Columns.Add(ColOutputError);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColExpandedUncert);
				this.gridControl1.Columns.Add(ColStdDeviation);
			}
			else
			{
				this.gridControl1.Columns.Add(ColInput);
				this.gridControl1.Columns.Add(ColOutput);
				this.gridControl1.Columns.Add(ColOutputError);
				this.gridControl1.Columns.Add(ColRejectIfError);
				this.gridControl1.Columns.Add(ColErrorSignificance);
				if (this._showUncertainty)
					this.gridControl1.Columns.Add(ColInputUncert);
				if (this._showUncertainty)
					this.gridControl1.Columns.Add(ColOutputUncert);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColExpandedUncert);
				this.gridControl1.Columns.Add(ColInputCal);
				this.gridControl1.Columns.Add(ColInputMod);
				this.gridControl1.Columns.Add(ColOutputCal);
				this.gridControl1.Columns.Add(ColOutputMod);
				this.gridControl1.Columns.Add(ColNote);
			}

			foreach (Column col in this.gridControl1.Columns)
			{
				col.ReadOnly = true;
				col.BackColor = System.Drawing.Color.White;
			}	
		}
		/// <summary>
		/// Fills the switch layout, where each row holds one set point together with its reset
		/// point. calnProc is not a parameter here, so this path has no max-deviation colouring.
		/// </summary>
		private void FillSwitchGrid(CalnRepeatResult resultData, bool average)
		{
			this.picEccentricity.Visible = false;

			// Widens the grid back by the picture width plus 10 when there is room, as the regular
			// path does.
			if (this.gridControl1.Width + this.picEccentricity.Width + 10 < this.Size.Width)
				this.gridControl1.Width = this.gridControl1.Width + this.picEccentricity.Width + 10;

			// The phase captions come from switch-specific keys, while the repeat and average
			// words share the regular keys.
			if (resultData.CalnPhase == Constants.CalnPhases.AsFound)
			{
				string asfCaption = LangMan.GetuniversalText("grid_switch_asf_caption", "As Found");
				string repeatCaption = LangMan.GetuniversalText("grid_regular_repeat_caption", "Repeat");
				string averageCaption = LangMan.GetuniversalText("grid_regular_average_caption", "Average");
				if (average)
					this.lblAsf.Text = averageCaption + " - " + asfCaption;
				else
					this.lblAsf.Text = repeatCaption + " " + resultData.RepeatNr +" - " + asfCaption;
			}
			else
			{
				string aslCaption = LangMan.GetuniversalText("grid_switch_asl_caption", "As Left");
				string repeatCaption = LangMan.GetuniversalText("grid_regular_repeat_caption", "Repeat");
				string averageCaption = LangMan.GetuniversalText("grid_regular_average_caption", "Average");
				if (average)
					this.lblAsf.Text = averageCaption + " - " + aslCaption;
				else
					this.lblAsf.Text = repeatCaption + " " + resultData.RepeatNr + " - " + aslCaption;
			}

			if ((resultData.ResultPoints.IncompleteCalibration(false, resultData.RepeatType)) && (LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0))
				this.lblAsf.Text += ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");

			// Calibration Date left border
			this.lblCalDate.Left = (this.lblAsf.Left + this.lblAsf.Width) + 8;

			// Calibration Date and Made By
			if (! average)
				this.lblCalDate.Text = GetCalDateAndMadeByText(resultData);
			else
				this.lblCalDate.Text = "";

			// Same pass-label rules as the other layouts: a null result is shown as FAILED in red.
			if (resultData.PassedDatabase.HasValue)
			{
				if (resultData.PassedDatabase.Value)
				{
					this.lblPassed.Text = LangMan.GetuniversalText("grid_passed_text", "PASSED");
					lblPassed.ForeColor = System.Drawing.Color.Green;
					if (resultData.ResultPoints.AdditionalErrorStatus(Constants.AdditionalErrorStatuses.PassedAdjust) == Constants.AdditionalErrorStatuses.PassedAdjust && LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0)
						this.lblPassed.Text += ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
					else if (resultData.ResultPoints.AdditionalErrorStatus(Constants.AdditionalErrorStatuses.PassedDoNotAdjust) == Constants.AdditionalErrorStatuses.PassedDoNotAdjust && LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0)
						this.lblPassed.Text += ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
				}
				else
				{
					this.lblPassed.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED");
					lblPassed.ForeColor = System.Drawing.Color.Red;
				}
			}
			else
			{
				this.lblPassed.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED");
				lblPassed.ForeColor = System.Drawing.Color.Red;
			}

			// CreateSwitchGrid must run before the loop, which writes through the columns it
			// creates.
			this.CreateSwitchGrid(average);

			int i = 0;
			gridControl1.ClearData(resultData.ResultPoints.Count);
			// Each point is cast to ResultPointSwitch, so any other point type throws
			// InvalidCastException.
			foreach (ResultPointSwitch point in resultData.ResultPoints)
			{
				string s1 = "";
				// s1 marks an unstable set point and is appended to both the set point and the set
				// error. s2 does the same for the reset point and reset error.
				if (point.SetPoint.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.SetPoint.Stability != (int)ValleRo.Helpers.StabilityColors.Blue )
					s1 = "~";

				string s2 = "";
				if (point.ResetPoint.Stability != (int)ValleRo.Helpers.StabilityColors.Green && point.ResetPoint.Stability != (int)ValleRo.Helpers.StabilityColors.Blue )
					s2 = "~";

				// Good readings are coloured red when the opposite point reports an abnormal
				// status. Error statuses show their text, black for ValueNotAvailable and red for
				// every other status.
				if (point.SetPoint.ReadingStatus == Constants.ReadingStatuses.NoError)
				{
					ColSetPoint.Rows[i].Value = point.SetPoint.Value.ToString() + s1;
					if (point.ResetPoint.AbnormalStatus)
						ColSetPoint.Rows[i].Color = System.Drawing.Color.Red;
					else
						ColSetPoint.Rows[i].Color = System.Drawing.Color.Black;
				}
				else
				{
					ColSetPoint.Rows[i].Value = GetReadingStatusText(point.SetPoint.ReadingStatus);
					if (point.SetPoint.ReadingStatus == Constants.ReadingStatuses.ValueNotAvailable)
						ColSetPoint.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColSetPoint.Rows[i].Color = System.Drawing.Color.Red;
				}
				if (point.ResetPoint.ReadingStatus == Constants.ReadingStatuses.NoError)
				{
					ColResetPoint.Rows[i].Value = point.ResetPoint.Value.ToString() + s2;
					if (point.SetPoint.AbnormalStatus)
						ColResetPoint.Rows[i].Color = System.Drawing.Color.Red;
					else
						ColResetPoint.Rows[i].Color = System.Drawing.Color.Black;
				}
				else
				{
					ColResetPoint.Rows[i].Value = GetReadingStatusText(point.ResetPoint.ReadingStatus);
					if (point.ResetPoint.ReadingStatus == Constants.ReadingStatuses.ValueNotAvailable)
						ColResetPoint.Rows[i].Color = System.Drawing.Color.Black;
					else
						ColResetPoint.Rows[i].Color = System.Drawing.Color.Red;
				}

				// Invalid points show INVALID in both deviation cells. The colours come from
				// SetPointPassed and ResetPointPassed separately, so one side can be red while the
				// other is black.
				if (point.IsValid)
					ColSPDev.Rows[i].Value = point.SetPointDeviation.ToString() + s1;
				else
					ColSPDev.Rows[i].Value = GetReadingStatusText(Constants.ReadingStatuses.INVALID);
				if (point.SetPointPassed)
					ColSPDev.Rows[i].Color = System.Drawing.Color.Black;
				else
					ColSPDev.Rows[i].Color = System.Drawing.Color.Red;

				if (point.IsValid)
					ColRPDev.Rows[i].Value = point.ResetPointDeviation.ToString() + s2;
				else
					ColRPDev.Rows[i].Value = GetReadingStatusText(Constants.ReadingStatuses.INVALID);
				if (point.ResetPointPassed)
					ColRPDev.Rows[i].Color = System.Drawing.Color.Black;
				else
					ColRPDev.Rows[i].Color = System.Drawing.Color.Red;

				// Expanded uncertainty is written in both modes when enabled, because
				// CreateSwitchGrid adds these columns in both modes.
				if (this._showExpandedUncertainty)
					ColSetExpandedUncertainty.Rows[i].Value = point.SetExpandedUncertainty.ToString();
				if (this._showExpandedUncertainty)
					ColResetExpandedUncertainty.Rows[i].Value = point.ResetExpandedUncertainty.ToString();

				// Averages show the standard deviations of both errors, the average dead band and
				// the dead band's standard deviation.
				if (average)
				{
					ColSPStdDeviation.Rows[i].Value = point.SetStandardDeviation.ToString();
					ColRPStdDeviation.Rows[i].Value = point.ResetStandardDeviation.ToString();
					ColAvgDeadband.Rows[i].Value = point.DeadBand.ToString();
					ColDeadbandStdDeviation.Rows[i].Value = point.DeadBandStandardDeviation.ToString();
				}
				else
				{
					// Each calibrator and module list is checked for null and joined with '; '. A
					// null list leaves its cell unwritten.
					if (point.SetPoint.CalibratorID != null)
					{
						string cals = "";
						foreach (CalibratorID calID in point.SetPoint.CalibratorID)
						{
							if (cals != "")
								cals += "; ";
							cals += calID.ToString();
						}
						ColSetCal.Rows[i].Value = cals;
					}

					if (point.SetPoint.ModuleID != null)
					{
						string mods = "";
						foreach (ModuleID modID in point.SetPoint.ModuleID)
						{
							if (mods != "")
								mods += "; ";
							mods += modID.ToString();
						}
						ColSetMod.Rows[i].Value = mods;
					}

					if (point.ResetPoint.CalibratorID != null)
					{
						string cals = "";
						foreach (CalibratorID calID in point.ResetPoint.CalibratorID)
						{
							if (cals != "")
								cals += "; ";
							cals += calID.ToString();
						}
						ColResetCal.Rows[i].Value = cals;
					}

					if (point.ResetPoint.ModuleID != null)
					{
						string mods = "";
						foreach (ModuleID modID in point.ResetPoint.ModuleID)
						{
							if (mods != "")
								mods += "; ";
							mods += modID.ToString();
						}
						ColResetMod.Rows[i].Value = mods;
					}

					// Point uncertainties appear only in the single-repeat view, and only when
					// _showUncertainty is set.
					if (this._showUncertainty)
						ColSPUncert.Rows[i].Value = point.SetPoint.Uncertainty.ToString();

					if (this._showUncertainty)
						ColRPUncert.Rows[i].Value = point.ResetPoint.Uncertainty.ToString();

					ColNote.Rows[i].Value = point.Remark;
				}
				i++;
			}
			// Height has no average adjustment here: it is always CaptionHeight + i·RowHeight +
			// 60. With a RowHeight of 20 and three points, that gives 42 + 60 + 60 = 162.
			this.Height = gridControl1.CaptionHeight + (i * gridControl1.RowHeight) + 60;			

			this.lblPassed.Left = this.gridControl1.Right - this.lblPassed.Width - 12;
		}
		/// <summary>
		/// Unlike the other builders, this one creates every switch column in both modes and only
		/// varies which columns it adds. Point values, dead band and point uncertainties use the
		/// input unit, while errors, their standard deviations and expanded uncertainties use
		/// _sErrorUnit.
		/// </summary>
		private void CreateSwitchGrid(bool average)
		{
			this.gridControl1.Columns.Clear();
			string setPointCaption = LangMan.GetuniversalText("grid_set_point_caption", "Set Point");
			string resetPointCaption = LangMan.GetuniversalText("grid_reset_point_caption", "Reset Point");
			string setErrorCaption = LangMan.GetuniversalText("grid_set_error_caption", "Set Error");
			string resetErrorCaption = LangMan.GetuniversalText("grid_reset_error_caption", "Reset Error");
			string spUncertCaption = LangMan.GetuniversalText("grid_sp_uncert_caption", "Set Point Uncertainty");
			string rpUncertCaption = LangMan.GetuniversalText("grid_rp_uncert_caption", "Reset Point Uncertainty");
			string setCalCaption = LangMan.GetuniversalText("grid_set_cal_caption", "Set Calibrator");
			string setModCaption = LangMan.GetuniversalText("grid_set_mod_caption", "Set Module");
			string resetCalCaption = LangMan.GetuniversalText("grid_reset_cal_caption", "Reset Calibrator");
			string resetModCaption = LangMan.GetuniversalText("grid_reset_mod_caption", "Reset Module");
			string setErrorStdDeviationCaption = LangMan.GetuniversalText("grid_setError_StdDeviation", "Set Error Std. Deviation");
			string resetErrorStdDeviationCaption = LangMan.GetuniversalText("grid_resetError_StdDeviation", "Reset Error Std. Deviation");
			string averageDeadbandCaption = LangMan.GetuniversalText("grid_AvgDeadband", "Average Dead Band");
			string deadbandStdDeviationCaption = LangMan.GetuniversalText("grid_DeadbandStdDeviation", "Std. Deviation Dead Band");
			string spExpandedUncertaintyCaption = LangMan.GetuniversalText("grid_set_ExpandedUncertainty_caption", "Set Expanded Uncertainty");
			string rpExpandedUncertaintyCaption = LangMan.GetuniversalText("grid_reset_ExpandedUncertainty_caption", "Reset Expanded Uncertainty");
			string noteCaption = LangMan.GetuniversalText("grid_note", "Note");

			ColSetPoint = new NorroRio.Column(setPointCaption + "\r\n[" + this._sInputUnit + "]", 60);
			ColResetPoint = new NorroRio.Column(resetPointCaption + "\r\n[" + this._sInputUnit + "]", 65);
			ColSPDev = new NorroRio.Column(setErrorCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			ColRPDev = new NorroRio.Column(resetErrorCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			ColSPUncert = new NorroRio.Column(spUncertCaption + "\r\n[" + this._sInputUnit + "]", 100);
			ColRPUncert = new NorroRio.Column(rpUncertCaption + "\r\n[" + this._sInputUnit + "]", 100);
			int calMidWidth = 100;
			// Hiding the uncertainties widens each of the four calibrator and module columns from
			// 100 to 130 pixels, 120 pixels in total.
			if (!this._showUncertainty)
				calMidWidth = 130;
			ColSetCal = new NorroRio.Column(setCalCaption, calMidWidth);
			ColSetMod = new NorroRio.Column(setModCaption, calMidWidth);
			ColResetCal = new NorroRio.Column(resetCalCaption, calMidWidth);
			ColResetMod = new NorroRio.Column(resetModCaption, calMidWidth);
			ColSetExpandedUncertainty = new NorroRio.Column(spExpandedUncertaintyCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			ColResetExpandedUncertainty = new NorroRio.Column(rpExpandedUncertaintyCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			ColSPStdDeviation = new NorroRio.Column(setErrorStdDeviationCaption + "\r\n[" + this._sErrorUnit + "]" , 100);
			ColRPStdDeviation = new NorroRio.Column(resetErrorStdDeviationCaption + "\r\n[" + this._sErrorUnit + "]", 100);
			ColAvgDeadband = new NorroRio.Column(averageDeadbandCaption + "\r\n[" + this._sInputUnit + "]" , 100);
			ColDeadbandStdDeviation = new NorroRio.Column(deadbandStdDeviationCaption + "\r\n[" + this._sInputUnit + "]", 100);
			ColNote = new NorroRio.Column(noteCaption, 128);
			ColNote.IndicateTruncatedContent = true;

			// Averages show the points, both errors, the optional expanded uncertainties, both
			// error standard deviations and the two dead band columns. Single repeats show the
			// points and errors, then the optional uncertainties, the calibrators, the modules and
			// the note.
			if (average)
			{
				this.gridControl1.Columns.Add(ColSetPoint);
				this.gridControl1.Columns.Add(ColResetPoint);
				this.gridControl1.Columns.Add(ColSPDev);
				this.gridControl1.Columns.Add(ColRPDev);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColSetExpandedUncertainty);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColResetExpandedUncertainty);
				this.gridControl1.Columns.Add(ColSPStdDeviation);
				this.gridControl1.Columns.Add(ColRPStdDeviation);
				this.gridControl1.Columns.Add(ColAvgDeadband);
				this.gridControl1.Columns.Add(ColDeadbandStdDeviation);
			}
			else
			{
				this.gridControl1.Columns.Add(ColSetPoint);
				this.gridControl1.Columns.Add(ColResetPoint);
				this.gridControl1.Columns.Add(ColSPDev);
				this.gridControl1.Columns.Add(ColRPDev);
				if (this._showUncertainty)
					this.gridControl1.Columns.Add(ColSPUncert);
				if (this._showUncertainty)
					this.gridControl1.Columns.Add(ColRPUncert);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColSetExpandedUncertainty);
				if (this._showExpandedUncertainty)
					this.gridControl1.Columns.Add(ColResetExpandedUncertainty);
				this.gridControl1.Columns.Add(ColSetCal);
				this.gridControl1.Columns.Add(ColSetMod);
				this.gridControl1.Columns.Add(ColResetCal);
				this.gridControl1.Columns.Add(ColResetMod);
				this.gridControl1.Columns.Add(ColNote);
			}

			foreach (Column col in this.gridControl1.Columns)
			{
				col.ReadOnly = true;
				col.BackColor = System.Drawing.Color.White;
			}	
		}


		#endregion


		/// <summary>
		/// Set the Pictures for the Eccentric Points
		/// </summary>
		private void SetEccPicture(int numberOfPoints)
		{
			// Maps the eccentricity point count to an image index: 3, 4, 5, 8 and 10 points use
			// images 0 to 4 in that order. Any other count clears the image, while the picture box
			// stays visible and still takes up space.
			if (numberOfPoints == 3)
				this.picEccentricity.Image = ImageList1.Images[0];
			else if (numberOfPoints == 4)
				this.picEccentricity.Image = ImageList1.Images[1];
			else if (numberOfPoints == 5)
				this.picEccentricity.Image = ImageList1.Images[2];
			else if (numberOfPoints == 8)
				this.picEccentricity.Image = ImageList1.Images[3];
			else if (numberOfPoints == 10)
				this.picEccentricity.Image = ImageList1.Images[4];
			else
				this.picEccentricity.Image = null;
		}


		#region GetReadingStatusText
		/// <summary>
		/// Translate readingStatus of input or output to a text
		/// </summary>
		/// <param name="readingStatus">Constants.ReadingStatuses</param>
		public string GetReadingStatusText(Constants.ReadingStatuses readingStatus)
		{
			// The lookup key is built from the status's integer value, so a status whose value is
			// 3 looks up 'READINGSTATUS_3' with an empty default text. NoError always returns an
			// empty string without any lookup.
			if (readingStatus != Constants.ReadingStatuses.NoError)
				return LangMan.GetuniversalText("READINGSTATUS_" + ((int)readingStatus).ToString(), "");
			else
				return "";
		}
		#endregion
		/// <summary>
		/// Get string caption of cal time.
		/// </summary>
		/// <param name="resultData"></param>
		/// <returns></returns>
		private string GetCalDateAndMadeByText(CalnRepeatResult resultData)
		{
			// DateTimeHandler formats the date from the calibration time and its UTC offset. The
			// offset shows only when _showUtcOffset is set, and the result's ShowDateOnly flag is
			// passed along as well.
			string text = DateTimeHandler.ShowDateTimeWithUTCOffset(resultData.CalnTime, resultData.CalnTimeUTCOffset, _showUtcOffset, resultData.ShowDateOnly);

			// Technician names and IDs are added independently, each trimmed and skipped when null
			// or blank. Technician T1 with ID 7 and a second technician T2 with ID 9 give '<date>
			// / T1 [7] / T2 [9]'. An ID without a name still appears, as in '<date> [7]'.
			if (!String.IsNullOrWhiteSpace(resultData.Technician))
			{
				text += " / " + resultData.Technician.Trim();
			}

			if (!String.IsNullOrWhiteSpace(resultData.TechnicianID))
			{
				text += " [" + resultData.TechnicianID.Trim() + "]";
			}

			if (!String.IsNullOrWhiteSpace(resultData.Technician2))
			{
				text += " / " + resultData.Technician2.Trim();
			}

			if (!String.IsNullOrWhiteSpace(resultData.TechnicianID2))
			{
				text += " [" + resultData.TechnicianID2.Trim() + "]";
			}

			return text;
		}

        /// <summary>
        /// Raised by the grid when long text is double-clicked. The clicked row's string form is
        /// passed to DtHelpers.OpenNotepadWithText.
        /// </summary>
        private void gridControl1_LongTextDoubleClickedEvent(object sender, GridEventArgs e)
        {
            DtHelpers.OpenNotepadWithText(e.Row.ToString());

        }
	}
    
}
