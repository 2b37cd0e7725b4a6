/*
 * Edits one end of an axis range, the minimum or the maximum, together with the axis format
 * string, and applies them to the BxAxisControl only when OK is clicked. MyValue holds the last
 * value that parsed, as a double or, for a time/date axis, as DateTime ticks. The two text boxes
 * stay in step: changing the format re-renders MyValue into the value box, and that text is parsed
 * back into MyValue.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace BxChartControlLibrary
{
	public class MinMaxValueForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button OkButton;
		private System.Windows.Forms.Button Cancelbutton;
		private System.Windows.Forms.TextBox ValuetextBox;
		private System.Windows.Forms.TextBox FormatStringtextBox;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		/// <summary>
		/// Last successfully parsed value; text that does not parse leaves it unchanged.
		/// </summary>
		private double MyValue;
		private System.Windows.Forms.CheckBox AutomaticCheckBox;
		private BxAxisControl Axis;
		/// <summary>
		/// True to edit the axis maximum, false for the minimum.
		/// </summary>
		private bool MaxValue;
		private System.ComponentModel.Container components;

		public MinMaxValueForm(BxAxisControl axis, bool maxvalue)
		{
			InitializeComponent();
			Axis = axis;
			MaxValue = maxvalue;
			if (MaxValue)
				MyValue = axis.MaximumValue;
			else
				MyValue = axis.MinimumValue;
			AutomaticCheckBox.Checked = axis.AutomaticMinMax;
			if (!axis.TimeDateAxis)
			{
				ValuetextBox.Multiline = false;
				FormatStringtextBox.Multiline = false;
			}
			// MyValue must be set before this: filling the format box raises its TextChanged,
			// which renders MyValue into the value box.
			InitTextBox(FormatStringtextBox, axis.FormatString);
			if (AutomaticCheckBox.Checked)
			{
				ValuetextBox.Enabled = false;
			}
		}

		/// <summary>
		/// Parses the current text, falling back to MyValue when it does not parse; the setter
		/// renders the value with the current format and leaves the text unchanged if formatting
		/// throws.
		/// </summary>
		public double Value
		{
			get
			{
				try
				{
					if (Axis.TimeDateAxis)
					{
                        DateTime DT = DateTime.Parse(ValuetextBox.Text);
						return DT.Ticks;
					}
					else
						return double.Parse(ValuetextBox.Text);
				}
				catch
				{
					return MyValue;
				}
			}
			set
			{
				MyValue = value;
				try
				{
					if (Axis.TimeDateAxis)
						ValuetextBox.Text = new DateTime((long)value).ToString(FormatStringtextBox.Text);
					else
						ValuetextBox.Text = value.ToString(FormatStringtextBox.Text);
				}
				catch
				{
				}
			}
		}
		private void InitTextBox(TextBox box, string text)
		{
			box.Text = text;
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
			this.OkButton = new System.Windows.Forms.Button();
			this.Cancelbutton = new System.Windows.Forms.Button();
			this.ValuetextBox = new System.Windows.Forms.TextBox();
			this.FormatStringtextBox = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.AutomaticCheckBox = new System.Windows.Forms.CheckBox();
			this.SuspendLayout();
			// 
			// OkButton
			// 
			this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.OkButton.Location = new System.Drawing.Point(64, 184);
			this.OkButton.Name = "OkButton";
			this.OkButton.TabIndex = 0;
			this.OkButton.Text = "Ok";
			this.OkButton.Click += new System.EventHandler(this.OkButton_Click);
			// 
			// Cancelbutton
			// 
			this.Cancelbutton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.Cancelbutton.Location = new System.Drawing.Point(152, 184);
			this.Cancelbutton.Name = "Cancelbutton";
			this.Cancelbutton.TabIndex = 1;
			this.Cancelbutton.Text = "Cancel";
			// 
			// ValuetextBox
			// 
			this.ValuetextBox.AcceptsReturn = true;
			this.ValuetextBox.AutoSize = false;
			this.ValuetextBox.Location = new System.Drawing.Point(8, 24);
			this.ValuetextBox.MaxLength = 50;
			this.ValuetextBox.Multiline = true;
			this.ValuetextBox.Name = "ValuetextBox";
			this.ValuetextBox.Size = new System.Drawing.Size(296, 40);
			this.ValuetextBox.TabIndex = 2;
			this.ValuetextBox.Text = "textBox1";
			this.ValuetextBox.WordWrap = false;
			this.ValuetextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ValuetextBox_KeyPress);
			this.ValuetextBox.TextChanged += new System.EventHandler(this.ValuetextBox_TextChanged);
			// 
			// FormatStringtextBox
			// 
			this.FormatStringtextBox.AcceptsReturn = true;
			this.FormatStringtextBox.AutoSize = false;
			this.FormatStringtextBox.Location = new System.Drawing.Point(8, 96);
			this.FormatStringtextBox.MaxLength = 50;
			this.FormatStringtextBox.Multiline = true;
			this.FormatStringtextBox.Name = "FormatStringtextBox";
			this.FormatStringtextBox.Size = new System.Drawing.Size(296, 40);
			this.FormatStringtextBox.TabIndex = 3;
			this.FormatStringtextBox.Text = "textBox1";
			this.FormatStringtextBox.WordWrap = false;
			this.FormatStringtextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.FormatStringtextBox_KeyPress);
			this.FormatStringtextBox.TextChanged += new System.EventHandler(this.FormatStringtextBox_TextChanged);
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label1.Location = new System.Drawing.Point(8, 8);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(38, 13);
			this.label1.TabIndex = 4;
			this.label1.Text = "Value:";
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label2.Location = new System.Drawing.Point(8, 80);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(107, 13);
			this.label2.TabIndex = 5;
			this.label2.Text = "Value format string:";
			// 
			// AutomaticCheckBox
			// 
			this.AutomaticCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.AutomaticCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.AutomaticCheckBox.Location = new System.Drawing.Point(8, 144);
			this.AutomaticCheckBox.Name = "AutomaticCheckBox";
			this.AutomaticCheckBox.Size = new System.Drawing.Size(120, 24);
			this.AutomaticCheckBox.TabIndex = 6;
			this.AutomaticCheckBox.Text = "Automatic values";
			this.AutomaticCheckBox.CheckedChanged += new System.EventHandler(this.AutomaticCheckBox_CheckedChanged);
			// 
			// MinMaxValueForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(314, 215);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.AutomaticCheckBox,
																		  this.label2,
																		  this.label1,
																		  this.FormatStringtextBox,
																		  this.ValuetextBox,
																		  this.Cancelbutton,
																		  this.OkButton});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.Name = "MinMaxValueForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Value editor";
			this.ResumeLayout(false);

		}
		#endregion

		private void FormatStringtextBox_TextChanged(object sender, System.EventArgs e)
		{
			// Rendering can lose precision that then sticks: with format "0.0", 1.234 is shown as
			// "1.2" and ValuetextBox_TextChanged stores 1.2 in MyValue.
			Value = MyValue;
		}

		private void ValuetextBox_TextChanged(object sender, System.EventArgs e)
		{
			try
			{
				if (Axis.TimeDateAxis)
					MyValue = DateTime.Parse(ValuetextBox.Text).Ticks;			
				else
					MyValue = double.Parse(ValuetextBox.Text);
			}
			catch
			{
			}
		}

		private void AutomaticCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			AxisUserSettings s = Axis.AxisSettings;
			if (AutomaticCheckBox.Checked)
			{
				ValuetextBox.Enabled = false;
			}
			else
			{
				ValuetextBox.Enabled = true;
				// Turning automatic off restores the axis format and loads the stored setting for
				// this end into the value box.
				InitTextBox(FormatStringtextBox, Axis.FormatString);
				if (MaxValue)
					Value = s.Max;
				else
					Value = s.Min;
			}
		}

		private void OkButton_Click(object sender, System.EventArgs e)
		{
			// Switching to automatic applies at once and returns, skipping the format and value
			// steps.
			if (Axis.AutomaticMinMax != AutomaticCheckBox.Checked)
			{
				if (AutomaticCheckBox.Checked)
				{
					Axis.AutomaticMinMax = true;
					Axis.Refresh();
					return;
				}
				else
				{
					Axis.AutomaticMinMax = false;
				}
			}
			if (FormatStringtextBox.Text != Axis.FormatString)
			{
				// The new format is adopted only if formatting the current value with it does not
				// throw.
				try
				{
					if (Axis.TimeDateAxis)
						new DateTime((long)MyValue).ToString(FormatStringtextBox.Text);
					else
						MyValue.ToString(FormatStringtextBox.Text);
					Axis.FormatString = FormatStringtextBox.Text;
				}
				catch
				{
				}
			}
			AxisUserSettings S = Axis.AxisSettings;
			if (MaxValue)
			{
				if (S.Max != MyValue)
				{
					try
					{
						// The axis setter runs first, so the stored setting is updated only if the
						// axis accepts the value.
						Axis.MaximumValue = MyValue;
						S.Max = MyValue;
					}
					catch
					{
					}
				}
			}
			else
			{
				if (S.Min != MyValue)
				{
					try
					{
						Axis.MinimumValue = MyValue;
						S.Min = MyValue;
					}
					catch
					{					
					}
				}
			}
			Axis.AxisSettings = S;
			Axis.Refresh();
	
		}
		private void FormatStringtextBox_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Enter is swallowed once the box holds two lines, so the text never grows past that.
			if (FormatStringtextBox.Lines.Length >= 2)
				if (e.KeyChar == '\r')
					e.Handled = true;
		}
		private void ValuetextBox_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			if (ValuetextBox.Lines.Length >= 2)
				if (e.KeyChar == '\r')
					e.Handled = true;
		}
	}
}
