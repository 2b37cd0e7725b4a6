/*
 * Shows the summary figures of one calibration repeat result in a WinForms user control, with a
 * layout picked by SetData. Scale results get one of three views: a one-line error-limit view for
 * minimum weight or plain repeatability, a three-line view on a separate panel for repeatability
 * under the USP41 test, or the five standard error figures. Non-scale results get the five figures
 * from transmitter points, and switch results get only their unit labels. SetData stores the
 * repeat type before it touches any label, because two TextChanged handlers read it and force the
 * reused row headers back to repeat-type wording. A BackColorChanged handler copies the control's
 * back color onto labels whose color the designer fixed.
 */
using System;
using System.Windows.Forms;
using AlmeTor;
using JalriZo;
using TalbedexLang;
using ValtaRa;
using Constants = ValtaRa.Constants;
using System.ComponentModel;

namespace SytaFen
{
	/// <summary>
	/// Summary description for ResultRegularProperty.
	/// </summary>
	public class ResultRegularProperty : UserControl
	{
        /// <summary>
        /// Row headers from JalriZo. Row y=0 holds the maximum error on the left and the average
        /// span error on the right, so it is the only row left visible when the control is one line
        /// tall.
        /// </summary>
        protected JalriZo.Label lblAvgZeroErr;
        protected JalriZo.Label lblAvgSpanErr;
        protected JalriZo.Label lblMaxNonlin;
        protected JalriZo.Label lblMaxHyst;
        protected JalriZo.Label lblMaxErr;

		/// <summary>
		/// Bold value labels beside the row headers. SetData fills them from the result points or
		/// from the procedure's error limits.
		/// </summary>
		protected System.Windows.Forms.Label txtMaxError;
		protected System.Windows.Forms.Label txtMaxNonlin;
		protected System.Windows.Forms.Label txtMaxHyst;
		protected System.Windows.Forms.Label txtAvgSpanErr;
		protected System.Windows.Forms.Label txtAvgZeroErr;
        /// <summary>
        /// Unit labels: 1 to 3 sit beside the left-hand values at y=0, 24 and 48, and 4 and 5 sit
        /// beside the right-hand values at y=0 and 24.
        /// </summary>
        private System.Windows.Forms.Label lblUnit1;
        private System.Windows.Forms.Label lblUnit2;
        private System.Windows.Forms.Label lblUnit3;
        private System.Windows.Forms.Label lblUnit4;
        private System.Windows.Forms.Label lblUnit5;
        /// <summary>
        /// Panel that holds the USP41 repeatability figures. It is docked to the top and added to
        /// Controls first, so when visible it sits in front of the regular rows.
        /// </summary>
        private Panel panUSP41;
        protected System.Windows.Forms.Label lblXxxMinWeight;
        protected JalriZo.Label lblRepeatabilityLimit;
        protected JalriZo.Label lblAccuracyLimit;
        protected System.Windows.Forms.Label txtMaximumRepeatability;
        protected JalriZo.Label lblMaximumRepeatability;
        private System.Windows.Forms.Label lblMaximumAccuracyUnit;
        protected System.Windows.Forms.Label txtMaximumAccuracy;
        protected JalriZo.Label lblMaximumAccuracy;
        protected System.Windows.Forms.Label txtXxxMinWeight;
        protected System.Windows.Forms.Label txtRepeatabilityLimit;
        private System.Windows.Forms.Label lblAccuracyLimitUnit;
        protected System.Windows.Forms.Label txtAccuracyLimit;

        /// <summary>
        /// Heights that SetData picks from. 22 shows only the rows at y=0 (16 px tall), and 80 fits
        /// the regular rows at 0, 24 and 48 as well as the 72 px USP41 panel.
        /// </summary>
        const int HEIGHT_ONE_LINE = 22;
        const int HEIGHT_THREE_LINES = 80;

		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
        private System.Windows.Forms.Label lblXxxMinWeightUnit;
        /// <summary>
        /// Set by SetData and read by both TextChanged handlers. It must hold the current result's
        /// type before any row header text is assigned.
        /// </summary>
        private Constants.RepeatTypes repeatType;

		public ResultRegularProperty()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
		}

        /// <summary>
        /// Fills the labels from the result and its procedure. It casts the procedure to
        /// CalnProcedureScale and the points to the scale or transmitter list, depending on which
        /// branch runs.
        /// </summary>
        public void SetData(CalnRepeatResult result, CalnProcedure CalnProcedure)
        {
            // Hidden first so that every branch except USP41 repeatability leaves the panel
            // hidden, even when the control is reused after a USP41 result.
            panUSP41.Visible = false;
            // Stored before any row header is assigned, because assigning lblMaxErr or
            // lblAvgSpanErr text raises TextChanged, and those handlers choose their wording from
            // this field.
            repeatType = result.RepeatType;
            // For switch results none of the value labels or the height change, so they keep what
            // they held before. Only the panel is hidden and the unit labels below are set.
            if (!result.IsSwitch())
            {
                if (result.IsScale())
                {
                    // show only one type unit
                    if (result.RepeatType == Constants.RepeatTypes.MinimumWeight)
                    {
                        // Make tare dependence repeatability look like usp 41 tare result
                        // We are REUSING some controls here, but proper IDs are not changing, so
                        // we will need to add this to the strings and descriptions.
                        this.Height = HEIGHT_ONE_LINE;

                        // This assignment raises lblMaxErr_TextChanged, which sets the same
                        // minimum-weight wording again.
                        lblMaxErr.Text = LangMan.GetuniversalText("scale_errorlimit", "Error Limit"); ;
                        lblAvgSpanErr.Text = LangMan.GetuniversalText("scale_measurementuncertainty", "Measurement Uncertainty"); ;

                        // "Error limit (k=?)"
                        string kStr = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.MinimumWeightKValue.ToString();
                        // Number of decimals used for the uncertainty below. It stays at 5 when
                        // the limit is illegal.
                        int decimalPlaces = 5;
                        Value errVal = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError;
                        // With no legal limit, the text shows only the k part. The uncertainty
                        // then falls back to 5 decimals.
                        if (errVal.IsIllegalValue)
                        {
                            //      " (k=1)"
                            txtMaxError.Text = " (k=" + kStr + ")";
                        }
                        else
                        {
                            //      "0.000005 (k=1)"
                            txtMaxError.Text = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.RawReading.ToString()
                                + " (k=" + kStr + ")";
                            // For example, a limit whose Resolution is 6 makes the uncertainty
                            // below show 6 decimals.
                            decimalPlaces = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.Resolution;
                        }

                        // "0.000002324123 g" (use resolution from the LIMIT)
                        txtAvgSpanErr.Text = new Value(((ResultPointsListScale)result.ResultPoints).ScaleMinimumWeightUncertainty,
                            decimalPlaces, result.GetEventResult().RoundAwayFromZero).ToString();

                        // The one-line layout hides the two unit labels of its visible row. The
                        // three-line branches turn them back on, so a hide from an earlier call
                        // does not stick.
                        lblUnit1.Visible = false;
                        lblUnit4.Visible = false;
                    }
                    else if (result.RepeatType == Constants.RepeatTypes.Repeatability)
                    {
                        // USP41 repeatability uses the panel's own labels. The regular rows stay
                        // behind the panel, and their unit visibility is left as it was.
                        if (((CalnProcedureScale)CalnProcedure).USP41RepeatabilityTest)
                        {
                            this.Height = HEIGHT_THREE_LINES;
                            panUSP41.Visible = true;
                            txtMaximumAccuracy.Text = ((ResultPointsListScale)result.ResultPoints).ScaleUSP41RepeatabilityMaxAccuracyError.ToString();
                            txtMaximumRepeatability.Text = ((ResultPointsListScale)result.ResultPoints).ScaleUSP41Repeatability.ToString();

                            // The accuracy limit is shown as "% of load", as is the maximum
                            // accuracy. The repeatability limit reuses the minimum-weight
                            // uncertainty limit with its k value.
                            txtAccuracyLimit.Text = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.ToString();
                            string kStr = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.MinimumWeightKValue.ToString();
                            txtRepeatabilityLimit.Text = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertError.ToString() + " (k=" + kStr + ")";
                            // Shows the larger of the two minimum weights and labels it to match.
                            // A tie goes to the theoretical value, so calculated 0.8 against
                            // theoretical 1.0 shows 1.0 as theoretical.
                            if (((ResultPointsListScale)result.ResultPoints).USP41RepeatabilityCalculatedMinimumWeight > ((ResultPointsListScale)result.ResultPoints).USP41RepeatabilityTheoreticalMinimumWeight)
                            {
                                txtXxxMinWeight.Text = ((ResultPointsListScale)result.ResultPoints).USP41RepeatabilityCalculatedMinimumWeight.ToString();
                                lblXxxMinWeight.Text = LangMan.GetuniversalText("scale_calculated_min_weight", "Calculated minimum weight");
                            }
                            else
                            {
                                txtXxxMinWeight.Text = ((ResultPointsListScale)result.ResultPoints).USP41RepeatabilityTheoreticalMinimumWeight.ToString();
                                lblXxxMinWeight.Text = LangMan.GetuniversalText("scale_theoretical_min_weight", "Theoretical minimum weight");
                            }

                            lblMaximumAccuracyUnit.Text = LangMan.GetuniversalText("percent_of_load", "% of load");
                            lblAccuracyLimitUnit.Text = LangMan.GetuniversalText("percent_of_load", "% of load");
                            // The minimum weight is given in the instrument's output unit, not in
                            // the error unit used for lblUnit2 to lblUnit5.
                            lblXxxMinWeightUnit.Text = CalnProcedure.InstruFunction.Output.Unit.Symbol.ToString();
                        }
                        else
                        {
                            // Plain repeatability is shown in the one-line layout, with the
                            // standard deviation set against its limit.
                            panUSP41.Visible = false;
                            this.Height = HEIGHT_ONE_LINE;

                            lblMaxErr.Text = LangMan.GetuniversalText("scale_stdeverrorlimit", "Stdev. Error Limit");
                            lblAvgSpanErr.Text = LangMan.GetuniversalText("scale_standarddeviation", "Standard Deviation");
                            // "Stdev. Error Limit"
                            // "0.000025"
                            if (((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.IsIllegalValue)
                            {
                                // An illegal limit leaves the value blank, while the
                                // minimum-weight branch still shows the k text.
                                txtMaxError.Text = "";
                            }
                            else
                            {
                                txtMaxError.Text = ((CalnProcedureScale)CalnProcedure).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.RawReading.ToString();
                            }

                            // "Standard Deviation"
                            // "0.021234321"
                            txtAvgSpanErr.Text = ((ResultPointsListScale)result.ResultPoints).ScaleRepeatabilityStdDeviation.ToString();

                            lblUnit1.Visible = false;
                            lblUnit4.Visible = false;
                        }
                    }
                    else
                    {
                        // Any other scale repeat type uses the full three-line layout with values
                        // from the scale points list.
                        this.Height = HEIGHT_THREE_LINES;
                        lblUnit1.Visible = true;
                        lblUnit4.Visible = true;

                        // Row header to reflect scale repeats
                        lblMaxErr.Text = LangMan.GetFormText("ResultRegularProperty", "lblMaxErr", lblMaxErr.BxGetOriginalText(), LangMan.ReturnTextTypes.AbbreviatedText);
                        lblAvgSpanErr.Text = LangMan.GetFormText("ResultRegularProperty", "lblAvgSpanErr", lblAvgSpanErr.BxGetOriginalText(), LangMan.ReturnTextTypes.AbbreviatedText);

                        // Average Span Error
                        txtAvgSpanErr.Text = ((ResultPointsListScale)result.ResultPoints).SpanError.ToString();
                        // Average Zero Error
                        txtAvgZeroErr.Text = ((ResultPointsListScale)result.ResultPoints).ZeroError.ToString();
                        // Max Error
                        txtMaxError.Text = ((ResultPointsListScale)result.ResultPoints).MaxDispError.ToString();
                        // Max Hysteresis
                        txtMaxHyst.Text = ((ResultPointsListScale)result.ResultPoints).MaxHysteresis.ToString();
                        // Max Nonlinearity
                        txtMaxNonlin.Text = ((ResultPointsListScale)result.ResultPoints).MaxNonConformity.ToString();
                    }
                }
                else
                {
                    // For a non-scale, non-switch result the same five figures are read from the
                    // transmitter points list.
                    this.Height = HEIGHT_THREE_LINES;
                    // Regular result, need to convert to Abbreviated text
                    lblMaxErr.Text = LangMan.GetFormText("ResultRegularProperty", "lblMaxErr", lblMaxErr.BxGetOriginalText(), LangMan.ReturnTextTypes.AbbreviatedText);
                    lblAvgSpanErr.Text = LangMan.GetFormText("ResultRegularProperty", "lblAvgSpanErr", lblAvgSpanErr.BxGetOriginalText(), LangMan.ReturnTextTypes.AbbreviatedText);
                    lblUnit1.Visible = true;
                    lblUnit4.Visible = true;

                    txtAvgSpanErr.Text = ((ResultPointsListXmtr)result.ResultPoints).SpanError.ToString();
                    txtAvgZeroErr.Text = ((ResultPointsListXmtr)result.ResultPoints).ZeroError.ToString();
                    txtMaxError.Text = ((ResultPointsListXmtr)result.ResultPoints).MaxDispError.ToString();
                    txtMaxHyst.Text = ((ResultPointsListXmtr)result.ResultPoints).MaxHysteresis.ToString();
                    txtMaxNonlin.Text = ((ResultPointsListXmtr)result.ResultPoints).MaxNonConformity.ToString();
                }
            }

            // Units are set for every result, switch results included, after the value labels.
            Helpers helpers = new Helpers();

            // Set Units Labels
            lblUnit1.Text = helpers.GetErrTypeUnit(CalnProcedure.InstruFunction);

            // For figures-of-merit error types, every unit label shows the same error-type unit as
            // lblUnit1.
            if (CalnProcedure.InstruFunction.ErrCalculation.DisplayErrorType == Constants.MeasErrorTypes.FiguresOfMerit_Percentage || CalnProcedure.InstruFunction.ErrCalculation.DisplayErrorType == Constants.MeasErrorTypes.FiguresOfMerit_Ratio)
            {
                string UnitText = helpers.GetErrTypeUnit(CalnProcedure.InstruFunction);

                lblUnit2.Text = UnitText;
                lblUnit3.Text = UnitText;
                lblUnit4.Text = UnitText;
                lblUnit5.Text = UnitText;
            }
            else
            {
                // Otherwise lblUnit2 to lblUnit5 take the unit symbol of the side that errors are
                // referenced to: output for OUTPUT, input for anything else.
                if (CalnProcedure.InstruFunction.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                {
                    lblUnit2.Text = CalnProcedure.InstruFunction.Output.Unit.Symbol.ToString();
                    lblUnit3.Text = CalnProcedure.InstruFunction.Output.Unit.Symbol.ToString();
                    lblUnit4.Text = CalnProcedure.InstruFunction.Output.Unit.Symbol.ToString();
                    lblUnit5.Text = CalnProcedure.InstruFunction.Output.Unit.Symbol.ToString();
                }
                else
                {
                    lblUnit2.Text = CalnProcedure.InstruFunction.Input.Unit.Symbol.ToString();
                    lblUnit3.Text = CalnProcedure.InstruFunction.Input.Unit.Symbol.ToString();
                    lblUnit4.Text = CalnProcedure.InstruFunction.Input.Unit.Symbol.ToString();
                    lblUnit5.Text = CalnProcedure.InstruFunction.Input.Unit.Symbol.ToString();
                }
            }
        }
        
		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Releases the designer container only on an explicit dispose. The base call runs
			// either way.
			if( disposing && components != null ) {
					components.Dispose();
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
            this.txtMaxError = new System.Windows.Forms.Label();
            this.lblUnit1 = new System.Windows.Forms.Label();
            this.txtMaxNonlin = new System.Windows.Forms.Label();
            this.lblUnit3 = new System.Windows.Forms.Label();
            this.txtMaxHyst = new System.Windows.Forms.Label();
            this.lblUnit2 = new System.Windows.Forms.Label();
            this.txtAvgSpanErr = new System.Windows.Forms.Label();
            this.lblUnit4 = new System.Windows.Forms.Label();
            this.txtAvgZeroErr = new System.Windows.Forms.Label();
            this.lblUnit5 = new System.Windows.Forms.Label();
            this.lblMaxErr = new JalriZo.Label();
            this.lblMaxNonlin = new JalriZo.Label();
            this.lblMaxHyst = new JalriZo.Label();
            this.lblAvgSpanErr = new JalriZo.Label();
            this.lblAvgZeroErr = new JalriZo.Label();
            this.panUSP41 = new System.Windows.Forms.Panel();
            this.txtRepeatabilityLimit = new System.Windows.Forms.Label();
            this.lblAccuracyLimitUnit = new System.Windows.Forms.Label();
            this.txtAccuracyLimit = new System.Windows.Forms.Label();
            this.lblXxxMinWeightUnit = new System.Windows.Forms.Label();
            this.txtXxxMinWeight = new System.Windows.Forms.Label();
            this.lblXxxMinWeight = new System.Windows.Forms.Label();
            this.lblRepeatabilityLimit = new JalriZo.Label();
            this.lblAccuracyLimit = new JalriZo.Label();
            this.txtMaximumRepeatability = new System.Windows.Forms.Label();
            this.lblMaximumRepeatability = new JalriZo.Label();
            this.lblMaximumAccuracyUnit = new System.Windows.Forms.Label();
            this.txtMaximumAccuracy = new System.Windows.Forms.Label();
            this.lblMaximumAccuracy = new JalriZo.Label();
            this.panUSP41.SuspendLayout();
            this.SuspendLayout();
            // 
            // txtMaxError
            // 
            this.txtMaxError.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxError.Location = new System.Drawing.Point(180, 0);
            this.txtMaxError.Name = "txtMaxError";
            this.txtMaxError.Size = new System.Drawing.Size(80, 16);
            this.txtMaxError.TabIndex = 1;
            // 
            // lblUnit1
            // 
            this.lblUnit1.AutoEllipsis = true;
            this.lblUnit1.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit1.Location = new System.Drawing.Point(266, 0);
            this.lblUnit1.Name = "lblUnit1";
            this.lblUnit1.Size = new System.Drawing.Size(80, 16);
            this.lblUnit1.TabIndex = 2;
            this.lblUnit1.Text = "[unit]";
            // 
            // txtMaxNonlin
            // 
            this.txtMaxNonlin.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxNonlin.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxNonlin.Location = new System.Drawing.Point(180, 48);
            this.txtMaxNonlin.Name = "txtMaxNonlin";
            this.txtMaxNonlin.Size = new System.Drawing.Size(80, 16);
            this.txtMaxNonlin.TabIndex = 7;
            // 
            // lblUnit3
            // 
            this.lblUnit3.AutoEllipsis = true;
            this.lblUnit3.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit3.Location = new System.Drawing.Point(266, 48);
            this.lblUnit3.Name = "lblUnit3";
            this.lblUnit3.Size = new System.Drawing.Size(80, 16);
            this.lblUnit3.TabIndex = 8;
            this.lblUnit3.Text = "[unit]";
            // 
            // txtMaxHyst
            // 
            this.txtMaxHyst.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaxHyst.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtMaxHyst.Location = new System.Drawing.Point(180, 24);
            this.txtMaxHyst.Name = "txtMaxHyst";
            this.txtMaxHyst.Size = new System.Drawing.Size(80, 16);
            this.txtMaxHyst.TabIndex = 4;
            // 
            // lblUnit2
            // 
            this.lblUnit2.AutoEllipsis = true;
            this.lblUnit2.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit2.Location = new System.Drawing.Point(266, 24);
            this.lblUnit2.Name = "lblUnit2";
            this.lblUnit2.Size = new System.Drawing.Size(80, 16);
            this.lblUnit2.TabIndex = 5;
            this.lblUnit2.Text = "[unit]";
            // 
            // txtAvgSpanErr
            // 
            this.txtAvgSpanErr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAvgSpanErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgSpanErr.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgSpanErr.Location = new System.Drawing.Point(592, 0);
            this.txtAvgSpanErr.Name = "txtAvgSpanErr";
            this.txtAvgSpanErr.Size = new System.Drawing.Size(80, 16);
            this.txtAvgSpanErr.TabIndex = 10;
            // 
            // lblUnit4
            // 
            this.lblUnit4.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblUnit4.AutoEllipsis = true;
            this.lblUnit4.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit4.Location = new System.Drawing.Point(678, 0);
            this.lblUnit4.Name = "lblUnit4";
            this.lblUnit4.Size = new System.Drawing.Size(80, 16);
            this.lblUnit4.TabIndex = 11;
            this.lblUnit4.Text = "[unit]";
            // 
            // txtAvgZeroErr
            // 
            this.txtAvgZeroErr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAvgZeroErr.BackColor = System.Drawing.SystemColors.Control;
            this.txtAvgZeroErr.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAvgZeroErr.Location = new System.Drawing.Point(592, 24);
            this.txtAvgZeroErr.Name = "txtAvgZeroErr";
            this.txtAvgZeroErr.Size = new System.Drawing.Size(80, 16);
            this.txtAvgZeroErr.TabIndex = 13;
            // 
            // lblUnit5
            // 
            this.lblUnit5.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblUnit5.AutoEllipsis = true;
            this.lblUnit5.BackColor = System.Drawing.SystemColors.Control;
            this.lblUnit5.Location = new System.Drawing.Point(678, 24);
            this.lblUnit5.Name = "lblUnit5";
            this.lblUnit5.Size = new System.Drawing.Size(80, 16);
            this.lblUnit5.TabIndex = 14;
            this.lblUnit5.Text = "[unit]";
            // 
            // lblMaxErr
            // 
            this.lblMaxErr.AutoEllipsis = true;
            this.lblMaxErr.BxParallelParentField = null;
            this.lblMaxErr.BxPreviousField = null;
            this.lblMaxErr.Location = new System.Drawing.Point(10, 0);
            this.lblMaxErr.Name = "lblMaxErr";
            this.lblMaxErr.Size = new System.Drawing.Size(170, 16);
            this.lblMaxErr.TabIndex = 0;
            this.lblMaxErr.Text = "Maximum Error";
            this.lblMaxErr.TextChanged += new System.EventHandler(this.lblMaxErr_TextChanged);
            // 
            // lblMaxNonlin
            // 
            this.lblMaxNonlin.AutoEllipsis = true;
            this.lblMaxNonlin.BxParallelParentField = null;
            this.lblMaxNonlin.BxPreviousField = null;
            this.lblMaxNonlin.Location = new System.Drawing.Point(10, 48);
            this.lblMaxNonlin.Name = "lblMaxNonlin";
            this.lblMaxNonlin.Size = new System.Drawing.Size(170, 16);
            this.lblMaxNonlin.TabIndex = 6;
            this.lblMaxNonlin.Text = "Maximum Nonlinearity";
            // 
            // lblMaxHyst
            // 
            this.lblMaxHyst.AutoEllipsis = true;
            this.lblMaxHyst.BxParallelParentField = null;
            this.lblMaxHyst.BxPreviousField = null;
            this.lblMaxHyst.Location = new System.Drawing.Point(10, 24);
            this.lblMaxHyst.Name = "lblMaxHyst";
            this.lblMaxHyst.Size = new System.Drawing.Size(170, 16);
            this.lblMaxHyst.TabIndex = 3;
            this.lblMaxHyst.Text = "Maximum Hysteresis";
            // 
            // lblAvgSpanErr
            // 
            this.lblAvgSpanErr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAvgSpanErr.AutoEllipsis = true;
            this.lblAvgSpanErr.BxParallelParentField = null;
            this.lblAvgSpanErr.BxPreviousField = null;
            this.lblAvgSpanErr.Location = new System.Drawing.Point(422, 0);
            this.lblAvgSpanErr.Name = "lblAvgSpanErr";
            this.lblAvgSpanErr.Size = new System.Drawing.Size(170, 16);
            this.lblAvgSpanErr.TabIndex = 9;
            this.lblAvgSpanErr.Text = "Average Span Error";
            this.lblAvgSpanErr.TextChanged += new System.EventHandler(this.lblAvgSpanErr_TextChanged);
            // 
            // lblAvgZeroErr
            // 
            this.lblAvgZeroErr.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAvgZeroErr.AutoEllipsis = true;
            this.lblAvgZeroErr.BxParallelParentField = null;
            this.lblAvgZeroErr.BxPreviousField = null;
            this.lblAvgZeroErr.Location = new System.Drawing.Point(422, 24);
            this.lblAvgZeroErr.Name = "lblAvgZeroErr";
            this.lblAvgZeroErr.Size = new System.Drawing.Size(170, 16);
            this.lblAvgZeroErr.TabIndex = 12;
            this.lblAvgZeroErr.Text = "Average Zero Error";
            // 
            // panUSP41
            // 
            this.panUSP41.Controls.Add(this.txtRepeatabilityLimit);
            this.panUSP41.Controls.Add(this.lblAccuracyLimitUnit);
            this.panUSP41.Controls.Add(this.txtAccuracyLimit);
            this.panUSP41.Controls.Add(this.lblXxxMinWeightUnit);
            this.panUSP41.Controls.Add(this.txtXxxMinWeight);
            this.panUSP41.Controls.Add(this.lblXxxMinWeight);
            this.panUSP41.Controls.Add(this.lblRepeatabilityLimit);
            this.panUSP41.Controls.Add(this.lblAccuracyLimit);
            this.panUSP41.Controls.Add(this.txtMaximumRepeatability);
            this.panUSP41.Controls.Add(this.lblMaximumRepeatability);
            this.panUSP41.Controls.Add(this.lblMaximumAccuracyUnit);
            this.panUSP41.Controls.Add(this.txtMaximumAccuracy);
            this.panUSP41.Controls.Add(this.lblMaximumAccuracy);
            this.panUSP41.Dock = System.Windows.Forms.DockStyle.Top;
            this.panUSP41.Location = new System.Drawing.Point(0, 0);
            this.panUSP41.Name = "panUSP41";
            this.panUSP41.Size = new System.Drawing.Size(812, 72);
            this.panUSP41.TabIndex = 15;
            this.panUSP41.Visible = false;
            // 
            // txtRepeatabilityLimit
            // 
            this.txtRepeatabilityLimit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtRepeatabilityLimit.BackColor = System.Drawing.SystemColors.Control;
            this.txtRepeatabilityLimit.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtRepeatabilityLimit.Location = new System.Drawing.Point(592, 26);
            this.txtRepeatabilityLimit.Name = "txtRepeatabilityLimit";
            this.txtRepeatabilityLimit.Size = new System.Drawing.Size(80, 16);
            this.txtRepeatabilityLimit.TabIndex = 17;
            // 
            // lblAccuracyLimitUnit
            // 
            this.lblAccuracyLimitUnit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAccuracyLimitUnit.AutoEllipsis = true;
            this.lblAccuracyLimitUnit.BackColor = System.Drawing.SystemColors.Control;
            this.lblAccuracyLimitUnit.Location = new System.Drawing.Point(678, 0);
            this.lblAccuracyLimitUnit.Name = "lblAccuracyLimitUnit";
            this.lblAccuracyLimitUnit.Size = new System.Drawing.Size(80, 16);
            this.lblAccuracyLimitUnit.TabIndex = 16;
            this.lblAccuracyLimitUnit.Text = "[unit]";
            // 
            // txtAccuracyLimit
            // 
            this.txtAccuracyLimit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAccuracyLimit.BackColor = System.Drawing.SystemColors.Control;
            this.txtAccuracyLimit.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAccuracyLimit.Location = new System.Drawing.Point(592, 0);
            this.txtAccuracyLimit.Name = "txtAccuracyLimit";
            this.txtAccuracyLimit.Size = new System.Drawing.Size(80, 16);
            this.txtAccuracyLimit.TabIndex = 15;
            // 
            // lblXxxMinWeightUnit
            // 
            this.lblXxxMinWeightUnit.AutoEllipsis = true;
            this.lblXxxMinWeightUnit.BackColor = System.Drawing.SystemColors.Control;
            this.lblXxxMinWeightUnit.Location = new System.Drawing.Point(263, 51);
            this.lblXxxMinWeightUnit.Name = "lblXxxMinWeightUnit";
            this.lblXxxMinWeightUnit.Size = new System.Drawing.Size(80, 16);
            this.lblXxxMinWeightUnit.TabIndex = 14;
            this.lblXxxMinWeightUnit.Text = "[unit]";
            // 
            // txtXxxMinWeight
            // 
            this.txtXxxMinWeight.BackColor = System.Drawing.SystemColors.Control;
            this.txtXxxMinWeight.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtXxxMinWeight.Location = new System.Drawing.Point(177, 51);
            this.txtXxxMinWeight.Name = "txtXxxMinWeight";
            this.txtXxxMinWeight.Size = new System.Drawing.Size(80, 16);
            this.txtXxxMinWeight.TabIndex = 13;
            // 
            // lblXxxMinWeight
            // 
            this.lblXxxMinWeight.AutoEllipsis = true;
            this.lblXxxMinWeight.Location = new System.Drawing.Point(7, 51);
            this.lblXxxMinWeight.Name = "lblXxxMinWeight";
            this.lblXxxMinWeight.Size = new System.Drawing.Size(170, 16);
            this.lblXxxMinWeight.TabIndex = 12;
            this.lblXxxMinWeight.Text = "Xxx Min Weight";
            // 
            // lblRepeatabilityLimit
            // 
            this.lblRepeatabilityLimit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblRepeatabilityLimit.AutoEllipsis = true;
            this.lblRepeatabilityLimit.BxParallelParentField = null;
            this.lblRepeatabilityLimit.BxPreviousField = null;
            this.lblRepeatabilityLimit.Location = new System.Drawing.Point(422, 26);
            this.lblRepeatabilityLimit.Name = "lblRepeatabilityLimit";
            this.lblRepeatabilityLimit.Size = new System.Drawing.Size(170, 16);
            this.lblRepeatabilityLimit.TabIndex = 11;
            this.lblRepeatabilityLimit.Text = "Repeatability Limit";
            // 
            // lblAccuracyLimit
            // 
            this.lblAccuracyLimit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAccuracyLimit.AutoEllipsis = true;
            this.lblAccuracyLimit.BxParallelParentField = null;
            this.lblAccuracyLimit.BxPreviousField = null;
            this.lblAccuracyLimit.Location = new System.Drawing.Point(422, 0);
            this.lblAccuracyLimit.Name = "lblAccuracyLimit";
            this.lblAccuracyLimit.Size = new System.Drawing.Size(170, 16);
            this.lblAccuracyLimit.TabIndex = 10;
            this.lblAccuracyLimit.Text = "Accuracy Limit";
            // 
            // txtMaximumRepeatability
            // 
            this.txtMaximumRepeatability.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaximumRepeatability.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtMaximumRepeatability.Location = new System.Drawing.Point(177, 26);
            this.txtMaximumRepeatability.Name = "txtMaximumRepeatability";
            this.txtMaximumRepeatability.Size = new System.Drawing.Size(80, 16);
            this.txtMaximumRepeatability.TabIndex = 5;
            // 
            // lblMaximumRepeatability
            // 
            this.lblMaximumRepeatability.AutoEllipsis = true;
            this.lblMaximumRepeatability.BxParallelParentField = null;
            this.lblMaximumRepeatability.BxPreviousField = null;
            this.lblMaximumRepeatability.Location = new System.Drawing.Point(7, 26);
            this.lblMaximumRepeatability.Name = "lblMaximumRepeatability";
            this.lblMaximumRepeatability.Size = new System.Drawing.Size(170, 16);
            this.lblMaximumRepeatability.TabIndex = 4;
            this.lblMaximumRepeatability.Text = "Maximum Repeatability";
            // 
            // lblMaximumAccuracyUnit
            // 
            this.lblMaximumAccuracyUnit.AutoEllipsis = true;
            this.lblMaximumAccuracyUnit.BackColor = System.Drawing.SystemColors.Control;
            this.lblMaximumAccuracyUnit.Location = new System.Drawing.Point(263, 0);
            this.lblMaximumAccuracyUnit.Name = "lblMaximumAccuracyUnit";
            this.lblMaximumAccuracyUnit.Size = new System.Drawing.Size(80, 16);
            this.lblMaximumAccuracyUnit.TabIndex = 3;
            this.lblMaximumAccuracyUnit.Text = "[unit]";
            // 
            // txtMaximumAccuracy
            // 
            this.txtMaximumAccuracy.BackColor = System.Drawing.SystemColors.Control;
            this.txtMaximumAccuracy.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtMaximumAccuracy.Location = new System.Drawing.Point(177, 0);
            this.txtMaximumAccuracy.Name = "txtMaximumAccuracy";
            this.txtMaximumAccuracy.Size = new System.Drawing.Size(80, 16);
            this.txtMaximumAccuracy.TabIndex = 2;
            // 
            // lblMaximumAccuracy
            // 
            this.lblMaximumAccuracy.AutoEllipsis = true;
            this.lblMaximumAccuracy.BxParallelParentField = null;
            this.lblMaximumAccuracy.BxPreviousField = null;
            this.lblMaximumAccuracy.Location = new System.Drawing.Point(7, 0);
            this.lblMaximumAccuracy.Name = "lblMaximumAccuracy";
            this.lblMaximumAccuracy.Size = new System.Drawing.Size(170, 16);
            this.lblMaximumAccuracy.TabIndex = 1;
            this.lblMaximumAccuracy.Text = "Maximum Accuracy";
            // 
            // ResultRegularProperty
            // 
            this.Controls.Add(this.panUSP41);
            this.Controls.Add(this.lblUnit5);
            this.Controls.Add(this.lblUnit4);
            this.Controls.Add(this.lblUnit3);
            this.Controls.Add(this.lblUnit2);
            this.Controls.Add(this.lblUnit1);
            this.Controls.Add(this.lblMaxErr);
            this.Controls.Add(this.lblMaxNonlin);
            this.Controls.Add(this.lblMaxHyst);
            this.Controls.Add(this.lblAvgSpanErr);
            this.Controls.Add(this.lblAvgZeroErr);
            this.Controls.Add(this.txtMaxError);
            this.Controls.Add(this.txtMaxNonlin);
            this.Controls.Add(this.txtMaxHyst);
            this.Controls.Add(this.txtAvgSpanErr);
            this.Controls.Add(this.txtAvgZeroErr);
            this.Name = "ResultRegularProperty";
            this.Size = new System.Drawing.Size(812, 74);
            this.BackColorChanged += new System.EventHandler(this.ResultRegularProperty_BackColorChanged);
            this.panUSP41.ResumeLayout(false);
            this.ResumeLayout(false);
        }

		#endregion

        /// <summary>
        /// The designer set these labels' BackColor explicitly, so they do not follow the control's
        /// color on their own. This handler copies it to each of them, including the labels inside
        /// the USP41 panel.
        /// </summary>
        private void ResultRegularProperty_BackColorChanged(object sender, EventArgs e)
        {
            txtMaxError.BackColor = this.BackColor;
            txtMaxHyst.BackColor = this.BackColor;
            txtMaxNonlin.BackColor = this.BackColor;
            lblUnit1.BackColor = this.BackColor;
            lblUnit2.BackColor = this.BackColor;
            lblUnit3.BackColor = this.BackColor;
            txtAvgSpanErr.BackColor = this.BackColor;
            txtAvgZeroErr.BackColor = this.BackColor;
            lblUnit4.BackColor = this.BackColor;
            lblUnit5.BackColor = this.BackColor;

            txtMaximumAccuracy.BackColor = this.BackColor;
            txtMaximumRepeatability.BackColor = this.BackColor;
            txtXxxMinWeight.BackColor = this.BackColor;
            txtAccuracyLimit.BackColor = this.BackColor;
            txtRepeatabilityLimit.BackColor = this.BackColor;

            lblXxxMinWeight.BackColor = this.BackColor;
            lblMaximumAccuracyUnit.BackColor = this.BackColor;
            lblXxxMinWeightUnit.BackColor = this.BackColor;
            lblAccuracyLimitUnit.BackColor = this.BackColor;
        }

        /// <summary>
        /// Runs whenever the header text changes, including the assignments in SetData, and forces
        /// the repeat-type wording for Repeatability and MinimumWeight. For other types it leaves
        /// the text as set.
        /// </summary>
        private void lblMaxErr_TextChanged(object sender, EventArgs e)
        {
            if (repeatType == Constants.RepeatTypes.Repeatability)
            {
                lblMaxErr.Text = LangMan.GetuniversalText("scale_stdeverrorlimit", "Stdev. Error Limit");
            }
            else if (repeatType == Constants.RepeatTypes.MinimumWeight)
            {
                lblMaxErr.Text = LangMan.GetuniversalText("scale_errorlimit", "Error Limit");
            }
        }

        /// <summary>
        /// Works like the lblMaxErr handler for the right-hand header: standard deviation wording
        /// for Repeatability, measurement uncertainty for MinimumWeight, and unchanged text
        /// otherwise.
        /// </summary>
        private void lblAvgSpanErr_TextChanged(object sender, EventArgs e)
        {
            if (repeatType == Constants.RepeatTypes.Repeatability)
            {
                lblAvgSpanErr.Text = LangMan.GetuniversalText("scale_standarddeviation", "Standard Deviation");
            }
            else if (repeatType == Constants.RepeatTypes.MinimumWeight)
            {
                lblAvgSpanErr.Text = LangMan.GetuniversalText("scale_measurementuncertainty", "Measurement Uncertainty");
            }
        }
	}
}
