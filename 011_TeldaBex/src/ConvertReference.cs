/*
 * Converts calibrator and module records between the DordaLixInterface model and the ValtaRa
 * model, in both directions. Inbound, ConvCICalibratorToCalibrator checks the required identity
 * fields and throws a CommunicationException with ComStatus.DataMissing when one is null. It
 * passes each module to ConvCIModuleToModule, which builds the specification objects from the unit
 * table that instrumentServices supplies. The calibrator's due calibration is then taken from its
 * non-external module with the earliest last calibration date. Outbound,
 * ConvCalibratorsToCICalibrators rebuilds the interface objects, deriving reference type, module
 * type, specs and algorithm through the private helpers, and uses ConvertInstrument for name and
 * code lookups.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ValtaRa;
using Constants = ValtaRa.Constants;
using DordaLixInterface;
using ValleRo;
using TalbedexLang;

namespace TeldaBex
{
    /// <summary>
    /// Stateless helpers: every method works only on its arguments, so calls can be made in any
    /// order.
    /// </summary>
    static class ConvertReference
    {
        /// <summary>
        /// Converts a connected calibrator to CI Calibrator.
        /// </summary>
        /// <param name="connectedCalibrator">The connected calibrator.</param>
        /// <param name="instrumentServices">The instrument services.</param>
        /// <returns></returns>
        internal static CalibratorEx ConvCICalibratorToCalibrator(DordaLixInterface.Calibrator connectedCalibrator, IInstrumentServices instrumentServices)
        {
            // Holds the interval of the module with the earliest last calibration date found so
            // far; it stays null when there are no modules or every module is external.
            ValtaRa.CalnIntrvl calnInt = null;
            // Starting value for the minimum search, set later than any expected calibration date
            // so that the first qualifying module replaces it; a module whose date is not earlier
            // than it is never chosen.
            DateTime lastCalnDate = new DateTime(2100, 1, 1);
            CalibratorEx calibrator = new CalibratorEx();
            //check model
            if (connectedCalibrator.Model == null)
            {
                // Model, manufacturer and serial number are checked in that order, so the first
                // missing field decides the message and nothing after it is converted.
                throw new CommunicationException(LangMan.GetuniversalText("ModelNameMissing", " : Model Name Missing"), ComStatus.DataMissing);
            }
            calibrator.Model = connectedCalibrator.Model;

            // check manufacturer
            if (connectedCalibrator.Manufacturer == null)
            {
                throw new CommunicationException(LangMan.GetuniversalText("ManufacturerMissing", " : Manufacturer Missing"), ComStatus.DataMissing);
            }
            calibrator.Manufacturer = connectedCalibrator.Manufacturer;

            // check Serial number
            if (connectedCalibrator.SerialNumber == null)
            {
                // The model is prefixed to the message; it is already known to be non-null at this
                // point.
                throw new CommunicationException(connectedCalibrator.Model + LangMan.GetuniversalText("SerialNumberMissing", " : Serial Number Missing"), ComStatus.DataMissing);
            }
            calibrator.SerialNbr = connectedCalibrator.SerialNumber;
            
            // Software version and the two mobile security flags are copied without a null check,
            // because they are optional.
            calibrator.EmbdSoftVersion = connectedCalibrator.SoftwareVersion;

            calibrator.MobileSecuritySupported = connectedCalibrator.MobileSecuritySupported;
            calibrator.MobileSecurityEnabled = connectedCalibrator.MobileSecurityEnabled;
            
            // check the modules
            if (connectedCalibrator.Modules != null)
            foreach (DordaLixInterface.Module ciModule in connectedCalibrator.Modules)
            {
                // Any missing module field makes this call throw, which aborts the whole
                // calibrator conversion.
                ValtaRa.Module module = ConvCIModuleToModule(ciModule, instrumentServices);
                // Modules keep the order they have in the interface list.
                calibrator.IOModules.Add((ValtaRa.CalrIOModule)module);
                
                // Strict less-than keeps the first module when two share the same date. Example:
                // internal modules with dates D2 then D1, where D1 is earlier, end with D1's
                // interval; an external module with an even earlier date is ignored.
                if (module.DueCaln.LastCalnDate < lastCalnDate && !module.Model.External)
                {
                    lastCalnDate = module.DueCaln.LastCalnDate;
                    calnInt = module.DueCaln;
                }
            }
            // The calibrator shares the chosen module's interval object rather than copying its
            // values.
            calibrator.DueCaln = calnInt;
            return calibrator;
        }

        /// <summary>
        /// Converts a CI Module to a Module.
        /// </summary>
        /// <param name="connectedModule">The connected module.</param>
        /// <param name="instrumentServices">The instrument services.</param>
        /// <returns></returns>
        /// <exception cref="DordaLixInterface.CommunicationException">
        /// </exception>
        internal static ValtaRa.Module ConvCIModuleToModule(DordaLixInterface.Module connectedModule, IInstrumentServices instrumentServices)
        {
            // A null input module yields null instead of throwing.
            if (connectedModule != null)
            {
                ValtaRa.Module module;
                // Reference sensors become RefSensor; every other module kind becomes a plain
                // MeasModule, and later the specs are added to the list of whichever type was
                // created.
                if (connectedModule is DordaLixInterface.ReferenceSensor)
                {
                    module = new ValtaRa.RefSensor();
                }
                else
                {
                    module = new ValtaRa.MeasModule();
                }


                // check manufacturer

                if (connectedModule.Manufacturer == null)
                {
                    throw new CommunicationException(LangMan.GetuniversalText("ManufacturerMissing", " : Manufacturer Missing"), ComStatus.DataMissing);
                }
                // Each identity field is written as soon as it passes its check, but a later
                // failure throws, so no partly filled module is returned.
                module.Model.Manufacturer = connectedModule.Manufacturer;
                
                // check model name
                if (connectedModule.Model == null)
                {
                    throw new CommunicationException(LangMan.GetuniversalText("ModelNameMissing", " : Model Name Missing"), ComStatus.DataMissing);
                }
                module.Model.Model = connectedModule.Model;
                // check serial number
                if (connectedModule.SerialNumber == null)
                {
                    throw new CommunicationException(connectedModule.Model + LangMan.GetuniversalText("SerialNumberMissing", " : Serial Number Missing"), ComStatus.DataMissing);
                }
                module.SerialNbr = connectedModule.SerialNumber;
                // The External flag is what excludes a module from the calibrator's due-date
                // choice in ConvCICalibratorToCalibrator.
                module.Model.External = connectedModule.External;
                // The calibration date and interval are stored as a fixed interval in days, the
                // unit that the export writes.
                module.DueCaln = (ValtaRa.CalnIntrvl)new ValtaRa.CalnIntrvlFixed(connectedModule.CalibrationDate, connectedModule.CalibrationInterval, Constants.Units.DAY);
                module.CalnLabs = connectedModule.CalibrationLaboratoryName;

                // The unit table is fetched once per module, and only when there are specs to
                // convert.
                if (connectedModule.Specs.Count > 0)
                {
                    ValtaRa.MeasUnitsList mUnits = instrumentServices.GetAllUnitData();

                    // specification range and so on
                    foreach (DordaLixInterface.Specs specs in connectedModule.Specs)
                    {
                        // The resolution is taken from the text form of the error value, with
                        // Math.Min keeping it at or below GetMaxResolution. The relative error on
                        // the next line goes through the same steps.
                        ValtaRa.Value addition = new ValtaRa.Value(specs.BasicError, Math.Min(ValtaRa.Value.GetMaxResolution(), new ValtaRa.Value(specs.BasicError.ToString(), ValtaRa.Value.UseAwayFromZeroRounding).Resolution), ValtaRa.Value.UseAwayFromZeroRounding);
                        ValtaRa.Value percental = new ValtaRa.Value(specs.RelativeError, Math.Min(ValtaRa.Value.GetMaxResolution(), new ValtaRa.Value(specs.RelativeError.ToString(), ValtaRa.Value.UseAwayFromZeroRounding).Resolution), ValtaRa.Value.UseAwayFromZeroRounding);
                        // The spec's unit name is mapped to a unit code; a spec whose name maps to
                        // UNDEFINED is skipped entirely and adds nothing to the module.
                        ValtaRa.Constants.Units unitCode = ConvertInstrument.GetUnitCodeByName(specs.Unit);

                        if (unitCode != ValtaRa.Constants.Units.UNDEFINED)
                        {
                            ValtaRa.MeasUnit unit = new ValtaRa.MeasUnit();
                            // Linear search for the first unit with the matching code; if none
                            // matches, unit stays a default MeasUnit.
                            for (int i = 0; i < mUnits.Count; i++)
                            {
                                if (mUnits[i].UnitCode == (int)unitCode)
                                {
                                    unit = mUnits[i];
                                    break;
                                }
                            }

                            // the rest of the specification is read here and added to the specification objects
                            ValtaRa.UncertaintySpecs uncSpecs = new ValtaRa.UncertaintySpecs(new ValtaRa.QuantityValue(unit, addition), new ValtaRa.QuantityValue(unit, percental), ValtaRa.Constants.SuperPosnMethods.Square);
                            ValtaRa.ModuleSpecs moduleSpecs;
                            // The unit's quantity picks the specs subclass, so pressure,
                            // electrical and temperature specs get their extra attribute and any
                            // other quantity gets ValueModuleSpecs.
                            switch (unit.QuantityCode)
                            {
                                case (int)ValtaRa.Constants.Quantities.PRESSURE:
                                    // The pressure type is converted by numeric cast between the
                                    // two enums, which depends on their underlying values
                                    // matching.
                                    moduleSpecs = new ValtaRa.PressureModuleSpecs(uncSpecs, (ValtaRa.Constants.PressureTypes)specs.PressureType);
                                    if (specs.PressureType == DordaLixInterface.PressureTypes.Undefined) // as the specs builder is adding the default Pressure type value, when the CI doesn't have it, we have to compensate for that here
                                    {
                                        ((ValtaRa.PressureModuleSpecs)moduleSpecs).PressureType = ValtaRa.Constants.PressureTypes.ABSOLUTE;
                                    }
                                    break;
                                case (int)ValtaRa.Constants.Quantities.ELECTRICAL:
                                    // Wire count is likewise carried over by numeric cast.
                                    moduleSpecs = new ValtaRa.ElectricalModuleSpecs(uncSpecs, (ValtaRa.Constants.WireCounts)specs.WireCount);
                                    break;
                                case (int)ValtaRa.Constants.Quantities.TEMPERATURE:
                                    // A sensor family other than RTD or TC leaves the sensor null,
                                    // and the specs then hold no sensor.
                                    ValtaRa.MeasSensor sensor = null;
                                    if (specs.SensorFamily == DordaLixInterface.SensorFamilies.RTD)
                                    {
                                        // For RTD and TC the sensor code comes from the sensor
                                        // type name through ConvertInstrument.
                                        sensor = new ValtaRa.SensorRTD((int)ConvertInstrument.GetSensorCodeByName(specs.SensorType));
                                    }
                                    else if (specs.SensorFamily == DordaLixInterface.SensorFamilies.TC)
                                    {
                                        sensor = new ValtaRa.SensorTC((int)ConvertInstrument.GetSensorCodeByName(specs.SensorType));
                                        // A reference junction is attached only when the interface
                                        // gives a defined mode; otherwise the TC sensor has no RJ.
                                        if (specs.RJMode != DordaLixInterface.IOBlockTemperatureTC.RJModes.UNDEFINED)
                                        {
                                            ((ValtaRa.SensorTC)sensor).RJ = new ValtaRa.RefJunction((int)specs.RJMode);
                                        }
                                    }
                                    // The temperature scale is set only when a sensor was created.
                                    if (sensor != null)
                                        sensor.TempScale = ConvertInstrument.GetTemperatureScale(specs.TemperatureScale);

                                    moduleSpecs = new ValtaRa.TemperatureModuleSpecs(uncSpecs, sensor, 0);

                                    break;
                                default:
                                    moduleSpecs = new ValtaRa.ValueModuleSpecs(uncSpecs);
                                    break;
                            }
                            // Low and high bounds are given in the same unit as the errors and use
                            // away-from-zero rounding.
                            moduleSpecs.Range = new ValtaRa.Range(unit, new ValtaRa.Value(specs.Low, ValtaRa.Value.UseAwayFromZeroRounding), new ValtaRa.Value(specs.High, ValtaRa.Value.UseAwayFromZeroRounding));

                            if (specs.IOMethod == DordaLixInterface.IOMethods.Undefined) // as the specs builder is adding the default IOMethod value (SourceAndRead), when the CI doesn't have it, we have to compensate for that here
                            {
                                moduleSpecs.DataIOMethod = ValtaRa.Constants.IOMethods.UNDEFINED;
                            }
                            else
                            {
                                // A defined IO method is carried over by numeric cast between the
                                // two enums.
                                moduleSpecs.DataIOMethod = (ValtaRa.Constants.IOMethods)specs.IOMethod;
                            }


                            // Only Linear maps to Linear; every other value, including undefined,
                            // becomes Difference.
                            if (specs.SpecsCalcAlgorithm == DordaLixInterface.SpecsCalcAlgorithms.Linear)
                            {
                                moduleSpecs.SpecsCalcAlgorithm = Constants.SpecsCalcAlgorithms.Linear;
                            }
                            else
                            {
                                moduleSpecs.SpecsCalcAlgorithm = Constants.SpecsCalcAlgorithms.Difference;
                            }


                            // Operating range, exclusion range and coefficient are considered only
                            // when a temperature unit name is given.
                            if (specs.TemperatureRangeUnit != null)
                            {
                                ValtaRa.MeasUnit tUnit = new ValtaRa.MeasUnit();
                                // Only temperature units are searched, matched by their text form;
                                // with no match, tUnit stays a default MeasUnit.
                                for (int i = 0; i < mUnits.Count; i++)
                                {
                                    if (mUnits[i].QuantityCode == (int)ValtaRa.Constants.Quantities.TEMPERATURE)
                                    {
                                        if (mUnits[i].ToString() == specs.TemperatureRangeUnit)
                                        {
                                            tUnit = mUnits[i];
                                            break;
                                        }
                                    }
                                }
                                if ((specs.MinOperatingTemperature != 0) || (specs.MaxOperatingTemperature != 0)) // the range has to contain some non-zero value before we'll apply it
                                {
                                    moduleSpecs.OperatingTemperature = new ValtaRa.Range(tUnit, new ValtaRa.Value(specs.MinOperatingTemperature, ValtaRa.Value.UseAwayFromZeroRounding), new ValtaRa.Value(specs.MaxOperatingTemperature, ValtaRa.Value.UseAwayFromZeroRounding));
                                }
                                if ((specs.MinSpecsTemperature != 0) || (specs.MaxSpecsTemperature != 0)) // the range has to contain some non-zero value before we'll apply it
                                {
                                    moduleSpecs.TemperatureExcludeRange = new ValtaRa.Range(tUnit, new ValtaRa.Value(specs.MinSpecsTemperature, ValtaRa.Value.UseAwayFromZeroRounding), new ValtaRa.Value(specs.MaxSpecsTemperature, ValtaRa.Value.UseAwayFromZeroRounding));
                                }
                                // A zero coefficient is treated as absent and leaves the property
                                // unset; a non-zero one is converted through its string form.
                                if (specs.TemperatureCoefficient != 0)
                                {
                                    moduleSpecs.TemperatureCoefficient = new ValtaRa.QuantityValue(tUnit, new ValtaRa.Value(specs.TemperatureCoefficient.ToString(), ValtaRa.Value.UseAwayFromZeroRounding));
                                }
                            }

                            // add the specification to the module
                            if (module is ValtaRa.RefSensor)
                            {
                                ((ValtaRa.RefSensor)module).Specs.Add(moduleSpecs);
                            }
                            else
                            {
                                ((ValtaRa.MeasModule)module).Specs.Add(moduleSpecs);
                            }
                        }
                    }
                }
                // Specs that were skipped because of an unknown unit leave the module with fewer
                // specs than the input had.
                return module;
            }
            return null;
        }

        /// <summary>
        /// Converts a list of ValtaRa.Calibrator objects to a list of DordaLixInterface.Calibrator objects.
        /// </summary>
        /// <param name="references">The list of references to convert to DordaLixInterface.Calibrator objects.</param>
        /// <returns></returns>
        internal static IEnumerable<DordaLixInterface.Calibrator> ConvCalibratorsToCICalibrators(CalibratorList references)
        {
            // The result is built eagerly, so an exception for one module means no calibrators are
            // returned.
            List<DordaLixInterface.Calibrator> connectedCalibrators = new List<DordaLixInterface.Calibrator>();
            foreach (ValtaRa.Calibrator reference in references)
            {
                DordaLixInterface.Calibrator connectedCalibrator = new DordaLixInterface.Calibrator();

                connectedCalibrator.Manufacturer = reference.Manufacturer;
                // Mobile security is always reported as unsupported and disabled, whatever the
                // source calibrator holds.
                connectedCalibrator.MobileSecurityEnabled = false;
                connectedCalibrator.MobileSecuritySupported = false;
                connectedCalibrator.Model = reference.Model;
                // Reference type is derived from the module kinds, not read from the reference.
                connectedCalibrator.ReferenceType = GetReferenceType(reference.IOModules);
                connectedCalibrator.SerialNumber = reference.SerialNbr;
                connectedCalibrator.SoftwareVersion = reference.EmbdSoftVersion;
                // Without a due calibration, the calendar fields keep the defaults of a new
                // interface Calibrator.
                if (reference.DueCaln != null)
                {
                    connectedCalibrator.CalibrationDate = reference.DueCaln.LastCalnDate;
                    connectedCalibrator.CalibrationInterval = reference.DueCaln.CalibrationInterval;
                    connectedCalibrator.DueDate = reference.DueCaln.DueDateDatabase;
                }

                List<DordaLixInterface.Module> connectedModules = new List<DordaLixInterface.Module>();
                foreach (ValtaRa.CalrIOModule calrModule in reference.IOModules)
                {
                    DordaLixInterface.Module connectedModule = new DordaLixInterface.Module();

                    // Only MeasModule instances, including subclasses such as Weight and
                    // RefSensor, can be exported; any other module type throws
                    // ApplicationException.
                    if (calrModule is MeasModule)
                    {
                        if (((MeasModule)calrModule).DueCaln != null)
                        {
                            connectedModule.CalibrationDate = ((MeasModule)calrModule).DueCaln.LastCalnDate;
                            connectedModule.CalibrationInterval = ((MeasModule)calrModule).DueCaln.CalibrationInterval;
                            // DueDateDatabase supplies the due date written to the interface
                            // object.
                            connectedModule.DueDate = ((MeasModule)calrModule).DueCaln.DueDateDatabase;
                        }

                        connectedModule.CalibrationLaboratoryName = ((MeasModule)calrModule).CalnLabs;
                        connectedModule.External = ((MeasModule)calrModule).External;
                        connectedModule.Manufacturer = ((MeasModule)calrModule).Model.Manufacturer;
                        connectedModule.Model = ((MeasModule)calrModule).Model.Model;
                        connectedModule.ModuleType = GetModuleType((MeasModule)calrModule);
                        // Reference notes are always written as an empty string.
                        connectedModule.ReferenceNotes = "";
                        connectedModule.SerialNumber = ((MeasModule)calrModule).SerialNbr;
                        // Specs are converted one by one by GetSpecs.
                        connectedModule.Specs = GetSpecs((MeasModule)calrModule);
                    }
                    else
                    {
                        throw new ApplicationException(LangMan.GetDialogText("ModuleTypeNotSupported", "Module type '%1' not supported.", calrModule.GetType().Name));
                    }

                    connectedModules.Add(connectedModule);
                }
                connectedCalibrator.Modules = connectedModules;
                connectedCalibrators.Add(connectedCalibrator);
            }
            return connectedCalibrators;
        }

        /// <summary>
        /// Gets the reference type, which is based on the type of modules. If any module
        /// is a weight, then the reference type is a verification pump, otherwise source/measure.
        /// </summary>
        /// <param name="modules">The modules.</param>
        /// <returns></returns>
        private static ReferenceTypes GetReferenceType(CalrModulesList modules)
        {
            // A single Weight module is enough to mark the whole calibrator as a verification
            // pump.
            if (modules.OfType<Weight>().Any())
            {
                return ReferenceTypes.VerificationPump;
            }
            return ReferenceTypes.SourceMeasure;
        }

        /// <summary>
        /// Gets the type of the module.
        /// </summary>
        /// <param name="mod">The module.</param>
        /// <returns></returns>
        private static ModuleTypes GetModuleType(ValtaRa.MeasModule mod)
        {
            // Weight is tested before RefSensor, so a module of both kinds reports Weight;
            // anything else is an IO module.
            if (mod is ValtaRa.Weight)
            {
                return ModuleTypes.Weight;
            }
            else if (mod is ValtaRa.RefSensor)
            {
                return ModuleTypes.RefSensor;
            }
            return ModuleTypes.IOModule;
        }

        /// <summary>
        /// Gets the specifications.
        /// </summary>
        /// <param name="mod">The module.</param>
        /// <returns></returns>
        /// <exception cref="System.NotSupportedException"></exception>
        private static List<DordaLixInterface.Specs> GetSpecs(ValtaRa.MeasModule mod)
        {
            // Builds one interface Specs for each module spec, in the same order.
            List<DordaLixInterface.Specs> specs = new List<DordaLixInterface.Specs>();
            foreach (ValtaRa.ModuleSpecs modSpecs in mod.Specs)
            {
                DordaLixInterface.Specs connectedSpecs = new DordaLixInterface.Specs();
                // Each value is copied as its raw reading plus resolution, so precision survives
                // the round trip.
                connectedSpecs.BasicError = new DordaLixInterface.Value(modSpecs.AdditivePart.Value.RawReading, modSpecs.AdditivePart.Value.Resolution);
                connectedSpecs.RelativeError = new DordaLixInterface.Value(modSpecs.PercentPart.Value.RawReading, modSpecs.PercentPart.Value.Resolution);
                connectedSpecs.High = new DordaLixInterface.Value(modSpecs.Range.High.RawReading, modSpecs.Range.High.Resolution);
                connectedSpecs.Low = new DordaLixInterface.Value(modSpecs.Range.Low.RawReading, modSpecs.Range.Low.Resolution);
                connectedSpecs.IOMethod = ConvertInstrument.GetIOMethod(modSpecs.DataIOMethod);
                // Temperature ranges are converted to plain doubles, dropping their units.
                connectedSpecs.MaxOperatingTemperature = (double)modSpecs.OperatingTemperature.High;
                connectedSpecs.MinOperatingTemperature = (double)modSpecs.OperatingTemperature.Low;
                connectedSpecs.MaxSpecsTemperature = (double)modSpecs.TemperatureExcludeRange.High;
                connectedSpecs.MinSpecsTemperature = (double)modSpecs.TemperatureExcludeRange.Low;
                // Pressure type is set only for pressure specs; for other specs it keeps the
                // default of a new Specs.
                if (modSpecs is ValtaRa.PressureModuleSpecs)
                {
                    connectedSpecs.PressureType = (DordaLixInterface.PressureTypes)((ValtaRa.PressureModuleSpecs)modSpecs).PressureType;
                }
                // Throws NotSupportedException for an algorithm other than Linear or Difference.
                connectedSpecs.SpecsCalcAlgorithm = GetSpecsCalcAlgorithm(modSpecs.SpecsCalcAlgorithm);
                connectedSpecs.TemperatureCoefficient = (double)modSpecs.TemperatureCoefficient.Value;
                // The temperature range unit name is taken from the coefficient's unit, not from
                // either temperature range.
                connectedSpecs.TemperatureRangeUnit = ConvertInstrument.GetUnitNameByCode(modSpecs.TemperatureCoefficient.Unit);
                connectedSpecs.Unit = ConvertInstrument.GetUnitNameByCode(modSpecs.Range.Unit);
                // Electrical specs supply the wire count here; temperature specs set it further
                // down.
                if (modSpecs is ValtaRa.ElectricalModuleSpecs)
                {
                    connectedSpecs.WireCount = (int)((ValtaRa.ElectricalModuleSpecs)modSpecs).WireCount;
                }
                if (modSpecs is ValtaRa.TemperatureModuleSpecs)
                {
                    // The sensor type name is looked up from the whole sensor object.
                    connectedSpecs.SensorType = ConvertInstrument.GetSensor(((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor);
                    if (((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor != null)
                    {
                        if (((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor is ValtaRa.SensorRTD)
                        {
                            connectedSpecs.SensorFamily = DordaLixInterface.SensorFamilies.RTD;
                        }
                        if (((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor is ValtaRa.SensorTC)
                        {
                            connectedSpecs.SensorFamily = DordaLixInterface.SensorFamilies.TC;
                            // RJ mode is written only for TC sensors that carry a reference
                            // junction, by numeric cast.
                            if (((ValtaRa.SensorTC)((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor).RJ != null)
                            {
                                connectedSpecs.RJMode = (DordaLixInterface.IOBlockTemperatureTC.RJModes)(((ValtaRa.SensorTC)((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor).RJ.Mode);
                            }
                        }
                    }
                    connectedSpecs.WireCount = (int)((ValtaRa.TemperatureModuleSpecs)modSpecs).WireCount;
                    // Temperature scale is copied by numeric cast between the two enums.
                    connectedSpecs.TemperatureScale = (DordaLixInterface.TemperatureScales)((ValtaRa.TemperatureModuleSpecs)modSpecs).Sensor.TempScale;
                }
                specs.Add(connectedSpecs);
            }
            return specs;
        }

        /// <summary>
        /// Gets the specs calc algorithm.
        /// </summary>
        /// <param name="omSpecsCalcAlgorithms">The om specs calc algorithms.</param>
        /// <returns></returns>
        /// <exception cref="System.NotSupportedException"></exception>
        private static SpecsCalcAlgorithms GetSpecsCalcAlgorithm(Constants.SpecsCalcAlgorithms omSpecsCalcAlgorithms)
        {
            // Maps the two known algorithms one to one. Inbound conversion maps every non-Linear
            // value to Difference, so a round trip keeps these two values unchanged.
            switch (omSpecsCalcAlgorithms)
            {
                case ValtaRa.Constants.SpecsCalcAlgorithms.Difference:
                    return SpecsCalcAlgorithms.Difference;
                case ValtaRa.Constants.SpecsCalcAlgorithms.Linear:
                    return SpecsCalcAlgorithms.Linear;
                default:
                    // Any other enum value is rejected instead of being guessed.
                    throw new NotSupportedException(LangMan.GetuniversalText("UnknownSpecsCalcAlgorithm", "Unknown SpecsCalcAlgorithm."));
            }
        }
    }
}
