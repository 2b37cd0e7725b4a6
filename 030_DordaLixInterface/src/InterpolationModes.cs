namespace DordaLixInterface
{
    /// <summary>
    /// Curve interpolation mode; Undefined is 0 and the default.
    /// </summary>
    public enum InterpolationModes
    {
        Undefined,
        NaturalCubicSpline,
        MonotoneCubicSpline
    }
}
