/*
 * The unit a transition point is given in: input value or percent of input span, with Undefined as
 * 0.
 */
namespace DordaLixInterface
{
    public enum TransitionPointUnits
    {
        Undefined,
        Input,
        PercentOfInputSpan
    }
}
