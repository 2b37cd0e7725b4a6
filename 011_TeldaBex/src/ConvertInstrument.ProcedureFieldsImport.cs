/*
 * Copies the settings of an imported procedure description onto an existing calibration procedure
 * object. Some fields are overwritten and others are kept when the source leaves them empty.
 * Control runs top to bottom: notes and user-defined fields, then recommended references turned
 * into calibrator entries, then one branch chosen by the source's runtime type (transmitter,
 * switch, weighing or checklist; anything else throws), and finally the calibration interval, due
 * date, repeat counts and work-order data. The target is changed in place, so a throw part-way
 * leaves it partly updated. Several steps read target values before replacing them, such as
 * existing calibration points, their reference role and the current interval, so the order of
 * statements matters.
 */
using System;
using System.Collections;
using ValtaRa;
using TalbedexLang;
using ValleRo;
using SelsaRel;
using DordaLixInterface;
using Constants = ValtaRa.Constants;
using Value = ValtaRa.Value;
using Calibrator = ValtaRa.Calibrator;
using System.Collections.Generic;

namespace TeldaBex
{
    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Fills cp from ciProcedureBase and uses instrumentServices only to ask which user-defined
        /// fields are visible. The weighing and checklist branches reach cp through 'as' casts with
        /// no type check, so cp must already be a CalnProcedureScale or a CalnProcedureCheckList
        /// there. The transmitter and switch branches accept a plain CalnProcedure and then set
        /// only the common error limits. For those three branches cp.InstruFunction, with its
        /// Input, Output, ranges and error calculation, must already be set, because limits and
        /// point conversions read it.
        /// </summary>
        private static void GetProcedureFields(IInstrumentServices instrumentServices, CalnProcedure cp, DordaLixInterface.ProcedureBase ciProcedureBase)
        {
            // Each note is copied only when the source holds one. A null note keeps the text
            // already on cp, while an empty string does replace it.
            if (ciProcedureBase.BeforeCalibrationNote != null)
                cp.BeforeCalnNote = ciProcedureBase.BeforeCalibrationNote;

            if (ciProcedureBase.AdjustmentNote != null)
                cp.AdjustmentNote = ciProcedureBase.AdjustmentNote;

            if (ciProcedureBase.AfterCalibrationNote != null)
                cp.AfterCalnNote = ciProcedureBase.AfterCalibrationNote;

            // objValue holds the raw value of whichever user-defined entry is being read, and each
            // block below overwrites it before use. The whole block is skipped when the source has
            // no user-defined collection or it is empty, so all ten fields then keep their current
            // values on cp.
            object objValue;
            //User defined texts and checkboxes
            if (ciProcedureBase.UserDefinedFields != null && ciProcedureBase.UserDefinedFields.Count > 0)
            {
                // Each target field is written only when the host reports it visible, so hidden
                // fields keep their current value on cp. Source entries are looked up by number:
                // numbers 1 to 5 feed the five text fields and numbers 6 to 10 the five
                // checkboxes.
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT1", null))
                {
                    // A missing entry or a null value yields null for the text field, clearing any
                    // earlier text. The cast needs the stored value to be a string; any other type
                    // throws InvalidCastException and stops the import with cp partly filled.
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(1) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(1).Value : null;
                    cp.ProcedureUFText1 = objValue != null ? (string)objValue : null;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT2", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(2) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(2).Value : null;
                    cp.ProcedureUFText2 = objValue != null ? (string)objValue : null;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT3", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(3) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(3).Value : null;
                    cp.ProcedureUFText3 = objValue != null ? (string)objValue : null;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT4", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(4) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(4).Value : null;
                    cp.ProcedureUFText4 = objValue != null ? (string)objValue : null;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFTEXT5", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(5) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(5).Value : null;
                    cp.ProcedureUFText5 = objValue != null ? (string)objValue : null;
                }
                // Checkbox entries start at number 6, so UFBOOLEAN1 reads entry 6, not entry 1. A
                // missing entry or a null value sets the checkbox to false, clearing it even if it
                // was set before. A value that is not a boxed bool makes the unboxing cast throw.
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN1", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(6) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(6).Value : null;
                    cp.ProcedureUFCheck1 = objValue != null ? (bool)objValue : false;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN2", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(7) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(7).Value : null;
                    cp.ProcedureUFCheck2 = objValue != null ? (bool)objValue : false;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN3", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(8) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(8).Value : null;
                    cp.ProcedureUFCheck3 = objValue != null ? (bool)objValue : false;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN4", null))
                {
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(9) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(9).Value : null;
                    cp.ProcedureUFCheck4 = objValue != null ? (bool)objValue : false;
                }
                if (instrumentServices.IsFreeFieldVisible("CALPROCEDURE", "UFBOOLEAN5", null))
                {
                    // UFBOOLEAN5 reads the last numbered entry, 10. Any entries with higher
                    // numbers in the source collection are not read anywhere in this method.
                    objValue = ciProcedureBase.UserDefinedFields.GetByNumber(10) != null ? ciProcedureBase.UserDefinedFields.GetByNumber(10).Value : null;
                    cp.ProcedureUFCheck5 = objValue != null ? (bool)objValue : false;
                }
            }

            // Each recommended reference becomes a new Calibrator appended to
            // cp.RecommendedCalibrators. This method does not clear that list, so entries it
            // already held stay in front of the new ones, and importing the same source twice
            // lists each reference twice.
            if (ciProcedureBase.RecommendedReferences != null)
            {
                foreach (ReferenceID reference in ciProcedureBase.RecommendedReferences)
                {
                    // Only manufacturer, model and serial number are carried over to the
                    // calibrator. All other Calibrator properties keep whatever its constructor
                    // gives them.
                    Calibrator tmpCalr = new Calibrator();
                    tmpCalr.Manufacturer = reference.Manufacturer;
                    tmpCalr.Model = reference.Model;
                    tmpCalr.SerialNbr = reference.SerialNumber;
                    // Each module of the reference becomes a MeasModule with its own new
                    // ModuleModel holding the manufacturer and model. Modules are added to the
                    // calibrator's IOModules in source order.
                    foreach (ReferenceModuleID module in reference.Modules)
                    {
                        MeasModule calrIOModule = new MeasModule();
                        calrIOModule.SerialNbr = module.SerialNumber;
                        calrIOModule.Model = new ModuleModel();
                        calrIOModule.Model.Manufacturer = module.Manufacturer;
                        calrIOModule.Model.Model = module.Model;
                        tmpCalr.IOModules.Add(calrIOModule);
                    }
                    cp.RecommendedCalibrators.Add(tmpCalr);
                }
            }

            // Transmitter branch. The error-limits object is rebuilt from scratch here. The
            // procedure-specific settings further down are applied only when cp is a
            // CalnProcedureXmtr.
            if (ciProcedureBase is ProcedureXmtr)
            {
                // A new MaximumErrorLimits replaces any limits cp had. It is built from the
                // instrument function's error calculation and its input and output ranges, and the
                // assignments below fill individual limits on this fresh object.
                cp.ErrLimits = new MaximumErrorLimits(null, cp.InstruFunction.ErrCalculation, cp.InstruFunction.Input.Range, cp.InstruFunction.Output.Range);

                // A limit whose source value is flagged illegal is skipped. That limit then stays
                // at whatever the freshly created MaximumErrorLimits holds, not at an older value
                // from cp. Each copied limit is wrapped in a Value with away-from-zero rounding.
                if (!(ciProcedureBase as ProcedureXmtr).AdjustIf.IsIllegalValue)
                    cp.ErrLimits.AdjustIf = new Value((ciProcedureBase as ProcedureXmtr).AdjustIf.Reading, Value.UseAwayFromZeroRounding);

                if (!(ciProcedureBase as ProcedureXmtr).AdjustTo.IsIllegalValue)
                    cp.ErrLimits.AdjustTo = new Value((ciProcedureBase as ProcedureXmtr).AdjustTo.Reading, Value.UseAwayFromZeroRounding);

                if (!(ciProcedureBase as ProcedureXmtr).DoNotAdjustIf.IsIllegalValue)
                    cp.ErrLimits.DoNotAdjustIf = new Value((ciProcedureBase as ProcedureXmtr).DoNotAdjustIf.Reading, Value.UseAwayFromZeroRounding);

                if (!(ciProcedureBase as ProcedureXmtr).RejectIfConstant.IsIllegalValue)
                    cp.ErrLimits.RejectIfConstant = new Value((ciProcedureBase as ProcedureXmtr).RejectIfConstant.Reading, Value.UseAwayFromZeroRounding);

                if (!(ciProcedureBase as ProcedureXmtr).RejectIfRelative.IsIllegalValue)
                    cp.ErrLimits.RejectIfRelative = new Value((ciProcedureBase as ProcedureXmtr).RejectIfRelative.Reading, Value.UseAwayFromZeroRounding);

                cp.ErrLimits.Resolution = (int)(ciProcedureBase as ProcedureXmtr).ErrorResolution;

                // When cp is not a CalnProcedureXmtr, this branch stops after the error limits. No
                // delay, method, scalability, point or limit-check settings are applied, and
                // neither of the two unsupported-limit throws below is reached. Inside, the
                // set-point delay is read as seconds and stamped with the current time, and the
                // reading-accuracy and point-advance modes are both derived from the same
                // CalibrationMethod.
                if (cp is CalnProcedureXmtr)
                {
                    (cp as CalnProcedureXmtr).DelayTime = new TimeInterval((ciProcedureBase as ProcedureXmtr).SetPointDelayTime, Constants.Units.S, DateTime.Now);
                    (cp as CalnProcedureXmtr).RequireStableOutput = (ciProcedureBase as ProcedureXmtr).RequireStableOutputSignal;
                    (cp as CalnProcedureXmtr).RdnAcc = GetRdngAccMode((ciProcedureBase as ProcedureXmtr).CalibrationMethod);

                    #region PntAdv
                    (cp as CalnProcedureXmtr).PntAdv = GetPntAdvMode((ciProcedureBase as ProcedureXmtr).CalibrationMethod);
                    #endregion
                    #region Scalability
                    // The source mode sets the scalability flag and, only if cp has no points yet,
                    // the kind of placeholder list. Fixed maps to ksmIncrementScalable with a
                    // 10-point standard list. Scalable maps to ksmNone with a user-defined list.
                    // Existing points are left in place, because the resolution step below needs
                    // their count.
                    if ((ciProcedureBase as ProcedureXmtr).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                    {
                        (cp as CalnProcedureXmtr).Scalability = Constants.ScalabilityModes.ksmIncrementScalable;
                        // An empty point list is swapped for a placeholder of the matching kind.
                        // CalnPoints is compared by count against the source test points a few
                        // lines down.
                        if ((cp as CalnProcedureXmtr).CalnPoints.Count == 0)
                        {
                            (cp as CalnProcedureXmtr).CalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                        }
                    }
                    else if ((ciProcedureBase as ProcedureXmtr).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Scalable)
                    {
                        (cp as CalnProcedureXmtr).Scalability = Constants.ScalabilityModes.ksmNone;
                        if ((cp as CalnProcedureXmtr).CalnPoints.Count == 0)
                        {
                            (cp as CalnProcedureXmtr).CalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                        }
                    }
                    else
                    {
                        // Any other mode aborts the import with a CommunicationException whose
                        // message is the mode's name and whose status is csProcessorError. By this
                        // point cp already holds the notes, user fields, calibrators and new error
                        // limits.
                        throw new CommunicationException((ciProcedureBase as ProcedureXmtr).TestPointScalabilityMode.ToString(), DordaLixInterface.ComStatus.csProcessorError);
                    }
                    #endregion
                    #region Scale
                    // An undefined scale on cp is set to automatic span. A scale already chosen is
                    // kept.
                    if ((cp as CalnProcedureXmtr).Scale == Constants.CalnPlanScales.kcsUndefined)
                    {
                        (cp as CalnProcedureXmtr).Scale = Constants.CalnPlanScales.kcsAutoSpan;
                    }
                    // Collects the resolution of each existing point so the rebuilt points keep
                    // the same number of decimals. It stays empty unless the existing point count
                    // equals the incoming test-point count.
                    ArrayList resolutions = new ArrayList();

                    // Resolutions are reused only when cp already has exactly as many points as
                    // the source has test points, and they are then paired by position. The
                    // existing points are read in the range of their current reference role, which
                    // is why this runs before CalnPointsRef is overwritten below.
                    if ((cp as CalnProcedureXmtr).CalnPoints.Count == (ciProcedureBase as ProcedureXmtr).TestPoints.Count)
                    {

                        if ((cp as CalnProcedureXmtr).CalnPointsRef == Constants.EntityRoles.kerInput)
                        {
                            // ToStd is given the input range because the existing points are
                            // referenced to the input. The else branch uses the output range for
                            // output-referenced points.
                            foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureXmtr).CalnPoints.ToStd(cp.InstruFunction.Input.Range))
                            {
                                resolutions.Add(calnPoint.Value.Resolution);
                            }
                        }
                        else
                        {
                            foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureXmtr).CalnPoints.ToStd(cp.InstruFunction.Output.Range))
                            {
                                resolutions.Add(calnPoint.Value.Resolution);
                            }
                        }
                    }

                    // The reference role now comes from the source. The old role has already been
                    // used above to read the existing points in the right range.
                    if ((ciProcedureBase as ProcedureXmtr).TestPointsOnOutput)
                    {
                        (cp as CalnProcedureXmtr).CalnPointsRef = Constants.EntityRoles.kerOutput;
                    }
                    else
                    {
                        (cp as CalnProcedureXmtr).CalnPointsRef = Constants.EntityRoles.kerInput;
                    }

                    // A new list is built instead of editing the old one. Its kind follows the
                    // same Fixed or Scalable choice as the scalability block; any other mode has
                    // already thrown there.
                    CalnPointsList calnPointsList;
                    if ((ciProcedureBase as ProcedureXmtr).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                    {
                        calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                    }
                    else
                    {
                        calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                    }

                    // Each source test point becomes one CalnPoint, in source order, carrying its
                    // remark and maximum deviation. Example: three existing points with
                    // resolutions 2, 2 and 3 plus three test points give new points with
                    // resolutions 2, 2 and 3. With four test points the counts differ, resolutions
                    // stays empty, and every new point gets resolution 4.
                    foreach (TestPoint tp in (ciProcedureBase as ProcedureXmtr).TestPoints)
                    {
                        if (resolutions.Count == (ciProcedureBase as ProcedureXmtr).TestPoints.Count)
                        {
                            // The index into resolutions comes from IndexOf on the source list. If
                            // the same TestPoint instance appears twice, both copies take the
                            // resolution of its first position. The value passed is the raw
                            // reading, whereas the weighing lists below pass Reading.
                            ValtaRa.CalnPoint tmpCalnPoint = new ValtaRa.CalnPoint(tp.Value.GetRawReading(), (int)resolutions[(ciProcedureBase as ProcedureXmtr).TestPoints.IndexOf(tp)]);
                            tmpCalnPoint.Remark = tp.Remark;
                            tmpCalnPoint.MaxDeviation = tp.MaxDeviation;
                            calnPointsList.Add(tmpCalnPoint);
                        }
                        else
                        {
                            // Fallback resolution of 4, used whenever no matching set of existing
                            // resolutions was collected.
                            ValtaRa.CalnPoint tmpCalnPoint = new ValtaRa.CalnPoint(tp.Value.GetRawReading(), 4);
                            tmpCalnPoint.Remark = tp.Remark;
                            tmpCalnPoint.MaxDeviation = tp.MaxDeviation;
                            calnPointsList.Add(tmpCalnPoint);
                        }
                    }
                    (cp as CalnProcedureXmtr).CalnPoints = calnPointsList;
                    #endregion
                    #region Error limits
                    // Dynamic error limits are rejected: any entry in the source's ErrorLimits
                    // aborts with an ApplicationException whose message comes from
                    // LangMan.GetuniversalText. By then CalnPoints, the reference role and the
                    // other transmitter settings above have already been replaced on cp.
                    if ((ciProcedureBase as ProcedureXmtr).ErrorLimits != null && (ciProcedureBase as ProcedureXmtr).ErrorLimits.Count > 0)
                    {
                        throw new ApplicationException(LangMan.GetuniversalText("ERRORLIMITSNOTSUPPORTED", "The instrument contains dynamic error limits are is not supported by ELVILIX."));
                    }

                    // The multiplier counts as zero within a tolerance of 1e-7. For example,
                    // 0.00000005 passes, while 0.001 aborts the import with status
                    // csMethodNotSupported.
                    if (Math.Abs((ciProcedureBase as ProcedureXmtr).AsymmetricErrorLimitMultiplier) > 0.0000001)
                    {
                        throw new CommunicationException(LangMan.GetuniversalText("ASYMETRICERRORLIMITSNOTSUPPORTED", "Asymmetric error limits are not supported!"), DordaLixInterface.ComStatus.csMethodNotSupported);
                    }

                    #endregion
                }
            }
            else if (ciProcedureBase is ProcedureSwitch)//switch
            {
                // Switch branch. A fresh MaximumErrorLimits again replaces cp's limits. Unlike the
                // transmitter branch, AdjustIf, AdjustTo and DoNotAdjustIf are copied with no
                // illegal-value check.
                cp.ErrLimits = new MaximumErrorLimits(null, cp.InstruFunction.ErrCalculation, cp.InstruFunction.Input.Range, cp.InstruFunction.Output.Range);

                cp.ErrLimits.AdjustIf = new Value((ciProcedureBase as ProcedureSwitch).AdjustIf.Reading, Value.UseAwayFromZeroRounding);
                cp.ErrLimits.AdjustTo = new Value((ciProcedureBase as ProcedureSwitch).AdjustTo.Reading, Value.UseAwayFromZeroRounding);
                cp.ErrLimits.DoNotAdjustIf = new Value((ciProcedureBase as ProcedureSwitch).DoNotAdjustIf.Reading, Value.UseAwayFromZeroRounding);

                // The single source RejectIf feeds exactly one of the two reject limits. It
                // becomes the relative limit when errors are a percent of reading, and the
                // constant limit for every other error type. The unused limit is set explicitly to
                // a Value built from a null string, not left at the constructor's default.
                if (ciProcedureBase.ErrorType == DordaLixInterface.ProcedureBase.ErrorTypes.PercentOfReading)
                {
                    cp.ErrLimits.RejectIfRelative = new Value((ciProcedureBase as ProcedureSwitch).RejectIf.Reading, Value.UseAwayFromZeroRounding);
                    cp.ErrLimits.RejectIfConstant = new Value((string)null, Value.UseAwayFromZeroRounding);
                }
                else
                {
                    cp.ErrLimits.RejectIfConstant = new Value((ciProcedureBase as ProcedureSwitch).RejectIf.Reading, Value.UseAwayFromZeroRounding);
                    cp.ErrLimits.RejectIfRelative = new Value((string)null, Value.UseAwayFromZeroRounding);
                }

                cp.ErrLimits.Resolution = (int)(ciProcedureBase as ProcedureSwitch).ErrorResolution;

                // The remaining switch settings need a CalnProcedureSwitch. For any other cp, only
                // the error limits above are applied and the asymmetric check is not made.
                if (cp is CalnProcedureSwitch)
                {
                    (cp as CalnProcedureSwitch).TestRepeatCount = (ciProcedureBase as ProcedureSwitch).TestRepeatCount;
                    (cp as CalnProcedureSwitch).AutoTest = (ciProcedureBase as ProcedureSwitch).AutoTest;

                    // Prescan settings are copied only when the input is not a 2-wire connection.
                    // For a 2-wire input, cp keeps its existing prescan flag and scan limits.
                    if (cp.InstruFunction.Input.DataIOMethod != Constants.IOMethods.kiom2Wire)
                    {
                        (cp as CalnProcedureSwitch).Prescanning = (ciProcedureBase as ProcedureSwitch).Prescanning;
                        (cp as CalnProcedureSwitch).ScanHighLimit = (ciProcedureBase as ProcedureSwitch).ScanHighLimit;
                        (cp as CalnProcedureSwitch).ScanLowLimit = (ciProcedureBase as ProcedureSwitch).ScanLowLimit;
                    }

                    (cp as CalnProcedureSwitch).ResetErrMult = (ciProcedureBase as ProcedureSwitch).ResetErrMult;
                    (cp as CalnProcedureSwitch).ErrDirecnSet = (ValtaRa.CalnProcedureSwitch.ErrorDirections)((ciProcedureBase as ProcedureSwitch).ErrDirecnSet);
                    (cp as CalnProcedureSwitch).ErrDirecnReset = (ValtaRa.CalnProcedureSwitch.ErrorDirections)((ciProcedureBase as ProcedureSwitch).ErrDirecnReset);
                    // These three delays are given in milliseconds, and each new TimeInterval is
                    // stamped with the current time. A zero source value leaves the existing
                    // interval on cp as it was, rather than setting a zero delay.
                    if ((ciProcedureBase as ProcedureSwitch).PrescanStepDelay != 0)
                    {
                        (cp as CalnProcedureSwitch).PrescanPntDelay = new TimeInterval((ciProcedureBase as ProcedureSwitch).PrescanStepDelay, Constants.Units.MS, DateTime.Now);
                    }
                    if ((ciProcedureBase as ProcedureSwitch).TravelTime != 0)
                    {
                        (cp as CalnProcedureSwitch).TravelTime = new TimeInterval((ciProcedureBase as ProcedureSwitch).TravelTime, Constants.Units.MS, DateTime.Now);
                    }
                    if ((ciProcedureBase as ProcedureSwitch).FinalRampDelay != 0)
                    {
                        (cp as CalnProcedureSwitch).FinalRampDelay = new TimeInterval((ciProcedureBase as ProcedureSwitch).FinalRampDelay, Constants.Units.MS, DateTime.Now);
                    }


                    // Same 1e-7 tolerance as the transmitter branch. Here the check comes after
                    // all switch settings have already been written.
                    if (Math.Abs((ciProcedureBase as ProcedureSwitch).AsymmetricErrorLimitMultiplier) > 0.0000001)
                    {
                        throw new CommunicationException(LangMan.GetuniversalText("ASYMETRICERRORLIMITSNOTSUPPORTED", "Asymmetric error limits are not supported!"), DordaLixInterface.ComStatus.csMethodNotSupported);
                    }
                }
            }
            else if (ciProcedureBase is ProcedureWeighing)
            {
                (cp as CalnProcedureScale).ScaleErrorLimits = new ScaleErrorLimits(null, cp.InstruFunction.ErrCalculation);
                // Up to ten source error limits fill the ten numbered reject slots in order, each
                // with its own resolution. Limits beyond the tenth are ignored, and with fewer
                // than ten the higher slots stay as the new ScaleErrorLimits created them.
                // Example: three limits fill slots 1 to 3 from indices 0 to 2.
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 1)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError1 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[0].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[0].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 2)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError2 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[1].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[1].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 3)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError3 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[2].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[2].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 4)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError4 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[3].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[3].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 5)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError5 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[4].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[4].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 6)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError6 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[5].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[5].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 7)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError7 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[6].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[6].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 8)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError8 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[7].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[7].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 9)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError9 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[8].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[8].ErrorResolution, Value.UseAwayFromZeroRounding);
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 10)
                    (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfScaleError10 = new Value((ciProcedureBase as ProcedureWeighing).ErrorLimits[9].RejectIfConstant.Reading, (int)(ciProcedureBase as ProcedureWeighing).ErrorLimits[9].ErrorResolution, Value.UseAwayFromZeroRounding);

                (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfMinimumWeightUncertError = new Value((ciProcedureBase as ProcedureWeighing).MinimumWeightUncertError.GetRawReading(), (ciProcedureBase as ProcedureWeighing).MinimumWeightUncertError.Resolution, Value.UseAwayFromZeroRounding);
                (cp as CalnProcedureScale).ScaleErrorLimits.RejectIfRepeatabilityStdDevError = new Value((ciProcedureBase as ProcedureWeighing).RepeatabilityStdDevError.GetRawReading(), (ciProcedureBase as ProcedureWeighing).RepeatabilityStdDevError.Resolution, Value.UseAwayFromZeroRounding);
                (cp as CalnProcedureScale).ScaleErrorLimits.MinimumWeightKValue = (ciProcedureBase as ProcedureWeighing).MinimumWeightKValue;
                // The transition point of each of the first ten limits goes to the matching
                // ScaleErrorRange slot. It uses the same index as the reject slots above, so slot
                // n's reject limit and range always come from the same source entry.
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 1)
                    (cp as CalnProcedureScale).ScaleErrorRange1 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[0].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 2)
                    (cp as CalnProcedureScale).ScaleErrorRange2 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[1].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 3)
                    (cp as CalnProcedureScale).ScaleErrorRange3 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[2].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 4)
                    (cp as CalnProcedureScale).ScaleErrorRange4 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[3].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 5)
                    (cp as CalnProcedureScale).ScaleErrorRange5 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[4].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 6)
                    (cp as CalnProcedureScale).ScaleErrorRange6 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[5].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 7)
                    (cp as CalnProcedureScale).ScaleErrorRange7 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[6].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 8)
                    (cp as CalnProcedureScale).ScaleErrorRange8 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[7].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 9)
                    (cp as CalnProcedureScale).ScaleErrorRange9 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[8].TransitionPoint.Reading;
                if ((ciProcedureBase as ProcedureWeighing).ErrorLimits.Count >= 10)
                    (cp as CalnProcedureScale).ScaleErrorRange10 = (ciProcedureBase as ProcedureWeighing).ErrorLimits[9].TransitionPoint.Reading;

                (cp as CalnProcedureScale).ServiceErrors = (ciProcedureBase as ProcedureWeighing).ServiceErrors;
                (cp as CalnProcedureScale).UncertaintyAtNoLoadPoint = (ValtaRa.Constants.UncertaintyAtNoLoadPointModes)((ciProcedureBase as ProcedureWeighing).UncertaintyAtNoLoadPointMode);
                (cp as CalnProcedureScale).UseHystInUncertCalc = (ciProcedureBase as ProcedureWeighing).HysteresisInUncertainty;
                (cp as CalnProcedureScale).EccentricityUncertainty = (ValtaRa.Constants.EccentricityUncertaintyModes)((ciProcedureBase as ProcedureWeighing).EccentricityUncertaintyMode);
                (cp as CalnProcedureScale).Mass = (ValtaRa.Constants.MassModes)((ciProcedureBase as ProcedureWeighing).MassMode);
                (cp as CalnProcedureScale).NoLoadUncertaintyFormula = (ValtaRa.Constants.NoLoadUncertaintyFormulas)((ciProcedureBase as ProcedureWeighing).NoLoadUncertaintyFormula);
                (cp as CalnProcedureScale).AccuracyClass = (ValtaRa.Constants.AccuracyClasses)((ciProcedureBase as ProcedureWeighing).AccuracyClass);
                (cp as CalnProcedureScale).USP41RepeatabilityTest = (ciProcedureBase as ProcedureWeighing).USP41Repeatability;

                (cp as CalnProcedureScale).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit = new Value((ciProcedureBase as ProcedureWeighing).USP41RepeatabilityAccuracyLimit.GetRawReading(), (ciProcedureBase as ProcedureWeighing).USP41RepeatabilityAccuracyLimit.Resolution, Value.UseAwayFromZeroRounding);
                (cp as CalnProcedureScale).ScaleErrorLimits.USP41STDReplacementFactor = new Value((ciProcedureBase as ProcedureWeighing).USP41STDReplacementFactor.GetRawReading(), (ciProcedureBase as ProcedureWeighing).USP41STDReplacementFactor.Resolution, Value.UseAwayFromZeroRounding);

                #region Scalability
                // Same Fixed or Scalable mapping as the transmitter branch, applied to each of the
                // four point lists of a scale procedure. Only an empty list gets a placeholder;
                // non-empty lists are kept for the resolution steps below.
                if ((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                {
                    (cp as CalnProcedureScale).Scalability = Constants.ScalabilityModes.ksmIncrementScalable;
                    if ((cp as CalnProcedureScale).LinearityCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).LinearityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                    }
                    if ((cp as CalnProcedureScale).RepeatabilityCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).RepeatabilityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                    }
                    if ((cp as CalnProcedureScale).EccentricityCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).EccentricityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                    }
                    if ((cp as CalnProcedureScale).MinimumWeightCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).MinimumWeightCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                    }
                }
                else if ((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Scalable)
                {
                    (cp as CalnProcedureScale).Scalability = Constants.ScalabilityModes.ksmNone;
                    if ((cp as CalnProcedureScale).LinearityCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).LinearityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                    }
                    if ((cp as CalnProcedureScale).RepeatabilityCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).RepeatabilityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                    }
                    if ((cp as CalnProcedureScale).EccentricityCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).EccentricityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                    }
                    if ((cp as CalnProcedureScale).MinimumWeightCalnPoints.Count == 0)
                    {
                        (cp as CalnProcedureScale).MinimumWeightCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                    }
                }
                else
                {
                    // An unknown mode aborts with the mode name and csProcessorError. The scale
                    // error limits and the weighing settings above have already been written to
                    // cp.
                    throw new CommunicationException((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode.ToString(), DordaLixInterface.ComStatus.csProcessorError);
                }

                // An undefined scale becomes automatic span, and a scale already chosen on cp is
                // kept.
                if ((cp as CalnProcedureScale).Scale == Constants.CalnPlanScales.kcsUndefined)
                {
                    (cp as CalnProcedureScale).Scale = Constants.CalnPlanScales.kcsAutoSpan;
                }

                // canConvertToInput starts true and is only ever set to false, never back, so it
                // carries across all four lists. Once any list's existing points were read in
                // output reference, that list and every later one are converted and forced to
                // output reference.
                bool canConvertToInput = true;
                ArrayList resolutions = new ArrayList();
                // Linearity points use the same count-matched resolution collection as the
                // transmitter branch. The reference role cp has on entry decides which range ToStd
                // is given.
                if ((cp as CalnProcedureScale).LinearityCalnPoints.Count == (ciProcedureBase as ProcedureWeighing).WeighingTestPoints.Count)
                {
                    if ((cp as CalnProcedureScale).CalnPointsRef == Constants.EntityRoles.kerInput)
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).LinearityCalnPoints.ToStd(cp.InstruFunction.Input.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                    }
                    else
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).LinearityCalnPoints.ToStd(cp.InstruFunction.Output.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                        // The existing points were output-referenced, which later forces this list
                        // and all following lists to output reference.
                        canConvertToInput = false;
                    }
                }

                // The reference role is taken from the source. It may still be overridden to
                // output below when canConvertToInput is false.
                if ((ciProcedureBase as ProcedureWeighing).TestPointsOnOutput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                }
                else
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerInput;
                }
                CalnPointsList calnPointsList;
                if ((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                }
                else
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                }
                // Weighing points are built from tp.Value.Reading and carry no remark or maximum
                // deviation, unlike transmitter points.
                foreach (TestPoint tp in (ciProcedureBase as ProcedureWeighing).WeighingTestPoints)
                {
                    if (resolutions.Count == (ciProcedureBase as ProcedureWeighing).WeighingTestPoints.Count)
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, (int)resolutions[(ciProcedureBase as ProcedureWeighing).WeighingTestPoints.IndexOf(tp)]));
                    }
                    else
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, 4));
                    }
                }
                (cp as CalnProcedureScale).LinearityCalnPoints = calnPointsList;

                // When existing points were output-referenced, the reference is forced to output
                // whatever TestPointsOnOutput said. The rebuilt list is passed through ToStd with
                // the output range and then ToInvTrFunction with the function's transfer-function
                // type.
                if (!canConvertToInput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                    (cp as CalnProcedureScale).LinearityCalnPoints = (cp as CalnProcedureScale).LinearityCalnPoints.ToStd(cp.InstruFunction.Output.Range).ToInvTrFunction(cp.InstruFunction.Relationship.TrFunType);
                }


                // A new resolutions list for each point list, so values collected for one list
                // never reach the next.
                resolutions = new ArrayList();

                // Eccentricity points follow the same steps. The reference role read here is the
                // one the linearity step left on cp, not the value cp had on entry, so the order
                // of these four blocks matters.
                if ((cp as CalnProcedureScale).EccentricityCalnPoints.Count == (ciProcedureBase as ProcedureWeighing).EccentricityTestPoints.Count)
                {
                    if ((cp as CalnProcedureScale).CalnPointsRef == Constants.EntityRoles.kerInput)
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).EccentricityCalnPoints.ToStd(cp.InstruFunction.Input.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                    }
                    else
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).EccentricityCalnPoints.ToStd(cp.InstruFunction.Output.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                        canConvertToInput = false;
                    }
                }

                if ((ciProcedureBase as ProcedureWeighing).TestPointsOnOutput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                }
                else
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerInput;
                }
                if ((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                }
                else
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                }
                // As with linearity, each eccentricity test point takes its paired resolution by
                // IndexOf position, or 4 when the counts did not match.
                foreach (TestPoint tp in (ciProcedureBase as ProcedureWeighing).EccentricityTestPoints)
                {
                    if (resolutions.Count == (ciProcedureBase as ProcedureWeighing).EccentricityTestPoints.Count)
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, (int)resolutions[(ciProcedureBase as ProcedureWeighing).EccentricityTestPoints.IndexOf(tp)]));
                    }
                    else
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, 4));
                    }
                }
                (cp as CalnProcedureScale).EccentricityCalnPoints = calnPointsList;
                // Because the flag carries over, an output-referenced linearity list also triggers
                // this conversion, even if the eccentricity points were read in input reference.
                if (!canConvertToInput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                    (cp as CalnProcedureScale).EccentricityCalnPoints = (cp as CalnProcedureScale).EccentricityCalnPoints.ToStd(cp.InstruFunction.Output.Range).ToInvTrFunction(cp.InstruFunction.Relationship.TrFunType);
                }




                // Repeatability points follow the same pattern. They again read the reference role
                // the previous block left on cp.
                resolutions = new ArrayList();
                if ((cp as CalnProcedureScale).RepeatabilityCalnPoints.Count == (ciProcedureBase as ProcedureWeighing).RepeatabilityTestPoints.Count)
                {
                    if ((cp as CalnProcedureScale).CalnPointsRef == Constants.EntityRoles.kerInput)
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).RepeatabilityCalnPoints.ToStd(cp.InstruFunction.Input.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                    }
                    else
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).RepeatabilityCalnPoints.ToStd(cp.InstruFunction.Output.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                        canConvertToInput = false;
                    }
                }

                if ((ciProcedureBase as ProcedureWeighing).TestPointsOnOutput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                }
                else
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerInput;
                }

                if ((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                }
                else
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                }
                foreach (TestPoint tp in (ciProcedureBase as ProcedureWeighing).RepeatabilityTestPoints)
                {
                    if (resolutions.Count == (ciProcedureBase as ProcedureWeighing).RepeatabilityTestPoints.Count)
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, (int)resolutions[(ciProcedureBase as ProcedureWeighing).RepeatabilityTestPoints.IndexOf(tp)]));
                    }
                    else
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, 4));
                    }
                }
                (cp as CalnProcedureScale).RepeatabilityCalnPoints = calnPointsList;

                // The conversion runs if any of the linearity, eccentricity or repeatability steps
                // cleared the flag.
                if (!canConvertToInput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                    (cp as CalnProcedureScale).RepeatabilityCalnPoints = (cp as CalnProcedureScale).RepeatabilityCalnPoints.ToStd(cp.InstruFunction.Output.Range).ToInvTrFunction(cp.InstruFunction.Relationship.TrFunType);
                }

                // Minimum-weight points, the last of the four lists, follow the same pattern.
                resolutions = new ArrayList();
                if ((cp as CalnProcedureScale).MinimumWeightCalnPoints.Count == (ciProcedureBase as ProcedureWeighing).MinimumWeightTestPoints.Count)
                {
                    if ((cp as CalnProcedureScale).CalnPointsRef == Constants.EntityRoles.kerInput)
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).MinimumWeightCalnPoints.ToStd(cp.InstruFunction.Input.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                    }
                    else
                    {
                        foreach (ValtaRa.CalnPoint calnPoint in (cp as CalnProcedureScale).MinimumWeightCalnPoints.ToStd(cp.InstruFunction.Output.Range))
                        {
                            resolutions.Add(calnPoint.Value.Resolution);
                        }
                        canConvertToInput = false;
                    }
                }

                if ((ciProcedureBase as ProcedureWeighing).TestPointsOnOutput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                }
                else
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerInput;
                }

                if ((ciProcedureBase as ProcedureWeighing).TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Fixed)
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcp10Points);
                }
                else
                {
                    calnPointsList = new CalnPointsList(null, Constants.CalPointsStd.kcpUserDefined);
                }
                foreach (TestPoint tp in (ciProcedureBase as ProcedureWeighing).MinimumWeightTestPoints)
                {
                    if (resolutions.Count == (ciProcedureBase as ProcedureWeighing).MinimumWeightTestPoints.Count)
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, (int)resolutions[(ciProcedureBase as ProcedureWeighing).MinimumWeightTestPoints.IndexOf(tp)]));
                    }
                    else
                    {
                        calnPointsList.Add(new ValtaRa.CalnPoint(tp.Value.Reading, 4));
                    }
                }
                (cp as CalnProcedureScale).MinimumWeightCalnPoints = calnPointsList;
                // After this block, CalnPointsRef is output if any of the four lists cleared the
                // flag, and otherwise whatever the source's TestPointsOnOutput chose.
                if (!canConvertToInput)
                {
                    (cp as CalnProcedureScale).CalnPointsRef = Constants.EntityRoles.kerOutput;
                    (cp as CalnProcedureScale).MinimumWeightCalnPoints = (cp as CalnProcedureScale).MinimumWeightCalnPoints.ToStd(cp.InstruFunction.Output.Range).ToInvTrFunction(cp.InstruFunction.Relationship.TrFunType);
                }
                #endregion
                (cp as CalnProcedureScale).USP41RepeatabilityTest = (ciProcedureBase as ProcedureWeighing).USP41Repeatability;

            }
            else if (ciProcedureBase is ProcedureCheckList)
            {
                (cp as CalnProcedureCheckList).CheckListDescription = (ciProcedureBase as ProcedureCheckList).Description;
                (cp as CalnProcedureCheckList).RequireResultNote = (ValtaRa.Constants.RequireResultNote)((ciProcedureBase as ProcedureCheckList).RequireResultsNote);
                (cp as CalnProcedureCheckList).CheckListGroups = new List<ValtaRa.CheckListGroup>();
                // Checklist branch. The group list on cp is replaced with a new one, and groups
                // and their items are copied in source order, with only name, description and ID
                // carried over.
                foreach (DordaLixInterface.CheckListGroup group in (ciProcedureBase as ProcedureCheckList).CheckListGroups)
                {
                    ValtaRa.CheckListGroup tmpGroup = new ValtaRa.CheckListGroup();
                    tmpGroup.Name = group.Name;
                    // Index is the group's position in the source collection as found by IndexOf,
                    // giving 0, 1 and 2 for three distinct groups. A group instance listed twice
                    // gets its first position both times.
                    tmpGroup.Index = (ciProcedureBase as ProcedureCheckList).CheckListGroups.IndexOf(group);
                    tmpGroup.CheckListItems = new List<ValtaRa.CheckListItem>();
                    foreach (DordaLixInterface.CheckListItem item in group.CheckListItems)
                    {
                        ValtaRa.CheckListItem tmpItem = new ValtaRa.CheckListItem();
                        tmpItem.Description = item.Description;
                        tmpItem.ID = item.Id;
                        // Each item's Index is its position within its own group, so numbering
                        // restarts at 0 for each group.
                        tmpItem.Index = group.CheckListItems.IndexOf(item);
                        tmpGroup.CheckListItems.Add(tmpItem);
                    }
                    (cp as CalnProcedureCheckList).CheckListGroups.Add(tmpGroup);
                }
            }
            else
            {
                // Any other procedure type aborts with csUnsupportedInstrumentType. The notes,
                // user fields and recommended calibrators have already been written to cp.
                throw new CommunicationException(ComStatus.csUnsupportedInstrumentType);
            }

            #region Due date
            // Without an interval on cp, a new one starts from DateTime.MinValue as the last
            // calibration date. When one exists, its LastCalnDate is carried into the replacement.
            // If neither source condition holds, the interval stays as it was, including null.
            if (cp.CalnIntrvl == null)
            {
                // CalibrationPeriod counts days only when no unit name is given. Example: period
                // 365 with a null or empty unit gives 365 days. If a unit name is present, the
                // display value is used with the unit that GetUnitCodeByName returns for that
                // name. With a zero display value nothing changes.
                if (ciProcedureBase.CalibrationPeriod != 0 && string.IsNullOrEmpty(ciProcedureBase.CalibrationPeriodUnit))
                {
                    cp.CalnIntrvl = new CalnIntrvlFixed(DateTime.MinValue, (double)ciProcedureBase.CalibrationPeriod, Constants.Units.DAY);
                }
                else if (ciProcedureBase.CalibrationPeriodDisplayValue != 0 && ciProcedureBase.CalibrationPeriodUnit != null && ciProcedureBase.CalibrationPeriodUnit != "")
                {
                    cp.CalnIntrvl = new CalnIntrvlFixed(DateTime.MinValue, (double)ciProcedureBase.CalibrationPeriodDisplayValue, GetUnitCodeByName(ciProcedureBase.CalibrationPeriodUnit));
                }
            }
            else

            {
                if (ciProcedureBase.CalibrationPeriod != 0 && string.IsNullOrEmpty(ciProcedureBase.CalibrationPeriodUnit))
                {
                    // The existing interval's LastCalnDate is kept, so only the period and unit
                    // change.
                    cp.CalnIntrvl = new CalnIntrvlFixed(cp.CalnIntrvl.LastCalnDate, (double)ciProcedureBase.CalibrationPeriod, Constants.Units.DAY);
                }
                else if (ciProcedureBase.CalibrationPeriodDisplayValue != 0 && ciProcedureBase.CalibrationPeriodUnit != null && ciProcedureBase.CalibrationPeriodUnit != "")
                {
                    cp.CalnIntrvl = new CalnIntrvlFixed(cp.CalnIntrvl.LastCalnDate, (double)ciProcedureBase.CalibrationPeriodDisplayValue, GetUnitCodeByName(ciProcedureBase.CalibrationPeriodUnit));
                }
            }

            // Ticks greater than zero excludes DateTime.MinValue, the default of an unset date.
            // The due date keeps only year, month and day, dropping any time of day; an unset date
            // leaves cp.DueDate as it was.
            if (ciProcedureBase.CalibrationDueDate.Ticks > 0)
            {
                cp.DueDate = new DateTime(ciProcedureBase.CalibrationDueDate.Year, ciProcedureBase.CalibrationDueDate.Month, ciProcedureBase.CalibrationDueDate.Day);
            }
            #endregion

            #region AsFound / AsLeft
            // Repeat counts are copied unconditionally, so a zero in the source overwrites any
            // count on cp.
            cp.AsFoundRepeatCount = ciProcedureBase.AsFoundRepeatCount;
            cp.AsLeftRepeatCount = ciProcedureBase.AsLeftRepeatCount;
            #endregion

            #region WorkorderInformation
            // Work-order number and dates are copied as they are, with no check, so an empty
            // source value overwrites the work order already on cp.
            cp.WorkOrderNumber = ciProcedureBase.WorkorderNumber;
            cp.WorkOrderStartDate = ciProcedureBase.WorkorderStartDate;
            cp.WorkOrderEndDate = ciProcedureBase.WorkorderEndDate;
            #endregion
        }
    }
}
