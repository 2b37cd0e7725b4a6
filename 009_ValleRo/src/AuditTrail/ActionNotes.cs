/*
 * Four action kinds, numbered 0 to 3, passed to the audit-log methods that take ActionNotes.
 */
namespace ValleRo.AuditTrail
{
    public enum ActionNotes
    {
        Created = 0,
        Added = 1,
        Modified = 2,
        Deleted = 3
    }
}
