/*
 * Shows the end-of-calibration summary for one repeat. Its headline gives the phase, completeness,
 * pass or fail and adjust advice, followed by the largest errors found. ShowDialog(repeat,
 * procedure) stores both, sets the caption and fills the labels through SetTexts before opening
 * the form modally. Which error rows appear depends on the procedure's instrument function: scale
 * shows one row, switch shows set and reset errors, and any other function shows display error
 * plus most significant error in units and as percent of limit. All texts come from LangMan with
 * English fallbacks.
 */
using System;
using System.Windows.Forms;
using JalriZo;
using TalbedexLang;
using ValtaRa;
using Constants = ValtaRa.Constants;
using SytaFen;
using AlmeTor;
using Form = JalriZo.Form;

namespace MileRia
{
    public partial class frmPassFailDialog : Form
    {
        private CalnRepeatResult _repeat;
        private CalnProcedure _procedure;
        private Helpers _helper;

        public frmPassFailDialog()
        {
            InitializeComponent();
            _helper = new Helpers();
        }

        /// <summary>
        /// Hides the base ShowDialog with a void overload; the labels are all filled before the
        /// parameterless ShowDialog call at the end opens the form modally.
        /// </summary>
        public void ShowDialog(CalnRepeatResult repeat, CalnProcedure procedure)
        {
            _repeat = repeat;
            _procedure = procedure;

            SetCaption();

            try
            {
                SetTexts();
            }
            catch (ArgumentException)
            {
                // Result points do not match the instrument function; skip the dialog rather than crash.
                return;
            }

            this.ShowDialog();
        }

        private void SetCaption()
        {
            this.Text = LangMan.GetuniversalText("calibrationCompleted", "Calibration Completed");
        }

        private void SetTexts()
        {
            // These rows start hidden when the limits are not a combined error; the switch branch
            // turns them back on, while the last branch leaves this choice as it is.
            if (!_procedure.ErrLimits.IsCombinedError())
            {
                lblMostSignificantErrorUnit.Visible = false;
                lblMostSignificantErrorUnitValue.Visible = false;
            }

            string maxFoundErrorText = LangMan.GetuniversalText("maxFoundErrorText", "Max Found Error");
            string mostSignificantErrorText = LangMan.GetuniversalText("mostSignificantErrorText", "Most Significant Error");
            string errorTypeUnit = _helper.GetErrTypeUnit(_procedure.InstruFunction);
            string percentOfLimit = LangMan.GetuniversalText("percent_of_limit", "% of limit");

            // If the phase is neither As Found nor As Left, the designer text of lblResult stays
            // and the suffixes below are appended to it.
            if (_repeat.CalnPhase == Constants.CalnPhases.AsFound)
            {
                lblResult.Text = LangMan.GetuniversalText("ManEntryAsFound", "As Found");
            }
            else if (_repeat.CalnPhase == Constants.CalnPhases.AsLeft)
            {
                lblResult.Text = LangMan.GetuniversalText("ManEntryAsLeft", "As Left");
            }


            // Each suffix is added only when its translated text is non-empty, so a translation
            // set to empty suppresses it. Example with default texts: As Left, incomplete, passed
            // with PassedAdjust gives "As Left, Incomplete - PASSED, ADJUST".
            if (_repeat.ResultPoints.IncompleteCalibration(false, _repeat.RepeatType) && LangMan.GetuniversalText("Repeat_incomplete", "Incomplete").Length > 0)
            {
                lblResult.Text += ", " + LangMan.GetuniversalText("Repeat_incomplete", "Incomplete");
            }
            if (_repeat.Passed)
            {
                lblResult.Text += " - " + LangMan.GetuniversalText("grid_passed_text", "PASSED");
                if (_repeat.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedAdjust && LangMan.GetuniversalText("adjust_text", "ADJUST").Length > 0)
                {
                    lblResult.Text += ", " + LangMan.GetuniversalText("adjust_text", "ADJUST");
                }
                else if (_repeat.AdditionalErrorStatus == Constants.AdditionalErrorStatuses.PassedDoNotAdjust && LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST").Length > 0)
                {
                    lblResult.Text += ", " + LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST");
                }
            }
            else
            {
                lblResult.Text += " - " + LangMan.GetuniversalText("grid_failed_text", "FAILED");
            }

            // Each branch first checks that ResultPoints is the list type it casts to, throwing
            // ArgumentException otherwise, which ShowDialog catches.
            if (_procedure.InstruFunction.IsScale())
            {
                if (!(_repeat.ResultPoints is ResultPointsListScale))
                {
                    throw new ArgumentException("_result.InstruFunction.ResultPoints");
                }

                lblMaxFoundError.Text = maxFoundErrorText + ":";
                // For a repeatability repeat with the USP41 test enabled, the value is shown as
                // percent of load instead of in the error type unit; _procedure is cast to
                // CalnProcedureScale for this check.
                if (_repeat.RepeatType == Constants.RepeatTypes.Repeatability && ((CalnProcedureScale)_procedure).USP41RepeatabilityTest)
                {
                    lblMaxFoundErrorValue.Text = ((ResultPointsListScale)_repeat.ResultPoints).ScaleUSP41RepeatabilityMaxAccuracyError.ToString() + " " + LangMan.GetuniversalText("percent_of_load", "% of load");
                }
                else
                {
                    lblMaxFoundErrorValue.Text = ((ResultPointsListScale)_repeat.ResultPoints).MaxDispError.ToString() + " " + errorTypeUnit;
                }
                // Scale results show only the maximum error row.
                lblMostSignificantErrorUnit.Visible = false;
                lblMostSignificantErrorUnitValue.Visible = false;
                lblMostSignificantErrorLimit.Visible = false;
                lblMostSignificantErrorLimitValue.Visible = false;
            }
            else if (_procedure.InstruFunction.IsSwitch())
            {
                if (!(_repeat.ResultPoints is ResultPointsListSwitch))
                {
                    throw new ArgumentException("_result.InstruFunction.ResultPoints");
                }

                // Switch results reuse the second row's labels for the reset deviation and hide
                // the third row.
                maxFoundErrorText = LangMan.GetuniversalText("maxFoundSetErrorText", "Max Found Set Error");
                mostSignificantErrorText = LangMan.GetuniversalText("mostFoundResetErrorText", "Max Found Reset Error");
                lblMaxFoundError.Text = maxFoundErrorText + ":";
                lblMaxFoundErrorValue.Text = ((ResultPointsListSwitch)_repeat.ResultPoints).MaxSetDeviation.ToString() + " " + errorTypeUnit;
                lblMostSignificantErrorUnit.Text = mostSignificantErrorText + ":";
                lblMostSignificantErrorUnitValue.Text = ((ResultPointsListSwitch)_repeat.ResultPoints).MaxResetDeviation.ToString() + " " + errorTypeUnit;
                lblMostSignificantErrorUnit.Visible = true;
                lblMostSignificantErrorUnitValue.Visible = true;
                lblMostSignificantErrorLimit.Visible = false;
                lblMostSignificantErrorLimitValue.Visible = false;
            }
            else
            {
                if (!(_repeat.ResultPoints is ResultPointsListXmtr))
                {
                    throw new ArgumentException("_result.InstruFunction.ResultPoints");
                }
                lblMaxFoundError.Text = maxFoundErrorText + ":";
                lblMaxFoundErrorValue.Text = ((ResultPointsListXmtr)_repeat.ResultPoints).MaxDispError.ToString() + " " + errorTypeUnit;
                lblMostSignificantErrorUnit.Text = mostSignificantErrorText + ":" ;
                // Both significant-error values go through GetValueAsString, while the display
                // error on the line above is printed directly.
                lblMostSignificantErrorUnitValue.Text = GetValueAsString(((ResultPointsListXmtr)_repeat.ResultPoints).MaxSignificantError) + " " + errorTypeUnit;
                lblMostSignificantErrorLimit.Text = mostSignificantErrorText + ":";
                lblMostSignificantErrorLimitValue.Text = GetValueAsString(((ResultPointsListXmtr)_repeat.ResultPoints).MaxSignificantErrorPercentOfLimit) + " " + percentOfLimit;
            }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            Close();
        }

        // Shows zero when the value holds no reading (MinValue)
        private static string GetValueAsString(Value val)
        {
            // Compares RawReading exactly with double.MinValue; any other value, including
            // negatives, is formatted by the value's own ToString.
            if (val.RawReading == double.MinValue)
            {
                return ((double) 0).ToString();
            }
            else
            {
                return val.ToString();
            }
        }
    }
}
