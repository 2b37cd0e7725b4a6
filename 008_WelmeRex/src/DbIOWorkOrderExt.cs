using System;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Diagnostics;
using System.Text;
using AldeNex;
using ValtaRa;
using Constants = ValtaRa.Constants;
using ValleRo;
using ValleRo.BxData;
using PrivoTia;
using System.Collections.Generic;

namespace WelmeRex
{
	/// <summary>
	/// Derives from Component so the designer can build it and a container can own it; its command
	/// fields are prepared once in InitializeComponent and reused by every later call.
	/// </summary>
	public class DbIOWorkOrderExt : Component
	{

        /// <summary>
        /// Target schema version, stored as text in WORKORDERINFO.VERSION. Callers compare it with
        /// the stored text using an ordinal, case-insensitive string compare. An empty stored
        /// version (no table or no row) sorts below "1.2" and leads to a full install, and "1.1"
        /// also sorts below it and leads to an upgrade.
        /// </summary>
        private const string WORKORDERINFOVERSION = "1.2";
        /// <summary>
        /// Oracle statements that add the two UTC date columns to an existing WORKORDERPENDING when
        /// a database below 1.2 is upgraded; ConvertWOStructure runs them in list order.
        /// </summary>
        private readonly List<String> _version12_OracleChanges = new List<String>() { "ALTER TABLE WORKORDERPENDING ADD (WORKORDERUTCTIME date, RETURNUTCTIME date)" };
        /// <summary>
        /// SQL Server counterpart of the Oracle list, using datetime columns; ConvertWOStructure
        /// picks one of the two lists with ValleRo.Helpers.IsOracle.
        /// </summary>
        private readonly List<String> _version12_MsSqlChanges = new List<String>() { "ALTER TABLE WORKORDERPENDING ADD WORKORDERUTCTIME datetime, RETURNUTCTIME datetime" };

		/// <summary>
		/// Adds the component to the given container, so the container disposes it together with
		/// its other components.
		/// </summary>
		public DbIOWorkOrderExt(System.ComponentModel.IContainer Container) : this()
		{
			Container.Add(this);
		}

		/// <summary>
		/// Builds all command fields; there is no other setup, so the instance is usable as soon as
		/// this returns.
		/// </summary>
		public DbIOWorkOrderExt()
		{
			InitializeComponent();
		}

		#region Designer variables

		//Component overrides dispose to clean up the component list.
		protected override void Dispose (bool disposing)
		{
			// Only an explicit dispose releases the designer container; a call with disposing
			// false goes straight to the base class.
			if (disposing) {
				if (!(components == null)) {
					components.Dispose();
				}
			}
			base.Dispose (disposing);
		}

		//Required by the Component Designer
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Writes the single version row when WORKORDERINFO is first created.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdInsertWorkorderInfo;
		/// <summary>
		/// Design-time connection given to every command in InitializeComponent; each data method
		/// replaces it on the command with the caller's connection before executing.
		/// </summary>
		internal System.Data.OleDb.OleDbConnection OleDbConnection1;
        internal System.Data.OleDb.OleDbCommand cmdGetVersionInfo;
        /// <summary>
        /// OLE DB binds '?' markers by position, not by name, so the parameters of this insert must
        /// stay in the same order as its column list.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdInsertWorkOrder;
        /// <summary>
        /// Full rewrite of one pending row chosen by CODE, used by UpdatePendingWorkOrder when a
        /// work order, position or device is given.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdUpdateWorkOrder;
        internal System.Data.OleDb.OleDbCommand cmdDeleteWorkOrder;
        /// <summary>
        /// Event-code lookups by position and by device, used by GetEventCodeFromExistingWo; each
        /// returns a single scalar, and when several rows share the ID ExecuteScalar takes the
        /// first.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdGetEventCodeFromPendingPos;
        internal System.Data.OleDb.OleDbCommand cmdGetEventCodeFromPendingDev;
        internal System.Data.OleDb.OleDbCommand cmdGetSavedPositionWo;
        internal System.Data.OleDb.OleDbCommand cmdGetSavedFreeDeviceWo;
        /// <summary>
        /// Takes one event code; GetApprovedWorkorderAndEventCodes compares the first returned
        /// EVENTCODE with it to decide approval.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdIsLastSignatureApproved;
        /// <summary>
        /// Status-and-times update used when UpdatePendingWorkOrder gets no work order, position or
        /// device.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdUpdateWoStatus;
        internal System.Data.OleDb.OleDbCommand cmdGetTimes;
        internal System.Data.OleDb.OleDbCommand cmdGetNotCompletedWoList;
        internal System.Data.OleDb.OleDbCommand cmdGetWoFields;
        /// <summary>
        /// Read right after an insert, in the same transaction, to find the code the database gave
        /// the new row.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdGetMaxWorkOrderCode;
        internal System.Data.OleDb.OleDbCommand cmdInsertWoProcCode;
        internal System.Data.OleDb.OleDbCommand cmdDeleteWoProcedure;
        internal System.Data.OleDb.OleDbCommand cmdDeleteProcedureWo;
        internal System.Data.OleDb.OleDbCommand cmdGetPosWorkOrders;
        internal System.Data.OleDb.OleDbCommand cmdGetDevWorkOrders;
        internal System.Data.OleDb.OleDbCommand cmdGetSavedPosWoForDoneProcedures;
        internal System.Data.OleDb.OleDbCommand cmdGetSavedFreeDevWoForDoneProcedures;
        internal System.Data.OleDb.OleDbCommand cmdUpdateProcedureWorkorderStatus;
        /// <summary>
        /// Open-order lookups for IsMatchingWorkorder, one for each combination of position and
        /// device.
        /// </summary>
        internal System.Data.OleDb.OleDbCommand cmdGetOpenPosDevWo;
        internal System.Data.OleDb.OleDbCommand cmdGetOpenPosWo;
        internal System.Data.OleDb.OleDbCommand cmdGetOpenDevWo;
        internal System.Data.OleDb.OleDbCommand cmdGetWorkOrderByCode;
        internal System.Data.OleDb.OleDbCommand cmdGetWoProcedureCodes;
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent ()
		{
            // Several commands take their SQL text from the component's resources under keys named
            // after the command, not from literals in this method.
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(WelmeRex.DbIOWorkOrderExt));
			this.OleDbConnection1 = new System.Data.OleDb.OleDbConnection();
			this.cmdInsertWorkorderInfo = new System.Data.OleDb.OleDbCommand();
            this.cmdGetVersionInfo = new System.Data.OleDb.OleDbCommand();
            this.cmdInsertWorkOrder = new System.Data.OleDb.OleDbCommand();
            this.cmdUpdateWorkOrder = new System.Data.OleDb.OleDbCommand();
            this.cmdDeleteWorkOrder = new System.Data.OleDb.OleDbCommand();
            this.cmdGetEventCodeFromPendingPos = new System.Data.OleDb.OleDbCommand();
            this.cmdGetEventCodeFromPendingDev = new System.Data.OleDb.OleDbCommand();
            this.cmdGetSavedPositionWo = new System.Data.OleDb.OleDbCommand();
            this.cmdGetSavedFreeDeviceWo = new System.Data.OleDb.OleDbCommand();
            this.cmdIsLastSignatureApproved = new System.Data.OleDb.OleDbCommand();
            this.cmdUpdateWoStatus = new System.Data.OleDb.OleDbCommand();
            this.cmdGetTimes = new System.Data.OleDb.OleDbCommand();
            this.cmdGetNotCompletedWoList = new System.Data.OleDb.OleDbCommand();
            this.cmdGetWoFields = new System.Data.OleDb.OleDbCommand();
            this.cmdGetMaxWorkOrderCode = new System.Data.OleDb.OleDbCommand();
            this.cmdInsertWoProcCode = new System.Data.OleDb.OleDbCommand();
            this.cmdDeleteWoProcedure = new System.Data.OleDb.OleDbCommand();
            this.cmdDeleteProcedureWo = new System.Data.OleDb.OleDbCommand();
            this.cmdGetPosWorkOrders = new System.Data.OleDb.OleDbCommand();
            this.cmdGetDevWorkOrders = new System.Data.OleDb.OleDbCommand();
            this.cmdGetSavedPosWoForDoneProcedures = new System.Data.OleDb.OleDbCommand();
            this.cmdGetSavedFreeDevWoForDoneProcedures = new System.Data.OleDb.OleDbCommand();
            this.cmdUpdateProcedureWorkorderStatus = new System.Data.OleDb.OleDbCommand();
            this.cmdGetOpenPosDevWo = new System.Data.OleDb.OleDbCommand();
            this.cmdGetOpenPosWo = new System.Data.OleDb.OleDbCommand();
            this.cmdGetOpenDevWo = new System.Data.OleDb.OleDbCommand();
            this.cmdGetWorkOrderByCode = new System.Data.OleDb.OleDbCommand();
            this.cmdGetWoProcedureCodes = new System.Data.OleDb.OleDbCommand();
            // 
            // OleDbConnection1
            // 
            this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\\CMXSQLEXPRESS12;Us" +
                "er ID=sa;Initial Catalog=ELVILIX_Database";
            // Provider information messages go to an empty handler, so they are received and
            // dropped.
            this.OleDbConnection1.InfoMessage += new System.Data.OleDb.OleDbInfoMessageEventHandler(this.OleDbConnection1_InfoMessage);
            // 
            // cmdInsertWorkorderInfo
            // 
            this.cmdInsertWorkorderInfo.CommandText = "INSERT INTO WORKORDERINFO (VERSION, CREATIONDATE) VALUES (?,?)";
            this.cmdInsertWorkorderInfo.Connection = this.OleDbConnection1;
            // Sizes match the column widths; the names only serve lookups through
            // Parameters[name], while binding to the markers follows this array order.
            this.cmdInsertWorkorderInfo.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("VERSION", System.Data.OleDb.OleDbType.VarWChar, 10, "VERSION"),
            new System.Data.OleDb.OleDbParameter("CREATIONDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 10, "CREATIONDATE")});
            // 
            // cmdGetVersionInfo
            // 
            this.cmdGetVersionInfo.CommandText = "SELECT VERSION FROM WORKORDERINFO";
            this.cmdGetVersionInfo.Connection = this.OleDbConnection1;
            // 
            // cmdInsertWorkOrder
            // 
            this.cmdInsertWorkOrder.CommandText = "INSERT INTO WORKORDERPENDING (POSITIONID, DEVICEID, FUNCTIONABBREVIATION, WORKOR" +
                "DERNUMBER, WORKORDERSTATUSCODE, WORKORDERTIME, WORKORDERUTCTIME, RETURNTIME, RETU" +
                "RNUTCTIME, MAXEVENTCODE) VALUES (?,?,?,?,?,?,?,?,?,?)";
            this.cmdInsertWorkOrder.Connection = this.OleDbConnection1;
            this.cmdInsertWorkOrder.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID"),
            new System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID"),
            new System.Data.OleDb.OleDbParameter("FUNCTIONABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "FUNCTIONABBREVIATION"),
            new System.Data.OleDb.OleDbParameter("WORKORDERNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDERNUMBER"),
            new System.Data.OleDb.OleDbParameter("WORKORDERSTATUSCODE", System.Data.OleDb.OleDbType.Integer, 4, "WORKORDERSTATUSCODE"),
            new System.Data.OleDb.OleDbParameter("WORKORDERTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERTIME"),
            new System.Data.OleDb.OleDbParameter("WORKORDERUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERUTCTIME"),
            new System.Data.OleDb.OleDbParameter("RETURNTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "RETURNTIME"),
            new System.Data.OleDb.OleDbParameter("RETURNUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "RETURNUTCTIME"),
            new System.Data.OleDb.OleDbParameter("MAXEVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "MAXEVENTCODE")});
            // 
            // cmdUpdateWorkOrder
            // 
            this.cmdUpdateWorkOrder.CommandText = "UPDATE WORKORDERPENDING SET WORKORDERSTATUSCODE = ?, WORKORDERTIME = ?, WORKORD" +
                "ERUTCTIME = ?, RETURNTIME = ?, RETURNUTCTIME = ?, MAXEVENTCODE = ?, POSITIONID =" +
                " ?, DEVICEID = ?, FUNCTIONABBREVIATION=?, WORKORDERNUMBER = ? WHERE (CODE = ?)";
            this.cmdUpdateWorkOrder.Connection = this.OleDbConnection1;
            // Order mirrors the SET list and then the WHERE clause. The Original row version on
            // CODE only matters when a data adapter fills it from a DataRow; the methods here set
            // its Value directly.
            this.cmdUpdateWorkOrder.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("WORKORDERSTATUSCODE", System.Data.OleDb.OleDbType.Integer, 4, "WORKORDERSTATUSCODE"),
            new System.Data.OleDb.OleDbParameter("WORKORDERTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERTIME"),
            new System.Data.OleDb.OleDbParameter("WORKORDERUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERUTCTIME"),
            new System.Data.OleDb.OleDbParameter("RETURNTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "RETURNTIME"),
            new System.Data.OleDb.OleDbParameter("RETURNUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "RETURNUTCTIME"),
            new System.Data.OleDb.OleDbParameter("MAXEVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "MAXEVENTCODE"),
            new System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID"),
            new System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID"),
            new System.Data.OleDb.OleDbParameter("FUNCTIONABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "FUNCTIONABBREVIATION"),
            new System.Data.OleDb.OleDbParameter("WORKORDERNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDERNUMBER"),
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "CODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdDeleteWorkOrder
            // 
            this.cmdDeleteWorkOrder.CommandText = "DELETE FROM WORKORDERPENDING WHERE (CODE = ?)";
            this.cmdDeleteWorkOrder.Connection = this.OleDbConnection1;
            this.cmdDeleteWorkOrder.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, "CODE")});
            // 
            // cmdGetEventCodeFromPendingPos
            // 
            this.cmdGetEventCodeFromPendingPos.CommandText = "SELECT MAXEVENTCODE FROM WORKORDERPENDING WHERE (POSITIONID = ?)";
            this.cmdGetEventCodeFromPendingPos.Connection = this.OleDbConnection1;
            this.cmdGetEventCodeFromPendingPos.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID")});
            // 
            // cmdGetEventCodeFromPendingDev
            // 
            this.cmdGetEventCodeFromPendingDev.CommandText = "SELECT MAXEVENTCODE FROM WORKORDERPENDING WHERE (DEVICEID = ?)";
            this.cmdGetEventCodeFromPendingDev.Connection = this.OleDbConnection1;
            this.cmdGetEventCodeFromPendingDev.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID")});
            // 
            // cmdGetSavedPositionWo
            // 
            this.cmdGetSavedPositionWo.CommandText = resources.GetString("cmdGetSavedPositionWo.CommandText");
            this.cmdGetSavedPositionWo.Connection = this.OleDbConnection1;
            // 
            // cmdGetSavedFreeDeviceWo
            // 
            this.cmdGetSavedFreeDeviceWo.CommandText = resources.GetString("cmdGetSavedFreeDeviceWo.CommandText");
            this.cmdGetSavedFreeDeviceWo.Connection = this.OleDbConnection1;
            // 
            // cmdIsLastSignatureApproved
            // 
            this.cmdIsLastSignatureApproved.CommandText = resources.GetString("cmdIsLastSignatureApproved.CommandText");
            this.cmdIsLastSignatureApproved.Connection = this.OleDbConnection1;
            this.cmdIsLastSignatureApproved.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdUpdateWoStatus
            // 
            this.cmdUpdateWoStatus.CommandText = "UPDATE WORKORDERPENDING SET WORKORDERSTATUSCODE = ?, WORKORDERTIME = ?, WORKORD" +
                "ERUTCTIME = ?, RETURNTIME = ?, RETURNUTCTIME = ? WHERE (CODE = ?)";
            this.cmdUpdateWoStatus.Connection = this.OleDbConnection1;
            this.cmdUpdateWoStatus.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("WORKORDERSTATUSCODE", System.Data.OleDb.OleDbType.Integer, 4, "WORKORDERSTATUSCODE"),
            new System.Data.OleDb.OleDbParameter("WORKORDERTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERTIME"),
            new System.Data.OleDb.OleDbParameter("WORKORDERUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "WORKORDERUTCTIME"),
            new System.Data.OleDb.OleDbParameter("RETURNTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "RETURNTIME"),
            new System.Data.OleDb.OleDbParameter("RETURNUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "RETURNUTCTIME"),
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "CODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdGetTimes
            // 
            this.cmdGetTimes.CommandText = "SELECT WORKORDERTIME, WORKORDERUTCTIME, RETURNTIME, RETURNUTCTIME FROM WORKORDE" +
                "RPENDING WHERE (CODE = ?)";
            this.cmdGetTimes.Connection = this.OleDbConnection1;
            this.cmdGetTimes.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, "CODE")});
            // 
            // cmdGetNotCompletedWoList
            // 
            this.cmdGetNotCompletedWoList.CommandText = "SELECT WORKORDERNUMBER FROM WORKORDERPENDING WHERE (WORKORDERSTATUSCODE = 2) OR " +
                "(WORKORDERSTATUSCODE = 5)";
            // Returns the work order numbers of rows in status codes 2 and 5;
            // ResetUnCompletedWorkOrders reads this list before resetting rows.
            this.cmdGetNotCompletedWoList.Connection = this.OleDbConnection1;
            // 
            // cmdGetWoFields
            // 
            this.cmdGetWoFields.CommandText = "SELECT POSITIONID, DEVICEID, FUNCTIONABBREVIATION, WORKORDERNUMBER FROM WORKORDE" +
                "RPENDING WHERE (CODE = ?)";
            this.cmdGetWoFields.Connection = this.OleDbConnection1;
            // Declared without size or source column, unlike the other CODE parameters;
            // GetWorkOrderReference fills it through Parameters["CODE"].
            this.cmdGetWoFields.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer)});
            // 
            // cmdGetMaxWorkOrderCode
            // 
            this.cmdGetMaxWorkOrderCode.CommandText = "SELECT MAX(CODE) FROM WORKORDERPENDING";
            this.cmdGetMaxWorkOrderCode.Connection = this.OleDbConnection1;
            // 
            // cmdInsertWoProcCode
            // 
            this.cmdInsertWoProcCode.CommandText = "INSERT INTO WOPENDINGCALPROCEDURE (WOCODE, CALPROCCODE) VALUES (?,?)";
            this.cmdInsertWoProcCode.Connection = this.OleDbConnection1;
            this.cmdInsertWoProcCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("WOCODE", System.Data.OleDb.OleDbType.Integer, 4, "WOCODE"),
            new System.Data.OleDb.OleDbParameter("CALPROCCODE", System.Data.OleDb.OleDbType.Integer, 4, "CALPROCCODE")});
            // 
            // cmdDeleteWoProcedure
            // 
            this.cmdDeleteWoProcedure.CommandText = "DELETE FROM WOPENDINGCALPROCEDURE WHERE (WOCODE = ?)";
            // Two deletes on the link table, keyed from either side: by work order code here, by
            // procedure code in cmdDeleteProcedureWo.
            this.cmdDeleteWoProcedure.Connection = this.OleDbConnection1;
            this.cmdDeleteWoProcedure.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("WOCODE", System.Data.OleDb.OleDbType.Integer, 4, "WOCODE")});
            // 
            // cmdDeleteProcedureWo
            // 
            this.cmdDeleteProcedureWo.CommandText = "DELETE FROM WOPENDINGCALPROCEDURE WHERE ( CALPROCCODE = ?)";
            this.cmdDeleteProcedureWo.Connection = this.OleDbConnection1;
            this.cmdDeleteProcedureWo.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CALPROCCODE", System.Data.OleDb.OleDbType.Integer, 4, "CALPROCCODE")});
            // 
            // cmdGetPosWorkOrders
            // 
            this.cmdGetPosWorkOrders.CommandText = resources.GetString("cmdGetPosWorkOrders.CommandText");
            this.cmdGetPosWorkOrders.Connection = this.OleDbConnection1;
            this.cmdGetPosWorkOrders.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID")});
            // 
            // cmdGetDevWorkOrders
            // 
            this.cmdGetDevWorkOrders.CommandText = resources.GetString("cmdGetDevWorkOrders.CommandText");
            this.cmdGetDevWorkOrders.Connection = this.OleDbConnection1;
            this.cmdGetDevWorkOrders.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID")});
            // 
            // cmdGetSavedPosWoForDoneProcedures
            // 
            this.cmdGetSavedPosWoForDoneProcedures.CommandText = resources.GetString("cmdGetSavedPosWoForDoneProcedures.CommandText");
            this.cmdGetSavedPosWoForDoneProcedures.Connection = this.OleDbConnection1;
            // 
            // cmdGetSavedFreeDevWoForDoneProcedures
            // 
            this.cmdGetSavedFreeDevWoForDoneProcedures.CommandText = resources.GetString("cmdGetSavedFreeDevWoForDoneProcedures.CommandText");
            this.cmdGetSavedFreeDevWoForDoneProcedures.Connection = this.OleDbConnection1;
            // 
            // cmdUpdateProcedureWorkorderStatus
            // 
            this.cmdUpdateProcedureWorkorderStatus.CommandText = "UPDATE  CALPROCEDURE SET WORKORDERSTATUSCODE = ? WHERE  (CODE = ?)";
            // Writes a status into CALPROCEDURE, not into the pending table.
            this.cmdUpdateProcedureWorkorderStatus.Connection = this.OleDbConnection1;
            this.cmdUpdateProcedureWorkorderStatus.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("WORKORDERSTATUSCODE", System.Data.OleDb.OleDbType.Integer, 4, "WORKORDERSTATUSCODE"),
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "CODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdGetOpenPosDevWo
            // 
            this.cmdGetOpenPosDevWo.CommandText = "SELECT CODE FROM WORKORDERPENDING WHERE (POSITIONID = ?) AND (DEVICEID = ?) AND" +
                " (WORKORDERNUMBER = ?)  AND (WORKORDERSTATUSCODE = 1)";
            // Only rows with status code 1 match, and both IDs must be present on the row.
            this.cmdGetOpenPosDevWo.Connection = this.OleDbConnection1;
            this.cmdGetOpenPosDevWo.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID"),
            new System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID"),
            new System.Data.OleDb.OleDbParameter("WORKORDERNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDERNUMBER")});
            // 
            // cmdGetOpenPosWo
            // 
            this.cmdGetOpenPosWo.CommandText = "SELECT CODE FROM WORKORDERPENDING WHERE (POSITIONID = ?) AND (DEVICEID IS NULL)" +
                " AND (WORKORDERNUMBER = ?) AND (WORKORDERSTATUSCODE = 1)";
            // DEVICEID IS NULL matches rows stored without a device, because
            // InsertPendingWorkOrder and UpdatePendingWorkOrder write empty IDs as DBNull;
            // cmdGetOpenDevWo mirrors this for the position.
            this.cmdGetOpenPosWo.Connection = this.OleDbConnection1;
            this.cmdGetOpenPosWo.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSITIONID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSITIONID"),
            new System.Data.OleDb.OleDbParameter("WORKORDERNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDERNUMBER")});
            // 
            // cmdGetOpenDevWo
            // 
            this.cmdGetOpenDevWo.CommandText = "SELECT CODE FROM WORKORDERPENDING WHERE (POSITIONID IS NULL) AND (DEVICEID = ?) " +
                "AND (WORKORDERNUMBER = ?) AND (WORKORDERSTATUSCODE = 1)";
            this.cmdGetOpenDevWo.Connection = this.OleDbConnection1;
            this.cmdGetOpenDevWo.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVICEID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVICEID"),
            new System.Data.OleDb.OleDbParameter("WORKORDERNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDERNUMBER")});
            // 
            // cmdGetWorkOrderByCode
            // 
            this.cmdGetWorkOrderByCode.CommandText = "SELECT        CODE, POSITIONID, DEVICEID, WORKORDERNUMBER, WORKORDERSTATUSCODE" +
                ", FUNCTIONABBREVIATION FROM            WORKORDERPENDING WHERE        (CODE =" +
                " ?)";
            this.cmdGetWorkOrderByCode.Connection = this.OleDbConnection1;
            this.cmdGetWorkOrderByCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, "CODE")});
            // 
            // cmdGetWoProcedureCodes
            // 
            this.cmdGetWoProcedureCodes.CommandText = "SELECT CALPROCCODE FROM WOPENDINGCALPROCEDURE WHERE (WOCODE = ?)";
            this.cmdGetWoProcedureCodes.Connection = this.OleDbConnection1;
            this.cmdGetWoProcedureCodes.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("WOCODE", System.Data.OleDb.OleDbType.Integer, 4, "WOCODE")});

        }

		#endregion
        #region event functions

        private void OleDbConnection1_InfoMessage(object sender, System.Data.OleDb.OleDbInfoMessageEventArgs e)
		{
			
		}

		#endregion
        #region Database Version Functions

		//THIS FUNCTION CREATES A NEW TABLE FOR THE PENDING WORK ORDERS.
		public void MakeSurePendingWorkOrderTableExists(IDbConnection connection, IDbTransaction transaction)
		{
            // An empty result means the info table or its row could not be read, which
            // ConvertWOStructure treats as a first install.
            string currentVersion = GetCurrentWOInfoVersion(connection, transaction);
            // Under the ordinal text compare, "" and "1.1" sort below "1.2" and reach
            // ConvertWOStructure, while "1.2" or any higher value leaves the schema untouched.
            // statusTexts is not passed, so new status rows get the built-in English labels.
            if (String.Compare(currentVersion, WORKORDERINFOVERSION, StringComparison.OrdinalIgnoreCase) < 0)
            {
				ConvertWOStructure(currentVersion, connection, transaction);
			}
		}

		/// <summary>
		/// Brings the schema from fromVersion to 1.2 inside the caller's transaction. An empty
		/// version installs everything; a lower version runs each upgrade step whose threshold it
		/// is below and then stores the new version. fromVersion must not be null, and a non-empty
		/// value must parse as System.Version, or the exception reaches the caller.
		/// </summary>
		private void ConvertWOStructure(string fromVersion, IDbConnection connection, IDbTransaction transaction, bool fromELVILIX = false, List<String> statusTexts = null)
		{
			if (fromVersion.Length == 0)
			{
				//100% NEW INSTALLATION OF WO
				CreateWorkOrderStatusTable(connection, transaction, statusTexts);
				// The creation order follows the foreign keys: WORKORDERPENDING references
				// WORKORDERSTATUS, and WOPENDINGCALPROCEDURE references WORKORDERPENDING, so each
				// referenced table must exist first. The new tables already carry the 1.1 and 1.2
				// columns and the info row is written as 1.2, so no upgrade step follows.
				CreateWorkOrderInfoTable(connection, transaction);
				CreatePendingWorkOrderTable(connection, transaction);
                CreatePendingWOProcedureTable(connection, transaction);
			} 
            else if (fromVersion.Equals(WORKORDERINFOVERSION))//"1.2"
            {
                //THE FORMAT OF CURRENT INFO DATA HAS THE 1.2 VERSION, THE TABLES SHOULD HAVE THE CHANGES DONE BEFORE 
            } 
            else if (String.Compare(fromVersion, WORKORDERINFOVERSION, StringComparison.OrdinalIgnoreCase) < 0)
            {
				// Example: "1.0" is below both 1.1 and 1.2, so it runs both blocks below; "1.1"
				// skips the first block and runs only the 1.2 column additions.
				System.Version fromDatabaseVersion = new System.Version(fromVersion);
				if (fromDatabaseVersion < new System.Version("1.1"))
				{
					//VERSION 1.0 IS A NEW FEATURE, SO NO NEED TO CONVERT, THE VERSION 1.1 IS THE FIRST
					//UPDATE OF THIS FEATURE, 
                    CreatePendingWOProcedureTable(connection, transaction);
					// The link table must exist before CopyOpenWorkOrdersToProcedures fills it
					// with the active procedures of every open work order.
					CopyOpenWorkOrdersToProcedures(connection, transaction);
					// Both branches add the same two columns with each server's types: the ISCMX
					// flag on WORKORDERSTATUS and the function abbreviation on WORKORDERPENDING.
					if (ValleRo.Helpers.IsOracle)
					{
						//ORACLE CONVERSION SCRIPTS
						ExecuteConversionSentence("ALTER TABLE WORKORDERSTATUS ADD ISCMX NUMBER(3)", connection, transaction);
						ExecuteConversionSentence("ALTER TABLE WORKORDERPENDING ADD FUNCTIONABBREVIATION VARCHAR2(10 CHAR)", connection, transaction);
					}
					else
					{
						//SQL SERVER CONVERSION SCRIPTS
						ExecuteConversionSentence("ALTER TABLE WORKORDERSTATUS ADD ISCMX tinyint", connection, transaction);
						ExecuteConversionSentence("ALTER TABLE WORKORDERPENDING ADD FUNCTIONABBREVIATION nvarchar(10)", connection, transaction);
					}
					// The built-in English labels are used unless exactly seven labels are given,
					// one for each status code from 1 to 7.
					if (statusTexts == null || statusTexts.Count != 7)
					{
						statusTexts = new List<String>() { "Open", 
                            "Delivered", 
                            "Completed", 
                            "Cancelled", 
                            "Failed", 
                            "Not Available", 
                            "Done" };
					}
					// Single quotes are doubled so each label can sit inside a quoted SQL literal;
					// a label such as it's is written as it''s.
					statusTexts = statusTexts.ConvertAll(text => text == null ? null : text.Replace("'", "''"));
					// Codes 1 to 5 already exist from version 1.0 and are relabelled here. ISCMX
					// becomes 1 for codes 1 and 4 and 0 for codes 2, 3 and 5. Codes 6 and 7 are
					// new rows with ISCMX 1, the same values CreateWorkOrderStatusTable writes on
					// a new install.
					ExecuteConversionSentence("UPDATE WORKORDERSTATUS SET VALUE = '" + statusTexts[0] + "',  ISCMX = 1 WHERE CODE= 1", connection, transaction);
					ExecuteConversionSentence("UPDATE WORKORDERSTATUS SET VALUE = '" + statusTexts[1] + "',  ISCMX = 0 WHERE CODE= 2", connection, transaction);
					ExecuteConversionSentence("UPDATE WORKORDERSTATUS SET VALUE = '" + statusTexts[2] + "',  ISCMX = 0 WHERE CODE= 3", connection, transaction);
					ExecuteConversionSentence("UPDATE WORKORDERSTATUS SET VALUE = '" + statusTexts[3] + "',  ISCMX = 1 WHERE CODE= 4", connection, transaction);
					ExecuteConversionSentence("UPDATE WORKORDERSTATUS SET VALUE = '" + statusTexts[4] + "',  ISCMX = 0 WHERE CODE= 5", connection, transaction);
					ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(6, '" + statusTexts[5] + "', 0, 1)", connection, transaction);
					ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(7, '" + statusTexts[6] + "', 0, 1)", connection, transaction);
                }
                // Runs for any version below 1.2, including a 1.0 database that the block above
                // has just brought past 1.1.
                if (fromDatabaseVersion < new System.Version(WORKORDERINFOVERSION))
                {
                    foreach (String conversionCmd in ValleRo.Helpers.IsOracle ? _version12_OracleChanges : _version12_MsSqlChanges)
                    {
                        ExecuteConversionSentence(conversionCmd, connection, transaction);
                    }
                }
				//THIS IS THE LAST SENTENCE
				ExecuteConversionSentence(String.Format("UPDATE WORKORDERINFO SET VERSION = {0}", WORKORDERINFOVERSION), connection, transaction);
            } 
            else if (String.Compare(fromVersion, WORKORDERINFOVERSION, StringComparison.OrdinalIgnoreCase) > 0)
            {
				//THE VERSION IN DATABASE IS HIGHER THAN THIS CURRENT VERSION IN ELVILIX,
				//YOU SHOULD ONLY RELEASE ELVILIX WHENVER A VERSION CHANGE HAS BEEN DONE.
				//NO POSSIBLE CONVERSION
			}
			return;
		}
		
		/// <summary>
		/// Returns the stored VERSION text, or an empty string when the query fails. A missing
		/// table throws, and an empty table makes ExecuteScalar return null so that ToString
		/// throws; both cases end in the catch. With several rows, the first row's value is
		/// returned.
		/// </summary>
		private string GetCurrentWOInfoVersion(IDbConnection connection, IDbTransaction transaction)
		{
			string result = "";
			//DATABASE VERSION
			try
			{
				//DATABASE VERSION
				StringBuilder strCmdText = new StringBuilder{Length = 0};
				strCmdText.Append("SELECT VERSION FROM WORKORDERINFO");
				System.Data.OleDb.OleDbCommand command_OracleWOStructure = new System.Data.OleDb.OleDbCommand(strCmdText.ToString(), (OleDbConnection)connection, (OleDbTransaction)transaction);
				// Two-minute timeout, the same as ExecuteConversionSentence uses.
				command_OracleWOStructure.CommandTimeout = 120;
				result = command_OracleWOStructure.ExecuteScalar().ToString();
				command_OracleWOStructure.Dispose();
			}
			catch (Exception)
			{
				result = "";
			}
			return result;
		}

        /// <summary>
        /// Creates WORKORDERPENDING with all 1.2 columns. On both servers the database generates
        /// CODE: SQL Server uses an IDENTITY column, and Oracle uses a sequence plus a
        /// before-insert trigger. GetLatestWoCode reads MAX(CODE) after an insert, so it relies on
        /// these codes growing.
        /// </summary>
        private void CreatePendingWorkOrderTable(IDbConnection connection, IDbTransaction transaction)
        {
            StringBuilder strCmdText = new StringBuilder();
            if (ValleRo.Helpers.IsOracle)
            {
                //ORACLE 
                strCmdText.Length = 0;
                strCmdText.Append("CREATE TABLE WORKORDERPENDING (CODE NUMBER(10), POSITIONID VARCHAR2(65 CHAR), DEVICEID VARCHAR2(65 CHAR), ");
                strCmdText.Append("WORKORDERNUMBER VARCHAR2(50 CHAR), WORKORDERSTATUSCODE NUMBER(10), WORKORDERTIME date, RETURNTIME date, ");
                strCmdText.Append("MAXEVENTCODE NUMBER(10), FUNCTIONABBREVIATION VARCHAR2(10 CHAR), WORKORDERUTCTIME date, RETURNUTCTIME date,");
                strCmdText.Append("CONSTRAINT PK_WOPENDING PRIMARY KEY(CODE), ");
                strCmdText.Append("CONSTRAINT FK_WOPENDING_WOSTATUS FOREIGN KEY(WORKORDERSTATUSCODE) REFERENCES WORKORDERSTATUS(CODE))");
                // The table comes first, then the sequence, then the trigger, because the trigger
                // names both of them.
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);

                strCmdText.Length = 0;
                strCmdText.Append("CREATE SEQUENCE S_WOPENDING INCREMENT BY 1 START WITH 1 ");
                strCmdText.Append("MAXVALUE 1.0E28 MINVALUE 1 NOCYCLE  ");
                strCmdText.Append("CACHE 20 NOORDER ");
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);

                strCmdText.Length = 0;
                strCmdText.Append("CREATE TRIGGER WORKORDERPENDING BEFORE ");
                strCmdText.Append("INSERT ON WORKORDERPENDING ");
                strCmdText.Append("FOR EACH ROW BEGIN ");
                // Each inserted row gets the sequence's next value as CODE; cmdInsertWorkOrder
                // lists no CODE column, so nothing is supplied for it.
                strCmdText.Append("select S_WOPENDING.nextval into :new.CODE from dual; ");
                strCmdText.Append("END; ");
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
            }
            else
            {
                //SQL SERVER
                strCmdText.Length = 0;
                // IDENTITY(1,1) starts CODE at 1 and raises it by 1 for each insert.
                strCmdText.Append("CREATE TABLE WORKORDERPENDING (CODE int IDENTITY(1,1) PRIMARY KEY, POSITIONID nvarchar(65), DEVICEID nvarchar(65), WORKORDERNUMBER nvarchar(50), ");
                strCmdText.Append("WORKORDERSTATUSCODE int CONSTRAINT FK_WOPENDING_WOSTATUS FOREIGN KEY REFERENCES WORKORDERSTATUS(CODE) NOT FOR REPLICATION, ");
                strCmdText.Append("WORKORDERTIME datetime, RETURNTIME datetime, MAXEVENTCODE int, FUNCTIONABBREVIATION nvarchar(10), WORKORDERUTCTIME datetime, RETURNUTCTIME datetime)");
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
			}
		}
		
		/// <summary>
		/// Creates the link table between pending work orders and calibration procedures. The
		/// composite primary key allows each pair only once, and both columns reference their
		/// parent tables, so WORKORDERPENDING and CALPROCEDURE must already exist.
		/// </summary>
		private void CreatePendingWOProcedureTable(IDbConnection connection, IDbTransaction transaction)
		{
			StringBuilder strCmdText = new StringBuilder();
			if (ValleRo.Helpers.IsOracle)
			{
				//ORACLE 
				strCmdText.Length = 0;
                strCmdText.Append("CREATE TABLE WOPENDINGCALPROCEDURE (WOCODE NUMBER(10) NOT NULL, CALPROCCODE NUMBER(10)  NOT NULL, ");
                strCmdText.Append("CONSTRAINT PK_WOPENDINGCALPROCEDURE PRIMARY KEY (WOCODE, CALPROCCODE), ");
                strCmdText.Append("CONSTRAINT FK_PENDING_WORKORDER FOREIGN KEY(WOCODE) REFERENCES WORKORDERPENDING(CODE), ");
                strCmdText.Append("CONSTRAINT FK_PENDING_CALPROCEDURE FOREIGN KEY(CALPROCCODE) REFERENCES CALPROCEDURE(CODE))");
				ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
				// Returning here keeps the SQL Server statement from running after the Oracle one.
				return;
			}
            //SQL SERVER
            strCmdText.Length = 0;
            strCmdText.Append("CREATE TABLE WOPENDINGCALPROCEDURE (WOCODE int NOT NULL CONSTRAINT FK_PENDING_WORKORDER FOREIGN KEY REFERENCES WORKORDERPENDING(CODE) NOT FOR REPLICATION, ");
            strCmdText.Append("CALPROCCODE int NOT NULL CONSTRAINT FK_PENDING_CALPROCEDURE FOREIGN KEY REFERENCES CALPROCEDURE(CODE) NOT FOR REPLICATION, ");
            strCmdText.Append("CONSTRAINT PK_WOPENDINGCALPROCEDURE PRIMARY KEY (WOCODE, CALPROCCODE))");
			ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);

		}

		/// <summary>
		/// Creates the version table and its single row, which holds 1.2 and the local creation
		/// time. Any failure in the create or the insert is caught and dropped, so the caller goes
		/// on to the next table.
		/// </summary>
		private void CreateWorkOrderInfoTable(IDbConnection connection, IDbTransaction transaction)
		{
			StringBuilder strCmdText = new StringBuilder();
			try
			{
				// Create table
				if (ValleRo.Helpers.IsOracle)
				{
					//ORACLE 
					strCmdText.Length = 0;
                    strCmdText.Append("CREATE TABLE WORKORDERINFO (VERSION VARCHAR2(10 CHAR), CREATIONDATE date)");
					ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
				}
				else
				{
					//SQL SERVER
					strCmdText.Length = 0;
                    strCmdText.Append("CREATE TABLE WORKORDERINFO (VERSION nvarchar(10), CREATIONDATE datetime)");
					ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
				}
				// Add the first row for the WORKORDERINFO table
				cmdInsertWorkorderInfo.Connection = (OleDbConnection)connection;
				cmdInsertWorkorderInfo.Transaction = (OleDbTransaction)transaction;
				cmdInsertWorkorderInfo.Parameters["VERSION"].Value = WORKORDERINFOVERSION;
				cmdInsertWorkorderInfo.Parameters["CREATIONDATE"].Value = DateTime.Now;
				cmdInsertWorkorderInfo.ExecuteNonQuery();
			}
			catch
			{
			}
		}

        /// <summary>
        /// Creates WORKORDERSTATUS and fills codes 1 to 7 with the given labels, or with the
        /// built-in ones unless exactly seven are given. ISCMX is 1 for codes 1, 4, 6 and 7 and 0
        /// for codes 2, 3 and 5. Errors are caught and dropped; if the create throws, for example
        /// because the table exists, no rows are inserted.
        /// </summary>
        private void CreateWorkOrderStatusTable(IDbConnection connection, IDbTransaction transaction, List<String> statusTexts = null)
        {
            StringBuilder strCmdText = new StringBuilder();
            try
            {
                // Create table
                if (ValleRo.Helpers.IsOracle)
                {
                    //ORACLE 
                    strCmdText.Length = 0;
                    strCmdText.Append("CREATE TABLE WORKORDERSTATUS (CODE NUMBER(10), VALUE VARCHAR2(64 CHAR), REMOVED NUMBER(3), ISCMX NUMBER(3), ");
                    strCmdText.Append("CONSTRAINT PK_WORKORDERSTATUS PRIMARY KEY(CODE))");
                    ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
                }
                else
                {
                    //SQL SERVER
                    strCmdText.Length = 0;
                    strCmdText.Append("CREATE TABLE WORKORDERSTATUS (CODE int, VALUE nvarchar(64), REMOVED tinyint, ISCMX tinyint, ");
                    strCmdText.Append("CONSTRAINT PK_WORKORDERSTATUS PRIMARY KEY(CODE))");
                    ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
                }
                if (statusTexts == null || statusTexts.Count != 7)
                {
                    statusTexts = new List<String>();
                    statusTexts.Add("Open");
                    statusTexts.Add("Delivered");
                    statusTexts.Add("Completed");
                    statusTexts.Add("Cancelled");
                    statusTexts.Add("Failed");
                    statusTexts.Add("Not Available");
                    statusTexts.Add("Done");
                }
                // Null labels stay null, and concatenating null gives an empty string, so such a
                // code is stored with the empty literal ''.
                statusTexts = statusTexts.ConvertAll(text => text == null ? null : text.Replace("'", "''"));

                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(1, '" + statusTexts[0] + "', 0, 1)", connection, transaction);
                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(2, '" + statusTexts[1] + "', 0, 0)", connection, transaction);
                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(3, '" + statusTexts[2] + "', 0, 0)", connection, transaction);
                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(4, '" + statusTexts[3] + "', 0, 1)", connection, transaction);
                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(5, '" + statusTexts[4] + "', 0, 0)", connection, transaction);
                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(6, '" + statusTexts[5] + "', 0, 1)", connection, transaction);
                ExecuteConversionSentence("INSERT INTO WORKORDERSTATUS(CODE,VALUE, REMOVED, ISCMX) VALUES(7, '" + statusTexts[6] + "', 0, 1)", connection, transaction);
            }
            catch
            {
            }
        }
		
		/// <summary>
		/// Links each open work order (status 1) to every active procedure of the functions under
		/// its position, and then, in a second statement, to those under its device. Errors are
		/// caught and dropped, and anything the first statement already inserted stays in the
		/// transaction.
		/// </summary>
		private void CopyOpenWorkOrdersToProcedures(IDbConnection connection, IDbTransaction transaction)
		{
			StringBuilder strCmdText = new StringBuilder();
			try
			{
				//copy workorders into new wo procedure table
				strCmdText.Length = 0;
				strCmdText.Append("INSERT INTO WOPENDINGCALPROCEDURE (WOCODE, CALPROCCODE) SELECT WORKORDERPENDING.CODE, CALPROCEDURE.CODE AS PROCCODE FROM WORKORDERPENDING ");
				strCmdText.Append("INNER JOIN POSITION ON WORKORDERPENDING.POSITIONID = POSITION.POSID INNER JOIN FUNC ON FUNC.POSCODE = POSITION.POSCODE ");
				strCmdText.Append("INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (WORKORDERPENDING.WORKORDERSTATUSCODE = 1 AND CALPROCEDURE.ISACTIVE = 1)");
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
				strCmdText.Length = 0;
				strCmdText.Append("INSERT INTO WOPENDINGCALPROCEDURE (WOCODE, CALPROCCODE) SELECT WORKORDERPENDING.CODE, CALPROCEDURE.CODE AS PROCCODE FROM WORKORDERPENDING ");
				strCmdText.Append("INNER JOIN DEVICE ON WORKORDERPENDING.DEVICEID = DEVICE.DEVID INNER JOIN FUNC ON FUNC.DEVCODE = DEVICE.DEVCODE ");
				strCmdText.Append("INNER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (WORKORDERPENDING.WORKORDERSTATUSCODE = 1 AND CALPROCEDURE.ISACTIVE = 1)");
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
			}
			catch
			{
			}
		}

		/// <summary>
		/// Runs one statement with no result set on the caller's connection and transaction, with a
		/// two-minute timeout, and disposes the command on exit. Exceptions go to the caller. The
		/// casts need OLE DB objects: any other IDbConnection or IDbTransaction makes them throw.
		/// </summary>
		private void ExecuteConversionSentence(string sSQLString, IDbConnection connection, IDbTransaction transaction)
		{
			//PREPARE THE COMMAND
			using (IDbCommand command = new OleDbCommand(sSQLString, (OleDbConnection)connection, (OleDbTransaction)transaction)) {
				command.CommandTimeout = 120;
				//Execute the command
				command.ExecuteNonQuery();
			}
		}
		
		#endregion
		#region WORK ORDER FUNCTIONS
		
		/// <summary>
		/// Removes the given procedures from all work orders, deletes the pending rows of the
		/// position or device whose procedure code then reads as 0, and returns the work orders
		/// that remain. procCodesList must not be null; an empty list deletes nothing, and only the
		/// final read runs.
		/// </summary>
		public List<WoObj> CleanCurrentWorkorderData(string posid, string devid, string funcid, List<int> procCodesList, IDbConnection connection, IDbTransaction transaction)
        {
			List<WoObj> result = new List<WoObj>();
			if (procCodesList.Count > 0)
			{
                foreach (var procCode in procCodesList)
                {
					// Each call removes the links to one procedure across every work order, not
					// just those of this position or device.
					DeleteProcedureFromWorkOrder(procCode, connection, transaction);
				}
				result = GetWorkOrders(posid, devid, funcid, connection, transaction);
				if (result.Count > 0)
				{
					foreach (WoObj workOrder in result)
					{
						if (workOrder.ProcCode == 0)
						{
							// Only the pending row is deleted; DeleteWorkOrderProcedures is not
							// called first here.
							DeleteWorkOrder(workOrder.WoCode, connection, transaction);
						}
					}
				}
			}
			// Read again so the result leaves out the rows just deleted.
			result = GetWorkOrders(posid, devid, funcid, connection, transaction);
			return result;
		}
		
		//METHOD THAT GETS THE WOCODE AND PROCEDURE FOR A POSID AND FUNCID OR DEVID/FUNCID GIVEN
		private List<WoObj> GetWorkOrders(string posid, string devid, string funcid, IDbConnection connection, IDbTransaction transaction)
		{
			List<WoObj> result = new List<WoObj>();
			IDataReader dbReader = null;
			try
			{
				// A position ID takes precedence over a device ID. With both empty, no query runs,
				// the reader stays null and the list comes back empty.
				if (!string.IsNullOrEmpty(posid))
				{
					//POSITION FIELD
					cmdGetPosWorkOrders.Connection = (OleDbConnection)connection;
					cmdGetPosWorkOrders.Transaction = (OleDbTransaction)transaction;
					cmdGetPosWorkOrders.Parameters["POSITIONID"].Value = posid;
					dbReader = cmdGetPosWorkOrders.ExecuteReader();
				}
				else if (!string.IsNullOrEmpty(devid))
				{
					//DEVICE FIELD
					cmdGetDevWorkOrders.Connection = (OleDbConnection)connection;
					cmdGetDevWorkOrders.Transaction = (OleDbTransaction)transaction;
					cmdGetDevWorkOrders.Parameters["DEVICEID"].Value = devid;
					dbReader = cmdGetDevWorkOrders.ExecuteReader();
				}
				while (dbReader != null && dbReader.Read()) {
					// C# binds && tighter than ||, so a row is kept when funcid is non-empty and
					// equals its FUNCTIONABBREVIATION, or when its CALPROCCODE is DBNull whatever
					// funcid is. Example: funcid "FA" keeps a row with abbreviation "FA" and any
					// row without a procedure code, and drops a row with abbreviation "FB" that
					// has one.
					if (funcid != null && (!string.IsNullOrEmpty(funcid) && ReadDb.GetString(dbReader, "FUNCTIONABBREVIATION") != null && ReadDb.GetString(dbReader, "FUNCTIONABBREVIATION").Equals(funcid)) || dbReader.IsDBNull(dbReader.GetOrdinal("CALPROCCODE")))
					{
						WoObj currentWo = new WoObj();
						currentWo.WoCode = ReadDb.GetInt32(dbReader, "CODE");
						currentWo.WoStatusCode = ReadDb.GetInt32(dbReader, "WORKORDERSTATUSCODE");
						currentWo.ProcCode = ReadDb.GetInt32(dbReader, "CALPROCCODE");
						currentWo.WoNumber = ReadDb.GetString(dbReader, "WORKORDERNUMBER");
						result.Add(currentWo);
					}
				}
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			catch
			{
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			// Holds the rows read before any error, because reading errors are swallowed.
			return result;
		}
		
		//METHOD THAT INSERTS THE STATUS NEW WO 
		public void InsertPendingWorkOrder(List<int> procCodesList, string workOrder, string posID, string devID, string funcID, IDbConnection connection, IDbTransaction transaction)
		{
			//EVENT HISTORY CODE
			int eventCode = GetLatestEventCode(connection, transaction);
			//WO PENDING
			cmdInsertWorkOrder.Connection = (OleDbConnection)connection;
			// Binds the shared insert command to the caller's transaction, so the new row, the
			// MAX(CODE) read and the link inserts all see the same uncommitted data.
			cmdInsertWorkOrder.Transaction = (OleDbTransaction)transaction;
			// Null and empty values are both written as DBNull; the open-order lookups in
			// IsMatchingWorkorder use IS NULL to find rows stored without a position or a device.
			if (!string.IsNullOrEmpty(posID)) {
				cmdInsertWorkOrder.Parameters["POSITIONID"].Value = posID;
			} else {
				cmdInsertWorkOrder.Parameters["POSITIONID"].Value = DBNull.Value;
			}
			if (!string.IsNullOrEmpty(devID)) {
				cmdInsertWorkOrder.Parameters["DEVICEID"].Value = devID;
			} else {
				cmdInsertWorkOrder.Parameters["DEVICEID"].Value = DBNull.Value;
			}
			if (!string.IsNullOrEmpty(funcID)) {
				cmdInsertWorkOrder.Parameters["FUNCTIONABBREVIATION"].Value = funcID;
			} else {
				cmdInsertWorkOrder.Parameters["FUNCTIONABBREVIATION"].Value = DBNull.Value;
			}
			if (!string.IsNullOrEmpty(workOrder)) {
				cmdInsertWorkOrder.Parameters["WORKORDERNUMBER"].Value = workOrder;
			} else {
				cmdInsertWorkOrder.Parameters["WORKORDERNUMBER"].Value = DBNull.Value;
			}
			// A single local timestamp feeds both start columns, so the local and UTC values
			// describe the same instant; the return times stay null until a finishing status is
			// set.
			DateTime woDate = DateTime.Now;
			cmdInsertWorkOrder.Parameters["WORKORDERSTATUSCODE"].Value = ValtaRa.Constants.WorkOrderStatuses.Open;
			cmdInsertWorkOrder.Parameters["WORKORDERTIME"].Value = woDate;
			cmdInsertWorkOrder.Parameters["WORKORDERUTCTIME"].Value = woDate.ToUniversalTime();
			cmdInsertWorkOrder.Parameters["RETURNTIME"].Value = DBNull.Value;
			cmdInsertWorkOrder.Parameters["RETURNUTCTIME"].Value = DBNull.Value;
			cmdInsertWorkOrder.Parameters["MAXEVENTCODE"].Value = eventCode;
			cmdInsertWorkOrder.ExecuteNonQuery();
			// The new code is read back as MAX(CODE) in the same transaction. GetLatestWoCode
			// returns 0 when that read fails, and then no procedure links are written.
			int woCode = GetLatestWoCode(connection, transaction);
			//WO PROCEDURE
			if (woCode != 0)
			{
				//INSERT PROCEDURE CODES
				InsertWorkOrderProcedures(woCode, procCodesList, connection, transaction);
			}
		}
		
		/// <summary>
		/// Creates a new DbIOResult on each call and passes it the caller's connection and
		/// transaction.
		/// </summary>
		private int GetLatestEventCode(IDbConnection connection, IDbTransaction transaction)
		{
			DbIOResult ioResult = new DbIOResult();
			return ioResult.GetLatestEventCode(connection, transaction);
		}
		
		/// <summary>
		/// Example: on an empty table MAX returns DBNull, whose ToString is an empty string, so
		/// int.Parse throws and 0 is returned; a null scalar ends the same way.
		/// </summary>
		private int GetLatestWoCode(IDbConnection connection, IDbTransaction transaction)
		{
			try
			{
				cmdGetMaxWorkOrderCode.Connection = (OleDbConnection)connection;
				cmdGetMaxWorkOrderCode.Transaction = (OleDbTransaction)transaction;
				return int.Parse(cmdGetMaxWorkOrderCode.ExecuteScalar().ToString());
			}
			catch (Exception)
			{
				return 0;
			}
		}
		
		/// <summary>
		/// Adds one WOPENDINGCALPROCEDURE row per code, in list order; a null or empty list adds
		/// nothing. A pair that already exists violates the composite primary key, and the
		/// exception reaches the caller after the earlier codes in the list were inserted.
		/// </summary>
		private void InsertWorkOrderProcedures(int woCode, List<int> procCodesList, IDbConnection connection, IDbTransaction transaction)
		{
			if (procCodesList != null && procCodesList.Count > 0)
			{
                foreach (var procCode in procCodesList)
                {
                    cmdInsertWoProcCode.Connection = (OleDbConnection)connection;
                    cmdInsertWoProcCode.Transaction = (OleDbTransaction)transaction;
                    cmdInsertWoProcCode.Parameters["WOCODE"].Value = woCode;
                    cmdInsertWoProcCode.Parameters["CALPROCCODE"].Value = procCode;
                    cmdInsertWoProcCode.ExecuteNonQuery();
                }
			}
		}

		//METHOD THAT DELETES THE WORKORDER RECORD
		private void DeleteWorkOrder(int woCode, IDbConnection connection, IDbTransaction transaction)
		{
			// Deletes only the pending row. WOPENDINGCALPROCEDURE references it, so any links
			// still pointing at it make the delete fail on the foreign key.
			cmdDeleteWorkOrder.Connection = (OleDbConnection)connection;
			cmdDeleteWorkOrder.Transaction = (OleDbTransaction)transaction;
			cmdDeleteWorkOrder.Parameters["CODE"].Value = woCode;
			cmdDeleteWorkOrder.ExecuteNonQuery();
		}
		
		//METHOD THAT DELETES THGE WORK ORDER PROCEDURES GIVEN A WOCD
		private void DeleteWorkOrderProcedures(int woCode, IDbConnection connection, IDbTransaction transaction)
		{
			// Removes every link of one work order, whichever procedures they point to.
			cmdDeleteWoProcedure.Connection = (OleDbConnection)connection;
			cmdDeleteWoProcedure.Transaction = (OleDbTransaction)transaction;
			cmdDeleteWoProcedure.Parameters["WOCODE"].Value = woCode;
			cmdDeleteWoProcedure.ExecuteNonQuery();
		}
		
		//METHOD THAT DELETES THE WORK ORDER PROCEDURE LINKS GIVEN A PROCCODE
		private void DeleteProcedureFromWorkOrder(int procCode, IDbConnection connection, IDbTransaction transaction)
		{
			// Removes every link to one procedure across all work orders; the pending rows
			// themselves stay.
			cmdDeleteProcedureWo.Connection = (OleDbConnection)connection;
			cmdDeleteProcedureWo.Transaction = (OleDbTransaction)transaction;
			cmdDeleteProcedureWo.Parameters["CALPROCCODE"].Value = procCode;
			cmdDeleteProcedureWo.ExecuteNonQuery();
		}
		
		//METHOD THAT UPDATES  WO PENDING PROCEDURE
		public void UpdatePendingWorkOrder(bool procLevel, int woCode, List<int> procCodesList, string workOrder, string posID, string devID, string funcID, ValtaRa.Constants.WorkOrderStatuses woStatus, IDbConnection connection, IDbTransaction transaction)
		{
			//UPDATE WORK ORDER STATUS
			if (workOrder == null && posID == null && devID == null)
			{
				// Status-only mode: with no work order, position or device given, only the status
				// and times of row woCode change. The stored times are read first so that the side
				// not being restamped keeps its old value.
				DateTime? previousWoTime = null;
				DateTime? previousWoUTCTime = null;
				DateTime? previousReturnTime = null;
				DateTime? previousReturnUTCTime = null;
				IDataReader dbReader = null;
				try
				{
					//GET THE TIMES
					cmdGetTimes.Connection = (OleDbConnection)connection;
					cmdGetTimes.Transaction = (OleDbTransaction)transaction;
					cmdGetTimes.Parameters["CODE"].Value = woCode;
					dbReader = cmdGetTimes.ExecuteReader();
					// If no row matches or the read fails, all four previous times stay null and
					// are then written as DBNull.
					if (dbReader != null && dbReader.Read())
					{
						previousWoTime = ReadDb.GetDateTime(dbReader, "WORKORDERTIME");
						previousWoUTCTime = ReadDb.GetDateTime(dbReader, "WORKORDERUTCTIME");
						previousReturnTime = ReadDb.GetDateTime(dbReader, "RETURNTIME");
						previousReturnUTCTime = ReadDb.GetDateTime(dbReader, "RETURNUTCTIME");
					}
					if (dbReader != null)
					{
						dbReader.Close();
					}
				}
				catch
				{
				}
				finally
				{
					if (dbReader != null)
					{
						dbReader.Close();
					}
				}
				//UPDATE
				cmdUpdateWoStatus.Connection = (OleDbConnection)connection;
				cmdUpdateWoStatus.Transaction = (OleDbTransaction)transaction;
				cmdUpdateWoStatus.Parameters["CODE"].Value = woCode;
				cmdUpdateWoStatus.Parameters["WORKORDERSTATUSCODE"].Value = (int)woStatus;
				// Completed, Delivered and Failed close a round: the start times stay as stored
				// and the return times become now. Any other status restarts it: the start times
				// become now and the stored return times are kept. Example: setting Delivered on a
				// row started at 09:00 keeps 09:00 and writes the current time as its return time.
				if ((woStatus == ValtaRa.Constants.WorkOrderStatuses.Completed || woStatus == ValtaRa.Constants.WorkOrderStatuses.Delivered || woStatus == ValtaRa.Constants.WorkOrderStatuses.Failed)) //NOT THE FIRST COLUMN
				{
					cmdUpdateWoStatus.Parameters["WORKORDERTIME"].Value = (object)previousWoTime ?? DBNull.Value;
					cmdUpdateWoStatus.Parameters["WORKORDERUTCTIME"].Value = (object)previousWoUTCTime ?? DBNull.Value;
                    DateTime woEndedDate = DateTime.Now;
                    cmdUpdateWoStatus.Parameters["RETURNTIME"].Value = woEndedDate;
                    cmdUpdateWoStatus.Parameters["RETURNUTCTIME"].Value = woEndedDate.ToUniversalTime();
				} else {
                    DateTime newWoStartDate = DateTime.Now;
                    cmdUpdateWoStatus.Parameters["WORKORDERTIME"].Value = newWoStartDate;
                    cmdUpdateWoStatus.Parameters["WORKORDERUTCTIME"].Value = newWoStartDate.ToUniversalTime();
					cmdUpdateWoStatus.Parameters["RETURNTIME"].Value = (object)previousReturnTime ?? DBNull.Value;
					cmdUpdateWoStatus.Parameters["RETURNUTCTIME"].Value = (object)previousReturnUTCTime ?? DBNull.Value;
				}
				cmdUpdateWoStatus.ExecuteNonQuery();

                // Only at procedure level and only for Completed, each listed non-zero procedure
                // gets NotAvailable as its own CALPROCEDURE status, after the pending row is
                // updated.
                if (procLevel && (woStatus == ValtaRa.Constants.WorkOrderStatuses.Completed) && procCodesList != null && procCodesList.Count > 0)
                {
					//UPDATE THE PROCEDURE WORK ORDER IF PROC LEVEL!! 
                    foreach (var procCode in procCodesList)
                    {
                        if (procCode != 0)
                        {
                            UpdateProcedureWorkorderStatus(procCode, ValtaRa.Constants.WorkOrderStatuses.NotAvailable, connection, transaction);
                        }
                    }
                }
			} else {
				// An empty work order number, unlike null, means removal: the links go first
				// because they reference the pending row, then the row itself. The status and the
				// other arguments are ignored.
				if (workOrder == "") {
					//WE NEED TO DELETE
					DeleteWorkOrderProcedures(woCode, connection, transaction);
					DeleteWorkOrder(woCode, connection, transaction);
					return;
				}
				int eventCode = 0;
				// An Open status takes the newest event code. Any other status copies MAXEVENTCODE
				// from an existing pending row with the same position, or else the same device,
				// and falls back to 0.
				if (woStatus == ValtaRa.Constants.WorkOrderStatuses.Open)
				{
					eventCode = GetLatestEventCode(connection, transaction);
				} else {
					eventCode = GetEventCodeFromExistingWo(workOrder, posID, devID, connection, transaction);
				}
				//WE NEED TO UPDATE?
				DateTime? woTime = null;
				DateTime? returnTime = null;
				// Unlike status-only mode, the stored times are not kept. A finishing status
				// writes only the return times and clears the start times; any other status writes
				// only the start times and clears the return times.
				if ((woStatus == ValtaRa.Constants.WorkOrderStatuses.Completed || woStatus == ValtaRa.Constants.WorkOrderStatuses.Delivered || woStatus == ValtaRa.Constants.WorkOrderStatuses.Failed)) //NOT THE FIRST COLUMN
				{
					returnTime = DateTime.Now;
				} else {
					woTime = DateTime.Now;
				}
				cmdUpdateWorkOrder.Connection = (OleDbConnection)connection;
				cmdUpdateWorkOrder.Transaction = (OleDbTransaction)transaction;
				// Position, device, function and number are all rewritten, with empty values
				// stored as DBNull, so a caller that passes only a position clears the row's
				// device.
				cmdUpdateWorkOrder.Parameters["CODE"].Value = woCode;
				if (!string.IsNullOrEmpty(posID)) {
					cmdUpdateWorkOrder.Parameters["POSITIONID"].Value = posID;
				} else {
					cmdUpdateWorkOrder.Parameters["POSITIONID"].Value = DBNull.Value;
				}
				if (!string.IsNullOrEmpty(devID)) {
					cmdUpdateWorkOrder.Parameters["DEVICEID"].Value = devID;
				} else {
					cmdUpdateWorkOrder.Parameters["DEVICEID"].Value = DBNull.Value;
				}
				if (!string.IsNullOrEmpty(funcID)) {
					cmdUpdateWorkOrder.Parameters["FUNCTIONABBREVIATION"].Value = funcID;
				} else {
					cmdUpdateWorkOrder.Parameters["FUNCTIONABBREVIATION"].Value = DBNull.Value;
				}
				if (!string.IsNullOrEmpty(workOrder)) {
					cmdUpdateWorkOrder.Parameters["WORKORDERNUMBER"].Value = workOrder;
				} else {
					cmdUpdateWorkOrder.Parameters["WORKORDERNUMBER"].Value = DBNull.Value;
				}
				cmdUpdateWorkOrder.Parameters["WORKORDERSTATUSCODE"].Value = (int)woStatus;
				if (woTime.HasValue)
				{
					cmdUpdateWorkOrder.Parameters["WORKORDERTIME"].Value = woTime;
					cmdUpdateWorkOrder.Parameters["WORKORDERUTCTIME"].Value = woTime.Value.ToUniversalTime();
				} else {
					cmdUpdateWorkOrder.Parameters["WORKORDERTIME"].Value = DBNull.Value;
					cmdUpdateWorkOrder.Parameters["WORKORDERUTCTIME"].Value = DBNull.Value;
				}
				if (returnTime.HasValue)
				{
					cmdUpdateWorkOrder.Parameters["RETURNTIME"].Value = returnTime;
					cmdUpdateWorkOrder.Parameters["RETURNUTCTIME"].Value = returnTime.Value.ToUniversalTime();
				} else {
					cmdUpdateWorkOrder.Parameters["RETURNTIME"].Value = DBNull.Value;
					cmdUpdateWorkOrder.Parameters["RETURNUTCTIME"].Value = DBNull.Value;
				}
				cmdUpdateWorkOrder.Parameters["MAXEVENTCODE"].Value = eventCode;
				cmdUpdateWorkOrder.ExecuteNonQuery();
				// Links are only added here; existing links stay in place.
				if (procCodesList != null && procCodesList.Count > 0)
				{
					//UPDATE THE PROCCODES
                    InsertWorkOrderProcedures(woCode, procCodesList, connection, transaction);
				}
			}
		}
		
		/// <summary>
		/// Returns MAXEVENTCODE of the first pending row with the given position, or, when the
		/// position is empty, with the given device. It returns 0 when neither ID is given, when no
		/// row matches (null scalar), or when the column is DBNull (its empty text fails
		/// int.Parse).
		/// </summary>
		private int GetEventCodeFromExistingWo(string workOrder, string posID, string devID, IDbConnection connection, IDbTransaction transaction)
		{
			int result = 0;
			try
			{
				if (!string.IsNullOrEmpty(posID)) {
					//POSITION FIELD
					cmdGetEventCodeFromPendingPos.Connection = (OleDbConnection)connection;
					cmdGetEventCodeFromPendingPos.Transaction = (OleDbTransaction)transaction;
					cmdGetEventCodeFromPendingPos.Parameters["POSITIONID"].Value = posID;
					result = int.Parse(cmdGetEventCodeFromPendingPos.ExecuteScalar().ToString());
				}
				else if (!string.IsNullOrEmpty(devID))
				{
					//DEVICE FIELD
					cmdGetEventCodeFromPendingDev.Connection = (OleDbConnection)connection;
					cmdGetEventCodeFromPendingDev.Transaction = (OleDbTransaction)transaction;
					cmdGetEventCodeFromPendingDev.Parameters["DEVICEID"].Value = devID;
					result = int.Parse(cmdGetEventCodeFromPendingDev.ExecuteScalar().ToString());
				}
				else
				{
					result = 0;
				}
			}
			catch
			{
				result = 0;
			}
			return result;
		}
		
		//METHOD THAT RETURNS THE SAVED PENDING WORKORDERS AND THEIR RESPECTIVE EVENT WORK ORDER IN AN WO OBJ LIST
		public List<WoObj> GetSavedWorkorderAndEventCodes(string woNumberLevel, string woFieldForDevice, IDbConnection connection, IDbTransaction transaction)
		{
			// Collects saved pending work orders and their event codes in two passes, positions
			// first and free devices second, into one list that GetCalibratedWorkOrderEvents
			// filters across both passes.
			List<WoObj> result = new List<WoObj>();
			IDataReader dbReader = null;
			try
			{
				// A level containing PROCEDURE uses the done-procedure queries, and only the exact
				// text POSDEV uses the saved-position queries; any other level returns an empty
				// list. A null level throws inside the try and also gives an empty list.
				if (woNumberLevel.Contains("PROCEDURE"))
				{
					//Get all pending wo from pos dev table and their respective eventcode
					cmdGetSavedPosWoForDoneProcedures.Connection = (OleDbConnection)connection;
					cmdGetSavedPosWoForDoneProcedures.Transaction = (OleDbTransaction)transaction;
					dbReader = cmdGetSavedPosWoForDoneProcedures.ExecuteReader();
					// The position pass never applies the device field check, so woFieldForDevice
					// is passed as empty.
					GetCalibratedWorkOrderEvents(woNumberLevel, dbReader, true, "", ref result);
					if (dbReader != null)
					{
						dbReader.Close();
					}
					//THEN THE FREE DEVICE
					cmdGetSavedFreeDevWoForDoneProcedures.Connection = (OleDbConnection)connection;
					cmdGetSavedFreeDevWoForDoneProcedures.Transaction = (OleDbTransaction)transaction;
					dbReader = cmdGetSavedFreeDevWoForDoneProcedures.ExecuteReader();
					// At procedure level the device field is not applied in the free-device pass
					// either.
					GetCalibratedWorkOrderEvents(woNumberLevel, dbReader, false, "", ref result);
					if (dbReader != null)
					{
						dbReader.Close();
					}
				}
				else if (woNumberLevel.Equals("POSDEV"))
				{
					//GET ALL PENDING WO FROM POS DEV TABLE AND THEIR RESPECTIVE EVENTCODE
					cmdGetSavedPositionWo.Connection = (OleDbConnection)connection;
					cmdGetSavedPositionWo.Transaction = (OleDbTransaction)transaction;
					dbReader = cmdGetSavedPositionWo.ExecuteReader();
					GetCalibratedWorkOrderEvents(woNumberLevel, dbReader, true, "", ref result);
					if (dbReader != null)
					{
						dbReader.Close();
					}
					//THEN THE FREE DEVICES
					cmdGetSavedFreeDeviceWo.Connection = (OleDbConnection)connection;
					cmdGetSavedFreeDeviceWo.Transaction = (OleDbTransaction)transaction;
					dbReader = cmdGetSavedFreeDeviceWo.ExecuteReader();
					// Only this free-device pass at POSDEV level compares work order numbers with
					// the chosen UFTEXT column.
					GetCalibratedWorkOrderEvents(woNumberLevel, dbReader, false, woFieldForDevice, ref result);
					if (dbReader != null)
					{
						dbReader.Close();
					}
				}
			}
			catch
			{
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			// If a query fails, the rows gathered before the failure are returned.
			return result;
		}
		
		/// <summary>
		/// Reads each row into a WoObj from WOEVENT, CODE and WORKORDERSTATUSCODE and decides
		/// whether to keep it. Afterwards it removes from workOrderAndEvent every entry whose
		/// pending code was rejected. That removal covers the whole shared list, including entries
		/// added by the previous pass, so one rejected row for a pending code drops all rows with
		/// that code.
		/// </summary>
		private void GetCalibratedWorkOrderEvents(string woNumberLevel, IDataReader dbReader, bool bPos, string woFieldForDevice, ref List<WoObj> workOrderAndEvent)
		{
			List<WoObj> workOrderAndEventRemove = new List<WoObj>();
			while (dbReader.Read()) {
				WoObj woObj = new WoObj();
				woObj.EventHistoryCode = ReadDb.GetInt32(dbReader, "WOEVENT");
				woObj.WoPendingCode = ReadDb.GetInt32(dbReader, "CODE");
				woObj.WoStatusCode = ReadDb.GetInt32(dbReader, "WORKORDERSTATUSCODE");
				bool bWindowPass = false;
				// Free-device rows at POSDEV level with a field name must have a WORKORDERNUMBER
				// equal to that UFTEXT column. A name other than UFTEXT1 to UFTEXT5 matches no
				// case, so every such row is rejected. Two null values compare equal and pass.
				if (!bPos && woNumberLevel.Contains("POSDEV") && woFieldForDevice.Length > 0)
				{
					switch (woFieldForDevice) {
						case "UFTEXT1":
							if (ReadDb.GetString(dbReader, "WORKORDERNUMBER") == ReadDb.GetString(dbReader, "UFTEXT1")) {
								bWindowPass = true;
							}
							break;
						case "UFTEXT2":
							if (ReadDb.GetString(dbReader, "WORKORDERNUMBER") == ReadDb.GetString(dbReader, "UFTEXT2")) {
								bWindowPass = true;
							}
							break;
						case "UFTEXT3":
							if (ReadDb.GetString(dbReader, "WORKORDERNUMBER") == ReadDb.GetString(dbReader, "UFTEXT3")) {
								bWindowPass = true;
							}
							break;
						case "UFTEXT4":
							if (ReadDb.GetString(dbReader, "WORKORDERNUMBER") == ReadDb.GetString(dbReader, "UFTEXT4")) {
								bWindowPass = true;
							}
							break;
						case "UFTEXT5":
							if (ReadDb.GetString(dbReader, "WORKORDERNUMBER") == ReadDb.GetString(dbReader, "UFTEXT5")) {
								bWindowPass = true;
							}
							break;
					}
					if (!bWindowPass)
					{
						workOrderAndEventRemove.Add(woObj);
					}
				}
				else
				{
					bWindowPass = true;
				}
				
				if (bWindowPass)
				{
					// A passing row is dropped when its event code is 0, or when its status is not
					// Done at procedure level, unless it is Cancelled. Example at PROCEDURE level:
					// a Completed row with event 12 is rejected, a Cancelled row with event 0 is
					// kept, and a Done row with event 12 is kept.
					if (woObj.EventHistoryCode == 0 || (woNumberLevel.Contains("PROCEDURE") && woObj.WoStatusCode != (int)ValtaRa.Constants.WorkOrderStatuses.Done))
                    {
                        if (woObj.WoStatusCode != (int)ValtaRa.Constants.WorkOrderStatuses.Cancelled)
                        {
                            //THIS CASE IS FOR WO NEVER USED, SO NO CONSIDERED INCOMING
							//OUTGOING AND INCOMMING, ARE RELATED TO THEIR WORKORDER STATUS
							workOrderAndEventRemove.Add(woObj);
						} else {
							workOrderAndEvent.Add(woObj);
						}
					} else {
						workOrderAndEvent.Add(woObj);
					}
				}
            }
            // Example: pending code 7 is read twice, neither time cancelled, once with event 0 and
            // once with event 12. The first row rejects code 7, so the row with event 12 is
            // removed as well.
            foreach (WoObj woRemove in workOrderAndEventRemove)
            {
				workOrderAndEvent.RemoveAll(x => x.WoPendingCode == woRemove.WoPendingCode);
			}
		}
		
		//METHOD THAT RETURNS A LIST OF PENDINGS WORKORDERS THAT SHOULD BE EXPORTED, THIS WO MUST BE NOT 
		//AVAILABLE OR NOT EXPORTED ON XML FILE. 
		public List<WoObj> GetApprovedWorkorderAndEventCodes(string woNumberLevel, string woFieldForDevice, IDbConnection connection, IDbTransaction transaction)
		{
			// Starts from the saved list and drops work orders whose event's latest signature is
			// not approved. It also drops every non-cancelled work order that shares an event code
			// with one already dropped. Cancelled work orders are kept without a check.
			List<WoObj> result = new List<WoObj>();
			List<WoObj> workOrdersToDelete = new List<WoObj>();
			
			//GET ALL WO TO EXPORT PENDING
			result = GetSavedWorkorderAndEventCodes(woNumberLevel, woFieldForDevice, connection, transaction);
			//DISCARD WO REPEATED AND WO NO AVAILABLE
			IDataReader dbReader = null;
			try
			{
                foreach (WoObj preparedWo in result)
                {
				//FOR ALL GOOD, DO THEY APPEAR REPEAT?
                    bool bOk = true;
					// A work order is not queried when it shares its event code with one already
					// rejected. It is then not checked but, unless cancelled, added to the removal list.
					foreach (WoObj availableWo in workOrdersToDelete)
					{
						if (availableWo.EventHistoryCode == preparedWo.EventHistoryCode)
						{
							bOk = false;
						}
					}
					// Example: A (event 5) fails the signature check and is listed. B (event 5,
					// Completed) then matches A and is listed without a query. C (event 5,
					// Cancelled) matches too but stays in the result.
					if (!bOk && preparedWo.WoStatusCode != (int)ValtaRa.Constants.WorkOrderStatuses.Cancelled)
					{
						workOrdersToDelete.Add(preparedWo);
					}
					if (bOk)
					{
						if (preparedWo.WoStatusCode != (int)ValtaRa.Constants.WorkOrderStatuses.Cancelled)
						{
							//CANCELED WO ARE OK
							cmdIsLastSignatureApproved.Connection = (OleDbConnection)connection;
							cmdIsLastSignatureApproved.Transaction = (OleDbTransaction)transaction;
							cmdIsLastSignatureApproved.Parameters["EVENTCODE"].Value = preparedWo.EventHistoryCode;
							// The first row of the signature query decides: the work order is
							// approved only if that row's EVENTCODE equals its own, and no row at
							// all counts as not approved.
							dbReader = cmdIsLastSignatureApproved.ExecuteReader();
							bool approved = true;
							if (dbReader.Read())
							{
								if (ReadDb.GetInt32(dbReader, "EVENTCODE") != preparedWo.EventHistoryCode)
								{
									approved = false;
								}
							} else {
								approved = false;
							}
							if (dbReader != null)
							{
								dbReader.Close();
							}
							if (!approved) {
								workOrdersToDelete.Add(preparedWo);
							}
						}
					}
                }
			}
			catch
			{
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
            // Removal by pending code happens after the loop. If an error occurs mid-loop, the
            // work orders found so far are still removed, and the unchecked ones stay in the
            // result.
            foreach (WoObj woRemove in workOrdersToDelete)
            {
				result.RemoveAll(x => x.WoPendingCode == woRemove.WoPendingCode);
			}
			return result;
		}
		
		/// <summary>
		/// Sets the named user fields to NULL on the work order's position, on each of its devices
		/// and on the matching procedures. devID may hold several IDs separated by commas, and each
		/// becomes its own device update, while the procedure step receives the unsplit string.
		/// </summary>
		public void ClearFieldsAfterWorkOrder(string posID, string devID, List<int> procCodesList, List<string> posFields, List<string> devFields, List<string> procedureFields, IDbConnection connection, IDbTransaction transaction)
		{
			//FOR POSITIONS
			if (posFields != null && posFields.Count > 0)
			{	
				// Runs whenever position fields are given, even when posID is empty.
				ExecuteClearFields("POSITION", "POSID", posID, posFields, connection, transaction);
			}

			if (devFields != null && devFields.Count > 0)
			{
                List<String> devIDs = new List<string>();
                if (!string.IsNullOrEmpty(devID))
                {
                    // Example: "D1,D2" gives two updates, one per ID. The split keeps spaces, so
                    // "D1, D2" looks up " D2".
                    devIDs.AddRange(devID.Split(new char[] { ',' }));
                }

                if (devIDs != null && devIDs.Count > 0)
                {
					//FREE DEVICES
					foreach (var deviceIterator in devIDs)
                    {
                        ExecuteClearFields("DEVICE", "DEVID", deviceIterator, devFields, connection, transaction);
					}
				}
			}
			//NO NEED TO CLEAR DEVICES.UFTEXT, BECAUSE THESE ARE PROCEDURE FIELDS, 
			if (procedureFields != null && procedureFields.Count > 0)
			{
				ExecuteClearProcedureFields(posID, devID, procCodesList, procedureFields, connection, transaction);
			}
		}
		
		/// <summary>
		/// Builds one UPDATE that sets every listed column to NULL on the row whose key equals sID.
		/// Example: table DEVICE, key DEVID, fields UFTEXT1 and UFTEXT2 and ID D1 give UPDATE
		/// DEVICE SET UFTEXT1 = NULL,UFTEXT2 = NULL WHERE DEVID = 'D1'. Table and column names go
		/// in as given; only the ID passes through ValleRo.Helpers.DuplicateApostrophe before
		/// quoting.
		/// </summary>
		private void ExecuteClearFields(string table, string keyField, string sID, List<string> fields, IDbConnection connection, IDbTransaction transaction)
		{
			StringBuilder strCmdText = new StringBuilder();
			if (fields != null && fields.Count > 0)
			{
				strCmdText.Length = 0;
				strCmdText.Append("UPDATE ");
				strCmdText.Append(table);
				strCmdText.Append(" SET ");
                //STRING BUILDING FOR FIELDS
                foreach (var fIterator in fields)
                {
					strCmdText.Append(fIterator);
					strCmdText.Append(" = NULL,");
				}
				// Drops the comma after the last field.
				strCmdText.Remove(strCmdText.Length - 1, 1);
				strCmdText.Append(" WHERE ");
				strCmdText.Append(keyField);
				strCmdText.Append(" = '");
				strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(sID));
				strCmdText.Append("'");
				ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
			}
		}
		
		/// <summary>
		/// Sets the listed CALPROCEDURE columns to NULL, choosing rows by the first rule that
		/// applies. With procedure codes, those procedures; with both IDs, the procedures of the
		/// position's or the device's functions; with one ID, that item's own procedures plus those
		/// reached through JOINT. With no codes and no IDs nothing runs.
		/// </summary>
		private void ExecuteClearProcedureFields(string posID, string devID, List<int> procCodesList, List<string> fields, IDbConnection connection, IDbTransaction transaction)
		{
			StringBuilder strCmdText = new StringBuilder();
			if (fields != null && fields.Count > 0)
			{
				strCmdText.Length = 0;
				strCmdText.Append("UPDATE CALPROCEDURE SET ");
                //STRING BUILDING FOR FIELDS
                foreach (var fIterator in fields)
                {
					strCmdText.Append(fIterator);
					strCmdText.Append(" = NULL,");
				}
				strCmdText.Remove(strCmdText.Length - 1, 1);
				if (procCodesList != null && procCodesList.Count > 0)
                {
                    // Example: codes 3 and 8 give WHERE CODE IN(3,8).
                    strCmdText.Append(" WHERE CODE IN(");
                    foreach (var procCode in procCodesList)
                    {
                        strCmdText.Append(procCode.ToString() + ",");
                    }
                    strCmdText.Remove(strCmdText.Length - 1, 1);
                    strCmdText.Append(")");
				}
				else if (!string.IsNullOrEmpty(posID) && !string.IsNullOrEmpty(devID))
				{
					// A procedure qualifies if its function belongs to the position or to the
					// device; the outer joins let a function tied to only one of them still match.
					// devID is quoted as a single value, so a comma list is compared as a whole.
					strCmdText.Append(" WHERE CODE IN (SELECT CALPROCEDURE.CODE FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE");
					strCmdText.Append(" LEFT OUTER JOIN DEVICE ON FUNC.DEVCODE = DEVICE.DEVCODE LEFT OUTER JOIN POSITION ON FUNC.POSCODE = POSITION.POSCODE");
					strCmdText.Append(" WHERE (POSITION.POSID = '");
					strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(posID));
					strCmdText.Append("' OR DEVICE.DEVID = '");
					strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(devID));
					strCmdText.Append("'))");
				}
				else
				{
					if (!string.IsNullOrEmpty(posID) && (string.IsNullOrEmpty(devID))) {
						//FILL THE DEVIDS BY POSITION
						strCmdText.Append(" WHERE CODE IN (SELECT CALPROCEDURE.CODE FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE");
						strCmdText.Append(" LEFT OUTER JOIN POSITION ON FUNC.POSCODE = POSITION.POSCODE");
						strCmdText.Append(" WHERE (POSITION.POSID = '");
						strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(posID));
						strCmdText.Append("'))");
						// The position's own procedures are cleared now. The builder is then
						// reused for the second statement, which the check at the end runs.
						ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
						
						//PROCEDURES OF THE CONNECTED DEVICES
						strCmdText.Length = 0;
						strCmdText.Append("UPDATE CALPROCEDURE SET ");
                        //STRING BUILDING FOR FIELDS
                        foreach (var fIterator in fields)
                        {
							strCmdText.Append(fIterator);
							strCmdText.Append(" = NULL,");
						}
						strCmdText.Remove(strCmdText.Length - 1, 1);
						// Second set: procedures of device functions that JOINT links to this
						// position.
						strCmdText.Append(" WHERE CODE IN (SELECT CALPROCEDURE.CODE FROM CALPROCEDURE INNER JOIN JOINT ON CALPROCEDURE.FUNCCODE = JOINT.DEVFUNCCODE ");
						strCmdText.Append(" INNER JOIN POSITION ON JOINT.POSCODE = POSITION.POSCODE");
						strCmdText.Append(" WHERE (POSITION.POSID = '");
						strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(posID));
						strCmdText.Append("'))");
					} else if (string.IsNullOrEmpty(posID) && (!string.IsNullOrEmpty(devID))) {
						//FILL POSIDS BY DEVICE
						strCmdText.Append(" WHERE CODE IN (SELECT CALPROCEDURE.CODE FROM CALPROCEDURE INNER JOIN FUNC ON CALPROCEDURE.FUNCCODE = FUNC.FUNCCODE");
						strCmdText.Append(" LEFT OUTER JOIN DEVICE ON FUNC.DEVCODE = DEVICE.DEVCODE");
						strCmdText.Append(" WHERE (DEVICE.DEVID = '");
						strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(devID));
						strCmdText.Append("'))");
						ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);

						//PROCEDURES OF THE CONNECTED POSITIONS
						strCmdText.Length = 0;
						strCmdText.Append("UPDATE CALPROCEDURE SET ");
                        foreach (var fIterator in fields)
                        {
							strCmdText.Append(fIterator);
							strCmdText.Append(" = NULL,");
						}
						strCmdText.Remove(strCmdText.Length - 1, 1);
						// Mirror for a device: procedures of position functions that JOINT links
						// to it.
						strCmdText.Append(" WHERE CODE IN (SELECT CALPROCEDURE.CODE FROM CALPROCEDURE INNER JOIN JOINT ON CALPROCEDURE.FUNCCODE = JOINT.POSFUNCCODE ");
						strCmdText.Append(" INNER JOIN DEVICE ON JOINT.DEVCODE = DEVICE.DEVCODE");
						strCmdText.Append(" WHERE (DEVICE.DEVID = '");
						strCmdText.Append(ValleRo.Helpers.DuplicateApostrophe(devID));
						strCmdText.Append("'))");
					} else {
						//COULD BE POSID = NULL  AND DEVID = NULL THIS MAKES NO SENSE TO CLEAR PROCEDURES!!! NO WOCODE RELATED TO SUCH PROCEDURE
						strCmdText.Length = 0;
					}
				}
				// Runs the last built statement only if it has text and a WHERE clause, so the
				// no-ID case, which empties the builder, executes nothing.
				if (strCmdText.Length > 0) {
					if (strCmdText.ToString().Contains("WHERE")) {
						ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
					}
				}
			}
		}
		
		//METHOD THAT HANDLES THE PENDING WORK ORDER TABLE
		public List<string> ResetUnCompletedWorkOrders(IDbConnection connection, IDbTransaction transaction)
		{
			// Returns the numbers of work orders in status codes 2 and 5, then, if any were found,
			// sets rows in Delivered or Failed status back to Open. The list is read before the
			// update, so a failed read leaves it empty and skips the update.
			List<string> workOrderList = new List<string>();
			IDataReader dbReader = null;
			//WE RESET TO OPEN
			try
			{
				cmdGetNotCompletedWoList.Connection = (OleDbConnection)connection;
				cmdGetNotCompletedWoList.Transaction = (OleDbTransaction)transaction;
				dbReader = cmdGetNotCompletedWoList.ExecuteReader();
				while (dbReader.Read()) {
					workOrderList.Add(ReadDb.GetString(dbReader, "WORKORDERNUMBER"));
				}
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			catch
			{
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			if (workOrderList.Count > 0)
			{
				StringBuilder strCmdText = new StringBuilder();
				strCmdText.Length = 0;
				strCmdText.Append("UPDATE WORKORDERPENDING SET WORKORDERSTATUSCODE = ");
				strCmdText.Append(((int)ValtaRa.Constants.WorkOrderStatuses.Open).ToString());
				strCmdText.Append(" WHERE WORKORDERSTATUSCODE = ");
				strCmdText.Append(((int)ValtaRa.Constants.WorkOrderStatuses.Delivered).ToString());
				strCmdText.Append(" OR WORKORDERSTATUSCODE = ");
				strCmdText.Append(((int)ValtaRa.Constants.WorkOrderStatuses.Failed).ToString());
				// The update is outside the try, so its errors reach the caller.
				ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
			}
			return workOrderList;
		}
		
		//METHOD THAT GETS A POSID/FUNC OR DEVID/FUNC GIVEN A CODE IN THE WO TABLE
		public string GetWorkOrderReference(int woCode, string field, IDbConnection connection, IDbTransaction transaction)
		{
			// Returns one column of row woCode when field is given, or else a slash-joined
			// position or device, function and number. It returns an empty string when no row
			// matches or reading fails. ExecuteReader is called before the try, so a failing query
			// throws to the caller.
			string result = "";
			cmdGetWoFields.Connection = (OleDbConnection)connection;
			cmdGetWoFields.Transaction = (OleDbTransaction)transaction;
			cmdGetWoFields.Parameters["CODE"].Value = woCode;
			IDataReader dbReader = cmdGetWoFields.ExecuteReader();
			try
			{
				if (dbReader != null && dbReader.Read())
				{
					if (string.IsNullOrEmpty(field))
					{
						//WANT POS/DEV/FUNC/WO
						result = ReadDb.GetString(dbReader, "POSITIONID");
						if (string.IsNullOrEmpty(result)) {
							result = ReadDb.GetString(dbReader, "DEVICEID");
						}
						if (!string.IsNullOrEmpty(result) && !string.IsNullOrEmpty(ReadDb.GetString(dbReader, "FUNCTIONABBREVIATION"))) {
							result = result + "/" + ReadDb.GetString(dbReader, "FUNCTIONABBREVIATION");
						} else {
							result = ReadDb.GetString(dbReader, "FUNCTIONABBREVIATION");
						}
						if (!string.IsNullOrEmpty(result)) {
							result = result + "/" + ReadDb.GetString(dbReader, "WORKORDERNUMBER");
						} else {
							result = ReadDb.GetString(dbReader, "WORKORDERNUMBER");
						}
					}
					else
					{
						//WANT SPECIFIC FIELD
						result = ReadDb.GetString(dbReader, field);
					}
				}
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			catch
			{
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
			return result;
		}
		
		public WoObj GetWorkOrderData(int woCode, IDbConnection connection, IDbTransaction transaction)
		{
			// Returns a WoObj filled from the row, or null when no row matches or reading throws.
			// Errors from ExecuteReader itself happen before the try and reach the caller.
			WoObj wo = new WoObj();
			cmdGetWorkOrderByCode.Connection = (OleDbConnection)connection;
			cmdGetWorkOrderByCode.Transaction = (OleDbTransaction)transaction;
			cmdGetWorkOrderByCode.Parameters["CODE"].Value = woCode;
			IDataReader dbReader = cmdGetWorkOrderByCode.ExecuteReader();
			try
			{
				if (dbReader != null && dbReader.Read())
				{
					wo.WoCode = woCode;
					wo.PositionID = ReadDb.GetString(dbReader, "POSITIONID");
					wo.DeviceID = ReadDb.GetString(dbReader, "DEVICEID");
					wo.WoNumber = ReadDb.GetString(dbReader, "WORKORDERNUMBER");
					wo.FunctionAbbreviation = ReadDb.GetString(dbReader, "FUNCTIONABBREVIATION");
					wo.WoStatusCode = ReadDb.GetInt32(dbReader, "WORKORDERSTATUSCODE");
					return wo;
				}
				else
				{
					return null;
				}
			}
			catch
			{
				return null;
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
		}
		
		//THIS SHOULD BE USED FOR QUERYPENDINGS, NOT OTHER BECAUSE IT USES WOSTATUS 1, OPEN
        public bool IsMatchingWorkorder(string posID, string devID, string workOrder, IDbConnection connection, IDbTransaction transaction)
		{
			// Picks one of three lookups by which IDs are non-empty; each also needs the same work
			// order number and status code 1. With both IDs empty no query runs and the result is
			// false.
			IDataReader dbReader = null;
			//COMBINATION
			if (!string.IsNullOrEmpty(posID) && !string.IsNullOrEmpty(devID))
			{
				cmdGetOpenPosDevWo.Connection = (OleDbConnection)connection;
				cmdGetOpenPosDevWo.Transaction = (OleDbTransaction)transaction;
				cmdGetOpenPosDevWo.Parameters["POSITIONID"].Value = posID;
				cmdGetOpenPosDevWo.Parameters["DEVICEID"].Value = devID;
				cmdGetOpenPosDevWo.Parameters["WORKORDERNUMBER"].Value = workOrder;
				dbReader = cmdGetOpenPosDevWo.ExecuteReader();
			}
			//SAMEASCMX
			else if (!string.IsNullOrEmpty(posID) && string.IsNullOrEmpty(devID))
			{
				cmdGetOpenPosWo.Connection = (OleDbConnection)connection;
				cmdGetOpenPosWo.Transaction = (OleDbTransaction)transaction;
				cmdGetOpenPosWo.Parameters["POSITIONID"].Value = posID;
				cmdGetOpenPosWo.Parameters["WORKORDERNUMBER"].Value = workOrder;
				dbReader = cmdGetOpenPosWo.ExecuteReader();
			}
            else if (string.IsNullOrEmpty(posID) && !string.IsNullOrEmpty(devID))
            {
                cmdGetOpenDevWo.Connection = (OleDbConnection)connection;
                cmdGetOpenDevWo.Transaction = (OleDbTransaction)transaction;
                cmdGetOpenDevWo.Parameters["DEVICEID"].Value = devID;
                cmdGetOpenDevWo.Parameters["WORKORDERNUMBER"].Value = workOrder;
                dbReader = cmdGetOpenDevWo.ExecuteReader();
            }
			try
			{
				if (dbReader != null && dbReader.Read())
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch
			{
				return false;
			}
			finally
			{
				if (dbReader != null)
				{
					dbReader.Close();
				}
			}
		}

        /// <summary>
        /// Writes the enum's integer value into CALPROCEDURE.WORKORDERSTATUSCODE of one procedure;
        /// the only call is from UpdatePendingWorkOrder, with NotAvailable.
        /// </summary>
        private void UpdateProcedureWorkorderStatus(int procCode, ValtaRa.Constants.WorkOrderStatuses woStatus, IDbConnection connection, IDbTransaction transaction)
        {
            cmdUpdateProcedureWorkorderStatus.Connection = (OleDbConnection)connection;
            cmdUpdateProcedureWorkorderStatus.Transaction = (OleDbTransaction)transaction;
            cmdUpdateProcedureWorkorderStatus.Parameters["CODE"].Value = procCode;
            cmdUpdateProcedureWorkorderStatus.Parameters["WORKORDERSTATUSCODE"].Value = (int)woStatus;
            cmdUpdateProcedureWorkorderStatus.ExecuteNonQuery();
		}

		#endregion
        #region ELVILIX MODIFIED DATABASE

        /// <summary>
        /// Same version check as MakeSurePendingWorkOrderTableExists, but it passes statusTexts, so
        /// a new install or an upgrade from below 1.1 uses the caller's seven labels.
        /// </summary>
        public void ConvertWoStructureForELVILIX(IDbConnection connection, IDbTransaction transaction, List<String> statusTexts)
        {
            string currentVersion = GetCurrentWOInfoVersion(connection, transaction);
            if (String.Compare(currentVersion, WORKORDERINFOVERSION, StringComparison.OrdinalIgnoreCase) < 0)
            {
                ConvertWOStructure(currentVersion, connection, transaction, true, statusTexts);
            }
        }

        /// <summary>
        /// Marks the listed event history rows as exported in one UPDATE. Example: codes 4 and 9
        /// give WHERE EVENTCODE IN (4,9). An empty list runs nothing, and a null list throws.
        /// </summary>
        public void UpdateExportedEvents(List<int> eventCodes, IDbConnection connection, IDbTransaction transaction)
        {
            if (eventCodes.Count > 0)
            {
                StringBuilder strCmdText = new StringBuilder();
                strCmdText.Length = 0;
                strCmdText.Append("UPDATE EVENTHISTORY SET ISWOEXPORTED = 1 WHERE EVENTCODE  IN (");
                foreach (int eventcode in eventCodes)
                {
                    strCmdText.Append(eventcode.ToString() + ",");
                }
                strCmdText.Remove(strCmdText.Length - 1, 1);
                strCmdText.Append(")");
                //EXECUTE
                ExecuteConversionSentence(strCmdText.ToString(), connection, transaction);
            }
        }

        /// <summary>
        /// Returns every procedure code linked to woCode, an empty list when there are none, or
        /// null if reading throws partway; errors from ExecuteReader itself reach the caller.
        /// </summary>
        public List<int> GetWoProcedureCodes(int woCode, IDbConnection connection, IDbTransaction transaction)
        {
            List<int> procCodes = new List<int>();

            cmdGetWoProcedureCodes.Connection = (OleDbConnection)connection;
            cmdGetWoProcedureCodes.Transaction = (OleDbTransaction)transaction;
            cmdGetWoProcedureCodes.Parameters["WOCODE"].Value = woCode;
            IDataReader dbReader = cmdGetWoProcedureCodes.ExecuteReader();
            try
            {
                while (dbReader.Read())
                {
                    procCodes.Add(ReadDb.GetInt32(dbReader, "CALPROCCODE"));
                }
            }
            catch
            {
                procCodes = null;             
            }
            finally
            {
                if (dbReader != null)
                {
                    dbReader.Close();
                }
            }

            return procCodes;
        }

        #endregion

    }
}
