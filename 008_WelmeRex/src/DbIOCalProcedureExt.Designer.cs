namespace WelmeRex
{
    partial class DbIOCalProcedureExt
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DbIOCalProcedureExt));
            this.cmdSelectProcedure = new System.Data.OleDb.OleDbCommand();
            this.OleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.cmdGetLastCalnTime = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectProcedureNA = new System.Data.OleDb.OleDbCommand();
            this.cmdGetPosProcedureCodes = new System.Data.OleDb.OleDbCommand();
            this.cmdGetDevProcedureCodes = new System.Data.OleDb.OleDbCommand();
            this.cmdSelectProcedureByCode = new System.Data.OleDb.OleDbCommand();
            this.cmdGetFuncCodeByProcCode = new System.Data.OleDb.OleDbCommand();
            // 
            // cmdSelectProcedure
            // 
            this.cmdSelectProcedure.CommandText = resources.GetString("cmdSelectProcedure.CommandText");
            this.cmdSelectProcedure.Connection = this.OleDbConnection1;
            this.cmdSelectProcedure.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // OleDbConnection1
            // 
            this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\\SQLEXPRESS;User" +
    " ID=sa;Initial Catalog=ELVILIX_Database";
            this.OleDbConnection1.InfoMessage += new System.Data.OleDb.OleDbInfoMessageEventHandler(this.OleDbConnection1_InfoMessage);
            // 
            // cmdGetLastCalnTime
            // 
            this.cmdGetLastCalnTime.CommandText = resources.GetString("cmdGetLastCalnTime.CommandText");
            this.cmdGetLastCalnTime.Connection = this.OleDbConnection1;
            this.cmdGetLastCalnTime.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdSelectProcedureNA
            // 
            this.cmdSelectProcedureNA.CommandText = resources.GetString("cmdSelectProcedureNA.CommandText");
            this.cmdSelectProcedureNA.Connection = this.OleDbConnection1;
            this.cmdSelectProcedureNA.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdGetPosProcedureCodes
            // 
            this.cmdGetPosProcedureCodes.CommandText = resources.GetString("cmdGetPosProcedureCodes.CommandText");
            this.cmdGetPosProcedureCodes.Connection = this.OleDbConnection1;
            this.cmdGetPosProcedureCodes.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"),
            new System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.Integer, 4, "ISACTIVE")});
            // 
            // cmdGetDevProcedureCodes
            // 
            this.cmdGetDevProcedureCodes.CommandText = resources.GetString("cmdGetDevProcedureCodes.CommandText");
            this.cmdGetDevProcedureCodes.Connection = this.OleDbConnection1;
            this.cmdGetDevProcedureCodes.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"),
            new System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.Integer, 4, "ISACTIVE")});
            // 
            // cmdSelectProcedureByCode
            // 
            this.cmdSelectProcedureByCode.CommandText = resources.GetString("cmdSelectProcedureByCode.CommandText");
            this.cmdSelectProcedureByCode.Connection = this.OleDbConnection1;
            this.cmdSelectProcedureByCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, "CODE")});
            // 
            // cmdGetFuncCodeByProcCode
            // 
            this.cmdGetFuncCodeByProcCode.CommandText = "SELECT FUNCCODE FROM CALPROCEDURE WHERE (CODE = ?)";
            this.cmdGetFuncCodeByProcCode.Connection = this.OleDbConnection1;
            this.cmdGetFuncCodeByProcCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.Integer, 4, "CODE")});

        }

        #endregion
    }
}
