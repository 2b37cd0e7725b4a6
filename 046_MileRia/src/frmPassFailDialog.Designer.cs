namespace MileRia
{
    partial class frmPassFailDialog
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmPassFailDialog));
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblResult = new System.Windows.Forms.Label();
            this.lblMaxFoundError = new System.Windows.Forms.Label();
            this.lblMostSignificantErrorUnit = new System.Windows.Forms.Label();
            this.lblMostSignificantErrorLimit = new System.Windows.Forms.Label();
            this.lblMaxFoundErrorValue = new System.Windows.Forms.Label();
            this.lblMostSignificantErrorUnitValue = new System.Windows.Forms.Label();
            this.lblMostSignificantErrorLimitValue = new System.Windows.Forms.Label();
            this.btnOk = new JalriZo.Button();
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
                | System.Windows.Forms.AnchorStyles.Left)));
            this.tableLayoutPanel1.AutoSize = true;
            this.tableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.Controls.Add(this.lblResult, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.lblMaxFoundError, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblMostSignificantErrorUnit, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.lblMostSignificantErrorLimit, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.lblMaxFoundErrorValue, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.lblMostSignificantErrorUnitValue, 1, 2);
            this.tableLayoutPanel1.Controls.Add(this.lblMostSignificantErrorLimitValue, 1, 3);
            this.tableLayoutPanel1.Controls.Add(this.btnOk, 0, 4);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(12, 12);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 5;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.Size = new System.Drawing.Size(209, 111);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // lblResult
            // 
            this.lblResult.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)));
            this.lblResult.AutoSize = true;
            this.tableLayoutPanel1.SetColumnSpan(this.lblResult, 2);
            this.lblResult.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblResult.Location = new System.Drawing.Point(76, 0);
            this.lblResult.Name = "lblResult";
            this.lblResult.Size = new System.Drawing.Size(56, 20);
            this.lblResult.TabIndex = 0;
            this.lblResult.Text = "PASSED";
            // 
            // lblMaxFoundError
            // 
            this.lblMaxFoundError.AutoSize = true;
            this.lblMaxFoundError.Location = new System.Drawing.Point(3, 20);
            this.lblMaxFoundError.Name = "lblMaxFoundError";
            this.lblMaxFoundError.Size = new System.Drawing.Size(112, 13);
            this.lblMaxFoundError.TabIndex = 1;
            this.lblMaxFoundError.Text = "Maximum Found Error:";
            // 
            // lblMostSignificantErrorUnit
            // 
            this.lblMostSignificantErrorUnit.AutoSize = true;
            this.lblMostSignificantErrorUnit.Location = new System.Drawing.Point(3, 40);
            this.lblMostSignificantErrorUnit.Name = "lblMostSignificantErrorUnit";
            this.lblMostSignificantErrorUnit.Size = new System.Drawing.Size(110, 13);
            this.lblMostSignificantErrorUnit.TabIndex = 2;
            this.lblMostSignificantErrorUnit.Text = "Most Significant Error:";
            // 
            // lblMostSignificantErrorLimit
            // 
            this.lblMostSignificantErrorLimit.AutoSize = true;
            this.lblMostSignificantErrorLimit.Location = new System.Drawing.Point(3, 60);
            this.lblMostSignificantErrorLimit.Name = "lblMostSignificantErrorLimit";
            this.lblMostSignificantErrorLimit.Size = new System.Drawing.Size(110, 13);
            this.lblMostSignificantErrorLimit.TabIndex = 3;
            this.lblMostSignificantErrorLimit.Text = "Most Significant Error:";
            // 
            // lblMaxFoundErrorValue
            // 
            this.lblMaxFoundErrorValue.AutoSize = true;
            this.lblMaxFoundErrorValue.Location = new System.Drawing.Point(121, 20);
            this.lblMaxFoundErrorValue.Name = "lblMaxFoundErrorValue";
            this.lblMaxFoundErrorValue.Size = new System.Drawing.Size(85, 13);
            this.lblMaxFoundErrorValue.TabIndex = 4;
            this.lblMaxFoundErrorValue.Text = "1.234 % of Span";
            // 
            // lblMostSignificantErrorUnitValue
            // 
            this.lblMostSignificantErrorUnitValue.AutoSize = true;
            this.lblMostSignificantErrorUnitValue.Location = new System.Drawing.Point(121, 40);
            this.lblMostSignificantErrorUnitValue.Name = "lblMostSignificantErrorUnitValue";
            this.lblMostSignificantErrorUnitValue.Size = new System.Drawing.Size(85, 13);
            this.lblMostSignificantErrorUnitValue.TabIndex = 5;
            this.lblMostSignificantErrorUnitValue.Text = "1.123 % of Span";
            // 
            // lblMostSignificantErrorLimitValue
            // 
            this.lblMostSignificantErrorLimitValue.AutoSize = true;
            this.lblMostSignificantErrorLimitValue.Location = new System.Drawing.Point(121, 60);
            this.lblMostSignificantErrorLimitValue.Name = "lblMostSignificantErrorLimitValue";
            this.lblMostSignificantErrorLimitValue.Size = new System.Drawing.Size(83, 13);
            this.lblMostSignificantErrorLimitValue.TabIndex = 6;
            this.lblMostSignificantErrorLimitValue.Text = "23.456 % of limit";
            // 
            // btnOk
            // 
            this.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.btnOk.BxLabelField = null;
            this.btnOk.BxParallelField = null;
            this.btnOk.BxParallelParentField = null;
            this.btnOk.BxPreviousField = null;
            this.btnOk.BxTextSel = JalriZo.GeneralTexts.Ok;
            this.tableLayoutPanel1.SetColumnSpan(this.btnOk, 2);
            this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOk.Location = new System.Drawing.Point(67, 83);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(75, 25);
            this.btnOk.TabIndex = 7;
            this.btnOk.Text = "Ok";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // frmPassFailDialog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ClientSize = new System.Drawing.Size(229, 124);
            this.Controls.Add(this.tableLayoutPanel1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmPassFailDialog";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Calibration Completed";
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Label lblResult;
        private System.Windows.Forms.Label lblMaxFoundError;
        private System.Windows.Forms.Label lblMostSignificantErrorUnit;
        private System.Windows.Forms.Label lblMostSignificantErrorLimit;
        private System.Windows.Forms.Label lblMaxFoundErrorValue;
        private System.Windows.Forms.Label lblMostSignificantErrorUnitValue;
        private System.Windows.Forms.Label lblMostSignificantErrorLimitValue;
        private JalriZo.Button btnOk;
    }
}
