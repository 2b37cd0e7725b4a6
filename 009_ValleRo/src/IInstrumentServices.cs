/*
 * Service contract for instrument functions and procedures, measurement units, saved calibration
 * events, downloads to calibrators, users, work-order status, calibration points and check lists.
 * Lookups mostly go by integer codes for functions, procedures or events. Several overloads add a
 * flag such as notActive or bIncludePlantPath. The alias lines pick Calibrator from ValtaRa and
 * User from ValleRo.RenleRo, so those names in this file mean those types.
 */
using System;

using ValtaRa;
using Constants = ValtaRa.Constants;
using Calibrator = ValtaRa.Calibrator;
using User = ValleRo.RenleRo.User;

using ValleRo.RenleRo;
using System.Collections;
using System.Data;

namespace ValleRo
{
    public interface IInstrumentServices
    {
        #region "//---Instrument Methods ---//"

        InstrumentFunction GetInstrumentFunction(int funcCode, bool bIncludePlantPath);
        /// <summary>
        /// Same lookup as the one before, plus a notActive flag; GetProcedure repeats this pattern.
        /// </summary>
        InstrumentFunction GetInstrumentFunction(int funcCode, bool bIncludePlantPath, bool notActive);
        CalnProcedure GetProcedure(int funcCode, bool bIncludePlantPath);
        CalnProcedure GetProcedure(int funcCode, bool bIncludePlantPath, bool notActive);
        /// <summary>
        /// The only overload that looks a procedure up by position ID, device ID and channel number
        /// instead of by a function code.
        /// </summary>
        CalnProcedure GetProcedure(string posID, string devID, int channelNumber, bool bIncludePlantPath);
        CalnProcsList GetProcedureList(InstruFunsList instruFunList);
        CalnProcsList GetProcedureListByFuncCodes(int[] funcCodeArray);

        /// <summary>
        /// Returns the result of the latest repeat of the given repeat type for the function.
        /// </summary>
        CalnRepeatResult GetLastCalnRepeatResult(InstrumentFunction instr, Constants.RepeatTypes repeatType);

        MeasUnitsList GetMeasUnitsList(Constants.Quantities quantity);
        /// <summary>
        /// The two SaveEventResult overloads differ only by a Constants.SaveSources argument;
        /// UpdateInstrument is an int, not a bool.
        /// </summary>
        EventInfo SaveEventResult(EventResult eventResult, bool addInstrument,
                             bool manEntry, bool bIncludePlantPath, bool MC5Family, int UpdateInstrument,
                             bool MissingReferenceIsOK);
        EventInfo SaveEventResult(EventResult eventResult, bool addInstrument,
                             bool manEntry, bool bIncludePlantPath, bool MC5Family, Constants.SaveSources saveSource, int UpdateInstrument,
                             bool MissingReferenceIsOK);
        MeasUnit GetUnitData(int unitCode);
        MeasUnitsList GetAllUnitData();

        /// <summary>
        /// The downloaded-instrument calls are keyed by calibrator and area number; the CI variants
        /// below use channel numbers and a location string in the calibrator instead.
        /// </summary>
        void SaveDownloadedInstr(Instrument instr,Calibrator calibID, string areaNo, string bcpikXML);
        void DeleteDownloadedInstr(string deviceID, Calibrator calibID, string areaNo);
        Instrument GetPosDevData(Instrument instr, Calibrator calibID, string areaNo);

        void SaveDownloadedInstrCI(string posID, string devID, int channelNumber, Calibrator calibID, string locationInCalibrator);
        void DeleteDownloadedInstrCI(string deviceID, int channelNumber, Calibrator calibID);
        CalnProcedure GetProcedureCI(string locationInCalibrator, Calibrator calib);
        /// <summary>
        /// Check-in and check-out both take a function code.
        /// </summary>
        void CheckInObject(int FuncCode);
        void CheckOutObject(int FuncCode);
        bool IsPosDevNotActive(int funcCode);

        /// <summary>
        /// The DataSet argument is optional and defaults to null.
        /// </summary>
        bool IsFreeFieldVisible(string table, string field, DataSet ds = null);
        DataSet GetAllFreeFields();

        /// <summary>
        /// Two filters select users: mobile users with a valid password, and users belonging to the
        /// site group.
        /// </summary>
        Person[] GetUsers(bool onlyMobileUsersWithValidPw, bool onlyUsersBelongingToSiteGroup);
        User[] GetUserList();
        User GetCurrentUser();

        void ClearCalibratorList();
        void SetCalibList(CalibratorList calibList);

        bool ObjectAllowedForCurrentUser(string posID, string devID);

        // Refresh function
        FuncBase RefreshFunctionObject(int funcCode);

        bool IncludePlantPath();
        bool SyncCalibratorDataFromPDA();
        ArrayList GetCTSensorList();

        bool IsTransferFunctionValid(int funcCode);

        // Mobile
        AppSettings GetAppSettings();

        ArrayList GetBCPIKList(Constants.IdLenghtHandling cutType, Calibrator calibID);
        Instrument GetPosDevIDByBCPIK(string BCPIKxml, Calibrator calibID);
        bool DoesEventResultExists(EventResult eventResult);

        Constants.WorkOrderStatuses GetWorkorderStatus(int procCode);
        /// <summary>
        /// Status can be set for one procedure code or for a ProcCodePair.
        /// </summary>
        void SetWorkorderStatus(int calnProcCode, Constants.WorkOrderStatuses woStatus);
        void SetWorkorderStatus(ProcCodePair procCodes, Constants.WorkOrderStatuses woStatus);

        bool HasWorkOrderSavedCalibrations(int calProcCode);
        bool HasWorkOrderApprovedCalibrations(int calProcCode);
        void ChangeCalibrationResultLocking(ValleRo.RenleRo.Result resObj, bool locked);

        Database GetDatabaseInfo(System.Guid guid);

        // Calibration points and check lists of a procedure
        CalnPointsList GetCalPointsListByProcCode(int procCode, bool pointsFixed, Constants.RepeatTypes repeatType);
        System.Collections.Generic.List<CheckListGroup> GetCheckListGroupsByProcCode(int procCode);
        /// <summary>
        /// The copy methods take source and target procedure codes; copying points also needs the
        /// fixed flag and the repeat type.
        /// </summary>
        void CopyCalPointsListByProcCode(int fromProcCode, bool pointsFixed, int toProcCode, Constants.RepeatTypes repeatType);
        void CopyCheckListByProcCode(int fromProcCode, int toProcCode);
        /// <summary>
        /// Save counterparts of the getters above, keyed by procedure code.
        /// </summary>
        void SaveCalPoints(int calProcCode, CalnPointsList calpointList, Constants.RepeatTypes repeatType);
        void SaveCheckList(int calProcCode, System.Collections.Generic.List<CheckListGroup> checkList);

        InstruFunsList GetInstrumentFunctionList(int[] funcCodeArray);
        int GetProcedureCodeByFuncCode(int funcCode);
        /// <summary>
        /// The saved calibration event; typed as object like the other lookups by code.
        /// </summary>
        object GetEventResultObject(int eventCode);
        /// <summary>
        /// Stores the work order number in the history of the event's position or procedure.
        /// </summary>
        void SetPositionWONumberHistory(int eventCode, string woNumber);
        /// <summary>
        /// Procedure counterpart of SetPositionWONumberHistory, taking the same arguments.
        /// </summary>
        void SetProcedureWONumberHistory(int eventCode, string woNumber);

        #endregion
    }
}
