/*
 * Converts one interface I/O block into the application's I/O block model. GetIOBlock branches on
 * the interface block's runtime type, reuses the caller's existing model block when it already has
 * the matching type (otherwise creates one), and copies the type-specific settings and category. A
 * shared step then rebuilds the range and resolves its unit through GetUnitCodeByName and the
 * instrument services. Finally GetIOMethod maps the I/O method. Readout blocks get their model
 * type from GetIOBlockFromQuantity, and IsCiIoBlockCustomQuantity decides whether a span unit is
 * kept only as a plain symbol. GetTemperatureScale is a separate one-to-one scale mapping.
 */
using System;
using DordaLixInterface;
using ValtaRa;
using Constants = ValtaRa.Constants;
using ExternalRJ = ValtaRa.ExternalRJ;
using IOBlock = ValtaRa.IOBlock;
using IOBlockTemperature = ValtaRa.IOBlockTemperature;
using IOBlockValue = ValtaRa.IOBlockValue;
using ManualRJ = ValtaRa.ManualRJ;
using MeasUnit = ValtaRa.MeasUnit;
using QuantityValue = ValtaRa.QuantityValue;
using Range = ValtaRa.Range;
using RefJunction = ValtaRa.RefJunction;
using SensorCallendarVanDusen = ValtaRa.SensorCallendarVanDusen;
using SensorRTD = ValtaRa.SensorRTD;
using SensorTC = ValtaRa.SensorTC;
using Unit = ValtaRa.Unit;
using Value = ValtaRa.Value;

namespace TeldaBex
{
    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Maps one interface I/O block onto the application model. When ioBlockInELVILIX already has
        /// the matching model type, that object is updated in place, so settings this method does
        /// not touch keep their earlier values. Otherwise a fresh block is created. Unsupported
        /// block types and unsupported I/O methods throw CommunicationException.
        /// </summary>
        private static IOBlock GetIOBlock(IOBlockBase iobb, ValleRo.IInstrumentServices instrumentServices, IOBlock ioBlockInELVILIX)
        {
            // Every branch of the type chain below either assigns r or throws, so the shared range
            // and I/O method steps after the chain always work on a block.
            ValtaRa.IOBlock r;

            // The pressure branch keeps an existing pressure model block, so settings such as a
            // PressureType set earlier survive when the interface sends TALBEDEX_PRESSURE.
            if (iobb is DordaLixInterface.IOBlockPressure)
            {
                if (ioBlockInELVILIX != null)
                {
                    bool r__ = ioBlockInELVILIX is ValtaRa.IOBlockPressure;
                    if (r__)
                    {
                        r = ((ValtaRa.IOBlockPressure)ioBlockInELVILIX);
                    }
                    else
                    {
                        r = new ValtaRa.IOBlockPressure();
                    }
                }
                else
                {
                    r = new ValtaRa.IOBlockPressure();
                }

                // TALBEDEX_PRESSURE is never copied across. In that case a reused block keeps its
                // earlier PressureType and a new block keeps its constructor default.
                if (((DordaLixInterface.IOBlockPressure)iobb).PressureType != PressureTypes.TALBEDEX_PRESSURE)
                {
                    ((ValtaRa.IOBlockPressure)r).PressureType = (int)((DordaLixInterface.IOBlockPressure)iobb).PressureType;
                }
                // Plain measurement blocks get the Undefined category; readout, digital and state
                // blocks get their own categories further down.
                r.Category = Constants.Categories.Undefined;
            }
            else if (iobb is DordaLixInterface.IOBlockElectrical)
            {
                // ChannelNumber becomes the model Port; any other electrical setting on a reused
                // block stays as it was.
                if (ioBlockInELVILIX is ValtaRa.IOBlockElectrical)
                {
                    r = ((ValtaRa.IOBlockElectrical)ioBlockInELVILIX);
                }
                else
                {
                    r = new ValtaRa.IOBlockElectrical();
                }
                ((ValtaRa.IOBlockElectrical)r).Port = ((DordaLixInterface.IOBlockElectrical)iobb).ChannelNumber;
                r.Category = Constants.Categories.Undefined;
            }
            else if (iobb is IOBlockFrequency)
            {
                // Frequency blocks share the electrical model type, so a reused electrical block
                // keeps its Port, because this branch does not set it.
                if (ioBlockInELVILIX is ValtaRa.IOBlockElectrical)
                {
                    r = ((ValtaRa.IOBlockElectrical)ioBlockInELVILIX);
                }
                else
                {
                    r = new ValtaRa.IOBlockElectrical();
                }

                // Only the contact and amplitude methods copy settings. For other frequency
                // methods, such as pulse count, the contact, trigger and amplitude fields of a
                // reused block keep their old values.
                if (iobb.IOMethod == IOMethods.TALBEDEX_IOMETHOD_FREQ_CONTACT)
                {
                    // A relay contact needs a trigger level with a unit. Every other contact type
                    // is copied by its numeric code into the model enum.
                    if (((IOBlockFrequency)iobb).ContactType == ContactTypes.RELAY)
                    {
                        // The check runs before any field of this branch is written, so a missing
                        // trigger unit leaves ContactType and TriggerLevel untouched.
                        if (((IOBlockFrequency)iobb).TriggerLevelUnit == null || ((IOBlockFrequency)iobb).TriggerLevelUnit == "")
                        {
                            throw new CommunicationException(ComStatus.SC_ERR_TALBEDEX_INVALID_TRIGGER_UNIT);
                        }
                        ((ValtaRa.IOBlockElectrical)r).ContactType = Constants.ContactTypes.RELAY;
                        // The unit name is turned into a unit code and then into the instrument's
                        // MeasUnit, and the trigger level becomes a quantity in that unit with
                        // away-from-zero rounding.
                        MeasUnit mu = instrumentServices.GetUnitData((int)GetUnitCodeByName(((IOBlockFrequency)iobb).TriggerLevelUnit));
                        ((ValtaRa.IOBlockElectrical)r).TriggerLevel = new QuantityValue(mu, new Value(((IOBlockFrequency)iobb).TriggerLevel, Value.UseAwayFromZeroRounding));
                    }
                    else
                    {
                        ((ValtaRa.IOBlockElectrical)r).ContactType = (Constants.ContactTypes)((IOBlockFrequency)iobb).ContactType;
                    }
                }
                else if (iobb.IOMethod == IOMethods.TALBEDEX_IOMETHOD_FREQ_AMPLITUDE)
                {
                    // An amplitude without a unit name is rejected before the amplitude, waveform
                    // or duty cycle is written.
                    if (((IOBlockFrequency)iobb).AmplitudeUnit == null || ((IOBlockFrequency)iobb).AmplitudeUnit == "")
                    {
                        throw new CommunicationException(ComStatus.SC_ERR_TALBEDEX_INVALID_AMPLITUDE_UNIT);
                    }
                    // Resolves the amplitude unit the same way as the relay trigger level: from
                    // name to code to the instrument's MeasUnit.
                    MeasUnit mu = instrumentServices.GetUnitData((int)GetUnitCodeByName(((IOBlockFrequency)iobb).AmplitudeUnit));
                    ((ValtaRa.IOBlockElectrical)r).Amplitude = new QuantityValue(mu, new Value(((IOBlockFrequency)iobb).Amplitude, Value.UseAwayFromZeroRounding));
                    ((ValtaRa.IOBlockElectrical)r).WaveForm = (ValtaRa.Constants.WaveFormTypes)((IOBlockFrequency)iobb).WaveForm;
                    ((ValtaRa.IOBlockElectrical)r).FrequencyDutyCycle = ((IOBlockFrequency)iobb).FreqPulseDutyCycle;
                }
                r.Category = Constants.Categories.Undefined;
            }
            else if (iobb is IOBlockTemperatureBase)
            {
                // Thermocouple and RTD interface blocks both map onto the one model temperature
                // type.
                if (ioBlockInELVILIX is IOBlockTemperature)
                {
                    r = ((IOBlockTemperature)ioBlockInELVILIX);
                }
                else
                {
                    r = new IOBlockTemperature();
                }

                // Captures the reference junction of the current thermocouple sensor before
                // GetSensor may replace the sensor, so the junction can be restored, or its wire
                // count reused, further down.
                RefJunction rjOld = null;
                // When the interface block carries no sensor, the model sensor is left as it is
                // and rjOld stays null.
                var rbb = ((IOBlockTemperatureBase)iobb).Sensor != null;
                if (rbb)
                {
                    // rjOld is set only for a thermocouple interface block whose current model
                    // sensor is already a SensorTC with a junction.
                    if (iobb is IOBlockTemperatureTC && ((IOBlockTemperature)r).TempSensor != null && ((IOBlockTemperature)r).TempSensor is SensorTC && ((SensorTC)((IOBlockTemperature)r).TempSensor).RJ != null)
                    {
                        rjOld = ((SensorTC)((IOBlockTemperature)r).TempSensor).RJ;
                    }

                    // Other temperature block subtypes keep their current model sensor.
                    if (iobb is IOBlockTemperatureTC || iobb is IOBlockTemperatureRTD)
                    {
                        ((IOBlockTemperature)r).TempSensor = GetSensor(iobb as IOBlockTemperatureBase, ((IOBlockTemperature)r).TempSensor);
                    }
                }

                ((IOBlockTemperature)r).Category = Constants.Categories.Undefined;

                // Reference junction handling applies only to thermocouple blocks; RTD blocks skip
                // straight to the port assignment.
                if (iobb is IOBlockTemperatureTC)
                {
                    RefJunction rj;
                    // External and automatic modes both build an ExternalRJ; the automatic one is
                    // created with the automatic RJ mode code.
                    if (((IOBlockTemperatureTC)iobb).RJMode == IOBlockTemperatureTC.RJModes.EXTERNAL || ((IOBlockTemperatureTC)iobb).RJMode == IOBlockTemperatureTC.RJModes.AUTOMATIC)
                    {
                        if (((IOBlockTemperatureTC)iobb).RJMode == IOBlockTemperatureTC.RJModes.EXTERNAL)
                        {
                            rj = new ExternalRJ();
                        }
                        else
                        {
                            rj = new ExternalRJ(Constants.RJModes.TALBEDEX_RJ_AUTOMATIC);
                        }
                        // Without an external RJ sensor in the interface block, the new ExternalRJ
                        // gets no sensor here and no wire count is copied.
                        if (((IOBlockTemperatureTC)iobb).ExternalRJSensor != null)
                        {
                            ((ExternalRJ)rj).Sensor = GetExtSensor(iobb as IOBlockTemperatureTC);
                            // The interface wire count is used only when it is positive and the
                            // sensor is an RTD or Callendar-Van Dusen sensor; other sensor kinds
                            // ignore it.
                            if (((ExternalRJ)rj).Sensor != null && ((IOBlockTemperatureTC)iobb).ExternalRJWirecount > 0)
                            {
                                if (((ExternalRJ)rj).Sensor is SensorRTD)
                                {
                                    ((SensorRTD)((ExternalRJ)rj).Sensor).WiresNbr = ((IOBlockTemperatureTC)iobb).ExternalRJWirecount;
                                }
                                else if (((ExternalRJ)rj).Sensor is SensorCallendarVanDusen)
                                {
                                    ((SensorCallendarVanDusen)((ExternalRJ)rj).Sensor).WiresNbr = ((IOBlockTemperatureTC)iobb).ExternalRJWirecount;
                                }
                            }
                            else
                            {
                                // With no positive wire count, the previous junction's wire count
                                // is carried over when old and new sensors are the same kind.
                                // Example: old RTD junction with 4 wires, interface count 0, new
                                // RTD sensor, so the new sensor gets 4. If GetExtSensor returned
                                // null, neither copy applies.
                                if (rjOld != null && rjOld is ExternalRJ && ((ExternalRJ)rj).Sensor is SensorRTD && ((ExternalRJ)rjOld).Sensor is SensorRTD)
                                {
                                    ((SensorRTD)((ExternalRJ)rj).Sensor).WiresNbr = ((SensorRTD)((ExternalRJ)rjOld).Sensor).WiresNbr;
                                }
                                else
                                {
                                    if (rjOld != null && rjOld is ExternalRJ && ((ExternalRJ)rj).Sensor is SensorCallendarVanDusen && ((ExternalRJ)rjOld).Sensor is SensorCallendarVanDusen)
                                    {
                                        ((SensorCallendarVanDusen)((ExternalRJ)rj).Sensor).WiresNbr = ((SensorCallendarVanDusen)((ExternalRJ)rjOld).Sensor).WiresNbr;
                                    }
                                }
                            }
                        }
                    }
                    else if (((IOBlockTemperatureTC)iobb).RJMode == IOBlockTemperatureTC.RJModes.MANUAL)
                    {
                        // A manual junction stores a fixed temperature, taken in the unit named by
                        // the block's span Unit.
                        rj = new ManualRJ();
                        MeasUnit mu = instrumentServices.GetUnitData((int)GetUnitCodeByName(((IOBlockSpanBase)iobb).Unit.ToString()));
                        ((ManualRJ)rj).Temperature = new QuantityValue(mu, new Value(((IOBlockTemperatureTC)iobb).ManualRJTemperature, Value.UseAwayFromZeroRounding));
                    }
                    else if (((IOBlockTemperatureTC)iobb).RJMode == IOBlockTemperatureTC.RJModes.INTERNAL)
                    {
                        // Internal and undefined junctions carry only their mode code.
                        rj = new RefJunction((int)Constants.RJModes.INTERNAL);
                    }
                    else if (((IOBlockTemperatureTC)iobb).RJMode == IOBlockTemperatureTC.RJModes.UNDEFINED)
                    {
                        rj = new RefJunction((int)Constants.RJModes.UNDEFINED);
                    }
                    else
                    {
                        // Any other mode yields no new junction, so the restore branch below may
                        // put the previous one back.
                        rj = null;
                    }

                    // A newly built junction takes priority; otherwise the captured old junction
                    // is reattached, which matters when GetSensor supplied a different sensor
                    // object. With no sensor, no junction is stored.
                    if (rj != null && ((IOBlockTemperature)r).TempSensor != null)
                    {
                        ((SensorTC)((IOBlockTemperature)r).TempSensor).RJ = rj;
                    }
                    else if (rjOld != null && ((IOBlockTemperature)r).TempSensor != null)
                    {
                        ((SensorTC)((IOBlockTemperature)r).TempSensor).RJ = rjOld;
                    }
                }

                ((IOBlockTemperature)r).Port = ((IOBlockTemperatureBase)iobb).ChannelNumber;
            }
            else if (iobb is IOBlockAnalogReadout)
            {
                // The model type comes from the readout's quantity, so an analog readout may come
                // back as a pressure, temperature, electrical, mass or plain value block.
                IOBlock ioBlockFromQuantity = GetIOBlockFromQuantity(iobb, ioBlockInELVILIX, instrumentServices);
                // The readability goes through its string form into a Value and back to a double,
                // so Value's parsing and away-from-zero rounding shape the stored resolution.
                ioBlockFromQuantity.RequiredResolution = new Value(((IOBlockAnalogReadout)iobb).RequiredReadability.ToString(), Value.UseAwayFromZeroRounding).ToDouble();
                // Analog readouts are marked as readout blocks, while digital readouts below are
                // marked as info blocks.
                ioBlockFromQuantity.Category = Constants.Categories.TALBEDEX_CATEGORY_READOUT;
                r = ioBlockFromQuantity;
            }
            else if (iobb is IOBlockDigitalReadout)
            {
                // Same quantity-based selection as for analog readouts, but the resolution comes
                // from RequiredResolution.
                IOBlock ioBlockFromQuantity = GetIOBlockFromQuantity(iobb, ioBlockInELVILIX, instrumentServices);
                ioBlockFromQuantity.RequiredResolution = new Value(((IOBlockDigitalReadout)iobb).RequiredResolution.ToString(), Value.UseAwayFromZeroRounding).ToDouble();
                ioBlockFromQuantity.Category = Constants.Categories.TALBEDEX_CATEGORY_INFO;
                r = ioBlockFromQuantity;
            }
            else if (iobb is DordaLixInterface.IOBlockDigital)
            {
                // Digital blocks copy the instrument data and variable index as given and are
                // categorised as digital output.
                if (ioBlockInELVILIX is ValtaRa.IOBlockDigital)
                {
                    r = ((ValtaRa.IOBlockDigital)ioBlockInELVILIX);
                }
                else
                {
                    r = new ValtaRa.IOBlockDigital();
                }
                ((ValtaRa.IOBlockDigital)r).DigitalInstrumentData = ((DordaLixInterface.IOBlockDigital)iobb).DigitalInstrumentData;
                ((ValtaRa.IOBlockDigital)r).DigitalVariableIndex = ((DordaLixInterface.IOBlockDigital)iobb).DigitalVariableIndex;
                r.Category = Constants.Categories.TALBEDEX_CATEGORY_DIGITAL_OUT;
            }
            else if (iobb is DordaLixInterface.IOBlockState)
            {
                // State blocks are digital inputs with a fixed 0 to 1 range in the STATUS unit.
                if (ioBlockInELVILIX is ValtaRa.IOBlockState)
                {
                    r = ((ValtaRa.IOBlockState)ioBlockInELVILIX);
                }
                else
                {
                    r = new ValtaRa.IOBlockState();
                }
                // If the state block is also a span block, the shared range step below replaces
                // this range, and the unit comes from the interface instead of STATUS.
                r.Category = Constants.Categories.TALBEDEX_CATEGORY_DIGITAL_IN;
                r.Range = new Range();
                r.Range.Low = new Value(0d, Value.UseAwayFromZeroRounding);
                r.Range.High = new Value(1d, Value.UseAwayFromZeroRounding);
                r.Range.Unit = instrumentServices.GetUnitData((int)Constants.Units.STATUS);

                ((ValtaRa.IOBlockState)r).SetPoint = new Value((double)((DordaLixInterface.IOBlockState)iobb).SetPoint, Value.UseAwayFromZeroRounding);
                ((ValtaRa.IOBlockState)r).ReSetPoint = new Value((double)((DordaLixInterface.IOBlockState)iobb).ReSetPoint, Value.UseAwayFromZeroRounding);
                ((ValtaRa.IOBlockState)r).SetState = (ValtaRa.Constants.States)((DordaLixInterface.IOBlockState)iobb).SetState;
                ((ValtaRa.IOBlockState)r).InvertOpenClose = ((DordaLixInterface.IOBlockState)iobb).InvertOpenClose;

                // A relay trigger level for a state block is always in volts, unlike frequency
                // blocks, which take their trigger unit from the interface.
                if (((DordaLixInterface.IOBlockState)iobb).ContactType == ContactTypes.RELAY)
                {
                    ((ValtaRa.IOBlockState)r).ContactType = Constants.ContactTypes.RELAY;
                    ((ValtaRa.IOBlockState)r).TriggerLevel = new QuantityValue(Unit.V, new Value(((DordaLixInterface.IOBlockState)iobb).TriggerLevel, Value.UseAwayFromZeroRounding));
                }
                else
                {
                    ((ValtaRa.IOBlockState)r).ContactType = (Constants.ContactTypes)((DordaLixInterface.IOBlockState)iobb).ContactType;
                }
            }
            else if (iobb is DordaLixInterface.IOBlockMass)
            {
                // Mass, check-list and generic blocks only pick or reuse their model type and set
                // the Undefined category; generic blocks map onto IOBlockValue.
                if (ioBlockInELVILIX is ValtaRa.IOBlockMass)
                {
                    r = (ValtaRa.IOBlockMass)ioBlockInELVILIX;
                }
                else
                {
                    r = new ValtaRa.IOBlockMass();
                }
                r.Category = Constants.Categories.Undefined;
            }
            else if (iobb is DordaLixInterface.IOBlockCheckList)
            {
                if (ioBlockInELVILIX is ValtaRa.IOBlockCheckList)
                {
                    r = ((ValtaRa.IOBlockCheckList)ioBlockInELVILIX);
                }
                else
                {
                    r = new ValtaRa.IOBlockCheckList();
                }
                r.Category = Constants.Categories.Undefined;
            }
            else if (iobb is IOBlockGeneric)
            {
                if (ioBlockInELVILIX is IOBlockValue)
                {
                    r = ((IOBlockValue)ioBlockInELVILIX);
                }
                else
                {
                    r = new IOBlockValue();
                }
                r.Category = Constants.Categories.Undefined;
            }
            else
            {
                // Unknown interface block types throw with the block's string form, before any
                // range or method is set.
                throw new CommunicationException(iobb.ToString(), ComStatus.SC_ERR_TALBEDEX_INVALID_IO_BLOCK);
            }

            // Every span block gets a new Range, so a range on a reused model block is always
            // replaced, never merged.
            if (iobb is IOBlockSpanBase)
            {
                r.Range = new Range();
                if (iobb is DordaLixInterface.IOBlockPressure)
                {
                    // A defined pressure unit is built ad hoc from its symbol, factor and base
                    // unit symbol.
                    if ((((IOBlockSpanBase)iobb).Unit is DefinedUnit))
                    {
                        r.Range.Unit = new MeasUnit((int)Constants.Quantities.PRESSURE, 0, ((IOBlockSpanBase)iobb).Unit.ToString(), ((DefinedUnit)((IOBlockSpanBase)iobb).Unit).Factor, 0, (int)GetUnitCodeByName(((DefinedUnit)((IOBlockSpanBase)iobb).Unit).BaseUnitSymbol));
                        // When the resulting RefUnit is 0, the block is rejected with the unit
                        // symbol.
                        if (r.Range.Unit.RefUnit == 0)
                        {
                            throw new CommunicationException(r.Range.Unit.Symbol, ComStatus.SC_ERR_TALBEDEX_UNIT_NOT_FOUND);
                        }
                    }
                    else
                    {
                        // A known pressure unit name uses the instrument's unit data. An unknown
                        // name becomes a VALUE unit that keeps the raw symbol with factor 1.
                        Constants.Units unitCodeByName = GetUnitCodeByName(((IOBlockSpanBase)iobb).Unit.ToString());
                        if (unitCodeByName != Constants.Units.UNDEFINED)
                        {
                            r.Range.Unit = instrumentServices.GetUnitData((int)unitCodeByName);
                        }
                        else
                        {
                            r.Range.Unit = new MeasUnit((int)Constants.Quantities.VALUE, int.MinValue, ((IOBlockSpanBase)iobb).Unit.ToString(), 1, 0, int.MinValue);
                        }
                    }
                }
                else
                {
                    var unitCodeByName = GetUnitCodeByName(((IOBlockSpanBase)iobb).Unit.ToString());
                    // Custom quantities (generic, or a Generic or USERDEFINED keyed quantity) and
                    // IOBlockValue targets always get a plain VALUE unit, even when the name
                    // matches a known unit, so no conversion factor is applied to them.
                    if (unitCodeByName != Constants.Units.UNDEFINED && !IsCiIoBlockCustomQuantity(iobb) && !(r is IOBlockValue))
                    {
                        r.Range.Unit = instrumentServices.GetUnitData((int)unitCodeByName);
                    }
                    else
                    {
                        r.Range.Unit = new MeasUnit((int)Constants.Quantities.VALUE, int.MinValue, ((IOBlockSpanBase)iobb).Unit.ToString(), 1, 0, int.MinValue);
                    }
                }
                // Except for state blocks, a unit symbol that is empty or only whitespace after
                // Trim is rejected.
                if (!(iobb is DordaLixInterface.IOBlockState))
                {
                    if (r.Range.Unit.Symbol.Trim() == "")
                    {
                        throw new CommunicationException(r.Range.Unit.Symbol, ComStatus.SC_ERR_TALBEDEX_UNIT_NOT_FOUND);
                    }
                }
                // Low and High are read as doubles from the interface span and stored with
                // away-from-zero rounding.
                r.Range.Low = new Value(((IOBlockSpanBase)iobb).Low.ToDouble(), Value.UseAwayFromZeroRounding);
                r.Range.High = new Value(((IOBlockSpanBase)iobb).High.ToDouble(), Value.UseAwayFromZeroRounding);

            }
            else if (iobb is DordaLixInterface.IOBlockCheckList)
            {
                // Check lists get a range whose unit is the CHECKLIST quantity with an empty
                // symbol and factor 1, and no limits.
                r.Range = new Range();
                r.Range.Unit = new MeasUnit((int)Constants.Quantities.CHECKLIST, int.MinValue, "", 1, 0, int.MinValue);
                // Writes back to the caller's interface block, so the conversion on the next line
                // always yields CHECKLIST for check lists, and the caller sees the changed method
                // afterwards.
                iobb.IOMethod = IOMethods.TALBEDEX_IOMETHOD_CHECKLIST;
            }

            // An unsupported method throws here after r has been filled, so a reused model block
            // may already have been changed by then.
            r.DataIOMethod = GetIOMethod(iobb.IOMethod);
            return r;
        }

        /// <summary>
        /// Returns true for generic blocks, and for analog readouts, digital readouts and digital
        /// blocks whose keyed quantity is Generic or USERDEFINED. Every other block, or any other
        /// quantity, gives false.
        /// </summary>
        private static bool IsCiIoBlockCustomQuantity(IOBlockBase iobb)
        {
            bool r = false;
            if (iobb is IOBlockGeneric)
            {
                r = true;
            }
            else
            {
                if (iobb is IOBlockDigitalReadout)
                {
                    if (((IOBlockDigitalReadout)iobb).KeyedQuantity == KeyedValueQuantity.Generic || ((IOBlockDigitalReadout)iobb).KeyedQuantity == KeyedValueQuantity.USERDEFINED)
                    {
                        r = true;
                    }
                }
                else
                {
                    if (iobb is IOBlockAnalogReadout)
                    {
                        if (((IOBlockAnalogReadout)iobb).KeyedQuantity == KeyedValueQuantity.Generic || ((IOBlockAnalogReadout)iobb).KeyedQuantity == KeyedValueQuantity.USERDEFINED)
                        {
                            r = true;
                        }
                    }
                    else
                    {
                        if (iobb is DordaLixInterface.IOBlockDigital)
                        {
                            if (((DordaLixInterface.IOBlockDigital)iobb).KeyedQuantity == KeyedValueQuantity.Generic || ((DordaLixInterface.IOBlockDigital)iobb).KeyedQuantity == KeyedValueQuantity.USERDEFINED)
                            {
                                r = true;
                            }
                        }
                    }
                }
            }
            return r;
        }

        /// <summary>
        /// Picks the model block type for a readout from its quantity and reuses ioBlockInELVILIX only
        /// when it already has that type. The returned block's fields are not set here.
        /// </summary>
        private static IOBlock GetIOBlockFromQuantity(IOBlockBase iobb, IOBlock ioBlockInELVILIX, ValleRo.IInstrumentServices instrumentServices)
        {
            // Non-span blocks always come back as a plain value block, reusing the existing block
            // only when it is already an IOBlockValue.
            if (iobb is IOBlockSpanBase)
            {
                // The keyed quantity decides first; only when it maps to UNDEFINED does the unit
                // name decide.
                Constants.Quantities q = Constants.Quantities.UNDEFINED;
                if (iobb is IOBlockAnalogReadout)
                {
                    q = GetKeyedQuantity(((IOBlockAnalogReadout)iobb).KeyedQuantity);
                }
                else if (iobb is IOBlockDigitalReadout)
                {
                    q = GetKeyedQuantity(((IOBlockDigitalReadout)iobb).KeyedQuantity);
                }

                if (q == Constants.Quantities.UNDEFINED)
                {
                    // Example: an analog readout with an undefined keyed quantity whose unit name
                    // resolves to a pressure unit gets the unit's quantity code PRESSURE, and a
                    // pressure block is returned.
                    Constants.Units unitCodeByName = GetUnitCodeByName(((IOBlockSpanBase)iobb).Unit.ToString());
                    if (unitCodeByName != Constants.Units.UNDEFINED)
                    {
                        MeasUnit mu = instrumentServices.GetUnitData((int)unitCodeByName);
                        q = (Constants.Quantities)mu.QuantityCode;
                    }
                    else
                    {
                        // An unknown unit name gives UNSPECIFIED, which falls through to the value
                        // block branch at the end.
                        q = Constants.Quantities.TALBEDEX_QNTY_UNSPECIFIED;
                    }
                }

                // Each branch reuses the existing block only when it already has the chosen model
                // type; otherwise a new block is returned and the old one is dropped.
                if (q == Constants.Quantities.PRESSURE)
                {
                    if (ioBlockInELVILIX != null)
                    {
                        bool r__ = ioBlockInELVILIX is ValtaRa.IOBlockPressure;
                        if (r__)
                        {
                            return ((ValtaRa.IOBlockPressure)ioBlockInELVILIX);
                        }
                        else
                        {
                            return new ValtaRa.IOBlockPressure();
                        }
                    }
                    else
                    {
                        return new ValtaRa.IOBlockPressure();
                    }
                }
                else if (q == Constants.Quantities.TEMPERATURE)
                {
                    if (ioBlockInELVILIX != null)
                    {
                        bool r__ = ioBlockInELVILIX is IOBlockTemperature;
                        if (r__)
                        {
                            return ((IOBlockTemperature)ioBlockInELVILIX);
                        }
                        else
                        {
                            return new IOBlockTemperature();
                        }
                    }
                    else
                    {
                        return new IOBlockTemperature();
                    }
                }
                else if (q == Constants.Quantities.ELECTRICAL)
                {
                    if (ioBlockInELVILIX != null)
                    {
                        bool r__ = ioBlockInELVILIX is ValtaRa.IOBlockElectrical;
                        if (r__)
                        {
                            return ((ValtaRa.IOBlockElectrical)ioBlockInELVILIX);
                        }
                        else
                        {
                            return new ValtaRa.IOBlockElectrical();
                        }
                    }
                    else
                    {
                        return new ValtaRa.IOBlockElectrical();
                    }
                }
                else if (q == Constants.Quantities.MASS)
                {
                    if (ioBlockInELVILIX != null)
                    {
                        bool r__ = ioBlockInELVILIX is ValtaRa.IOBlockMass;
                        if (r__)
                        {
                            return ((ValtaRa.IOBlockMass)ioBlockInELVILIX);
                        }
                        else
                        {
                            return new ValtaRa.IOBlockMass();
                        }
                    }
                    else
                    {
                        return new ValtaRa.IOBlockMass();
                    }
                }
                else
                {
                    // All other quantities, including UNSPECIFIED, become plain value blocks.
                    if (ioBlockInELVILIX != null)
                    {
                        bool r__ = ioBlockInELVILIX is IOBlockValue;
                        if (r__)
                        {
                            return ((IOBlockValue)ioBlockInELVILIX);
                        }
                        else
                        {
                            return new IOBlockValue();
                        }
                    }
                    else
                    {
                        return new IOBlockValue();
                    }
                }

            }
            else
            {
                if (ioBlockInELVILIX != null)
                {
                    bool r__ = ioBlockInELVILIX is IOBlockValue;
                    if (r__)
                    {
                        return ((IOBlockValue)ioBlockInELVILIX);
                    }
                    else
                    {
                        return new IOBlockValue();
                    }
                }
                else
                {
                    return new IOBlockValue();
                }
            }
        }

        /// <summary>
        /// Codes with a direct model counterpart are returned as such. The analog voltage, current
        /// and resistance codes and the simulated communication, service and check-list codes break
        /// out of the switch and reach the throw, just like codes not listed.
        /// </summary>
        private static Constants.IOMethods GetIOMethod(IOMethods iom)
        {
            switch ((int)iom)
            {
                case (int)IOMethods.TALBEDEX_IOMETHOD_SIMULATED_ACTUAL: return Constants.IOMethods.TALBEDEX_IOMETHOD_SIMULATED_ACTUAL;
                case (int)IOMethods.TALBEDEX_IOMETHOD_SIMULATED: return Constants.IOMethods.TALBEDEX_IOMETHOD_SIMULATED;
                case (int)IOMethods.TALBEDEX_IOMETHOD_PROTOCOL: return Constants.IOMethods.TALBEDEX_IOMETHOD_PROTOCOL;
                case (int)IOMethods.TALBEDEX_IOMETHOD_ANA_VOLTAGE: break;
                case (int)IOMethods.TALBEDEX_IOMETHOD_ANA_CURRENT: break;
                case (int)IOMethods.TALBEDEX_IOMETHOD_ANA_RESISTANCE: break;
                case (int)IOMethods.TALBEDEX_IOMETHOD_COMMUNICATION: return Constants.IOMethods.TALBEDEX_IOMETHOD_COMMUNICATION;
                case (int)IOMethods.TALBEDEX_IOMETHOD_SIM_COMM: break;
                case (int)IOMethods.TALBEDEX_IOMETHOD_SIM_SERVICE: break;
                case (int)IOMethods.TALBEDEX_IOMETHOD_SIM_CHECKLIST: break;
                case (int)IOMethods.TALBEDEX_IOMETHOD_CHECKLIST: return Constants.IOMethods.TALBEDEX_IOMETHOD_CHECKLIST;
                case (int)IOMethods.TALBEDEX_IOMETHOD_FREQ_AMPLITUDE: return Constants.IOMethods.TALBEDEX_IOMETHOD_FREQ_AMPLITUDE;
                case (int)IOMethods.TALBEDEX_IOMETHOD_FREQ_PULSECNT: return Constants.IOMethods.TALBEDEX_IOMETHOD_FREQ_PULSECNT;
                case (int)IOMethods.TALBEDEX_IOMETHOD_FREQ_CONTACT: return Constants.IOMethods.TALBEDEX_IOMETHOD_FREQ_CONTACT;
                case (int)IOMethods.TALBEDEX_IOMETHOD_MANUAL: return Constants.IOMethods.TALBEDEX_IOMETHOD_MANUAL;
                // The methods the send map gives come back as the model's method of the same code.
                case (int)IOMethods.SIMULATION_TEMPERATURE: case (int)IOMethods.SIMULATION_AI_UNLINEARIZED: case (int)IOMethods.ACTUAL_TEMPERATURE:
                case (int)IOMethods.SIMULATION_UVQ: case (int)IOMethods.ACTUAL_FREQ: case (int)IOMethods.OUTPUT_PULSES:
                case (int)IOMethods.INPUT_PULSES: case (int)IOMethods.STATE_CONTROL: case (int)IOMethods.NA: return (Constants.IOMethods)iom;
            }
            // Reached only for codes without a mapping; the message carries the enum name, for
            // example the name of the analog voltage method.
            throw new CommunicationException(iom.ToString(), ComStatus.SC_ERR_TALBEDEX_NOT_SUPPORTED);
        }

        /** Convert Temperature Scale */
        internal static Constants.TempScales GetTemperatureScale(TemperatureScales ts)
        {
            // The four scales R, C, F and K map one to one; any other value throws a conversion
            // error naming that value.
            switch (ts)
            {
                case TemperatureScales.R: return Constants.TempScales.R;
                case TemperatureScales.C: return Constants.TempScales.C;
                case TemperatureScales.F: return Constants.TempScales.F;
                case TemperatureScales.K: return Constants.TempScales.K;
            }
            throw new CommunicationException(ts.ToString(), ComStatus.SC_ERR_TALBEDEX_CONVERT);
        }
    }

}
