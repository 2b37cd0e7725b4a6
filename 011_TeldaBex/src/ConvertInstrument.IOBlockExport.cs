/*
 * Converts a ValtaRa IO block into the matching DordaLixInterface IO block, and maps IO-method,
 * transfer-function and temperature-scale enums between the two libraries. GetIOBlock checks the
 * source's category and runtime type in a fixed order, creates one target block, and copies the
 * fields that block type needs. After that chain it fills Low, High and Unit for span-based
 * targets, and last of all sets IOMethod through GetIOMethod. Any input it cannot express is
 * rejected with a CommunicationException carrying a ComStatus code, so a caller gets either a
 * complete block or an exception. The manual reference-junction path calls ChangeUnit on the
 * source's RJ temperature, so it changes the caller's object as well as reading it.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using ValtaRa;
using Constants = ValtaRa.Constants;
using DordaLixInterface;
using VelleliaCIClientConsumer = Vellelia.CWSI.Clients.Consumer;

namespace TeldaBex
{
    internal static partial class ConvertInstrument
    {
        #region Variables

        #endregion Variables

        #region Properties

        #endregion Properties

        #region Methods

        #region Public to common interface
        /// <summary>
        /// Reads iob.Category before any null test, so iob must not be null. Each branch of the
        /// if/else chain either assigns ioBlockBase or throws, so the method never returns null.
        /// The branch is picked by the first test that matches: the two category tests come first,
        /// then the runtime-type tests in the order written.
        /// </summary>
        private static DordaLixInterface.IOBlockBase GetIOBlock(ValtaRa.IOBlock iob)
        {

            // Stays null only until one branch replaces it. The shared span and IOMethod steps
            // after the chain rely on that.
            DordaLixInterface.IOBlockBase ioBlockBase = null;

            // The category test runs before any type test. A block of any runtime type with the
            // Electrical category lands here, except IOBlockMass, which is excluded so it reaches
            // its own branch further down.
            if ((iob.Category == ValtaRa.Constants.Categories.Electrical) && !(iob is ValtaRa.IOBlockMass))
            {
                // Electrical-category blocks accept only SIMULATION_AI_UNLINEARIZED. Any other
                // method throws, with the method's enum name as the message.
                if (iob.DataIOMethod != ValtaRa.Constants.IOMethods.SIMULATION_AI_UNLINEARIZED)
                {
                    throw new DordaLixInterface.CommunicationException(iob.DataIOMethod.ToString(), DordaLixInterface.ComStatus.BX_ERROR_IO_METHOD);
                }
                else
                {
                    // The source's RequiredResolution is stored in RequiredReadability on the
                    // analog readout. The digital readout below stores it in RequiredResolution
                    // instead.
                    DordaLixInterface.IOBlockAnalogReadout aiBlock = new IOBlockAnalogReadout();

                    aiBlock.RequiredReadability = iob.RequiredResolution;
                    // The keyed quantity is derived from the source unit, not from the range unit
                    // used later for the span.
                    aiBlock.KeyedQuantity = ConvertInstrument.GetQuantity(iob.Unit);
                    aiBlock.UseEntryResolution = false;

                    ioBlockBase = (DordaLixInterface.IOBlockBase)aiBlock;
                }
            }
            else if ((iob.Category == ValtaRa.Constants.Categories.DigitalVariable) && !(iob is ValtaRa.IOBlockMass))
            {
                // Uses the same single-method rule as the electrical-category branch, and is also
                // skipped for IOBlockMass.
                if (iob.DataIOMethod != ValtaRa.Constants.IOMethods.SIMULATION_AI_UNLINEARIZED)
                {
                    throw new DordaLixInterface.CommunicationException(iob.DataIOMethod.ToString(), DordaLixInterface.ComStatus.BX_ERROR_IO_METHOD);
                }
                else
                {
                    // Mirrors the analog readout branch. The only difference is that the
                    // resolution goes into the readout's own RequiredResolution property.
                    DordaLixInterface.IOBlockDigitalReadout drBlock = new IOBlockDigitalReadout();

                    drBlock.RequiredResolution = iob.RequiredResolution;
                    drBlock.KeyedQuantity = ConvertInstrument.GetQuantity(iob.Unit);
                    drBlock.UseEntryResolution = false;

                    ioBlockBase = (DordaLixInterface.IOBlockBase)drBlock;
                }
            }
            else if (iob is ValtaRa.IOBlockPressure)
            {
                // PressureType is converted by a numeric enum cast, so the two PressureType enums
                // must keep the same underlying values. Range and unit are added after the chain
                // only if the new block derives from IOBlockSpanBase.
                DordaLixInterface.IOBlockPressure pressureBlock = new DordaLixInterface.IOBlockPressure();
                pressureBlock.PressureType = (DordaLixInterface.PressureTypes)((ValtaRa.IOBlockPressure)iob).PressureType;
                ioBlockBase = (DordaLixInterface.IOBlockBase)pressureBlock;
            }
            else if (iob is ValtaRa.IOBlockElectrical)
            {
                // Any of these eight frequency or reciprocal-frequency unit codes selects a
                // frequency block. Every other unit becomes a plain electrical block.
                if (iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.HZ ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.KHZ ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.MHZ ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.ONE_PER_HZ ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.ONE_PER_KHZ ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.ONE_PER_MHZ ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.CPH ||
                        iob.Unit.UnitCode == (int)ValtaRa.Constants.Units.CPM)
                {
                    // Extra fields are copied only for OUTPUT_PULSES and INPUT_PULSES. With any
                    // other method the frequency block keeps its defaults, apart from the range
                    // and IOMethod set later.
                    DordaLixInterface.IOBlockFrequency frequencyBlock = new DordaLixInterface.IOBlockFrequency();
                    if (iob.DataIOMethod == ValtaRa.Constants.IOMethods.OUTPUT_PULSES)
                    {
                        // Output pulses need an amplitude. A missing amplitude throws
                        // BX_ERROR_AMPLITUDE_UNIT with an empty message instead of sending a
                        // default.
                        if (((ValtaRa.IOBlockElectrical)iob).Amplitude != null)
                        {
                            frequencyBlock.Amplitude = (double)((ValtaRa.IOBlockElectrical)iob).Amplitude.Value;
                            frequencyBlock.AmplitudeUnit = ConvertInstrument.GetUnitNameByCode(((ValtaRa.IOBlockElectrical)iob).Amplitude.Unit);
                        }
                        else
                        {
                            throw new DordaLixInterface.CommunicationException("", DordaLixInterface.ComStatus.BX_ERROR_AMPLITUDE_UNIT);
                        }


                        // WaveForm is converted by a numeric enum cast. The duty cycle is copied
                        // without any check.
                        frequencyBlock.WaveForm = (DordaLixInterface.IOBlockFrequency.WaveForms)((ValtaRa.IOBlockElectrical)iob).WaveForm;
                        frequencyBlock.FreqPulseDutyCycle = ((ValtaRa.IOBlockElectrical)iob).FrequencyDutyCycle;
                    }
                    else if (iob.DataIOMethod == ValtaRa.Constants.IOMethods.INPUT_PULSES)
                    {
                        // Only photoelectric contacts carry a trigger level. Every other contact
                        // type copies just the contact type.
                        if (((ValtaRa.IOBlockElectrical)iob).ContactType == Constants.ContactTypes.PhotoElectric)
                        {
                            frequencyBlock.ContactType = (DordaLixInterface.ContactTypes)((ValtaRa.IOBlockElectrical)iob).ContactType;

                            // For input pulses a missing trigger level is an error. The state
                            // branch below handles the same case by storing NaN.
                            if (((ValtaRa.IOBlockElectrical)iob).TriggerLevel != null)
                            {
                                frequencyBlock.TriggerLevel = (double)((ValtaRa.IOBlockElectrical)iob).TriggerLevel.Value;
                                frequencyBlock.TriggerLevelUnit = ConvertInstrument.GetUnitNameByCode(((ValtaRa.IOBlockElectrical)iob).TriggerLevel.Unit);
                            }
                            else
                            {
                                throw new DordaLixInterface.CommunicationException("", DordaLixInterface.ComStatus.BX_ERROR_TRIGGER_UNIT);
                            }
                        }
                        else
                        {
                            frequencyBlock.ContactType = (DordaLixInterface.ContactTypes)((ValtaRa.IOBlockElectrical)iob).ContactType;
                        }
                    }

                    ioBlockBase = (DordaLixInterface.IOBlockBase)frequencyBlock;
                }
                else
                {
                    // For a non-frequency unit, only the channel number is copied from Port.
                    DordaLixInterface.IOBlockElectrical electricalBlock = new DordaLixInterface.IOBlockElectrical();
                    electricalBlock.ChannelNumber = ((ValtaRa.IOBlockElectrical)iob).Port;
                    ioBlockBase = (DordaLixInterface.IOBlockBase)electricalBlock;
                }
            }
            else if (iob is ValtaRa.IOBlockTemperature)
            {
                // Works in two passes: first the block class is chosen from the sensor type, then
                // the sensor description, scale and channel are filled in afterwards.
                DordaLixInterface.IOBlockTemperatureBase temperatureBlock;

                // RTD and Callendar-Van Dusen sensors both produce an RTD block and copy their
                // wire count. They differ only in the sensor object attached in the second pass.
                if (((ValtaRa.IOBlockTemperature)iob).TempSensor is ValtaRa.SensorRTD)
                {
                    temperatureBlock = new DordaLixInterface.IOBlockTemperatureRTD();
                    ((DordaLixInterface.IOBlockTemperatureRTD)temperatureBlock).WireCount = ((ValtaRa.SensorRTD)((ValtaRa.IOBlockTemperature)iob).TempSensor).WiresNbr;
                }
                else if (((ValtaRa.IOBlockTemperature)iob).TempSensor is ValtaRa.SensorCallendarVanDusen)
                {
                    temperatureBlock = new DordaLixInterface.IOBlockTemperatureRTD();
                    ((DordaLixInterface.IOBlockTemperatureRTD)temperatureBlock).WireCount = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).WiresNbr;
                }
                else if (((ValtaRa.IOBlockTemperature)iob).TempSensor is ValtaRa.SensorTC)
                {
                    // For a thermocouple, the reference-junction mode comes from the RJ object's
                    // runtime type and, for some types, from its Mode.
                    temperatureBlock = new DordaLixInterface.IOBlockTemperatureTC();

                    // An external RJ copies its own sensor only when that sensor is an RTD or a
                    // Callendar-Van Dusen sensor; other sensor types or a null sensor leave
                    // ExternalRJSensor unset. The RJ mode is set either way. A null RJ fails both
                    // type tests and both null-guarded mode tests, so it ends as UNDEFINED.
                    if (((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ is ValtaRa.ExternalRJ)
                    {
                        // The external RTD sensor is wrapped in a plain Sensor. The Callendar-Van
                        // Dusen one gets A, B, C, R0, its limits and its resolution copied one by
                        // one, matching how the block's main sensor is built further down.
                        if (((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor != null)
                        {
                            if (((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor is ValtaRa.SensorRTD)
                            {
                                ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor = new Sensor(GetSensor(((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor));
                                ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJWirecount = ((ValtaRa.SensorRTD)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).WiresNbr;
                            }
                            else if (((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor is ValtaRa.SensorCallendarVanDusen)
                            {
                                ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor = new DordaLixInterface.CallendarVanDusenDefinedSensor(GetSensor(((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor));
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).A = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).A;
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).B = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).B;
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).C = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).C;
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).R0 = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).R0;
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).LowLimit = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).LowLimit;
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).HighLimit = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).HighLimit;
                                ((DordaLixInterface.CallendarVanDusenDefinedSensor)((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJSensor).Resolution = ConvertInstrument.GetValueResolution(((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).resolution);
                                ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ExternalRJWirecount = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.ExternalRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Sensor).WiresNbr;
                            }
                        }

                        // For an external RJ, the Measured mode maps to INTERNAL. Every other mode
                        // of an external RJ maps to EXTERNAL.
                        if (((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ.Mode == ValtaRa.Constants.ReferenceModes.Measured)
                        {
                            ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).RJMode = IOBlockTemperatureTC.RJModes.INTERNAL;
                        }
                        else
                        {
                            ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).RJMode = IOBlockTemperatureTC.RJModes.EXTERNAL;
                        }
                    }
                    else if (((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ is ValtaRa.ManualRJ)
                    {
                        ((ValtaRa.ManualRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Temperature.ChangeUnit(iob.Range.Unit);
                        ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).ManualRJTemperature = (double)((ValtaRa.ManualRJ)((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ).Temperature.Value;
                        ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).RJMode = IOBlockTemperatureTC.RJModes.MANUAL;
                    }
                    else if (((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ != null && ((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ.Mode == ValtaRa.Constants.ReferenceModes.Automatic)
                    {
                        ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).RJMode = IOBlockTemperatureTC.RJModes.AUTOMATIC;
                    }
                    else if (((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ != null && ((ValtaRa.SensorTC)((ValtaRa.IOBlockTemperature)iob).TempSensor).RJ.Mode == ValtaRa.Constants.ReferenceModes.ExtManual)
                    {
                        ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).RJMode = IOBlockTemperatureTC.RJModes.EXTERNAL_MANUAL;
                    }
                    else
                    {
                        ((DordaLixInterface.IOBlockTemperatureTC)temperatureBlock).RJMode = IOBlockTemperatureTC.RJModes.UNDEFINED;
                    }
                }
                else if (((ValtaRa.IOBlockTemperature)iob).TempSensor == null)
                {
                    // With no sensor, a bare base block is created. It gets only the channel
                    // number: no sensor description and no scale.
                    temperatureBlock = new DordaLixInterface.IOBlockTemperatureBase();
                }
                else
                {
                    // A sensor of any type not handled above is rejected, with its ToString text
                    // as the message.
                    throw new DordaLixInterface.CommunicationException(((ValtaRa.IOBlockTemperature)iob).TempSensor.ToString(), DordaLixInterface.ComStatus.BX_ERROR_SENSOR);
                }

                // Second pass. A Callendar-Van Dusen sensor gets a defined-sensor object carrying
                // its coefficients, limits and resolution. Any other non-null sensor is wrapped in
                // a plain Sensor built from GetSensor.
                if (((ValtaRa.IOBlockTemperature)iob).TempSensor is ValtaRa.SensorCallendarVanDusen)
                {
                    temperatureBlock.Sensor = new DordaLixInterface.CallendarVanDusenDefinedSensor(GetSensor(((ValtaRa.IOBlockTemperature)iob).TempSensor));
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).A = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).A;
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).B = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).B;
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).C = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).C;
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).R0 = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).R0;
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).LowLimit = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).LowLimit;
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).HighLimit = ((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).HighLimit;
                    ((DordaLixInterface.CallendarVanDusenDefinedSensor)temperatureBlock.Sensor).Resolution = ConvertInstrument.GetValueResolution(((ValtaRa.SensorCallendarVanDusen)((ValtaRa.IOBlockTemperature)iob).TempSensor).resolution);

                }
                else if (((ValtaRa.IOBlockTemperature)iob).TempSensor != null)
                {
                    temperatureBlock.Sensor = new DordaLixInterface.Sensor(GetSensor(((ValtaRa.IOBlockTemperature)iob).TempSensor));
                }
                // The scale is set only when a sensor exists. A sensorless block keeps whatever
                // default scale the base block has.
                if (((ValtaRa.IOBlockTemperature)iob).TempSensor != null)
                {
                    temperatureBlock.TemperatureScale = ConvertInstrument.GetTemperatureScale(((ValtaRa.IOBlockTemperature)iob).TempSensor.TempScale);
                }
                // The channel number is set for every temperature block, including the sensorless
                // one.
                temperatureBlock.ChannelNumber = ((ValtaRa.IOBlockTemperature)iob).Port;
                ioBlockBase = (DordaLixInterface.IOBlockBase)temperatureBlock;
            }
            else if (iob is ValtaRa.IOBlockValue)
            {
                // A value block maps to a generic block with no fields of its own. Only the span
                // step and IOMethod can add data to it.
                DordaLixInterface.IOBlockGeneric genericIOBlock = new DordaLixInterface.IOBlockGeneric();
                ioBlockBase = (DordaLixInterface.IOBlockBase)genericIOBlock;
            }
            else if (iob is ValtaRa.IOBlockState)
            {
                // The set point and reset point are checked before they are converted. If either
                // one is illegal, the method throws BX_ERROR_STATE_UNIT and no state block is
                // returned.
                DordaLixInterface.IOBlockState stateInstrumentBlock = new DordaLixInterface.IOBlockState();

                if (((ValtaRa.IOBlockState)iob).SetPoint.IsIllegalValue || ((ValtaRa.IOBlockState)iob).ReSetPoint.IsIllegalValue)
                {
                    throw new DordaLixInterface.CommunicationException("", DordaLixInterface.ComStatus.BX_ERROR_STATE_UNIT);
                }

                // The explicit double casts are applied only after the IsIllegalValue check above
                // has passed.
                stateInstrumentBlock.SetPoint = new DordaLixInterface.Value((double)((ValtaRa.IOBlockState)iob).SetPoint);
                stateInstrumentBlock.ReSetPoint = new DordaLixInterface.Value((double)((ValtaRa.IOBlockState)iob).ReSetPoint);

                // An UNDEFINED set state is rejected. Any other state is then converted by a
                // numeric enum cast, so the two state enums must keep matching values.
                if (((ValtaRa.IOBlockState)iob).SetState == ValtaRa.Constants.States.UNDEFINED)
                {
                    throw new DordaLixInterface.CommunicationException(ValtaRa.Constants.States.UNDEFINED.ToString(), DordaLixInterface.ComStatus.BX_ERROR_STATE_MODE);
                }

                stateInstrumentBlock.SetState = (DordaLixInterface.IOBlockState.States)((ValtaRa.IOBlockState)iob).SetState;

                // A photoelectric contact copies its trigger level when present and uses NaN when
                // missing, so state blocks never fail for lack of a trigger level.
                if (((ValtaRa.IOBlockState)iob).ContactType == Constants.ContactTypes.PhotoElectric)
                {
                    stateInstrumentBlock.ContactType = (DordaLixInterface.ContactTypes)((ValtaRa.IOBlockState)iob).ContactType;

                    if (((ValtaRa.IOBlockState)iob).TriggerLevel != null)
                    {
                        stateInstrumentBlock.TriggerLevel = (double)((ValtaRa.IOBlockState)iob).TriggerLevel.Value;
                    }
                    else
                    {
                        stateInstrumentBlock.TriggerLevel = double.NaN;
                    }
                }
                else
                {
                    stateInstrumentBlock.ContactType = (DordaLixInterface.ContactTypes)((ValtaRa.IOBlockState)iob).ContactType;
                }

                // The open/close inversion flag is copied for every state block, whatever the
                // contact type.
                stateInstrumentBlock.InvertOpenClose = ((ValtaRa.IOBlockState)iob).InvertOpenClose;

                ioBlockBase = (DordaLixInterface.IOBlockBase)stateInstrumentBlock;
            }
            else if (iob is ValtaRa.IOBlockDigital)
            {
                // A digital block copies the instrument data, the variable index and a quantity
                // keyed from the source unit.
                DordaLixInterface.IOBlockDigital digitalIOBlock = new DordaLixInterface.IOBlockDigital();
                digitalIOBlock.DigitalInstrumentData = ((ValtaRa.IOBlockDigital)iob).DigitalInstrumentData;
                digitalIOBlock.DigitalVariableIndex = ((ValtaRa.IOBlockDigital)iob).DigitalVariableIndex;
                digitalIOBlock.KeyedQuantity = ConvertInstrument.GetQuantity(iob.Unit);
                ioBlockBase = (DordaLixInterface.IOBlockBase)digitalIOBlock;
            }
            else if (iob is ValtaRa.IOBlockMass)
            {
                // A mass block is reached only through this type test, because both category
                // branches exclude IOBlockMass. It carries no fields of its own.
                DordaLixInterface.IOBlockMass massIOBlock = new DordaLixInterface.IOBlockMass();
                ioBlockBase = (DordaLixInterface.IOBlockBase)massIOBlock;
            }
            else if (iob is ValtaRa.IOBlockCheckList)
            {
                // A check-list block is created empty, like the mass block.
                DordaLixInterface.IOBlockCheckList massIOBlock = new DordaLixInterface.IOBlockCheckList();
                ioBlockBase = (DordaLixInterface.IOBlockBase)massIOBlock;
            }
            else
            {
                // Any source type not matched above throws BX_ERROR_IO_BLOCK, with the block's
                // ToString text as the message.
                throw new DordaLixInterface.CommunicationException(iob.ToString(), DordaLixInterface.ComStatus.BX_ERROR_IO_BLOCK);
            }

            // Low and High come from the source Range for every target that derives from
            // IOBlockSpanBase, whichever branch created it. Other targets skip this step.
            if (ioBlockBase is DordaLixInterface.IOBlockSpanBase)
            {
                (ioBlockBase as DordaLixInterface.IOBlockSpanBase).Low = new DordaLixInterface.Value((double)iob.Range.Low);
                (ioBlockBase as DordaLixInterface.IOBlockSpanBase).High = new DordaLixInterface.Value((double)iob.Range.High);

                // A pressure block whose range unit code is above zero gets a DefinedUnit with a
                // symbol, a factor and a base-unit symbol. A code of 0 or below, or any other
                // block type, gets a plain Unit holding just the symbol name.
                if (iob is ValtaRa.IOBlockPressure && iob.Range.Unit.UnitCode > 0)
                {
                    DefinedUnit unit = new DordaLixInterface.DefinedUnit();
                    unit.Symbol = ConvertInstrument.GetUnitNameByCode(iob.Range.Unit);
                    unit.Factor = iob.Range.Unit.Factor;
                    // A temporary MeasUnit holding only the RefUnit code is built so that
                    // GetUnitNameByCode can resolve the reference unit's symbol.
                    unit.BaseUnitSymbol = ConvertInstrument.GetUnitNameByCode(new ValtaRa.MeasUnit { UnitCode = iob.Range.Unit.RefUnit });

                    (ioBlockBase as DordaLixInterface.IOBlockSpanBase).Unit = unit;
                }
                else
                {
                    (ioBlockBase as DordaLixInterface.IOBlockSpanBase).Unit = new DordaLixInterface.Unit(ConvertInstrument.GetUnitNameByCode(iob.Range.Unit));
                }
            }

            // IOMethod is set last for every block. If the method has no mapping, the exception
            // discards the block that was already built.
            ioBlockBase.IOMethod = ConvertInstrument.GetIOMethod(iob.DataIOMethod);


            return ioBlockBase;
        }

        /// <summary>
        /// Maps each of the nine listed source IO methods to the target member with the same name.
        /// The trailing comments record the numeric values of those members.
        /// </summary>
        internal static DordaLixInterface.IOMethods GetIOMethod(ValtaRa.Constants.IOMethods iom)
        {
            // The match is by member name, so the two enums do not need identical numeric values.
            // Any unlisted method throws BX_ERROR_IO_METHOD with the method's name as the message.
            switch (iom)
            {
                case ValtaRa.Constants.IOMethods.SIMULATION_TEMPERATURE: return IOMethods.SIMULATION_TEMPERATURE; // -14;
                case ValtaRa.Constants.IOMethods.SIMULATION_AI_UNLINEARIZED: return IOMethods.SIMULATION_AI_UNLINEARIZED; // -13;
                case ValtaRa.Constants.IOMethods.ACTUAL_TEMPERATURE: return IOMethods.ACTUAL_TEMPERATURE; //-12;
                case ValtaRa.Constants.IOMethods.SIMULATION_UVQ: return IOMethods.SIMULATION_UVQ; // -8;
                case ValtaRa.Constants.IOMethods.ACTUAL_FREQ: return IOMethods.ACTUAL_FREQ; //-4;
                case ValtaRa.Constants.IOMethods.OUTPUT_PULSES: return IOMethods.OUTPUT_PULSES; // -3;
                case ValtaRa.Constants.IOMethods.INPUT_PULSES: return IOMethods.INPUT_PULSES; // -2;
                case ValtaRa.Constants.IOMethods.STATE_CONTROL: return IOMethods.STATE_CONTROL; // -1;
                case ValtaRa.Constants.IOMethods.NA: return IOMethods.NA; // 0;
                default: throw new DordaLixInterface.CommunicationException(iom.ToString(), DordaLixInterface.ComStatus.BX_ERROR_IO_METHOD);
            }
        }

        /// <summary>
        /// Maps the five transfer-function types to the target members with the same names. Any
        /// other value throws BX_ERROR_WRONG_TRF_TYPE.
        /// </summary>
        private static DordaLixInterface.TransferFunctions GetTransferFunction(ValtaRa.Constants.TrFunTypes tf)
        {
            switch (tf)
            {
                // public enum TrFunTypes : short { LINEAR = 0x02, SQRT = 0x08, SQUARED = 0x01, POWER_15 = 0x04, STEPPED = 0X10 };
                case ValtaRa.Constants.TrFunTypes.Linear: return TransferFunctions.Linear;
                // Each case is matched by enum member, so the flag-style numbers in the comment
                // above do not need to equal the target enum's values.
                case ValtaRa.Constants.TrFunTypes.SquarRoot: return TransferFunctions.SquarRoot;
                case ValtaRa.Constants.TrFunTypes.Square: return TransferFunctions.Square;
                case ValtaRa.Constants.TrFunTypes.Pow3SqRoot: return TransferFunctions.Pow3SqRoot;
                case ValtaRa.Constants.TrFunTypes.STEPPED: return TransferFunctions.STEPPED;
                default: throw new DordaLixInterface.CommunicationException(tf.ToString(), DordaLixInterface.ComStatus.BX_ERROR_WRONG_TRF_TYPE);
            }
        }

        /// <summary>
        /// Maps K, None, C and F to the target scales with the same names. GetIOBlock calls it only
        /// when a temperature sensor is present.
        /// </summary>
        internal static DordaLixInterface.TemperatureScales GetTemperatureScale(ValtaRa.Constants.TempScales ts)
        {
            switch (ts)
            {
                case ValtaRa.Constants.TempScales.K: return TemperatureScales.K;
                case ValtaRa.Constants.TempScales.None: return TemperatureScales.None;
                case ValtaRa.Constants.TempScales.C: return TemperatureScales.C;
                case ValtaRa.Constants.TempScales.F: return TemperatureScales.F;
                // A scale value outside these four throws BX_ERROR_WRONG_TEMP_SCALE, with the
                // value's name as the message.
                default: throw new DordaLixInterface.CommunicationException(ts.ToString(), DordaLixInterface.ComStatus.BX_ERROR_WRONG_TEMP_SCALE);
            }
        }
        #endregion
        #endregion Methods
    }
}
