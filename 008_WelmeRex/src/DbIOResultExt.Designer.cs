namespace WelmeRex
{
    using System.ComponentModel;
    using System.Data;
    using System.Data.OleDb;
    using System.Text;
    using System.Collections.Generic;
    using System.Resources;

    using AldeNex;
    using ValtaRa;
    using PrivoTia;
    using ValleRo;
    using Microsoft.VisualBasic;

    partial class DbIOResultExt
    {
        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DbIOResultExt));
			this.OleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.cmdSelectFuncHistory = new System.Data.OleDb.OleDbCommand();           
            this.cmdSelectEntitiesHistory = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectFuncScaleHistory = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectProcedureHistory = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectCalRepeatHistory = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectRegularResultPoint = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectSwitchResultPoint = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectEventHistory = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectScaleResultPoint = new System.Data.OleDb.OleDbCommand();
            this.cmdGetEventCodes = new System.Data.OleDb.OleDbCommand();
            this.cmdGetApproval = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectCheckListGroupResult = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectCheckListItemResult = new System.Data.OleDb.OleDbCommand();
            // 
            // OleDbConnection1
            // 
            this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbhost.example\\CMXSQLEXPRESS12;" +
                "Initial Catalog=ELVILIX_Demo_Database";
            this.OleDbConnection1.InfoMessage += new System.Data.OleDb.OleDbInfoMessageEventHandler(this.OleDbConnection1_InfoMessage);
            // 
            // cmdSelectFuncHistory
            // 
            this.cmdSelectFuncHistory.CommandText = resources.GetString("cmdSelectFuncHistory.CommandText");
            this.cmdSelectFuncHistory.Connection = this.OleDbConnection1;
            this.cmdSelectFuncHistory.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectEntitiesHistory
            // 
            this.cmdSelectEntitiesHistory.CommandText = resources.GetString("cmdSelectEntitiesHistory.CommandText");
            this.cmdSelectEntitiesHistory.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectFuncScaleHistory
            // 
            this.cmdSelectFuncScaleHistory.CommandText = resources.GetString("cmdSelectFuncScaleHistory.CommandText");
            this.cmdSelectFuncScaleHistory.Connection = this.OleDbConnection1;
            this.cmdSelectFuncScaleHistory.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectProcedureHistory
            // 
            this.cmdSelectProcedureHistory.CommandText = resources.GetString("cmdSelectProcedureHistory.CommandText");
            this.cmdSelectProcedureHistory.Connection = this.OleDbConnection1;
            this.cmdSelectProcedureHistory.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectCalRepeatHistory
            // 
            this.cmdSelectCalRepeatHistory.CommandText = resources.GetString("cmdSelectCalRepeatHistory.CommandText");
            this.cmdSelectCalRepeatHistory.Connection = this.OleDbConnection1;
            this.cmdSelectCalRepeatHistory.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectRegularResultPoint
            // 
            this.cmdSelectRegularResultPoint.CommandText = resources.GetString("cmdSelectRegularResultPoint.CommandText");
            this.cmdSelectRegularResultPoint.Connection = this.OleDbConnection1;
            this.cmdSelectRegularResultPoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.Integer, 4, "REPEATCODE")});
            // 
            // cmdSelectSwitchResultPoint
            // 
            this.cmdSelectSwitchResultPoint.CommandText = resources.GetString("cmdSelectSwitchResultPoint.CommandText");
            this.cmdSelectSwitchResultPoint.Connection = this.OleDbConnection1;
            this.cmdSelectSwitchResultPoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.Integer, 4, "REPEATCODE")});
            // 
            // cmdSelectEventHistory
            // 
            this.cmdSelectEventHistory.CommandText = "SELECT EVENTHISTORY.* FROM EVENTHISTORY WHERE (EVENTCODE = ?)";
            this.cmdSelectEventHistory.Connection = this.OleDbConnection1;
            this.cmdSelectEventHistory.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectScaleResultPoint
            // 
            this.cmdSelectScaleResultPoint.CommandText = resources.GetString("cmdSelectScaleResultPoint.CommandText");
            this.cmdSelectScaleResultPoint.Connection = this.OleDbConnection1;
            this.cmdSelectScaleResultPoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.Integer, 4, "REPEATCODE")});
            // 
            // cmdGetEventCodes
            // 
            this.cmdGetEventCodes.CommandText = resources.GetString("cmdGetEventCodes.CommandText");
            this.cmdGetEventCodes.Connection = this.OleDbConnection1;
            this.cmdGetEventCodes.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "POSFUNCCODE"),
            new System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "DEVFUNCCODE")});
            // 
            // cmdGetApproval
            // 
            this.cmdGetApproval.CommandText = "SELECT S.SIGNEDBYNAME, S.SIGNEDBYID, S.SIGNTIME, S.SIGNUTCTIME, S.SIGNVERSION, S." +
                "ISAPPROVED, S.SIGNUTCTIME, SS.VALUE STATUS FROM SIGNATURE S LEFT OUTER JOIN SIGN" +
                "STATUS SS ON SS.CODE = S.SIGNSTATUSCODE WHERE (S.EVENTCODE = ?) ORDER BY S.SIGNV" +
                "ERSION DESC";
            this.cmdGetApproval.Connection = this.OleDbConnection1;
            this.cmdGetApproval.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE")});
            // 
            // cmdSelectCheckListGroupResult
            // 
            this.cmdSelectCheckListGroupResult.CommandText = "SELECT GROUPORDERINDEX, GROUPNAME, CODE FROM CHECKLISTGROUPRESULT WHERE (REPEATCOD" +
                "E = ?) ORDER BY GROUPORDERINDEX";
            this.cmdSelectCheckListGroupResult.Connection = this.OleDbConnection1;
            this.cmdSelectCheckListGroupResult.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("REPEATCODE", System.Data.OleDb.OleDbType.Integer, 4, "REPEATCODE")});
            // 
            // cmdSelectCheckListItemResult
            // 
            this.cmdSelectCheckListItemResult.CommandText = "SELECT ITEMINDEX, ID, STATUSCODE, DESCRIPTION, NOTE FROM CHECKLISTITEMRESULT WHERE" +
                " (CHECKLISTGROUPRESULTCODE = ?) ORDER BY ITEMINDEX";
            this.cmdSelectCheckListItemResult.Connection = this.OleDbConnection1;
            this.cmdSelectCheckListItemResult.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CHECKLISTGROUPRESULTCODE", System.Data.OleDb.OleDbType.Integer, 4, "CHECKLISTGROUPRESULTCODE")});

        }
        #endregion

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

        private System.ComponentModel.IContainer components;
        internal System.Data.OleDb.OleDbCommand cmdSelectFuncHistory;
        internal System.Data.OleDb.OleDbCommand cmdSelectEntitiesHistory;
        internal System.Data.OleDb.OleDbCommand cmdSelectFuncScaleHistory;
        internal System.Data.OleDb.OleDbCommand cmdSelectProcedureHistory;
        internal System.Data.OleDb.OleDbCommand cmdSelectCalRepeatHistory;
        internal System.Data.OleDb.OleDbCommand cmdSelectRegularResultPoint;
        internal System.Data.OleDb.OleDbCommand cmdSelectSwitchResultPoint;
        internal System.Data.OleDb.OleDbCommand cmdSelectEventHistory;
        internal System.Data.OleDb.OleDbCommand cmdSelectScaleResultPoint;
        internal System.Data.OleDb.OleDbCommand cmdGetEventCodes;
        internal System.Data.OleDb.OleDbConnection OleDbConnection1;
        private DbIOInstrument DbIOInstrument;
        private DbIOInstrumentExt DbIOInstrumentExt;
        private DbIOCalProcedure DbIOCalProcedure;
        private DbIOCalProcedureExt DbIOCalProcedureExt;
        private DbIOPositionExt DbIOPositionExt;
        private DbIODeviceExt DbIODeviceExt;
        internal System.Data.OleDb.OleDbCommand cmdGetApproval;
        internal System.Data.OleDb.OleDbCommand cmdSelectCheckListGroupResult;
        internal System.Data.OleDb.OleDbCommand cmdSelectCheckListItemResult;
        private DbIOResult DbIOResult;
        
    }
}
