/*
 * Callback contract that receives a batch of audit log rows together with a rights flag.
 */
namespace ValleRo.AuditTrail
{
    public interface IAuditTrailClient
    {
        void HandleLogRows(AuditLogRowCollection logRows, bool bURights);
    }
}
