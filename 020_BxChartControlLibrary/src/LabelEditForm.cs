/*
 * Edits the text, font and color of either a plain Windows Forms Label or a TextLabel, and the
 * rotation of a TextLabel, through a multiline text box. Each constructor copies the target's
 * values into the text box and sets exactly one of FormLabel and BxLabel, leaving the other null.
 * The Font and Color buttons change only the text box. OkButton_Click then writes every changed
 * value back to whichever target is set. Cancel closes the form without writing anything back.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace BxChartControlLibrary
{
	public class LabelEditForm : System.Windows.Forms.Form
	{
		
		private System.Windows.Forms.Button OkButton;
		private System.Windows.Forms.Button Cancel_Button;
		private System.Windows.Forms.Button FontButton;
		private System.Windows.Forms.Button ColorButton;
		private System.Windows.Forms.FontDialog fontDialog;
		private System.Windows.Forms.ColorDialog colorDialog;
		
		private System.Windows.Forms.Label FormLabel;
		private TextLabel BxLabel;
		private System.Windows.Forms.TextBox EditTextBox;
		private System.Windows.Forms.NumericUpDown RotationNumericUpDown;
		private System.Windows.Forms.Label RotationLabel;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// A plain Label has no rotation, so the rotation spinner and its caption are hidden and
		/// their value is never read back.
		/// </summary>
		public LabelEditForm(System.Windows.Forms.Label label)
		{
			
			InitializeComponent();

			FormLabel = label;
			BxLabel = null;

			EditTextBox.Text=label.Text;
			EditTextBox.ForeColor=label.ForeColor;
			EditTextBox.Font=label.Font;

			RotationNumericUpDown.Visible = false;
			RotationLabel.Visible = false;
		
		}

		/// <summary>
		/// The spinner allows 0 to 360. A Rotation outside that range makes the assignment of the
		/// spinner's Value throw ArgumentOutOfRangeException while the form is being built.
		/// </summary>
		public LabelEditForm(TextLabel label)
		{
			
			InitializeComponent();

			FormLabel = null;
			BxLabel = label;

			EditTextBox.Text=label.LabelText;
			EditTextBox.ForeColor=label.LabelColor;
			EditTextBox.Font=label.LabelFont;
			RotationNumericUpDown.Value = label.Rotation;

		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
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
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(LabelEditForm));
			this.fontDialog = new System.Windows.Forms.FontDialog();
			this.colorDialog = new System.Windows.Forms.ColorDialog();
			this.OkButton = new System.Windows.Forms.Button();
			this.Cancel_Button = new System.Windows.Forms.Button();
			this.FontButton = new System.Windows.Forms.Button();
			this.ColorButton = new System.Windows.Forms.Button();
			this.EditTextBox = new System.Windows.Forms.TextBox();
			this.RotationNumericUpDown = new System.Windows.Forms.NumericUpDown();
			this.RotationLabel = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.RotationNumericUpDown)).BeginInit();
			this.SuspendLayout();
			// 
			// OkButton
			// 
			this.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.OkButton.Location = new System.Drawing.Point(128, 160);
			this.OkButton.Name = "OkButton";
			this.OkButton.TabIndex = 1;
			this.OkButton.Text = "Ok";
			this.OkButton.Click += new System.EventHandler(this.OkButton_Click);
			// 
			// Cancel_Button
			// 
			this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.Cancel_Button.Location = new System.Drawing.Point(216, 160);
			this.Cancel_Button.Name = "Cancel_Button";
			this.Cancel_Button.TabIndex = 2;
			this.Cancel_Button.Text = "Cancel";
			// 
			// FontButton
			// 
			this.FontButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.FontButton.Location = new System.Drawing.Point(8, 96);
			this.FontButton.Name = "FontButton";
			this.FontButton.Size = new System.Drawing.Size(75, 24);
			this.FontButton.TabIndex = 3;
			this.FontButton.Text = "Font";
			this.FontButton.Click += new System.EventHandler(this.FontButton_Click);
			// 
			// ColorButton
			// 
			this.ColorButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.ColorButton.Location = new System.Drawing.Point(8, 128);
			this.ColorButton.Name = "ColorButton";
			this.ColorButton.TabIndex = 4;
			this.ColorButton.Text = "Color";
			this.ColorButton.Click += new System.EventHandler(this.ColorButton_Click);
			// 
			// EditTextBox
			// 
			this.EditTextBox.AcceptsReturn = true;
			this.EditTextBox.AutoSize = false;
			this.EditTextBox.Location = new System.Drawing.Point(8, 8);
			this.EditTextBox.MaxLength = 250;
			this.EditTextBox.Multiline = true;
			this.EditTextBox.Name = "EditTextBox";
			this.EditTextBox.Size = new System.Drawing.Size(416, 80);
			this.EditTextBox.TabIndex = 5;
			this.EditTextBox.Text = "textBox1";
			// 
			// RotationNumericUpDown
			// 
			this.RotationNumericUpDown.Location = new System.Drawing.Point(200, 96);
			this.RotationNumericUpDown.Maximum = new System.Decimal(new int[] {
																				  360,
																				  0,
																				  0,
																				  0});
			this.RotationNumericUpDown.Name = "RotationNumericUpDown";
			this.RotationNumericUpDown.Size = new System.Drawing.Size(56, 20);
			this.RotationNumericUpDown.TabIndex = 6;
			this.RotationNumericUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left;
			// 
			// RotationLabel
			// 
			this.RotationLabel.AutoSize = true;
			this.RotationLabel.Location = new System.Drawing.Point(128, 100);
			this.RotationLabel.Name = "RotationLabel";
			this.RotationLabel.Size = new System.Drawing.Size(73, 13);
			this.RotationLabel.TabIndex = 7;
			this.RotationLabel.Text = "Text rotation:";
			// 
			// LabelEditForm
			// 
			this.AcceptButton = this.OkButton;
			this.AutoScaleBaseSize = new System.Drawing.Size(6, 13);
			this.CancelButton = this.Cancel_Button;
			this.ClientSize = new System.Drawing.Size(434, 199);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.RotationLabel,
																		  this.RotationNumericUpDown,
																		  this.EditTextBox,
																		  this.ColorButton,
																		  this.FontButton,
																		  this.Cancel_Button,
																		  this.OkButton});
			this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.Name = "LabelEditForm";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "Text editor";
			((System.ComponentModel.ISupportInitialize)(this.RotationNumericUpDown)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The dialog opens on the text box's current font, and its result is copied straight back,
		/// so the text box previews the choice before Ok commits it.
		/// </summary>
		private void FontButton_Click(object sender, System.EventArgs e)
		{
			fontDialog.Font = EditTextBox.Font;
			fontDialog.ShowDialog();
			EditTextBox.Font = fontDialog.Font;
		
		}

		private void ColorButton_Click(object sender, System.EventArgs e)
		{
			colorDialog.Color = EditTextBox.ForeColor;
			colorDialog.ShowDialog();
			EditTextBox.ForeColor = colorDialog.Color;


		}

		/// <summary>
		/// Runs before the form closes with DialogResult.OK. Each property is assigned only when it
		/// differs, so setters on the target are not triggered by values that stay the same.
		/// </summary>
		private void OkButton_Click(object sender, System.EventArgs e)
		{
			if(FormLabel != null)
			{
				if(FormLabel.Text != EditTextBox.Text) 
				{
					FormLabel.Text = EditTextBox.Text;
				}

				if(FormLabel.Font != EditTextBox.Font) 
				{
					FormLabel.Font = EditTextBox.Font;
				}

				if(FormLabel.ForeColor != EditTextBox.ForeColor) 
				{
					FormLabel.ForeColor = EditTextBox.ForeColor;
				}
			}
			if(BxLabel != null)
			{
				if(BxLabel.LabelText != EditTextBox.Text) 
				{
					BxLabel.LabelText = EditTextBox.Text;
				}

				if(BxLabel.LabelFont != EditTextBox.Font) 
				{
					BxLabel.LabelFont = EditTextBox.Font;
				}

				if(BxLabel.LabelColor != EditTextBox.ForeColor) 
				{
					BxLabel.LabelColor = EditTextBox.ForeColor;
				}
				// The spinner holds a decimal, so its value is cast to int before it is stored.
				if(BxLabel.Rotation != RotationNumericUpDown.Value) 
				{
					BxLabel.Rotation = (int)RotationNumericUpDown.Value;
				}

			}
		}
	}
}
