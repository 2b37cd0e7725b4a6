/*
 * Resolves an AutoMapper member value into a DordaLixInterface.IOBlockSpanBase for a transmitter,
 * switch or weighing instrument. Resolve picks the instrument's IO block: a transmitter's Input or
 * Output according to the constructor flag, or the Input of a switch or weighing instrument.
 * GetIOBlockSpanBase builds the subtype named by the block's numeric BlockType through one of the
 * GetIOBlock helpers. It then fills the fields every subtype shares: method, low and high values
 * mapped through the context's mapping engine, and unit. For transmitters and switches, a pressure
 * result also gets the sensor supply reading; a null source, a missing block or the Supply block
 * type gives a null result.
 */
namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CI
{
    using System;

    using AutoMapper;
    using ClientApiEntities = Vellelia.CWSI.Domain.ClientApi.Entities;

    /// <summary>
    /// Resolver of IO Block Span properties.
    /// Maps a Mapper source object to immutable CWSI structure through field access.
    /// </summary>
    
    internal class IOBlockSpanBaseResolver : IValueResolver
    {
        /// <summary>
        /// Chooses the transmitter block: true reads InstrumentXmtr.Input and false reads
        /// InstrumentXmtr.Output. Switch and weighing instruments read Input whatever this holds.
        /// </summary>
        private readonly bool _input;

        /// <summary>
        /// Defaults to true, so a resolver built without arguments maps the transmitter's input
        /// block.
        /// </summary>
        public IOBlockSpanBaseResolver(bool input = true)
        {
            this._input = input;
        }

        /// <summary>
        /// Resolves IO Block Span properties.
        /// </summary>
        /// <param name="source">The result of initial member evaluation in a type map. The source is normally 
        /// an access chain starting with the "source" root object.</param>
        /// <returns>Returns a new <see cref="ResolutionResult"/> object that the next level can reuse.</returns>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            // A null member value returns a null result declared as IOBlockSpanBase before any
            // type check, so absent instruments raise no exception.
            if (source.Value == null)
            {
                return source.New(null, typeof(DordaLixInterface.IOBlockSpanBase));
            }

            // Each as-cast yields null when the type does not match; the if/else chain below takes
            // the first match in the order transmitter, switch, weighing.
            var instrumentXmtr = source.Value as ClientApiEntities.InstrumentXmtr;
            var instrumentSwitch = source.Value as ClientApiEntities.InstrumentSwitch;
            var instrumentWeighing = source.Value as ClientApiEntities.InstrumentWeighing;

            // The engine of the current resolution context is passed down so that nested Value
            // objects are mapped by the same engine running this resolution.
            var mappingEngine = source.Context.Engine;
            DordaLixInterface.IOBlockSpanBase ioBlockSpanBase;
            
            if (instrumentXmtr != null)
            {
                // Transmitter
                ioBlockSpanBase = GetIOBlockSpanBase(this._input ? instrumentXmtr.Input : instrumentXmtr.Output, mappingEngine);
                // Supply data is copied only onto a pressure block; for any other block type, or a
                // null block (the as-cast then yields null), it is ignored.
                if (instrumentXmtr.Supply != null)
                {
                    var ioBlockSpanPressure = ioBlockSpanBase as DordaLixInterface.IOBlockPressure;
                    if (ioBlockSpanPressure != null)
                    {
                        // The low supply reading wins when present and the high one is only a
                        // fallback; either one also needs a non-blank Supply.Unit, otherwise
                        // neither value nor unit is set. Example: Low.Reading null, High.Reading
                        // 24 and Unit "V" give SensorSupply 24 with SensorSupplyUnit "V".
                        if (instrumentXmtr.Supply.Low != null && instrumentXmtr.Supply.Low.Reading != null && 
                            !string.IsNullOrWhiteSpace(instrumentXmtr.Supply.Unit))
                        {
                            ioBlockSpanPressure.SensorSupply = instrumentXmtr.Supply.Low.Reading.Value;
                            ioBlockSpanPressure.SensorSupplyUnit = instrumentXmtr.Supply.Unit;
                        }
                        else if (instrumentXmtr.Supply.High != null && instrumentXmtr.Supply.High.Reading != null && 
                              !string.IsNullOrWhiteSpace(instrumentXmtr.Supply.Unit))
                        {
                            ioBlockSpanPressure.SensorSupply = instrumentXmtr.Supply.High.Reading.Value;
                            ioBlockSpanPressure.SensorSupplyUnit = instrumentXmtr.Supply.Unit;
                        }
                    }
                }
            }
            else if (instrumentSwitch != null)
            {
                // Switch
                ioBlockSpanBase = GetIOBlockSpanBase(instrumentSwitch.Input, mappingEngine);
                // Same rule as the transmitter branch: a pressure block takes the low supply
                // reading, else the high one, each only together with a non-blank unit.
                if (instrumentSwitch.Supply != null)
                {
                    var ioBlockSpanPressure = ioBlockSpanBase as DordaLixInterface.IOBlockPressure;
                    if (ioBlockSpanPressure != null)
                    {
                        if (instrumentSwitch.Supply.Low != null && instrumentSwitch.Supply.Low.Reading != null &&
                            !string.IsNullOrWhiteSpace(instrumentSwitch.Supply.Unit))
                        {
                            ioBlockSpanPressure.SensorSupply = instrumentSwitch.Supply.Low.Reading.Value;
                            ioBlockSpanPressure.SensorSupplyUnit = instrumentSwitch.Supply.Unit;
                        }
                        else if (instrumentSwitch.Supply.High != null && instrumentSwitch.Supply.High.Reading != null &&
                              !string.IsNullOrWhiteSpace(instrumentSwitch.Supply.Unit))
                        {
                            ioBlockSpanPressure.SensorSupply = instrumentSwitch.Supply.High.Reading.Value;
                            ioBlockSpanPressure.SensorSupplyUnit = instrumentSwitch.Supply.Unit;
                        }
                    }
                }
            }
            else if (instrumentWeighing != null)
			{
				// Weighing
				ioBlockSpanBase = GetIOBlockSpanBase(instrumentWeighing.Input, mappingEngine);
			}
			else
            {
                // Any other non-null source type is rejected with AutoMapperMappingException, and
                // the message carries the actual runtime type.
                throw new AutoMapperMappingException(String.Format(@"Value supplied is of type {0} but expected {1} or {2}.
                        Change the value resolver source type, or redirect the source value 
                        supplied to the value resolver using FromMember.", source.Value.GetType(),
                        typeof(ClientApiEntities.InstrumentXmtr), typeof(ClientApiEntities.InstrumentSwitch)));
            }

            // ioBlockSpanBase can still be null here, when the chosen block is missing or has the
            // Supply type; the declared result type stays IOBlockSpanBase either way.
            return source.New(ioBlockSpanBase, typeof(DordaLixInterface.IOBlockSpanBase));
        }

        /// <summary>
        /// Gets a IOBlockSpanBase object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <param name="mappingEngine">Mapping engine instance.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockSpanBase"/>.</returns>
        private static DordaLixInterface.IOBlockSpanBase GetIOBlockSpanBase(ClientApiEntities.IOBlockBase ioBlockBase, IMappingEngine mappingEngine)
        {
            // A missing block gives null, which Resolve passes on as a null result.
            if (ioBlockBase == null)
            {
                return null;
            }

            DordaLixInterface.IOBlockSpanBase ioBlockSpanBase;

			// The int BlockType is cast to IOBlockTypes and dispatched. Each helper builds the
			// subtype with only its type-specific fields, and the shared fields are filled after
			// the switch for every case except Supply.
			if (ioBlockBase.BlockType != null)
			{
				switch ((ClientApiEntities.IOBlockTypes)ioBlockBase.BlockType)
				{
					case ClientApiEntities.IOBlockTypes.AnalogReadout:
						ioBlockSpanBase = GetIOBlockAnalogReadout(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.Digital:
						ioBlockSpanBase = GetIOBlockDigital(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.DigitalReadout:
						ioBlockSpanBase = GetIOBlockDigitalReadout(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.Electrical:
						ioBlockSpanBase = GetIOBlockElectrical(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.Frequency:
						ioBlockSpanBase = GetIOBlockFrequency(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.Generic:
						// Generic has no type-specific fields, so it is constructed directly.
						ioBlockSpanBase = new DordaLixInterface.IOBlockGeneric();
						break;
					case ClientApiEntities.IOBlockTypes.Pressure:
						ioBlockSpanBase = GetIOBlockPressure(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.TemperatureRTD:
						ioBlockSpanBase = GetIOBlockTemperatureRTD(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.TemperatureTC:
						ioBlockSpanBase = GetIOBlockTemperatureTC(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.TemperatureBase:
						ioBlockSpanBase = GetIOBlockTemperatureBase(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.Mass:
						ioBlockSpanBase = GetIOBlockMass(ioBlockBase);
						break;
					case ClientApiEntities.IOBlockTypes.Supply:
						// Supply returns at once and skips the shared fields, so a block of this
						// type produces no span object at all.
						return null;
					default:
						// A value with no case here is written back to the source block as Generic
						// before a generic object is built, so mapping changes the source entity.
						ioBlockBase.BlockType = (int?)ClientApiEntities.IOBlockTypes.Generic;
						ioBlockSpanBase = new DordaLixInterface.IOBlockGeneric();
						break;
				}
			}
			else
			{
				// A null BlockType is handled the same way: it is stored back on the source as
				// Generic and mapped as a generic block.
				ioBlockBase.BlockType = (int?)ClientApiEntities.IOBlockTypes.Generic;
				ioBlockSpanBase = new DordaLixInterface.IOBlockGeneric();
			}
			


            // The method is carried over by its numeric value through an int cast. When Method is
            // null, IOMethod keeps whatever value the new object was created with.
            if (ioBlockBase.Method != null)
            {
                ioBlockSpanBase.IOMethod = (DordaLixInterface.IOMethods)(int)ioBlockBase.Method;
            }

            // Low and High go through the engine's configured map to Value, so their conversion,
            // including the result for a null source value, is decided by that map.
            ioBlockSpanBase.Low = mappingEngine.Map<DordaLixInterface.Value>(ioBlockBase.Low);

            ioBlockSpanBase.High = mappingEngine.Map<DordaLixInterface.Value>(ioBlockBase.High);

            // Unit precedence: a standard unit string that is not blank after trimming comes
            // first, then a user-defined unit with a non-blank name, else a Unit built from null.
            // Example: Unit "  " with a UserDefinedUnit named "k" gives a DefinedUnit with Symbol
            // "k".
            if (ioBlockBase.Unit != null && ioBlockBase.Unit.Trim().Length > 0)
            {
                ioBlockSpanBase.Unit = new DordaLixInterface.Unit(ioBlockBase.Unit);
            }
            else if (ioBlockBase.UserDefinedUnit != null && !string.IsNullOrWhiteSpace(ioBlockBase.UserDefinedUnit.Name))
            {
                ioBlockSpanBase.Unit = new DordaLixInterface.DefinedUnit
                {
                    Symbol = ioBlockBase.UserDefinedUnit.Name
                };

                // The cast back is needed because the Unit property has the base unit type; it
                // holds a DefinedUnit here because one was just assigned.
                var definedUnit = (DordaLixInterface.DefinedUnit)ioBlockSpanBase.Unit;
                definedUnit.BaseUnitSymbol = ioBlockBase.UserDefinedUnit.ReferenceUnit;

                // Without a Factor the DefinedUnit keeps the factor it was constructed with.
                if (ioBlockBase.UserDefinedUnit.Factor != null)
                {
                    definedUnit.Factor = ioBlockBase.UserDefinedUnit.Factor.Value;
                }
            }
            else
            {
                // Even with no unit data the result gets a Unit object rather than null.
                ioBlockSpanBase.Unit = new DordaLixInterface.Unit(null);
            }

            return ioBlockSpanBase;
        }
        
        /// <summary>
        /// Gets a IOBlockMass object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockMass"/>.</returns>
        private static DordaLixInterface.IOBlockMass GetIOBlockMass(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            // No type-specific fields are read for mass; only the shared fields set by
            // GetIOBlockSpanBase apply.
            return new DordaLixInterface.IOBlockMass();
        }

        /// <summary>
        /// Gets a IOBlockAnalogReadout object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockAnalogReadout"/>.</returns>
        private static DordaLixInterface.IOBlockAnalogReadout GetIOBlockAnalogReadout(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockAnalogReadout = new DordaLixInterface.IOBlockAnalogReadout();
            // Type-specific data sits in a sub-object named after the block type; when it is null
            // the new object keeps its defaults. Each nullable field is copied only when set, with
            // enums and numbers converted by explicit casts that keep the numeric value. The
            // helpers below follow the same pattern.
            if (ioBlockBase.AnalogReadout != null)
            {
                if (ioBlockBase.AnalogReadout.KeyedValueQuantity != null) { ioBlockAnalogReadout.KeyedQuantity = (DordaLixInterface.KeyedValueQuantity)ioBlockBase.AnalogReadout.KeyedValueQuantity; }
                if (ioBlockBase.AnalogReadout.ReqReadability != null) { ioBlockAnalogReadout.RequiredReadability = (int)ioBlockBase.AnalogReadout.ReqReadability; }
                if (ioBlockBase.AnalogReadout.UseEntryResolution != null) { ioBlockAnalogReadout.UseEntryResolution = (bool)ioBlockBase.AnalogReadout.UseEntryResolution; }
            }

            return ioBlockAnalogReadout;
        }

        /// <summary>
        /// Gets a IOBlockDigital object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockDigital"/>.</returns>
        private static DordaLixInterface.IOBlockDigital GetIOBlockDigital(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockDigital = new DordaLixInterface.IOBlockDigital();
            if (ioBlockBase.Digital != null)
            {
                long digitalInstrumentData;
                // DigitalInstrumentData is text on the source and a long on the target. Text that
                // long.TryParse rejects, such as "12a", leaves the property unset, while "42"
                // gives 42.
                if (ioBlockBase.Digital.DigitalInstrumentData != null && long.TryParse(ioBlockBase.Digital.DigitalInstrumentData, out digitalInstrumentData)) { ioBlockDigital.DigitalInstrumentData = digitalInstrumentData; }
                if (ioBlockBase.Digital.DigitalVariableIndex != null) { ioBlockDigital.DigitalVariableIndex = (int)ioBlockBase.Digital.DigitalVariableIndex; }
                if (ioBlockBase.Digital.KeyedValueQuantity != null) { ioBlockDigital.KeyedQuantity = (DordaLixInterface.KeyedValueQuantity)ioBlockBase.Digital.KeyedValueQuantity; }
                if (ioBlockBase.Digital.LoopSupply != null) { ioBlockDigital.LoopSupply = (DordaLixInterface.LoopSupplys)ioBlockBase.Digital.LoopSupply; }
            }

            return ioBlockDigital;
        }

        /// <summary>
        /// Gets a IOBlockDigitalReadout object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockDigitalReadout"/>.</returns>
        private static DordaLixInterface.IOBlockDigitalReadout GetIOBlockDigitalReadout(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockDigitalReadout = new DordaLixInterface.IOBlockDigitalReadout();
            if (ioBlockBase.DigitalReadout != null)
            {
                if (ioBlockBase.DigitalReadout.KeyedValueQuantity != null) { ioBlockDigitalReadout.KeyedQuantity = (DordaLixInterface.KeyedValueQuantity)ioBlockBase.DigitalReadout.KeyedValueQuantity; }
                if (ioBlockBase.DigitalReadout.ReqResolution != null) { ioBlockDigitalReadout.RequiredResolution = (int)ioBlockBase.DigitalReadout.ReqResolution; }
                if (ioBlockBase.DigitalReadout.UseEntryResolution != null) { ioBlockDigitalReadout.UseEntryResolution = (bool)ioBlockBase.DigitalReadout.UseEntryResolution; }
            }

            return ioBlockDigitalReadout;
        }

        /// <summary>
        /// Gets a IOBlockElectrical object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockElectrical"/>.</returns>
        private static DordaLixInterface.IOBlockElectrical GetIOBlockElectrical(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockElectrical = new DordaLixInterface.IOBlockElectrical();
            if (ioBlockBase.Electrical != null)
            {
                if (ioBlockBase.Electrical.LoopSupply != null) { ioBlockElectrical.LoopSupply = (DordaLixInterface.LoopSupplys)ioBlockBase.Electrical.LoopSupply; }
                // The source's PortNumber becomes the target's ChannelNumber, as in the RTD and
                // thermocouple helpers.
                if (ioBlockBase.Electrical.PortNumber != null) { ioBlockElectrical.ChannelNumber = (int)ioBlockBase.Electrical.PortNumber; }
            }

            return ioBlockElectrical;
        }

        /// <summary>
        /// Gets a IOBlockFrequency object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockFrequency"/>.</returns>
        private static DordaLixInterface.IOBlockFrequency GetIOBlockFrequency(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockFrequency = new DordaLixInterface.IOBlockFrequency();
            if (ioBlockBase.Frequency != null)
            {
                if (ioBlockBase.Frequency.Amplitude != null) { ioBlockFrequency.Amplitude = (double)ioBlockBase.Frequency.Amplitude; }
                if (ioBlockBase.Frequency.AmplitudeUnit != null) { ioBlockFrequency.AmplitudeUnit = ioBlockBase.Frequency.AmplitudeUnit; }
                if (ioBlockBase.Frequency.ContactType != null) { ioBlockFrequency.ContactType = (DordaLixInterface.ContactTypes)ioBlockBase.Frequency.ContactType; }
                if (ioBlockBase.Frequency.FrequencyPulseDutyCycle != null) { ioBlockFrequency.FreqPulseDutyCycle = (int)ioBlockBase.Frequency.FrequencyPulseDutyCycle; }
                if (ioBlockBase.Frequency.TriggerLevel != null) { ioBlockFrequency.TriggerLevel = (double)ioBlockBase.Frequency.TriggerLevel; }
                if (ioBlockBase.Frequency.TriggerLevelUnit != null) { ioBlockFrequency.TriggerLevelUnit = ioBlockBase.Frequency.TriggerLevelUnit; }
                if (ioBlockBase.Frequency.WaveForm != null) { ioBlockFrequency.WaveForm = (DordaLixInterface.IOBlockFrequency.WaveForms)ioBlockBase.Frequency.WaveForm; }
            }

            return ioBlockFrequency;
        }

        /// <summary>
        /// Gets a IOBlockPressure object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockPressure"/>.</returns>
        private static DordaLixInterface.IOBlockPressure GetIOBlockPressure(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockPressure = new DordaLixInterface.IOBlockPressure();
            if (ioBlockBase.Pressure != null)
            {
                // Only PressureType is copied from the pressure data.
                if (ioBlockBase.Pressure.PressureType.HasValue)
                {
                    ioBlockPressure.PressureType = (DordaLixInterface.PressureTypes)ioBlockBase.Pressure.PressureType;
                }
            }

            return ioBlockPressure;
        }

        /// <summary>
        /// Gets a IOBlockTemperatureRTD object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockTemperatureRTD"/>.</returns>
        private static DordaLixInterface.IOBlockTemperatureRTD GetIOBlockTemperatureRTD(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockTemperatureRtd = new DordaLixInterface.IOBlockTemperatureRTD();
            if (ioBlockBase.TemperatureRTD != null)
            {
                if (ioBlockBase.TemperatureRTD.PortNumber != null) { ioBlockTemperatureRtd.ChannelNumber = (int)ioBlockBase.TemperatureRTD.PortNumber; }

                // A named sensor is set first. A user-defined sensor with a name, handled below,
                // replaces it, so the user-defined sensor wins when both are given.
                if (ioBlockBase.TemperatureRTD.Sensor != null) { ioBlockTemperatureRtd.Sensor = new DordaLixInterface.Sensor(ioBlockBase.TemperatureRTD.Sensor); }

                if (ioBlockBase.TemperatureRTD.TemperatureScale != null) { ioBlockTemperatureRtd.TemperatureScale = (DordaLixInterface.TemperatureScales)ioBlockBase.TemperatureRTD.TemperatureScale; }

                // A user-defined sensor needs a non-null Name, otherwise its coefficients and
                // limits are ignored. Each coefficient, limit, R0 and resolution is copied only
                // when present.
                if (ioBlockBase.TemperatureRTD.UserDefinedSensor != null && ioBlockBase.TemperatureRTD.UserDefinedSensor.Name != null)
                {
                    var callendarVanDusenDefinedSensor = new DordaLixInterface.CallendarVanDusenDefinedSensor(ioBlockBase.TemperatureRTD.UserDefinedSensor.Name);

                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.FactorA != null) { callendarVanDusenDefinedSensor.A = (double)ioBlockBase.TemperatureRTD.UserDefinedSensor.FactorA; }
                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.FactorB != null) { callendarVanDusenDefinedSensor.B = (double)ioBlockBase.TemperatureRTD.UserDefinedSensor.FactorB; }
                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.FactorC != null) { callendarVanDusenDefinedSensor.C = (double)ioBlockBase.TemperatureRTD.UserDefinedSensor.FactorC; }

                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.HighLimit != null) { callendarVanDusenDefinedSensor.HighLimit = (double)ioBlockBase.TemperatureRTD.UserDefinedSensor.HighLimit; }
                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.LowLimit != null) { callendarVanDusenDefinedSensor.LowLimit = (double)ioBlockBase.TemperatureRTD.UserDefinedSensor.LowLimit; }

                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.ResistanceAtZero != null) { callendarVanDusenDefinedSensor.R0 = (double)ioBlockBase.TemperatureRTD.UserDefinedSensor.ResistanceAtZero; }
                    if (ioBlockBase.TemperatureRTD.UserDefinedSensor.Resolution != null) { callendarVanDusenDefinedSensor.Resolution = (DordaLixInterface.ValueResolution)ioBlockBase.TemperatureRTD.UserDefinedSensor.Resolution; }

                    ioBlockTemperatureRtd.Sensor = callendarVanDusenDefinedSensor;
                }

                if (ioBlockBase.TemperatureRTD.WireCount != null) { ioBlockTemperatureRtd.WireCount = (int)ioBlockBase.TemperatureRTD.WireCount; }
            }

            return ioBlockTemperatureRtd;
        }

        /// <summary>
        /// Gets a IOBlockTemperatureTC object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockTemperatureTC"/>.</returns>
        private static DordaLixInterface.IOBlockTemperatureTC GetIOBlockTemperatureTC(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            var ioBlockTemperatureTC = new DordaLixInterface.IOBlockTemperatureTC();
            if (ioBlockBase.TemperatureTC != null)
            {
                // ExternalRJSensor is set from the named sensor here and is overwritten below when
                // a user-defined external sensor with a name exists.
                if (ioBlockBase.TemperatureTC.ExtRJSensor != null) { ioBlockTemperatureTC.ExternalRJSensor = new DordaLixInterface.Sensor(ioBlockBase.TemperatureTC.ExtRJSensor); }
                if (ioBlockBase.TemperatureTC.ExtRJWireCount != null) { ioBlockTemperatureTC.ExternalRJWirecount = (int)ioBlockBase.TemperatureTC.ExtRJWireCount; }
                if (ioBlockBase.TemperatureTC.ManualRJTemp != null) { ioBlockTemperatureTC.ManualRJTemperature = (double)ioBlockBase.TemperatureTC.ManualRJTemp; }
                if (ioBlockBase.TemperatureTC.PortNumber != null) { ioBlockTemperatureTC.ChannelNumber = (int)ioBlockBase.TemperatureTC.PortNumber; }
                if (ioBlockBase.TemperatureTC.RjMode != null) { ioBlockTemperatureTC.RJMode = (DordaLixInterface.IOBlockTemperatureTC.RJModes)ioBlockBase.TemperatureTC.RjMode; }
                if (ioBlockBase.TemperatureTC.Sensor != null) { ioBlockTemperatureTC.Sensor = new DordaLixInterface.Sensor(ioBlockBase.TemperatureTC.Sensor); }
                if (ioBlockBase.TemperatureTC.TemperatureScale != null) { ioBlockTemperatureTC.TemperatureScale = (DordaLixInterface.TemperatureScales)ioBlockBase.TemperatureTC.TemperatureScale; }

                // Builds the user-defined external reference-junction sensor from the same fields
                // as in the RTD case, and likewise requires a non-null Name.
                if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor != null && ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.Name != null)
                {
                    var callendarVanDusenDefinedSensor = new DordaLixInterface.CallendarVanDusenDefinedSensor(ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.Name);

                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.FactorA != null) { callendarVanDusenDefinedSensor.A = (double)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.FactorA; }
                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.FactorB != null) { callendarVanDusenDefinedSensor.B = (double)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.FactorB; }
                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.FactorC != null) { callendarVanDusenDefinedSensor.C = (double)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.FactorC; }
                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.HighLimit != null) { callendarVanDusenDefinedSensor.HighLimit = (double)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.HighLimit; }
                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.LowLimit != null) { callendarVanDusenDefinedSensor.LowLimit = (double)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.LowLimit; }
                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.ResistanceAtZero != null) { callendarVanDusenDefinedSensor.R0 = (double)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.ResistanceAtZero; }
                    if (ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.Resolution != null) { callendarVanDusenDefinedSensor.Resolution = (DordaLixInterface.ValueResolution)ioBlockBase.TemperatureTC.UserDefinedExtRJSensor.Resolution; }

                    ioBlockTemperatureTC.ExternalRJSensor = callendarVanDusenDefinedSensor;
                }
            }

            return ioBlockTemperatureTC;
        }

        /// <summary>
        /// Gets a IOBlockTemperatureBase object.
        /// </summary>
        /// <param name="ioBlockBase">An input object for mapping.</param>
        /// <returns>Returns <see cref="DordaLixInterface.IOBlockTemperatureBase"/>.</returns>
        private static DordaLixInterface.IOBlockTemperatureBase GetIOBlockTemperatureBase(ClientApiEntities.IOBlockBase ioBlockBase)
        {
            if (ioBlockBase == null)
            {
                return null;
            }

            // No type-specific fields are read for the base temperature type.
            var ioBlockTemperatureBase = new DordaLixInterface.IOBlockTemperatureBase();

            return ioBlockTemperatureBase;
        }
    }
}
