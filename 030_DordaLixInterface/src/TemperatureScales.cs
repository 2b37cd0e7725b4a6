/*
 * Temperature scale choices. Codes 0–4 cover the scales plus All and None, and C, F, K and R take
 * 5–8.
 */
namespace DordaLixInterface
{
    public enum TemperatureScales
    {
        Undefined,
        ITS90,
        IPTS68,
        All,
        None,
        // Read by TeldaBex (011)
        C = 5,
        F = 6,
        K = 7,
        R = 8,
    }
}
