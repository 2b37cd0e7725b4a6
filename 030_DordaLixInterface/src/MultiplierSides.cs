/*
 * The side a multiplier applies to, with None as 0.
 */
namespace DordaLixInterface
{
    public enum MultiplierSides
    {
        None,
        Positive,
        Negative
    }
}
