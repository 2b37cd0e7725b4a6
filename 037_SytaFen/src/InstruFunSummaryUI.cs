/*
 * Shows a read-only summary of one instrument function: its position, device and function name,
 * its input range, and then either its output range and transfer function or its set and reset
 * points. Callers hand over the function through either SetData overload. That stores it and at
 * once refills every value label through UpdateUIWithData. GetData returns whatever was stored
 * last.
 */
using System;
using System.ComponentModel;
using System.Drawing;

namespace SytaFen
{
	/// <summary>
	/// Summary description for InstruFunSummary.
	/// </summary>
	public class InstruFunSummaryUI : System.Windows.Forms.UserControl
	{		
		private ValtaRa.InstrumentFunction instruFun = null;
		
		// Date of last calibration
		private object CalDate	= null;

		protected System.Windows.Forms.Label txtTransFunc;
		protected JalriZo.Label lblTransferFunction;
		protected JalriZo.Label lblInRange;
		protected JalriZo.Label lblOutRange;
		protected System.Windows.Forms.Label txtIn0;
		protected System.Windows.Forms.Label txtOut0;
		private JalriZo.Label lblPosId;
		private System.Windows.Forms.Label txtPosName;
		private JalriZo.Label lblFuncName;
		private System.Windows.Forms.Label txtFuncName;
		protected JalriZo.Label lblSetPoint;
		protected JalriZo.Label lblDeviceID;
		protected System.Windows.Forms.Label txtDeviceID;
		protected JalriZo.Label lblResetErrMultip;
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public InstruFunSummaryUI()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
		}

		public ValtaRa.InstrumentFunction GetData()
		{
			return instruFun;
		}

		public void SetData(ValtaRa.InstrumentFunction instruFun, DateTime CalDate )
		{
			this.instruFun = instruFun;

			this.CalDate = CalDate;

			UpdateUIWithData();
		}

		public void SetData(ValtaRa.InstrumentFunction instruFun )
		{
			this.instruFun = instruFun;
			
			this.CalDate       = null;

			UpdateUIWithData();
		}
			
		/// <summary>
		/// Writes into the same value label that shows the transfer function. For a switch, that
		/// label sits beside the "Reset Error Multiplier" caption. For a non-switch function, the
		/// next refill overwrites this text.
		/// </summary>
		public void SetResetMultip(string multiplier)
		{
			this.txtTransFunc.Text = multiplier;	
		}


		/// <summary>
		/// Needs instruFun to be non-null, and each SetData assigns it before calling here. A
		/// check-list function only refreshes the three name fields, so the range labels keep their
		/// previous text.
		/// </summary>
		private void UpdateUIWithData()
		{
			string	pressureType  = "";

			this.txtFuncName.Text = instruFun.Name;
						
			this.txtPosName.Text = instruFun.PositionID;

			this.txtDeviceID.Text = instruFun.DeviceID;

			if( instruFun.Input is ValtaRa.IOBlockPressure )
			{
				Helpers helper = new Helpers();
				pressureType = helper.GetPressureType(
								(ValtaRa.Constants.PressureTypes)
								(((ValtaRa.IOBlockPressure)instruFun.Input).PressureType));
			}

			if( false == instruFun.IsCheckList() )
			{
				// For example, Low 0, High 10 and symbol "bar" give "0 - 10 bar", with any
				// pressure-type suffix appended straight after with no space.
				this.txtIn0.Text  = instruFun.Input.Range.Low.ToString()  + " - " + 
									instruFun.Input.Range.High.ToString() + " "    + 
									instruFun.Input.Unit.Symbol.ToString() + pressureType;

				// Cleared so the input's pressure suffix does not appear on an output that is not
				// a pressure block.
				pressureType  = "";

				if ( true == instruFun.IsSwitch() )
				{
					// The set-point and output-range captions share one row, and the
					// reset-multiplier and transfer-function captions share the next. These
					// visibility flags choose which caption shows on each row.
					this.lblOutRange.Visible = false;
					this.lblTransferFunction.Visible = false;
					this.lblSetPoint.Visible = true;
					this.lblResetErrMultip.Visible = true;

					// For example, set point 5, reset point 4.5 and input unit "bar" give "5 / 4.5
					// bar".
					this.txtOut0.Text = 
						((ValtaRa.IOBlockState)instruFun.Output).SetPoint.Reading.ToString() + 
						" / "                                                                      + 
						((ValtaRa.IOBlockState)instruFun.Output).ReSetPoint.Reading.ToString() + 
						" "                                                                        + 
						instruFun.Input.Unit.Symbol.ToString();													
				}
				else
				{
					this.lblOutRange.Visible = true;
					this.lblTransferFunction.Visible = true;
					this.lblSetPoint.Visible = false;
					this.lblResetErrMultip.Visible = false;

					Helpers helper = new Helpers();
					if( instruFun.Output is ValtaRa.IOBlockPressure )
					{
						pressureType = helper.GetPressureType((ValtaRa.Constants.PressureTypes)
												(((ValtaRa.IOBlockPressure)instruFun.Output).PressureType));
					}
		
					this.txtOut0.Text = instruFun.Output.Range.Low.ToString()   + " - " +
										instruFun.Output.Range.High.ToString()  + " "    + 
										instruFun.Output.Unit.Symbol.ToString() + pressureType;

					this.txtTransFunc.Text = helper.GetTransferFunction(instruFun.Relationship);
				}
			}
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

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.txtTransFunc = new System.Windows.Forms.Label();
			this.txtDeviceID = new System.Windows.Forms.Label();
			this.txtIn0 = new System.Windows.Forms.Label();
			this.txtOut0 = new System.Windows.Forms.Label();
			this.txtPosName = new System.Windows.Forms.Label();
			this.txtFuncName = new System.Windows.Forms.Label();
			this.lblInRange = new JalriZo.Label();
			this.lblResetErrMultip = new JalriZo.Label();
			this.lblSetPoint = new JalriZo.Label();
			this.lblTransferFunction = new JalriZo.Label();
			this.lblDeviceID = new JalriZo.Label();
			this.lblOutRange = new JalriZo.Label();
			this.lblPosId = new JalriZo.Label();
			this.lblFuncName = new JalriZo.Label();
			this.SuspendLayout();
			// 
			// txtTransFunc
			// 
			this.txtTransFunc.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			this.txtTransFunc.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtTransFunc.Location = new System.Drawing.Point(576, 48);
			this.txtTransFunc.Name = "txtTransFunc";
			this.txtTransFunc.Size = new System.Drawing.Size(226, 16);
			this.txtTransFunc.TabIndex = 13;
			// 
			// txtDeviceID
			// 
			this.txtDeviceID.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.txtDeviceID.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtDeviceID.Location = new System.Drawing.Point(180, 28);
			this.txtDeviceID.MaximumSize = new System.Drawing.Size(300, 0);
			this.txtDeviceID.MinimumSize = new System.Drawing.Size(80, 0);
			this.txtDeviceID.Name = "txtDeviceID";
			this.txtDeviceID.Size = new System.Drawing.Size(226, 16);
			this.txtDeviceID.TabIndex = 3;
			// 
			// txtIn0
			// 
			this.txtIn0.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			this.txtIn0.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtIn0.Location = new System.Drawing.Point(576, 8);
			this.txtIn0.Name = "txtIn0";
			this.txtIn0.Size = new System.Drawing.Size(226, 16);
			this.txtIn0.TabIndex = 7;
			// 
			// txtOut0
			// 
			this.txtOut0.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			this.txtOut0.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtOut0.Location = new System.Drawing.Point(576, 28);
			this.txtOut0.Name = "txtOut0";
			this.txtOut0.Size = new System.Drawing.Size(226, 16);
			this.txtOut0.TabIndex = 10;
			// 
			// txtPosName
			// 
			this.txtPosName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.txtPosName.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtPosName.Location = new System.Drawing.Point(180, 8);
			this.txtPosName.MaximumSize = new System.Drawing.Size(300, 0);
			this.txtPosName.MinimumSize = new System.Drawing.Size(80, 0);
			this.txtPosName.Name = "txtPosName";
			this.txtPosName.Size = new System.Drawing.Size(226, 16);
			this.txtPosName.TabIndex = 1;
			// 
			// txtFuncName
			// 
			this.txtFuncName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.txtFuncName.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.txtFuncName.Location = new System.Drawing.Point(180, 48);
			this.txtFuncName.MaximumSize = new System.Drawing.Size(300, 0);
			this.txtFuncName.MinimumSize = new System.Drawing.Size(80, 0);
			this.txtFuncName.Name = "txtFuncName";
			this.txtFuncName.Size = new System.Drawing.Size(226, 16);
			this.txtFuncName.TabIndex = 5;
			// 
			// lblInRange
			// 
			this.lblInRange.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			((System.Windows.Forms.Label)(this.lblInRange)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblInRange)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblInRange)).BxPreviousField = null;
			this.lblInRange.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblInRange.Location = new System.Drawing.Point(406, 8);
			this.lblInRange.Name = "lblInRange";
			this.lblInRange.Size = new System.Drawing.Size(170, 16);
			this.lblInRange.TabIndex = 6;
			this.lblInRange.Text = "Input Range";
			// 
			// lblResetErrMultip
			// 
			this.lblResetErrMultip.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			((System.Windows.Forms.Label)(this.lblResetErrMultip)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblResetErrMultip)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblResetErrMultip)).BxPreviousField = null;
			this.lblResetErrMultip.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblResetErrMultip.Location = new System.Drawing.Point(406, 48);
			this.lblResetErrMultip.Name = "lblResetErrMultip";
			this.lblResetErrMultip.Size = new System.Drawing.Size(170, 16);
			this.lblResetErrMultip.TabIndex = 11;
			this.lblResetErrMultip.Text = "Reset Error Multiplier";
			// 
			// lblSetPoint
			// 
			this.lblSetPoint.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			((System.Windows.Forms.Label)(this.lblSetPoint)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblSetPoint)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblSetPoint)).BxPreviousField = null;
			this.lblSetPoint.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblSetPoint.Location = new System.Drawing.Point(406, 28);
			this.lblSetPoint.Name = "lblSetPoint";
			this.lblSetPoint.Size = new System.Drawing.Size(170, 16);
			this.lblSetPoint.TabIndex = 8;
			this.lblSetPoint.Text = "Set / Reset Point";
			this.lblSetPoint.Visible = false;
			// 
			// lblTransferFunction
			// 
			this.lblTransferFunction.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			((System.Windows.Forms.Label)(this.lblTransferFunction)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblTransferFunction)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblTransferFunction)).BxPreviousField = null;
			this.lblTransferFunction.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblTransferFunction.Location = new System.Drawing.Point(406, 48);
			this.lblTransferFunction.Name = "lblTransferFunction";
			this.lblTransferFunction.Size = new System.Drawing.Size(170, 16);
			this.lblTransferFunction.TabIndex = 12;
			this.lblTransferFunction.Text = "Transfer Function";
			// 
			// lblDeviceID
			// 
			((System.Windows.Forms.Label)(this.lblDeviceID)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblDeviceID)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblDeviceID)).BxPreviousField = null;
			this.lblDeviceID.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblDeviceID.Location = new System.Drawing.Point(10, 28);
			this.lblDeviceID.Name = "lblDeviceID";
			this.lblDeviceID.Size = new System.Drawing.Size(170, 16);
			this.lblDeviceID.TabIndex = 2;
			this.lblDeviceID.Text = "Device ID";
			// 
			// lblOutRange
			// 
			this.lblOutRange.Anchor = (System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right);
			((System.Windows.Forms.Label)(this.lblOutRange)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblOutRange)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblOutRange)).BxPreviousField = null;
			this.lblOutRange.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblOutRange.Location = new System.Drawing.Point(406, 28);
			this.lblOutRange.Name = "lblOutRange";
			this.lblOutRange.Size = new System.Drawing.Size(170, 16);
			this.lblOutRange.TabIndex = 9;
			this.lblOutRange.Text = "Output Range";
			// 
			// lblPosId
			// 
			((System.Windows.Forms.Label)(this.lblPosId)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblPosId)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblPosId)).BxPreviousField = null;
			this.lblPosId.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblPosId.Location = new System.Drawing.Point(10, 8);
			this.lblPosId.Name = "lblPosId";
			this.lblPosId.Size = new System.Drawing.Size(170, 16);
			this.lblPosId.TabIndex = 0;
			this.lblPosId.Text = "Position ID";
			// 
			// lblFuncName
			// 
			((System.Windows.Forms.Label)(this.lblFuncName)).AutoEllipsis = true;
			((AlmeTor.Label)(this.lblFuncName)).BxParallelParentField = null;
			((AlmeTor.Label)(this.lblFuncName)).BxPreviousField = null;
			this.lblFuncName.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lblFuncName.Location = new System.Drawing.Point(10, 48);
			this.lblFuncName.Name = "lblFuncName";
			this.lblFuncName.Size = new System.Drawing.Size(170, 16);
			this.lblFuncName.TabIndex = 4;
			this.lblFuncName.Text = "Function Name";
			// 
			// InstruFunSummaryUI
			// 
			this.Controls.Add(this.lblTransferFunction);
			this.Controls.Add(this.lblOutRange);
			this.Controls.Add(this.txtTransFunc);
			this.Controls.Add(this.lblResetErrMultip);
			this.Controls.Add(this.txtOut0);
			this.Controls.Add(this.lblSetPoint);
			this.Controls.Add(this.txtIn0);
			this.Controls.Add(this.lblInRange);
			this.Controls.Add(this.lblPosId);
			this.Controls.Add(this.txtPosName);
			this.Controls.Add(this.lblDeviceID);
			this.Controls.Add(this.txtDeviceID);
			this.Controls.Add(this.lblFuncName);
			this.Controls.Add(this.txtFuncName);
			this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.Name = "InstruFunSummaryUI";
			this.Size = new System.Drawing.Size(812, 72);
			this.ResumeLayout(false);
		}
		#endregion
	}
}
