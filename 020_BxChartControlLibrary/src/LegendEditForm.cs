/*
 * Edits a chart legend and the series it lists, writing every change straight into the
 * BxLegendControl passed to the constructor and its Chart as soon as a control changes. The
 * checked list mirrors the legend entries, and its selected index is also used as the index into
 * Chart.Series and into the legend's label colors, so list position, legend entry and series must
 * line up. Selecting an entry loads that series into the right-hand controls and enables them.
 * Each of those controls' change handlers then writes its value back to the selected series.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Windows.Forms;

namespace BxChartControlLibrary
{
	public class LegendEditForm : System.Windows.Forms.Form
	{
		private System.ComponentModel.Container components;
		private System.Windows.Forms.CheckedListBox LegendVisibleCheckedListBox;
		private System.Windows.Forms.Button LegendFontButton;
		private System.Windows.Forms.Button BackColorButton;
		private System.Windows.Forms.FontDialog fontDialog;
		private System.Windows.Forms.ColorDialog colorDialog;
		private System.Windows.Forms.GroupBox LegendGroupBox;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.TextBox NameTextBox;
		private System.Windows.Forms.Button SeriesColorButton;
		private System.Windows.Forms.CheckBox VisibleLegendCheckBox;
		private System.Windows.Forms.Button LabelColorButton;
		private System.Windows.Forms.Button BothColorButton;
		private System.Windows.Forms.CheckBox SeriesVisibleCheckBox;
		private System.Windows.Forms.GroupBox SeriesGroupBox;
		private System.Windows.Forms.NumericUpDown WidthNumericUpDown;
		private System.Windows.Forms.ComboBox DashStyleComboBox;
		private System.Windows.Forms.Label TickSizeLabel;
		private System.Windows.Forms.NumericUpDown TickSizeNumericUpDown;
		private System.Windows.Forms.Label SeriesWidthLabel;
		private System.Windows.Forms.CheckBox RightAxisCheckBox;
		private System.Windows.Forms.CheckBox TopAxisCheckBox;
		/// <summary>
		/// Legend being edited; every handler reads and writes through it and its Chart.
		/// </summary>
		private BxLegendControl ParentLegend;

		public LegendEditForm(BxLegendControl legend)
		{
			InitializeComponent();
			ParentLegend = legend;
			// Drops the designer's placeholder items so list index i matches legend text i;
			// SetItemChecked raises ItemCheck, which writes the same visibility back to the
			// legend.
			LegendVisibleCheckedListBox.Items.Clear();
			for (int i = 0; i < ParentLegend.LegendTextCount; ++ i)
			{			
				LegendVisibleCheckedListBox.Items.Add(ParentLegend.GetText(i));
				LegendVisibleCheckedListBox.SetItemChecked(i, ParentLegend[i]);
			}

			// Setting Checked raises CheckedChanged when the value differs, which assigns the same
			// value back to LegendVisible.
			VisibleLegendCheckBox.Checked = ParentLegend.LegendVisible;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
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
			this.LegendVisibleCheckedListBox = new System.Windows.Forms.CheckedListBox();
			this.fontDialog = new System.Windows.Forms.FontDialog();
			this.colorDialog = new System.Windows.Forms.ColorDialog();
			this.LegendFontButton = new System.Windows.Forms.Button();
			this.BackColorButton = new System.Windows.Forms.Button();
			this.LegendGroupBox = new System.Windows.Forms.GroupBox();
			this.VisibleLegendCheckBox = new System.Windows.Forms.CheckBox();
			this.label1 = new System.Windows.Forms.Label();
			this.NameTextBox = new System.Windows.Forms.TextBox();
			this.SeriesColorButton = new System.Windows.Forms.Button();
			this.LabelColorButton = new System.Windows.Forms.Button();
			this.BothColorButton = new System.Windows.Forms.Button();
			this.SeriesVisibleCheckBox = new System.Windows.Forms.CheckBox();
			this.SeriesGroupBox = new System.Windows.Forms.GroupBox();
			this.TopAxisCheckBox = new System.Windows.Forms.CheckBox();
			this.RightAxisCheckBox = new System.Windows.Forms.CheckBox();
			this.TickSizeNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.TickSizeLabel = new System.Windows.Forms.Label();
			this.DashStyleComboBox = new System.Windows.Forms.ComboBox();
			this.SeriesWidthLabel = new System.Windows.Forms.Label();
			this.WidthNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.LegendGroupBox.SuspendLayout();
			this.SeriesGroupBox.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.TickSizeNumericUpDown)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.WidthNumericUpDown)).BeginInit();
			this.SuspendLayout();
			// 
			// LegendVisibleCheckedListBox
			// 
			this.LegendVisibleCheckedListBox.HorizontalScrollbar = true;
			this.LegendVisibleCheckedListBox.Items.AddRange(new object[] {
																			 "TEST1",
																			 "TEST2",
																			 "TEST3",
																			 "TEST4"});
			this.LegendVisibleCheckedListBox.Location = new System.Drawing.Point(8, 16);
			this.LegendVisibleCheckedListBox.Name = "LegendVisibleCheckedListBox";
			this.LegendVisibleCheckedListBox.Size = new System.Drawing.Size(160, 214);
			this.LegendVisibleCheckedListBox.TabIndex = 0;
			this.LegendVisibleCheckedListBox.SelectedIndexChanged += new System.EventHandler(this.LegendVisibleCheckedListBox_SelectedIndexChanged);
			this.LegendVisibleCheckedListBox.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.LegendVisibleCheckedListBox_ItemCheck);
			// 
			// LegendFontButton
			// 
			this.LegendFontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LegendFontButton.Location = new System.Drawing.Point(8, 272);
			this.LegendFontButton.Name = "LegendFontButton";
			this.LegendFontButton.Size = new System.Drawing.Size(104, 23);
			this.LegendFontButton.TabIndex = 3;
			this.LegendFontButton.Text = "Legend Font";
			this.LegendFontButton.Click += new System.EventHandler(this.LegendFontButton_Click);
			// 
			// BackColorButton
			// 
			this.BackColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BackColorButton.Location = new System.Drawing.Point(8, 304);
			this.BackColorButton.Name = "BackColorButton";
			this.BackColorButton.Size = new System.Drawing.Size(104, 23);
			this.BackColorButton.TabIndex = 4;
			this.BackColorButton.Text = "Back Color";
			this.BackColorButton.Click += new System.EventHandler(this.BackColorButton_Click);
			// 
			// LegendGroupBox
			// 
			this.LegendGroupBox.Controls.AddRange(new System.Windows.Forms.Control[] {
																						 this.LegendVisibleCheckedListBox,
																						 this.LegendFontButton,
																						 this.BackColorButton,
																						 this.VisibleLegendCheckBox});
			this.LegendGroupBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.LegendGroupBox.Location = new System.Drawing.Point(8, 8);
			this.LegendGroupBox.Name = "LegendGroupBox";
			this.LegendGroupBox.Size = new System.Drawing.Size(176, 336);
			this.LegendGroupBox.TabIndex = 5;
			this.LegendGroupBox.TabStop = false;
			this.LegendGroupBox.Text = "Legend";
			// 
			// VisibleLegendCheckBox
			// 
			this.VisibleLegendCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.VisibleLegendCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.VisibleLegendCheckBox.Location = new System.Drawing.Point(8, 240);
			this.VisibleLegendCheckBox.Name = "VisibleLegendCheckBox";
			this.VisibleLegendCheckBox.TabIndex = 10;
			this.VisibleLegendCheckBox.Text = "Legend visible";
			this.VisibleLegendCheckBox.CheckedChanged += new System.EventHandler(this.VisibleLegendCheckBox_CheckedChanged);
			// 
			// label1
			// 
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label1.Location = new System.Drawing.Point(8, 24);
			this.label1.Name = "label1";
			this.label1.TabIndex = 7;
			this.label1.Text = "Name:";
			// 
			// NameTextBox
			// 
			this.NameTextBox.AcceptsReturn = true;
			this.NameTextBox.AutoSize = false;
			this.NameTextBox.Enabled = false;
			this.NameTextBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.NameTextBox.Location = new System.Drawing.Point(8, 48);
			this.NameTextBox.Multiline = true;
			this.NameTextBox.Name = "NameTextBox";
			this.NameTextBox.Size = new System.Drawing.Size(352, 40);
			this.NameTextBox.TabIndex = 8;
			this.NameTextBox.Text = "";
			this.NameTextBox.TextChanged += new System.EventHandler(this.NameTextBox_TextChanged);
			// 
			// SeriesColorButton
			// 
			this.SeriesColorButton.Enabled = false;
			this.SeriesColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.SeriesColorButton.Location = new System.Drawing.Point(112, 104);
			this.SeriesColorButton.Name = "SeriesColorButton";
			this.SeriesColorButton.Size = new System.Drawing.Size(88, 23);
			this.SeriesColorButton.TabIndex = 9;
			this.SeriesColorButton.Text = "Series color";
			this.SeriesColorButton.Click += new System.EventHandler(this.SeriesColorButton_Click);
			// 
			// LabelColorButton
			// 
			this.LabelColorButton.Enabled = false;
			this.LabelColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.LabelColorButton.Location = new System.Drawing.Point(208, 104);
			this.LabelColorButton.Name = "LabelColorButton";
			this.LabelColorButton.Size = new System.Drawing.Size(88, 23);
			this.LabelColorButton.TabIndex = 10;
			this.LabelColorButton.Text = "Label Color";
			this.LabelColorButton.Click += new System.EventHandler(this.LabelColorButton_Click);
			// 
			// BothColorButton
			// 
			this.BothColorButton.Enabled = false;
			this.BothColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.BothColorButton.Location = new System.Drawing.Point(16, 104);
			this.BothColorButton.Name = "BothColorButton";
			this.BothColorButton.Size = new System.Drawing.Size(88, 23);
			this.BothColorButton.TabIndex = 11;
			this.BothColorButton.Text = "Both color";
			this.BothColorButton.Click += new System.EventHandler(this.BothColorButton_Click);
			// 
			// SeriesVisibleCheckBox
			// 
			this.SeriesVisibleCheckBox.Enabled = false;
			this.SeriesVisibleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.SeriesVisibleCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.SeriesVisibleCheckBox.Location = new System.Drawing.Point(16, 136);
			this.SeriesVisibleCheckBox.Name = "SeriesVisibleCheckBox";
			this.SeriesVisibleCheckBox.TabIndex = 12;
			this.SeriesVisibleCheckBox.Text = "Series visible";
			this.SeriesVisibleCheckBox.CheckedChanged += new System.EventHandler(this.SeriesVisibleCheckBox_CheckedChanged);
			// 
			// SeriesGroupBox
			// 
			this.SeriesGroupBox.Controls.AddRange(new System.Windows.Forms.Control[] {
																						this.TopAxisCheckBox,
																						this.RightAxisCheckBox,
																						this.TickSizeNumericUpDown,
																						this.TickSizeLabel,
																						this.DashStyleComboBox,
																						this.SeriesWidthLabel,
																						this.WidthNumericUpDown,
																						this.NameTextBox,
																						this.label1,
																						this.SeriesColorButton,
																						this.LabelColorButton,
																						this.BothColorButton,
																						this.SeriesVisibleCheckBox});
			this.SeriesGroupBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.SeriesGroupBox.Location = new System.Drawing.Point(192, 8);
			this.SeriesGroupBox.Name = "SeriesGroupBox";
			this.SeriesGroupBox.Size = new System.Drawing.Size(368, 336);
			this.SeriesGroupBox.TabIndex = 13;
			this.SeriesGroupBox.TabStop = false;
			this.SeriesGroupBox.Text = "Series";
			// 
			// TopAxisCheckBox
			// 
			this.TopAxisCheckBox.Enabled = false;
			this.TopAxisCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.TopAxisCheckBox.Location = new System.Drawing.Point(160, 232);
			this.TopAxisCheckBox.Name = "TopAxisCheckBox";
			this.TopAxisCheckBox.TabIndex = 19;
			this.TopAxisCheckBox.Text = "Top axis";
			this.TopAxisCheckBox.CheckedChanged += new System.EventHandler(this.TopAxisCheckBox_CheckedChanged);
			// 
			// RightAxisCheckBox
			// 
			this.RightAxisCheckBox.Enabled = false;
			this.RightAxisCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.RightAxisCheckBox.Location = new System.Drawing.Point(160, 208);
			this.RightAxisCheckBox.Name = "RightAxisCheckBox";
			this.RightAxisCheckBox.TabIndex = 18;
			this.RightAxisCheckBox.Text = "Right axis";
			this.RightAxisCheckBox.CheckedChanged += new System.EventHandler(this.RightAxisCheckBox_CheckedChanged);
			// 
			// TickSizeNumericUpDown
			// 
			this.TickSizeNumericUpDown.Location = new System.Drawing.Point(232, 168);
			this.TickSizeNumericUpDown.Maximum = new System.Decimal(new int[] {
																				  25,
																				  0,
																				  0,
																				  0});
			this.TickSizeNumericUpDown.Name = "TickSizeNumericUpDown";
			this.TickSizeNumericUpDown.Size = new System.Drawing.Size(48, 20);
			this.TickSizeNumericUpDown.TabIndex = 17;
			this.TickSizeNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.TickSizeNumericUpDown.Visible = false;
			this.TickSizeNumericUpDown.ValueChanged += new System.EventHandler(this.TickSizeNumericUpDown_ValueChanged);
			// 
			// TickSizeLabel
			// 
			this.TickSizeLabel.AutoSize = true;
			this.TickSizeLabel.Location = new System.Drawing.Point(168, 172);
			this.TickSizeLabel.Name = "TickSizeLabel";
			this.TickSizeLabel.Size = new System.Drawing.Size(54, 13);
			this.TickSizeLabel.TabIndex = 16;
			this.TickSizeLabel.Text = "Tick size:";
			this.TickSizeLabel.Visible = false;
			// 
			// DashStyleComboBox
			// 
			this.DashStyleComboBox.Enabled = false;
			this.DashStyleComboBox.Items.AddRange(new object[] {
																   "Solid",
																   "Dash",
																   "Dot",
																   "DashDot",
																   "DashDotDot"});
			this.DashStyleComboBox.Location = new System.Drawing.Point(16, 208);
			this.DashStyleComboBox.Name = "DashStyleComboBox";
			this.DashStyleComboBox.Size = new System.Drawing.Size(121, 21);
			this.DashStyleComboBox.TabIndex = 15;
			this.DashStyleComboBox.Text = "Dash style";
			this.DashStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.DashStyleComboBox_SelectedIndexChanged);
			// 
			// SeriesWidthLabel
			// 
			this.SeriesWidthLabel.AutoSize = true;
			this.SeriesWidthLabel.Enabled = false;
			this.SeriesWidthLabel.Location = new System.Drawing.Point(24, 172);
			this.SeriesWidthLabel.Name = "SeriesWidthLabel";
			this.SeriesWidthLabel.Size = new System.Drawing.Size(72, 13);
			this.SeriesWidthLabel.TabIndex = 14;
			this.SeriesWidthLabel.Text = "Series width:";
			// 
			// WidthNumericUpDown
			// 
			this.WidthNumericUpDown.Enabled = false;
			this.WidthNumericUpDown.Location = new System.Drawing.Point(104, 168);
			this.WidthNumericUpDown.Maximum = new System.Decimal(new int[] {
																			   10,
																			   0,
																			   0,
																			   0});
			this.WidthNumericUpDown.Name = "WidthNumericUpDown";
			this.WidthNumericUpDown.Size = new System.Drawing.Size(48, 20);
			this.WidthNumericUpDown.TabIndex = 13;
			this.WidthNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			this.WidthNumericUpDown.Value = new System.Decimal(new int[] {
																			 1,
																			 0,
																			 0,
																			 0});
			this.WidthNumericUpDown.ValueChanged += new System.EventHandler(this.WidthNumericUpDown_ValueChanged);
			// 
			// LegendEditForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(562, 351);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.SeriesGroupBox,
																		  this.LegendGroupBox});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.MaximizeBox = false;
			this.Name = "LegendEditForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Legend Edit";
			this.LegendGroupBox.ResumeLayout(false);
			this.SeriesGroupBox.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.TickSizeNumericUpDown)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.WidthNumericUpDown)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// ItemCheck fires before the list updates its own check state, so the new state must come
		/// from e.NewValue; an Indeterminate value counts as visible.
		/// </summary>
		private void LegendVisibleCheckedListBox_ItemCheck(object sender, System.Windows.Forms.ItemCheckEventArgs e)
		{
			if (e.NewValue == CheckState.Unchecked)
			{
				ParentLegend[e.Index] = false;
			}
			else
			{
				ParentLegend[e.Index] = true;
			}
		}

		/// <summary>
		/// Starts the dialog from the current legend font and redraws the whole chart only when the
		/// user confirms.
		/// </summary>
		private void LegendFontButton_Click(object sender, System.EventArgs e)
		{
			fontDialog.Font = ParentLegend.Font;
			if (fontDialog.ShowDialog() == DialogResult.OK)
			{
				ParentLegend.Font = fontDialog.Font;
				ParentLegend.Chart.Refresh();
			}
		}

		private void BackColorButton_Click(object sender, System.EventArgs e)
		{
			colorDialog.Color = ParentLegend.BackColor;
			if (colorDialog.ShowDialog() == DialogResult.OK)
			{
				ParentLegend.BackColor = colorDialog.Color;
			}
		}

		/// <summary>
		/// Each assignment below raises the target control's change handler when the value changes,
		/// so loading echoes the series' own values back into it; e.g. setting the name text calls
		/// NameTextBox_TextChanged, which reassigns the same SeriesName.
		/// </summary>
		private void LegendVisibleCheckedListBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			NameTextBox.Text = ParentLegend.Chart.Series[Sel].SeriesName;
			NameTextBox.Enabled = true;
			SeriesColorButton.Enabled = true;
			LabelColorButton.Enabled = true;
			BothColorButton.Enabled = true;
			SeriesVisibleCheckBox.Checked = ParentLegend.Chart.Series[Sel].Visible;
			// Visibility can only be toggled for a series that holds at least one point.
			if (ParentLegend.Chart.Series[Sel].Count > 0)
				SeriesVisibleCheckBox.Enabled = true;
			else
				SeriesVisibleCheckBox.Enabled = false;
			WidthNumericUpDown.Enabled = true;
			// The width must lie in the spinner's 0..10 range.
			WidthNumericUpDown.Value = ParentLegend.Chart.Series[Sel].LineWidth;
			DashStyleComboBox.Enabled = true;
			// The combo items are listed in DashStyle enum order, Solid 0 through DashDotDot 4, so
			// the enum value is the item index; e.g. Dot gives index 2.
			DashStyleComboBox.SelectedIndex = (int)ParentLegend.Chart.Series[Sel].LineStyle;
			SeriesWidthLabel.Enabled = true;
 			// Tick size applies to every series type except Undefined (the plain line series);
 			// its spinner accepts 0..25.
 			if (ParentLegend.Chart.Series[Sel].SeriesType == Series_Type.Undefined)
			{
				TickSizeLabel.Visible = false;
				TickSizeNumericUpDown.Visible = false;
			}
			else
			{
				TickSizeLabel.Visible = true;
				TickSizeNumericUpDown.Visible = true;
				TickSizeNumericUpDown.Value = ParentLegend.Chart.Series[Sel].TickSize;
			}
			RightAxisCheckBox.Enabled = true;
			TopAxisCheckBox.Enabled = true;
			RightAxisCheckBox.Checked = ParentLegend.Chart.Series[Sel].RightAxis;
			TopAxisCheckBox.Checked = ParentLegend.Chart.Series[Sel].TopAxis;
			
		}

		/// <summary>
		/// Fires on every keystroke, so the series is renamed as the user types.
		/// </summary>
		private void NameTextBox_TextChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].SeriesName = NameTextBox.Text;
		}

		private void SeriesColorButton_Click(object sender, System.EventArgs e)
		{
			colorDialog.Color = ParentLegend.Chart.Series[LegendVisibleCheckedListBox.SelectedIndex].LineColor;
			if (colorDialog.ShowDialog() == DialogResult.OK)
			{
				int Sel = LegendVisibleCheckedListBox.SelectedIndex;
				ParentLegend.Chart.Series[Sel].LineColor = colorDialog.Color;
			}
		}

		private void VisibleLegendCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			ParentLegend.LegendVisible = VisibleLegendCheckBox.Checked;
		}

		/// <summary>
		/// Label colors are stored on the legend, not the series, so only the legend is refreshed.
		/// </summary>
		private void LabelColorButton_Click(object sender, System.EventArgs e)
		{
			colorDialog.Color = ParentLegend.GetLabelColor(LegendVisibleCheckedListBox.SelectedIndex);
			if (colorDialog.ShowDialog() == DialogResult.OK)
			{
				int Sel = LegendVisibleCheckedListBox.SelectedIndex;
				ParentLegend.SetLabelColor(Sel, colorDialog.Color);
				ParentLegend.Refresh();
			}
		}

		/// <summary>
		/// Applies one picked color to both the legend label and the series line, starting the
		/// dialog from the line color.
		/// </summary>
		private void BothColorButton_Click(object sender, System.EventArgs e)
		{
			colorDialog.Color = ParentLegend.Chart.Series[LegendVisibleCheckedListBox.SelectedIndex].LineColor;
			if (colorDialog.ShowDialog() == DialogResult.OK)
			{
				int Sel = LegendVisibleCheckedListBox.SelectedIndex;
				ParentLegend.SetLabelColor(Sel, colorDialog.Color);
				ParentLegend.Chart.Series[Sel].LineColor = colorDialog.Color;
				ParentLegend.Refresh();
			}
		}

		private void SeriesVisibleCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].Visible = SeriesVisibleCheckBox.Checked;

		}

		private void WidthNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].LineWidth = (int)WidthNumericUpDown.Value;
		}

		/// <summary>
		/// Inverse of the load step: the item index is cast back to DashStyle.
		/// </summary>
		private void DashStyleComboBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].LineStyle = (DashStyle)DashStyleComboBox.SelectedIndex;
		}

		private void TickSizeNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].TickSize = (int)TickSizeNumericUpDown.Value;
		}

		private void RightAxisCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].RightAxis = RightAxisCheckBox.Checked;
		}

		private void TopAxisCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			int Sel = LegendVisibleCheckedListBox.SelectedIndex;
			ParentLegend.Chart.Series[Sel].TopAxis = TopAxisCheckBox.Checked;
		}
	}
}
