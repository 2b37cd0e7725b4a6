/*
 * Sensor type classes CVD, ITS90 and RPRT, with Undefined as 0.
 */
namespace DordaLixInterface
{
    public enum SensorTypeClasses
    {
        Undefined,
        CVD,
        ITS90,
        RPRT
    }
}
