/*
 * Pressure kinds as bit values: Gauge 1, Differential 2 and Absolute 4. None is Absolute | Gauge,
 * which is 5, and TALBEDEX_PRESSURE is 6.
 */
namespace DordaLixInterface
{
    public enum PressureTypes
    {
        Undefined,
        Gauge = 1,
        Differential = 2,
        Absolute = 4,
        None = Absolute | Gauge,
        // Read by TeldaBex (011)
        TALBEDEX_PRESSURE = 6,
    }
}
