/*
 * Service contract for the audit trail. Clients register to handle rows, rows are added singly or
 * in collections, and stored trails are read back, counted and marked reviewed. Reads filter by a
 * ValtaRa AuditTrailStates value and a selected ID, optionally within a date range. The FromATDate
 * and ToATDate properties hold a range as state on the service itself.
 */
using System;
using System.Collections;

using ValtaRa;
using Constants = ValtaRa.Constants;

namespace ValleRo.AuditTrail
{
    public interface IAuditTrailServices
    {
        void RegisterClient(IAuditTrailClient client);
        /// <summary>
        /// The registered client that handles the log rows.
        /// </summary>
        IAuditTrailClient AuditTrailClient { get; set; }
        string UserId { get; set; }
        int LastLogRowAdded { get; set; }
        string pPosDevId { get; set; }
        DateTime FromATDate { get; set; }
        DateTime ToATDate { get; set; }
        /// <summary>
        /// When true, rows are stored at once instead of being collected.
        /// </summary>
        bool saveAtNow { get; set; }
        event EventHandler AuditTrailReviewed;
        AuditLogRowCollection GetAuditTrail(Constants.AuditTrailStates state, int selectedID);
        /// <summary>
        /// The range overload takes the dates as arguments; CountATRowsWithDate is its counting
        /// counterpart.
        /// </summary>
        AuditLogRowCollection GetAuditTrail(Constants.AuditTrailStates state, int selectedID, DateTime fromDate, DateTime toDate);
        void AddToTrail(AuditLogRowCollection logRows);
        void ProcessAuditTrailLog(AuditLogRowCollection logRows, bool bURights);
        /// <summary>
        /// Flat form of a single row with the fields passed one by one; reviewed, signature code
        /// and rights default to false, 0 and false.
        /// </summary>
        void ProcessAuditTrailLog(string sObject, string sObjectRef, int iUserCode, string sDesc, string Iaction, string sTable, string sField, string sFriendField, object valueBefore, string sValueAfter, bool bReviewed = false, int nElSignCode = 0, bool bURights = false);
        void ProcessAuditTrailLog(AuditLogRow logRow);
        /// <summary>
        /// Stores the row through its own connection, outside the session's transaction.
        /// </summary>
        void ProcessAuditTrailLog(AuditLogRow logRow, string separateConnectionString);
        void updateDescription(AuditLogRowCollection logRows);
        /// <summary>
        /// Takes the codes of the rows to mark as an int array.
        /// </summary>
        void SetReviewed(int[] logCodeArray);
        ArrayList GetDescriptions();
        void SetDescription(string Desc, string sUserID, string sUserName, string sUserTitle);
        string GetFriendlyObjectName(string objName);
        string GetFriendlyObjectName(ValleRo.RenleRo.Base renlero);
        string PosDevID();
        int CountATRows(Constants.AuditTrailStates state, int selectedID);
        int CountATRowsWithDate(Constants.AuditTrailStates state, int selectedID, DateTime fromDate, DateTime toDate);
        DateTime GetRowDate(int row);
        /// <summary>
        /// One method serves both ends of the code range, chosen by the bMin flag.
        /// </summary>
        int getMinMaxATCode(bool bMin);
    }
}
