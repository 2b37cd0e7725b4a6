/*
 * Numbers each kind of I/O block with a fixed code from 1 to 12; no member has 0, so a default or
 * unset BlockTypes value matches no name.
 */
namespace DordaLixInterface {

    public enum BlockTypes {
        IOBlockGeneric = 1,
        IOBlockPressure = 2,
        IOBlockElectrical = 3,
        IOBlockFrequency = 4,
        IOBlockTemperatureRTD = 5,
        IOBlockTemperatureTC = 6,
        IOBlockState = 7,
        IOBlockDigital = 8,
        IOBlockDigitalReadout = 9,
        IOBlockAnalogReadout = 10,
        IOBlockMass = 11,
        IOBlockTemperatureBase = 12
    }
}
