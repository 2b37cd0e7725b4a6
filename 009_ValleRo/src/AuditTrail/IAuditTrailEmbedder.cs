/*
 * Contract for adding one audit-log record, offered in seven overloads. The object is named either
 * by a string or by a Base instance, and the action either by an ActionNotes value or by free
 * text. The shorter forms drop the table, field and value details.
 */
using ValleRo.RenleRo;

namespace ValleRo.AuditTrail
{
    public interface IAuditTrailEmbedder
    {
        /// <summary>
        /// Fullest form: the before value is typed object, while the after value arrives already as
        /// a string.
        /// </summary>
        void AddNewRecordToLog(string sObject, string sObjectRef, string sDesc, ActionNotes action, string sTable, string sField, string sUserFriendlyFieldName, object valueBefore, string sValueAfter);
        void AddNewRecordToLog(string sObject, string sObjectRef, string sDesc, string action, string sTable, string sField, string sUserFriendlyFieldName, object valueBefore, string sValueAfter);
        void AddNewRecordToLog(Base renleRo, string sObjectRef, string sDesc, ActionNotes action, string sTable, string sField, string sUserFriendlyFieldName, object valueBefore, string sValueAfter);
        void AddNewRecordToLog(Base renleRo, string sObjectRef, string sDesc, string action, string sTable, string sField, string sUserFriendlyFieldName, object valueBefore, string sValueAfter);
        void AddNewRecordToLog(Base renleRo, string sObjectRef, string sDesc, string action);
        void AddNewRecordToLog(string sObject, string sObjectRef, string sDesc, string action);
        /// <summary>
        /// The only overload that takes table and field names but no description and no before or
        /// after values.
        /// </summary>
        void AddNewRecordToLog(string sObject, string sObjectRef, string action, string sTable, string sField, string sUserFriendlyFieldName);
    }
}
