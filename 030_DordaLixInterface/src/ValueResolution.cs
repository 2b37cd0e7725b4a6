/*
 * Resolution codes. Values up to 6 name a step of 10 to the power of minus the value; for example,
 * ten = -1 gives 10 and zerozeroOne = 2 gives 0.01. Values 7–15 name significant-digit and
 * automatic modes.
 */
namespace DordaLixInterface
{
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
        zerozerozerozerozerozeroOne,
        // Read by TeldaBex (011)
        TwoSigDigits = 7,
        ThreeSigDigits = 8,
        FourSigDigits = 9,
        FiveSigDigits = 10,
        SixSigDigits = 11,
        SevenSigDigits = 12,
        Automatic = 13,
        OneTimesLower = 14,
        AutoOneLower = 15,
    };
}
