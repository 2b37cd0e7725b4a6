namespace WelmeRex
{
    using System.Collections.Generic;
    using System.Text;
    using AldeNex;
    using ValtaRa;
    using PrivoTia;

    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class DbIOPositionExt : System.ComponentModel.Component
    {
        //Component überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        //Für den Windows-Komponenten-Designer ist diese Prozedur erforderlich.
        //Das Bearbeiten ist mit dem Windows-Komponenten-Designer möglich.  
        //Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DbIOPositionExt));
            this.OleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.cmdGetPositionDataByPosID = new System.Data.OleDb.OleDbCommand();
            this.cmdUpdatePosition = new System.Data.OleDb.OleDbCommand();
            this.cmdGetPositionDataByEventCode = new System.Data.OleDb.OleDbCommand();
            this.cmdGetPositionPlantCode = new System.Data.OleDb.OleDbCommand();
            //"OleDbConnection1"
            this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\\CMXSQLEXPRESS12;User ID=sa;Initial Catalog=ELVILIX_Database";
            this.OleDbConnection1.InfoMessage += new System.Data.OleDb.OleDbInfoMessageEventHandler(OleDbConnection1_InfoMessage);
            //"cmdGetPositionDataByPosID"
            this.cmdGetPositionDataByPosID.CommandText = resources.GetString("cmdGetPositionDataByPosID.CommandText");
            this.cmdGetPositionDataByPosID.Connection = this.OleDbConnection1;
            this.cmdGetPositionDataByPosID.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] { new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID") });
            //"cmdUpdatePosition"
            this.cmdUpdatePosition.CommandText = resources.GetString("cmdUpdatePosition.CommandText");
            this.cmdUpdatePosition.Connection = this.OleDbConnection1;
            this.cmdUpdatePosition.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
        new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"),
        new System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.Integer, 4, "ISACTIVE"),
        new System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"),
        new System.Data.OleDb.OleDbParameter("LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, "LOCATION"),
        new System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"),
        new System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.Integer, 4, "PLANTCODE"),
        new System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"),
        new System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"),
        new System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"),
        new System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"),
        new System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"),
        new System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"),
        new System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"),
        new System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"),
        new System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"),
        new System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"),
        new System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"),
        new System.Data.OleDb.OleDbParameter("PRIMMODELCODE", System.Data.OleDb.OleDbType.Integer, 4, "PRIMMODELCODE"),
        new System.Data.OleDb.OleDbParameter("SECNDMODELCODE", System.Data.OleDb.OleDbType.Integer, 4, "SECNDMODELCODE"),
        new System.Data.OleDb.OleDbParameter("TERTMODELCODE", System.Data.OleDb.OleDbType.Integer, 4, "TERTMODELCODE"),
        new System.Data.OleDb.OleDbParameter("PMEDCODE", System.Data.OleDb.OleDbType.Integer, 4, "PMEDCODE"),
        new System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.Integer, 4, "PCONCODE"),
        new System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.Integer, 4, "OWNERPERSONCODE"),
        new System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.Integer, 4, "OWNERGROUPCODE"),
        new System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "POSCODE", System.Data.DataRowVersion.Original, null)});
            //"cmdGetPositionDataByEventCode"
            this.cmdGetPositionDataByEventCode.CommandText = resources.GetString("cmdGetPositionDataByEventCode.CommandText");
            this.cmdGetPositionDataByEventCode.Connection = this.OleDbConnection1;
            this.cmdGetPositionDataByEventCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] { new System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCODE") });
            //"cmdGetPositionPlantCode"
            this.cmdGetPositionPlantCode.CommandText = resources.GetString("cmdGetPositionPlantCode.CommandText");
            this.cmdGetPositionPlantCode.Connection = this.OleDbConnection1;
            this.cmdGetPositionPlantCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] { new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID") });
        }
        internal System.Data.OleDb.OleDbCommand cmdGetPositionDataByPosID;
        internal System.Data.OleDb.OleDbCommand cmdUpdatePosition;
        internal System.Data.OleDb.OleDbCommand cmdGetPositionDataByEventCode;
        internal System.Data.OleDb.OleDbCommand cmdGetPositionPlantCode;
        internal System.Data.OleDb.OleDbConnection OleDbConnection1;

        //HINWEIS: Die folgende Prozedur ist für den Windows-Komponenten-Designer erforderlich
        //Sie kann mit dem Windows-Komponenten-Designer geändert werden.  
        //Verwenden Sie nicht den Code-Editor zum Ändern.
        private System.ComponentModel.IContainer components;
    }
}
