/*
 * Copies calibration procedure data from the ValtaRa model into DordaLixInterface procedure
 * objects and translates enumeration values between the two models. GetProcedureBaseFields fills a
 * ProcedureBase from a CalnProcedure: its notes, interval and dates, repeat counts, work order
 * data, recommended calibrators with their modules, and user-defined fields. The other methods
 * each map one value. Some of them throw CommunicationException with a ComStatus code when a value
 * has no mapping, while GetValueResolution, GetQuantity and GetKeyedQuantity fall back to a
 * default instead. GetQuantity and GetKeyedQuantity convert quantities in opposite directions, but
 * GetKeyedQuantity merges several keyed quantities into one code, so a round trip can lose detail.
 */
namespace TeldaBex
{
    using ValtaRa;
    using Constants = ValtaRa.Constants;
    using Calibrator = ValtaRa.Calibrator;
    using System;
    using System.Collections.Generic;
    using ValleRo;
    using DordaLixInterface;

    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Writes into the caller's ciProcedureBase rather than returning a new object, so any
        /// field this method does not set keeps the value it already had.
        /// </summary>
        private static void GetProcedureBaseFields(IInstrumentServices instrumentServices, DordaLixInterface.ProcedureBase ciProcedureBase, CalnProcedure calnProc)
        {
            ciProcedureBase.BeforeCalibrationNote = calnProc.BeforeCalnNote;
            ciProcedureBase.AdjustmentNote = calnProc.AdjustmentNote;
            ciProcedureBase.AfterCalibrationNote = calnProc.AfterCalnNote;
            // A null interval still sets the due date, in the else branch, but leaves
            // PreviousCalDate unset. A non-null interval sets both dates.
            if (calnProc.CalnIntrvl != null)
            {
                // An empty interval object still supplies LastCalnDate below, but the period
                // value, its unit and its display value are left untouched.
                if (!(calnProc.CalnIntrvl is CalnIntrvlEmpty))
                {
                    ciProcedureBase.CalibrationPeriod = calnProc.CalnIntrvl.CalibrationInterval;
                    // The unit is passed on as the text name of the ValtaRa enum value, so the
                    // receiving side must accept those exact names.
                    ciProcedureBase.CalibrationPeriodUnit = calnProc.CalnIntrvl.IntervalUnit.ToString();
                    ciProcedureBase.CalibrationPeriodDisplayValue = (int)calnProc.CalnIntrvl.DispValue;
                }
                // Keeps only the calendar date and labels it UTC without converting it. For
                // example, a LastCalnDate of 14:30 local time on some day becomes 00:00 UTC on
                // that same day, whatever the local offset.
                ciProcedureBase.PreviousCalDate = new DateTime(calnProc.CalnIntrvl.LastCalnDate.Year, calnProc.CalnIntrvl.LastCalnDate.Month, calnProc.CalnIntrvl.LastCalnDate.Day, 0, 0, 0, DateTimeKind.Utc);
                ciProcedureBase.CalibrationDueDate = new DateTime(calnProc.DueDate.Year, calnProc.DueDate.Month, calnProc.DueDate.Day, 0, 0, 0, DateTimeKind.Utc);
            }
            else
            {
                ciProcedureBase.CalibrationDueDate = new DateTime(calnProc.DueDate.Year, calnProc.DueDate.Month, calnProc.DueDate.Day, 0, 0, 0, DateTimeKind.Utc);
            }
            // The repeat counts, work order fields and overdue flag are copied as they are, with
            // no checks.
            ciProcedureBase.AsFoundRepeatCount = calnProc.AsFoundRepeatCount;
            ciProcedureBase.AsLeftRepeatCount = calnProc.AsLeftRepeatCount;
            ciProcedureBase.WorkorderNumber = calnProc.WorkOrderNumber;
            ciProcedureBase.WorkorderStartDate = calnProc.WorkOrderStartDate;
            ciProcedureBase.WorkorderEndDate = calnProc.WorkOrderEndDate;
            ciProcedureBase.RejectIfCalibratorOverdue = calnProc.RejectIfCalibratorOverdue;

            // Each recommended calibrator becomes one ReferenceID, identified by manufacturer,
            // model and serial number, with its IO modules listed as child IDs.
            foreach (Calibrator calr in calnProc.RecommendedCalibrators)
            {
                ReferenceID refID = new ReferenceID
                {
                    Manufacturer = calr.Manufacturer,
                    Model = calr.Model,
                    SerialNumber = calr.SerialNbr
                };
                // Modules is always given a new list, so a calibrator with no IO modules produces
                // an empty list, not null.
                refID.Modules = new List<ReferenceModuleID>();
                foreach (MeasModule mod in calr.IOModules)
                {
                    ReferenceModuleID modID = new ReferenceModuleID
                    {
                        Manufacturer = mod.Model.Manufacturer,
                        Model = mod.Model.Model,
                        SerialNumber = mod.SerialNbr
                    };
                    refID.Modules.Add(modID);
                }
                // The list is created only when the first calibrator is found. With no recommended
                // calibrators, RecommendedReferences stays as it was, which may be null.
                if (ciProcedureBase.RecommendedReferences == null)
                {
                    ciProcedureBase.RecommendedReferences = new List<ReferenceID>();
                }
                ciProcedureBase.RecommendedReferences.Add(refID);
            }

            // Replaces any existing user-defined fields with the set built by Helpers from this
            // procedure.
            ciProcedureBase.UserDefinedFields = Helpers.GetProcedureFreeFields(instrumentServices, calnProc);
        }

        /// <summary>
        /// Matches the integer against each listed ValueResolution value and returns that value.
        /// Any other integer, such as a stored value outside the enum, falls back to Automatic
        /// instead of failing.
        /// </summary>
        private static ValueResolution GetValueResolution(int resolution)
        {
            switch (resolution)
            {
                case (int)ValueResolution.OneTimesLower:
                    return ValueResolution.OneTimesLower;
                case (int)ValueResolution.AutoOneLower:
                    return ValueResolution.AutoOneLower;
                case (int)ValueResolution.Automatic:
                    return ValueResolution.Automatic;
                case (int)ValueResolution.TwoSigDigits:
                    return ValueResolution.TwoSigDigits;
                case (int)ValueResolution.ThreeSigDigits:
                    return ValueResolution.ThreeSigDigits;
                case (int)ValueResolution.FourSigDigits:
                    return ValueResolution.FourSigDigits;
                case (int)ValueResolution.FiveSigDigits:
                    return ValueResolution.FiveSigDigits;
                case (int)ValueResolution.SixSigDigits:
                    return ValueResolution.SixSigDigits;
                case (int)ValueResolution.SevenSigDigits:
                    return ValueResolution.SevenSigDigits;
                default:
                    return ValueResolution.Automatic;
            }
        }

        /// <summary>
        /// Reads the reference side from the procedure's error calculation settings. An unknown
        /// side stops the conversion with DAT_CONVERT_ERR, and the side's name is put in the
        /// exception message.
        /// </summary>
        private static ProcedureBase.ErrorCalcSides GetErrorCalcSide(CalnProcedure cp)
        {
            switch (cp.InstruFunction.ErrCalculation.ReferenceSide)
            {
                case ValtaRa.ErrCalculation.ReferenceSides.MeasSide:
                    return ProcedureBase.ErrorCalcSides.MeasSide;
                case ValtaRa.ErrCalculation.ReferenceSides.RefSide:
                    return ProcedureBase.ErrorCalcSides.RefSide;
                case ValtaRa.ErrCalculation.ReferenceSides.InpPntSide:
                    return ProcedureBase.ErrorCalcSides.InpPntSide;
                default:
                    throw new DordaLixInterface.CommunicationException(cp.InstruFunction.ErrCalculation.ReferenceSide.ToString(), ComStatus.DAT_CONVERT_ERR);
            }
        }

        /// <summary>
        /// Maps the displayed error type. ValtaRa RelError becomes Relative, and the other four
        /// keep their names. Any other type throws with CALCULATION_FAILURE.
        /// </summary>
        private static ProcedureBase.ErrorTypes GetErrorType(CalnProcedure cp)
        {
            switch (cp.InstruFunction.ErrCalculation.DisplayErrorType)
            {
                case ValtaRa.Constants.MeasErrorTypes.Absolute:
                    return ProcedureBase.ErrorTypes.Absolute;
                case ValtaRa.Constants.MeasErrorTypes.RelError:
                    return ProcedureBase.ErrorTypes.Relative;
                case ValtaRa.Constants.MeasErrorTypes.GainAdj:
                    return ProcedureBase.ErrorTypes.GainAdj;
                case ValtaRa.Constants.MeasErrorTypes.DiffAdj:
                    return ProcedureBase.ErrorTypes.DiffAdj;
                case ValtaRa.Constants.MeasErrorTypes.NonLinErr:
                    return ProcedureBase.ErrorTypes.NonLinErr;
                default:
                    throw new CommunicationException(cp.InstruFunction.ErrCalculation.DisplayErrorType.ToString(), ComStatus.CALCULATION_FAILURE);
            }
        }

        /// <summary>
        /// Only transmitter procedures have a calibration method. The method comes from two
        /// settings: reading acceptance chooses the family, and point advance chooses the variant.
        /// Automatic acceptance with Automatic or None point advance gives Standard, and with any
        /// other point advance gives Guided. Disabled acceptance gives GuidedNoHi or GuidedNoHiHi
        /// in the same way.
        /// </summary>
        private static ProcedureXmtr.CalibrationMethods GetCalibrationMethod(CalnProcedure cp)
        {
            if (cp is CalnProcedureXmtr)
            {
                switch ((cp as CalnProcedureXmtr).RdnAcc)
                {
                    case ValtaRa.Constants.RdngAccModes.Automatic:
                        return ((cp as CalnProcedureXmtr).PntAdv == ValtaRa.Constants.PntAdvModes.Automatic || (cp as CalnProcedureXmtr).PntAdv == ValtaRa.Constants.PntAdvModes.None) ? ProcedureXmtr.CalibrationMethods.Standard : ProcedureXmtr.CalibrationMethods.Guided;
                    case ValtaRa.Constants.RdngAccModes.Disabled:
                        return ((cp as CalnProcedureXmtr).PntAdv == ValtaRa.Constants.PntAdvModes.Automatic || (cp as CalnProcedureXmtr).PntAdv == ValtaRa.Constants.PntAdvModes.None) ? ProcedureXmtr.CalibrationMethods.GuidedNoHi : ProcedureXmtr.CalibrationMethods.GuidedNoHiHi;
                    default:
                        // A reading acceptance mode other than Automatic or Disabled counts as an
                        // invalid test plan.
                        throw new CommunicationException((cp as CalnProcedureXmtr).RdnAcc.ToString(), ComStatus.TEST_PLAN_INVALID);
                }
            }
            // Reached only when the procedure is not a CalnProcedureXmtr, so asking for a method
            // on any other procedure type throws INVALID_METHOD.
            throw new CommunicationException(cp.ToString(), ComStatus.INVALID_METHOD);
        }

        /// <summary>
        /// Voltage, ElecCurrent and FixTestPnts keep their names. ksmIncrementScalable maps to
        /// Fixed and ksmNone maps to Scalable, as written.
        /// </summary>
        private static ProcedureBase.TestPointScalabilityModes GetTestPointScalabilityMode(ValtaRa.Constants.ScalabilityModes sm)
        {
            switch (sm)
            {
                case ValtaRa.Constants.ScalabilityModes.Voltage:
                    return ProcedureBase.TestPointScalabilityModes.Voltage;
                case ValtaRa.Constants.ScalabilityModes.ElecCurrent:
                    return ProcedureBase.TestPointScalabilityModes.ElecCurrent;
                case ValtaRa.Constants.ScalabilityModes.FixTestPnts:
                    return ProcedureBase.TestPointScalabilityModes.FixTestPnts;
                case ValtaRa.Constants.ScalabilityModes.ksmIncrementScalable:
                    return ProcedureBase.TestPointScalabilityModes.Fixed;
                case ValtaRa.Constants.ScalabilityModes.ksmNone:
                    return ProcedureBase.TestPointScalabilityModes.Scalable;
                default:
                    // Any other scalability mode is rejected rather than mapped to a default.
                    throw new CommunicationException(sm.ToString(), ComStatus.SCALABILITY_MODE_INVALID);
            }
        }

        /// <summary>
        /// The four unit tests below are used only by GetQuantity, to split ELECTRICAL units into a
        /// keyed quantity.
        /// </summary>
        private static bool IsVoltage(ValtaRa.Constants.Units unitCode)
        {
            return ((unitCode == ValtaRa.Constants.Units.V) || (unitCode == ValtaRa.Constants.Units.MV) ||
                    (unitCode == ValtaRa.Constants.Units.MICRO_V) || (unitCode == ValtaRa.Constants.Units.NanoVolt));
        }

        /// <summary>
        /// Counts every unit listed here as frequency, Rpm, CPH and CymPerSecond included, so all
        /// of them become FREQUENCY.
        /// </summary>
        private static bool IsFrequency(ValtaRa.Constants.Units unitCode)
        {
            return ((unitCode == ValtaRa.Constants.Units.HZ) || (unitCode == ValtaRa.Constants.Units.KHZ) || (unitCode == ValtaRa.Constants.Units.MHZ) ||
                    (unitCode == ValtaRa.Constants.Units.GigaHertz) || (unitCode == ValtaRa.Constants.Units.HertzGiga) ||
                    (unitCode == ValtaRa.Constants.Units.Rpm) || (unitCode == ValtaRa.Constants.Units.CPH) || (unitCode == ValtaRa.Constants.Units.CymPerSecond));
        }

        private static bool IsResistance(ValtaRa.Constants.Units unitCode)
        {
            return ((unitCode == ValtaRa.Constants.Units.OHM) || (unitCode == ValtaRa.Constants.Units.KOHM));
        }

        private static bool IsCurrent(ValtaRa.Constants.Units unitCode)
        {
            return ((unitCode == ValtaRa.Constants.Units.A) || (unitCode == ValtaRa.Constants.Units.MA) || (unitCode == ValtaRa.Constants.Units.MICRO_A));
        }

        /// <summary>
        /// Temperature, pressure and Other map directly, and a quantity code that is not listed
        /// becomes Generic. ELECTRICAL is refined by the unit code, tested in order: voltage,
        /// frequency, resistance, then current. For example, an ELECTRICAL unit with unit code MA
        /// is not a voltage, frequency or resistance unit, so it returns CURRENT.
        /// </summary>
        private static KeyedValueQuantity GetQuantity(ValtaRa.MeasUnit unit)
        {
            switch ((Constants.Quantities)unit.QuantityCode)
            {
                case Constants.Quantities.Other:
                    return KeyedValueQuantity.Other;
                case Constants.Quantities.TEMPERATURE:
                    return KeyedValueQuantity.TEMPERATURE;
                case Constants.Quantities.ELECTRICAL:
                    if (IsVoltage((Constants.Units)unit.UnitCode))
                        return KeyedValueQuantity.VOLTAGE;
                    if (IsFrequency((Constants.Units)unit.UnitCode))
                        return KeyedValueQuantity.FREQUENCY;
                    if (IsResistance((Constants.Units)unit.UnitCode))
                        return KeyedValueQuantity.RESISTANCE;
                    if (IsCurrent((Constants.Units)unit.UnitCode))
                        return KeyedValueQuantity.CURRENT;
                    // An electrical unit that none of the four tests recognise leaves the switch
                    // here and ends up as NONE, not Generic.
                    break;
                case Constants.Quantities.PRESSURE:
                    return KeyedValueQuantity.PRESSURE;
                default:
                    return KeyedValueQuantity.Generic;
            }
            // Only the electrical branch can reach this line.
            return KeyedValueQuantity.NONE;
        }

        /// <summary>
        /// The reverse mapping groups keyed quantities into broader codes. All six electrical
        /// kinds, including HighFrequency and ElectricalCharge, become ELECTRICAL. Percentage and
        /// RelativeHumidity are grouped with PRESSURE. NONE, the five listed unsupported kinds and
        /// any value not listed become Invalid.
        /// </summary>
        private static Constants.Quantities GetKeyedQuantity(KeyedValueQuantity keyedValueQuantity)
        {
            switch (keyedValueQuantity)
            {
                case KeyedValueQuantity.NONE:
                    return Constants.Quantities.Invalid;
                case KeyedValueQuantity.TEMPERATURE:
                    return Constants.Quantities.TEMPERATURE;
                case KeyedValueQuantity.VOLTAGE:
                case KeyedValueQuantity.CURRENT:
                case KeyedValueQuantity.RESISTANCE:
                case KeyedValueQuantity.FREQUENCY:
                case KeyedValueQuantity.HighFrequency:
                case KeyedValueQuantity.ElectricalCharge:
                    return Constants.Quantities.ELECTRICAL;
                case KeyedValueQuantity.PRESSURE:
                case KeyedValueQuantity.Percentage:
                case KeyedValueQuantity.RelativeHumidity:
                    return Constants.Quantities.PRESSURE;
                // Mass is the one case with its own MASS code. GetQuantity has no MASS case, so
                // converting that code back gives Generic.
                case KeyedValueQuantity.Mass:
                    return Constants.Quantities.MASS;
                case KeyedValueQuantity.Generic:
                case KeyedValueQuantity.Other:
                    return Constants.Quantities.Other;
                case KeyedValueQuantity.Vacuum:
                case KeyedValueQuantity.Acceleration:
                case KeyedValueQuantity.Conductivity:
                case KeyedValueQuantity.PAR:
                case KeyedValueQuantity.DustCollectionRate:
                    return Constants.Quantities.Invalid;
                default:
                    return Constants.Quantities.Invalid;
            }
        }
    }
}
