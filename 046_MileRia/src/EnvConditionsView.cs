/*
 * Code-behind for a panel that edits the environmental conditions of a CalnRepeatResult:
 * temperatures, humidity, pressure, two groups of uncertainty variables, a note, and five free
 * texts and checks. Setting InstrumentServices fills the temperature and pressure unit combos.
 * SetFieldVisibleSettings then shows or hides rows and closes the gaps left by hidden uncertainty
 * groups. UpdateUIWithCalnRepeatData loads a run into the controls, the TextChanged handlers check
 * numeric entries as they are typed, and FillCalnResultWithDataFromUI writes the values back,
 * turning empty or unparsable entries into NaN. One temperature combo supplies the unit for every
 * temperature, and RjTempVisible carries a setting from the visibility step to the loading step.
 */
namespace MileRia {
    using ValtaRa;
    using Constants = ValtaRa.Constants;
    using ValleRo;
    using SytaFen;
    using System;
    using System.Drawing;
    using System.Windows.Forms;

    public partial class EnvConditionsView {
        /// <summary>
        /// Gets or sets the InstrumentService 
        /// </summary>
        public IInstrumentServices InstrumentServices {
            get {
                return instrumentServices;
            }
            // Assigning a non-null service fills both unit combos from its unit lists. Assigning
            // null only stores the reference and leaves the combos as they are. The units must be
            // present before a run is loaded or saved, because loading selects stored units as
            // combo items and saving casts the selected items back to MeasUnit.
            set {
                instrumentServices = value;
                if (instrumentServices != null) {
                    // Fill the Temperature Unit Combobox and set the selected index to 0
                    foreach(MeasUnit inuUnit in instrumentServices.GetMeasUnitsList(Constants.Quantities.TEMPERATURE)) {
                        // Units are added as MeasUnit objects, so each combo entry shows that
                        // object's string form, and SelectedItem can be cast straight back to
                        // MeasUnit when saving.
                        cboTemperatureUnit.Items.Add(inuUnit);
                    }

                    // The guard matters because setting SelectedIndex to 0 on an empty ComboBox
                    // throws ArgumentOutOfRangeException. With no units, the combo stays
                    // unselected.
                    if(cboTemperatureUnit.Items.Count > 0) {
                        // This selection raises SelectedIndexChanged, which writes the first
                        // unit's text onto the temperature unit labels in place of their designer
                        // text "unit".
                        cboTemperatureUnit.SelectedIndex = 0;
                    }

                    // Fill the Pressure Unit Combobox and set the selected index to 0
                    MeasUnit? kPAunit = null;
                    // While listing the pressure units, the code remembers the last unit whose
                    // UnitCode equals the KPA constant as the preferred default.
                    foreach(MeasUnit inuUnit in instrumentServices.GetMeasUnitsList(Constants.Quantities.PRESSURE)) {
                        cboPresUnit.Items.Add(inuUnit);
                        if(inuUnit.UnitCode == (int)Constants.Units.KPA) {
                            kPAunit = inuUnit;
                        }
                    }

                    // Set the selected index to kPA as default value
                    if(cboPresUnit.Items.Count > 0) {
                        if(kPAunit != null) {
                            // The remembered instance is one of the items just added, so selecting
                            // it picks its own entry.
                            cboPresUnit.SelectedItem = kPAunit;
                        }
                        // Falls back to the first pressure unit when no unit matched KPA or the
                        // match did not become the selection.
                        if(cboPresUnit.SelectedItem == null) {
                            cboPresUnit.SelectedIndex = 0;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Applies an EntrySettings profile: each row's text box, label and unit label follow a
        /// single setting flag. isSwitch hides the output calibrator row whatever the settings say.
        /// Besides visibility, this method moves the lower controls up by a fixed amount for each
        /// hidden uncertainty group, so it changes control positions as well as flags.
        /// </summary>
        internal void SetFieldVisibleSettings(EntrySettings settings, bool isSwitch, bool isScale) {
            txtEnvhumidity.Visible = settings.EnvHumiVisible;
            lblEnvhumidity.Visible = settings.EnvHumiVisible;
            lblHumidityUnit.Visible = settings.EnvHumiVisible;

            txtEnvPress.Visible = settings.EnvPressureVisible;
            lblEnvPRess.Visible = settings.EnvPressureVisible;
            // The pressure combo acts as the pressure row's unit, so it follows the pressure flag
            // together with the box and label.
            cboPresUnit.Visible = settings.EnvPressureVisible;

            // The environment temperature row has no unit label of its own. The shared temperature
            // combo sits beside it at the same height and serves as its unit.
            txtEnvTemp.Visible = settings.EnvTempVisible;
            lblEnvTemp.Visible = settings.EnvTempVisible;

            txtEnvTemp2.Visible = settings.EnvTemp2Visible;
            lblEnvTemp2.Visible = settings.EnvTemp2Visible;
            lblEnvTemp2Unit.Visible = settings.EnvTemp2Visible;

            // The device temperature unit label follows DevTempVisible, the same flag that is
            // applied to its text box and label a few lines further down.
            lblInstruTempUnit.Visible = settings.DevTempVisible;

            txtInCalTemp.Visible = settings.InCalibTempVisible;
            lblInCalTemperature.Visible = settings.InCalibTempVisible;
            lblInCalTempUnit.Visible = settings.InCalibTempVisible;

            txtInstruTemp.Visible = settings.DevTempVisible;
            lblInstruTemp.Visible = settings.DevTempVisible;

            // For a switch function, the output calibrator row is hidden regardless of
            // OutCalibTempVisible.
            if(!isSwitch) {
                txtOutCalTemp.Visible = settings.OutCalibTempVisible;
                lblOutCalTemperature.Visible = settings.OutCalibTempVisible;
                lblOutCalTempUnit.Visible = settings.OutCalibTempVisible;
            } else {
                txtOutCalTemp.Visible = false;
                lblOutCalTemperature.Visible = false;
                lblOutCalTempUnit.Visible = false;
            }

            txtRJTemp.Visible = settings.RJTempVisible;
            lblRJTemp.Visible = settings.RJTempVisible;
            lblRJTempUnit.Visible = settings.RJTempVisible;
            // Stored for UpdateUIWithCalnRepeatData, which shows the RJ row only when this flag
            // and the run's own RJ use are both true. If this method has not run, the field is
            // false and loading leaves the RJ row hidden.
            RjTempVisible = settings.RJTempVisible;

            // The shared unit combo hides only when the RJ, output calibrator, input calibrator,
            // environment and device temperature flags are all off. The test reads the setting
            // flags, so the output row being hidden by isSwitch does not count here.
            if(!settings.RJTempVisible &&
                !settings.OutCalibTempVisible &&
                !settings.InCalibTempVisible &&
                !settings.EnvTempVisible &&
                !settings.DevTempVisible) {
                // Hiding the combo keeps its selection, and saving still casts that selection for
                // every temperature.
                cboTemperatureUnit.Visible = false;

            } else {
                cboTemperatureUnit.Visible = true;
            }

            // When none of the four input uncertainty flags is set, the group is hidden and every
            // control below it moves up by the group's height plus an 8-pixel gap. With the
            // designer height of 72 that is 80 pixels: the output group goes from 276 to 196, the
            // note from 360 to 280, and the first free-text row from 444 to 364. The shifts are
            // subtracted from current positions, so they add to the output group's shift below.
            if(!(settings.InputUncertaintyVariable1Visible || settings.InputUncertaintyVariable2Visible || settings.InputUncertaintyVariable3Visible || settings.InputUncertaintyVariable4Visible)) {
                InputUncertaintyVariables.Visible = false;
                OutputUncertaintyVariables.Top -= InputUncertaintyVariables.Height + 8;
                lblNote.Top -= InputUncertaintyVariables.Height + 8;
                txtNote.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeText1.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeText2.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeText3.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeText4.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeText5.Top -= InputUncertaintyVariables.Height + 8;
                txtFreeText1.Top -= InputUncertaintyVariables.Height + 8;
                txtFreeText2.Top -= InputUncertaintyVariables.Height + 8;
                txtFreeText3.Top -= InputUncertaintyVariables.Height + 8;
                txtFreeText4.Top -= InputUncertaintyVariables.Height + 8;
                txtFreeText5.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeCheck1.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeCheck2.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeCheck3.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeCheck4.Top -= InputUncertaintyVariables.Height + 8;
                lblFreeCheck5.Top -= InputUncertaintyVariables.Height + 8;
                chkFreeCheck1.Top -= InputUncertaintyVariables.Height + 8;
                chkFreeCheck2.Top -= InputUncertaintyVariables.Height + 8;
                chkFreeCheck3.Top -= InputUncertaintyVariables.Height + 8;
                chkFreeCheck4.Top -= InputUncertaintyVariables.Height + 8;
                chkFreeCheck5.Top -= InputUncertaintyVariables.Height + 8;
            } else {
                InputUncertaintyVariables.Visible = true;
                // The four per-variable flags go to the group control, which decides on its
                // individual boxes.
                InputUncertaintyVariables.SetFields(settings.InputUncertaintyVariable1Visible, settings.InputUncertaintyVariable2Visible, settings.InputUncertaintyVariable3Visible, settings.InputUncertaintyVariable4Visible);
            }

            // The same collapse applies to the output group, which leaves the input group above it
            // in place. With both groups hidden, the note moves twice, from 360 to 280 and then to
            // 200, just below the RJ row that starts at 176.
            if(!(settings.OutputUncertaintyVariable1Visible || settings.OutputUncertaintyVariable2Visible || settings.OutputUncertaintyVariable3Visible || settings.OutputUncertaintyVariable4Visible)) {
                OutputUncertaintyVariables.Visible = false;
                lblNote.Top -= OutputUncertaintyVariables.Height + 8;
                txtNote.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeText1.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeText2.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeText3.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeText4.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeText5.Top -= OutputUncertaintyVariables.Height + 8;
                txtFreeText1.Top -= OutputUncertaintyVariables.Height + 8;
                txtFreeText2.Top -= OutputUncertaintyVariables.Height + 8;
                txtFreeText3.Top -= OutputUncertaintyVariables.Height + 8;
                txtFreeText4.Top -= OutputUncertaintyVariables.Height + 8;
                txtFreeText5.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeCheck1.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeCheck2.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeCheck3.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeCheck4.Top -= OutputUncertaintyVariables.Height + 8;
                lblFreeCheck5.Top -= OutputUncertaintyVariables.Height + 8;
                chkFreeCheck1.Top -= OutputUncertaintyVariables.Height + 8;
                chkFreeCheck2.Top -= OutputUncertaintyVariables.Height + 8;
                chkFreeCheck3.Top -= OutputUncertaintyVariables.Height + 8;
                chkFreeCheck4.Top -= OutputUncertaintyVariables.Height + 8;
                chkFreeCheck5.Top -= OutputUncertaintyVariables.Height + 8;
            } else {
                OutputUncertaintyVariables.Visible = true;
                OutputUncertaintyVariables.SetFields(settings.OutputUncertaintyVariable1Visible, settings.OutputUncertaintyVariable2Visible, settings.OutputUncertaintyVariable3Visible, settings.OutputUncertaintyVariable4Visible);
            }

            // Hidden note, free-text and check rows keep their positions, so unlike the
            // uncertainty groups their space stays empty.
            txtNote.Visible = settings.CalNoteVisible;
            lblNote.Visible = settings.CalNoteVisible;

            // Repeat UF
            txtFreeText1.Visible = settings.FreeText1Visible;
            lblFreeText1.Visible = settings.FreeText1Visible;

            txtFreeText2.Visible = settings.FreeText2Visible;
            lblFreeText2.Visible = settings.FreeText2Visible;

            txtFreeText3.Visible = settings.FreeText3Visible;
            lblFreeText3.Visible = settings.FreeText3Visible;

            txtFreeText4.Visible = settings.FreeText4Visible;
            lblFreeText4.Visible = settings.FreeText4Visible;

            txtFreeText5.Visible = settings.FreeText5Visible;
            lblFreeText5.Visible = settings.FreeText5Visible;

            chkFreeCheck1.Visible = settings.FreeCheck1Visible;
            lblFreeCheck1.Visible = settings.FreeCheck1Visible;

            chkFreeCheck2.Visible = settings.FreeCheck2Visible;
            lblFreeCheck2.Visible = settings.FreeCheck2Visible;

            chkFreeCheck3.Visible = settings.FreeCheck3Visible;
            lblFreeCheck3.Visible = settings.FreeCheck3Visible;

            chkFreeCheck4.Visible = settings.FreeCheck4Visible;
            lblFreeCheck4.Visible = settings.FreeCheck4Visible;

            chkFreeCheck5.Visible = settings.FreeCheck5Visible;
            lblFreeCheck5.Visible = settings.FreeCheck5Visible;
        }

        /// <summary>
        /// Copies every editable value back into repeatResult; a null argument is ignored. Each
        /// numeric box becomes a QuantityValue. Empty text gives a NaN value, and text that makes
        /// the Value constructor throw also gives NaN, so a bad entry never stops the save.
        /// Humidity is always stored in Unit.Percent, pressure in the pressure combo's unit, and
        /// every temperature in the shared temperature combo's unit.
        /// </summary>
        internal void FillCalnResultWithDataFromUI(CalnRepeatResult repeatResult) {
            if(repeatResult == null) return;

            try {
                // Only null or zero-length text counts as empty. Text made only of spaces is
                // passed to the Value constructor and ends as whatever that gives, or as NaN
                // through the catch.
                if((txtEnvhumidity.Text == null) || (txtEnvhumidity.Text.Length < 1)) {
                    repeatResult.EnviHumidity = new QuantityValue(Unit.Percent, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                } else {
                    // Humidity takes Unit.Percent whatever unit the loaded run carried, since
                    // loading restores only the number.
                    repeatResult.EnviHumidity = new QuantityValue(Unit.Percent, new Value(txtEnvhumidity.Text, Value.UseAwayFromZeroRounding));
                }
            } catch {
                repeatResult.EnviHumidity = new QuantityValue(Unit.Percent, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
            }

            try {
                if((txtEnvTemp.Text == null) || (txtEnvTemp.Text.Length < 1)) {
                    // All temperatures take the unit selected in the shared temperature combo box
                    // at save time; loading a run selects the run's unit there.
                    repeatResult.EnviTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                } else {
                    repeatResult.EnviTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtEnvTemp.Text, Value.UseAwayFromZeroRounding));
                }
            } catch {
                repeatResult.EnviTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
            }

            try {
                if((txtEnvTemp2.Text == null) || (txtEnvTemp2.Text.Length < 1)) {
                    repeatResult.EnviTemp2 = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                } else {
                    repeatResult.EnviTemp2 = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtEnvTemp2.Text, Value.UseAwayFromZeroRounding));
                }
            } catch {
                repeatResult.EnviTemp2 = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
            }

            try {
                if((txtInstruTemp.Text == null) || (txtInstruTemp.Text.Length < 1)) {
                    repeatResult.InstruTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                } else {
                    repeatResult.InstruTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtInstruTemp.Text, Value.UseAwayFromZeroRounding));
                }
            } catch {
                repeatResult.InstruTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
            }

            try {
                if((txtRJTemp.Text == null) || (txtRJTemp.Text.Length < 1)) {
                    repeatResult.RJTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                } else {
                    repeatResult.RJTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtRJTemp.Text, Value.UseAwayFromZeroRounding));
                }

            } catch {
                repeatResult.RJTemp = new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
            }

            // The calibrator temperatures reuse the public getters below, which follow the same
            // empty-or-throwing-to-NaN rule with the shared temperature unit.
            repeatResult.InCalibratorTemp = InCalibratorTemperature;
            repeatResult.OutCalibratorTemp = OutCalibratorTemperature;

            try {
                if((txtEnvPress.Text == null) || (txtEnvPress.Text.Length < 1)) {
                    // Uses the pressure combo's selection, which after loading is the run's stored
                    // pressure unit whenever EnviPressure was non-null.
                    repeatResult.EnviPressure = new QuantityValue((MeasUnit)cboPresUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                } else {
                    repeatResult.EnviPressure = new QuantityValue((MeasUnit)cboPresUnit.SelectedItem, new Value(txtEnvPress.Text, Value.UseAwayFromZeroRounding));
                }
            } catch {
                repeatResult.EnviPressure = new QuantityValue((MeasUnit)cboPresUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
            }

            // Free texts, checks and the note are copied as they stand, with no checks.
            repeatResult.RepeatUFText1 = txtFreeText1.Text;
            repeatResult.RepeatUFText2 = txtFreeText2.Text;
            repeatResult.RepeatUFText3 = txtFreeText3.Text;
            repeatResult.RepeatUFText4 = txtFreeText4.Text;
            repeatResult.RepeatUFText5 = txtFreeText5.Text;
            repeatResult.RepeatUFCheck1 = chkFreeCheck1.Checked;
            repeatResult.RepeatUFCheck2 = chkFreeCheck2.Checked;
            repeatResult.RepeatUFCheck3 = chkFreeCheck3.Checked;
            repeatResult.RepeatUFCheck4 = chkFreeCheck4.Checked;
            repeatResult.RepeatUFCheck5 = chkFreeCheck5.Checked;

            repeatResult.CalNote = txtNote.Text;

            // Uncertainties are written into the UncertaintyVariable objects the result already
            // holds, so repeatResult.InputUncertainty and OutputUncertainty must be non-null here.
            repeatResult.InputUncertainty.Uncertainty1 = UncertaintyVariableValue(this.InputUncertaintyVariables.txtUncert1);
            repeatResult.InputUncertainty.Uncertainty2 = UncertaintyVariableValue(this.InputUncertaintyVariables.txtUncert2);
            repeatResult.InputUncertainty.Uncertainty3 = UncertaintyVariableValue(this.InputUncertaintyVariables.txtUncert3);
            repeatResult.InputUncertainty.Uncertainty4 = UncertaintyVariableValue(this.InputUncertaintyVariables.txtUncert4);

            repeatResult.OutputUncertainty.Uncertainty1 = UncertaintyVariableValue(this.OutputUncertaintyVariables.txtUncert1);
            repeatResult.OutputUncertainty.Uncertainty2 = UncertaintyVariableValue(this.OutputUncertaintyVariables.txtUncert2);
            repeatResult.OutputUncertainty.Uncertainty3 = UncertaintyVariableValue(this.OutputUncertaintyVariables.txtUncert3);
            repeatResult.OutputUncertainty.Uncertainty4 = UncertaintyVariableValue(this.OutputUncertaintyVariables.txtUncert4);
        }

        /// <summary>
        /// Turns one uncertainty text box into a Value. Empty text gives NaN whether or not the box
        /// is visible. Other text is parsed with away-from-zero rounding, and any exception from
        /// parsing gives NaN. A hidden box that still holds text is therefore parsed like a visible
        /// one.
        /// </summary>
        private Value UncertaintyVariableValue(TextBox UncertVariableCtrl) {
            try {
                if(!UncertVariableCtrl.Visible) {
                    if((UncertVariableCtrl.Text == null) || (UncertVariableCtrl.Text.Length < 1)) {
                        return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                    }
                }

                if((UncertVariableCtrl.Text == null) || (UncertVariableCtrl.Text.Length < 1)) {
                    return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
                } else {
                    return new Value(UncertVariableCtrl.Text, Value.UseAwayFromZeroRounding);
                }
            } catch {
                return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
            }
        }

        /// <summary>
        /// Update this view to the specified calibration calculation repeat.
        /// </summary>
        /// <param name="repeatResult">Calibration calculation repeat.  A value of null is allowed.</param>
        /// <param name="instruFunc">Information of the Instrument Function currently choosed.</param>
        internal void UpdateUIWithCalnRepeatData(CalnRepeatResult repeatResult, InstrumentFunction instruFunc) {
            _repeatResult = repeatResult;
            // A null run blanks all numeric boxes, hides the RJ row, and resets both uncertainty
            // groups with an empty unit text. It returns before instruFunc is used, so instruFunc
            // may be null only in this case.
            if(repeatResult == null) {
                txtNote.Text = "";
                txtEnvTemp.Text = "";
                txtEnvTemp2.Text = "";
                txtEnvPress.Text = "";
                txtEnvhumidity.Text = "";
                txtInstruTemp.Text = "";
                txtInCalTemp.Text = "";
                txtOutCalTemp.Text = "";
                txtRJTemp.Text = "";

                lblRJTemp.Visible = false;
                txtRJTemp.Visible = false;
                lblRJTempUnit.Visible = false;
                InputUncertaintyVariables.ResetFields();
                InputUncertaintyVariables.SetUnit("");
                OutputUncertaintyVariables.ResetFields();
                OutputUncertaintyVariables.SetUnit("");
                return;
            }

            txtNote.Text = repeatResult.CalNote;

            // A null quantity clears the text box, so no value from the previously shown run
            // stays on screen. The unit combos show the units the run was stored with (all its
            // temperatures share one), so saving it again keeps them.
            if(repeatResult.EnviTemp != null) {
                // Writing Text fires txtEnvTemp_TextChanged, so a stored value whose string the
                // Value constructor judges illegal is cleared as it is shown.
                txtEnvTemp.Text = repeatResult.EnviTemp.Value.ToString();
                // When this changes the selection, it raises SelectedIndexChanged, which relabels
                // the other temperature unit labels with the stored unit.
                cboTemperatureUnit.SelectedItem = repeatResult.EnviTemp.Unit;
            } else {
                txtEnvTemp.Text = "";
            }

            // EnviTemp2 and the other temperatures do not touch the combo. If EnviTemp is null,
            // the combo keeps the selection it already had.
            if(repeatResult.EnviTemp2 != null) {
                txtEnvTemp2.Text = repeatResult.EnviTemp2.Value.ToString();
            } else {
                txtEnvTemp2.Text = "";
            }

            // Pressure has its own combo, so its unit is restored independently of the temperature
            // unit.
            if(repeatResult.EnviPressure != null) {
                txtEnvPress.Text = repeatResult.EnviPressure.Value.ToString();
                cboPresUnit.SelectedItem = repeatResult.EnviPressure.Unit;
            } else {
                txtEnvPress.Text = "";
            }

            // Humidity has a fixed % label and no unit to restore.
            if(repeatResult.EnviHumidity != null) {
                txtEnvhumidity.Text = repeatResult.EnviHumidity.Value.ToString();
            } else {
                txtEnvhumidity.Text = "";
            }

            if(repeatResult.InstruTemp != null) {
                txtInstruTemp.Text = repeatResult.InstruTemp.Value.ToString();
            } else {
                txtInstruTemp.Text = "";
            }

            if(repeatResult.InCalibratorTemp != null) {
                txtInCalTemp.Text = repeatResult.InCalibratorTemp.Value.ToString();
            } else {
                txtInCalTemp.Text = "";
            }

            if(repeatResult.OutCalibratorTemp != null) {
                txtOutCalTemp.Text = repeatResult.OutCalibratorTemp.Value.ToString();
            } else {
                txtOutCalTemp.Text = "";
            }

            if(repeatResult.RJTemp != null) {
                txtRJTemp.Text = repeatResult.RJTemp.Value.ToString();
            } else {
                txtRJTemp.Text = "";
            }

            // The RJ row appears only when the run reports RJ in use and SetFieldVisibleSettings
            // last enabled it. This overrides the RJ visibility that method set.
            if(repeatResult.IsRjInUse() && RjTempVisible) {
                lblRJTemp.Visible = true;
                txtRJTemp.Visible = true;
                lblRJTempUnit.Visible = true;
            } else {
                lblRJTemp.Visible = false;
                txtRJTemp.Visible = false;
                lblRJTempUnit.Visible = false;
            }

            // instruFunc must be non-null from here on. For a scale function, the two calibrator
            // temperature rows are relabelled as weight set temperatures; otherwise they get the
            // calibrator names again, so loading a run of another function restores them. Each
            // lookup passes a key and, as the second argument, the wording to show by default.
            if(instruFunc.IsScale()) {
                this.lblInCalTemperature.Text = TalbedexLang.LangMan.GetuniversalText("WeightSetBeforeTemp", "Weight Set Temperature");
                this.lblOutCalTemperature.Text = TalbedexLang.LangMan.GetuniversalText("WeightSetAfterTemp", "Weight Set Temperature 2");
            } else {
                this.lblInCalTemperature.Text = TalbedexLang.LangMan.GetuniversalText("InputCalibratorTemp", "Input Calibrator Temperature");
                this.lblOutCalTemperature.Text = TalbedexLang.LangMan.GetuniversalText("OutputCalibratorTemp", "Output Calibrator Temperature");
            }

            // For a switch, the groups are titled as set and reset point uncertainties, and both
            // take the unit of instruFunc.Input. Other functions give the output group the unit of
            // instruFunc.Output.
            if(instruFunc.IsSwitch() == false) {
                InputUncertaintyVariables.Title = TalbedexLang.LangMan.GetuniversalText("INPUTUNCERTAINTY", "Input Uncertainties");
                InputUncertaintyVariables.SetUnit(instruFunc.Input.Unit.ToString());
                OutputUncertaintyVariables.Title = TalbedexLang.LangMan.GetuniversalText("OUTPUTUNCERTAINTY", "Output Uncertainties");
                OutputUncertaintyVariables.SetUnit(instruFunc.Output.Unit.ToString());
            } else {
                InputUncertaintyVariables.Title = TalbedexLang.LangMan.GetuniversalText("SETUNCERTAINTY", "Set Point Uncertainties");
                InputUncertaintyVariables.SetUnit(instruFunc.Input.Unit.ToString());
                OutputUncertaintyVariables.Title = TalbedexLang.LangMan.GetuniversalText("RESETTUNCERTAINTY", "Reset Point Uncertainties");
                OutputUncertaintyVariables.SetUnit(instruFunc.Input.Unit.ToString());
            }

            // Illegal values clear the box instead of showing an invalid number.
            if(repeatResult.InputUncertainty.Uncertainty1.IsIllegalValue == false) {
                // The stored uncertainties are read without null checks, so on any non-null run
                // both uncertainty objects and their four values must be present.
                InputUncertaintyVariables.txtUncert1.Text = repeatResult.InputUncertainty.Uncertainty1.ToString();
            } else {
                InputUncertaintyVariables.txtUncert1.Text = "";
            }
            if(repeatResult.InputUncertainty.Uncertainty2.IsIllegalValue == false) {
                InputUncertaintyVariables.txtUncert2.Text = repeatResult.InputUncertainty.Uncertainty2.ToString();
            } else {
                InputUncertaintyVariables.txtUncert2.Text = "";
            }
            if(repeatResult.InputUncertainty.Uncertainty3.IsIllegalValue == false) {
                InputUncertaintyVariables.txtUncert3.Text = repeatResult.InputUncertainty.Uncertainty3.ToString();
            } else {
                InputUncertaintyVariables.txtUncert3.Text = "";
            }
            if(repeatResult.InputUncertainty.Uncertainty4.IsIllegalValue == false) {
                InputUncertaintyVariables.txtUncert4.Text = repeatResult.InputUncertainty.Uncertainty4.ToString();
            } else {
                InputUncertaintyVariables.txtUncert4.Text = "";
            }

            if(repeatResult.OutputUncertainty.Uncertainty1.IsIllegalValue == false) {
                OutputUncertaintyVariables.txtUncert1.Text = repeatResult.OutputUncertainty.Uncertainty1.ToString();
            } else {
                OutputUncertaintyVariables.txtUncert1.Text = "";
            }
            if(repeatResult.OutputUncertainty.Uncertainty2.IsIllegalValue == false) {
                OutputUncertaintyVariables.txtUncert2.Text = repeatResult.OutputUncertainty.Uncertainty2.ToString();
            } else {
                OutputUncertaintyVariables.txtUncert2.Text = "";
            }
            if(repeatResult.OutputUncertainty.Uncertainty3.IsIllegalValue == false) {
                OutputUncertaintyVariables.txtUncert3.Text = repeatResult.OutputUncertainty.Uncertainty3.ToString();
            } else {
                OutputUncertaintyVariables.txtUncert3.Text = "";
            }
            if(repeatResult.OutputUncertainty.Uncertainty4.IsIllegalValue == false) {
                OutputUncertaintyVariables.txtUncert4.Text = repeatResult.OutputUncertainty.Uncertainty4.ToString();
            } else {
                OutputUncertaintyVariables.txtUncert4.Text = "";
            }

            // Repeat UF
            txtFreeText1.Text = repeatResult.RepeatUFText1;
            txtFreeText2.Text = repeatResult.RepeatUFText2;
            txtFreeText3.Text = repeatResult.RepeatUFText3;
            txtFreeText4.Text = repeatResult.RepeatUFText4;
            txtFreeText5.Text = repeatResult.RepeatUFText5;
            // Free texts and check states are restored last. None of these controls has a
            // validating handler, so they show exactly what the run holds.
            chkFreeCheck1.Checked = repeatResult.RepeatUFCheck1;
            chkFreeCheck2.Checked = repeatResult.RepeatUFCheck2;
            chkFreeCheck3.Checked = repeatResult.RepeatUFCheck3;
            chkFreeCheck4.Checked = repeatResult.RepeatUFCheck4;
            chkFreeCheck5.Checked = repeatResult.RepeatUFCheck5;
        }

        /// <summary>
        /// Copies the selected unit's display text onto every temperature unit label except the
        /// environment row's, where the combo itself shows the unit. It runs for user choices and
        /// for selections made in code, such as index 0 on fill or the stored unit on load.
        /// </summary>
        private void cboTemperatureUnit_SelectedIndexChanged(object sender, EventArgs e) {
            lblEnvTemp2Unit.Text = cboTemperatureUnit.Text;
            lblInstruTempUnit.Text = cboTemperatureUnit.Text;
            lblInCalTempUnit.Text = cboTemperatureUnit.Text;
            lblOutCalTempUnit.Text = cboTemperatureUnit.Text;
            lblRJTempUnit.Text = cboTemperatureUnit.Text;
        }

        /// <summary>
        /// Checks the device temperature on every text change. A lone "-" is let through so that a
        /// negative number can be typed. Any other text that Value marks illegal empties the box.
        /// Text that makes Value throw shows the exception message in a warning box and empties it.
        /// Emptying the box raises TextChanged again, so this handler runs once more on the empty
        /// string.
        /// </summary>
        private void txtInstruTemp_TextChanged(object sender, EventArgs e) {
            try {
                if(txtInstruTemp.Text.Length == 1 && txtInstruTemp.Text == "-") {
                    // do nothing
                } else if(new Value(txtInstruTemp.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtInstruTemp.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtInstruTemp.Text = "";
            }
        }

        /// <summary>
        /// Applies the same check as the device temperature handler, including the lone "-"
        /// allowance, to the input calibrator temperature.
        /// </summary>
        private void txtInCalTemp_TextChanged(object sender, EventArgs e) {
            try {
                if(txtInCalTemp.Text.Length == 1 && txtInCalTemp.Text == "-") {
                    // do nothing
                } else if(new Value(txtInCalTemp.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtInCalTemp.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtInCalTemp.Text = "";
            }
        }

        /// <summary>
        /// Applies the same check to the output calibrator temperature. This also runs when a
        /// loaded value is written into the box.
        /// </summary>
        private void txtOutCalTemp_TextChanged(object sender, EventArgs e) {
            try {
                if(txtOutCalTemp.Text.Length == 1 && txtOutCalTemp.Text == "-") {
                    // do nothing
                } else if(new Value(txtOutCalTemp.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtOutCalTemp.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtOutCalTemp.Text = "";
            }
        }

        /// <summary>
        /// Applies the same check to the environment temperature box beside the shared unit combo.
        /// </summary>
        private void txtEnvTemp_TextChanged(object sender, EventArgs e) {

            try {
                if(txtEnvTemp.Text.Length == 1 && txtEnvTemp.Text == "-") {
                    // do nothing
                } else if(new Value(txtEnvTemp.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtEnvTemp.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEnvTemp.Text = "";
            }
        }

        /// <summary>
        /// Applies the same check to the second environment temperature.
        /// </summary>
        private void txtEnvTemp2_TextChanged(object sender, EventArgs e) {

            try {
                if(txtEnvTemp2.Text.Length == 1 && txtEnvTemp2.Text == "-") {
                    // do nothing
                } else if(new Value(txtEnvTemp2.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtEnvTemp2.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEnvTemp2.Text = "";
            }
        }

        /// <summary>
        /// Humidity has no lone "-" allowance, so a leading minus goes straight to Value and is
        /// judged like any other text.
        /// </summary>
        private void txtEnvhumidity_TextChanged(object sender, EventArgs e) {
            try {
                if(new Value(txtEnvhumidity.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtEnvhumidity.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEnvhumidity.Text = "";
            }
        }

        /// <summary>
        /// Pressure uses the same check, including the lone "-" allowance.
        /// </summary>
        private void txtEnvPress_TextChanged(object sender, EventArgs e) {
            try {
                if(txtEnvPress.Text.Length == 1 && txtEnvPress.Text == "-") {
                    // do nothing
                } else if(new Value(txtEnvPress.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtEnvPress.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEnvPress.Text = "";
            }
        }

        /// <summary>
        /// The RJ box uses the same check. It runs even while the RJ row is hidden, because loading
        /// writes its text either way.
        /// </summary>
        private void txtRJTemp_TextChanged(object sender, EventArgs e) {
            try {
                if(txtRJTemp.Text.Length == 1 && txtRJTemp.Text == "-") {
                    // do nothing
                } else if(new Value(txtRJTemp.Text, Value.UseAwayFromZeroRounding).IsIllegalValue) {
                    txtRJTemp.Text = "";
                }
            } catch(Exception except) {
                MessageBox.Show(this, except.Message, TalbedexLang.LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtRJTemp.Text = "";
            }
        }

        /// <summary>
        /// Gets the Input Calibrator Temperature Value
        /// </summary>
        public QuantityValue InCalibratorTemperature {
            // Builds a fresh QuantityValue on each read from the box and the shared temperature
            // unit. Empty text or a parse exception gives NaN, and the text is read even when the
            // row is hidden.
            get {
                try {
                    if((txtInCalTemp.Text == null) || (txtInCalTemp.Text.Length < 1)) {
                        return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                    } else {
                        return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtInCalTemp.Text, Value.UseAwayFromZeroRounding));
                    }
                } catch {
                    return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                }
            }
        }

        /// <summary>
        /// Gets the RJ Temperature Value
        /// </summary>
        public QuantityValue RjTemperature {
            // Reads the RJ box whether or not the RJ row is visible, so text left from a loaded
            // run still yields a value.
            get {
                try {
                    if((txtRJTemp.Text == null) || (txtRJTemp.Text.Length < 1)) {
                        return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                    } else {
                        return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtRJTemp.Text, Value.UseAwayFromZeroRounding));
                    }
                } catch {
                    return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                }
            }
        }

        /// <summary>
        /// Gets the Output Calibrator Temperature Value
        /// </summary>
        public QuantityValue OutCalibratorTemperature {
            // Same rules as InCalibratorTemperature, applied to the output calibrator box. For a
            // switch that box is hidden, but it is still read.
            get {
                try {
                    if((txtOutCalTemp.Text == null) || (txtOutCalTemp.Text.Length < 1)) {
                        return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                    } else {
                        return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(txtOutCalTemp.Text, Value.UseAwayFromZeroRounding));
                    }
                } catch {
                    return new QuantityValue((MeasUnit)cboTemperatureUnit.SelectedItem, new Value(Double.NaN, Value.UseAwayFromZeroRounding));
                }
            }
        }

        /// <summary>
        /// Gets the input Uncertatinty Variable
        /// </summary>
        public UncertaintyVariable InputUncertainty {
            // Builds a new UncertaintyVariable from the four input boxes on each read.
            // UncertaintyVariableValue already turns parse failures into NaN, so a null result
            // comes only from an exception outside the parsing.
            get {
                UncertaintyVariable ret;

                try {
                    ret = new UncertaintyVariable();
                    ret.Uncertainty1 = UncertaintyVariableValue(InputUncertaintyVariables.txtUncert1);
                    ret.Uncertainty2 = UncertaintyVariableValue(InputUncertaintyVariables.txtUncert2);
                    ret.Uncertainty3 = UncertaintyVariableValue(InputUncertaintyVariables.txtUncert3);
                    ret.Uncertainty4 = UncertaintyVariableValue(InputUncertaintyVariables.txtUncert4);
                } catch {
                    ret = null;
                }
                return ret;
            }
        }

        /// <summary>
        /// Gets the output Uncertatinty Variable
        /// </summary>
        public UncertaintyVariable OutputUncertainty {
            // The output counterpart of InputUncertainty: it reads the output group's four boxes
            // with the same NaN and null rules.
            get {
                UncertaintyVariable ret;

                try {
                    ret = new UncertaintyVariable();
                    ret.Uncertainty1 = UncertaintyVariableValue(OutputUncertaintyVariables.txtUncert1);
                    ret.Uncertainty2 = UncertaintyVariableValue(OutputUncertaintyVariables.txtUncert2);
                    ret.Uncertainty3 = UncertaintyVariableValue(OutputUncertaintyVariables.txtUncert3);
                    ret.Uncertainty4 = UncertaintyVariableValue(OutputUncertaintyVariables.txtUncert4);
                } catch {
                    ret = null;
                }
                return ret;
            }
        }
    }
}
