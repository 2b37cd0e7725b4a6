using System;
using System.Collections;

using ValtaRa;
using Constants = ValtaRa.Constants;

namespace ValleRo.AuditTrail
{
    /// <summary>
    /// Server side of the audit trail: querying, counting, reviewing and adding log rows.
    /// </summary>
    public interface IAuditTrailServices
    {
        void RegisterClient(IAuditTrailClient client);
        AuditLogRowCollection GetAuditTrail(Constants.AuditTrailStates state, int selectedID);
        /// <summary>
        /// Date-bounded variant; CountATRowsWithDate counts the same range.
        /// </summary>
        AuditLogRowCollection GetAuditTrail(Constants.AuditTrailStates state, int selectedID, DateTime fromDate, DateTime toDate);
        void AddToTrail(AuditLogRowCollection logRows);
        void ProcessAuditTrailLog(AuditLogRowCollection logRows, bool bURights);
        void updateDescription(AuditLogRowCollection logRows);
        /// <summary>
        /// Marks the listed log codes as reviewed.
        /// </summary>
        void SetReviewed(int[] logCodeArray);
        ArrayList GetDescriptions();
        void SetDescription(string Desc, string sUserID, string sUserName, string sUserTitle);
        string GetFriendlyObjectName(string objName);
        string PosDevID();
        int CountATRows(Constants.AuditTrailStates state, int selectedID);
        int CountATRowsWithDate(Constants.AuditTrailStates state, int selectedID, DateTime fromDate, DateTime toDate);
        DateTime GetRowDate(int row);
        /// <summary>
        /// Returns the minimum code when bMin is true and the maximum otherwise.
        /// </summary>
        int getMinMaxATCode(bool bMin);
    }
}
