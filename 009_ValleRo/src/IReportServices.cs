/*
 * Contract for gathering report, certificate, label and history-trend data. Most methods take the
 * caller's IDataConnection session. Results come back as RecordObj arrays (table, field, type,
 * value, index), as ArrayLists, or as JointObj values that link position and device codes with
 * their function codes.
 */
using System.Collections;
using System.Data.OleDb;

using ValleRo;
using ValleRo.RenleRo;
using ValleRo.BxData;

using ValtaRa;

namespace ValleRo
{
    /// <summary>
    /// Server-side object dependant methods for GUI objects. 
    /// </summary>
    public interface IReportServices
    {
        #region "//--- Certificate Methods ---//"
        /// <summary>
        /// Certificate data is read from a Result object; the Dummy variant has the same signature.
        /// </summary>
        RecordObj[] GetCertificateResults(IDataConnection Session, Result resObj);

        RecordObj[] GetDummyCertificateResults(IDataConnection Session, Result resObj);

        RecordObj[] GetCertificateRegularGraphData(IDataConnection Session, Result resObj);

        Result[] GetRepeatsByEvent(IDataConnection Session, Result resObj, bool showUTCOffset);
        
        
        /// <summary>
        /// The dummy flag recurs across these readers; the label calls take a JointObj and a repeat
        /// code instead of a Result.
        /// </summary>
        RecordObj[] GetCertificateVariables(string userId, IDataConnection Session, Result resObj, bool dummy);

        RecordObj[] GetPosLabelData(string userId, IDataConnection Session, JointObj posJoint,
                            int repeatCode, bool dummy);

        RecordObj[] GetDevLabelData(string userId, IDataConnection Session, JointObj devJoint,
                            int repeatCode, bool dummy);

        #endregion

        #region "//--- Report Methods ---//"      

        ArrayList GetPosJoints(
            IDataConnection Session,
            Pos posObj);

        ArrayList GetDevJoints(
            IDataConnection Session,
            Dev devObj);

        ArrayList GetPosEvents(
            IDataConnection Session,
            int posCode);

        ArrayList GetDevEvents(
            IDataConnection Session,
            int posCode);

        // Event selection for history trend. NOTE: For position, data is taken from dev data!
        // ...so if the device doesnt have history trend requested, then also position trend is turned off....
        ArrayList GetPosEventsForHistoryTrend(
            IDataConnection Session,
            int devCode);

        // Event selection for history trend. NOTE: For device, data is taken from pos data!
        // ...so if the position doesnt have history trend requested, then also device trend is turned off....
        ArrayList GetDevEventsForHistoryTrend(
            IDataConnection Session,
            int posCode);
        /// <summary>
        /// The WithAverageRepeats variants add a showAverage flag to the plain event readers; the
        /// Last variants below follow the same pattern.
        /// </summary>
        ArrayList GetPosEventsWithAverageRepeats(
            IDataConnection Session,
            int posCode,
            bool showAverage);

        ArrayList GetDevEventsWithAverageRepeats(
            IDataConnection Session,
            int devCode,
            bool showAverage);

        /// <summary>
        /// Returns the joint for a position function code; the device counterpart takes a device
        /// function code.
        /// </summary>
        JointObj GetPosJointByFuncCode(IDataConnection Session, int posFuncCode);

        JointObj GetDevJointByFuncCode(IDataConnection Session, int devFuncCode);

        ArrayList GetLastPosEvents(
            IDataConnection Session,
            int posCode);

        ArrayList GetLastDevEvents(
            IDataConnection Session,
            int devCode);

        ArrayList GetLastPosEventsWithAverageRepeats(
            IDataConnection Session,
            int posCode,
            bool showAverage);

        ArrayList GetLastDevEventsWithAverageRepeats(
            IDataConnection Session,
            int devCode,
            bool showAverage);

        /// <summary>
        /// Takes a joint, a repeat Result, both a test point code and a nominal test point code,
        /// plus dummy and includeTestPoints flags.
        /// </summary>
        RecordObj[] GetPosReportVariables(string userId, IDataConnection Session, JointObj posJoint,
                            Result repeatObj, int testPointCode, int nominalTestPointCode, bool dummy, bool includeTestPoints);
        RecordObj[] GetDevReportVariables(string userId, IDataConnection Session, JointObj devJoint,
                            Result repeatObj, int testPointCode, int nominalTestPointCode, bool dummy, bool includeTestPoints);

        int GetEventClass(IDataConnection Session, int eventCode);

        int GetEventClassByRepeatCode(IDataConnection Session, int repeatCode);
        
        RecordObj[] GetSignatures(IDataConnection Session, int eventCode, bool dummy);
        
        /// <summary>
        /// Test point codes are fetched per repeat, nominal ones per event, and average ones per
        /// event and repeat.
        /// </summary>
        ArrayList GetTestPointCodes(IDataConnection Session, int repeatCode);

        ArrayList GetNominalTestPointCodes(IDataConnection Session, int eventCode);

        ArrayList GetAverageTestPointCodes(IDataConnection Session, int eventCode, int repeatCode);

        ArrayList GetHistoryTrendVariables(IDataConnection Session, int repeatCode, bool dummy);

        ArrayList GetReportTextLink(IDataConnection Session);

        TrUserDefinedCalPoints GetUserDefinedTransfersFunctionPoints(IDataConnection Session, Result resObj);
        /// <summary>
        /// Returns a live OleDbDataReader, which keeps its connection busy until the reader is
        /// closed.
        /// </summary>
        System.Data.OleDb.OleDbDataReader GetExportLayoutSettings(IDataConnection Session, int reportTypeCode);

        BxData.RecordObj[] GetNominalPointsForReports(IDataConnection dataConnection, int nominalPointCode, bool dummy);
        BxData.RecordObj[] GetScaleWeights(IDataConnection dataConnection, int testPointCode);
        BxData.RecordObj[] GetRegularReferences(IDataConnection dataConnection, int testPointCode, bool isInputPoint);
        /// <summary>
        /// Unlike its neighbors, takes a plain IDataReader and a table name rather than a session,
        /// and both takes and returns an ArrayList.
        /// </summary>
        System.Collections.ArrayList GetCheckListNominalItemVariables(System.Collections.ArrayList arrayList, string tableName, System.Data.IDataReader dbReader);
        /// <summary>
        /// varCount is optional and defaults to 1.
        /// </summary>
        System.Collections.ArrayList GetCheckListTotalVariables(System.Collections.ArrayList arrayList, string tableName, IDataConnection dataConnection, int repeatCode, int varCount = 1);
        System.Collections.ArrayList GetCheckListVariables(System.Collections.ArrayList arrayList, IDataConnection dataConnection, int funcCode, int repeatCode);
        /// <summary>
        /// The plant path and description helpers take a separator string and a generic
        /// IDbConnection, not the session interface.
        /// </summary>
        string GetFriendlyPathForPlant(int plantCode, string sSeparator, System.Data.IDbConnection connection);
        string GetFriendlyDescriptionForPlant(int plantCode, string sSeparator, System.Data.IDbConnection connection);

        void ClearCache();

        #endregion
    }
}
