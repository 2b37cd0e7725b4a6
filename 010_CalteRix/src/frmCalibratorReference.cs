/*
 * Lets the user choose input and output calibrators, their modules and a note for a calibration
 * event result, and writes those choices straight into the result's repeat points. The constructor
 * fills the repeat list and then the calibrator and module lists with the bJustShow flag raised,
 * so selection changes made by code only refresh the display. Later, user changes to a module box
 * or the note copy the current selections into the points in scope: every point of every repeat,
 * every point of one repeat, or the chosen point and all later points of that repeat. Calibrator
 * changes reach the result only through the module boxes, because refilling a module list fires
 * its handler. Overdue checks compare against the latest repeat time, and GetResult hands back the
 * edited result.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CalteRix
{
	/// <summary>
	/// Summary description for frmCalibratorReference.
	/// </summary>
	public class frmCalibratorReference : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button butOK;
		private System.Windows.Forms.Button butCancel;
		/// <summary>
		/// InitializeComponent leaves this null, so Dispose checks it before use.
		/// </summary>
		private System.ComponentModel.Container components = null;
		private System.Windows.Forms.Label lblInCalibrator;
		private System.Windows.Forms.Label lblOutCalibrator;
		/// <summary>
		/// Index 0 of each calibrator box is a blank entry meaning no calibrator; handlers test
		/// SelectedIndex &gt; 0 before casting SelectedItem to Calibrator.
		/// </summary>
		private System.Windows.Forms.ComboBox cboInCalibrator;
		private System.Windows.Forms.ComboBox cboOutCalibrator;
		/// <summary>
		/// Index 0 is All Repeats; index k stands for _result.Repeats[k - 1].
		/// </summary>
		private System.Windows.Forms.ComboBox cboRepeats;
		private System.Windows.Forms.Label lblRepeats;
		/// <summary>
		/// Index 0 is All Points; index k stands for ResultPoints[k - 1] of the selected repeat,
		/// and such entries exist only when a single repeat is selected.
		/// </summary>
		private System.Windows.Forms.ComboBox cboPoints;
		private System.Windows.Forms.Label lblPoints;
		/// <summary>
		/// Index 0 of each module box is a blank entry meaning no module.
		/// </summary>
		private System.Windows.Forms.ComboBox cboInModule;
		private System.Windows.Forms.Label lblInModule;
		private System.Windows.Forms.ComboBox cboOutModule;
		private System.Windows.Forms.Label lblOutModule;
		private System.Windows.Forms.Label lblNote;
		private System.Windows.Forms.TextBox txtNote;

		/// <summary>
		/// Calibrators offered in both calibrator boxes, filtered by the overdue rule when the
		/// lists are filled.
		/// </summary>
		private ValtaRa.CalibratorList	_calList;
		private System.Windows.Forms.Label lblCalibrationItem;
		private System.Windows.Forms.Label lblCalibratedItem;
		/// <summary>
		/// Event result whose points the selection and note handlers edit in place; GetResult
		/// returns it.
		/// </summary>
		private ValtaRa.EventResult		_result;
		/// <summary>
		/// True when the input IO method is CONTROLLED or Indirect; controls whether the input
		/// boxes are shown and whether input references are written.
		/// </summary>
		private bool							_bInRefNeeded;
		/// <summary>
		/// True only for a CONTROLLED output; plays the same role for the output side.
		/// </summary>
		private bool							_bOutRefNeeded;
		/// <summary>
		/// When set, overdue calibrators and overdue external modules are left out of the lists.
		/// </summary>
		private bool							_rejectIfCalibratorOverdue;
		/// <summary>
		/// When set, choosing an overdue calibrator or external module shows a warning box; the
		/// choice is still kept.
		/// </summary>
		private bool							_warnIfCalibratorOverDue;
		/// <summary>
		/// Raised while code changes selections or the note, so the SelectedIndexChanged and
		/// TextChanged handlers skip their writes into _result; each place that raises it lowers it
		/// again afterwards.
		/// </summary>
		private bool							bJustShow;

		/// <summary>
		/// Settings are stored before any list is filled, because the population calls below fire
		/// selection handlers that read _result and the overdue flags.
		/// </summary>
		public frmCalibratorReference(ValtaRa.EventResult Result,
									  ValtaRa.CalibratorList CalList,
									  bool rejectIfCalibratorOverdue,
									  bool warnIfCalibratorOverDue,
		                              bool showUtcOffset)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			_calList				= CalList;
			_result					= Result;
			_rejectIfCalibratorOverdue = rejectIfCalibratorOverdue;
			_warnIfCalibratorOverDue = warnIfCalibratorOverDue;

			if ((_result.InstruFunction.Input.DataIOMethod == ValtaRa.Constants.IOMethods.CONTROLLED) ||
				(_result.InstruFunction.Input.DataIOMethod == ValtaRa.Constants.IOMethods.Indirect))
			{
				_bInRefNeeded = true;
			}

			// Only a CONTROLLED output needs an output reference; Indirect counts for the input
			// side only.
			if (_result.InstruFunction.Output.DataIOMethod == ValtaRa.Constants.IOMethods.CONTROLLED)
			{
				_bOutRefNeeded = true;
			}

			// Heading shows the result's friendly ID and time, with UTC offset and date-only
			// formatting chosen by the caller's flag and the result.
			lblCalibratedItem.Text =
                _result.GetFriendlyID() + " : " +
                ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(
                    _result.Time,
                    _result.CalibrationTimeUTCOffsetIncludingDayLightSaving,
                    showUtcOffset,
                    _result.ShowDateOnly());

			// Selecting All Repeats inside PopulateRepeatList fires
			// cboRepeats_SelectedIndexChanged, which fills the point list under its own bJustShow
			// guard before the calibrator lists exist.
			PopulateRepeatList();
			// The guard stays up while the lists are filled, because setting each module box to
			// its blank entry fires the module handlers, which would otherwise set every point's
			// calibrator and module references to null.
			bJustShow = true;
			PopulateCalibratorsLists();
			PopulateInputModulesList();
			PopulateOutputModulesList();
			bJustShow = false;

			// Runs after filling; cboPoints_SelectedIndexChanged later uses these Visible values
			// to decide which sides to re-apply.
			ShowCalibratorReferences();

			// The note box is hidden for switches; txtNote_TextChanged writes nothing for them
			// either.
			if (_result.InstruFunction.IsSwitch())
			{	// Switch does not have SourceCalibrationNote
				lblNote.Visible		= false;
				txtNote.Visible		= false;
			}

			// Localize
			this.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "Calibrator and Module References", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			butOK.Text = TalbedexLang.LangMan.GetButtonText("Ok", "Ok", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			butCancel.Text = TalbedexLang.LangMan.GetButtonText("Cancel", "Cancel", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblRepeats.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblRepeats", "Repeat(s)", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblPoints.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblPoints", "Point(s)", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblInCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblInCalibrator", "Input Calibrator", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblInModule.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblInModule", "Input Module", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblOutCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblOutCalibrator", "Output Calibrator", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblOutModule.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblOutModule", "Output Module", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblNote.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblNote", "Note", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
			lblCalibrationItem.Text = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "lblCalibrationItem", "Select calibrator and module references for calibration", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed parts are released only on an explicit Dispose, not from finalization.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCalibratorReference));
			this.butOK = new System.Windows.Forms.Button();
			this.butCancel = new System.Windows.Forms.Button();
			this.lblInCalibrator = new System.Windows.Forms.Label();
			this.lblOutCalibrator = new System.Windows.Forms.Label();
			this.cboInCalibrator = new System.Windows.Forms.ComboBox();
			this.cboOutCalibrator = new System.Windows.Forms.ComboBox();
			this.cboRepeats = new System.Windows.Forms.ComboBox();
			this.lblRepeats = new System.Windows.Forms.Label();
			this.cboPoints = new System.Windows.Forms.ComboBox();
			this.lblPoints = new System.Windows.Forms.Label();
			this.cboInModule = new System.Windows.Forms.ComboBox();
			this.lblInModule = new System.Windows.Forms.Label();
			this.cboOutModule = new System.Windows.Forms.ComboBox();
			this.lblOutModule = new System.Windows.Forms.Label();
			this.lblNote = new System.Windows.Forms.Label();
			this.txtNote = new System.Windows.Forms.TextBox();
			this.lblCalibrationItem = new System.Windows.Forms.Label();
			this.lblCalibratedItem = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// butOK
			// 
			this.butOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.butOK.AutoEllipsis = true;
			this.butOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butOK.Location = new System.Drawing.Point(284, 244);
			this.butOK.Name = "butOK";
			this.butOK.Size = new System.Drawing.Size(88, 24);
			this.butOK.TabIndex = 16;
			this.butOK.Text = "OK";
			this.butOK.Click += new System.EventHandler(this.butOK_Click);
			// 
			// butCancel
			// 
			this.butCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.butCancel.AutoEllipsis = true;
			this.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.butCancel.Location = new System.Drawing.Point(380, 245);
			this.butCancel.Name = "butCancel";
			this.butCancel.Size = new System.Drawing.Size(88, 24);
			this.butCancel.TabIndex = 17;
			this.butCancel.Text = "Cancel";
			this.butCancel.Click += new System.EventHandler(this.butCancel_Click);
			// 
			// lblInCalibrator
			// 
			this.lblInCalibrator.Location = new System.Drawing.Point(8, 114);
			this.lblInCalibrator.Name = "lblInCalibrator";
			this.lblInCalibrator.Size = new System.Drawing.Size(200, 20);
			this.lblInCalibrator.TabIndex = 6;
			this.lblInCalibrator.Text = "Input Calibrator";
			// 
			// lblOutCalibrator
			// 
			this.lblOutCalibrator.Location = new System.Drawing.Point(8, 166);
			this.lblOutCalibrator.Name = "lblOutCalibrator";
			this.lblOutCalibrator.Size = new System.Drawing.Size(200, 20);
			this.lblOutCalibrator.TabIndex = 10;
			this.lblOutCalibrator.Text = "Output Calibrator";
			// 
			// cboInCalibrator
			// 
			this.cboInCalibrator.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cboInCalibrator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboInCalibrator.FormattingEnabled = true;
			this.cboInCalibrator.Location = new System.Drawing.Point(208, 113);
			this.cboInCalibrator.Name = "cboInCalibrator";
			this.cboInCalibrator.Size = new System.Drawing.Size(260, 21);
			this.cboInCalibrator.TabIndex = 7;
			this.cboInCalibrator.SelectedIndexChanged += new System.EventHandler(this.cboInCalibrator_SelectedIndexChanged);
			// 
			// cboOutCalibrator
			// 
			this.cboOutCalibrator.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cboOutCalibrator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboOutCalibrator.FormattingEnabled = true;
			this.cboOutCalibrator.Location = new System.Drawing.Point(208, 165);
			this.cboOutCalibrator.Name = "cboOutCalibrator";
			this.cboOutCalibrator.Size = new System.Drawing.Size(260, 21);
			this.cboOutCalibrator.TabIndex = 11;
			this.cboOutCalibrator.SelectedIndexChanged += new System.EventHandler(this.cboOutCalibrator_SelectedIndexChanged);
			// 
			// cboRepeats
			// 
			this.cboRepeats.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cboRepeats.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboRepeats.FormattingEnabled = true;
			this.cboRepeats.Location = new System.Drawing.Point(208, 61);
			this.cboRepeats.Name = "cboRepeats";
			this.cboRepeats.Size = new System.Drawing.Size(260, 21);
			this.cboRepeats.TabIndex = 3;
			this.cboRepeats.SelectedIndexChanged += new System.EventHandler(this.cboRepeats_SelectedIndexChanged);
			// 
			// lblRepeats
			// 
			this.lblRepeats.Location = new System.Drawing.Point(8, 62);
			this.lblRepeats.Name = "lblRepeats";
			this.lblRepeats.Size = new System.Drawing.Size(200, 20);
			this.lblRepeats.TabIndex = 2;
			this.lblRepeats.Text = "Repeat(s)";
			// 
			// cboPoints
			// 
			this.cboPoints.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cboPoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboPoints.FormattingEnabled = true;
			this.cboPoints.Location = new System.Drawing.Point(208, 87);
			this.cboPoints.Name = "cboPoints";
			this.cboPoints.Size = new System.Drawing.Size(260, 21);
			this.cboPoints.TabIndex = 5;
			this.cboPoints.SelectedIndexChanged += new System.EventHandler(this.cboPoints_SelectedIndexChanged);
			// 
			// lblPoints
			// 
			this.lblPoints.Location = new System.Drawing.Point(8, 88);
			this.lblPoints.Name = "lblPoints";
			this.lblPoints.Size = new System.Drawing.Size(200, 20);
			this.lblPoints.TabIndex = 4;
			this.lblPoints.Text = "Point(s)";
			// 
			// cboInModule
			// 
			this.cboInModule.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cboInModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboInModule.FormattingEnabled = true;
			this.cboInModule.Location = new System.Drawing.Point(208, 139);
			this.cboInModule.Name = "cboInModule";
			this.cboInModule.Size = new System.Drawing.Size(260, 21);
			this.cboInModule.TabIndex = 9;
			this.cboInModule.SelectedIndexChanged += new System.EventHandler(this.cboInModule_SelectedIndexChanged);
			// 
			// lblInModule
			// 
			this.lblInModule.Location = new System.Drawing.Point(8, 140);
			this.lblInModule.Name = "lblInModule";
			this.lblInModule.Size = new System.Drawing.Size(200, 20);
			this.lblInModule.TabIndex = 8;
			this.lblInModule.Text = "Input Module";
			// 
			// cboOutModule
			// 
			this.cboOutModule.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.cboOutModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboOutModule.FormattingEnabled = true;
			this.cboOutModule.Location = new System.Drawing.Point(208, 191);
			this.cboOutModule.Name = "cboOutModule";
			this.cboOutModule.Size = new System.Drawing.Size(260, 21);
			this.cboOutModule.TabIndex = 13;
			this.cboOutModule.SelectedIndexChanged += new System.EventHandler(this.cboOutModule_SelectedIndexChanged);
			// 
			// lblOutModule
			// 
			this.lblOutModule.Location = new System.Drawing.Point(8, 192);
			this.lblOutModule.Name = "lblOutModule";
			this.lblOutModule.Size = new System.Drawing.Size(200, 20);
			this.lblOutModule.TabIndex = 12;
			this.lblOutModule.Text = "Output Module";
			// 
			// lblNote
			// 
			this.lblNote.Location = new System.Drawing.Point(8, 218);
			this.lblNote.Name = "lblNote";
			this.lblNote.Size = new System.Drawing.Size(200, 20);
			this.lblNote.TabIndex = 14;
			this.lblNote.Text = "Note";
			// 
			// txtNote
			// 
			this.txtNote.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.txtNote.Location = new System.Drawing.Point(208, 218);
			this.txtNote.Multiline = true;
			this.txtNote.Name = "txtNote";
			this.txtNote.Size = new System.Drawing.Size(260, 20);
			this.txtNote.TabIndex = 15;
			this.txtNote.TextChanged += new System.EventHandler(this.txtNote_TextChanged);
			// 
			// lblCalibrationItem
			// 
			this.lblCalibrationItem.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.lblCalibrationItem.Location = new System.Drawing.Point(8, 8);
			this.lblCalibrationItem.Name = "lblCalibrationItem";
			this.lblCalibrationItem.Size = new System.Drawing.Size(462, 16);
			this.lblCalibrationItem.TabIndex = 0;
			this.lblCalibrationItem.Text = "Select calibrator and module references for calibration";
			// 
			// lblCalibratedItem
			// 
			this.lblCalibratedItem.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
			this.lblCalibratedItem.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));			this.lblCalibratedItem.Location = new System.Drawing.Point(8, 28);
			this.lblCalibratedItem.Name = "lblCalibratedItem";
			this.lblCalibratedItem.Size = new System.Drawing.Size(462, 30);
			this.lblCalibratedItem.TabIndex = 1;
			// 
			// frmCalibratorReference
			// 
			this.AcceptButton = this.butOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.SystemColors.Control;
			this.CancelButton = this.butCancel;
			this.ClientSize = new System.Drawing.Size(474, 278);
			this.Controls.Add(this.lblCalibratedItem);
			this.Controls.Add(this.lblCalibrationItem);
			this.Controls.Add(this.txtNote);
			this.Controls.Add(this.lblNote);
			this.Controls.Add(this.cboOutModule);
			this.Controls.Add(this.lblOutModule);
			this.Controls.Add(this.cboInModule);
			this.Controls.Add(this.lblInModule);
			this.Controls.Add(this.cboPoints);
			this.Controls.Add(this.lblPoints);
			this.Controls.Add(this.cboRepeats);
			this.Controls.Add(this.lblRepeats);
			this.Controls.Add(this.cboOutCalibrator);
			this.Controls.Add(this.cboInCalibrator);
			this.Controls.Add(this.lblOutCalibrator);
			this.Controls.Add(this.lblInCalibrator);
			this.Controls.Add(this.butCancel);
			this.Controls.Add(this.butOK);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MaximumSize = new System.Drawing.Size(500, 340);
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(250, 300);
			this.Name = "frmCalibratorReference";
			this.ShowInTaskbar = false;
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Calibrator and Module References";
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Fills the repeat box with All Repeats followed by one label per repeat, numbered by
		/// position across all repeats rather than per phase: repeats As Found, As Left, As Left
		/// give As Found 1, As Left 2, As Left 3.
		/// </summary>
		private void PopulateRepeatList()
		{
			cboRepeats.Items.Add(TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "AllRepeats", "All Repeats", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang));

			int i = 1;
			
			foreach (ValtaRa.CalnRepeatResult repeat in _result.Repeats)
			{
				string		phase = "";
				
				// Any phase other than AsFound is labeled As Left.
				if (repeat.CalnPhase == ValtaRa.Constants.CalnPhases.AsFound)
				{
					phase = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "AsFound", "As Found", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
				}
				else
					phase = phase = TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "AsLeft", "As Left", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang);
				
				cboRepeats.Items.Add(phase + " " + i.ToString());
				
				i++;
			}

			// The count is at least one here, so All Repeats is selected, which fires
			// cboRepeats_SelectedIndexChanged.
			if (cboRepeats.Items.Count > 0)
				cboRepeats.SelectedIndex = 0;
		}

		/// <summary>
		/// Rebuilds the point box for the current repeat and resets every other box and the note;
		/// its caller raises bJustShow, so these resets change only the display.
		/// </summary>
		private void PopulateCalpointList()
		{
			cboPoints.Items.Clear();
		
			// The all-repeats entry is recognized by comparing with the same localized text
			// PopulateRepeatList added first; per-point entries are offered only for a single
			// repeat.
			if (cboRepeats.SelectedItem.Equals(TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "AllRepeats", "All Repeats", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang)))
				cboPoints.Items.Add(TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "AllPoints", "All Points", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang));
			else
			{
				cboPoints.Items.Add(TalbedexLang.LangMan.GetFormText("frmCalibratorReference", "AllPoints", "All Points", TalbedexLang.LangMan.ReturnTextTypes.TextMessageLang));
				// Entries read position/count, so a repeat of 5 points gives 1/5 to 5/5 and point
				// box index k maps to ResultPoints[k - 1].
				for (int i = 1; i <= _result.Repeats[cboRepeats.SelectedIndex - 1].ResultPoints.Count; i++)
				{
					cboPoints.Items.Add(i.ToString() + "/" + _result.Repeats[cboRepeats.SelectedIndex - 1].ResultPoints.Count);
				}
			}

			if (cboPoints.Items.Count > 0)
                cboPoints.SelectedIndex = 0;
			
			// Resetting a calibrator box to its blank entry refills its module list through the
			// calibrator handler.
			if (cboInCalibrator.Items.Count > 0)
				cboInCalibrator.SelectedIndex = 0;

			if (cboInModule.Items.Count > 0)
				cboInModule.SelectedIndex = 0;

			if (cboOutCalibrator.Items.Count > 0)
				cboOutCalibrator.SelectedIndex = 0;

			if (cboOutModule.Items.Count > 0)
				cboOutModule.SelectedIndex = 0;

			txtNote.Text = "";
		}

		/// <summary>
		/// Both calibrator boxes get the same entries; when rejecting overdue ones, a calibrator is
		/// left out if IsCalibratorOrModuleCalibrationOverdue reports it overdue as of GetDueDate.
		/// No selection is made here, so SelectedItem stays null until the user or code picks one.
		/// </summary>
		private void PopulateCalibratorsLists()
		{
			cboInCalibrator.Items.Clear();
			cboOutCalibrator.Items.Clear();

			// The blank first entry stands for no calibrator.
			cboInCalibrator.Items.Add(String.Empty);
			cboOutCalibrator.Items.Add(String.Empty);

			foreach (ValtaRa.Calibrator cal in _calList)
			{
				if (!_rejectIfCalibratorOverdue || !cal.IsCalibratorOrModuleCalibrationOverdue(GetDueDate()))
				{
					cboInCalibrator.Items.Add(cal);
					cboOutCalibrator.Items.Add(cal);
				}
			}
		}

		/// <summary>
		/// Refills the input module box from the selected input calibrator; with no calibrator or
		/// the blank entry chosen, only the blank entry is offered.
		/// </summary>
		private void PopulateInputModulesList()
		{
			cboInModule.Items.Clear();

			cboInModule.Items.Add(String.Empty);

			// Only a real Calibrator selection adds modules; null or the blank string leaves just
			// the blank entry.
			if (cboInCalibrator.SelectedItem is ValtaRa.Calibrator)
				
				PopulateListWithModules((ValtaRa.Calibrator)cboInCalibrator.SelectedItem, cboInModule);
			// Clearing the items resets the selection to -1, so selecting index 0 fires
			// cboInModule_SelectedIndexChanged; that handler is how a new calibrator choice
			// reaches the points, with the module reset to blank.
			cboInModule.SelectedIndex = 0;
		}

		private void PopulateOutputModulesList()
		{
			cboOutModule.Items.Clear();
			
			cboOutModule.Items.Add(String.Empty);

			if (cboOutCalibrator.SelectedItem is ValtaRa.Calibrator)
            	PopulateListWithModules((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem, cboOutModule);
			// As on the input side, this fires cboOutModule_SelectedIndexChanged, which writes the
			// output calibrator choice.
			cboOutModule.SelectedIndex = 0;
		}

		/// <summary>
		/// Under the reject rule only external modules are checked for being overdue; internal
		/// modules are always listed.
		/// </summary>
		private void PopulateListWithModules(ValtaRa.Calibrator calibrator, ComboBox cboPopulate)
		{
			foreach (ValtaRa.Module module in calibrator.IOModules)
			{
				if (!_rejectIfCalibratorOverdue || !module.External || !module.IsModuleCalibrationOverdue(GetDueDate()))
				{
					cboPopulate.Items.Add(module);
				}
			}
		}

		/// <summary>
		/// Each side's label and boxes are shown or hidden together, so the Visible tests in
		/// cboPoints_SelectedIndexChanged follow these flags.
		/// </summary>
		private void ShowCalibratorReferences()
		{
			lblInCalibrator.Visible		= _bInRefNeeded;
			cboInCalibrator.Visible		= _bInRefNeeded;
			lblInModule.Visible			= _bInRefNeeded;
			cboInModule.Visible			= _bInRefNeeded;

			lblOutCalibrator.Visible	= _bOutRefNeeded;
			cboOutCalibrator.Visible	= _bOutRefNeeded;
			lblOutModule.Visible		= _bOutRefNeeded;
			cboOutModule.Visible		= _bOutRefNeeded;
		}


		/// <summary>
		/// Setting DialogResult ends a modal ShowDialog; the form is only hidden, so the caller can
		/// still call GetResult. Edits were already written to _result while the user worked.
		/// </summary>
		private void butOK_Click(object sender, System.EventArgs e)
		{
			DialogResult = System.Windows.Forms.DialogResult.OK;
			this.Hide();
		}

		/// <summary>
		/// Closing does not undo writes the handlers have already made to _result.
		/// </summary>
		private void butCancel_Click(object sender, System.EventArgs e)
		{
			DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.Close();
		}

		/// <summary>
		/// The point box is rebuilt under bJustShow, so changing the repeat only resets the display
		/// and writes nothing into the result.
		/// </summary>
		private void cboRepeats_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			bJustShow = true;
			PopulateCalpointList();
			bJustShow = false;
		}

		/// <summary>
		/// Handles two cases: when the user returns to All Points, the current module and note
		/// values are re-applied to the whole scope by calling their handlers; when a single point
		/// of a single repeat is picked, that point's stored references and remark are loaded into
		/// the boxes.
		/// </summary>
		private void cboPoints_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// if "all points" is selected, don't update fields if we are just showing the contents
			if (cboPoints.SelectedIndex == 0 && bJustShow == false)

			{
				// ComboBox.SelectedItem and SelectedIndex refer to the combobox selections so
				// we must use some other variable to process the data when populating the combo
				if (cboInCalibrator.Visible && cboInModule.Visible)
					cboInModule_SelectedIndexChanged(sender, e);
				// Each side is re-applied only when its boxes are visible, and the note only when
				// its box is shown.
				if (cboOutCalibrator.Visible && cboOutModule.Visible)
					cboOutModule_SelectedIndexChanged(sender, e);
				if (txtNote.Visible)
					txtNote_TextChanged(sender, e);

				return;
			}
			
			// When selecting a single point calibration point, we must update the selected item refs
			// with stuff already present in the single cal point result

			if ((cboPoints.SelectedIndex > 0) && (cboRepeats.SelectedIndex > 0))
			{
				// Raised so the setters below, which fire the calibrator and module handlers, only
				// display the point's values.
				bJustShow = true;
				
				ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];
				if (_result.InstruFunction.IsSwitch())
				{
					// For a switch only the SetPoint references are loaded; ResetPoint and the
					// remark are not shown.
					ValtaRa.ResultPointSwitch point = (ValtaRa.ResultPointSwitch)repeat.ResultPoints[cboPoints.SelectedIndex - 1];
					// Find the calibrator in the cbo and select it
					if (point.SetPoint.CalibratorID != null && point.SetPoint.CalibratorID.Count > 0)
						cboInCalibrator.SelectedItem = point.SetPoint.CalibratorID[0];
					else
						cboInCalibrator.SelectedItem = null;
					// Find the module in the cbo and select it
					if (point.SetPoint.ModuleID != null && point.SetPoint.ModuleID.Count > 0)
						cboInModule.SelectedItem = point.SetPoint.ModuleID[0];
					else
						cboInModule.SelectedItem = null;
				}
				else
				{
					// On each side the calibrator is set before the module, because selecting a
					// different calibrator refills and resets its module box; the reverse order
					// would wipe the module just loaded. Only the first stored ID of each list is
					// used.
					ValtaRa.ResultPointXmtr point = (ValtaRa.ResultPointXmtr)repeat.ResultPoints[cboPoints.SelectedIndex - 1];
				
					// Find the calibrator in the cbo and select it
					if (point.InputVar.CalibratorID != null && point.InputVar.CalibratorID.Count > 0)
						cboInCalibrator.SelectedItem = point.InputVar.CalibratorID[0];
					else
						cboInCalibrator.SelectedItem = null;
					// Find the module in the cbo and select it
					if (point.InputVar.ModuleID != null && point.InputVar.ModuleID.Count > 0)
						cboInModule.SelectedItem = point.InputVar.ModuleID[0];
					else
						cboInModule.SelectedItem = null;
				
					// Output references are loaded only for transmitter points.
					if (point.OutputVar.CalibratorID != null && point.OutputVar.CalibratorID.Count > 0)
						cboOutCalibrator.SelectedItem = point.OutputVar.CalibratorID[0];
					else
						cboOutCalibrator.SelectedItem = null;
					// Find the module in the cbo and select it
					if (point.OutputVar.ModuleID != null && point.OutputVar.ModuleID.Count > 0)
						cboOutModule.SelectedItem = point.OutputVar.ModuleID[0];
					else
						cboOutModule.SelectedItem = null;

					// Setting the note fires txtNote_TextChanged, which writes nothing while
					// bJustShow is raised.
					txtNote.Text = point.Remark;
				}
				bJustShow = false;
			}
		}

		/// <summary>
		/// The warning is not gated by bJustShow, so it also appears when code loads a point's
		/// calibrator; the module list is then refilled, and the module handler writes the
		/// calibrator choice when not guarded.
		/// </summary>
		private void cboInCalibrator_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if ((cboInCalibrator.SelectedItem is ValtaRa.Calibrator) &&
			    _warnIfCalibratorOverDue && 
			    ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).IsCalibratorOrModuleCalibrationOverdue(GetDueDate()))
			{
				string caption = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
				string message = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningMessage", "Warning, the calibration for the selected calibrator is overdue.");

				MessageBox.Show(this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}

			PopulateInputModulesList();
		}

		/// <summary>
		/// Output side of the calibrator handler above, with the same warning and module refill.
		/// </summary>
		private void cboOutCalibrator_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if ((cboOutCalibrator.SelectedItem is ValtaRa.Calibrator) &&
				_warnIfCalibratorOverDue && 
				((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).IsCalibratorOrModuleCalibrationOverdue(GetDueDate()))
			{
				string caption = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningCaption", "Warning, calibrator overdue");
				string message = TalbedexLang.LangMan.GetDialogText("CalibratorOverdueWarningMessage", "Warning, the calibration for the selected calibrator is overdue.");

				MessageBox.Show(this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}

			PopulateOutputModulesList();
		}

		/// <summary>
		/// Writes the current input calibrator and module into the points in scope: both All
		/// entries mean every point of every repeat, All Points with one repeat means every point
		/// of that repeat, and a single point means that point and all later points of the same
		/// repeat.
		/// </summary>
		private void cboInModule_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Warns only for external modules reported overdue; internal modules are not checked
			// here.
			if ((cboInModule.SelectedItem is ValtaRa.Module) &&
				_warnIfCalibratorOverDue && 
				((ValtaRa.Module)cboInModule.SelectedItem).External && 
				((ValtaRa.Module)cboInModule.SelectedItem).IsModuleCalibrationOverdue(GetDueDate()))
			{
				string caption = TalbedexLang.LangMan.GetDialogText("ModuleOverdueWarningCaption", "Warning, module overdue");
				string message = TalbedexLang.LangMan.GetDialogText("ModuleOverdueWarningMessage", "Warning, the calibration for the selected module is overdue.");

				MessageBox.Show(this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}

			// Writes happen only for changes made outside a bJustShow guard and only when the
			// input side is shown.
			if (bJustShow == false && _bInRefNeeded == true)
			{
				if ((cboRepeats.SelectedIndex == 0) && (cboPoints.SelectedIndex == 0))
				{
					foreach (ValtaRa.CalnRepeatResult repeat in _result.Repeats)
					{
						if (_result.InstruFunction.IsSwitch())
						{
							// Update all the calibrator references on all calibration points recursively
							foreach (ValtaRa.ResultPointSwitch point in repeat.ResultPoints)
							{
								// Fresh lists replace the old ones, so each point ends up with at
								// most one calibrator ID and one module ID.
								point.SetPoint.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
								point.SetPoint.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
								point.ResetPoint.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
								point.ResetPoint.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
								// the point must have a valid entry in the result structure
								if (cboInCalibrator.SelectedIndex > 0)
								{
									// Switch points take the same reference for their set and
									// reset points.
									point.SetPoint.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
									point.ResetPoint.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
								}
								else if (_bInRefNeeded)
								{
									// Inside this block _bInRefNeeded is already true, so choosing
									// the blank entry stores null rather than an empty list.
									point.SetPoint.CalibratorID = null;
									point.ResetPoint.CalibratorID = null;
								}
								if (cboInModule.SelectedIndex > 0)
								{
									// Module IDs take manufacturer and model from the module's
									// Model object and the serial number from the module itself.
									point.SetPoint.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
									point.ResetPoint.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
								}
								else if (_bInRefNeeded)
								{
									point.SetPoint.ModuleID = null;
									point.ResetPoint.ModuleID = null;
								}
							}
						}
						else
						{
							// Update all the calibrator references on all calibration points recursively
							foreach (ValtaRa.ResultPointXmtr point in repeat.ResultPoints)
							{
								// Transmitter points carry the input reference on InputVar only.
								point.InputVar.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
								point.InputVar.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
								// the point must have a valid entry in the result structure
								if (cboInCalibrator.SelectedIndex > 0)
									point.InputVar.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
								else if (_bInRefNeeded)
									point.InputVar.CalibratorID = null;
								if (cboInModule.SelectedIndex > 0)
									point.InputVar.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
								else if (_bInRefNeeded)
									point.InputVar.ModuleID = null;
							}
						}
					}
				}
				else if (cboPoints.SelectedIndex == 0)
				{
					// Single repeat: cboRepeats index k selects Repeats[k - 1].
					ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];
					if (_result.InstruFunction.IsSwitch())
					{
						// Update all the calibrator references on all calibration points recursively
						foreach (ValtaRa.ResultPointSwitch point in repeat.ResultPoints)
						{
							point.SetPoint.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.SetPoint.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							point.ResetPoint.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.ResetPoint.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							// the point must have a valid entry in the result structure
							if (cboInCalibrator.SelectedIndex > 0)
							{
								point.SetPoint.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
								point.ResetPoint.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
							}
							else if (_bInRefNeeded)
							{
								point.SetPoint.CalibratorID = null;
								point.ResetPoint.CalibratorID = null;
							}
							if (cboInModule.SelectedIndex > 0)
							{
								point.SetPoint.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
								point.ResetPoint.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
							}
							else if (_bInRefNeeded)
							{
								point.SetPoint.ModuleID = null;
								point.ResetPoint.ModuleID = null;
							}
						}
					}
					else
					{
						// Update all the calibrator references on all calibration points recursively
						foreach (ValtaRa.ResultPointXmtr point in repeat.ResultPoints)
						{
							point.InputVar.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.InputVar.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							// the point must have a valid entry in the result structure
							if (cboInCalibrator.SelectedIndex > 0)
								point.InputVar.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
							else if (_bInRefNeeded)
								point.InputVar.CalibratorID = null;
							if (cboInModule.SelectedIndex > 0)
								point.InputVar.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
							else if (_bInRefNeeded)
								point.InputVar.ModuleID = null;
						}
					}
				}
				else if (cboPoints.SelectedIndex > 0)
				{
					ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];
					// From the chosen point to the end of the repeat: with entry 3/5 selected
					// (index 3), i runs from 2 to 4, so points 3, 4 and 5 get the reference while
					// points 1 and 2 keep theirs.
					for (int i = cboPoints.SelectedIndex - 1; i <= repeat.ResultPoints.Count - 1; i++)
					{
						if (_result.InstruFunction.IsSwitch())
						{
							// The cast throws unless every point of a switch result is a
							// ResultPointSwitch.
							ValtaRa.ResultPointSwitch point = (ValtaRa.ResultPointSwitch)repeat.ResultPoints[i];
							point.SetPoint.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.SetPoint.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							point.ResetPoint.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.ResetPoint.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							// the point must have a valid entry in the result structure
							if (cboInCalibrator.SelectedIndex > 0)
							{
								point.SetPoint.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
								point.ResetPoint.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
							}
							else if (_bInRefNeeded)
							{
								point.SetPoint.CalibratorID = null;
								point.ResetPoint.CalibratorID = null;
							}
							if (cboInModule.SelectedIndex > 0)
							{
								point.SetPoint.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
								point.ResetPoint.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
							}
							else if (_bInRefNeeded)
							{
								point.SetPoint.ModuleID = null;
								point.ResetPoint.ModuleID = null;
							}
						}
						else
						{
							ValtaRa.ResultPointXmtr point = (ValtaRa.ResultPointXmtr)repeat.ResultPoints[i];
							point.InputVar.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.InputVar.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							// the point must have a valid entry in the result structure
							if (cboInCalibrator.SelectedIndex > 0)
								point.InputVar.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboInCalibrator.SelectedItem).SerialNbr));
							else if (_bInRefNeeded)
								point.InputVar.CalibratorID = null;
							if (cboInModule.SelectedIndex > 0)
								point.InputVar.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboInModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboInModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboInModule.SelectedItem).SerialNbr));
							else if (_bInRefNeeded)
								point.InputVar.ModuleID = null;
						}
					}
				}
			}
		}

		/// <summary>
		/// Output side of cboInModule_SelectedIndexChanged: same warning rule for external modules
		/// and the same three scopes, writing to OutputVar.
		/// </summary>
		private void cboOutModule_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Only used for Transmitters, no separate handling for switch...
			if ((cboOutModule.SelectedItem is ValtaRa.Module) &&
				_warnIfCalibratorOverDue && 
				((ValtaRa.Module)cboOutModule.SelectedItem).External && 
				((ValtaRa.Module)cboOutModule.SelectedItem).IsModuleCalibrationOverdue(GetDueDate()))
			{
				string caption = TalbedexLang.LangMan.GetDialogText("ModuleOverdueWarningCaption", "Warning, module overdue");
				string message = TalbedexLang.LangMan.GetDialogText("ModuleOverdueWarningMessage", "Warning, the calibration for the selected module is overdue.");

				MessageBox.Show(this, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}

			// Skipped for switch results and while bJustShow is raised.
			if (bJustShow == false && _bOutRefNeeded == true && _result.InstruFunction.IsSwitch() == false)
			{
				if ((cboRepeats.SelectedIndex == 0) && (cboPoints.SelectedIndex == 0))
				{
					foreach (ValtaRa.CalnRepeatResult repeat in _result.Repeats)
					{
						// Update all the calibrator references on all calibration points recursively
						foreach (ValtaRa.ResultPointXmtr point in repeat.ResultPoints)
						{
							point.OutputVar.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
							point.OutputVar.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
							// the point must have a valid entry in the result structure
							if (cboOutCalibrator.SelectedIndex > 0)
								point.OutputVar.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).SerialNbr));
							else if (_bOutRefNeeded)
								point.OutputVar.CalibratorID = null;
							if (cboOutModule.SelectedIndex > 0)
								point.OutputVar.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboOutModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboOutModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboOutModule.SelectedItem).SerialNbr));
							else if (_bOutRefNeeded)
								point.OutputVar.ModuleID = null;
						}
					}
				}
				else if (cboPoints.SelectedIndex == 0)
				{
					// Single repeat: cboRepeats index k selects Repeats[k - 1].
					ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];

					// Update all the calibrator references on all calibration points recursively
					foreach (ValtaRa.ResultPointXmtr point in repeat.ResultPoints)
					{
						point.OutputVar.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
						point.OutputVar.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
						// the point must have a valid entry in the result structure
						if (cboOutCalibrator.SelectedIndex > 0)
							point.OutputVar.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).SerialNbr));
						else if (_bOutRefNeeded)
							point.OutputVar.CalibratorID = null;
						if (cboOutModule.SelectedIndex > 0)
							point.OutputVar.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboOutModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboOutModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboOutModule.SelectedItem).SerialNbr));
						else if (_bOutRefNeeded)
							point.OutputVar.ModuleID = null;
					}
				}
				else if (cboPoints.SelectedIndex > 0)
				{
					ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];
					// Same range as the input side: the selected point through the last point of
					// the repeat.
					for (int i = cboPoints.SelectedIndex - 1; i <= repeat.ResultPoints.Count - 1; i++)
					{
						ValtaRa.ResultPointXmtr point = (ValtaRa.ResultPointXmtr)repeat.ResultPoints[i];
						point.OutputVar.CalibratorID = new System.Collections.Generic.List<ValtaRa.CalibratorID>();
						point.OutputVar.ModuleID = new System.Collections.Generic.List<ValtaRa.ModuleID>();
						// the point must have a valid entry in the result structure
						if (cboOutCalibrator.SelectedIndex > 0)
							point.OutputVar.CalibratorID.Add(new ValtaRa.CalibratorID(((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).Manufacturer, ((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).Model, ((ValtaRa.Calibrator)cboOutCalibrator.SelectedItem).SerialNbr));
						else if (_bOutRefNeeded)
							point.OutputVar.CalibratorID = null;
						if (cboOutModule.SelectedIndex > 0)
							point.OutputVar.ModuleID.Add(new ValtaRa.ModuleID(((ValtaRa.Module)cboOutModule.SelectedItem).Model.Manufacturer, ((ValtaRa.Module)cboOutModule.SelectedItem).Model.Model, ((ValtaRa.Module)cboOutModule.SelectedItem).SerialNbr));
						else if (_bOutRefNeeded)
							point.OutputVar.ModuleID = null;
					}
				}
			}
		}

		/// <summary>
		/// Copies the note into Remark for every point in scope on each text change, so each
		/// keystroke rewrites the whole scope; switch results are left alone.
		/// </summary>
		private void txtNote_TextChanged(object sender, System.EventArgs e)
		{
			// Only used for Transmitters, no seaparte handling of Switch...
			if (bJustShow == false && _result.InstruFunction.IsSwitch() == false)
			{
				if ((cboRepeats.SelectedIndex == 0) && (cboPoints.SelectedIndex == 0))
				{
					// Both All entries: every point of every repeat gets the note.
					foreach (ValtaRa.CalnRepeatResult repeat in _result.Repeats)
					{
						// Update the note on all calibration points
						foreach (ValtaRa.ResultPointXmtr point in repeat.ResultPoints)
						{
							point.Remark = txtNote.Text;
						}
					}
				}
				else if (cboPoints.SelectedIndex == 0)
				{
					// Single repeat with All Points: every point of that repeat gets the note.
					ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];

					// Update the note on all calibration points of the repeat
					foreach (ValtaRa.ResultPointXmtr point in repeat.ResultPoints)
					{
						point.Remark = txtNote.Text;
					}
				}
				else if (cboPoints.SelectedIndex > 0)
				{
					ValtaRa.CalnRepeatResult repeat = _result.Repeats[cboRepeats.SelectedIndex - 1];
					// A single point entry again means that point and all later ones in the
					// repeat.
					for (int i = cboPoints.SelectedIndex - 1; i <= repeat.ResultPoints.Count - 1; i++)
					{
						ValtaRa.ResultPointXmtr point = (ValtaRa.ResultPointXmtr)repeat.ResultPoints[i];
						point.Remark = txtNote.Text;
					}
				}
			}
		}

		/// <summary>
		/// Returns the result stored by the constructor, including any edits the handlers made.
		/// </summary>
		public ValtaRa.EventResult GetResult()
		{
			return _result;
		}

		/// <summary>
		/// Reference date for overdue checks, taken as the latest CalnTime among the repeats: for
		/// repeats at 10:00 and 14:30 on the same day it returns 14:30; with no repeats it returns
		/// DateTime.MinValue.
		/// </summary>
		private DateTime GetDueDate()
		{
			DateTime dueDate = DateTime.MinValue;
			
			foreach (ValtaRa.CalnRepeatResult repeat in _result.Repeats)
			{
				if (repeat.CalnTime > dueDate)
					dueDate = repeat.CalnTime;
			}

			return dueDate;
		}
	}
}
