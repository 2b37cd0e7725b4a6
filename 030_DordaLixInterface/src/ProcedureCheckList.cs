/*
 * Holds a check-list procedure's groups, description and notes rule; the group list starts empty
 * and can only be replaced inside the class.
 */
namespace DordaLixInterface {
    using System.Collections.Generic;

    public class ProcedureCheckList : ProcedureBase {
        public List<CheckListGroup> CheckListGroups { get; private set; }
        public RequireResultsNotes RequireResultsNote { get; set; }
        public string Description { get; set; }

        public ProcedureCheckList () {
            CheckListGroups = new List<CheckListGroup>();
        }
    }
}
