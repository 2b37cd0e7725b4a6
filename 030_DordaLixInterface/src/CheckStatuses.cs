/*
 * Lists check states; NotSet is 0, so it is the default.
 */
namespace DordaLixInterface {
    public enum CheckStatuses {
        NotSet,
        Passed,
        Failed,
        Skipped,
        InProgress
    }
}
