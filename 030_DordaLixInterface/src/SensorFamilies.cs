/*
 * Sensor families coded as non-positive numbers: RTD -1, TC -2, PH -3, and UNDEFINED 0.
 */
namespace DordaLixInterface
{
    public enum SensorFamilies
    {
        UNDEFINED = 0,
        TC = -2,
        RTD = -1,
        PH = -3
    }
}
