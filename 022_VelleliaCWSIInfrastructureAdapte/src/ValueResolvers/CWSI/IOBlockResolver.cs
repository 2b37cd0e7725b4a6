/*
 * Converts a transmitter, switch or weighing instrument from the DordaLix interface into the
 * client-API IOBlockBase, and is used as an AutoMapper value resolver. Resolve picks the
 * instrument's input or output span block. GetIoBlock copies that block's common range, method and
 * unit fields, then fills one type-specific sub-object. GetIoBlockType supplies the numeric block
 * type that drives that choice. Range values are converted through the mapping engine taken from
 * the resolution context, and the only state is the input/output flag fixed at construction.
 */
using System;
using AutoMapper;
using DordaLixInterface;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using System.Linq;
using IOBlockBase = Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockBase;
using InstrumentXmtr = DordaLixInterface.InstrumentXmtr;
using InstrumentSwitch = DordaLixInterface.InstrumentSwitch;
using InstrumentWeighing = DordaLixInterface.InstrumentWeighing;
using Value = Vellelia.CWSI.Domain.ClientApi.Entities.Value;
using IOBlockPressure = DordaLixInterface.IOBlockPressure;
using IOBlockElectrical = DordaLixInterface.IOBlockElectrical;
using IOBlockFrequency = DordaLixInterface.IOBlockFrequency;
using IOBlockTemperatureRTD = DordaLixInterface.IOBlockTemperatureRTD;
using IOBlockTemperatureTC = DordaLixInterface.IOBlockTemperatureTC;
using IOBlockTemperatureBase = DordaLixInterface.IOBlockTemperatureBase;
using IOBlockDigital = DordaLixInterface.IOBlockDigital;
using IOBlockDigitalReadout = DordaLixInterface.IOBlockDigitalReadout;
using IOBlockAnalogReadout = DordaLixInterface.IOBlockAnalogReadout;
using IOBlockGeneric = DordaLixInterface.IOBlockGeneric;
using IOBlockState = DordaLixInterface.IOBlockState;
using IOBlockMass = DordaLixInterface.IOBlockMass;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI
{
    /// <summary>Resolver for CWSI DB IOBlock</summary>
    internal class IOBlockResolver : IValueResolver
    {
        /// <summary>
        /// Set once per resolver instance and read only for transmitters; switches and weighing
        /// instruments are always read from their input block.
        /// </summary>
        private readonly bool _input;

        /// <summary>Constructor</summary>
        /// <param name="input">True sets the input block as source. False sets the output block as source.</param>
        public IOBlockResolver(bool input = true)
        {
            _input = input;
        }

        /// <summary>
        /// A null source value resolves to a null IOBlockBase instead of throwing. Any value that
        /// is not one of the three instrument types raises an AutoMapperMappingException.
        /// </summary>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            if (source.Value == null) { return source.New(null, typeof(IOBlockBase)); }

            // The tests below run in the order Xmtr, Switch, Weighing, so the first type the value
            // matches decides which block is read.
            var itemAsXmtr = source.Value as InstrumentXmtr;
            var itemAsSwitch = source.Value as InstrumentSwitch;
            var itemAsWeighing = source.Value as InstrumentWeighing;

            // The engine from the current mapping context is passed down, so the nested Value
            // mappings for Low and High go through the same engine.
            var mappingEngine = source.Context.Engine;

            IOBlockBase result;
            
            if (itemAsXmtr != null)
            {
                // A null Input or Output gives a null result here, because GetIoBlock returns null
                // for a null block.
                if (_input) { result = GetIoBlock(itemAsXmtr.Input, itemAsXmtr.DatabaseKeyID, mappingEngine); }
                else { result = GetIoBlock(itemAsXmtr.Output, itemAsXmtr.DatabaseKeyID, mappingEngine); }
            }
            else if (itemAsSwitch != null)
            {
                result = GetIoBlock(itemAsSwitch.Input, itemAsSwitch.DatabaseKeyID, mappingEngine);
            }
            else if (itemAsWeighing != null)
            {
                result = GetIoBlock(itemAsWeighing.Input, itemAsWeighing.DatabaseKeyID, mappingEngine);
            }
            else
            {
                // Reached only when the value is none of the three instrument types checked above.
                throw new AutoMapperMappingException(string.Format(@"Value supplied is of type {0} but expected {1} or {2}.
                        Change the value resolver source type, or redirect the source value 
                        supplied to the value resolver using FromMember.", source.Value.GetType(), typeof(InstrumentXmtr), typeof(InstrumentSwitch)));
            }

            return source.New(result, typeof(IOBlockBase));
        }

        /// <summary>Does mapping between DordaLixInterface.IOBlockSpanBase and IOBlockBase</summary>
        /// <param name="source">Object to map from</param>
        private static IOBlockBase GetIoBlock(IOBlockSpanBase source, string databaseKeyId, IMappingEngine mappingEngine)
        {
            // A missing span block maps to null, which Resolve passes on unchanged.
            if (source == null) { return null; }

            // BlockType is computed first because the switch below branches on it. Low and High
            // are each mapped separately through the engine.
            var result = new IOBlockBase
            {
                BlockType = GetIoBlockType(source),
                Method = (int)source.IOMethod,
                Low = mappingEngine.Map<Value>(source.Low),
                High = mappingEngine.Map<Value>(source.High)
            };
            // A DefinedUnit becomes a UserDefinedUnit tied to the instrument's database key,
            // carrying its symbol, base unit symbol and factor with a constant of zero. Any other
            // unit contributes only its symbol. A null unit leaves both Unit and UserDefinedUnit
            // unassigned.
            var unitAsDefinedUnit = source.Unit as DefinedUnit;

            if (unitAsDefinedUnit != null)
            {
                result.UserDefinedUnit = new UserDefinedUnit
                {
                    DatabaseId = databaseKeyId,
                    Name = unitAsDefinedUnit.Symbol,
                    ReferenceUnit = unitAsDefinedUnit.BaseUnitSymbol,
                    Factor = unitAsDefinedUnit.Factor,
                    Constant = 0.0
                };
            }
            else if (source.Unit != null)
            {
                result.Unit = source.Unit.Symbol;
            }

            // The cast in each case cannot fail, because BlockType came from a type test on this
            // same source; for example, Pressure is returned only when source is an
            // IOBlockPressure. At most one type-specific property of the result is assigned here.
            switch ((IOBlockTypes)result.BlockType)
            {
                case IOBlockTypes.Pressure:
                    var pressureBlock = (IOBlockPressure)source;
                    result.Pressure = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockPressure
                    {
                        PressureType = (int)pressureBlock.PressureType
                    };
                    break;
                case IOBlockTypes.Electrical:
                    // The interface's ChannelNumber is carried over as PortNumber, here and in the
                    // temperature cases.
                    var electricalBlock = (IOBlockElectrical)source;

                    result.Electrical = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockElectrical
                    {
                        LoopSupply = (int)electricalBlock.LoopSupply,
                        PortNumber = electricalBlock.ChannelNumber
                    };
                    break;
                case IOBlockTypes.Frequency:
                    var frequencyBlock = (IOBlockFrequency)source;

                    result.Frequency = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockFrequency
                    {
                        WaveForm = (int)frequencyBlock.WaveForm,
                        Amplitude = frequencyBlock.Amplitude,
                        AmplitudeUnit = frequencyBlock.AmplitudeUnit,
                        FrequencyPulseDutyCycle = frequencyBlock.FreqPulseDutyCycle,
                        TriggerLevel = frequencyBlock.TriggerLevel,
                        TriggerLevelUnit = frequencyBlock.TriggerLevelUnit,
                        ContactType = (int)frequencyBlock.ContactType
                    };
                    break;
                case IOBlockTypes.TemperatureRTD:
                    var temperatureRtdBlock = (IOBlockTemperatureRTD)source;

                    result.TemperatureRTD = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockTemperatureRTD
                    {
                        TemperatureScale = (int)temperatureRtdBlock.TemperatureScale,
                        PortNumber = temperatureRtdBlock.ChannelNumber,
                        WireCount = temperatureRtdBlock.WireCount
                    };

                    // A Callendar–Van Dusen sensor is copied in full as a UserDefinedSensor keyed
                    // by the instrument's database ID. The break inside this block skips the
                    // Sensor symbol, so UserDefinedSensor and Sensor are never both set.
                    if (temperatureRtdBlock.Sensor is CallendarVanDusenDefinedSensor)
                    {
                        var callendarVanDusenDefinedSensor = temperatureRtdBlock.Sensor as CallendarVanDusenDefinedSensor;

                        result.TemperatureRTD.UserDefinedSensor = new Vellelia.CWSI.Domain.ClientApi.Entities.UserDefinedSensor
                        {
                            DatabaseId = databaseKeyId,
                            SensorTypeClass = (int)SensorTypeClass.Temperature,
                            Name = callendarVanDusenDefinedSensor.Symbol,
                            FactorA = callendarVanDusenDefinedSensor.A,
                            FactorB = callendarVanDusenDefinedSensor.B,
                            FactorC = callendarVanDusenDefinedSensor.C,
                            HighLimit = callendarVanDusenDefinedSensor.HighLimit,
                            LowLimit = callendarVanDusenDefinedSensor.LowLimit,
                            ResistanceAtZero = callendarVanDusenDefinedSensor.R0,
                            Resolution = (int)callendarVanDusenDefinedSensor.Resolution
                        };

                        break;
                    }
                    // Any other non-null sensor is recorded only by its symbol. A null sensor
                    // leaves both sensor fields unassigned.
                    if (temperatureRtdBlock.Sensor != null) { result.TemperatureRTD.Sensor = temperatureRtdBlock.Sensor.Symbol; }
                    break;
                case IOBlockTypes.TemperatureTC:
                    var temperatureTcBlock = (IOBlockTemperatureTC)source;

                    // The thermocouple's own Sensor is always reduced to a symbol, or null. Only
                    // the external reference-junction sensor below can become a user-defined
                    // sensor.
                    result.TemperatureTC = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockTemperatureTC
                    {
                        Sensor = temperatureTcBlock.Sensor != null ? temperatureTcBlock.Sensor.Symbol : null,
                        TemperatureScale = (int)temperatureTcBlock.TemperatureScale,
                        PortNumber = temperatureTcBlock.ChannelNumber,
                        RjMode = (int)temperatureTcBlock.RJMode,
                        ManualRJTemp = temperatureTcBlock.ManualRJTemperature,
                        ExtRJWireCount = temperatureTcBlock.ExternalRJWirecount
                    };

                    // This applies the RTD sensor rule to the external reference-junction sensor:
                    // a Callendar–Van Dusen definition fills UserDefinedExtRJSensor and breaks
                    // before ExtRJSensor is set.
                    if (temperatureTcBlock.ExternalRJSensor is CallendarVanDusenDefinedSensor)
                    {
                        var callendarVanDusenDefinedSensor = temperatureTcBlock.ExternalRJSensor as CallendarVanDusenDefinedSensor;

                        result.TemperatureTC.UserDefinedExtRJSensor = new Vellelia.CWSI.Domain.ClientApi.Entities.UserDefinedSensor();
                        result.TemperatureTC.UserDefinedExtRJSensor.DatabaseId = databaseKeyId;
                        result.TemperatureTC.UserDefinedExtRJSensor.SensorTypeClass = (int)SensorTypeClass.Temperature;
                        result.TemperatureTC.UserDefinedExtRJSensor.Name = callendarVanDusenDefinedSensor.Symbol;
                        result.TemperatureTC.UserDefinedExtRJSensor.FactorA = callendarVanDusenDefinedSensor.A;
                        result.TemperatureTC.UserDefinedExtRJSensor.FactorB = callendarVanDusenDefinedSensor.B;
                        result.TemperatureTC.UserDefinedExtRJSensor.FactorC = callendarVanDusenDefinedSensor.C;
                        result.TemperatureTC.UserDefinedExtRJSensor.HighLimit = callendarVanDusenDefinedSensor.HighLimit;
                        result.TemperatureTC.UserDefinedExtRJSensor.LowLimit = callendarVanDusenDefinedSensor.LowLimit;
                        result.TemperatureTC.UserDefinedExtRJSensor.ResistanceAtZero = callendarVanDusenDefinedSensor.R0;
                        result.TemperatureTC.UserDefinedExtRJSensor.Resolution = (int)callendarVanDusenDefinedSensor.Resolution;
                        break;
                    }

                    if (temperatureTcBlock.ExternalRJSensor != null) { result.TemperatureTC.ExtRJSensor = temperatureTcBlock.ExternalRJSensor.Symbol; }
                    break;
                case IOBlockTypes.Digital:
                    var digitalBlock = (IOBlockDigital)source;

                    result.Digital = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockDigital
                    {
                        DigitalInstrumentData = digitalBlock.DigitalInstrumentData.ToString(),
                        DigitalVariableIndex = digitalBlock.DigitalVariableIndex,
                        KeyedValueQuantity = (int)digitalBlock.KeyedQuantity,
                        LoopSupply = (int)digitalBlock.LoopSupply
                    };
                    break;
                case IOBlockTypes.DigitalReadout:
                    var digitalReadoutBlock = (IOBlockDigitalReadout)source;

                    result.DigitalReadout = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockDigitalReadout
                    {
                        ReqResolution = digitalReadoutBlock.RequiredResolution,
                        KeyedValueQuantity = (int)digitalReadoutBlock.KeyedQuantity,
                        UseEntryResolution = digitalReadoutBlock.UseEntryResolution
                    };
                    break;
                case IOBlockTypes.AnalogReadout:
                    var analogReadoutBlock = (IOBlockAnalogReadout)source;

                    result.AnalogReadout = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockAnalogReadout
                    {
                        ReqReadability = analogReadoutBlock.RequiredReadability,
                        KeyedValueQuantity = (int)analogReadoutBlock.KeyedQuantity,
                        UseEntryResolution = analogReadoutBlock.UseEntryResolution
                    };
                    break;
                case IOBlockTypes.Mass:
                    // Mass blocks carry no extra fields. The empty object only marks the block as
                    // a mass block.
                    result.Mass = new Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockMass();

                    break;
                // No action for the following block types.
                case IOBlockTypes.Generic:
                case IOBlockTypes.State:
                case IOBlockTypes.TemperatureBase:
                default:
                    break;
            }

            return result;
        }

        /// <summary>Gets IOBlock type.</summary>
        private static int GetIoBlockType(DordaLixInterface.IOBlockBase source)
        {
            // The first matching test wins. IOBlockTemperatureBase is tested after the RTD and TC
            // types, so those types are reported as themselves if they derive from it.
            if (source is IOBlockAnalogReadout) { return (int)IOBlockTypes.AnalogReadout; }
            if (source is IOBlockDigital) { return (int)IOBlockTypes.Digital; }
            if (source is IOBlockDigitalReadout) { return (int)IOBlockTypes.DigitalReadout; }
            if (source is IOBlockElectrical) { return (int)IOBlockTypes.Electrical; }
            if (source is IOBlockFrequency) { return (int)IOBlockTypes.Frequency; }
            if (source is IOBlockGeneric) { return (int)IOBlockTypes.Generic; }
            if (source is IOBlockPressure) { return (int)IOBlockTypes.Pressure; }
            if (source is IOBlockState) { return (int)IOBlockTypes.State; }
            if (source is IOBlockTemperatureRTD) { return (int)IOBlockTypes.TemperatureRTD; }
            if (source is IOBlockTemperatureTC) { return (int)IOBlockTypes.TemperatureTC; }
            if (source is IOBlockTemperatureBase) { return (int)IOBlockTypes.TemperatureBase; }
            if (source is IOBlockMass) { return (int)IOBlockTypes.Mass; }
            // Returns 0 when no test matches. GetIoBlock's switch then falls to its default case,
            // unless 0 is one of the listed enum values.
            return 0;
        }
    }
}
