/*
 * Builds a modal-style editor that changes a BxChartControl live. The constructor copies the
 * chart's axis and grid-line settings into four parallel tab pages (left, right, top, bottom) and
 * drops the tabs for axes the chart's series do not use. From then on, each control's change
 * handler writes its value straight back to the chart; nothing is buffered or undone when the form
 * closes. The Set...ControlsEnabled helpers grey out an axis's or grid's detail controls whenever
 * its visibility box is unchecked. Color and font buttons share one ColorDialog and one
 * FontDialog, preloading them with the chart's current value so that cancelling leaves the chart
 * unchanged.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Windows.Forms;

namespace BxChartControlLibrary
{
	/// <summary>
	/// Dialog for editing the axes, grid lines and common settings of a chart.
	/// </summary>
	public class ChartEditorForm : System.Windows.Forms.Form
	{
		/// <summary>
		/// Target chart. Every event handler reads or writes it directly, so it must be set before
		/// any control value is assigned.
		/// </summary>
		private BxChartControl Chart;

		#region Visual elements
		private System.Windows.Forms.TabPage LeftAxisTabPage;
		private System.Windows.Forms.TabPage RightAxisTabPage;
		private System.Windows.Forms.TabPage TopAxisTabPage;
		private System.Windows.Forms.TabPage BottomAxisTabPage;
		private System.Windows.Forms.TabControl tabControl;
		private System.Windows.Forms.CheckBox LeftVisibleCheckBox;
		private System.Windows.Forms.Button LeftLabelEditButton;
		private NumericUpDown LeftTicksNumericUpDown;
		private NumericUpDown LeftRotationNumericUpDown;
		private CheckBox LeftGridsVisibleCheckBox;
		/// <summary>
		/// Shared by all six color buttons, so each handler sets Color from the chart before
		/// showing it rather than relying on the last pick.
		/// </summary>
		private ColorDialog ColorDialog;
		/// <summary>
		/// Shared by all four numbers-font buttons; each handler loads the chart's current font
		/// first.
		/// </summary>
		private FontDialog FontDialog;
		private Button LeftMumbersFontButton;
		private Button LeftGridsColorButton;
		private ComboBox LeftDashStyleComboBox;
		private NumericUpDown LeftWidthNumericUpDown;
		private ComboBox RightDashStyleComboBox;
		private NumericUpDown RightWidthNumericUpDown;
		private Button RightGridsColorButton;
		private Button RightMumbersFontButton;
		private CheckBox RightGridsVisibleCheckBox;
		private NumericUpDown RightRotationNumericUpDown;
		private NumericUpDown RightTicksNumericUpDown;
		private Button RightLabelEditButton;
		private CheckBox RightVisibleCheckBox;
		private ComboBox TopDashStyleComboBox;
		private NumericUpDown TopWidthNumericUpDown;
		private Button TopGridsColorButton;
		private Button TopMumbersFontButton;
		private CheckBox TopGridsVisibleCheckBox;
		private NumericUpDown TopRotationNumericUpDown;
		private NumericUpDown TopTicksNumericUpDown;
		private Button TopLabelEditButton;
		private CheckBox TopVisibleCheckBox;
		private ComboBox BottomDashStyleComboBox;
		private NumericUpDown BottomWidthNumericUpDown;
		private Button BottomGridsColorButton;
		private Button BottomMumbersFontButton;
		private CheckBox BottomGridsVisibleCheckBox;
		private NumericUpDown BottomRotationNumericUpDown;
		private NumericUpDown BottomTicksNumericUpDown;
		private Button BottomLabelEditButton;
		private CheckBox BottomVisibleCheckBox;
		private Label LeftGridsWidthLabel;
		private Label LeftRotationLabel;
		private Label LeftTickCountLabel;
		private Label RightGridsWidthLabel;
		private Label RightRotationLabel;
		private Label RightTickCountLabel;
		private Label TopGridsWidthLabel;
		private Label TopRotationLabel;
		private Label TopTickCountLabel;
		private Label BottomGridsWidthLabel;
		private Label BottomRotationLabel;
		private Label BottomTickCountLabel;
		private System.Windows.Forms.TabPage ChartTabPage;
		private System.Windows.Forms.Button HeaderEditButton;
		private Button LeftAxisColorButton;
		private Button RightAxisColorButton;
		private Button TopAxisColorButton;
		private Button BottomAxisColorButton;
		private Button ChartBackColorButton;
		private Button EditLegendButton;
		/// <summary>
		/// InitializeComponent never assigns this, so it stays null and Dispose's null check skips
		/// it.
		/// </summary>
		private System.ComponentModel.Container components;
		#endregion

		#region Constructor, destructor
		public ChartEditorForm(BxChartControl chart)
		{
			// Creates the controls and subscribes their handlers, so it must run before any
			// control property is touched below.
			InitializeComponent();

			// Assigned before the control values are set, because setting Checked, Value or
			// SelectedIndex fires the handlers, which dereference Chart; moving this lower would
			// throw NullReferenceException.
			Chart = chart;
			// Checked starts false, so CheckedChanged fires only for axes the chart reports as
			// visible, and that handler writes the same value back to the chart.
			LeftVisibleCheckBox.Checked = chart.LeftAxisVisible;
			RightVisibleCheckBox.Checked = chart.RightAxisVisible;
			TopVisibleCheckBox.Checked = chart.TopAxisVisible;
			BottomVisibleCheckBox.Checked = chart.BottomAxisVisible;
			LeftGridsVisibleCheckBox.Checked = chart.LeftGridLinesVisible;
			RightGridsVisibleCheckBox.Checked = chart.RightGridLinesVisible;
			TopGridsVisibleCheckBox.Checked = chart.TopGridLinesVisible;
			BottomGridsVisibleCheckBox.Checked = chart.BottomGridLinesVisible;
			// Called explicitly because, when the chart value is false, Checked does not change
			// and no CheckedChanged event enables or disables the dependent controls.
			SetLeftAxisControlsEnabled(LeftVisibleCheckBox.Checked);
			SetRightAxisControlsEnabled(RightVisibleCheckBox.Checked);
			SetTopAxisControlsEnabled(TopVisibleCheckBox.Checked);
			SetBottomAxisControlsEnabled(BottomVisibleCheckBox.Checked);
			SetLeftGridsControlsEnabled(LeftGridsVisibleCheckBox.Checked);
			SetRightGridsControlsEnabled(RightGridsVisibleCheckBox.Checked);
			SetTopGridsControlsEnabled(TopGridsVisibleCheckBox.Checked);
			SetBottomGridsControlsEnabled(BottomGridsVisibleCheckBox.Checked);
			// NumericUpDown throws ArgumentOutOfRangeException for values outside its bounds, so
			// the chart's grid counts must lie in 2..25. A count of 2 equals the designer default
			// and fires no ValueChanged event.
			LeftTicksNumericUpDown.Value = chart.LeftGridCount;
			RightTicksNumericUpDown.Value = chart.RightGridCount;
			TopTicksNumericUpDown.Value = chart.TopGridCount;
			BottomTicksNumericUpDown.Value = chart.BottomGridCount;
			// Rotation spinners accept 0..360; a chart value outside that range throws here.
			LeftRotationNumericUpDown.Value = chart.LeftRotateGridLabels;
			RightRotationNumericUpDown.Value = chart.RightRotateGridLabels;
			TopRotationNumericUpDown.Value = chart.TopRotateGridLabels;
			BottomRotationNumericUpDown.Value = chart.BottomRotateGridLabels;
			// The five combo items follow DashStyle's order (Solid=0 through DashDotDot=4), so the
			// enum value is used as the index. DashStyle.Custom (5) would be out of range and
			// throw.
			LeftDashStyleComboBox.SelectedIndex = (int)chart.LeftGridPenDash;
			RightDashStyleComboBox.SelectedIndex = (int)chart.RightGridPenDash;
			TopDashStyleComboBox.SelectedIndex = (int)chart.TopGridPenDash;
			BottomDashStyleComboBox.SelectedIndex = (int)chart.BottomGridPenDash;
			// The float width is truncated to fit the 1..10 spinner. For example, 2.7 becomes 2,
			// and because 2 differs from the default 1, ValueChanged writes 2.0 back to the chart.
			LeftWidthNumericUpDown.Value = (int)chart.LeftGridPenWidth;
			RightWidthNumericUpDown.Value = (int)chart.RightGridPenWidth;
			TopWidthNumericUpDown.Value = (int)chart.TopGridPenWidth;
			BottomWidthNumericUpDown.Value = (int)chart.BottomGridPenWidth;

			// Top and right tabs are kept only when some series uses that axis.
			if ( ! Chart.Series.IsTopAxisVisible() )
			{
				tabControl.TabPages.Remove( TopAxisTabPage );
			}
			if ( ! Chart.Series.IsRightAxisVisible() )
			{
				tabControl.TabPages.Remove( RightAxisTabPage );
			}
			// The bottom tab is dropped only when the series use the top axis and not the bottom
			// one. If no series uses the top axis, bottom stays as the default horizontal tab.
			if ( Chart.Series.IsTopAxisVisible() && ! Chart.Series.IsBottomAxisVisible() )
			{
				tabControl.TabPages.Remove( BottomAxisTabPage );
			}
			// Same rule for left: for series only on the right and bottom axes, the top and left
			// tabs are removed, right and bottom remain, and the common-settings tab always
			// remains.
			if ( Chart.Series.IsRightAxisVisible() && ! Chart.Series.IsLeftAxisVisible() )
			{
				tabControl.TabPages.Remove( LeftAxisTabPage );
			}
		}//constructor

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed components are released only on an explicit Dispose, not from the finalizer
			// path.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}//Dispose
		#endregion

		/// <summary>
		/// Covers the axis-line controls only; grid-line controls are switched separately so they
		/// can stay enabled while the axis is hidden.
		/// </summary>
		private void SetLeftAxisControlsEnabled( bool enabled )
		{
			LeftLabelEditButton.Enabled = enabled;
			LeftTicksNumericUpDown.Enabled = enabled;
			LeftRotationNumericUpDown.Enabled = enabled;
			LeftMumbersFontButton.Enabled = enabled;
			LeftRotationLabel.Enabled = enabled;
			LeftTickCountLabel.Enabled = enabled;
			LeftAxisColorButton.Enabled = enabled;
		}//SetLeftAxisControlsEnabled

		private void SetRightAxisControlsEnabled( bool enabled )
		{
			RightLabelEditButton.Enabled = enabled;
			RightTicksNumericUpDown.Enabled = enabled;
			RightRotationNumericUpDown.Enabled = enabled;
			RightMumbersFontButton.Enabled = enabled;
			RightRotationLabel.Enabled = enabled;
			RightTickCountLabel.Enabled = enabled;
			RightAxisColorButton.Enabled = enabled;
		}//SetRightAxisControlsEnabled

		private void SetTopAxisControlsEnabled( bool enabled )
		{
			TopLabelEditButton.Enabled = enabled;
			TopTicksNumericUpDown.Enabled = enabled;
			TopRotationNumericUpDown.Enabled = enabled;
			TopMumbersFontButton.Enabled = enabled;
			TopRotationLabel.Enabled = enabled;
			TopTickCountLabel.Enabled = enabled;
			TopAxisColorButton.Enabled = enabled;
		}//SetTopAxisControlsEnabled

		private void SetBottomAxisControlsEnabled( bool enabled )
		{
			BottomLabelEditButton.Enabled = enabled;
			BottomTicksNumericUpDown.Enabled = enabled;
			BottomRotationNumericUpDown.Enabled = enabled;
			BottomMumbersFontButton.Enabled = enabled;
			BottomRotationLabel.Enabled = enabled;
			BottomTickCountLabel.Enabled = enabled;
			BottomAxisColorButton.Enabled = enabled;
		}//SetBottomAxisControlsEnabled

		/// <summary>
		/// Enables width, color and dash style only while that side's grid lines are visible.
		/// </summary>
		private void SetLeftGridsControlsEnabled( bool enabled )
		{
			LeftWidthNumericUpDown.Enabled = enabled;
			LeftGridsColorButton.Enabled = enabled;
			LeftGridsWidthLabel.Enabled = enabled;
			LeftDashStyleComboBox.Enabled = enabled;
		}//SetLeftGridsControlsEnabled

		private void SetRightGridsControlsEnabled( bool enabled )
		{
			RightWidthNumericUpDown.Enabled = enabled;
			RightGridsColorButton.Enabled = enabled;
			RightGridsWidthLabel.Enabled = enabled;
			RightDashStyleComboBox.Enabled = enabled;
		}//SetRightGridsControlsEnabled

		private void SetTopGridsControlsEnabled( bool enabled )
		{
			TopWidthNumericUpDown.Enabled = enabled;
			TopGridsColorButton.Enabled = enabled;
			TopGridsWidthLabel.Enabled = enabled;
			TopDashStyleComboBox.Enabled = enabled;
		}//SetTopGridsControlsEnabled

		private void SetBottomGridsControlsEnabled( bool enabled )
		{
			BottomWidthNumericUpDown.Enabled = enabled;
			BottomGridsColorButton.Enabled = enabled;
			BottomGridsWidthLabel.Enabled = enabled;
			BottomDashStyleComboBox.Enabled = enabled;
		}//SetBottomGridsControlsEnabled

		#region InitializeComponent
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.tabControl = new System.Windows.Forms.TabControl();
			this.LeftAxisTabPage = new System.Windows.Forms.TabPage();
			this.LeftDashStyleComboBox = new System.Windows.Forms.ComboBox();
			this.LeftWidthNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.LeftGridsWidthLabel = new System.Windows.Forms.Label();
			this.LeftGridsColorButton = new System.Windows.Forms.Button();
			this.LeftMumbersFontButton = new System.Windows.Forms.Button();
			this.LeftGridsVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.LeftRotationNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.LeftRotationLabel = new System.Windows.Forms.Label();
			this.LeftTickCountLabel = new System.Windows.Forms.Label();
			this.LeftTicksNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.LeftLabelEditButton = new System.Windows.Forms.Button();
			this.LeftVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.RightAxisTabPage = new System.Windows.Forms.TabPage();
			this.RightDashStyleComboBox = new System.Windows.Forms.ComboBox();
			this.RightWidthNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.RightGridsWidthLabel = new System.Windows.Forms.Label();
			this.RightGridsColorButton = new System.Windows.Forms.Button();
			this.RightMumbersFontButton = new System.Windows.Forms.Button();
			this.RightGridsVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.RightRotationNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.RightRotationLabel = new System.Windows.Forms.Label();
			this.RightTickCountLabel = new System.Windows.Forms.Label();
			this.RightTicksNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.RightLabelEditButton = new System.Windows.Forms.Button();
			this.RightVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.TopAxisTabPage = new System.Windows.Forms.TabPage();
			this.TopDashStyleComboBox = new System.Windows.Forms.ComboBox();
			this.TopWidthNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.TopGridsWidthLabel = new System.Windows.Forms.Label();
			this.TopGridsColorButton = new System.Windows.Forms.Button();
			this.TopMumbersFontButton = new System.Windows.Forms.Button();
			this.TopGridsVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.TopRotationNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.TopRotationLabel = new System.Windows.Forms.Label();
			this.TopTickCountLabel = new System.Windows.Forms.Label();
			this.TopTicksNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.TopLabelEditButton = new System.Windows.Forms.Button();
			this.TopVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.BottomAxisTabPage = new System.Windows.Forms.TabPage();
			this.BottomDashStyleComboBox = new System.Windows.Forms.ComboBox();
			this.BottomWidthNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.BottomGridsWidthLabel = new System.Windows.Forms.Label();
			this.BottomGridsColorButton = new System.Windows.Forms.Button();
			this.BottomMumbersFontButton = new System.Windows.Forms.Button();
			this.BottomGridsVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.BottomRotationNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.BottomRotationLabel = new System.Windows.Forms.Label();
			this.BottomTickCountLabel = new System.Windows.Forms.Label();
			this.BottomTicksNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.BottomLabelEditButton = new System.Windows.Forms.Button();
			this.BottomVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.ColorDialog = new System.Windows.Forms.ColorDialog();
			this.FontDialog = new System.Windows.Forms.FontDialog();
			this.ChartTabPage = new System.Windows.Forms.TabPage();
			this.HeaderEditButton = new System.Windows.Forms.Button();
			this.LeftAxisColorButton = new System.Windows.Forms.Button();
			this.RightAxisColorButton = new System.Windows.Forms.Button();
			this.TopAxisColorButton = new System.Windows.Forms.Button();
			this.BottomAxisColorButton = new System.Windows.Forms.Button();
			this.ChartBackColorButton = new System.Windows.Forms.Button();
			this.EditLegendButton = new System.Windows.Forms.Button();
			this.tabControl.SuspendLayout();
			this.LeftAxisTabPage.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.LeftWidthNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.LeftRotationNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.LeftTicksNumericUpDown)).BeginInit();
			this.RightAxisTabPage.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.RightWidthNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.RightRotationNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.RightTicksNumericUpDown)).BeginInit();
			this.TopAxisTabPage.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.TopWidthNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.TopRotationNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.TopTicksNumericUpDown)).BeginInit();
			this.BottomAxisTabPage.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.BottomWidthNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.BottomRotationNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.BottomTicksNumericUpDown)).BeginInit();
			this.ChartTabPage.SuspendLayout();
			this.SuspendLayout();
			// 
			// tabControl
			// 
			this.tabControl.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.LeftAxisTabPage,
            this.RightAxisTabPage,
            this.TopAxisTabPage,
            this.BottomAxisTabPage,
            this.ChartTabPage});
			this.tabControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabControl.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.tabControl.HotTrack = true;
			this.tabControl.Name = "tabControl";
			this.tabControl.SelectedIndex = 0;
			this.tabControl.Size = new System.Drawing.Size(506, 231);
			this.tabControl.TabIndex = 0;
			// 
			// LeftAxisTabPage
			// 
			this.LeftAxisTabPage.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.LeftAxisColorButton,
            this.LeftDashStyleComboBox,
            this.LeftWidthNumericUpDown,
            this.LeftGridsWidthLabel,
            this.LeftGridsColorButton,
            this.LeftMumbersFontButton,
            this.LeftGridsVisibleCheckBox,
            this.LeftRotationNumericUpDown,
            this.LeftRotationLabel,
            this.LeftTickCountLabel,
            this.LeftTicksNumericUpDown,
            this.LeftLabelEditButton,
            this.LeftVisibleCheckBox});
			this.LeftAxisTabPage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.LeftAxisTabPage.Location = new System.Drawing.Point(4, 22);
			this.LeftAxisTabPage.Name = "LeftAxisTabPage";
			this.LeftAxisTabPage.Size = new System.Drawing.Size(498, 205);
			this.LeftAxisTabPage.TabIndex = 0;
			this.LeftAxisTabPage.Text = "Left axis";
			// 
			// LeftDashStyleComboBox
			// 
			this.LeftDashStyleComboBox.Items.AddRange(new object[] {
            "Solid",
            "Dash",
            "Dot",
            "DashDot",
            "DashDotDot"});
			this.LeftDashStyleComboBox.Location = new System.Drawing.Point(208, 176);
			this.LeftDashStyleComboBox.Name = "LeftDashStyleComboBox";
			this.LeftDashStyleComboBox.Size = new System.Drawing.Size(121, 21);
			this.LeftDashStyleComboBox.TabIndex = 16;
			this.LeftDashStyleComboBox.Text = "Dash style";
			this.LeftDashStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.LeftDashStyleComboBox_SelectedIndexChanged);
			// 
			// LeftWidthNumericUpDown
			// 
			this.LeftWidthNumericUpDown.Location = new System.Drawing.Point(136, 176);
			this.LeftWidthNumericUpDown.Maximum = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.LeftWidthNumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.LeftWidthNumericUpDown.Name = "LeftWidthNumericUpDown";
			this.LeftWidthNumericUpDown.Size = new System.Drawing.Size(48, 20);
			this.LeftWidthNumericUpDown.TabIndex = 10;
			this.LeftWidthNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.LeftWidthNumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.LeftWidthNumericUpDown.ValueChanged += new System.EventHandler(this.LeftWidthNumericUpDown_ValueChanged);
			// 
			// LeftGridsWidthLabel
			// 
			this.LeftGridsWidthLabel.AutoSize = true;
			this.LeftGridsWidthLabel.Location = new System.Drawing.Point(24, 176);
			this.LeftGridsWidthLabel.Name = "LeftGridsWidthLabel";
			this.LeftGridsWidthLabel.Size = new System.Drawing.Size(89, 13);
			this.LeftGridsWidthLabel.TabIndex = 9;
			this.LeftGridsWidthLabel.Text = "Grid lines width:";
			// 
			// LeftGridsColorButton
			// 
			this.LeftGridsColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LeftGridsColorButton.Location = new System.Drawing.Point(208, 136);
			this.LeftGridsColorButton.Name = "LeftGridsColorButton";
			this.LeftGridsColorButton.TabIndex = 8;
			this.LeftGridsColorButton.Text = "Grid color";
			this.LeftGridsColorButton.Click += new System.EventHandler(this.LeftGridsColorButton_Click);
			// 
			// LeftMumbersFontButton
			// 
			this.LeftMumbersFontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LeftMumbersFontButton.Location = new System.Drawing.Point(208, 96);
			this.LeftMumbersFontButton.Name = "LeftMumbersFontButton";
			this.LeftMumbersFontButton.Size = new System.Drawing.Size(88, 23);
			this.LeftMumbersFontButton.TabIndex = 7;
			this.LeftMumbersFontButton.Text = "Numbers font";
			this.LeftMumbersFontButton.Click += new System.EventHandler(this.LeftMumbersFontButton_Click);
			// 
			// LeftGridsVisibleCheckBox
			// 
			this.LeftGridsVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LeftGridsVisibleCheckBox.Location = new System.Drawing.Point(24, 136);
			this.LeftGridsVisibleCheckBox.Name = "LeftGridsVisibleCheckBox";
			this.LeftGridsVisibleCheckBox.Size = new System.Drawing.Size(144, 24);
			this.LeftGridsVisibleCheckBox.TabIndex = 6;
			this.LeftGridsVisibleCheckBox.Text = "Grid lines visible";
			this.LeftGridsVisibleCheckBox.CheckedChanged += new System.EventHandler(this.LeftGridsVisibleCheckBox_CheckedChanged);
			// 
			// LeftRotationNumericUpDown
			// 
			this.LeftRotationNumericUpDown.Location = new System.Drawing.Point(136, 96);
			this.LeftRotationNumericUpDown.Maximum = new decimal(new int[] {
            360,
            0,
            0,
            0});
			this.LeftRotationNumericUpDown.Name = "LeftRotationNumericUpDown";
			this.LeftRotationNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.LeftRotationNumericUpDown.TabIndex = 5;
			this.LeftRotationNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.LeftRotationNumericUpDown.ValueChanged += new System.EventHandler(this.LeftRotationNumericUpDown_ValueChanged);
			// 
			// LeftRotationLabel
			// 
			this.LeftRotationLabel.AutoSize = true;
			this.LeftRotationLabel.Location = new System.Drawing.Point(24, 96);
			this.LeftRotationLabel.Name = "LeftRotationLabel";
			this.LeftRotationLabel.Size = new System.Drawing.Size(98, 13);
			this.LeftRotationLabel.TabIndex = 4;
			this.LeftRotationLabel.Text = "Numbers rotation:";
			// 
			// LeftTickCountLabel
			// 
			this.LeftTickCountLabel.AutoSize = true;
			this.LeftTickCountLabel.Location = new System.Drawing.Point(24, 56);
			this.LeftTickCountLabel.Name = "LeftTickCountLabel";
			this.LeftTickCountLabel.Size = new System.Drawing.Size(61, 13);
			this.LeftTickCountLabel.TabIndex = 3;
			this.LeftTickCountLabel.Text = "Tick count:";
			// 
			// LeftTicksNumericUpDown
			// 
			this.LeftTicksNumericUpDown.Location = new System.Drawing.Point(136, 56);
			this.LeftTicksNumericUpDown.Maximum = new decimal(new int[] {
            25,
            0,
            0,
            0});
			this.LeftTicksNumericUpDown.Minimum = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.LeftTicksNumericUpDown.Name = "LeftTicksNumericUpDown";
			this.LeftTicksNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.LeftTicksNumericUpDown.TabIndex = 2;
			this.LeftTicksNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.LeftTicksNumericUpDown.Value = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.LeftTicksNumericUpDown.ValueChanged += new System.EventHandler(this.LeftTicksNumericUpDown_ValueChanged);
			// 
			// LeftLabelEditButton
			// 
			this.LeftLabelEditButton.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.LeftLabelEditButton.Location = new System.Drawing.Point(208, 16);
			this.LeftLabelEditButton.Name = "LeftLabelEditButton";
			this.LeftLabelEditButton.TabIndex = 1;
			this.LeftLabelEditButton.Text = "Edit label";
			this.LeftLabelEditButton.Click += new System.EventHandler(this.LeftLabelEditButton_Click);
			// 
			// LeftVisibleCheckBox
			// 
			this.LeftVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LeftVisibleCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.LeftVisibleCheckBox.Location = new System.Drawing.Point(24, 16);
			this.LeftVisibleCheckBox.Name = "LeftVisibleCheckBox";
			this.LeftVisibleCheckBox.TabIndex = 0;
			this.LeftVisibleCheckBox.Text = "Axis visible";
			this.LeftVisibleCheckBox.CheckedChanged += new System.EventHandler(this.LeftVisibleCheckBox_CheckedChanged);
			// 
			// RightAxisTabPage
			// 
			this.RightAxisTabPage.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.RightAxisColorButton,
            this.RightDashStyleComboBox,
            this.RightWidthNumericUpDown,
            this.RightGridsWidthLabel,
            this.RightGridsColorButton,
            this.RightMumbersFontButton,
            this.RightGridsVisibleCheckBox,
            this.RightRotationNumericUpDown,
            this.RightRotationLabel,
            this.RightTickCountLabel,
            this.RightTicksNumericUpDown,
            this.RightLabelEditButton,
            this.RightVisibleCheckBox});
			this.RightAxisTabPage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.RightAxisTabPage.Location = new System.Drawing.Point(4, 22);
			this.RightAxisTabPage.Name = "RightAxisTabPage";
			this.RightAxisTabPage.Size = new System.Drawing.Size(498, 205);
			this.RightAxisTabPage.TabIndex = 1;
			this.RightAxisTabPage.Text = "Right axis";
			// 
			// RightDashStyleComboBox
			// 
			this.RightDashStyleComboBox.Items.AddRange(new object[] {
            "Solid",
            "Dash",
            "Dot",
            "DashDot",
            "DashDotDot"});
			this.RightDashStyleComboBox.Location = new System.Drawing.Point(208, 176);
			this.RightDashStyleComboBox.Name = "RightDashStyleComboBox";
			this.RightDashStyleComboBox.Size = new System.Drawing.Size(121, 21);
			this.RightDashStyleComboBox.TabIndex = 28;
			this.RightDashStyleComboBox.Text = "Dash style";
			this.RightDashStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.RightDashStyleComboBox_SelectedIndexChanged);
			// 
			// RightWidthNumericUpDown
			// 
			this.RightWidthNumericUpDown.Location = new System.Drawing.Point(136, 176);
			this.RightWidthNumericUpDown.Maximum = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.RightWidthNumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.RightWidthNumericUpDown.Name = "RightWidthNumericUpDown";
			this.RightWidthNumericUpDown.Size = new System.Drawing.Size(48, 20);
			this.RightWidthNumericUpDown.TabIndex = 27;
			this.RightWidthNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.RightWidthNumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.RightWidthNumericUpDown.ValueChanged += new System.EventHandler(this.RightWidthNumericUpDown_ValueChanged);
			// 
			// RightGridsWidthLabel
			// 
			this.RightGridsWidthLabel.AutoSize = true;
			this.RightGridsWidthLabel.Location = new System.Drawing.Point(24, 176);
			this.RightGridsWidthLabel.Name = "RightGridsWidthLabel";
			this.RightGridsWidthLabel.Size = new System.Drawing.Size(89, 13);
			this.RightGridsWidthLabel.TabIndex = 26;
			this.RightGridsWidthLabel.Text = "Grid lines width:";
			// 
			// RightGridsColorButton
			// 
			this.RightGridsColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.RightGridsColorButton.Location = new System.Drawing.Point(208, 136);
			this.RightGridsColorButton.Name = "RightGridsColorButton";
			this.RightGridsColorButton.TabIndex = 25;
			this.RightGridsColorButton.Text = "Grid color";
			this.RightGridsColorButton.Click += new System.EventHandler(this.RightGridsColorButton_Click);
			// 
			// RightMumbersFontButton
			// 
			this.RightMumbersFontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.RightMumbersFontButton.Location = new System.Drawing.Point(208, 96);
			this.RightMumbersFontButton.Name = "RightMumbersFontButton";
			this.RightMumbersFontButton.Size = new System.Drawing.Size(88, 23);
			this.RightMumbersFontButton.TabIndex = 24;
			this.RightMumbersFontButton.Text = "Numbers font";
			this.RightMumbersFontButton.Click += new System.EventHandler(this.RightMumbersFontButton_Click);
			// 
			// RightGridsVisibleCheckBox
			// 
			this.RightGridsVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.RightGridsVisibleCheckBox.Location = new System.Drawing.Point(24, 136);
			this.RightGridsVisibleCheckBox.Name = "RightGridsVisibleCheckBox";
			this.RightGridsVisibleCheckBox.Size = new System.Drawing.Size(144, 24);
			this.RightGridsVisibleCheckBox.TabIndex = 23;
			this.RightGridsVisibleCheckBox.Text = "Grid lines visible";
			this.RightGridsVisibleCheckBox.CheckedChanged += new System.EventHandler(this.RightGridsVisibleCheckBox_CheckedChanged);
			// 
			// RightRotationNumericUpDown
			// 
			this.RightRotationNumericUpDown.Location = new System.Drawing.Point(136, 96);
			this.RightRotationNumericUpDown.Maximum = new decimal(new int[] {
            360,
            0,
            0,
            0});
			this.RightRotationNumericUpDown.Name = "RightRotationNumericUpDown";
			this.RightRotationNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.RightRotationNumericUpDown.TabIndex = 22;
			this.RightRotationNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.RightRotationNumericUpDown.ValueChanged += new System.EventHandler(this.RightRotationNumericUpDown_ValueChanged);
			// 
			// RightRotationLabel
			// 
			this.RightRotationLabel.AutoSize = true;
			this.RightRotationLabel.Location = new System.Drawing.Point(24, 96);
			this.RightRotationLabel.Name = "RightRotationLabel";
			this.RightRotationLabel.Size = new System.Drawing.Size(98, 13);
			this.RightRotationLabel.TabIndex = 21;
			this.RightRotationLabel.Text = "Numbers rotation:";
			// 
			// RightTickCountLabel
			// 
			this.RightTickCountLabel.AutoSize = true;
			this.RightTickCountLabel.Location = new System.Drawing.Point(24, 56);
			this.RightTickCountLabel.Name = "RightTickCountLabel";
			this.RightTickCountLabel.Size = new System.Drawing.Size(61, 13);
			this.RightTickCountLabel.TabIndex = 20;
			this.RightTickCountLabel.Text = "Tick count:";
			// 
			// RightTicksNumericUpDown
			// 
			this.RightTicksNumericUpDown.Location = new System.Drawing.Point(136, 56);
			this.RightTicksNumericUpDown.Maximum = new decimal(new int[] {
            25,
            0,
            0,
            0});
			this.RightTicksNumericUpDown.Minimum = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.RightTicksNumericUpDown.Name = "RightTicksNumericUpDown";
			this.RightTicksNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.RightTicksNumericUpDown.TabIndex = 19;
			this.RightTicksNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.RightTicksNumericUpDown.Value = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.RightTicksNumericUpDown.ValueChanged += new System.EventHandler(this.RightTicksNumericUpDown_ValueChanged);
			// 
			// RightLabelEditButton
			// 
			this.RightLabelEditButton.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.RightLabelEditButton.Location = new System.Drawing.Point(208, 16);
			this.RightLabelEditButton.Name = "RightLabelEditButton";
			this.RightLabelEditButton.TabIndex = 18;
			this.RightLabelEditButton.Text = "Edit label";
			this.RightLabelEditButton.Click += new System.EventHandler(this.RightLabelEditButton_Click);
			// 
			// RightVisibleCheckBox
			// 
			this.RightVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.RightVisibleCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.RightVisibleCheckBox.Location = new System.Drawing.Point(24, 16);
			this.RightVisibleCheckBox.Name = "RightVisibleCheckBox";
			this.RightVisibleCheckBox.TabIndex = 17;
			this.RightVisibleCheckBox.Text = "Axis visible";
			this.RightVisibleCheckBox.CheckedChanged += new System.EventHandler(this.RightVisibleCheckBox_CheckedChanged);
			// 
			// TopAxisTabPage
			// 
			this.TopAxisTabPage.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.TopAxisColorButton,
            this.TopDashStyleComboBox,
            this.TopWidthNumericUpDown,
            this.TopGridsWidthLabel,
            this.TopGridsColorButton,
            this.TopMumbersFontButton,
            this.TopGridsVisibleCheckBox,
            this.TopRotationNumericUpDown,
            this.TopRotationLabel,
            this.TopTickCountLabel,
            this.TopTicksNumericUpDown,
            this.TopLabelEditButton,
            this.TopVisibleCheckBox});
			this.TopAxisTabPage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.TopAxisTabPage.Location = new System.Drawing.Point(4, 22);
			this.TopAxisTabPage.Name = "TopAxisTabPage";
			this.TopAxisTabPage.Size = new System.Drawing.Size(498, 205);
			this.TopAxisTabPage.TabIndex = 2;
			this.TopAxisTabPage.Text = "Top axis";
			// 
			// TopDashStyleComboBox
			// 
			this.TopDashStyleComboBox.Items.AddRange(new object[] {
            "Solid",
            "Dash",
            "Dot",
            "DashDot",
            "DashDotDot"});
			this.TopDashStyleComboBox.Location = new System.Drawing.Point(208, 176);
			this.TopDashStyleComboBox.Name = "TopDashStyleComboBox";
			this.TopDashStyleComboBox.Size = new System.Drawing.Size(121, 21);
			this.TopDashStyleComboBox.TabIndex = 28;
			this.TopDashStyleComboBox.Text = "Dash style";
			this.TopDashStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.TopDashStyleComboBox_SelectedIndexChanged);
			// 
			// TopWidthNumericUpDown
			// 
			this.TopWidthNumericUpDown.Location = new System.Drawing.Point(136, 176);
			this.TopWidthNumericUpDown.Maximum = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.TopWidthNumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.TopWidthNumericUpDown.Name = "TopWidthNumericUpDown";
			this.TopWidthNumericUpDown.Size = new System.Drawing.Size(48, 20);
			this.TopWidthNumericUpDown.TabIndex = 27;
			this.TopWidthNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.TopWidthNumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.TopWidthNumericUpDown.ValueChanged += new System.EventHandler(this.TopWidthNumericUpDown_ValueChanged);
			// 
			// TopGridsWidthLabel
			// 
			this.TopGridsWidthLabel.AutoSize = true;
			this.TopGridsWidthLabel.Location = new System.Drawing.Point(24, 176);
			this.TopGridsWidthLabel.Name = "TopGridsWidthLabel";
			this.TopGridsWidthLabel.Size = new System.Drawing.Size(89, 13);
			this.TopGridsWidthLabel.TabIndex = 26;
			this.TopGridsWidthLabel.Text = "Grid lines width:";
			// 
			// TopGridsColorButton
			// 
			this.TopGridsColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.TopGridsColorButton.Location = new System.Drawing.Point(208, 136);
			this.TopGridsColorButton.Name = "TopGridsColorButton";
			this.TopGridsColorButton.TabIndex = 25;
			this.TopGridsColorButton.Text = "Grid color";
			this.TopGridsColorButton.Click += new System.EventHandler(this.TopGridsColorButton_Click);
			// 
			// TopMumbersFontButton
			// 
			this.TopMumbersFontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.TopMumbersFontButton.Location = new System.Drawing.Point(208, 96);
			this.TopMumbersFontButton.Name = "TopMumbersFontButton";
			this.TopMumbersFontButton.Size = new System.Drawing.Size(88, 23);
			this.TopMumbersFontButton.TabIndex = 24;
			this.TopMumbersFontButton.Text = "Numbers font";
			this.TopMumbersFontButton.Click += new System.EventHandler(this.TopMumbersFontButton_Click);
			// 
			// TopGridsVisibleCheckBox
			// 
			this.TopGridsVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.TopGridsVisibleCheckBox.Location = new System.Drawing.Point(24, 136);
			this.TopGridsVisibleCheckBox.Name = "TopGridsVisibleCheckBox";
			this.TopGridsVisibleCheckBox.Size = new System.Drawing.Size(144, 24);
			this.TopGridsVisibleCheckBox.TabIndex = 23;
			this.TopGridsVisibleCheckBox.Text = "Grid lines visible";
			this.TopGridsVisibleCheckBox.CheckedChanged += new System.EventHandler(this.TopGridsVisibleCheckBox_CheckedChanged);
			// 
			// TopRotationNumericUpDown
			// 
			this.TopRotationNumericUpDown.Location = new System.Drawing.Point(136, 96);
			this.TopRotationNumericUpDown.Maximum = new decimal(new int[] {
            360,
            0,
            0,
            0});
			this.TopRotationNumericUpDown.Name = "TopRotationNumericUpDown";
			this.TopRotationNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.TopRotationNumericUpDown.TabIndex = 22;
			this.TopRotationNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.TopRotationNumericUpDown.ValueChanged += new System.EventHandler(this.TopRotationNumericUpDown_ValueChanged);
			// 
			// TopRotationLabel
			// 
			this.TopRotationLabel.AutoSize = true;
			this.TopRotationLabel.Location = new System.Drawing.Point(24, 96);
			this.TopRotationLabel.Name = "TopRotationLabel";
			this.TopRotationLabel.Size = new System.Drawing.Size(98, 13);
			this.TopRotationLabel.TabIndex = 21;
			this.TopRotationLabel.Text = "Numbers rotation:";
			// 
			// TopTickCountLabel
			// 
			this.TopTickCountLabel.AutoSize = true;
			this.TopTickCountLabel.Location = new System.Drawing.Point(24, 56);
			this.TopTickCountLabel.Name = "TopTickCountLabel";
			this.TopTickCountLabel.Size = new System.Drawing.Size(61, 13);
			this.TopTickCountLabel.TabIndex = 20;
			this.TopTickCountLabel.Text = "Tick count:";
			// 
			// TopTicksNumericUpDown
			// 
			this.TopTicksNumericUpDown.Location = new System.Drawing.Point(136, 56);
			this.TopTicksNumericUpDown.Maximum = new decimal(new int[] {
            25,
            0,
            0,
            0});
			this.TopTicksNumericUpDown.Minimum = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.TopTicksNumericUpDown.Name = "TopTicksNumericUpDown";
			this.TopTicksNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.TopTicksNumericUpDown.TabIndex = 19;
			this.TopTicksNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.TopTicksNumericUpDown.Value = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.TopTicksNumericUpDown.ValueChanged += new System.EventHandler(this.TopTicksNumericUpDown_ValueChanged);
			// 
			// TopLabelEditButton
			// 
			this.TopLabelEditButton.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.TopLabelEditButton.Location = new System.Drawing.Point(208, 16);
			this.TopLabelEditButton.Name = "TopLabelEditButton";
			this.TopLabelEditButton.TabIndex = 18;
			this.TopLabelEditButton.Text = "Edit label";
			this.TopLabelEditButton.Click += new System.EventHandler(this.TopLabelEditButton_Click);
			// 
			// TopVisibleCheckBox
			// 
			this.TopVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.TopVisibleCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.TopVisibleCheckBox.Location = new System.Drawing.Point(24, 16);
			this.TopVisibleCheckBox.Name = "TopVisibleCheckBox";
			this.TopVisibleCheckBox.TabIndex = 17;
			this.TopVisibleCheckBox.Text = "Axis visible";
			this.TopVisibleCheckBox.CheckedChanged += new System.EventHandler(this.TopVisibleCheckBox_CheckedChanged);
			// 
			// BottomAxisTabPage
			// 
			this.BottomAxisTabPage.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.BottomAxisColorButton,
            this.BottomDashStyleComboBox,
            this.BottomWidthNumericUpDown,
            this.BottomGridsWidthLabel,
            this.BottomGridsColorButton,
            this.BottomMumbersFontButton,
            this.BottomGridsVisibleCheckBox,
            this.BottomRotationNumericUpDown,
            this.BottomRotationLabel,
            this.BottomTickCountLabel,
            this.BottomTicksNumericUpDown,
            this.BottomLabelEditButton,
            this.BottomVisibleCheckBox});
			this.BottomAxisTabPage.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.BottomAxisTabPage.Location = new System.Drawing.Point(4, 22);
			this.BottomAxisTabPage.Name = "BottomAxisTabPage";
			this.BottomAxisTabPage.Size = new System.Drawing.Size(498, 205);
			this.BottomAxisTabPage.TabIndex = 3;
			this.BottomAxisTabPage.Text = "Bottom axis";
			// 
			// BottomDashStyleComboBox
			// 
			this.BottomDashStyleComboBox.Items.AddRange(new object[] {
            "Solid",
            "Dash",
            "Dot",
            "DashDot",
            "DashDotDot"});
			this.BottomDashStyleComboBox.Location = new System.Drawing.Point(208, 176);
			this.BottomDashStyleComboBox.Name = "BottomDashStyleComboBox";
			this.BottomDashStyleComboBox.Size = new System.Drawing.Size(121, 21);
			this.BottomDashStyleComboBox.TabIndex = 40;
			this.BottomDashStyleComboBox.Text = "Dash style";
			this.BottomDashStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.BottomDashStyleComboBox_SelectedIndexChanged);
			// 
			// BottomWidthNumericUpDown
			// 
			this.BottomWidthNumericUpDown.Location = new System.Drawing.Point(136, 176);
			this.BottomWidthNumericUpDown.Maximum = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.BottomWidthNumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.BottomWidthNumericUpDown.Name = "BottomWidthNumericUpDown";
			this.BottomWidthNumericUpDown.Size = new System.Drawing.Size(48, 20);
			this.BottomWidthNumericUpDown.TabIndex = 39;
			this.BottomWidthNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.BottomWidthNumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
			this.BottomWidthNumericUpDown.ValueChanged += new System.EventHandler(this.BottomWidthNumericUpDown_ValueChanged);
			// 
			// BottomGridsWidthLabel
			// 
			this.BottomGridsWidthLabel.AutoSize = true;
			this.BottomGridsWidthLabel.Location = new System.Drawing.Point(24, 176);
			this.BottomGridsWidthLabel.Name = "BottomGridsWidthLabel";
			this.BottomGridsWidthLabel.Size = new System.Drawing.Size(89, 13);
			this.BottomGridsWidthLabel.TabIndex = 38;
			this.BottomGridsWidthLabel.Text = "Grid lines width:";
			// 
			// BottomGridsColorButton
			// 
			this.BottomGridsColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BottomGridsColorButton.Location = new System.Drawing.Point(208, 136);
			this.BottomGridsColorButton.Name = "BottomGridsColorButton";
			this.BottomGridsColorButton.TabIndex = 37;
			this.BottomGridsColorButton.Text = "Grid color";
			this.BottomGridsColorButton.Click += new System.EventHandler(this.BottomGridsColorButton_Click);
			// 
			// BottomMumbersFontButton
			// 
			this.BottomMumbersFontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BottomMumbersFontButton.Location = new System.Drawing.Point(208, 96);
			this.BottomMumbersFontButton.Name = "BottomMumbersFontButton";
			this.BottomMumbersFontButton.Size = new System.Drawing.Size(88, 23);
			this.BottomMumbersFontButton.TabIndex = 36;
			this.BottomMumbersFontButton.Text = "Numbers font";
			this.BottomMumbersFontButton.Click += new System.EventHandler(this.BottomMumbersFontButton_Click);
			// 
			// BottomGridsVisibleCheckBox
			// 
			this.BottomGridsVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BottomGridsVisibleCheckBox.Location = new System.Drawing.Point(24, 136);
			this.BottomGridsVisibleCheckBox.Name = "BottomGridsVisibleCheckBox";
			this.BottomGridsVisibleCheckBox.Size = new System.Drawing.Size(144, 24);
			this.BottomGridsVisibleCheckBox.TabIndex = 35;
			this.BottomGridsVisibleCheckBox.Text = "Grid lines visible";
			this.BottomGridsVisibleCheckBox.CheckedChanged += new System.EventHandler(this.BottomGridsVisibleCheckBox_CheckedChanged);
			// 
			// BottomRotationNumericUpDown
			// 
			this.BottomRotationNumericUpDown.Location = new System.Drawing.Point(136, 96);
			this.BottomRotationNumericUpDown.Maximum = new decimal(new int[] {
            360,
            0,
            0,
            0});
			this.BottomRotationNumericUpDown.Name = "BottomRotationNumericUpDown";
			this.BottomRotationNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.BottomRotationNumericUpDown.TabIndex = 34;
			this.BottomRotationNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.BottomRotationNumericUpDown.ValueChanged += new System.EventHandler(this.BottomRotationNumericUpDown_ValueChanged);
			// 
			// BottomRotationLabel
			// 
			this.BottomRotationLabel.AutoSize = true;
			this.BottomRotationLabel.Location = new System.Drawing.Point(24, 96);
			this.BottomRotationLabel.Name = "BottomRotationLabel";
			this.BottomRotationLabel.Size = new System.Drawing.Size(98, 13);
			this.BottomRotationLabel.TabIndex = 33;
			this.BottomRotationLabel.Text = "Numbers rotation:";
			// 
			// BottomTickCountLabel
			// 
			this.BottomTickCountLabel.AutoSize = true;
			this.BottomTickCountLabel.Location = new System.Drawing.Point(24, 56);
			this.BottomTickCountLabel.Name = "BottomTickCountLabel";
			this.BottomTickCountLabel.Size = new System.Drawing.Size(61, 13);
			this.BottomTickCountLabel.TabIndex = 32;
			this.BottomTickCountLabel.Text = "Tick count:";
			// 
			// BottomTicksNumericUpDown
			// 
			this.BottomTicksNumericUpDown.Location = new System.Drawing.Point(136, 56);
			this.BottomTicksNumericUpDown.Maximum = new decimal(new int[] {
            25,
            0,
            0,
            0});
			this.BottomTicksNumericUpDown.Minimum = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.BottomTicksNumericUpDown.Name = "BottomTicksNumericUpDown";
			this.BottomTicksNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.BottomTicksNumericUpDown.TabIndex = 31;
			this.BottomTicksNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.BottomTicksNumericUpDown.Value = new decimal(new int[] {
            2,
            0,
            0,
            0});
			this.BottomTicksNumericUpDown.ValueChanged += new System.EventHandler(this.BottomTicksNumericUpDown_ValueChanged);
			// 
			// BottomLabelEditButton
			// 
			this.BottomLabelEditButton.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.BottomLabelEditButton.Location = new System.Drawing.Point(208, 16);
			this.BottomLabelEditButton.Name = "BottomLabelEditButton";
			this.BottomLabelEditButton.TabIndex = 30;
			this.BottomLabelEditButton.Text = "Edit label";
			this.BottomLabelEditButton.Click += new System.EventHandler(this.BottomLabelEditButton_Click);
			// 
			// BottomVisibleCheckBox
			// 
			this.BottomVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BottomVisibleCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.BottomVisibleCheckBox.Location = new System.Drawing.Point(24, 16);
			this.BottomVisibleCheckBox.Name = "BottomVisibleCheckBox";
			this.BottomVisibleCheckBox.TabIndex = 29;
			this.BottomVisibleCheckBox.Text = "Axis visible";
			this.BottomVisibleCheckBox.CheckedChanged += new System.EventHandler(this.BottomVisibleCheckBox_CheckedChanged);
			// 
			// ChartTabPage
			// 
			this.ChartTabPage.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.EditLegendButton,
            this.ChartBackColorButton,
            this.HeaderEditButton});
			this.ChartTabPage.Location = new System.Drawing.Point(4, 22);
			this.ChartTabPage.Name = "ChartTabPage";
			this.ChartTabPage.Size = new System.Drawing.Size(498, 205);
			this.ChartTabPage.TabIndex = 4;
			this.ChartTabPage.Text = "Chart common settings";
			// 
			// HeaderEditButton
			// 
			this.HeaderEditButton.Location = new System.Drawing.Point(16, 16);
			this.HeaderEditButton.Name = "HeaderEditButton";
			this.HeaderEditButton.Size = new System.Drawing.Size(80, 23);
			this.HeaderEditButton.TabIndex = 0;
			this.HeaderEditButton.Text = "Edit header";
			this.HeaderEditButton.Click += new System.EventHandler(this.HeaderEditButton_Click);
			// 
			// LeftAxisColorButton
			// 
			this.LeftAxisColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LeftAxisColorButton.Location = new System.Drawing.Point(208, 56);
			this.LeftAxisColorButton.Name = "LeftAxisColorButton";
			this.LeftAxisColorButton.Size = new System.Drawing.Size(88, 23);
			this.LeftAxisColorButton.TabIndex = 17;
			this.LeftAxisColorButton.Text = "Axis color";
			this.LeftAxisColorButton.Click += new System.EventHandler(this.LeftAxisColorButton_Click);
			// 
			// RightAxisColorButton
			// 
			this.RightAxisColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.RightAxisColorButton.Location = new System.Drawing.Point(208, 56);
			this.RightAxisColorButton.Name = "RightAxisColorButton";
			this.RightAxisColorButton.Size = new System.Drawing.Size(88, 23);
			this.RightAxisColorButton.TabIndex = 29;
			this.RightAxisColorButton.Text = "Axis color";
			this.RightAxisColorButton.Click += new System.EventHandler(this.RightAxisColorButton_Click);
			// 
			// TopAxisColorButton
			// 
			this.TopAxisColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.TopAxisColorButton.Location = new System.Drawing.Point(208, 56);
			this.TopAxisColorButton.Name = "TopAxisColorButton";
			this.TopAxisColorButton.Size = new System.Drawing.Size(88, 23);
			this.TopAxisColorButton.TabIndex = 29;
			this.TopAxisColorButton.Text = "Axis color";
			this.TopAxisColorButton.Click += new System.EventHandler(this.TopAxisColorButton_Click);
			// 
			// BottomAxisColorButton
			// 
			this.BottomAxisColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BottomAxisColorButton.Location = new System.Drawing.Point(208, 56);
			this.BottomAxisColorButton.Name = "BottomAxisColorButton";
			this.BottomAxisColorButton.Size = new System.Drawing.Size(88, 23);
			this.BottomAxisColorButton.TabIndex = 41;
			this.BottomAxisColorButton.Text = "Axis color";
			this.BottomAxisColorButton.Click += new System.EventHandler(this.BottomAxisColorButton_Click);
			// 
			// ChartBackColorButton
			// 
			this.ChartBackColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.ChartBackColorButton.Location = new System.Drawing.Point(16, 88);
			this.ChartBackColorButton.Name = "ChartBackColorButton";
			this.ChartBackColorButton.Size = new System.Drawing.Size(112, 23);
			this.ChartBackColorButton.TabIndex = 2;
			this.ChartBackColorButton.Text = "Background color";
			this.ChartBackColorButton.Click += new System.EventHandler(this.ChartBackColorButton_Click);
			// 
			// EditLegendButton
			// 
			this.EditLegendButton.Location = new System.Drawing.Point(16, 48);
			this.EditLegendButton.Name = "EditLegendButton";
			this.EditLegendButton.Size = new System.Drawing.Size(80, 23);
			this.EditLegendButton.TabIndex = 3;
			this.EditLegendButton.Text = "Edit legend";
			this.EditLegendButton.Click += new System.EventHandler(this.EditLegendButton_Click);
			// 
			// ChartEditorForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(506, 231);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
            this.tabControl});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "ChartEditorForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Chart editor";
			this.tabControl.ResumeLayout(false);
			this.LeftAxisTabPage.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.LeftWidthNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.LeftRotationNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.LeftTicksNumericUpDown)).EndInit();
			this.RightAxisTabPage.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.RightWidthNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.RightRotationNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.RightTicksNumericUpDown)).EndInit();
			this.TopAxisTabPage.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.TopWidthNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.TopRotationNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.TopTicksNumericUpDown)).EndInit();
			this.BottomAxisTabPage.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.BottomWidthNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.BottomRotationNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.BottomTicksNumericUpDown)).EndInit();
			this.ChartTabPage.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region Events handling
		/// <summary>
		/// Updates the enabled state first, then pushes visibility to the chart. The same handler
		/// also runs during construction when a chart axis is visible.
		/// </summary>
		private void LeftVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetLeftAxisControlsEnabled( LeftVisibleCheckBox.Checked );
			Chart.LeftAxisVisible = LeftVisibleCheckBox.Checked;
		}

		private void RightVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetRightAxisControlsEnabled( RightVisibleCheckBox.Checked );
			Chart.RightAxisVisible = RightVisibleCheckBox.Checked;
		}

		private void TopVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetTopAxisControlsEnabled( TopVisibleCheckBox.Checked );
			Chart.TopAxisVisible = TopVisibleCheckBox.Checked;
		}

		private void BottomVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetBottomAxisControlsEnabled( BottomVisibleCheckBox.Checked );
			Chart.BottomAxisVisible = BottomVisibleCheckBox.Checked;
		}

		private void LeftGridsVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetLeftGridsControlsEnabled( LeftGridsVisibleCheckBox.Checked );
			Chart.LeftGridLinesVisible = LeftGridsVisibleCheckBox.Checked;
		}

		private void RightGridsVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetRightGridsControlsEnabled( RightGridsVisibleCheckBox.Checked );
			Chart.RightGridLinesVisible = RightGridsVisibleCheckBox.Checked;
		}

		private void TopGridsVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetTopGridsControlsEnabled( TopGridsVisibleCheckBox.Checked );
			Chart.TopGridLinesVisible = TopGridsVisibleCheckBox.Checked;
		}

		private void BottomGridsVisibleCheckBox_CheckedChanged(object sender, EventArgs e)
		{
			SetBottomGridsControlsEnabled( BottomGridsVisibleCheckBox.Checked );
			Chart.BottomGridLinesVisible = BottomGridsVisibleCheckBox.Checked;
		}

		/// <summary>
		/// Saves the label text before the dialog so that, after OK, the text-changed event is
		/// raised only when the text actually differs. Cancel skips both the refresh and the event.
		/// </summary>
		private void LeftLabelEditButton_Click(object sender, System.EventArgs e)
		{
			string tempLabelText = Chart.LeftAxisControl.NameLabel.LabelText;
			LabelEditForm LeftAxisLabelEditFrom = new LabelEditForm( Chart.LeftAxisControl.NameLabel );
			if ( LeftAxisLabelEditFrom.ShowDialog() == DialogResult.OK )
			{
				// Both the axis control and the axis panel are repainted, since the edited label
				// belongs to the axis control shown inside that panel.
				Chart.LeftAxisControl.Refresh();
				Chart.AxisPanel.Refresh();
				if ( tempLabelText != Chart.LeftAxisControl.NameLabel.LabelText )
				{
					Chart.GenerateLeftAxisTextChangedEvent( Chart.LeftAxisControl.NameLabel.LabelText );
				}
			}
		}//LeftLabelEditButton_Click

		private void RightLabelEditButton_Click(object sender, System.EventArgs e)
		{
			string tempLabelText = Chart.RightAxisControl.NameLabel.LabelText;
			LabelEditForm RightAxisLabelEditFrom = new LabelEditForm( Chart.RightAxisControl.NameLabel );
			if ( RightAxisLabelEditFrom.ShowDialog() == DialogResult.OK )
			{
				Chart.RightAxisControl.Refresh();
				Chart.AxisPanel.Refresh();
				if ( tempLabelText != Chart.RightAxisControl.NameLabel.LabelText )
				{
					Chart.GenerateRightAxisTextChangedEvent( Chart.RightAxisControl.NameLabel.LabelText );
				}
			}
		}//RightLabelEditButton_Click

		private void TopLabelEditButton_Click(object sender, System.EventArgs e)
		{
			string tempLabelText = Chart.TopAxisControl.NameLabel.LabelText;
			LabelEditForm TopAxisLabelEditFrom = new LabelEditForm(Chart.TopAxisControl.NameLabel);
			if ( TopAxisLabelEditFrom.ShowDialog() == DialogResult.OK )
			{
				Chart.TopAxisControl.Refresh();
				Chart.AxisPanel.Refresh();
				if ( tempLabelText != Chart.TopAxisControl.NameLabel.LabelText )
				{
					Chart.GenerateTopAxisTextChangedEvent( Chart.TopAxisControl.NameLabel.LabelText );
				}
			}
		}//TopLabelEditButton_Click

		private void BottomLabelEditButton_Click(object sender, System.EventArgs e)
		{
			string tempLabelText = Chart.BottomAxisControl.NameLabel.LabelText;
			LabelEditForm BottomAxisLabelEditFrom = new LabelEditForm(Chart.BottomAxisControl.NameLabel);
			if ( BottomAxisLabelEditFrom.ShowDialog() == DialogResult.OK )
			{
				Chart.BottomAxisControl.Refresh();
				Chart.AxisPanel.Refresh();
				if ( tempLabelText != Chart.BottomAxisControl.NameLabel.LabelText )
				{
					Chart.GenerateBottomAxisTextChangedEvent( Chart.BottomAxisControl.NameLabel.LabelText );
				}
			}
		}//BottomLabelEditButton_Click

		/// <summary>
		/// The spinner's 2..25 bounds are the only range check before the count reaches the chart;
		/// Value is a whole number, so the int cast loses nothing.
		/// </summary>
		private void LeftTicksNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.LeftGridCount = (int)LeftTicksNumericUpDown.Value;
		}

		private void RightTicksNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.RightGridCount = (int)RightTicksNumericUpDown.Value;
		}

		private void TopTicksNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.TopGridCount = (int)TopTicksNumericUpDown.Value;
		}

		private void BottomTicksNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.BottomGridCount = (int)BottomTicksNumericUpDown.Value;
		}

		/// <summary>
		/// Degrees 0..360 go to the chart as an int.
		/// </summary>
		private void LeftRotationNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.LeftRotateGridLabels = (int)LeftRotationNumericUpDown.Value;
		}

		private void RightRotationNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.RightRotateGridLabels = (int)RightRotationNumericUpDown.Value;
		}

		private void TopRotationNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.TopRotateGridLabels = (int)TopRotationNumericUpDown.Value;
		}

		private void BottomRotationNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.BottomRotateGridLabels = (int)BottomRotationNumericUpDown.Value;
		}

		/// <summary>
		/// Decimal 1..10 converts exactly to float; these handlers also fire from the constructor
		/// whenever the chart width differs from 1.
		/// </summary>
		private void LeftWidthNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.LeftGridPenWidth = (float)LeftWidthNumericUpDown.Value;
		}

		private void RightWidthNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.RightGridPenWidth = (float)RightWidthNumericUpDown.Value;
		}

		private void TopWidthNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.TopGridPenWidth = (float)TopWidthNumericUpDown.Value;
		}

		private void BottomWidthNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			Chart.BottomGridPenWidth = (float)BottomWidthNumericUpDown.Value;
		}

		/// <summary>
		/// Relies on the item order matching DashStyle. Reordering or inserting items in the combo
		/// would silently change which style is applied.
		/// </summary>
		private void LeftDashStyleComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			Chart.LeftGridPenDash = (DashStyle)LeftDashStyleComboBox.SelectedIndex;
		}

		private void RightDashStyleComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			Chart.RightGridPenDash = (DashStyle)RightDashStyleComboBox.SelectedIndex;
		}

		private void TopDashStyleComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			Chart.TopGridPenDash = (DashStyle)TopDashStyleComboBox.SelectedIndex;
		}

		private void BottomDashStyleComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			Chart.BottomGridPenDash = (DashStyle)BottomDashStyleComboBox.SelectedIndex;
		}

		/// <summary>
		/// Preloads the dialog with the axis control's ForeColor so the picker opens on the current
		/// color. Only OK applies the choice.
		/// </summary>
		private void LeftAxisColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.LeftAxisControl.ForeColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.LeftAxisControl.ForeColor = ColorDialog.Color;
			}
		}//LeftAxisColorButton_Click

		private void RightAxisColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.RightAxisControl.ForeColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.RightAxisControl.ForeColor = ColorDialog.Color;
			}
		}//RightAxisColorButton_Click

		private void TopAxisColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.TopAxisControl.ForeColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.TopAxisControl.ForeColor = ColorDialog.Color;
			}
		}//TopAxisColorButton_Click

		private void BottomAxisColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.BottomAxisControl.ForeColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.BottomAxisControl.ForeColor = ColorDialog.Color;
			}
		}//BottomAxisColorButton_Click

		/// <summary>
		/// Same preload-then-apply pattern for the chart's left numbers font; Cancel leaves
		/// Chart.LeftFont unchanged.
		/// </summary>
		private void LeftMumbersFontButton_Click(object sender, System.EventArgs e)
		{
			FontDialog.Font = Chart.LeftFont;
			if ( FontDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.LeftFont = FontDialog.Font;
			}
		}//LeftMumbersFontButton_Click

		private void RightMumbersFontButton_Click(object sender, System.EventArgs e)
		{
			FontDialog.Font = Chart.RightFont;
			if ( FontDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.RightFont  = FontDialog.Font;
			}
		}//RightMumbersFontButton_Click

		private void TopMumbersFontButton_Click(object sender, System.EventArgs e)
		{
			FontDialog.Font = Chart.TopFont;
			if ( FontDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.TopFont = FontDialog.Font;
			}
		}//TopMumbersFontButton_Click

		private void BottomMumbersFontButton_Click(object sender, System.EventArgs e)
		{
			FontDialog.Font = Chart.BottomFont;
			if ( FontDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.BottomFont = FontDialog.Font;
			}
		}//BottomMumbersFontButton_Click

		/// <summary>
		/// Grid-line color is a chart property, separate from the axis control's ForeColor set by
		/// the axis color button.
		/// </summary>
		private void LeftGridsColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.LeftGridPenColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.LeftGridPenColor = ColorDialog.Color;
			}
		}//LeftGridsColorButton_Click

		private void RightGridsColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.RightGridPenColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.RightGridPenColor = ColorDialog.Color;
			}
		}//RightGridsColorButton_Click

		private void TopGridsColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.TopGridPenColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.TopGridPenColor = ColorDialog.Color;
			}
		}//TopGridsColorButton_Click

		private void BottomGridsColorButton_Click(object sender, EventArgs e)
		{
			ColorDialog.Color = Chart.BottomGridPenColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.BottomGridPenColor = ColorDialog.Color;
			}
		}//BottomGridsColorButton_Click

		/// <summary>
		/// Same change-detection scheme as the axis labels, but it refreshes the whole chart
		/// because the header is not part of an axis panel.
		/// </summary>
		private void HeaderEditButton_Click(object sender, System.EventArgs e)
		{
			string tempLabelText = Chart.HeaderLabel.LabelText;
			LabelEditForm HeaderEditFrom = new LabelEditForm( Chart.HeaderLabel );
			if ( HeaderEditFrom.ShowDialog() == DialogResult.OK )
			{
				Chart.Refresh();
				if ( tempLabelText != Chart.HeaderLabel.LabelText )
				{
					Chart.GenerateHeaderTextChangedEvent( Chart.HeaderLabel.LabelText );
				}
			}
		}//HeaderEditButton_Click

		private void EditLegendButton_Click(object sender, System.EventArgs e)
		{
			// The legend dialog's result is ignored; any edits it makes to the legend control are
			// applied however it is closed.
			LegendEditForm LEF = new LegendEditForm( Chart.bxLegendControl );
			LEF.ShowDialog();
		}//EditLegendButton_Click

		private void ChartBackColorButton_Click(object sender, EventArgs e)
		{
			// Changes the chart panel's background, not the chart control's own BackColor.
			ColorDialog.Color = Chart.ChartPanel.BackColor;
			if ( ColorDialog.ShowDialog() == DialogResult.OK )
			{
				Chart.ChartPanel.BackColor = ColorDialog.Color;
			}
		}//ChartBackColorButton_Click
		#endregion
	}//class ChartEditorForm
}//BxChartControlLibrary
