/*
 * Pass/fail outcome, with Undefined as the zero default.
 */
namespace DordaLixInterface
{
    public enum PassedFailedStatuses
    {
        Undefined,
        Passed,
        Failed
    }
}
