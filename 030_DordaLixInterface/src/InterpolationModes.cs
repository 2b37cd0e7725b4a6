/*
 * Curve interpolation choices, with Undefined at 0 and Linear pinned at 3, just after
 * MonotoneCubicSpline at 2.
 */
namespace DordaLixInterface
{
    public enum InterpolationModes
    {
        Undefined,
        NaturalCubicSpline,
        MonotoneCubicSpline,
        // Read by TeldaBex (011)
        Linear = 3,
    }
}
