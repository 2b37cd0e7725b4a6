/*
 * Adds a check-list status to a repeat; it starts at NotSet.
 */
namespace DordaLixInterface {
    public class CheckListRepeat : Repeat {
        public CheckStatuses Status { get; set; }
    }
}
