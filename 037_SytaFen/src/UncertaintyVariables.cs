/*
 * A WinForms user control that shows a title bar over up to four input rows, each with a variable
 * label, an uncertainty text box and a unit label. Rows 1 and 2 sit in the left column and rows 3
 * and 4 in the right. Callers choose which rows are visible with SetFields, give all rows one unit
 * with SetUnit, and clear the entries with ResetFields. Every text box checks its own text on each
 * change by parsing it into a Value, and empties the box when the text is rejected. The file also
 * declares a delegate type with a frmWait sender.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using ValtaRa;
using JalriZo;

namespace SytaFen
{
	public class UncertaintyVariables : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.Label lblUnit1;
		private System.Windows.Forms.Label lblUnit2;
		private System.Windows.Forms.Label lblUnit3;
		private System.Windows.Forms.Label lblUnit4;
		protected JalriZo.Label lblVariable1;
		/// <summary>
		/// The text boxes are public, so callers read the entered uncertainties straight from their
		/// Text.
		/// </summary>
		public System.Windows.Forms.TextBox txtUncert1;
		protected JalriZo.Label lblVariable2;
		public System.Windows.Forms.TextBox txtUncert2;
		protected JalriZo.Label lblVariable3;
		public System.Windows.Forms.TextBox txtUncert3;
		protected JalriZo.Label lblVariable4;
		public System.Windows.Forms.TextBox txtUncert4;
		protected System.Windows.Forms.Label lblTitle;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components;

		public UncertaintyVariables()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
		}

        /// <summary>
        /// Reads and writes the caption of lblTitle, whose default text is "Uncertainties".
        /// </summary>
        public string Title
        {
            get { return lblTitle.Text; }
            set { lblTitle.Text = value; }
        }

        /// <summary>
        /// Each flag shows or hides one row, all three of its controls together. Hiding a row keeps
        /// whatever text its box holds.
        /// </summary>
        public void SetFields(bool b1, bool b2, bool b3, bool b4)
        {
            // set which fields are visible
            this.lblVariable1.Visible = b1;
            this.txtUncert1.Visible = b1;
            this.lblUnit1.Visible = b1;
            this.lblVariable2.Visible = b2;
            this.txtUncert2.Visible = b2;
            this.lblUnit2.Visible = b2;
            this.lblVariable3.Visible = b3;
            this.txtUncert3.Visible = b3;
            this.lblUnit3.Visible = b3;
            this.lblVariable4.Visible = b4;
            this.txtUncert4.Visible = b4;
            this.lblUnit4.Visible = b4;
        }

        /// <summary>
        /// The same unit text goes on all four rows, hidden rows included.
        /// </summary>
        public void SetUnit(string sUnit)
        {
            this.lblUnit1.Text = sUnit;
            this.lblUnit2.Text = sUnit;
            this.lblUnit3.Text = sUnit;
            this.lblUnit4.Text = sUnit;
        }

        /// <summary>
        /// Each assignment raises that box's TextChanged handler, so every box goes through the
        /// check again with an empty string.
        /// </summary>
        public void ResetFields()
        {
            this.txtUncert1.Text = "";
            this.txtUncert2.Text = "";
            this.txtUncert3.Text = "";
            this.txtUncert4.Text = "";
        }



        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

		#region Visual Studio generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.lblVariable1 = new JalriZo.Label();
			this.txtUncert1 = new System.Windows.Forms.TextBox();
			this.lblUnit1 = new System.Windows.Forms.Label();
			this.lblUnit3 = new System.Windows.Forms.Label();
			this.lblUnit2 = new System.Windows.Forms.Label();
			this.lblVariable2 = new JalriZo.Label();
			this.txtUncert2 = new System.Windows.Forms.TextBox();
			this.lblVariable3 = new JalriZo.Label();
			this.txtUncert3 = new System.Windows.Forms.TextBox();
			this.lblVariable4 = new JalriZo.Label();
			this.lblUnit4 = new System.Windows.Forms.Label();
			this.txtUncert4 = new System.Windows.Forms.TextBox();
			this.lblTitle = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// lblVariable1
			// 
			this.lblVariable1.AutoEllipsis = true;
			this.lblVariable1.BxParallelParentField = null;
			this.lblVariable1.BxPreviousField = null;
			this.lblVariable1.Location = new System.Drawing.Point(10, 24);
			this.lblVariable1.Name = "lblVariable1";
			this.lblVariable1.Size = new System.Drawing.Size(170, 20);
			this.lblVariable1.TabIndex = 1;
			this.lblVariable1.Text = "Variable 1";
			// 
			// txtUncert1
			// 
			this.txtUncert1.BackColor = System.Drawing.SystemColors.Window;
			this.txtUncert1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtUncert1.Location = new System.Drawing.Point(180, 24);
			this.txtUncert1.Name = "txtUncert1";
			this.txtUncert1.Size = new System.Drawing.Size(80, 20);
			this.txtUncert1.TabIndex = 2;
			this.txtUncert1.TextChanged += new System.EventHandler(this.txtUncert1_TextChanged);
			// 
			// lblUnit1
			// 
			this.lblUnit1.AutoEllipsis = true;
			this.lblUnit1.Location = new System.Drawing.Point(266, 24);
			this.lblUnit1.Name = "lblUnit1";
			this.lblUnit1.Size = new System.Drawing.Size(120, 20);
			this.lblUnit1.TabIndex = 3;
			this.lblUnit1.Text = "[unit]";
			// 
			// lblUnit3
			// 
			this.lblUnit3.AutoEllipsis = true;
			this.lblUnit3.Location = new System.Drawing.Point(662, 27);
			this.lblUnit3.Name = "lblUnit3";
			this.lblUnit3.Size = new System.Drawing.Size(120, 20);
			this.lblUnit3.TabIndex = 9;
			this.lblUnit3.Text = "[unit]";
			// 
			// lblUnit2
			// 
			this.lblUnit2.AutoEllipsis = true;
			this.lblUnit2.Location = new System.Drawing.Point(266, 48);
			this.lblUnit2.Name = "lblUnit2";
			this.lblUnit2.Size = new System.Drawing.Size(120, 20);
			this.lblUnit2.TabIndex = 6;
			this.lblUnit2.Text = "[unit]";
			// 
			// lblVariable2
			// 
			this.lblVariable2.AutoEllipsis = true;
			this.lblVariable2.BxParallelParentField = null;
			this.lblVariable2.BxPreviousField = null;
			this.lblVariable2.Location = new System.Drawing.Point(10, 48);
			this.lblVariable2.Name = "lblVariable2";
			this.lblVariable2.Size = new System.Drawing.Size(170, 20);
			this.lblVariable2.TabIndex = 4;
			this.lblVariable2.Text = "Variable 2";
			// 
			// txtUncert2
			// 
			this.txtUncert2.BackColor = System.Drawing.SystemColors.Window;
			this.txtUncert2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtUncert2.Location = new System.Drawing.Point(180, 48);
			this.txtUncert2.Name = "txtUncert2";
			this.txtUncert2.Size = new System.Drawing.Size(80, 20);
			this.txtUncert2.TabIndex = 5;
			this.txtUncert2.TextChanged += new System.EventHandler(this.txtUncert2_TextChanged);
			// 
			// lblVariable3
			// 
			this.lblVariable3.AutoEllipsis = true;
			this.lblVariable3.BxParallelParentField = null;
			this.lblVariable3.BxPreviousField = null;
			this.lblVariable3.Location = new System.Drawing.Point(406, 24);
			this.lblVariable3.Name = "lblVariable3";
			this.lblVariable3.Size = new System.Drawing.Size(170, 20);
			this.lblVariable3.TabIndex = 7;
			this.lblVariable3.Text = "Variable 3";
			// 
			// txtUncert3
			// 
			this.txtUncert3.BackColor = System.Drawing.SystemColors.Window;
			this.txtUncert3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtUncert3.Location = new System.Drawing.Point(576, 24);
			this.txtUncert3.Name = "txtUncert3";
			this.txtUncert3.Size = new System.Drawing.Size(80, 20);
			this.txtUncert3.TabIndex = 8;
			this.txtUncert3.TextChanged += new System.EventHandler(this.txtUncert3_TextChanged);
			// 
			// lblVariable4
			// 
			this.lblVariable4.AutoEllipsis = true;
			this.lblVariable4.BxParallelParentField = null;
			this.lblVariable4.BxPreviousField = null;
			this.lblVariable4.Location = new System.Drawing.Point(406, 48);
			this.lblVariable4.Name = "lblVariable4";
			this.lblVariable4.Size = new System.Drawing.Size(170, 20);
			this.lblVariable4.TabIndex = 10;
			this.lblVariable4.Text = "Variable 4";
			// 
			// lblUnit4
			// 
			this.lblUnit4.AutoEllipsis = true;
			this.lblUnit4.Location = new System.Drawing.Point(662, 48);
			this.lblUnit4.Name = "lblUnit4";
			this.lblUnit4.Size = new System.Drawing.Size(120, 20);
			this.lblUnit4.TabIndex = 12;
			this.lblUnit4.Text = "[unit]";
			// 
			// txtUncert4
			// 
			this.txtUncert4.BackColor = System.Drawing.SystemColors.Window;
			this.txtUncert4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.txtUncert4.Location = new System.Drawing.Point(576, 48);
			this.txtUncert4.Name = "txtUncert4";
			this.txtUncert4.Size = new System.Drawing.Size(80, 20);
			this.txtUncert4.TabIndex = 11;
			this.txtUncert4.TextChanged += new System.EventHandler(this.txtUncert4_TextChanged);
			// 
			// lblTitle
			// 
			this.lblTitle.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.lblTitle.AutoEllipsis = true;
			this.lblTitle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(242)))), ((int)(((byte)(242)))), ((int)(((byte)(242)))));
			this.lblTitle.Location = new System.Drawing.Point(0, 0);
			this.lblTitle.Name = "lblTitle";
			this.lblTitle.Size = new System.Drawing.Size(812, 16);
			this.lblTitle.TabIndex = 0;
			this.lblTitle.Text = "Uncertainties";
			// 
			// UncertaintyVariables
			// 
			this.Controls.Add(this.lblTitle);
			this.Controls.Add(this.lblVariable4);
			this.Controls.Add(this.lblUnit4);
			this.Controls.Add(this.txtUncert4);
			this.Controls.Add(this.lblVariable3);
			this.Controls.Add(this.txtUncert3);
			this.Controls.Add(this.lblVariable2);
			this.Controls.Add(this.txtUncert2);
			this.Controls.Add(this.lblUnit3);
			this.Controls.Add(this.lblUnit2);
			this.Controls.Add(this.lblUnit1);
			this.Controls.Add(this.lblVariable1);
			this.Controls.Add(this.txtUncert1);
			this.Name = "UncertaintyVariables";
			this.Size = new System.Drawing.Size(812, 72);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

        #region Eventbehandlung
        /// <summary>
        /// Parses the text with away-from-zero rounding. If the result is flagged illegal, the box
        /// is emptied silently. If parsing throws a FormatException, a warning with the exception
        /// message appears first, under a heading looked up by the key "error_heading" with "Error"
        /// passed as the default. In both cases, setting Text to "" fires this handler again with
        /// empty text.
        /// </summary>
        private void txtUncert1_TextChanged(object sender, System.EventArgs e)
        {
            try
            {
                Value vTemp = new Value(this.txtUncert1.Text, Value.UseAwayFromZeroRounding);
                if (vTemp.IsIllegalValue){
                    this.txtUncert1.Text = "";
                }
            }
            catch (FormatException ex)
            {
                MessageBox.Show(this, ex.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtUncert1.Text = "";
            }
        }

        /// <summary>
        /// Same check as the row 1 handler, applied to txtUncert2.
        /// </summary>
        private void txtUncert2_TextChanged(object sender, System.EventArgs e)
        {
            try
            {
                Value vTemp = new Value(this.txtUncert2.Text, Value.UseAwayFromZeroRounding);
                if (vTemp.IsIllegalValue)
                {
                    this.txtUncert2.Text = "";
                }
            }
            catch (FormatException ex)
            {
                MessageBox.Show(this, ex.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtUncert2.Text = "";
            }
        }

        /// <summary>
        /// Same check as the row 1 handler, applied to txtUncert3.
        /// </summary>
        private void txtUncert3_TextChanged(object sender, System.EventArgs e)
        {
            try
            {
                Value vTemp = new Value(this.txtUncert3.Text, Value.UseAwayFromZeroRounding);
                if (vTemp.IsIllegalValue)
                {
                    this.txtUncert3.Text = "";
                }
            }
            catch (FormatException ex)
            {
                MessageBox.Show(this, ex.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtUncert3.Text = "";
            }
        }

        /// <summary>
        /// Same check as the row 1 handler, applied to txtUncert4.
        /// </summary>
        private void txtUncert4_TextChanged(object sender, System.EventArgs e)
        {
            try
            {
                Value vTemp = new Value(this.txtUncert4.Text, Value.UseAwayFromZeroRounding);
                if (vTemp.IsIllegalValue)
                {
                    this.txtUncert4.Text = "";
                }
            }
            catch (FormatException ex)
            {
                MessageBox.Show(this, ex.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtUncert4.Text = "";
            }
        }
        #endregion
    }

    /// <summary>
    /// Delegate type that takes a frmWait sender and an untyped argument object, and returns
    /// nothing.
    /// </summary>
    public delegate void WaitProcessDelegate(frmWait sender, Object args);
}
