/*
 * Fills a read-only summary panel from a calibration procedure object. SetData stores the
 * procedure and calls UpdateUIWithData. That method writes the work order fields, resets the
 * reject rows, then branches on the runtime type: transmitter and switch procedures fill the
 * reject, adjust, resolution and note fields, a scale procedure fills a table of up to ten range
 * rows, a check list gets only the work order fields, and any other type throws.
 * SetWorkorderVisible saves its choice in panWorkorder.Tag, which UpdateUIWithData reads to place
 * the notes panel, so it takes effect on the next SetData. The other Set*Visible methods only
 * toggle control pairs.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ValtaRa;
using Constants = ValtaRa.Constants;
using TalbedexLang;

namespace SytaFen
{
    /// <summary>
    /// A UI to show the summary of a Procedure For Instruments.
    /// </summary>
    public class CalProcedureSummaryUI : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// The procedure last passed to SetData, null until then. GetData hands back this same
        /// reference, and UpdateUIWithData reads it on every call.
        /// </summary>
        private CalnProcedure _calnProcedure;

        //============================================================================

        private Panel panProcXmtr;
        /// <summary>
        /// Scale-only table of range rows, placed at (0,44) by the designer. It is hidden at the
        /// start of every update and is shown, resized and brought to front only for a scale
        /// procedure.
        /// </summary>
        private System.Windows.Forms.Panel panScaleError;
        /// <summary>
        /// Row N of the scale table is four controls on one line: the lblScaleErrorN caption, the
        /// txtScaleLimitN range text, the lblMPEN caption and the txtScaleErrorN limit text. Rows
        /// are 20 pixels apart starting at Top 0, and UpdateUIWithData shows or hides rows 2 to 10
        /// as whole rows.
        /// </summary>
        private System.Windows.Forms.Label txtScaleError10;
        private JalriZo.Label lblMPE10;
        private System.Windows.Forms.Label txtScaleLimit10;
        private JalriZo.Label lblScaleError10;
        private System.Windows.Forms.Label txtScaleError9;
        private JalriZo.Label lblMPE9;
        private System.Windows.Forms.Label txtScaleLimit9;
        private JalriZo.Label lblScaleError9;
        private System.Windows.Forms.Label txtScaleError8;
        private JalriZo.Label lblMPE8;
        private System.Windows.Forms.Label txtScaleLimit8;
        private JalriZo.Label lblScaleError8;
        private System.Windows.Forms.Label txtScaleError7;
        private JalriZo.Label lblMPE7;
        private System.Windows.Forms.Label txtScaleLimit7;
        private JalriZo.Label lblScaleError7;
        private System.Windows.Forms.Label txtScaleError6;
        private JalriZo.Label lblMPE6;
        private System.Windows.Forms.Label txtScaleLimit6;
        private JalriZo.Label lblScaleError6;
        /// <summary>
        /// Shows the transmitter or switch error resolution as returned by
        /// Helpers.ConvertResolution. It is left blank when the resolution's string form is empty.
        /// </summary>
        private System.Windows.Forms.Label txtErrorResolution;
        private JalriZo.Label lblErrorResolution;
        private System.Windows.Forms.Label txtScaleError5;
        private System.Windows.Forms.Label txtScaleError4;
        private System.Windows.Forms.Label txtScaleError3;
        private System.Windows.Forms.Label txtScaleError2;
        private System.Windows.Forms.Label txtScaleError1;
        private JalriZo.Label lblMPE5;
        private JalriZo.Label lblMPE4;
        private JalriZo.Label lblMPE3;
        private JalriZo.Label lblMPE2;
        private JalriZo.Label lblMPE1;
        private System.Windows.Forms.Label txtScaleLimit1;
        private System.Windows.Forms.Label txtScaleLimit5;
        private System.Windows.Forms.Label txtScaleLimit3;
        private System.Windows.Forms.Label txtScaleLimit4;
        private System.Windows.Forms.Label txtScaleLimit2;
        private JalriZo.Label lblScaleError1;
        private JalriZo.Label lblScaleError5;
        private JalriZo.Label lblScaleError3;
        private JalriZo.Label lblScaleError4;
        private JalriZo.Label lblScaleError2;
        private System.Windows.Forms.Panel panNotes;
        /// <summary>
        /// Read-only multiline boxes in panNotes for the before, adjustment and after notes.
        /// UpdateUIWithData only writes their text; their visibility changes only through the
        /// Set*NoteVisible methods.
        /// </summary>
        private System.Windows.Forms.TextBox txtAdjustment;
        private System.Windows.Forms.TextBox txtBefore;
        private JalriZo.Label lblFinish;
        private JalriZo.Label lblAdjustment;
        private JalriZo.Label lblBefore;
        private System.Windows.Forms.TextBox txtAfter;
        /// <summary>
        /// Adjust-to row. Its location is reset to (8,84) and (180,84) at each update, and the
        /// switch branch moves it up when one of the reject rows collapses.
        /// </summary>
        private System.Windows.Forms.Label txtAdjustToError;
        private JalriZo.Label lblAdjustToError;
        private System.Windows.Forms.Label txtDontAdjustIfError;
        private JalriZo.Label lblDontAdjustIfError;
        private System.Windows.Forms.Label txtAdjustIfError;
        private JalriZo.Label lblAdjustIfError;
        /// <summary>
        /// Constant and relative reject rows. Their visibility and the relative row's location are
        /// reset at each update, and the switch branch rearranges them.
        /// </summary>
        private JalriZo.Label lblRelativeError;
        private JalriZo.Label lblRejectIfError;
        private System.Windows.Forms.Label txtRejectIfErrRelative;
        private System.Windows.Forms.Label txtRejectIfError;
        private JalriZo.Label lblDueDate;
        private System.Windows.Forms.Label txtDueDate;
        private JalriZo.Label lblName;
        private System.Windows.Forms.Label txtName;
        private System.Windows.Forms.TextBox txtSwAfter3;
        /// <summary>
        /// USP41 rows inside panScaleError. They are shown only when the scale procedure has
        /// USP41RepeatabilityTest set, and are then moved just below the last range row.
        /// </summary>
        private System.Windows.Forms.Label txtUSP41RepeatabilityLimit;
        private JalriZo.Label lblUSP41RepeatabilityLimit;
        private System.Windows.Forms.Label txtUSP41AccuracyLimit;
        private JalriZo.Label lblUSP41AccuracyLimit;
        /// <summary>
        /// Work order number and period. SetWorkorderVisible sets the panel's visibility and its
        /// "True"/"False" tag; the texts are written on every update for every procedure type.
        /// </summary>
        private System.Windows.Forms.Panel panWorkorder;
        private System.Windows.Forms.Label txtWorkorderPeriod;
        private JalriZo.Label lblWorkOrderPeriod;
        private System.Windows.Forms.Label txtWorkOrder;
        private JalriZo.Label lblWorkOrder;


        /// <summary>
        /// Designer container, never assigned in this class, so the null check in Dispose skips it.
        /// </summary>
        private System.ComponentModel.Container components = null;


        /// <summary>
        /// A UI to show the summary of a Procedure For Instruments.
        /// </summary>
        public CalProcedureSummaryUI()
        {
            // Builds every control at its designer position and size. The fixed positions in
            // UpdateUIWithData, such as 104 and 110, are in the same pixel space as these layouts.
            InitializeComponent();

            // Makes the auto-scrolling panel fill the control, so content that the notes panel
            // pushes below the 430-pixel height can be scrolled to rather than cut off.
            panProcXmtr.Dock = System.Windows.Forms.DockStyle.Fill;	
        }


        /// <summary>
        /// Get the procedure
        /// </summary>
        /// <returns></returns>
        public CalnProcedure GetData()
        {
            // Returns the stored reference without copying it; the result is null before the first
            // SetData.
            return _calnProcedure;
        }

        /// <summary>
        /// Set the procedure and update the UI
        /// </summary>
        /// <param name="calnProcedure"></param>
        public void SetData(CalnProcedure calnProcedure)
        {
            // The field must be set before the update, because UpdateUIWithData reads nothing but
            // this field. Passing null fails with a NullReferenceException at the first property
            // read inside the update.
            _calnProcedure = calnProcedure;
            // Every call rewrites all texts and recomputes positions from the designer defaults.
            // Calling SetData again with the same procedure after SetWorkorderVisible therefore
            // applies the new work order layout.
            UpdateUIWithData();
        }

        //============================================================================

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetAdjustToVisible(bool visible)
        {
            // Only Visible is touched here. UpdateUIWithData never changes the visibility of the
            // adjust or note rows, so the choice made here holds across later SetData calls.
            txtAdjustToError.Visible = visible;
            lblAdjustToError.Visible = visible;
        }

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetAdjustIfVisible(bool visible)
        {
            txtAdjustIfError.Visible = visible;
            lblAdjustIfError.Visible = visible;
        }

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetdontAdjustIfVisible(bool visible)
        {
            // Toggles the don't-adjust pair, which sits in the right-hand column under the
            // adjust-if pair.
            txtDontAdjustIfError.Visible = visible;
            lblDontAdjustIfError.Visible = visible;
        }

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetAdjustNoteVisible(bool visible)
        {
            // Hides the adjustment note box together with its caption. The other two boxes keep
            // their designer places, so the space stays empty.
            txtAdjustment.Visible = visible;
            lblAdjustment.Visible = visible;
        }

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetBeforeNoteVisible(bool visible)
        {
            txtBefore.Visible = visible;
            lblBefore.Visible = visible;
        }

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetAfterNoteVisible(bool visible)
        {
            // lblFinish is the caption of the after-calibration note box, so both are toggled
            // together.
            txtAfter.Visible = visible;
            lblFinish.Visible = visible;
        }

        //============================================================================

        /// <summary>
        /// Set the Controls Value
        /// </summary>
        /// <param name="visible"></param>
        public void SetWorkorderVisible(bool visible)
        {
            // Shows or hides the panel at once, but the panel's position and the notes panel's
            // position are computed only inside UpdateUIWithData.
            panWorkorder.Visible = visible;
            // bool.ToString gives "True" or "False". UpdateUIWithData compares the tag with
            // true.ToString(), so a tag that was never set (null) counts as hidden.
            panWorkorder.Tag = visible.ToString();
        }

        //============================================================================

        /// <summary>
        /// Update the user interface with the data.
        /// </summary>
        private void UpdateUIWithData()
        {
            // A default DateTime (DateTime.MinValue) marks an unset date. Each date below is
            // compared with this value rather than with null.
            DateTime dt = new DateTime();
            // Update the work order
            txtWorkOrder.Text = _calnProcedure.WorkOrderNumber;
            // Four cases build the period text: both dates set gives "start - end", only the start
            // gives "start - ", only the end gives " - end", and neither gives an empty string.
            // Each date uses the current culture's short date format.
            if ((_calnProcedure.WorkOrderStartDate != dt) &&
                (_calnProcedure.WorkOrderEndDate != dt))
            {
                txtWorkorderPeriod.Text = _calnProcedure.WorkOrderStartDate.ToShortDateString() + " - " + _calnProcedure.WorkOrderEndDate.ToShortDateString();
            }
            else if ((_calnProcedure.WorkOrderStartDate != dt) &&
                (_calnProcedure.WorkOrderEndDate == dt))
            {
                txtWorkorderPeriod.Text = _calnProcedure.WorkOrderStartDate.ToShortDateString() + " - ";
            }
            else if ((_calnProcedure.WorkOrderStartDate == dt) &&
                (_calnProcedure.WorkOrderEndDate != dt))
            {
                txtWorkorderPeriod.Text = " - " + _calnProcedure.WorkOrderEndDate.ToShortDateString();
            }
            else
            {
                txtWorkorderPeriod.Text = "";
            }

            // Starts hidden so transmitter, switch and check list procedures never show range rows
            // left over from an earlier scale procedure.
            panScaleError.Visible = false;

            // The reject rows start shown and at their designer places, so a layout left by an
            // earlier switch does not carry over to the next procedure.
            txtRejectIfError.Visible = true;
            lblRejectIfError.Visible = true;
            txtRejectIfErrRelative.Visible = true;
            lblRelativeError.Visible = true;
            // Only the relative and adjust-to rows need their places restored. The switch branch
            // reads the constant row's location but never moves it.
            lblRelativeError.Location = new Point(8, 64);
            txtRejectIfErrRelative.Location = new Point(180, 64);
            lblAdjustToError.Location = new Point(8, 84);
            txtAdjustToError.Location = new Point(180, 84);

            // Each branch casts to the matched type and repeats the same name, due date, adjust
            // and note steps. The branches differ in how they lay out the reject rows and the
            // scale table.
            if (_calnProcedure is CalnProcedureXmtr)
            {
                // With the work order panel shown, it sits at Top 104 just under the adjust rows,
                // and the notes move down by its height. With the designer height of 44,
                // panNotes.Top = 110 + 44 = 154; without the panel, the notes sit at 110.
                if ((string)panWorkorder.Tag == true.ToString())
                {
                    panNotes.Top = 110 + panWorkorder.Height;
                    panWorkorder.Top = 104;
                }
                else
                {
                    panNotes.Top = 110;
                }

                // A new Helpers instance on each update supplies the unit text, the resolution
                // conversion and, for switches, the direction characters.
                Helpers helper = new Helpers();

                CalnProcedureXmtr pTransmitter = (CalnProcedureXmtr)_calnProcedure;
                
                // Procedure Unit String
                string errTypeUnit = helper.GetErrTypeUnit(pTransmitter.InstruFunction);
                
                // Update the UI.  Procedure Name and Due date are text.
                txtName.Text = pTransmitter.Name;
                // Compared with the default DateTime, so an unset due date shows blank instead of
                // the minimum date.
                if (!pTransmitter.DueDate.Equals(dt))
                {
                    txtDueDate.Text = pTransmitter.DueDate.ToShortDateString();
                }
                else
                {
                    txtDueDate.Text = "";
                }

                // For the two automatic error types, the constant field is blanked. The relative
                // value is shown with the error type unit rather than "% of reading", and without
                // the illegal and zero checks used in the other branch.
                if (pTransmitter.ErrLimits.ErrorCalculation.DisplayErrorType == Constants.MeasErrorTypes.Automatic_RelativeALSCorrectionFactor || 
                    pTransmitter.ErrLimits.ErrorCalculation.DisplayErrorType == Constants.MeasErrorTypes.Automatic_UROL)
                {
                    txtRejectIfError.Text = "";
                    txtRejectIfErrRelative.Text = pTransmitter.ErrLimits.ToAbsolute(0).RejectIfRelative.ToString() + " " + errTypeUnit;
                }
                else
                {
                    // A constant limit is shown only when it is a legal value and nonzero. Zero or
                    // an illegal value leaves the field blank, so a blank row means no constant
                    // limit is set.
                    if (!pTransmitter.ErrLimits.ToAbsolute(0).RejectIfConstant.IsIllegalValue &&
                        pTransmitter.ErrLimits.ToAbsolute(0).RejectIfConstant != 0)
                    {
                        txtRejectIfError.Text = pTransmitter.ErrLimits.ToAbsolute(0).RejectIfConstant.ToString() + " " + errTypeUnit;
                    }
                    else
                    {
                        txtRejectIfError.Text = "";
                    }

                    // Same legal-and-nonzero rule for the relative limit. Its suffix is the text
                    // LangMan returns for the key percent_of_reading.
                    if (!pTransmitter.ErrLimits.ToAbsolute(0).RejectIfRelative.IsIllegalValue &&
                        pTransmitter.ErrLimits.ToAbsolute(0).RejectIfRelative != 0)
                    {
                        txtRejectIfErrRelative.Text = pTransmitter.ErrLimits.ToAbsolute(0).RejectIfRelative.ToString() + " " + LangMan.GetuniversalText("percent_of_reading", "% of reading");
                    }
                    else
                    {
                        txtRejectIfErrRelative.Text = "";
                    }
                }

                // RawReading is multiplied by 100 for display, so 0.5 shows as "50 % of Reject If
                // Error". An illegal value blanks the field.
                if (!pTransmitter.ErrLimits.AdjustIf.IsIllegalValue)
                {
                    txtAdjustIfError.Text = (pTransmitter.ErrLimits.AdjustIf.RawReading * 100).ToString() + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error"); ;
                }
                else
                {
                    txtAdjustIfError.Text = "";
                }

                // Same scaling and suffix as the adjust-if value: 0.25 shows as "25 % of Reject If
                // Error".
                if (!pTransmitter.ErrLimits.DoNotAdjustIf.IsIllegalValue)
                {
                    txtDontAdjustIfError.Text = (pTransmitter.ErrLimits.DoNotAdjustIf.RawReading * 100).ToString() + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error"); ;
                }
                else
                {
                    txtDontAdjustIfError.Text = "";
                }

                // Same scaling again. The switch branch may have moved this row up, but the text
                // is written the same way.
                if (!pTransmitter.ErrLimits.AdjustTo.IsIllegalValue)
                {
                    txtAdjustToError.Text = (pTransmitter.ErrLimits.AdjustTo.RawReading * 100).ToString() + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error"); ;
                }
                else
                {
                    txtAdjustToError.Text = "";
                }

                // Converts only when the resolution's trimmed string form is nonempty; otherwise
                // the field is blank.
                if (pTransmitter.ErrLimits.Resolution.ToString().Trim().Length > 0)
                {
                    txtErrorResolution.Text = helper.ConvertResolution(pTransmitter.ErrLimits.Resolution).ToString();
                }
                else
                {
                    txtErrorResolution.Text = "";
                }

                // Note

                txtBefore.Text = pTransmitter.BeforeCalnNote;
                // Notes are copied straight into the read-only boxes. The switch and scale
                // branches end the same way.
                txtAdjustment.Text = pTransmitter.AdjustmentNote;
                txtAfter.Text = pTransmitter.AfterCalnNote;
            }
            else if (_calnProcedure is CalnProcedureSwitch)
            {
                // Same work order and notes placement as the transmitter branch: 104 for the work
                // order and 154 or 110 for the notes.
                if ((string)panWorkorder.Tag == true.ToString())
                {
                    panNotes.Top = 110 + panWorkorder.Height;
                    panWorkorder.Top = 104;
                }
                else
                {
                    panNotes.Top = 110;
                }

                Helpers helper = new Helpers();

                CalnProcedureSwitch pSwitch = (CalnProcedureSwitch)_calnProcedure;
                
                // Procedure Unit String
                string errTypeUnit = helper.GetErrTypeUnit(pSwitch.InstruFunction);
                
                // Update the UI.  Procedure Name and Due date are text.
                txtName.Text = pSwitch.Name;
                // Same due-date rule: a default DateTime shows blank.
                if (!pSwitch.DueDate.Equals(dt))
                {
                    txtDueDate.Text = pSwitch.DueDate.ToShortDateString();
                }
                else
                {
                    txtDueDate.Text = "";
                }

                // A switch shows at most one reject limit: the constant one if it is legal and
                // nonzero, else the relative one, else neither. The text is the
                // Helpers.ErrDirecChars result for ErrDirecnSet and for ErrDirecnReset, a space,
                // the value, and the error type unit.
                if (!pSwitch.ErrLimits.ToAbsolute(0).RejectIfConstant.IsIllegalValue &&
                    pSwitch.ErrLimits.ToAbsolute(0).RejectIfConstant != 0 )
                {
                    txtRejectIfError.Text = helper.ErrDirecChars(pSwitch.ErrDirecnSet) +
                        helper.ErrDirecChars(pSwitch.ErrDirecnReset) + " " +
                        pSwitch.ErrLimits.ToAbsolute(0).RejectIfConstant.ToString() + " " + errTypeUnit;

                    // The relative row is blanked and hidden, and the adjust-to row moves into its
                    // place at (8,64) and (180,64), so no empty line is left under the constant
                    // row.
                    txtRejectIfErrRelative.Text = "";
                    txtRejectIfErrRelative.Visible = false;
                    lblRelativeError.Visible = false;
                    lblAdjustToError.Location = lblRelativeError.Location;
                    txtAdjustToError.Location = txtRejectIfErrRelative.Location;
                }
                else if (!pSwitch.ErrLimits.ToAbsolute(0).RejectIfRelative.IsIllegalValue &&
                    pSwitch.ErrLimits.ToAbsolute(0).RejectIfRelative != 0)
                {
                    // The relative limit uses the same direction prefix and error type unit, not
                    // "% of reading" as for a transmitter.
                    txtRejectIfErrRelative.Text = helper.ErrDirecChars(pSwitch.ErrDirecnSet) +
                        helper.ErrDirecChars(pSwitch.ErrDirecnReset) + " " +
                        pSwitch.ErrLimits.ToAbsolute(0).RejectIfRelative.ToString() + " " + errTypeUnit;

                    // The constant row is blanked and hidden; the relative row then takes the
                    // constant row's place at (8,44) and (180,44).
                    txtRejectIfError.Text = "";
                    txtRejectIfError.Visible = false;
                    lblRejectIfError.Visible = false;
                    // The adjust-to moves must come first, because they copy the relative row's
                    // location before it is overwritten. In the reverse order, the adjust-to row
                    // would also land at Top 44, on top of the relative row.
                    lblAdjustToError.Location = lblRelativeError.Location;
                    txtAdjustToError.Location = txtRejectIfErrRelative.Location;
                    txtRejectIfErrRelative.Location = txtRejectIfError.Location;
                    lblRelativeError.Location = lblRejectIfError.Location;
                }
                else
                {
                    // With neither limit legal and nonzero, both fields are blank, and both rows
                    // stay visible at the places restored at the start of the update.
                    txtRejectIfError.Text = "";
                    txtRejectIfErrRelative.Text = "";
                }

                // The adjust limits, resolution and notes repeat the transmitter steps unchanged,
                // including the times-100 display.
                if (!pSwitch.ErrLimits.AdjustIf.IsIllegalValue)
                {
                    txtAdjustIfError.Text = (pSwitch.ErrLimits.AdjustIf.RawReading * 100).ToString() + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error"); ;
                }
                else
                {
                    txtAdjustIfError.Text = "";
                }

                if (!pSwitch.ErrLimits.DoNotAdjustIf.IsIllegalValue)
                {
                    txtDontAdjustIfError.Text = (pSwitch.ErrLimits.DoNotAdjustIf.RawReading * 100).ToString() + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error"); ;
                }
                else
                {
                    txtDontAdjustIfError.Text = "";
                }

                if (!pSwitch.ErrLimits.AdjustTo.IsIllegalValue)
                {
                    txtAdjustToError.Text = (pSwitch.ErrLimits.AdjustTo.RawReading * 100).ToString() + " " + LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error"); ;
                }
                else
                {
                    txtAdjustToError.Text = "";
                }

                if (pSwitch.ErrLimits.Resolution.ToString().Trim().Length > 0)
                {
                    txtErrorResolution.Text = helper.ConvertResolution(pSwitch.ErrLimits.Resolution).ToString();
                }
                else
                {
                    txtErrorResolution.Text = "";
                }

                // Note

                txtBefore.Text = pSwitch.BeforeCalnNote;
                txtAdjustment.Text = pSwitch.AdjustmentNote;
                txtAfter.Text = pSwitch.AfterCalnNote;
            }
            else if(_calnProcedure is CalnProcedureScale)
            {
                // The panel sits at (0,44), over the reject and adjust rows of the parent panel.
                // Bringing it to front makes it cover them while it is visible.
                panScaleError.BringToFront();
                panScaleError.Visible = true;

                Helpers helper = new Helpers();

                CalnProcedureScale pScale = (CalnProcedureScale)_calnProcedure;
                
                // Procedure Unit String
                string errTypeUnit = helper.GetErrTypeUnit(pScale.InstruFunction);
                
                // Update the UI.  Procedure Name and Due date are text.
                txtName.Text = pScale.Name;
                // Same due-date rule as the other branches.
                if (!pScale.DueDate.Equals(dt))
                {
                    txtDueDate.Text = pScale.DueDate.ToShortDateString();
                }
                else
                {
                    txtDueDate.Text = "";
                }

                // Rows 1 and 2 are first written from consecutive boundaries, Range1 - Range2 and
                // Range2 - Range3, each followed by the input unit symbol. The fallback branch
                // below may overwrite one of them.
                txtScaleLimit1.Text = pScale.ScaleErrorRange1.ToString() + " - " +
                    pScale.ScaleErrorRange2.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                txtScaleLimit2.Text = pScale.ScaleErrorRange2.ToString() + " - " +
                    pScale.ScaleErrorRange3.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                // The highest legal RejectIfScaleError, from 10 down to 3, picks the branch. That
                // row's range runs from its boundary to the input range high, and each row N below
                // it, from 3 up, runs from RangeN to RangeN+1.
                if (!pScale.ScaleErrorLimits.RejectIfScaleError10.IsIllegalValue)
                {
                    // When the top boundary is above the input range high, the row shows the
                    // boundary, " -  " and the unit, with no upper value. For example, a Range10
                    // of 600 with a High of 500 shows 600, the dash and the unit. Otherwise it
                    // shows "Range10 - High unit".
                    if (pScale.ScaleErrorRange10 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit10.Text = pScale.ScaleErrorRange10.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit10.Text = pScale.ScaleErrorRange10.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    // Rows 9 down to 3 chain their boundaries, so row 9 ends where row 10 begins.
                    txtScaleLimit9.Text = pScale.ScaleErrorRange9.ToString() + " - " +
                        pScale.ScaleErrorRange10.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit8.Text = pScale.ScaleErrorRange8.ToString() + " - " +
                        pScale.ScaleErrorRange9.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit7.Text = pScale.ScaleErrorRange7.ToString() + " - " +
                        pScale.ScaleErrorRange8.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit6.Text = pScale.ScaleErrorRange6.ToString() + " - " +
                        pScale.ScaleErrorRange7.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " - " +
                        pScale.ScaleErrorRange6.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                        pScale.ScaleErrorRange5.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Ten rows at 20 pixels each. The height is 20 times the number of shown rows
                    // until the USP41 rows and the final 16-pixel trim adjust it.
                    panScaleError.Height = 200;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError9.IsIllegalValue)
                {
                    if (pScale.ScaleErrorRange9 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit9.Text = pScale.ScaleErrorRange9.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit9.Text = pScale.ScaleErrorRange9.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    txtScaleLimit8.Text = pScale.ScaleErrorRange8.ToString() + " - " +
                        pScale.ScaleErrorRange9.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit7.Text = pScale.ScaleErrorRange7.ToString() + " - " +
                        pScale.ScaleErrorRange8.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit6.Text = pScale.ScaleErrorRange6.ToString() + " - " +
                        pScale.ScaleErrorRange7.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " - " +
                        pScale.ScaleErrorRange6.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                        pScale.ScaleErrorRange5.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Nine rows: 180.
                    panScaleError.Height = 180;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError8.IsIllegalValue)
                {
                   
                    if (pScale.ScaleErrorRange8 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit8.Text = pScale.ScaleErrorRange8.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit8.Text = pScale.ScaleErrorRange8.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    txtScaleLimit7.Text = pScale.ScaleErrorRange7.ToString() + " - " +
                        pScale.ScaleErrorRange8.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit6.Text = pScale.ScaleErrorRange6.ToString() + " - " +
                        pScale.ScaleErrorRange7.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " - " +
                        pScale.ScaleErrorRange6.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                        pScale.ScaleErrorRange5.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Eight rows: 160.
                    panScaleError.Height = 160;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError7.IsIllegalValue)
                {
                    if (pScale.ScaleErrorRange7 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit7.Text = pScale.ScaleErrorRange7.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit7.Text = pScale.ScaleErrorRange7.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    txtScaleLimit6.Text = pScale.ScaleErrorRange6.ToString() + " - " +
                        pScale.ScaleErrorRange7.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " - " +
                        pScale.ScaleErrorRange6.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                        pScale.ScaleErrorRange5.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Seven rows: 140.
                    panScaleError.Height = 140;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError6.IsIllegalValue)
                {
                    if (pScale.ScaleErrorRange6 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit6.Text = pScale.ScaleErrorRange6.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit6.Text = pScale.ScaleErrorRange6.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " - " +
                        pScale.ScaleErrorRange6.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                        pScale.ScaleErrorRange5.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Six rows: 120.
                    panScaleError.Height = 120;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError5.IsIllegalValue)
                {
                    if (pScale.ScaleErrorRange5 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit5.Text = pScale.ScaleErrorRange5.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                        pScale.ScaleErrorRange5.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Five rows: 100.
                    panScaleError.Height = 100;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError4.IsIllegalValue)
                {
                    if (pScale.ScaleErrorRange4 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                         txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " -  " +
                             pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit4.Text = pScale.ScaleErrorRange4.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                        pScale.ScaleErrorRange4.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();

                    // Four rows: 80.
                    panScaleError.Height = 80;
                }
                else if (!pScale.ScaleErrorLimits.RejectIfScaleError3.IsIllegalValue)
                {
                    if (pScale.ScaleErrorRange3 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit3.Text = pScale.ScaleErrorRange3.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }

                    // The three-row case uses the same 80 as the four-row case, not 60.
                    panScaleError.Height = 80;
                }
                else
                {
                    // Fallback when no limit from 3 up is legal. A NaN Range2 turns row 1 into
                    // "Range1 - High unit". Otherwise row 2 runs from Range2 to High, using the
                    // open form when Range2 is above High.
                    if (Double.IsNaN(pScale.ScaleErrorRange2))
                    {
                        txtScaleLimit1.Text = pScale.ScaleErrorRange1.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else if (pScale.ScaleErrorRange2 > pScale.InstruFunction.Input.Range.High.ToDouble())
                    {
                        txtScaleLimit2.Text = pScale.ScaleErrorRange2.ToString() + " -  " +
                            pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }
                    else
                    {
                        txtScaleLimit2.Text = pScale.ScaleErrorRange2.ToString() + " - " +
                            pScale.InstruFunction.Input.Range.High.ToString() + " " + pScale.InstruFunction.Input.Unit.Symbol.ToString();
                    }

                    // One or two rows give 60.
                    panScaleError.Height = 60;
                }

                // All ten limit texts are written, illegal ones included, followed by the error
                // type unit. Hiding is left to the visibility checks below, and row 1 has no such
                // check, so it keeps its designer visibility.
                txtScaleError1.Text = pScale.ScaleErrorLimits.RejectIfScaleError1.ToString() + " " + errTypeUnit;
                txtScaleError2.Text = pScale.ScaleErrorLimits.RejectIfScaleError2.ToString() + " " + errTypeUnit;
                txtScaleError3.Text = pScale.ScaleErrorLimits.RejectIfScaleError3.ToString() + " " + errTypeUnit;
                txtScaleError4.Text = pScale.ScaleErrorLimits.RejectIfScaleError4.ToString() + " " + errTypeUnit;
                txtScaleError5.Text = pScale.ScaleErrorLimits.RejectIfScaleError5.ToString() + " " + errTypeUnit;
                txtScaleError6.Text = pScale.ScaleErrorLimits.RejectIfScaleError6.ToString() + " " + errTypeUnit;
                txtScaleError7.Text = pScale.ScaleErrorLimits.RejectIfScaleError7.ToString() + " " + errTypeUnit;
                txtScaleError8.Text = pScale.ScaleErrorLimits.RejectIfScaleError8.ToString() + " " + errTypeUnit;
                txtScaleError9.Text = pScale.ScaleErrorLimits.RejectIfScaleError9.ToString() + " " + errTypeUnit;
                txtScaleError10.Text = pScale.ScaleErrorLimits.RejectIfScaleError10.ToString() + " " + errTypeUnit;

                // Each row from 10 down to 2 is shown exactly when its own RejectIfScaleError is
                // legal, independent of the branch chosen above. Rows hidden for a scale with few
                // ranges are therefore shown again for the next scale with more.
                if (pScale.ScaleErrorLimits.RejectIfScaleError10.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError9.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError8.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError7.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError6.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError5.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError4.IsIllegalValue)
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

                if (pScale.ScaleErrorLimits.RejectIfScaleError3.IsIllegalValue)
                {
                    txtScaleError3.Visible = false;
                    lblScaleError3.Visible = false;
                    txtScaleLimit3.Visible = false;
                    lblMPE3.Visible = false;
                }
                else
                {
                    txtScaleError3.Visible = true;
                    lblScaleError3.Visible = true;
                    txtScaleLimit3.Visible = true;
                    lblMPE3.Visible = true;
                }

                if (pScale.ScaleErrorLimits.RejectIfScaleError2.IsIllegalValue)
                {
                    txtScaleError2.Visible = false;
                    lblScaleError2.Visible = false;
                    txtScaleLimit2.Visible = false;
                    lblMPE2.Visible = false;
                }
                else
                {
                    txtScaleError2.Visible = true;
                    lblScaleError2.Visible = true;
                    txtScaleLimit2.Visible = true;
                    lblMPE2.Visible = true;
                }

                // The USP41 rows are placed at the current panel height, which is the Top just
                // past the last range row. For example, five rows give height 100, so the
                // repeatability row goes to Top 100 and the accuracy row to 120, and the panel
                // grows by 40 to 140.
                if (pScale.USP41RepeatabilityTest)
                {
                    txtUSP41RepeatabilityLimit.Visible = true;
                    lblUSP41RepeatabilityLimit.Visible = true;
                    txtUSP41RepeatabilityLimit.Top = panScaleError.Height;
                    lblUSP41RepeatabilityLimit.Top = panScaleError.Height;
                    // Shows the minimum weight uncertainty limit followed by its k value in the
                    // form "value (k= K)".
                    txtUSP41RepeatabilityLimit.Text = pScale.ScaleErrorLimits.RejectIfMinimumWeightUncertError.ToString() + 
                        " (k= " + pScale.ScaleErrorLimits.MinimumWeightKValue.ToString() + ")";

                    txtUSP41AccuracyLimit.Visible = true;
                    lblUSP41AccuracyLimit.Visible = true;
                    txtUSP41AccuracyLimit.Top = panScaleError.Height + 20;
                    lblUSP41AccuracyLimit.Top = panScaleError.Height + 20;
                    // The accuracy limit carries the text LangMan returns for percent_of_load.
                    txtUSP41AccuracyLimit.Text = pScale.ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.ToString() +
                        " " + LangMan.GetuniversalText("percent_of_load", "% of load");

                    panScaleError.Height = panScaleError.Height + 40;
                }
                else
                {
                    // Hidden when the test is off, so a previous USP41 scale does not leave these
                    // rows showing.
                    txtUSP41RepeatabilityLimit.Visible = false;
                    lblUSP41RepeatabilityLimit.Visible = false;
                    txtUSP41AccuracyLimit.Visible = false;
                    lblUSP41AccuracyLimit.Visible = false;
                }

                // Remove extra height
                panScaleError.Height = panScaleError.Height - 16;

                // With the work order shown, it sits directly under the scale table and the notes
                // sit under it. At the designer Top of 44 and a final height of 124 (five rows
                // plus USP41, 140 - 16), the work order goes to 168 and the notes to 168 + 44 =
                // 212. Without the work order, the notes sit 4 pixels below the table: 44 + 124 +
                // 4 = 172.
                if ((string)panWorkorder.Tag == true.ToString())
                {
                    int heights = panScaleError.Top + panScaleError.Height;
                    panNotes.Top = heights + panWorkorder.Height;
                    panWorkorder.Top = heights;
                }
                else
                {
                    panNotes.Top = panScaleError.Top + panScaleError.Height + 4;
                }

                // Note

                txtBefore.Text = pScale.BeforeCalnNote;
                txtAdjustment.Text = pScale.AdjustmentNote;
                txtAfter.Text = pScale.AfterCalnNote;
            }
            else if (!(_calnProcedure is CalnProcedureCheckList))
            {
                // Reached for any type other than the three procedure types and the check list
                // type. A check list gets only the work order texts and the reject row reset; its
                // name, due date, limit and note fields keep their earlier text.
                throw new NotSupportedException();
            }
        }

        //============================================================================

        #region Component Designer generated code

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            // The container is released only when called with disposing true. base.Dispose runs in
            // both cases and also disposes the child controls added in InitializeComponent.
            if( disposing )
            {
                if (components != null) 
                {
                    components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.panProcXmtr = new System.Windows.Forms.Panel();
            this.panScaleError = new System.Windows.Forms.Panel();
            this.txtUSP41RepeatabilityLimit = new System.Windows.Forms.Label();
            this.lblUSP41RepeatabilityLimit = new JalriZo.Label();
            this.txtUSP41AccuracyLimit = new System.Windows.Forms.Label();
            this.lblUSP41AccuracyLimit = new JalriZo.Label();
            this.txtScaleError10 = new System.Windows.Forms.Label();
            this.lblMPE10 = new JalriZo.Label();
            this.txtScaleLimit10 = new System.Windows.Forms.Label();
            this.lblScaleError10 = new JalriZo.Label();
            this.txtScaleError9 = new System.Windows.Forms.Label();
            this.lblMPE9 = new JalriZo.Label();
            this.txtScaleLimit9 = new System.Windows.Forms.Label();
            this.lblScaleError9 = new JalriZo.Label();
            this.txtScaleError8 = new System.Windows.Forms.Label();
            this.lblMPE8 = new JalriZo.Label();
            this.txtScaleLimit8 = new System.Windows.Forms.Label();
            this.lblScaleError8 = new JalriZo.Label();
            this.txtScaleError7 = new System.Windows.Forms.Label();
            this.lblMPE7 = new JalriZo.Label();
            this.txtScaleLimit7 = new System.Windows.Forms.Label();
            this.lblScaleError7 = new JalriZo.Label();
            this.txtScaleError6 = new System.Windows.Forms.Label();
            this.lblMPE6 = new JalriZo.Label();
            this.txtScaleLimit6 = new System.Windows.Forms.Label();
            this.lblScaleError6 = new JalriZo.Label();
            this.txtScaleError5 = new System.Windows.Forms.Label();
            this.txtScaleError4 = new System.Windows.Forms.Label();
            this.txtScaleError3 = new System.Windows.Forms.Label();
            this.txtScaleError2 = new System.Windows.Forms.Label();
            this.txtScaleError1 = new System.Windows.Forms.Label();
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
            this.lblScaleError1 = new JalriZo.Label();
            this.lblScaleError5 = new JalriZo.Label();
            this.lblScaleError3 = new JalriZo.Label();
            this.lblScaleError4 = new JalriZo.Label();
            this.lblScaleError2 = new JalriZo.Label();
            this.panNotes = new System.Windows.Forms.Panel();
            this.txtAdjustment = new System.Windows.Forms.TextBox();
            this.txtBefore = new System.Windows.Forms.TextBox();
            this.lblFinish = new JalriZo.Label();
            this.lblAdjustment = new JalriZo.Label();
            this.lblBefore = new JalriZo.Label();
            this.txtAfter = new System.Windows.Forms.TextBox();
            this.txtAdjustToError = new System.Windows.Forms.Label();
            this.lblAdjustToError = new JalriZo.Label();
            this.txtErrorResolution = new System.Windows.Forms.Label();
            this.lblErrorResolution = new JalriZo.Label();
            this.txtDontAdjustIfError = new System.Windows.Forms.Label();
            this.lblDontAdjustIfError = new JalriZo.Label();
            this.txtAdjustIfError = new System.Windows.Forms.Label();
            this.lblAdjustIfError = new JalriZo.Label();
            this.lblRelativeError = new JalriZo.Label();
            this.lblRejectIfError = new JalriZo.Label();
            this.txtRejectIfErrRelative = new System.Windows.Forms.Label();
            this.txtRejectIfError = new System.Windows.Forms.Label();
            this.lblDueDate = new JalriZo.Label();
            this.txtDueDate = new System.Windows.Forms.Label();
            this.lblName = new JalriZo.Label();
            this.txtName = new System.Windows.Forms.Label();
            this.txtSwAfter3 = new System.Windows.Forms.TextBox();
            this.panWorkorder = new System.Windows.Forms.Panel();
            this.txtWorkorderPeriod = new System.Windows.Forms.Label();
            this.lblWorkOrderPeriod = new JalriZo.Label();
            this.txtWorkOrder = new System.Windows.Forms.Label();
            this.lblWorkOrder = new JalriZo.Label();
            this.panProcXmtr.SuspendLayout();
            this.panScaleError.SuspendLayout();
            this.panNotes.SuspendLayout();
            this.panWorkorder.SuspendLayout();
            this.SuspendLayout();
            // 
            // panProcXmtr
            // 
            this.panProcXmtr.AutoScroll = true;
            this.panProcXmtr.Controls.Add(this.panWorkorder);
            this.panProcXmtr.Controls.Add(this.panNotes);
            this.panProcXmtr.Controls.Add(this.txtAdjustToError);
            this.panProcXmtr.Controls.Add(this.lblAdjustToError);
            this.panProcXmtr.Controls.Add(this.txtErrorResolution);
            this.panProcXmtr.Controls.Add(this.lblErrorResolution);
            this.panProcXmtr.Controls.Add(this.txtDontAdjustIfError);
            this.panProcXmtr.Controls.Add(this.lblDontAdjustIfError);
            this.panProcXmtr.Controls.Add(this.txtAdjustIfError);
            this.panProcXmtr.Controls.Add(this.lblAdjustIfError);
            this.panProcXmtr.Controls.Add(this.lblRelativeError);
            this.panProcXmtr.Controls.Add(this.lblRejectIfError);
            this.panProcXmtr.Controls.Add(this.txtRejectIfErrRelative);
            this.panProcXmtr.Controls.Add(this.txtRejectIfError);
            this.panProcXmtr.Controls.Add(this.lblDueDate);
            this.panProcXmtr.Controls.Add(this.txtDueDate);
            this.panProcXmtr.Controls.Add(this.lblName);
            this.panProcXmtr.Controls.Add(this.txtName);
            this.panProcXmtr.Controls.Add(this.panScaleError);
            this.panProcXmtr.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panProcXmtr.Location = new System.Drawing.Point(0, 0);
            this.panProcXmtr.Name = "panProcXmtr";
            this.panProcXmtr.Size = new System.Drawing.Size(728, 430);
            this.panProcXmtr.TabIndex = 0;
            // 
            // panScaleError
            // 
            this.panScaleError.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.panScaleError.Controls.Add(this.txtUSP41RepeatabilityLimit);
            this.panScaleError.Controls.Add(this.lblUSP41RepeatabilityLimit);
            this.panScaleError.Controls.Add(this.txtUSP41AccuracyLimit);
            this.panScaleError.Controls.Add(this.lblUSP41AccuracyLimit);
            this.panScaleError.Controls.Add(this.txtScaleError10);
            this.panScaleError.Controls.Add(this.lblMPE10);
            this.panScaleError.Controls.Add(this.txtScaleLimit10);
            this.panScaleError.Controls.Add(this.lblScaleError10);
            this.panScaleError.Controls.Add(this.txtScaleError9);
            this.panScaleError.Controls.Add(this.lblMPE9);
            this.panScaleError.Controls.Add(this.txtScaleLimit9);
            this.panScaleError.Controls.Add(this.lblScaleError9);
            this.panScaleError.Controls.Add(this.txtScaleError8);
            this.panScaleError.Controls.Add(this.lblMPE8);
            this.panScaleError.Controls.Add(this.txtScaleLimit8);
            this.panScaleError.Controls.Add(this.lblScaleError8);
            this.panScaleError.Controls.Add(this.txtScaleError7);
            this.panScaleError.Controls.Add(this.lblMPE7);
            this.panScaleError.Controls.Add(this.txtScaleLimit7);
            this.panScaleError.Controls.Add(this.lblScaleError7);
            this.panScaleError.Controls.Add(this.txtScaleError6);
            this.panScaleError.Controls.Add(this.lblMPE6);
            this.panScaleError.Controls.Add(this.txtScaleLimit6);
            this.panScaleError.Controls.Add(this.lblScaleError6);
            this.panScaleError.Controls.Add(this.txtScaleError5);
            this.panScaleError.Controls.Add(this.txtScaleError4);
            this.panScaleError.Controls.Add(this.txtScaleError3);
            this.panScaleError.Controls.Add(this.txtScaleError2);
            this.panScaleError.Controls.Add(this.txtScaleError1);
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
            this.panScaleError.Controls.Add(this.lblScaleError1);
            this.panScaleError.Controls.Add(this.lblScaleError5);
            this.panScaleError.Controls.Add(this.lblScaleError3);
            this.panScaleError.Controls.Add(this.lblScaleError4);
            this.panScaleError.Controls.Add(this.lblScaleError2);
            this.panScaleError.Location = new System.Drawing.Point(0, 44);
            this.panScaleError.Name = "panScaleError";
            this.panScaleError.Size = new System.Drawing.Size(711, 238);
            this.panScaleError.TabIndex = 12;
            // 
            // txtUSP41RepeatabilityLimit
            // 
            this.txtUSP41RepeatabilityLimit.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtUSP41RepeatabilityLimit.Location = new System.Drawing.Point(180, 214);
            this.txtUSP41RepeatabilityLimit.Name = "txtUSP41RepeatabilityLimit";
            this.txtUSP41RepeatabilityLimit.Size = new System.Drawing.Size(180, 16);
            this.txtUSP41RepeatabilityLimit.TabIndex = 43;
            this.txtUSP41RepeatabilityLimit.Text = "";
            // 
            // lblUSP41RepeatabilityLimit
            // 
            this.lblUSP41RepeatabilityLimit.AutoEllipsis = true;
            this.lblUSP41RepeatabilityLimit.BxParallelParentField = null;
            this.lblUSP41RepeatabilityLimit.BxPreviousField = null;
            this.lblUSP41RepeatabilityLimit.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblUSP41RepeatabilityLimit.Location = new System.Drawing.Point(8, 214);
            this.lblUSP41RepeatabilityLimit.Name = "lblUSP41RepeatabilityLimit";
            this.lblUSP41RepeatabilityLimit.Size = new System.Drawing.Size(170, 16);
            this.lblUSP41RepeatabilityLimit.TabIndex = 42;
            this.lblUSP41RepeatabilityLimit.Text = "Repeatability Limit";
            // 
            // txtUSP41AccuracyLimit
            // 
            this.txtUSP41AccuracyLimit.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtUSP41AccuracyLimit.Location = new System.Drawing.Point(180, 197);
            this.txtUSP41AccuracyLimit.Name = "txtUSP41AccuracyLimit";
            this.txtUSP41AccuracyLimit.Size = new System.Drawing.Size(180, 16);
            this.txtUSP41AccuracyLimit.TabIndex = 41;
            this.txtUSP41AccuracyLimit.Text = "";
            // 
            // lblUSP41AccuracyLimit
            // 
            this.lblUSP41AccuracyLimit.AutoEllipsis = true;
            this.lblUSP41AccuracyLimit.BxParallelParentField = null;
            this.lblUSP41AccuracyLimit.BxPreviousField = null;
            this.lblUSP41AccuracyLimit.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblUSP41AccuracyLimit.Location = new System.Drawing.Point(8, 197);
            this.lblUSP41AccuracyLimit.Name = "lblUSP41AccuracyLimit";
            this.lblUSP41AccuracyLimit.Size = new System.Drawing.Size(170, 16);
            this.lblUSP41AccuracyLimit.TabIndex = 40;
            this.lblUSP41AccuracyLimit.Text = "Accuracy Limit";
            // 
            // txtScaleError10
            // 
            this.txtScaleError10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError10.Location = new System.Drawing.Point(534, 180);
            this.txtScaleError10.Name = "txtScaleError10";
            this.txtScaleError10.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError10.TabIndex = 39;
            this.txtScaleError10.Text = "";
            // 
            // lblMPE10
            // 
            this.lblMPE10.AutoEllipsis = true;
            this.lblMPE10.BxParallelParentField = null;
            this.lblMPE10.BxPreviousField = null;
            this.lblMPE10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE10.Location = new System.Drawing.Point(364, 180);
            this.lblMPE10.Name = "lblMPE10";
            this.lblMPE10.Size = new System.Drawing.Size(170, 16);
            this.lblMPE10.TabIndex = 38;
            this.lblMPE10.Text = "MPE";
            this.lblMPE10.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // txtScaleLimit10
            // 
            this.txtScaleLimit10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit10.Location = new System.Drawing.Point(180, 180);
            this.txtScaleLimit10.Name = "txtScaleLimit10";
            this.txtScaleLimit10.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit10.TabIndex = 37;
            this.txtScaleLimit10.Text = "";
            // 
            // lblScaleError10
            // 
            this.lblScaleError10.AutoEllipsis = true;
            this.lblScaleError10.BxParallelParentField = null;
            this.lblScaleError10.BxPreviousField = null;
            this.lblScaleError10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError10.Location = new System.Drawing.Point(8, 180);
            this.lblScaleError10.Name = "lblScaleError10";
            this.lblScaleError10.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError10.TabIndex = 36;
            this.lblScaleError10.Text = "MPE Range 10";
            // 
            // txtScaleError9
            // 
            this.txtScaleError9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError9.Location = new System.Drawing.Point(534, 160);
            this.txtScaleError9.Name = "txtScaleError9";
            this.txtScaleError9.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError9.TabIndex = 35;
            this.txtScaleError9.Text = "";
            // 
            // lblMPE9
            // 
            this.lblMPE9.AutoEllipsis = true;
            this.lblMPE9.BxParallelParentField = null;
            this.lblMPE9.BxPreviousField = null;
            this.lblMPE9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE9.Location = new System.Drawing.Point(364, 160);
            this.lblMPE9.Name = "lblMPE9";
            this.lblMPE9.Size = new System.Drawing.Size(170, 16);
            this.lblMPE9.TabIndex = 34;
            this.lblMPE9.Text = "MPE";
            this.lblMPE9.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // txtScaleLimit9
            // 
            this.txtScaleLimit9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit9.Location = new System.Drawing.Point(180, 160);
            this.txtScaleLimit9.Name = "txtScaleLimit9";
            this.txtScaleLimit9.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit9.TabIndex = 33;
            this.txtScaleLimit9.Text = "";
            // 
            // lblScaleError9
            // 
            this.lblScaleError9.AutoEllipsis = true;
            this.lblScaleError9.BxParallelParentField = null;
            this.lblScaleError9.BxPreviousField = null;
            this.lblScaleError9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError9.Location = new System.Drawing.Point(8, 160);
            this.lblScaleError9.Name = "lblScaleError9";
            this.lblScaleError9.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError9.TabIndex = 32;
            this.lblScaleError9.Text = "MPE Range 9";
            // 
            // txtScaleError8
            // 
            this.txtScaleError8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError8.Location = new System.Drawing.Point(534, 140);
            this.txtScaleError8.Name = "txtScaleError8";
            this.txtScaleError8.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError8.TabIndex = 31;
            this.txtScaleError8.Text = "";
            // 
            // lblMPE8
            // 
            this.lblMPE8.AutoEllipsis = true;
            this.lblMPE8.BxParallelParentField = null;
            this.lblMPE8.BxPreviousField = null;
            this.lblMPE8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE8.Location = new System.Drawing.Point(364, 140);
            this.lblMPE8.Name = "lblMPE8";
            this.lblMPE8.Size = new System.Drawing.Size(170, 16);
            this.lblMPE8.TabIndex = 30;
            this.lblMPE8.Text = "MPE";
            this.lblMPE8.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // txtScaleLimit8
            // 
            this.txtScaleLimit8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit8.Location = new System.Drawing.Point(180, 140);
            this.txtScaleLimit8.Name = "txtScaleLimit8";
            this.txtScaleLimit8.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit8.TabIndex = 29;
            this.txtScaleLimit8.Text = "";
            // 
            // lblScaleError8
            // 
            this.lblScaleError8.AutoEllipsis = true;
            this.lblScaleError8.BxParallelParentField = null;
            this.lblScaleError8.BxPreviousField = null;
            this.lblScaleError8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError8.Location = new System.Drawing.Point(8, 140);
            this.lblScaleError8.Name = "lblScaleError8";
            this.lblScaleError8.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError8.TabIndex = 28;
            this.lblScaleError8.Text = "MPE Range 8";
            // 
            // txtScaleError7
            // 
            this.txtScaleError7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError7.Location = new System.Drawing.Point(534, 120);
            this.txtScaleError7.Name = "txtScaleError7";
            this.txtScaleError7.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError7.TabIndex = 27;
            this.txtScaleError7.Text = "";
            // 
            // lblMPE7
            // 
            this.lblMPE7.AutoEllipsis = true;
            this.lblMPE7.BxParallelParentField = null;
            this.lblMPE7.BxPreviousField = null;
            this.lblMPE7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE7.Location = new System.Drawing.Point(364, 120);
            this.lblMPE7.Name = "lblMPE7";
            this.lblMPE7.Size = new System.Drawing.Size(170, 16);
            this.lblMPE7.TabIndex = 26;
            this.lblMPE7.Text = "MPE";
            this.lblMPE7.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // txtScaleLimit7
            // 
            this.txtScaleLimit7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit7.Location = new System.Drawing.Point(180, 120);
            this.txtScaleLimit7.Name = "txtScaleLimit7";
            this.txtScaleLimit7.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit7.TabIndex = 25;
            this.txtScaleLimit7.Text = "";
            // 
            // lblScaleError7
            // 
            this.lblScaleError7.AutoEllipsis = true;
            this.lblScaleError7.BxParallelParentField = null;
            this.lblScaleError7.BxPreviousField = null;
            this.lblScaleError7.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError7.Location = new System.Drawing.Point(8, 120);
            this.lblScaleError7.Name = "lblScaleError7";
            this.lblScaleError7.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError7.TabIndex = 24;
            this.lblScaleError7.Text = "MPE Range 7";
            // 
            // txtScaleError6
            // 
            this.txtScaleError6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError6.Location = new System.Drawing.Point(534, 100);
            this.txtScaleError6.Name = "txtScaleError6";
            this.txtScaleError6.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError6.TabIndex = 23;
            this.txtScaleError6.Text = "";
            // 
            // lblMPE6
            // 
            this.lblMPE6.AutoEllipsis = true;
            this.lblMPE6.BxParallelParentField = null;
            this.lblMPE6.BxPreviousField = null;
            this.lblMPE6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE6.Location = new System.Drawing.Point(364, 100);
            this.lblMPE6.Name = "lblMPE6";
            this.lblMPE6.Size = new System.Drawing.Size(170, 16);
            this.lblMPE6.TabIndex = 22;
            this.lblMPE6.Text = "MPE";
            this.lblMPE6.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // txtScaleLimit6
            // 
            this.txtScaleLimit6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit6.Location = new System.Drawing.Point(180, 100);
            this.txtScaleLimit6.Name = "txtScaleLimit6";
            this.txtScaleLimit6.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit6.TabIndex = 21;
            this.txtScaleLimit6.Text = "";
            // 
            // lblScaleError6
            // 
            this.lblScaleError6.AutoEllipsis = true;
            this.lblScaleError6.BxParallelParentField = null;
            this.lblScaleError6.BxPreviousField = null;
            this.lblScaleError6.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError6.Location = new System.Drawing.Point(8, 100);
            this.lblScaleError6.Name = "lblScaleError6";
            this.lblScaleError6.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError6.TabIndex = 20;
            this.lblScaleError6.Text = "MPE Range 6";
            // 
            // txtScaleError5
            // 
            this.txtScaleError5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError5.Location = new System.Drawing.Point(534, 80);
            this.txtScaleError5.Name = "txtScaleError5";
            this.txtScaleError5.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError5.TabIndex = 19;
            this.txtScaleError5.Text = "";
            // 
            // txtScaleError4
            // 
            this.txtScaleError4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError4.Location = new System.Drawing.Point(534, 60);
            this.txtScaleError4.Name = "txtScaleError4";
            this.txtScaleError4.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError4.TabIndex = 17;
            this.txtScaleError4.Text = "";
            // 
            // txtScaleError3
            // 
            this.txtScaleError3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError3.Location = new System.Drawing.Point(534, 40);
            this.txtScaleError3.Name = "txtScaleError3";
            this.txtScaleError3.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError3.TabIndex = 15;
            this.txtScaleError3.Text = "";
            // 
            // txtScaleError2
            // 
            this.txtScaleError2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError2.Location = new System.Drawing.Point(534, 20);
            this.txtScaleError2.Name = "txtScaleError2";
            this.txtScaleError2.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError2.TabIndex = 13;
            this.txtScaleError2.Text = "";
            // 
            // txtScaleError1
            // 
            this.txtScaleError1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleError1.Location = new System.Drawing.Point(534, 0);
            this.txtScaleError1.Name = "txtScaleError1";
            this.txtScaleError1.Size = new System.Drawing.Size(180, 16);
            this.txtScaleError1.TabIndex = 11;
            this.txtScaleError1.Text = "";
            // 
            // lblMPE5
            // 
            this.lblMPE5.AutoEllipsis = true;
            this.lblMPE5.BxParallelParentField = null;
            this.lblMPE5.BxPreviousField = null;
            this.lblMPE5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE5.Location = new System.Drawing.Point(364, 80);
            this.lblMPE5.Name = "lblMPE5";
            this.lblMPE5.Size = new System.Drawing.Size(170, 16);
            this.lblMPE5.TabIndex = 18;
            this.lblMPE5.Text = "MPE";
            this.lblMPE5.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // lblMPE4
            // 
            this.lblMPE4.AutoEllipsis = true;
            this.lblMPE4.BxParallelParentField = null;
            this.lblMPE4.BxPreviousField = null;
            this.lblMPE4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE4.Location = new System.Drawing.Point(364, 60);
            this.lblMPE4.Name = "lblMPE4";
            this.lblMPE4.Size = new System.Drawing.Size(170, 16);
            this.lblMPE4.TabIndex = 16;
            this.lblMPE4.Text = "MPE";
            this.lblMPE4.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // lblMPE3
            // 
            this.lblMPE3.AutoEllipsis = true;
            this.lblMPE3.BxParallelParentField = null;
            this.lblMPE3.BxPreviousField = null;
            this.lblMPE3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE3.Location = new System.Drawing.Point(364, 40);
            this.lblMPE3.Name = "lblMPE3";
            this.lblMPE3.Size = new System.Drawing.Size(170, 16);
            this.lblMPE3.TabIndex = 14;
            this.lblMPE3.Text = "MPE";
            this.lblMPE3.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // lblMPE2
            // 
            this.lblMPE2.AutoEllipsis = true;
            this.lblMPE2.BxParallelParentField = null;
            this.lblMPE2.BxPreviousField = null;
            this.lblMPE2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE2.Location = new System.Drawing.Point(364, 20);
            this.lblMPE2.Name = "lblMPE2";
            this.lblMPE2.Size = new System.Drawing.Size(170, 16);
            this.lblMPE2.TabIndex = 12;
            this.lblMPE2.Text = "MPE";
            this.lblMPE2.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // lblMPE1
            // 
            this.lblMPE1.AutoEllipsis = true;
            this.lblMPE1.BxParallelParentField = null;
            this.lblMPE1.BxPreviousField = null;
            this.lblMPE1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMPE1.Location = new System.Drawing.Point(364, 0);
            this.lblMPE1.Name = "lblMPE1";
            this.lblMPE1.Size = new System.Drawing.Size(170, 16);
            this.lblMPE1.TabIndex = 10;
            this.lblMPE1.Text = "MPE";
            this.lblMPE1.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // txtScaleLimit1
            // 
            this.txtScaleLimit1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit1.Location = new System.Drawing.Point(180, 0);
            this.txtScaleLimit1.Name = "txtScaleLimit1";
            this.txtScaleLimit1.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit1.TabIndex = 1;
            this.txtScaleLimit1.Text = "";
            // 
            // txtScaleLimit5
            // 
            this.txtScaleLimit5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit5.Location = new System.Drawing.Point(180, 80);
            this.txtScaleLimit5.Name = "txtScaleLimit5";
            this.txtScaleLimit5.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit5.TabIndex = 9;
            this.txtScaleLimit5.Text = "";
            // 
            // txtScaleLimit3
            // 
            this.txtScaleLimit3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit3.Location = new System.Drawing.Point(180, 40);
            this.txtScaleLimit3.Name = "txtScaleLimit3";
            this.txtScaleLimit3.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit3.TabIndex = 5;
            this.txtScaleLimit3.Text = "";
            // 
            // txtScaleLimit4
            // 
            this.txtScaleLimit4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit4.Location = new System.Drawing.Point(180, 60);
            this.txtScaleLimit4.Name = "txtScaleLimit4";
            this.txtScaleLimit4.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit4.TabIndex = 7;
            this.txtScaleLimit4.Text = "";
            // 
            // txtScaleLimit2
            // 
            this.txtScaleLimit2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtScaleLimit2.Location = new System.Drawing.Point(180, 20);
            this.txtScaleLimit2.Name = "txtScaleLimit2";
            this.txtScaleLimit2.Size = new System.Drawing.Size(180, 16);
            this.txtScaleLimit2.TabIndex = 3;
            this.txtScaleLimit2.Text = "";
            // 
            // lblScaleError1
            // 
            this.lblScaleError1.AutoEllipsis = true;
            this.lblScaleError1.BxParallelParentField = null;
            this.lblScaleError1.BxPreviousField = null;
            this.lblScaleError1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError1.Location = new System.Drawing.Point(8, 0);
            this.lblScaleError1.Name = "lblScaleError1";
            this.lblScaleError1.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError1.TabIndex = 0;
            this.lblScaleError1.Text = "MPE Range 1";
            // 
            // lblScaleError5
            // 
            this.lblScaleError5.AutoEllipsis = true;
            this.lblScaleError5.BxParallelParentField = null;
            this.lblScaleError5.BxPreviousField = null;
            this.lblScaleError5.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError5.Location = new System.Drawing.Point(8, 80);
            this.lblScaleError5.Name = "lblScaleError5";
            this.lblScaleError5.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError5.TabIndex = 8;
            this.lblScaleError5.Text = "MPE Range 5";
            // 
            // lblScaleError3
            // 
            this.lblScaleError3.AutoEllipsis = true;
            this.lblScaleError3.BxParallelParentField = null;
            this.lblScaleError3.BxPreviousField = null;
            this.lblScaleError3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError3.Location = new System.Drawing.Point(8, 40);
            this.lblScaleError3.Name = "lblScaleError3";
            this.lblScaleError3.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError3.TabIndex = 4;
            this.lblScaleError3.Text = "MPE Range 3";
            // 
            // lblScaleError4
            // 
            this.lblScaleError4.AutoEllipsis = true;
            this.lblScaleError4.BxParallelParentField = null;
            this.lblScaleError4.BxPreviousField = null;
            this.lblScaleError4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError4.Location = new System.Drawing.Point(8, 60);
            this.lblScaleError4.Name = "lblScaleError4";
            this.lblScaleError4.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError4.TabIndex = 6;
            this.lblScaleError4.Text = "MPE Range 4";
            // 
            // lblScaleError2
            // 
            this.lblScaleError2.AutoEllipsis = true;
            this.lblScaleError2.BxParallelParentField = null;
            this.lblScaleError2.BxPreviousField = null;
            this.lblScaleError2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblScaleError2.Location = new System.Drawing.Point(8, 20);
            this.lblScaleError2.Name = "lblScaleError2";
            this.lblScaleError2.Size = new System.Drawing.Size(170, 16);
            this.lblScaleError2.TabIndex = 2;
            this.lblScaleError2.Text = "MPE Range 2";
            // 
            // panNotes
            // 
            this.panNotes.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.panNotes.Controls.Add(this.txtAdjustment);
            this.panNotes.Controls.Add(this.txtBefore);
            this.panNotes.Controls.Add(this.lblFinish);
            this.panNotes.Controls.Add(this.lblAdjustment);
            this.panNotes.Controls.Add(this.lblBefore);
            this.panNotes.Controls.Add(this.txtAfter);
            this.panNotes.Location = new System.Drawing.Point(0, 335);
            this.panNotes.Name = "panNotes";
            this.panNotes.Size = new System.Drawing.Size(710, 292);
            this.panNotes.TabIndex = 13;
            // 
            // txtAdjustment
            // 
            this.txtAdjustment.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAdjustment.BackColor = System.Drawing.SystemColors.Window;
            this.txtAdjustment.Location = new System.Drawing.Point(180, 100);
            this.txtAdjustment.Multiline = true;
            this.txtAdjustment.Name = "txtAdjustment";
            this.txtAdjustment.ReadOnly = true;
            this.txtAdjustment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtAdjustment.Size = new System.Drawing.Size(519, 89);
            this.txtAdjustment.TabIndex = 3;

            // 
            // txtBefore
            // 
            this.txtBefore.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtBefore.BackColor = System.Drawing.SystemColors.Window;
            this.txtBefore.Location = new System.Drawing.Point(180, 6);
            this.txtBefore.Multiline = true;
            this.txtBefore.Name = "txtBefore";
            this.txtBefore.ReadOnly = true;
            this.txtBefore.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtBefore.Size = new System.Drawing.Size(519, 89);
            this.txtBefore.TabIndex = 1;

            // 
            // lblFinish
            // 
            this.lblFinish.AutoEllipsis = true;
            this.lblFinish.BxParallelParentField = null;
            this.lblFinish.BxPreviousField = null;
            this.lblFinish.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblFinish.Location = new System.Drawing.Point(8, 196);
            this.lblFinish.Name = "lblFinish";
            this.lblFinish.Size = new System.Drawing.Size(170, 36);
            this.lblFinish.TabIndex = 4;
            this.lblFinish.Text = "After Calibration  Note";
            // 
            // lblAdjustment
            // 
            this.lblAdjustment.AutoEllipsis = true;
            this.lblAdjustment.BxParallelParentField = null;
            this.lblAdjustment.BxPreviousField = null;
            this.lblAdjustment.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAdjustment.Location = new System.Drawing.Point(8, 100);
            this.lblAdjustment.Name = "lblAdjustment";
            this.lblAdjustment.Size = new System.Drawing.Size(170, 36);
            this.lblAdjustment.TabIndex = 2;
            this.lblAdjustment.Text = "Adjustment  Note";

            // 
            // lblBefore
            // 
            this.lblBefore.AutoEllipsis = true;
            this.lblBefore.BxParallelParentField = null;
            this.lblBefore.BxPreviousField = null;
            this.lblBefore.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblBefore.Location = new System.Drawing.Point(8, 4);
            this.lblBefore.Name = "lblBefore";
            this.lblBefore.Size = new System.Drawing.Size(170, 36);
            this.lblBefore.TabIndex = 0;
            this.lblBefore.Text = "Before Calibration Note";
            // 
            // txtAfter
            // 
            this.txtAfter.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAfter.BackColor = System.Drawing.SystemColors.Window;
            this.txtAfter.Location = new System.Drawing.Point(180, 196);
            this.txtAfter.Multiline = true;
            this.txtAfter.Name = "txtAfter";
            this.txtAfter.ReadOnly = true;
            this.txtAfter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtAfter.Size = new System.Drawing.Size(519, 89);
            this.txtAfter.TabIndex = 5;

            // 
            // txtAdjustToError
            // 
            this.txtAdjustToError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAdjustToError.Location = new System.Drawing.Point(180, 84);
            this.txtAdjustToError.Name = "txtAdjustToError";
            this.txtAdjustToError.Size = new System.Drawing.Size(180, 16);
            this.txtAdjustToError.TabIndex = 7;
            this.txtAdjustToError.Text = "";
            // 
            // lblAdjustToError
            // 
            this.lblAdjustToError.AutoEllipsis = true;
            this.lblAdjustToError.BxParallelParentField = null;
            this.lblAdjustToError.BxPreviousField = null;
            this.lblAdjustToError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAdjustToError.Location = new System.Drawing.Point(8, 84);
            this.lblAdjustToError.Name = "lblAdjustToError";
            this.lblAdjustToError.Size = new System.Drawing.Size(170, 16);
            this.lblAdjustToError.TabIndex = 6;
            this.lblAdjustToError.Text = "Adjust To Error <";
            // 
            // txtErrorResolution
            // 
            this.txtErrorResolution.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtErrorResolution.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtErrorResolution.Location = new System.Drawing.Point(534, 84);
            this.txtErrorResolution.Name = "txtErrorResolution";
            this.txtErrorResolution.Size = new System.Drawing.Size(163, 16);
            this.txtErrorResolution.TabIndex = 11;
            this.txtErrorResolution.Text = "";
            // 
            // lblErrorResolution
            // 
            this.lblErrorResolution.AutoEllipsis = true;
            this.lblErrorResolution.BxParallelParentField = null;
            this.lblErrorResolution.BxPreviousField = null;
            this.lblErrorResolution.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblErrorResolution.Location = new System.Drawing.Point(364, 84);
            this.lblErrorResolution.Name = "lblErrorResolution";
            this.lblErrorResolution.Size = new System.Drawing.Size(170, 16);
            this.lblErrorResolution.TabIndex = 10;
            this.lblErrorResolution.Text = "Error Resolution";
            // 
            // txtDontAdjustIfError
            // 
            this.txtDontAdjustIfError.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtDontAdjustIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtDontAdjustIfError.Location = new System.Drawing.Point(534, 64);
            this.txtDontAdjustIfError.Name = "txtDontAdjustIfError";
            this.txtDontAdjustIfError.Size = new System.Drawing.Size(163, 16);
            this.txtDontAdjustIfError.TabIndex = 11;
            this.txtDontAdjustIfError.Text = "";
            // 
            // lblDontAdjustIfError
            // 
            this.lblDontAdjustIfError.AutoEllipsis = true;
            this.lblDontAdjustIfError.BxParallelParentField = null;
            this.lblDontAdjustIfError.BxPreviousField = null;
            this.lblDontAdjustIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDontAdjustIfError.Location = new System.Drawing.Point(364, 64);
            this.lblDontAdjustIfError.Name = "lblDontAdjustIfError";
            this.lblDontAdjustIfError.Size = new System.Drawing.Size(170, 16);
            this.lblDontAdjustIfError.TabIndex = 10;
            this.lblDontAdjustIfError.Text = "Don\'t Adjust If Error <";
            // 
            // txtAdjustIfError
            // 
            this.txtAdjustIfError.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtAdjustIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtAdjustIfError.Location = new System.Drawing.Point(534, 44);
            this.txtAdjustIfError.Name = "txtAdjustIfError";
            this.txtAdjustIfError.Size = new System.Drawing.Size(163, 16);
            this.txtAdjustIfError.TabIndex = 9;
            this.txtAdjustIfError.Text = "";
            // 
            // lblAdjustIfError
            // 
            this.lblAdjustIfError.AutoEllipsis = true;
            this.lblAdjustIfError.BxParallelParentField = null;
            this.lblAdjustIfError.BxPreviousField = null;
            this.lblAdjustIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAdjustIfError.Location = new System.Drawing.Point(364, 44);
            this.lblAdjustIfError.Name = "lblAdjustIfError";
            this.lblAdjustIfError.Size = new System.Drawing.Size(170, 16);
            this.lblAdjustIfError.TabIndex = 8;
            this.lblAdjustIfError.Text = "Adjust If Error >";
            // 
            // lblRelativeError
            // 
            this.lblRelativeError.AutoEllipsis = true;
            this.lblRelativeError.BxParallelParentField = null;
            this.lblRelativeError.BxPreviousField = null;
            this.lblRelativeError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblRelativeError.Location = new System.Drawing.Point(8, 64);
            this.lblRelativeError.Name = "lblRelativeError";
            this.lblRelativeError.Size = new System.Drawing.Size(170, 16);
            this.lblRelativeError.TabIndex = 4;
            this.lblRelativeError.Text = "Reject If Error (Relative) >";

            // 
            // lblRejectIfError
            // 
            this.lblRejectIfError.AutoEllipsis = true;
            this.lblRejectIfError.BxParallelParentField = null;
            this.lblRejectIfError.BxPreviousField = null;
            this.lblRejectIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblRejectIfError.Location = new System.Drawing.Point(8, 44);
            this.lblRejectIfError.Name = "lblRejectIfError";
            this.lblRejectIfError.Size = new System.Drawing.Size(170, 16);
            this.lblRejectIfError.TabIndex = 4;
            this.lblRejectIfError.Text = "Reject If Error (Constant) >";
            // 
            // txtRejectIfErrRelative
            // 
            this.txtRejectIfErrRelative.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtRejectIfErrRelative.Location = new System.Drawing.Point(180, 64);
            this.txtRejectIfErrRelative.Name = "txtRejectIfErrRelative";
            this.txtRejectIfErrRelative.Size = new System.Drawing.Size(180, 16);
            this.txtRejectIfErrRelative.TabIndex = 5;
            this.txtRejectIfErrRelative.Text = "";
            // 
            // txtRejectIfError
            // 
            this.txtRejectIfError.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtRejectIfError.Location = new System.Drawing.Point(180, 44);
            this.txtRejectIfError.Name = "txtRejectIfError";
            this.txtRejectIfError.Size = new System.Drawing.Size(180, 16);
            this.txtRejectIfError.TabIndex = 5;
            this.txtRejectIfError.Text = "";
            // 
            // lblDueDate
            // 
            this.lblDueDate.AutoEllipsis = true;
            this.lblDueDate.BxParallelParentField = null;
            this.lblDueDate.BxPreviousField = null;
            this.lblDueDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDueDate.Location = new System.Drawing.Point(8, 24);
            this.lblDueDate.Name = "lblDueDate";
            this.lblDueDate.Size = new System.Drawing.Size(170, 16);
            this.lblDueDate.TabIndex = 2;
            this.lblDueDate.Text = "Due Date";
            // 
            // txtDueDate
            // 
            this.txtDueDate.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtDueDate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtDueDate.Location = new System.Drawing.Point(180, 24);
            this.txtDueDate.Name = "txtDueDate";
            this.txtDueDate.Size = new System.Drawing.Size(519, 16);
            this.txtDueDate.TabIndex = 3;
            // 
            // lblName
            // 
            this.lblName.AutoEllipsis = true;
            this.lblName.BxParallelParentField = null;
            this.lblName.BxPreviousField = null;
            this.lblName.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblName.Location = new System.Drawing.Point(8, 4);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(170, 16);
            this.lblName.TabIndex = 0;
            this.lblName.Text = "Procedure Name";
            // 
            // txtName
            // 
            this.txtName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtName.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtName.Location = new System.Drawing.Point(180, 4);
            this.txtName.Name = "txtName";
            this.txtName.Size = new System.Drawing.Size(519, 16);
            this.txtName.TabIndex = 1;
            // 
            // txtSwAfter3
            // 
            this.txtSwAfter3.Location = new System.Drawing.Point(0, 0);
            this.txtSwAfter3.Name = "txtSwAfter3";
            this.txtSwAfter3.Size = new System.Drawing.Size(100, 20);
            this.txtSwAfter3.TabIndex = 0;

            
            // 
            // panWorkorder
            // 
            this.panWorkorder.Controls.Add(this.txtWorkorderPeriod);
            this.panWorkorder.Controls.Add(this.lblWorkOrderPeriod);
            this.panWorkorder.Controls.Add(this.txtWorkOrder);
            this.panWorkorder.Controls.Add(this.lblWorkOrder);
            this.panWorkorder.Location = new System.Drawing.Point(0, 285);
            this.panWorkorder.Name = "panWorkorder";
            this.panWorkorder.Size = new System.Drawing.Size(711, 44);
            this.panWorkorder.TabIndex = 15;
            // 
            // txtWorkorderPeriod
            // 
            this.txtWorkorderPeriod.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtWorkorderPeriod.Location = new System.Drawing.Point(177, 25);
            this.txtWorkorderPeriod.Name = "txtWorkorderPeriod";
            this.txtWorkorderPeriod.Size = new System.Drawing.Size(180, 16);
            this.txtWorkorderPeriod.TabIndex = 15;
            this.txtWorkorderPeriod.Text = "";
            // 
            // lblWorkOrderPeriod
            // 
            this.lblWorkOrderPeriod.AutoEllipsis = true;
            this.lblWorkOrderPeriod.BxParallelParentField = null;
            this.lblWorkOrderPeriod.BxPreviousField = null;
            this.lblWorkOrderPeriod.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblWorkOrderPeriod.Location = new System.Drawing.Point(8, 25);
            this.lblWorkOrderPeriod.Name = "lblWorkOrderPeriod";
            this.lblWorkOrderPeriod.Size = new System.Drawing.Size(170, 16);
            this.lblWorkOrderPeriod.TabIndex = 14;
            this.lblWorkOrderPeriod.Text = "Workorder Period";
            // 
            // txtWorkOrder
            // 
            this.txtWorkOrder.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtWorkOrder.Location = new System.Drawing.Point(177, 9);
            this.txtWorkOrder.Name = "txtWorkOrder";
            this.txtWorkOrder.Size = new System.Drawing.Size(180, 16);
            this.txtWorkOrder.TabIndex = 13;
            this.txtWorkOrder.Text = "";
            // 
            // lblWorkOrder
            // 
            this.lblWorkOrder.AutoEllipsis = true;
            this.lblWorkOrder.BxParallelParentField = null;
            this.lblWorkOrder.BxPreviousField = null;
            this.lblWorkOrder.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblWorkOrder.Location = new System.Drawing.Point(8, 6);
            this.lblWorkOrder.Name = "lblWorkOrder";
            this.lblWorkOrder.Size = new System.Drawing.Size(170, 16);
            this.lblWorkOrder.TabIndex = 12;
            this.lblWorkOrder.Text = "Workorder Number";



            //
            // CalProcedureSummaryUI
            // 
            this.BackColor = System.Drawing.SystemColors.Window;
            this.Controls.Add(this.panProcXmtr);
            this.Name = "CalProcedureSummaryUI";
            this.Size = new System.Drawing.Size(728, 430);
            this.panProcXmtr.ResumeLayout(false);
            this.panScaleError.ResumeLayout(false);
            this.panNotes.ResumeLayout(false);
            this.panNotes.PerformLayout();
            this.panWorkorder.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
    }
}
