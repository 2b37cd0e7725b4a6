/*
 * Shows one calibration event result in a WinForms user control: an instrument-function summary
 * across the top, then certificate, work-order and date values on the left, and error limits on
 * the right whose form depends on the instrument kind (switch, scale, checklist or other). SetData
 * stores the result and calls UpdateUIWithData, which fills every field, decides which of the two
 * overlay panels is visible, and records a content height in _viewHeight. Callers then ask
 * ViewHeight for the height to allot, and that call also shows or hides the three procedure
 * work-order rows. For scales, up to ten range rows are filled, and the limit labels' size changes
 * realign the MPE and error columns. A change of the control's background colour is copied onto
 * its value labels.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using ValtaRa;
using Constants = ValtaRa.Constants;
using JalriZo;
using RenmeNia;
using TalbedexLang;
using AlmeTor;


namespace SytaFen
{
	/// <summary>
	/// Summary for calibration procedure and instrument function parameters. Displays the values
	/// provided an instrument function and the calibration procedure's information.
	/// </summary>
	public class ResultSummaryUI : System.Windows.Forms.UserControl
	{
        /// <summary>
        /// The result last passed to SetData. UpdateUIWithData reads every displayed value from
        /// this field, and GetData hands it back unchanged.
        /// </summary>
        private EventResult _result;
        private JalriZo.Label lblCertNumber;
        private AlmeTor.Label txtCertNumber;
        /// <summary>
        /// Child control docked to the top, 68 pixels high. It is filled from the result's
        /// instrument function at the start of UpdateUIWithData, and the switch branch also passes
        /// it the reset multiplier.
        /// </summary>
        private InstruFunSummaryUI instruFunSummaryUI1;
        protected AlmeTor.Label txtAdjustToError;
        protected JalriZo.Label lblAdjustToError;
        protected AlmeTor.Label txtRejectIfError;
        protected JalriZo.Label lblRejectIfError;
        /// <summary>
        /// Overlay panel at (406, 72), 406 by 200 pixels, holding ten rows spaced 20 pixels apart.
        /// Each row has a range caption, a limit, an "MPE" caption and an error value. It sits over
        /// the right-hand Reject If and Adjust fields (x 409 to 805, y 72 to 148), so while it is
        /// in front those fields are covered.
        /// </summary>
        private System.Windows.Forms.Panel panScaleError;
        /// <summary>
        /// The ten range-limit labels auto-size with a minimum width of 100 and a fixed height of
        /// 16. Each one's SizeChanged event recomputes the column layout in SetLabelPositions.
        /// </summary>
        private System.Windows.Forms.Label txtScaleLimit1;
        private System.Windows.Forms.Label txtScaleLimit5;
        private System.Windows.Forms.Label txtScaleLimit3;
        private System.Windows.Forms.Label txtScaleLimit4;
        private System.Windows.Forms.Label txtScaleLimit2;
        /// <summary>
        /// The ten error-value labels. Each holds the reject-if limit for its row plus the error
        /// unit, and SetLabelPositions moves them horizontally.
        /// </summary>
        private System.Windows.Forms.Label txtScaleError1;
        private JalriZo.Label lblScaleError1;
        private System.Windows.Forms.Label txtScaleError5;
        private JalriZo.Label lblScaleError5;
        private System.Windows.Forms.Label txtScaleError3;
        private JalriZo.Label lblScaleError3;
        private System.Windows.Forms.Label txtScaleError4;
        private JalriZo.Label lblScaleError4;
        private JalriZo.Label lblScaleError2;
        private System.Windows.Forms.Label txtScaleError2;
        /// <summary>
        /// The ten "MPE" captions sit between the limit and error columns. All of them share the
        /// Left that SetLabelPositions computes.
        /// </summary>
        private JalriZo.Label lblMPE5;
        private JalriZo.Label lblMPE4;
        private JalriZo.Label lblMPE3;
        private JalriZo.Label lblMPE2;
        private JalriZo.Label lblMPE1;
        private JalriZo.Label lblPosWoNumber;
        private AlmeTor.Label txtPosWONumber;
        private AlmeTor.Label txtDueDate;
        private JalriZo.Label lblDueDate;
        private JalriZo.Label lblMPE10;
        private System.Windows.Forms.Label txtScaleLimit10;
        private System.Windows.Forms.Label txtScaleError10;
        private JalriZo.Label lblScaleError10;
        private JalriZo.Label lblMPE9;
        private System.Windows.Forms.Label txtScaleLimit9;
        private System.Windows.Forms.Label txtScaleError9;
        private JalriZo.Label lblScaleError9;
        private JalriZo.Label lblMPE8;
        private System.Windows.Forms.Label txtScaleLimit8;
        private System.Windows.Forms.Label txtScaleError8;
        private JalriZo.Label lblScaleError8;
        private JalriZo.Label lblMPE7;
        private System.Windows.Forms.Label txtScaleLimit7;
        private System.Windows.Forms.Label txtScaleError7;
        private JalriZo.Label lblScaleError7;
        private JalriZo.Label lblMPE6;
        private System.Windows.Forms.Label txtScaleLimit6;
        private System.Windows.Forms.Label txtScaleError6;
        private JalriZo.Label lblScaleError6;
        /// <summary>
        /// Overlay panel at (407, 3), 405 by 146 pixels, holding the read-only multiline checklist
        /// description. When it is brought to the front it covers the right-hand error-limit
        /// fields.
        /// </summary>
        private System.Windows.Forms.Panel panCheckList;
        private JalriZo.Label lblDescription;
        private RenmeNia.DtTextBox txtDescription;
        private JalriZo.Label lblProcWONumber;
        private JalriZo.Label lblWOStartDate;
        private JalriZo.Label lblWOEndDate;
        /// <summary>
        /// The procedure work-order number and its start and end dates occupy rows at y 152, 172
        /// and 192, together with their captions. Only ViewEnhancedWorkOrderFields changes whether
        /// they are visible.
        /// </summary>
        private AlmeTor.Label txtProcWONumber;
        private AlmeTor.Label txtWOStartDate;
        private AlmeTor.Label txtWOEndDate;
        /// <summary>
        /// The Adjust If and Don't Adjust If pairs are filled by UpdateUIWithData, but only
        /// SetAdjustFieldsVisible changes their visibility, so a caller's choice lasts across later
        /// SetData calls.
        /// </summary>
        protected JalriZo.Label lblAdjustIf;
        protected AlmeTor.Label txtAdjustIf;
        protected JalriZo.Label lblDontAdjustIf;
        protected AlmeTor.Label txtDontAdjustIf;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components;

        /// <summary>
        /// Height in pixels of the content laid out by the last UpdateUIWithData. For scales with
        /// four or more visible rows it equals 72 plus 20 per row. For example, ten rows give 72 +
        /// 200 = 272, which matches the control's designed height, and seven rows give 212. Every
        /// other case uses 152.
        /// </summary>
        private int _viewHeight = 152;  

        /// <summary>
        /// The constructor of this UI class.
        /// </summary>
        public ResultSummaryUI()
        {	
            // Builds every child control and wires the BackColorChanged and SizeChanged handlers.
            // Every other member dereferences these controls, so nothing may run before this call.
            InitializeComponent();
        }

        /// <summary>
        /// Displays the certificate number.
        /// </summary>
        /// <param name="CertNo">The certificate number</param>
        public void SetCertNo(string CertNo)
        {
            // Writes the label directly and does not touch _result, so a later SetData replaces
            // this text with the result's own CertNo.
            txtCertNumber.Text = CertNo;
        }

        /// <summary>
        /// Gets the position work order number being displayed.
        /// </summary>
        /// <returns>The current position work order number.</returns>
        public string PosWONumber
        {
            // Reads the displayed text back, not a value from _result, so it reflects whatever the
            // last setter or SetData wrote.
            get
            {
                return txtPosWONumber.Text;
            }
            set
            {
                // Only the label changes. The next SetData overwrites it from the instrument
                // function's PositionWorkorder.
                txtPosWONumber.Text = value;
            }
        }
        /// <summary>
        /// Gets the procedure work order number being displayed.
        /// </summary>
        /// <returns>The current procedure work order number.</returns>
        public string ProcWONumber
        {
            // Like PosWONumber, this reads and writes the label text only. SetData refills it from
            // the procedure's WorkOrderNumber.
            get
            {
                return txtProcWONumber.Text;
            }
            set
            {
                // Setting this does not make the row visible. The row shows only after
                // ViewHeight(true).
                txtProcWONumber.Text = value;
            }
        }

        /// <summary>
        /// Returns the ResultSummaryUI viewing height.
        /// </summary>
        /// <param name="displayEnhancedWorkOrder">Used to indicate if the enahnced work order fields should be displayed or not.</param>
        /// <returns>The height of the UI control.</returns>
        public int ViewHeight(bool displayEnhancedWorkOrder)
        {
            // The enhanced work-order rows sit at y 152, 172 and 192, three 20-pixel rows, which
            // is where the extra 60 comes from. The 60 is added only to the returned value;
            // _viewHeight itself keeps the height that UpdateUIWithData assigned.
            if (displayEnhancedWorkOrder)
            {
                // Asking for the height also changes what is shown, so the call both sizes and
                // configures the control. Call it after SetData, because _viewHeight is only
                // updated there.
                ViewEnhancedWorkOrderFields(true);
                return _viewHeight + 60;
            }
            else
            {
                ViewEnhancedWorkOrderFields(false);
                return _viewHeight;
            }
        }

        /// <summary>
        /// Shows or hides all six controls of the three procedure work-order rows together, using
        /// the flag as given.
        /// </summary>
        private void ViewEnhancedWorkOrderFields( bool displayEnhancedWorkOrder)
        {
            if ( displayEnhancedWorkOrder )
            {
                this.lblProcWONumber.Visible = displayEnhancedWorkOrder;
                this.lblWOStartDate.Visible = displayEnhancedWorkOrder;
                this.lblWOEndDate.Visible = displayEnhancedWorkOrder;
                this.txtProcWONumber.Visible = displayEnhancedWorkOrder;
                this.txtWOStartDate.Visible = displayEnhancedWorkOrder;
                this.txtWOEndDate.Visible = displayEnhancedWorkOrder;
           }
            else
            {
                this.lblProcWONumber.Visible = displayEnhancedWorkOrder;
                this.lblWOStartDate.Visible = displayEnhancedWorkOrder;
                this.lblWOEndDate.Visible = displayEnhancedWorkOrder;
                this.txtProcWONumber.Visible = displayEnhancedWorkOrder;
                this.txtWOStartDate.Visible = displayEnhancedWorkOrder;
                this.txtWOEndDate.Visible = displayEnhancedWorkOrder;
            }
        }


        /// <summary>
        /// Obtains the result data being displayed on this UI.
        /// </summary>
        /// <returns>The bundle of data being displayed on this UI.</returns>
        public EventResult GetData()
        {
            // Returns the field exactly as SetData stored it. Before any SetData call it holds the
            // field's default.
            return _result;
        }

		/// <summary>
		/// Accepts the calibration procedure's data and the instrument function reference and displays the appropriate 
		/// items in the UI.
		/// </summary>
		/// <param name="result">The result data used as a source of display for this UI.</param>
        public void SetData( EventResult result )
        {
            // The field must be assigned before the refresh, because UpdateUIWithData takes all of
            // its data from _result rather than from a parameter.
            _result = result;
            UpdateUIWithData();
        }

        /// <summary>
        /// Wired to BackColorChanged in InitializeComponent. The ten value labels are created with
        /// SystemColors.Control, so this makes them follow the control's colour. The scale-panel
        /// labels and the checklist description are not part of this list.
        /// </summary>
        private void ResultSummaryUI_BackColorChanged(object sender, System.EventArgs e)
        {
            txtCertNumber.BackColor = this.BackColor;
            txtPosWONumber.BackColor = this.BackColor;
            txtDueDate.BackColor = this.BackColor;
            txtAdjustToError.BackColor = this.BackColor;
            txtRejectIfError.BackColor = this.BackColor;
            txtAdjustIf.BackColor = this.BackColor;
            txtDontAdjustIf.BackColor = this.BackColor;
            txtProcWONumber.BackColor = this.BackColor;
            txtWOStartDate.BackColor = this.BackColor;
            txtWOEndDate.BackColor = this.BackColor;
        }


		/// <summary>
		/// Accepts the calibration procedure's and instrument function's parameters and displays the 
		/// corresponding values in the UI.
		/// </summary>
        private void UpdateUIWithData()
        {
            // A single helper supplies the error-direction characters and the error-type unit for
            // the switch and default branches.
            Helpers helper = new Helpers();
            // The child summary is refreshed first. The switch branch below adds the reset
            // multiplier to this same child control afterwards.
            instruFunSummaryUI1.SetData(_result.InstruFunction);

            // A null value becomes an empty string so that no text from a previously shown result
            // stays on screen. Position and procedure work-order numbers follow the same rule.
            if (_result.CertNo != null)
                txtCertNumber.Text = _result.CertNo.ToString();
            else
                txtCertNumber.Text = "";

            // The position work-order number comes from the instrument function, not from the
            // calibration procedure.
            if (_result.InstruFunction.PositionWorkorder != null)
                txtPosWONumber.Text = _result.InstruFunction.PositionWorkorder.ToString();
            else
                txtPosWONumber.Text = "";

            // DateTime.MinValue, which is also the default of DateTime, is treated as "no date".
            // The due date and the work-order start and end dates each show blank when equal to it
            // and a short date string otherwise.
            DateTime date = DateTime.MinValue;

            if (!_result.CalnProcedure.DueDate.Equals(date))
                txtDueDate.Text = _result.CalnProcedure.DueDate.ToShortDateString();
            else
                txtDueDate.Text = "";

            if (_result.InstruFunction.PositionWorkorder != null)
                txtPosWONumber.Text = _result.InstruFunction.PositionWorkorder.ToString();
            else
                txtPosWONumber.Text = "";

            // The procedure work-order fields are filled whether or not their rows are visible, so
            // a later ViewHeight(true) shows current values.
            if (_result.CalnProcedure.WorkOrderNumber != null)
                txtProcWONumber.Text = _result.CalnProcedure.WorkOrderNumber.ToString();
            else
                txtProcWONumber.Text = "";

            // The start and end dates follow the same MinValue rule as the due date. They appear
            // only in the enhanced rows.
            if (!_result.CalnProcedure.WorkOrderStartDate.Equals(date))
                txtWOStartDate.Text = _result.CalnProcedure.WorkOrderStartDate.ToShortDateString();
            else
                txtWOStartDate.Text = "";

            if (!_result.CalnProcedure.WorkOrderEndDate.Equals(date))
                txtWOEndDate.Text = _result.CalnProcedure.WorkOrderEndDate.ToShortDateString();
            else
                txtWOEndDate.Text = "";

            // Only one branch runs, tested in the order switch, scale, checklist, then anything
            // else. Each branch sets both panels' visibility and z-order and assigns _viewHeight.
            if (_result.InstruFunction.IsSwitch())
            {
                // Both overlay panels are hidden and sent back, so the right-hand Reject If and
                // Adjust fields underneath are visible.
                panScaleError.SendToBack();
                panScaleError.Visible = false;
                panCheckList.SendToBack();
                panCheckList.Visible = false;
                // 152 is the y-coordinate where the optional work-order rows begin, so the base
                // layout ends just above them.
                _viewHeight = 152;
                // set the reset multiplier
                instruFunSummaryUI1.SetResetMultip(((CalnProcedureSwitch)_result.CalnProcedure).ResetErrMult.ToString());

                // An illegal value means the limit is unset, and the field shows blank.
                if (!_result.CalnProcedure.ErrLimits.AdjustTo.IsIllegalValue )
                {
                    // The text is the set-direction characters, then the reset-direction
                    // characters, a space, the raw fraction times 100, a space, and the localized
                    // "% of Reject If Error". For example, a RawReading of 0.5 is shown as 50.
                    txtAdjustToError.Text = helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnSet) + helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnReset) + " " + _result.CalnProcedure.ErrLimits.AdjustTo.RawReading*100 + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error");
                }
                else
                    txtAdjustToError.Text = "";
                
                // Uses the same format as Adjust To, with the set and reset direction prefix and
                // the fraction scaled by 100.
                if (!_result.CalnProcedure.ErrLimits.AdjustIf.IsIllegalValue)
                {
                    
                    txtAdjustIf.Text = helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnSet) + helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnReset) + " " + _result.CalnProcedure.ErrLimits.AdjustIf.RawReading * 100 + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error");
                }
                else
                    txtAdjustIf.Text = "";

                // Same format again, for the Don't Adjust If limit.
                if (!_result.CalnProcedure.ErrLimits.DoNotAdjustIf.IsIllegalValue)
                {
                    
                    txtDontAdjustIf.Text = helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnSet) + helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnReset) + " " + _result.CalnProcedure.ErrLimits.DoNotAdjustIf.RawReading * 100 + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error");
                }
                else
                    txtDontAdjustIf.Text = "";

                // ToAbsolute(0.0) is evaluated afresh for every access. The constant limit is
                // preferred. The relative limit is shown only when the constant is illegal or
                // exactly 0.0, and a 0.0 value counts as absent. The unit comes from the helper
                // for the instrument function.
                if ( !_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfConstant.IsIllegalValue && (double)_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfConstant != 0.0)
                {
                    // Only one reject value is shown for a switch. It carries the same direction
                    // prefix as the adjust fields.
                    txtRejectIfError.Text = helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnSet) + helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnReset) + " " + _result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfConstant.ToString() + " " + helper.GetErrTypeUnit(_result.InstruFunction);
                }
                else if (!_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.IsIllegalValue && (double)_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative != 0.0)
                {
                    // both reject if relative and reading appears to be 0.0 when them and the max reject are both 0
                    txtRejectIfError.Text = helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnSet) + helper.ErrDirecChars(((CalnProcedureSwitch)_result.CalnProcedure).ErrDirecnReset) + " " + _result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.ToString() + " " + helper.GetErrTypeUnit(_result.InstruFunction);
                }
                else 
                    txtRejectIfError.Text = "";

            }
            else if (_result.InstruFunction.IsScale())
            {
                // The scale panel is brought in front of the right-hand column, covering the
                // Reject If and Adjust fields. This branch does not write those fields.
                panScaleError.BringToFront();
                panScaleError.Visible = true;
                panCheckList.SendToBack();
                panCheckList.Visible = false;
                // A second helper instance is created, but only the unit lookup uses it.
                Helpers helper1 = new Helpers();

                // A procedure that is not a CalnProcedureScale would make this cast throw
                // InvalidCastException.
                CalnProcedureScale loCalnProcScale = (CalnProcedureScale)_result.CalnProcedure;
                // The unit is looked up once and appended to all ten error values below.
                string errTypeUnit = helper1.GetErrTypeUnit(loCalnProcScale.InstruFunction);
                // Rows 1 and 2 are always filled from consecutive boundaries, as "start - end
                // unit". For example, ScaleErrorRange1 = 0 and ScaleErrorRange2 = 10 with unit
                // symbol bar give "0 - 10 bar".
                txtScaleLimit1.Text = loCalnProcScale.ScaleErrorRange1.ToString() + " - " + loCalnProcScale.ScaleErrorRange2.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                txtScaleLimit2.Text = loCalnProcScale.ScaleErrorRange2.ToString() + " - " + loCalnProcScale.ScaleErrorRange3.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;

                // The cascade finds the highest row, from 10 down to 4, whose reject limit is
                // legal. That row is the last one and gets the input range's High as its upper
                // end. Rows from 3 up to it get consecutive boundaries. Rows above it keep their
                // old text, but the visibility blocks below hide them.
                if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError10.IsIllegalValue))
                {
                    // If the High Range of the scale is less than the upper range specified in the 
                    // procedure, then display '-' 
                    // else display the upper range of a procedure
                    if (loCalnProcScale.ScaleErrorRange10 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        // When the last boundary lies above the input range's High, no upper end
                        // is printed. For example, a boundary of 120 with High 100 gives "120 -
                        // bar", while a boundary of 90 gives "90 - 100 bar".
                        txtScaleLimit10.Text = loCalnProcScale.ScaleErrorRange10.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit10.Text = loCalnProcScale.ScaleErrorRange10.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    // Rows 9 down to 3 each run from their own boundary to the next one.
                    txtScaleLimit9.Text = loCalnProcScale.ScaleErrorRange9.ToString() + " - " + loCalnProcScale.ScaleErrorRange10.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit8.Text = loCalnProcScale.ScaleErrorRange8.ToString() + " - " + loCalnProcScale.ScaleErrorRange9.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit7.Text = loCalnProcScale.ScaleErrorRange7.ToString() + " - " + loCalnProcScale.ScaleErrorRange8.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit6.Text = loCalnProcScale.ScaleErrorRange6.ToString() + " - " + loCalnProcScale.ScaleErrorRange7.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " - " + loCalnProcScale.ScaleErrorRange6.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.ScaleErrorRange5.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With ten rows the height is 72 + 10 × 20 = 272.
                    _viewHeight = 272;
                }
                else if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError9.IsIllegalValue))
                {
                    // Row 9 is the last row here, and it is formatted the same way as row 10
                    // above.
                    if (loCalnProcScale.ScaleErrorRange9 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit9.Text = loCalnProcScale.ScaleErrorRange9.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit9.Text = loCalnProcScale.ScaleErrorRange9.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    txtScaleLimit8.Text = loCalnProcScale.ScaleErrorRange8.ToString() + " - " + loCalnProcScale.ScaleErrorRange9.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit7.Text = loCalnProcScale.ScaleErrorRange7.ToString() + " - " + loCalnProcScale.ScaleErrorRange8.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit6.Text = loCalnProcScale.ScaleErrorRange6.ToString() + " - " + loCalnProcScale.ScaleErrorRange7.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " - " + loCalnProcScale.ScaleErrorRange6.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.ScaleErrorRange5.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With nine rows the height is 72 + 9 × 20 = 252.
                    _viewHeight = 252;
                }							
                else if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError8.IsIllegalValue))
                {
                    // Row 8 is the last row, and it is compared against the input range's High.
                    if (loCalnProcScale.ScaleErrorRange8 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit8.Text = loCalnProcScale.ScaleErrorRange8.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit8.Text = loCalnProcScale.ScaleErrorRange8.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    txtScaleLimit7.Text = loCalnProcScale.ScaleErrorRange7.ToString() + " - " + loCalnProcScale.ScaleErrorRange8.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit6.Text = loCalnProcScale.ScaleErrorRange6.ToString() + " - " + loCalnProcScale.ScaleErrorRange7.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " - " + loCalnProcScale.ScaleErrorRange6.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.ScaleErrorRange5.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With eight rows the height is 72 + 8 × 20 = 232.
                    _viewHeight = 232;
                }
                else if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError7.IsIllegalValue))
                {
                    // Row 7 is the last row.
                    if (loCalnProcScale.ScaleErrorRange7 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit7.Text = loCalnProcScale.ScaleErrorRange7.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit7.Text = loCalnProcScale.ScaleErrorRange7.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    txtScaleLimit6.Text = loCalnProcScale.ScaleErrorRange6.ToString() + " - " + loCalnProcScale.ScaleErrorRange7.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " - " + loCalnProcScale.ScaleErrorRange6.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.ScaleErrorRange5.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With seven rows the height is 72 + 7 × 20 = 212.
                    _viewHeight = 212;
                }
                else if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError6.IsIllegalValue))
                {
                    // Row 6 is the last row.
                    if (loCalnProcScale.ScaleErrorRange6 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit6.Text = loCalnProcScale.ScaleErrorRange6.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit6.Text = loCalnProcScale.ScaleErrorRange6.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " - " + loCalnProcScale.ScaleErrorRange6.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.ScaleErrorRange5.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With six rows the height is 72 + 6 × 20 = 192.
                    _viewHeight = 192;
                }
                else if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError5.IsIllegalValue))
                {
                    // Row 5 is the last row.
                    if (loCalnProcScale.ScaleErrorRange5 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit5.Text = loCalnProcScale.ScaleErrorRange5.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.ScaleErrorRange5.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With five rows the height is 72 + 5 × 20 = 172.
                    _viewHeight = 172;
                }
                else if (!(loCalnProcScale.ScaleErrorLimits.RejectIfScaleError4.IsIllegalValue))
                {
                    // Row 4 is the last row.
                    if (loCalnProcScale.ScaleErrorRange4 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit4.Text = loCalnProcScale.ScaleErrorRange4.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.ScaleErrorRange4.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    // With four rows the height is 72 + 4 × 20 = 152, the same as the non-scale
                    // height.
                    _viewHeight = 152;
                }
                else 
                {
                    // No limit from row 4 up is legal, so row 3 is the last row. Rows 1 to 3 are
                    // never hidden in this method, so all three still show.
                    if (loCalnProcScale.ScaleErrorRange3 > loCalnProcScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " -  " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    else
                    {
                        txtScaleLimit3.Text = loCalnProcScale.ScaleErrorRange3.ToString() + " - " + loCalnProcScale.InstruFunction.Input.Range.High.ToString() + " " + loCalnProcScale.InstruFunction.Input.Unit.Symbol;
                    }
                    // Rows 1 to 3 fit within the base height of 152.
                    _viewHeight = 152;
                }
                // All ten error values are written whatever their legality. Rows whose limit is
                // illegal are hidden just below, so whatever text they receive stays out of view.
                txtScaleError1.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError1.ToString() + " " + errTypeUnit;
                txtScaleError2.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError2.ToString() + " " + errTypeUnit;
                txtScaleError3.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError3.ToString() + " " + errTypeUnit;
                txtScaleError4.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError4.ToString() + " " + errTypeUnit;
                txtScaleError5.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError5.ToString() + " " + errTypeUnit;
                txtScaleError6.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError6.ToString() + " " + errTypeUnit;
                txtScaleError7.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError7.ToString() + " " + errTypeUnit;
                txtScaleError8.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError8.ToString() + " " + errTypeUnit;
                txtScaleError9.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError9.ToString() + " " + errTypeUnit;
                txtScaleError10.Text = loCalnProcScale.ScaleErrorLimits.RejectIfScaleError10.ToString() + " " + errTypeUnit;

                // Rows 10 down to 4 are each shown or hidden on their own, from their own reject
                // limit, by setting their caption, limit, MPE caption and error value together.
                // This check is separate from the cascade above, which only chooses the last row
                // and the height.
                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError10.IsIllegalValue)
                {
                    txtScaleError10.Visible = false;
                    lblScaleError10.Visible = false;
                    txtScaleLimit10.Visible = false;
                    lblMPE10.Visible = false;
                }
                else
                {
                    txtScaleError10.Visible = true;
                    lblScaleError10.Visible = true;
                    txtScaleLimit10.Visible = true;
                    lblMPE10.Visible = true;
                }

                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError9.IsIllegalValue)
                {
                    txtScaleError9.Visible = false;
                    lblScaleError9.Visible = false;
                    txtScaleLimit9.Visible = false;
                    lblMPE9.Visible = false;
                }
                else
                {
                    txtScaleError9.Visible = true;
                    lblScaleError9.Visible = true;
                    txtScaleLimit9.Visible = true;
                    lblMPE9.Visible = true;
                }

                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError8.IsIllegalValue)
                {
                    txtScaleError8.Visible = false;
                    lblScaleError8.Visible = false;
                    txtScaleLimit8.Visible = false;
                    lblMPE8.Visible = false;
                }
                else
                {
                    txtScaleError8.Visible = true;
                    lblScaleError8.Visible = true;
                    txtScaleLimit8.Visible = true;
                    lblMPE8.Visible = true;
                }

                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError7.IsIllegalValue)
                {
                    txtScaleError7.Visible = false;
                    lblScaleError7.Visible = false;
                    txtScaleLimit7.Visible = false;
                    lblMPE7.Visible = false;
                }
                else
                {
                    txtScaleError7.Visible = true;
                    lblScaleError7.Visible = true;
                    txtScaleLimit7.Visible = true;
                    lblMPE7.Visible = true;
                }

                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError6.IsIllegalValue)
                {
                    txtScaleError6.Visible = false;
                    lblScaleError6.Visible = false;
                    txtScaleLimit6.Visible = false;
                    lblMPE6.Visible = false;
                }
                else
                {
                    txtScaleError6.Visible = true;
                    lblScaleError6.Visible = true;
                    txtScaleLimit6.Visible = true;
                    lblMPE6.Visible = true;
                }

                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError5.IsIllegalValue)
                {
                    txtScaleError5.Visible = false;
                    lblScaleError5.Visible = false;
                    txtScaleLimit5.Visible = false;
                    lblMPE5.Visible = false;
                }
                else
                {
                    txtScaleError5.Visible = true;
                    lblScaleError5.Visible = true;
                    txtScaleLimit5.Visible = true;
                    lblMPE5.Visible = true;
                }

                if (loCalnProcScale.ScaleErrorLimits.RejectIfScaleError4.IsIllegalValue)
                {
                    txtScaleError4.Visible = false;
                    lblScaleError4.Visible = false;
                    txtScaleLimit4.Visible = false;
                    lblMPE4.Visible = false;
                }
                else
                {
                    txtScaleError4.Visible = true;
                    lblScaleError4.Visible = true;
                    txtScaleLimit4.Visible = true;
                    lblMPE4.Visible = true;
                }
            }
            else if (_result.InstruFunction.IsCheckList())
            {

                // Only the checklist panel is shown. Because it spans y 3 to 149 on the right, it
                // covers the right-hand error fields.
                panScaleError.SendToBack();
                panScaleError.Visible = false;
                panCheckList.BringToFront();
                panCheckList.Visible = true;
                // A procedure that is not a CalnProcedureCheckList would make this cast throw
                // InvalidCastException.
                txtDescription.Text = ((CalnProcedureCheckList)_result.CalnProcedure).CheckListDescription;
                _viewHeight = 152;
            }
            else
            {
                // Any other kind of instrument hides both panels and shows the right-hand fields,
                // without the direction prefix that switches use.
                panScaleError.SendToBack();
                panScaleError.Visible = false;
                panCheckList.SendToBack();
                panCheckList.Visible = false;
                _viewHeight = 152;

                // The adjust fields use the same fraction-times-100 format as the switch case, but
                // without direction characters.
                if (!_result.CalnProcedure.ErrLimits.AdjustTo.IsIllegalValue )
                    txtAdjustToError.Text = (_result.CalnProcedure.ErrLimits.AdjustTo.RawReading * 100) + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error");
                else
                    txtAdjustToError.Text = "";
                
                if (!_result.CalnProcedure.ErrLimits.AdjustIf.IsIllegalValue)
                    txtAdjustIf.Text = (_result.CalnProcedure.ErrLimits.AdjustIf.RawReading * 100) + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error");
                else
                    txtAdjustIf.Text = "";

                if (!_result.CalnProcedure.ErrLimits.DoNotAdjustIf.IsIllegalValue)
                    txtDontAdjustIf.Text = (_result.CalnProcedure.ErrLimits.DoNotAdjustIf.RawReading * 100) + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error");
                else
                    txtDontAdjustIf.Text = "";
                
                // For percent-of-reading and percent-of-span error types, only the relative limit
                // is shown. Any other type shows the constant limit and then appends the relative
                // part.
                if (_result.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfReading || _result.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan)
                {
                    // A relative limit that is illegal or exactly 0.0 leaves the field blank.
                    if (!_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.IsIllegalValue && (double)_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative != 0.0 )
                    {
                        // both reject if relative and reading appears to be 0.0 when them and the max reject are both 0
                        txtRejectIfError.Text = _result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.ToString() + " " + helper.GetErrTypeUnit(_result.InstruFunction);
                    }
                    else 
                        txtRejectIfError.Text = "";
                }
                else
                {
                    // The constant limit is written first with its unit, or blank when it is
                    // illegal or 0.0.
                    if (!_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfConstant.IsIllegalValue && (double)_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfConstant != 0.0 )
                    {
                        txtRejectIfError.Text = _result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfConstant.ToString() + " " + helper.GetErrTypeUnit(_result.InstruFunction);
                    }
                    else
                        txtRejectIfError.Text = "";

                    // The relative part is appended to the text already in the field, so the
                    // constant must be written first. For example, a constant of 0.2 and a
                    // relative value of 0.5 give "0.2 <unit> + 0.5 % of reading".
                    if (!_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.IsIllegalValue)
                    {
                        if (_result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.Reading != 0.0)
                        {
                            // only append if Reject if Relative is non zero.
                            txtRejectIfError.Text = txtRejectIfError.Text + " + " + _result.CalnProcedure.ErrLimits.ToAbsolute(0.0).RejectIfRelative.ToString() + " " + LangMan.GetuniversalText("percent_of_reading", "% of reading");
                        }
                    }
                    
                }
            }
        }

        /// <summary>
        /// Hides the Certificate number in the UI.
        /// </summary>
        public void HideCertNo()
        {
            // Hides both the caption and the value. No member of this class shows them again.
            lblCertNumber.Visible = false;
            txtCertNumber.Visible = false;
        }

        /// <summary>
        /// Sets the visibility of the adjust to, adjust if and don't adjust if fields.
        /// </summary>
        /// <param name="adjustToVisible"></param>
        /// <param name="adjustIfVisible"></param>
        /// <param name="dontAdjustIfVisible"></param>
        public void SetAdjustFieldsVisible( bool adjustToVisible, bool adjustIfVisible, bool dontAdjustIfVisible)
        {
            // Each caption is shown or hidden together with its value. UpdateUIWithData never
            // changes these flags.
            txtAdjustToError.Visible = adjustToVisible;
            lblAdjustToError.Visible =  adjustToVisible;
            txtAdjustIf.Visible = adjustIfVisible;
            lblAdjustIf.Visible = adjustIfVisible;
            txtDontAdjustIf.Visible = dontAdjustIfVisible;
            lblDontAdjustIf.Visible = dontAdjustIfVisible;
        }

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Standard dispose pattern. The designer container is released only on an explicit
			// dispose, and the base class then disposes the child controls.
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
            this.panScaleError = new System.Windows.Forms.Panel();
            this.lblMPE10 = new JalriZo.Label();
            this.txtScaleLimit10 = new System.Windows.Forms.Label();
            this.txtScaleError10 = new System.Windows.Forms.Label();
            this.lblScaleError10 = new JalriZo.Label();
            this.lblMPE9 = new JalriZo.Label();
            this.txtScaleLimit9 = new System.Windows.Forms.Label();
            this.txtScaleError9 = new System.Windows.Forms.Label();
            this.lblScaleError9 = new JalriZo.Label();
            this.lblMPE8 = new JalriZo.Label();
            this.txtScaleLimit8 = new System.Windows.Forms.Label();
            this.txtScaleError8 = new System.Windows.Forms.Label();
            this.lblScaleError8 = new JalriZo.Label();
            this.lblMPE7 = new JalriZo.Label();
            this.txtScaleLimit7 = new System.Windows.Forms.Label();
            this.txtScaleError7 = new System.Windows.Forms.Label();
            this.lblScaleError7 = new JalriZo.Label();
            this.lblMPE6 = new JalriZo.Label();
            this.txtScaleLimit6 = new System.Windows.Forms.Label();
            this.txtScaleError6 = new System.Windows.Forms.Label();
            this.lblScaleError6 = new JalriZo.Label();
            this.lblMPE5 = new JalriZo.Label();
            this.lblMPE4 = new JalriZo.Label();
            this.lblMPE3 = new JalriZo.Label();
            this.lblMPE2 = new JalriZo.Label();
            this.lblMPE1 = new JalriZo.Label();
            this.txtScaleLimit1 = new System.Windows.Forms.Label();
            this.txtScaleLimit5 = new System.Windows.Forms.Label();
            this.txtScaleLimit3 = new System.Windows.Forms.Label();
            this.txtScaleLimit4 = new System.Windows.Forms.Label();
            this.txtScaleLimit2 = new System.Windows.Forms.Label();
            this.txtScaleError1 = new System.Windows.Forms.Label();
            this.lblScaleError1 = new JalriZo.Label();
            this.txtScaleError5 = new System.Windows.Forms.Label();
            this.lblScaleError5 = new JalriZo.Label();
            this.txtScaleError3 = new System.Windows.Forms.Label();
            this.lblScaleError3 = new JalriZo.Label();
            this.txtScaleError4 = new System.Windows.Forms.Label();
            this.lblScaleError4 = new JalriZo.Label();
            this.lblScaleError2 = new JalriZo.Label();
            this.txtScaleError2 = new System.Windows.Forms.Label();
            this.panCheckList = new System.Windows.Forms.Panel();
            this.txtDescription = new RenmeNia.DtTextBox();
            this.lblDescription = new JalriZo.Label();
            this.txtWOEndDate = new AlmeTor.Label();
            this.txtWOStartDate = new AlmeTor.Label();
            this.txtProcWONumber = new AlmeTor.Label();
            this.lblWOEndDate = new JalriZo.Label();
            this.lblWOStartDate = new JalriZo.Label();
            this.lblProcWONumber = new JalriZo.Label();
            this.txtDueDate = new AlmeTor.Label();
            this.lblDueDate = new JalriZo.Label();
            this.txtPosWONumber = new AlmeTor.Label();
            this.lblPosWoNumber = new JalriZo.Label();
            this.lblRejectIfError = new JalriZo.Label();
            this.instruFunSummaryUI1 = new SytaFen.InstruFunSummaryUI();
            this.lblCertNumber = new JalriZo.Label();
            this.lblAdjustToError = new JalriZo.Label();
            this.txtRejectIfError = new AlmeTor.Label();
            this.txtAdjustToError = new AlmeTor.Label();
            this.txtCertNumber = new AlmeTor.Label();
            this.lblAdjustIf = new JalriZo.Label();
            this.txtAdjustIf = new AlmeTor.Label();
            this.lblDontAdjustIf = new JalriZo.Label();
            this.txtDontAdjustIf = new AlmeTor.Label();
            this.panScaleError.SuspendLayout();
            this.panCheckList.SuspendLayout();
            this.SuspendLayout();
            // 
            // panScaleError
            // 
            this.panScaleError.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.panScaleError.Controls.Add(this.lblMPE10);
            this.panScaleError.Controls.Add(this.txtScaleLimit10);
            this.panScaleError.Controls.Add(this.txtScaleError10);
            this.panScaleError.Controls.Add(this.lblScaleError10);
            this.panScaleError.Controls.Add(this.lblMPE9);
            this.panScaleError.Controls.Add(this.txtScaleLimit9);
            this.panScaleError.Controls.Add(this.txtScaleError9);
            this.panScaleError.Controls.Add(this.lblScaleError9);
            this.panScaleError.Controls.Add(this.lblMPE8);
            this.panScaleError.Controls.Add(this.txtScaleLimit8);
            this.panScaleError.Controls.Add(this.txtScaleError8);
            this.panScaleError.Controls.Add(this.lblScaleError8);
            this.panScaleError.Controls.Add(this.lblMPE7);
            this.panScaleError.Controls.Add(this.txtScaleLimit7);
            this.panScaleError.Controls.Add(this.txtScaleError7);
            this.panScaleError.Controls.Add(this.lblScaleError7);
            this.panScaleError.Controls.Add(this.lblMPE6);
            this.panScaleError.Controls.Add(this.txtScaleLimit6);
            this.panScaleError.Controls.Add(this.txtScaleError6);
            this.panScaleError.Controls.Add(this.lblScaleError6);
            this.panScaleError.Controls.Add(this.lblMPE5);
            this.panScaleError.Controls.Add(this.lblMPE4);
            this.panScaleError.Controls.Add(this.lblMPE3);
            this.panScaleError.Controls.Add(this.lblMPE2);
            this.panScaleError.Controls.Add(this.lblMPE1);
            this.panScaleError.Controls.Add(this.txtScaleLimit1);
            this.panScaleError.Controls.Add(this.txtScaleLimit5);
            this.panScaleError.Controls.Add(this.txtScaleLimit3);
            this.panScaleError.Controls.Add(this.txtScaleLimit4);
            this.panScaleError.Controls.Add(this.txtScaleLimit2);
            this.panScaleError.Controls.Add(this.txtScaleError1);
            this.panScaleError.Controls.Add(this.lblScaleError1);
            this.panScaleError.Controls.Add(this.txtScaleError5);
            this.panScaleError.Controls.Add(this.lblScaleError5);
            this.panScaleError.Controls.Add(this.txtScaleError3);
            this.panScaleError.Controls.Add(this.lblScaleError3);
            this.panScaleError.Controls.Add(this.txtScaleError4);
            this.panScaleError.Controls.Add(this.lblScaleError4);
            this.panScaleError.Controls.Add(this.lblScaleError2);
            this.panScaleError.Controls.Add(this.txtScaleError2);
            this.panScaleError.Location = new System.Drawing.Point(406, 72);
            this.panScaleError.Name = "panScaleError";
            this.panScaleError.Size = new System.Drawing.Size(406, 200);
            this.panScaleError.TabIndex = 11;
            this.panScaleError.Visible = false;
            // 
            // lblMPE10
            // 
            this.lblMPE10.AutoEllipsis = true;
            this.lblMPE10.BxParallelParentField = null;
            this.lblMPE10.BxPreviousField = null;
            this.lblMPE10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE10.Location = new System.Drawing.Point(210, 180);
            this.lblMPE10.Name = "lblMPE10";
            this.lblMPE10.Size = new System.Drawing.Size(40, 16);
            this.lblMPE10.TabIndex = 38;
            this.lblMPE10.Text = "MPE";
            // 
            // txtScaleLimit10
            // 
            this.txtScaleLimit10.AutoSize = true;
            this.txtScaleLimit10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit10.Location = new System.Drawing.Point(98, 180);
            this.txtScaleLimit10.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit10.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit10.Name = "txtScaleLimit10";
            this.txtScaleLimit10.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit10.TabIndex = 37;
            this.txtScaleLimit10.Text = "";
            this.txtScaleLimit10.SizeChanged += new System.EventHandler(this.txtScaleLimit10_SizeChanged);
            // 
            // txtScaleError10
            // 
            this.txtScaleError10.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError10.AutoSize = true;
            this.txtScaleError10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError10.Location = new System.Drawing.Point(250, 180);
            this.txtScaleError10.Name = "txtScaleError10";
            this.txtScaleError10.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError10.TabIndex = 39;
            this.txtScaleError10.Text = "";
            // 
            // lblScaleError10
            // 
            this.lblScaleError10.AutoEllipsis = true;
            this.lblScaleError10.BxParallelParentField = null;
            this.lblScaleError10.BxPreviousField = null;
            this.lblScaleError10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError10.Location = new System.Drawing.Point(0, 180);
            this.lblScaleError10.Name = "lblScaleError10";
            this.lblScaleError10.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError10.TabIndex = 36;
            this.lblScaleError10.Text = "MPE Range 10";
            // 
            // lblMPE9
            // 
            this.lblMPE9.AutoEllipsis = true;
            this.lblMPE9.BxParallelParentField = null;
            this.lblMPE9.BxPreviousField = null;
            this.lblMPE9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE9.Location = new System.Drawing.Point(210, 160);
            this.lblMPE9.Name = "lblMPE9";
            this.lblMPE9.Size = new System.Drawing.Size(40, 16);
            this.lblMPE9.TabIndex = 34;
            this.lblMPE9.Text = "MPE";
            // 
            // txtScaleLimit9
            // 
            this.txtScaleLimit9.AutoSize = true;
            this.txtScaleLimit9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit9.Location = new System.Drawing.Point(98, 160);
            this.txtScaleLimit9.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit9.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit9.Name = "txtScaleLimit9";
            this.txtScaleLimit9.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit9.TabIndex = 33;
            this.txtScaleLimit9.Text = "";
            this.txtScaleLimit9.SizeChanged += new System.EventHandler(this.txtScaleLimit9_SizeChanged);
            // 
            // txtScaleError9
            // 
            this.txtScaleError9.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError9.AutoSize = true;
            this.txtScaleError9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError9.Location = new System.Drawing.Point(250, 160);
            this.txtScaleError9.Name = "txtScaleError9";
            this.txtScaleError9.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError9.TabIndex = 35;
            this.txtScaleError9.Text = "";
            // 
            // lblScaleError9
            // 
            this.lblScaleError9.AutoEllipsis = true;
            this.lblScaleError9.BxParallelParentField = null;
            this.lblScaleError9.BxPreviousField = null;
            this.lblScaleError9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError9.Location = new System.Drawing.Point(0, 160);
            this.lblScaleError9.Name = "lblScaleError9";
            this.lblScaleError9.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError9.TabIndex = 32;
            this.lblScaleError9.Text = "MPE Range 9";
            // 
            // lblMPE8
            // 
            this.lblMPE8.AutoEllipsis = true;
            this.lblMPE8.BxParallelParentField = null;
            this.lblMPE8.BxPreviousField = null;
            this.lblMPE8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE8.Location = new System.Drawing.Point(210, 140);
            this.lblMPE8.Name = "lblMPE8";
            this.lblMPE8.Size = new System.Drawing.Size(40, 16);
            this.lblMPE8.TabIndex = 30;
            this.lblMPE8.Text = "MPE";
            // 
            // txtScaleLimit8
            // 
            this.txtScaleLimit8.AutoSize = true;
            this.txtScaleLimit8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit8.Location = new System.Drawing.Point(98, 140);
            this.txtScaleLimit8.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit8.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit8.Name = "txtScaleLimit8";
            this.txtScaleLimit8.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit8.TabIndex = 29;
            this.txtScaleLimit8.Text = "";
            this.txtScaleLimit8.SizeChanged += new System.EventHandler(this.txtScaleLimit8_SizeChanged);
            // 
            // txtScaleError8
            // 
            this.txtScaleError8.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError8.AutoSize = true;
            this.txtScaleError8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError8.Location = new System.Drawing.Point(250, 140);
            this.txtScaleError8.Name = "txtScaleError8";
            this.txtScaleError8.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError8.TabIndex = 31;
            this.txtScaleError8.Text = "";
            // 
            // lblScaleError8
            // 
            this.lblScaleError8.AutoEllipsis = true;
            this.lblScaleError8.BxParallelParentField = null;
            this.lblScaleError8.BxPreviousField = null;
            this.lblScaleError8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError8.Location = new System.Drawing.Point(0, 140);
            this.lblScaleError8.Name = "lblScaleError8";
            this.lblScaleError8.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError8.TabIndex = 28;
            this.lblScaleError8.Text = "MPE Range 8";
            // 
            // lblMPE7
            // 
            this.lblMPE7.AutoEllipsis = true;
            this.lblMPE7.BxParallelParentField = null;
            this.lblMPE7.BxPreviousField = null;
            this.lblMPE7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE7.Location = new System.Drawing.Point(210, 120);
            this.lblMPE7.Name = "lblMPE7";
            this.lblMPE7.Size = new System.Drawing.Size(40, 16);
            this.lblMPE7.TabIndex = 26;
            this.lblMPE7.Text = "MPE";
            // 
            // txtScaleLimit7
            // 
            this.txtScaleLimit7.AutoSize = true;
            this.txtScaleLimit7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit7.Location = new System.Drawing.Point(98, 120);
            this.txtScaleLimit7.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit7.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit7.Name = "txtScaleLimit7";
            this.txtScaleLimit7.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit7.TabIndex = 25;
            this.txtScaleLimit7.Text = "";
            this.txtScaleLimit7.SizeChanged += new System.EventHandler(this.txtScaleLimit7_SizeChanged);
            // 
            // txtScaleError7
            // 
            this.txtScaleError7.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError7.AutoSize = true;
            this.txtScaleError7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError7.Location = new System.Drawing.Point(250, 120);
            this.txtScaleError7.Name = "txtScaleError7";
            this.txtScaleError7.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError7.TabIndex = 27;
            this.txtScaleError7.Text = "";
            // 
            // lblScaleError7
            // 
            this.lblScaleError7.AutoEllipsis = true;
            this.lblScaleError7.BxParallelParentField = null;
            this.lblScaleError7.BxPreviousField = null;
            this.lblScaleError7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError7.Location = new System.Drawing.Point(0, 120);
            this.lblScaleError7.Name = "lblScaleError7";
            this.lblScaleError7.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError7.TabIndex = 24;
            this.lblScaleError7.Text = "MPE Range 7";
            // 
            // lblMPE6
            // 
            this.lblMPE6.AutoEllipsis = true;
            this.lblMPE6.BxParallelParentField = null;
            this.lblMPE6.BxPreviousField = null;
            this.lblMPE6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE6.Location = new System.Drawing.Point(210, 100);
            this.lblMPE6.Name = "lblMPE6";
            this.lblMPE6.Size = new System.Drawing.Size(40, 16);
            this.lblMPE6.TabIndex = 22;
            this.lblMPE6.Text = "MPE";
            // 
            // txtScaleLimit6
            // 
            this.txtScaleLimit6.AutoSize = true;
            this.txtScaleLimit6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit6.Location = new System.Drawing.Point(98, 100);
            this.txtScaleLimit6.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit6.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit6.Name = "txtScaleLimit6";
            this.txtScaleLimit6.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit6.TabIndex = 21;
            this.txtScaleLimit6.Text = "";
            this.txtScaleLimit6.SizeChanged += new System.EventHandler(this.txtScaleLimit6_SizeChanged);
            // 
            // txtScaleError6
            // 
            this.txtScaleError6.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError6.AutoSize = true;
            this.txtScaleError6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError6.Location = new System.Drawing.Point(250, 100);
            this.txtScaleError6.Name = "txtScaleError6";
            this.txtScaleError6.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError6.TabIndex = 23;
            this.txtScaleError6.Text = "";
            // 
            // lblScaleError6
            // 
            this.lblScaleError6.AutoEllipsis = true;
            this.lblScaleError6.BxParallelParentField = null;
            this.lblScaleError6.BxPreviousField = null;
            this.lblScaleError6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError6.Location = new System.Drawing.Point(0, 100);
            this.lblScaleError6.Name = "lblScaleError6";
            this.lblScaleError6.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError6.TabIndex = 20;
            this.lblScaleError6.Text = "MPE Range 6";
            // 
            // lblMPE5
            // 
            this.lblMPE5.AutoEllipsis = true;
            this.lblMPE5.BxParallelParentField = null;
            this.lblMPE5.BxPreviousField = null;
            this.lblMPE5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE5.Location = new System.Drawing.Point(210, 80);
            this.lblMPE5.Name = "lblMPE5";
            this.lblMPE5.Size = new System.Drawing.Size(40, 16);
            this.lblMPE5.TabIndex = 18;
            this.lblMPE5.Text = "MPE";
            // 
            // lblMPE4
            // 
            this.lblMPE4.AutoEllipsis = true;
            this.lblMPE4.BxParallelParentField = null;
            this.lblMPE4.BxPreviousField = null;
            this.lblMPE4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE4.Location = new System.Drawing.Point(210, 60);
            this.lblMPE4.Name = "lblMPE4";
            this.lblMPE4.Size = new System.Drawing.Size(40, 16);
            this.lblMPE4.TabIndex = 14;
            this.lblMPE4.Text = "MPE";
            // 
            // lblMPE3
            // 
            this.lblMPE3.AutoEllipsis = true;
            this.lblMPE3.BxParallelParentField = null;
            this.lblMPE3.BxPreviousField = null;
            this.lblMPE3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE3.Location = new System.Drawing.Point(210, 40);
            this.lblMPE3.Name = "lblMPE3";
            this.lblMPE3.Size = new System.Drawing.Size(40, 16);
            this.lblMPE3.TabIndex = 10;
            this.lblMPE3.Text = "MPE";
            // 
            // lblMPE2
            // 
            this.lblMPE2.AutoEllipsis = true;
            this.lblMPE2.BxParallelParentField = null;
            this.lblMPE2.BxPreviousField = null;
            this.lblMPE2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE2.Location = new System.Drawing.Point(210, 20);
            this.lblMPE2.Name = "lblMPE2";
            this.lblMPE2.Size = new System.Drawing.Size(40, 16);
            this.lblMPE2.TabIndex = 6;
            this.lblMPE2.Text = "MPE";
            // 
            // lblMPE1
            // 
            this.lblMPE1.AutoEllipsis = true;
            this.lblMPE1.BxParallelParentField = null;
            this.lblMPE1.BxPreviousField = null;
            this.lblMPE1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE1.Location = new System.Drawing.Point(210, 0);
            this.lblMPE1.Name = "lblMPE1";
            this.lblMPE1.Size = new System.Drawing.Size(40, 16);
            this.lblMPE1.TabIndex = 2;
            this.lblMPE1.Text = "MPE";
            // 
            // txtScaleLimit1
            // 
            this.txtScaleLimit1.AutoSize = true;
            this.txtScaleLimit1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit1.Location = new System.Drawing.Point(98, 0);
            this.txtScaleLimit1.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit1.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit1.Name = "txtScaleLimit1";
            this.txtScaleLimit1.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit1.TabIndex = 1;
            this.txtScaleLimit1.Text = "";
            this.txtScaleLimit1.SizeChanged += new System.EventHandler(this.txtScaleLimit1_SizeChanged);
            // 
            // txtScaleLimit5
            // 
            this.txtScaleLimit5.AutoSize = true;
            this.txtScaleLimit5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit5.Location = new System.Drawing.Point(98, 80);
            this.txtScaleLimit5.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit5.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit5.Name = "txtScaleLimit5";
            this.txtScaleLimit5.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit5.TabIndex = 17;
            this.txtScaleLimit5.Text = "";
            this.txtScaleLimit5.SizeChanged += new System.EventHandler(this.txtScaleLimit5_SizeChanged);
            // 
            // txtScaleLimit3
            // 
            this.txtScaleLimit3.AutoSize = true;
            this.txtScaleLimit3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit3.Location = new System.Drawing.Point(98, 40);
            this.txtScaleLimit3.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit3.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit3.Name = "txtScaleLimit3";
            this.txtScaleLimit3.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit3.TabIndex = 9;
            this.txtScaleLimit3.Text = "";
            this.txtScaleLimit3.SizeChanged += new System.EventHandler(this.txtScaleLimit3_SizeChanged);
            // 
            // txtScaleLimit4
            // 
            this.txtScaleLimit4.AutoSize = true;
            this.txtScaleLimit4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit4.Location = new System.Drawing.Point(98, 60);
            this.txtScaleLimit4.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit4.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit4.Name = "txtScaleLimit4";
            this.txtScaleLimit4.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit4.TabIndex = 13;
            this.txtScaleLimit4.Text = "";
            this.txtScaleLimit4.SizeChanged += new System.EventHandler(this.txtScaleLimit4_SizeChanged);
            // 
            // txtScaleLimit2
            // 
            this.txtScaleLimit2.AutoSize = true;
            this.txtScaleLimit2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit2.Location = new System.Drawing.Point(98, 20);
            this.txtScaleLimit2.MaximumSize = new System.Drawing.Size(0, 16);
            this.txtScaleLimit2.MinimumSize = new System.Drawing.Size(100, 16);
            this.txtScaleLimit2.Name = "txtScaleLimit2";
            this.txtScaleLimit2.Size = new System.Drawing.Size(100, 16);
            this.txtScaleLimit2.TabIndex = 5;
            this.txtScaleLimit2.Text = "";
            this.txtScaleLimit2.SizeChanged += new System.EventHandler(this.txtScaleLimit2_SizeChanged);
            // 
            // txtScaleError1
            // 
            this.txtScaleError1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError1.AutoSize = true;
            this.txtScaleError1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError1.Location = new System.Drawing.Point(250, 0);
            this.txtScaleError1.Name = "txtScaleError1";
            this.txtScaleError1.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError1.TabIndex = 3;
            this.txtScaleError1.Text = "";
            // 
            // lblScaleError1
            // 
            this.lblScaleError1.AutoEllipsis = true;
            this.lblScaleError1.BxParallelParentField = null;
            this.lblScaleError1.BxPreviousField = null;
            this.lblScaleError1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError1.Location = new System.Drawing.Point(0, 0);
            this.lblScaleError1.Name = "lblScaleError1";
            this.lblScaleError1.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError1.TabIndex = 0;
            this.lblScaleError1.Text = "MPE Range 1";
            // 
            // txtScaleError5
            // 
            this.txtScaleError5.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError5.AutoSize = true;
            this.txtScaleError5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError5.Location = new System.Drawing.Point(250, 80);
            this.txtScaleError5.Name = "txtScaleError5";
            this.txtScaleError5.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError5.TabIndex = 19;
            this.txtScaleError5.Text = "";
            // 
            // lblScaleError5
            // 
            this.lblScaleError5.AutoEllipsis = true;
            this.lblScaleError5.BxParallelParentField = null;
            this.lblScaleError5.BxPreviousField = null;
            this.lblScaleError5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError5.Location = new System.Drawing.Point(0, 80);
            this.lblScaleError5.Name = "lblScaleError5";
            this.lblScaleError5.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError5.TabIndex = 16;
            this.lblScaleError5.Text = "MPE Range 5";
            // 
            // txtScaleError3
            // 
            this.txtScaleError3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError3.AutoSize = true;
            this.txtScaleError3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError3.Location = new System.Drawing.Point(250, 40);
            this.txtScaleError3.Name = "txtScaleError3";
            this.txtScaleError3.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError3.TabIndex = 11;
            this.txtScaleError3.Text = "";
            // 
            // lblScaleError3
            // 
            this.lblScaleError3.AutoEllipsis = true;
            this.lblScaleError3.BxParallelParentField = null;
            this.lblScaleError3.BxPreviousField = null;
            this.lblScaleError3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError3.Location = new System.Drawing.Point(0, 40);
            this.lblScaleError3.Name = "lblScaleError3";
            this.lblScaleError3.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError3.TabIndex = 8;
            this.lblScaleError3.Text = "MPE Range 3";
            // 
            // txtScaleError4
            // 
            this.txtScaleError4.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError4.AutoSize = true;
            this.txtScaleError4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError4.Location = new System.Drawing.Point(250, 60);
            this.txtScaleError4.Name = "txtScaleError4";
            this.txtScaleError4.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError4.TabIndex = 15;
            this.txtScaleError4.Text = "";
            // 
            // lblScaleError4
            // 
            this.lblScaleError4.AutoEllipsis = true;
            this.lblScaleError4.BxParallelParentField = null;
            this.lblScaleError4.BxPreviousField = null;
            this.lblScaleError4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError4.Location = new System.Drawing.Point(0, 60);
            this.lblScaleError4.Name = "lblScaleError4";
            this.lblScaleError4.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError4.TabIndex = 12;
            this.lblScaleError4.Text = "MPE Range 4";
            // 
            // lblScaleError2
            // 
            this.lblScaleError2.AutoEllipsis = true;
            this.lblScaleError2.BxParallelParentField = null;
            this.lblScaleError2.BxPreviousField = null;
            this.lblScaleError2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError2.Location = new System.Drawing.Point(0, 20);
            this.lblScaleError2.Name = "lblScaleError2";
            this.lblScaleError2.Size = new System.Drawing.Size(94, 16);
            this.lblScaleError2.TabIndex = 4;
            this.lblScaleError2.Text = "MPE Range 2";
            // 
            // txtScaleError2
            // 
            this.txtScaleError2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtScaleError2.AutoSize = true;
            this.txtScaleError2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError2.Location = new System.Drawing.Point(250, 20);
            this.txtScaleError2.Name = "txtScaleError2";
            this.txtScaleError2.Size = new System.Drawing.Size(120, 13);
            this.txtScaleError2.TabIndex = 7;
            this.txtScaleError2.Text = "";
            // 
            // panCheckList
            // 
            this.panCheckList.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.panCheckList.Controls.Add(this.txtDescription);
            this.panCheckList.Controls.Add(this.lblDescription);
            this.panCheckList.Location = new System.Drawing.Point(407, 3);
            this.panCheckList.Name = "panCheckList";
            this.panCheckList.Size = new System.Drawing.Size(405, 146);
            this.panCheckList.TabIndex = 12;
            // 
            // txtDescription
            // 
            this.txtDescription.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtDescription.BackColor = System.Drawing.SystemColors.Window;
            this.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtDescription.BxDblClickNotepad = false;
            this.txtDescription.BxFieldId = null;
            this.txtDescription.BxImportant = false;
            this.txtDescription.BxLabelField = null;
            this.txtDescription.BxParallelField = null;
            this.txtDescription.BxParallelParentField = null;
            this.txtDescription.BxPreviousField = null;
            this.txtDescription.BxTableId = null;
            this.txtDescription.BxUserHidable = false;
            this.txtDescription.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtDescription.Location = new System.Drawing.Point(99, 4);
            this.txtDescription.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtDescription.Multiline = true;
            this.txtDescription.Name = "txtDescription";
            this.txtDescription.ReadOnly = true;
            this.txtDescription.Size = new System.Drawing.Size(299, 138);
            this.txtDescription.TabIndex = 7;
            // 
            // lblDescription
            // 
            this.lblDescription.AutoEllipsis = true;
            this.lblDescription.BxParallelParentField = null;
            this.lblDescription.BxPreviousField = null;
            this.lblDescription.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblDescription.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDescription.Location = new System.Drawing.Point(-1, 4);
            this.lblDescription.Name = "lblDescription";
            this.lblDescription.Size = new System.Drawing.Size(170, 16);
            this.lblDescription.TabIndex = 6;
            this.lblDescription.Text = "Description";
            // 
            // txtWOEndDate
            // 
            this.txtWOEndDate.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtWOEndDate.BackColor = System.Drawing.SystemColors.Control;
            this.txtWOEndDate.BxParallelParentField = null;
            this.txtWOEndDate.BxPreviousField = null;
            this.txtWOEndDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtWOEndDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtWOEndDate.Location = new System.Drawing.Point(183, 192);
            this.txtWOEndDate.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtWOEndDate.Name = "txtWOEndDate";
            this.txtWOEndDate.Size = new System.Drawing.Size(226, 16);
            this.txtWOEndDate.TabIndex = 16;
            // 
            // txtWOStartDate
            // 
            this.txtWOStartDate.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtWOStartDate.BackColor = System.Drawing.SystemColors.Control;
            this.txtWOStartDate.BxParallelParentField = null;
            this.txtWOStartDate.BxPreviousField = null;
            this.txtWOStartDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtWOStartDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtWOStartDate.Location = new System.Drawing.Point(183, 172);
            this.txtWOStartDate.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtWOStartDate.Name = "txtWOStartDate";
            this.txtWOStartDate.Size = new System.Drawing.Size(226, 16);
            this.txtWOStartDate.TabIndex = 15;
            // 
            // txtProcWONumber
            // 
            this.txtProcWONumber.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtProcWONumber.BackColor = System.Drawing.SystemColors.Control;
            this.txtProcWONumber.BxParallelParentField = null;
            this.txtProcWONumber.BxPreviousField = null;
            this.txtProcWONumber.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtProcWONumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtProcWONumber.Location = new System.Drawing.Point(183, 152);
            this.txtProcWONumber.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtProcWONumber.Name = "txtProcWONumber";
            this.txtProcWONumber.Size = new System.Drawing.Size(226, 16);
            this.txtProcWONumber.TabIndex = 14;
            // 
            // lblWOEndDate
            // 
            this.lblWOEndDate.AutoEllipsis = true;
            this.lblWOEndDate.BxParallelParentField = null;
            this.lblWOEndDate.BxPreviousField = null;
            this.lblWOEndDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblWOEndDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblWOEndDate.Location = new System.Drawing.Point(13, 192);
            this.lblWOEndDate.Name = "lblWOEndDate";
            this.lblWOEndDate.Size = new System.Drawing.Size(170, 16);
            this.lblWOEndDate.TabIndex = 13;
            this.lblWOEndDate.Text = "Work Order End Date";
            // 
            // lblWOStartDate
            // 
            this.lblWOStartDate.AutoEllipsis = true;
            this.lblWOStartDate.BxParallelParentField = null;
            this.lblWOStartDate.BxPreviousField = null;
            this.lblWOStartDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblWOStartDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblWOStartDate.Location = new System.Drawing.Point(13, 172);
            this.lblWOStartDate.Name = "lblWOStartDate";
            this.lblWOStartDate.Size = new System.Drawing.Size(170, 16);
            this.lblWOStartDate.TabIndex = 13;
            this.lblWOStartDate.Text = "Work Order Start Date";
            // 
            // lblProcWONumber
            // 
            this.lblProcWONumber.AutoEllipsis = true;
            this.lblProcWONumber.BxParallelParentField = null;
            this.lblProcWONumber.BxPreviousField = null;
            this.lblProcWONumber.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblProcWONumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblProcWONumber.Location = new System.Drawing.Point(13, 152);
            this.lblProcWONumber.Name = "lblProcWONumber";
            this.lblProcWONumber.Size = new System.Drawing.Size(170, 16);
            this.lblProcWONumber.TabIndex = 13;
            this.lblProcWONumber.Text = "Procedure Work Order Number";
            // 
            // txtDueDate
            // 
            this.txtDueDate.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtDueDate.BackColor = System.Drawing.SystemColors.Control;
            this.txtDueDate.BxParallelParentField = null;
            this.txtDueDate.BxPreviousField = null;
            this.txtDueDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtDueDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtDueDate.Location = new System.Drawing.Point(183, 132);
            this.txtDueDate.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtDueDate.Name = "txtDueDate";
            this.txtDueDate.Size = new System.Drawing.Size(226, 16);
            this.txtDueDate.TabIndex = 6;
            // 
            // lblDueDate
            // 
            this.lblDueDate.AutoEllipsis = true;
            this.lblDueDate.BxParallelParentField = null;
            this.lblDueDate.BxPreviousField = null;
            this.lblDueDate.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblDueDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDueDate.Location = new System.Drawing.Point(13, 132);
            this.lblDueDate.Name = "lblDueDate";
            this.lblDueDate.Size = new System.Drawing.Size(170, 16);
            this.lblDueDate.TabIndex = 5;
            this.lblDueDate.Text = "Due Date";
            // 
            // txtPosWONumber
            // 
            this.txtPosWONumber.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtPosWONumber.BackColor = System.Drawing.SystemColors.Control;
            this.txtPosWONumber.BxParallelParentField = null;
            this.txtPosWONumber.BxPreviousField = null;
            this.txtPosWONumber.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtPosWONumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtPosWONumber.Location = new System.Drawing.Point(183, 112);
            this.txtPosWONumber.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtPosWONumber.Name = "txtPosWONumber";
            this.txtPosWONumber.Size = new System.Drawing.Size(226, 16);
            this.txtPosWONumber.TabIndex = 4;
            // 
            // lblPosWoNumber
            // 
            this.lblPosWoNumber.AutoEllipsis = true;
            this.lblPosWoNumber.BxParallelParentField = null;
            this.lblPosWoNumber.BxPreviousField = null;
            this.lblPosWoNumber.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblPosWoNumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblPosWoNumber.Location = new System.Drawing.Point(13, 112);
            this.lblPosWoNumber.Name = "lblPosWoNumber";
            this.lblPosWoNumber.Size = new System.Drawing.Size(170, 16);
            this.lblPosWoNumber.TabIndex = 3;
            this.lblPosWoNumber.Text = "Position Work Order Number";
            // 
            // lblRejectIfError
            // 
            this.lblRejectIfError.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblRejectIfError.AutoEllipsis = true;
            this.lblRejectIfError.BxParallelParentField = null;
            this.lblRejectIfError.BxPreviousField = null;
            this.lblRejectIfError.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblRejectIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblRejectIfError.Location = new System.Drawing.Point(409, 72);
            this.lblRejectIfError.Name = "lblRejectIfError";
            this.lblRejectIfError.Size = new System.Drawing.Size(170, 16);
            this.lblRejectIfError.TabIndex = 7;
            this.lblRejectIfError.Text = "Reject If Error >";
            // 
            // instruFunSummaryUI1
            // 
            this.instruFunSummaryUI1.Dock = System.Windows.Forms.DockStyle.Top;
            this.instruFunSummaryUI1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.instruFunSummaryUI1.Location = new System.Drawing.Point(0, 0);
            this.instruFunSummaryUI1.Name = "instruFunSummaryUI1";
            this.instruFunSummaryUI1.Size = new System.Drawing.Size(812, 68);
            this.instruFunSummaryUI1.TabIndex = 0;
            // 
            // lblCertNumber
            // 
            this.lblCertNumber.AutoEllipsis = true;
            this.lblCertNumber.BxParallelParentField = null;
            this.lblCertNumber.BxPreviousField = null;
            this.lblCertNumber.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblCertNumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblCertNumber.Location = new System.Drawing.Point(13, 92);
            this.lblCertNumber.Name = "lblCertNumber";
            this.lblCertNumber.Size = new System.Drawing.Size(170, 16);
            this.lblCertNumber.TabIndex = 1;
            this.lblCertNumber.Text = "Certificate Number";
            // 
            // lblAdjustToError
            // 
            this.lblAdjustToError.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAdjustToError.AutoEllipsis = true;
            this.lblAdjustToError.BxParallelParentField = null;
            this.lblAdjustToError.BxPreviousField = null;
            this.lblAdjustToError.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblAdjustToError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAdjustToError.Location = new System.Drawing.Point(409, 132);
            this.lblAdjustToError.Name = "lblAdjustToError";
            this.lblAdjustToError.Size = new System.Drawing.Size(170, 16);
            this.lblAdjustToError.TabIndex = 9;
            this.lblAdjustToError.Text = "Adjust To Error <";
            // 
            // txtRejectIfError
            // 
            this.txtRejectIfError.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtRejectIfError.BackColor = System.Drawing.SystemColors.Control;
            this.txtRejectIfError.BxParallelParentField = null;
            this.txtRejectIfError.BxPreviousField = null;
            this.txtRejectIfError.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtRejectIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtRejectIfError.Location = new System.Drawing.Point(579, 72);
            this.txtRejectIfError.Name = "txtRejectIfError";
            this.txtRejectIfError.Size = new System.Drawing.Size(226, 16);
            this.txtRejectIfError.TabIndex = 8;
            // 
            // txtAdjustToError
            // 
            this.txtAdjustToError.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAdjustToError.BackColor = System.Drawing.SystemColors.Control;
            this.txtAdjustToError.BxParallelParentField = null;
            this.txtAdjustToError.BxPreviousField = null;
            this.txtAdjustToError.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtAdjustToError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAdjustToError.Location = new System.Drawing.Point(579, 132);
            this.txtAdjustToError.Name = "txtAdjustToError";
            this.txtAdjustToError.Size = new System.Drawing.Size(226, 16);
            this.txtAdjustToError.TabIndex = 10;
            // 
            // txtCertNumber
            // 
            this.txtCertNumber.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtCertNumber.BackColor = System.Drawing.SystemColors.Control;
            this.txtCertNumber.BxParallelParentField = null;
            this.txtCertNumber.BxPreviousField = null;
            this.txtCertNumber.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtCertNumber.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtCertNumber.Location = new System.Drawing.Point(183, 92);
            this.txtCertNumber.MaximumSize = new System.Drawing.Size(300, 0);
            this.txtCertNumber.Name = "txtCertNumber";
            this.txtCertNumber.Size = new System.Drawing.Size(226, 16);
            this.txtCertNumber.TabIndex = 2;
            // 
            // lblAdjustIf
            // 
            this.lblAdjustIf.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblAdjustIf.AutoEllipsis = true;
            this.lblAdjustIf.BxParallelParentField = null;
            this.lblAdjustIf.BxPreviousField = null;
            this.lblAdjustIf.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblAdjustIf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAdjustIf.Location = new System.Drawing.Point(409, 92);
            this.lblAdjustIf.Name = "lblAdjustIf";
            this.lblAdjustIf.Size = new System.Drawing.Size(170, 16);
            this.lblAdjustIf.TabIndex = 17;
            this.lblAdjustIf.Text = "Adjust If Error >";
            // 
            // txtAdjustIf
            // 
            this.txtAdjustIf.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAdjustIf.BackColor = System.Drawing.SystemColors.Control;
            this.txtAdjustIf.BxParallelParentField = null;
            this.txtAdjustIf.BxPreviousField = null;
            this.txtAdjustIf.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtAdjustIf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAdjustIf.Location = new System.Drawing.Point(579, 92);
            this.txtAdjustIf.Name = "txtAdjustIf";
            this.txtAdjustIf.Size = new System.Drawing.Size(226, 16);
            this.txtAdjustIf.TabIndex = 18;
            // 
            // lblDontAdjustIf
            // 
            this.lblDontAdjustIf.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblDontAdjustIf.AutoEllipsis = true;
            this.lblDontAdjustIf.BxParallelParentField = null;
            this.lblDontAdjustIf.BxPreviousField = null;
            this.lblDontAdjustIf.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.lblDontAdjustIf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDontAdjustIf.Location = new System.Drawing.Point(409, 112);
            this.lblDontAdjustIf.Name = "lblDontAdjustIf";
            this.lblDontAdjustIf.Size = new System.Drawing.Size(170, 16);
            this.lblDontAdjustIf.TabIndex = 19;
            this.lblDontAdjustIf.Text = "Don\'t Adjust If Error <";
            // 
            // txtDontAdjustIf
            // 
            this.txtDontAdjustIf.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.txtDontAdjustIf.BackColor = System.Drawing.SystemColors.Control;
            this.txtDontAdjustIf.BxParallelParentField = null;
            this.txtDontAdjustIf.BxPreviousField = null;
            this.txtDontAdjustIf.FlatStyle = System.Windows.Forms.FlatStyle.System;
            this.txtDontAdjustIf.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtDontAdjustIf.Location = new System.Drawing.Point(579, 112);
            this.txtDontAdjustIf.Name = "txtDontAdjustIf";
            this.txtDontAdjustIf.Size = new System.Drawing.Size(226, 16);
            this.txtDontAdjustIf.TabIndex = 20;
            // 
            // ResultSummaryUI
            // 
            this.Controls.Add(this.lblDontAdjustIf);
            this.Controls.Add(this.txtDontAdjustIf);
            this.Controls.Add(this.lblAdjustIf);
            this.Controls.Add(this.txtAdjustIf);
            this.Controls.Add(this.txtWOEndDate);
            this.Controls.Add(this.txtWOStartDate);
            this.Controls.Add(this.txtProcWONumber);
            this.Controls.Add(this.lblWOEndDate);
            this.Controls.Add(this.lblWOStartDate);
            this.Controls.Add(this.lblProcWONumber);
            this.Controls.Add(this.txtDueDate);
            this.Controls.Add(this.lblDueDate);
            this.Controls.Add(this.txtPosWONumber);
            this.Controls.Add(this.lblPosWoNumber);
            this.Controls.Add(this.panScaleError);
            this.Controls.Add(this.lblRejectIfError);
            this.Controls.Add(this.instruFunSummaryUI1);
            this.Controls.Add(this.lblCertNumber);
            this.Controls.Add(this.lblAdjustToError);
            this.Controls.Add(this.txtRejectIfError);
            this.Controls.Add(this.txtAdjustToError);
            this.Controls.Add(this.txtCertNumber);
            this.Controls.Add(this.panCheckList);
            this.Name = "ResultSummaryUI";
            this.Size = new System.Drawing.Size(812, 272);
            this.BackColorChanged += new System.EventHandler(this.ResultSummaryUI_BackColorChanged);
            this.panScaleError.ResumeLayout(false);
            this.panScaleError.PerformLayout();
            this.panCheckList.ResumeLayout(false);
            this.panCheckList.PerformLayout();
            this.ResumeLayout(false);

        }
		#endregion

        /// <summary>
        /// Aligns the MPE captions and error values to the widest of the ten limit labels,
        /// including hidden ones. For example, if the widest label is 134 pixels, Highest becomes
        /// 144, the captions go to 98 + 144 = 242, and the error values go to 242 + 40 = 282. When
        /// every label is at its minimum of 100, the captions land at 208 and the error values at
        /// 248.
        /// </summary>
        private void SetLabelPositions()
        {
            int Highest = 0;

            Highest = Math.Max(txtScaleLimit1.Width, txtScaleLimit2.Width);
            Highest = Math.Max(txtScaleLimit3.Width, Highest);
            Highest = Math.Max(txtScaleLimit4.Width, Highest);
            Highest = Math.Max(txtScaleLimit5.Width, Highest);
            Highest = Math.Max(txtScaleLimit6.Width, Highest);
            Highest = Math.Max(txtScaleLimit7.Width, Highest);
            Highest = Math.Max(txtScaleLimit8.Width, Highest);
            Highest = Math.Max(txtScaleLimit9.Width, Highest);
            Highest = Math.Max(txtScaleLimit10.Width, Highest);
            // A 10-pixel gap separates the limit text from the "MPE" caption.
            Highest += 10;

            // Every row uses the first limit label's Left because all ten limit labels start at x
            // 98.
            lblMPE1.Left = txtScaleLimit1.Left + Highest; 
            lblMPE2.Left = txtScaleLimit1.Left + Highest;
            lblMPE3.Left = txtScaleLimit1.Left + Highest; 
            lblMPE4.Left = txtScaleLimit1.Left + Highest; 
            lblMPE5.Left = txtScaleLimit1.Left + Highest;
            lblMPE6.Left = txtScaleLimit1.Left + Highest; 
            lblMPE7.Left = txtScaleLimit1.Left + Highest;
            lblMPE8.Left = txtScaleLimit1.Left + Highest; 
            lblMPE9.Left = txtScaleLimit1.Left + Highest; 
            lblMPE10.Left = txtScaleLimit1.Left + Highest; 

            // Only MPE1's position and width are used, which works because all captions share the
            // same Left here and the same designed width of 40.
            txtScaleError1.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError2.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError3.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError4.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError5.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError6.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError7.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError8.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError9.Left = lblMPE1.Left + lblMPE1.Width;
            txtScaleError10.Left = lblMPE1.Left + lblMPE1.Width;
        }

        /// <summary>
        /// Limit labels auto-size, so changing their text in UpdateUIWithData can change their
        /// width. Each of the ten handlers then recomputes the whole column layout, which can run
        /// once for each label whose size changes.
        /// </summary>
        private void txtScaleLimit1_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit2_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit3_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit4_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit5_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit6_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit7_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit8_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        private void txtScaleLimit9_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }

        /// <summary>
        /// Row 10's handler also recomputes the layout, even while row 10 is hidden, because
        /// SetLabelPositions measures every limit label.
        /// </summary>
        private void txtScaleLimit10_SizeChanged(object sender, System.EventArgs e)
        {
            SetLabelPositions();
        }
	}
}
