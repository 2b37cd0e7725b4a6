/*
 * Derives a fixed sensor-supply block from a transmitter's or switch's pressure span block, and is
 * used as an AutoMapper value resolver. Resolve looks for a pressure block whose SensorSupplyUnit
 * is set and whose SensorSupply is above zero. It turns that supply into an electrical-type
 * IOBlockBase with a fixed-setpoint method. The supply is mapped through the context's mapping
 * engine and used as both the low and the high bound.
 */
using AutoMapper;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using DordaLixInterface;
using IOBlockBase = Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockBase;
using InstrumentXmtr = DordaLixInterface.InstrumentXmtr;
using InstrumentSwitch = DordaLixInterface.InstrumentSwitch;
using Value = Vellelia.CWSI.Domain.ClientApi.Entities.Value;
using IOBlockElectrical = Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockElectrical;
using IOBlockPressure = DordaLixInterface.IOBlockPressure;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI
{
    /// <summary>Resolver for CWSI DB IOBlock of Supply</summary>
    internal class SupplyResolver : IValueResolver
    {
        public ResolutionResult Resolve(ResolutionResult source)
        {
            if (source.Value == null) { return source.New(null, typeof(IOBlockBase)); }

            var itemAsXmtr = source.Value as InstrumentXmtr;
            var itemAsSwitch = source.Value as InstrumentSwitch;

            var mappingEngine = source.Context.Engine;

            // Stays null when no block qualifies, so an instrument without a usable supply
            // resolves to null rather than throwing.
            IOBlockBase result = null;

            if (itemAsXmtr != null)
            {
                // Input is checked first, and Output is considered only when Input is not a
                // qualifying pressure block. For example, a SensorSupply of 0 or a null
                // SensorSupplyUnit on Input moves the check to Output.
                if (itemAsXmtr.Input is IOBlockPressure && ((IOBlockPressure)itemAsXmtr.Input).SensorSupplyUnit != null && ((IOBlockPressure)itemAsXmtr.Input).SensorSupply > 0)
                {
                    var inputBlock = (IOBlockPressure)itemAsXmtr.Input;

                    // The block is typed Electrical with an empty IOBlockElectrical, so no loop
                    // supply or port number is set, whatever else the pressure block holds.
                    result = new IOBlockBase
                    {
                        BlockType = (int)IOBlockTypes.Electrical,
                        Electrical = new IOBlockElectrical(),
                        Method = (int)IoEntryMethod.FixedSetpoint,
                        Low = mappingEngine.Map<Value>(inputBlock.SensorSupply),
                        Unit = inputBlock.SensorSupplyUnit
                    };
                    // High takes the same mapped supply value as Low, which gives a fixed setpoint
                    // with no span.
                    result.High = result.Low;
                }
                else if (itemAsXmtr.Output is IOBlockPressure && ((IOBlockPressure)itemAsXmtr.Output).SensorSupplyUnit != null && ((IOBlockPressure)itemAsXmtr.Output).SensorSupply > 0)
                {
                    var outputBlock = (IOBlockPressure)itemAsXmtr.Output;

                    result = new IOBlockBase
                    {
                        BlockType = (int)IOBlockTypes.Electrical,
                        Electrical = new IOBlockElectrical(),
                        Method = (int)IoEntryMethod.FixedSetpoint,
                        Low = mappingEngine.Map<Value>(outputBlock.SensorSupply),
                        Unit = outputBlock.SensorSupplyUnit
                    };
                    result.High = result.Low;
                }
            }
            else if (itemAsSwitch != null)
            {
                // Switches are checked on their input block only, with no fallback to an output
                // block.
                if (itemAsSwitch.Input is IOBlockPressure &&
                    ((IOBlockPressure) itemAsSwitch.Input).SensorSupplyUnit != null &&
                    ((IOBlockPressure) itemAsSwitch.Input).SensorSupply > 0)
                {
                    var inputBlock = (IOBlockPressure) itemAsSwitch.Input;

                    result = new IOBlockBase
                    {
                        BlockType = (int)IOBlockTypes.Electrical,
                        Electrical = new IOBlockElectrical(),
                        Method = (int)IoEntryMethod.FixedSetpoint,
                        Low = mappingEngine.Map<Value>(inputBlock.SensorSupply),
                        Unit = inputBlock.SensorSupplyUnit
                    };
                    result.High = result.Low;
                }
            }
            else
            {
                // Only values that are neither InstrumentXmtr nor InstrumentSwitch reach this
                // exception; null values were already handled above.
                throw new AutoMapperMappingException(string.Format(@"Value supplied is of type {0} but expected {1} or {2}.
                        Change the value resolver source type, or redirect the source value 
                        supplied to the value resolver using FromMember.", source.Value.GetType(), typeof(InstrumentXmtr), typeof(InstrumentSwitch)));
            }

            return source.New(result, typeof(IOBlockBase));
        }
    }
}
