namespace DordaLixInterface
{
    /// <summary>
    /// All and None are distinct members, not combinations.
    /// </summary>
    public enum TemperatureScales
    {
        Undefined,
        ITS90,
        IPTS68,
        All,
        None
    }
}
