namespace DordaLixInterface
{
    /// <summary>
    /// Value is the number of decimals: 2 means 0.01, -2 means hundreds.
    /// </summary>
    public enum ValueResolution
    {
        hundred = -2,
        ten = -1,
        one = 0,
        zeroOne = 1,
        zerozeroOne,
        zerozerozeroOne,
        zerozerozerozeroOne,
        zerozerozerozerozeroOne,
        zerozerozerozerozerozeroOne
    };
}
