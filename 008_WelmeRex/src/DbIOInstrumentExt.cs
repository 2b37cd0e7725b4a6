/*
 * Reads and writes instrument function records, position and device joints, and related lookups in
 * an OLE DB database, using a fixed set of prepared OleDbCommand objects. Each public method takes
 * the caller's connection and transaction, rebinds the relevant command to them, fills its
 * positional parameters and runs it. The commands are therefore shared state that every call
 * overwrites, so calls on one instance must not overlap. Loading a function goes from
 * GetFunctionData through ReadFunctionBaseData to entity, additional, scale and document data.
 * UpdateFunction writes the function row and then upserts its entities. Most methods catch every
 * exception and return a neutral value (0, false, null or an empty string) or nothing, rather than
 * throwing.
 */
using System.Data.OleDb;
using System.Data;
using AldeNex;
using ValtaRa;
using Constants = ValtaRa.Constants;
using PrivoTia;
using Microsoft.VisualBasic;
using System.ComponentModel;

namespace WelmeRex
{
    /// <summary>
    /// Component that owns the commands below and two helper objects. Every call rewrites the same
    /// command fields, so one instance can serve many lookups in sequence but not at the same time.
    /// </summary>
    public class DbIOInstrumentExt : Component
    {

        #region " Code generiert vom Komponenten-Designer "

        /// <summary>
        /// Child component container; Dispose releases it only when it has been set.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Default connection that the commands are bound to at construction. Every public method
        /// replaces a command's Connection with the one passed in before executing, so the methods
        /// below never run anything on this connection.
        /// </summary>
        internal OleDbConnection OleDbConnection1;
        /// <summary>
        /// Prepared commands with positional ? placeholders. OLE DB binds ? by position, so the
        /// order in which parameters are added in InitializeComponent must match the placeholder
        /// order in each CommandText. The names only serve lookups such as Parameters["FUNCCODE"].
        /// </summary>
        internal OleDbCommand cmdSelectInstrumentBaseDataActive;
        internal OleDbCommand cmdSelectEntities;
        internal OleDbCommand cmdSelectScaleData;
        internal OleDbCommand cmdSelectInstrumentBaseDataAll;
        internal OleDbCommand cmdUpdateFunction;
        internal OleDbCommand cmdUpdateFunctionFromPDA;
        internal OleDbCommand cmdUpdateBxFunction;
        internal OleDbCommand cmdGetPosFuncByFuncAbbr;
        internal OleDbCommand cmdGetMaxPosChannelNumber;
        internal OleDbCommand cmdGetMaxDevChannelNumber;
        internal OleDbCommand cmdGetDevFuncByFuncAbbr;
        internal OleDbCommand cmdGetFunctionJoint;
        internal OleDbCommand cmdDeleteJoint;
        internal OleDbCommand cmdDeleteDevJoint;
        internal OleDbCommand cmdGetPosDevJoint;
        internal OleDbCommand cmdAddPosDevJoint;
        internal OleDbCommand cmdGetFuncTemplate;
        internal OleDbCommand cmdDeletePosDevJoint;
        internal OleDbCommand cmdGetJoint;
        internal OleDbCommand cmdGetFuncByPosID;
        internal OleDbCommand cmdGetPosFuncByChannelNumber;
        internal OleDbCommand cmdGetDevFuncByChannelNumber;
        internal OleDbCommand cmdGetFuncByDevID;
        internal OleDbCommand cmdGetDevPosJoint;
        internal OleDbCommand cmdGetEntityCode;

        /// <summary>
        /// Lets a hosting container own the instance. It chains to the parameterless constructor so
        /// all commands and helpers exist, then registers with the container, whose disposal then
        /// disposes this component too.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        public DbIOInstrumentExt(IContainer Container) : this()
        {

            // Fügt IComponent zur Containerunterstützung für die Containing-Steuerung hinzu
            Container.Add(this);
        }

        #endregion " Code generiert vom Komponenten-Designer "

        /// <summary>
        /// Helper that receives the entity, scale, additional-data and accessibility calls. It is
        /// given the caller's transaction through SetTransaction around multi-step loads.
        /// </summary>
        private DbIOInstrument DbIOInstrument;

        public DbIOInstrumentExt() : base()
        {
            // Must run first, because every method uses the commands it creates.
            InitializeComponent();
            DbIOQuantity _DbIOQuantity = new DbIOQuantity();
            DbIOCalibrator _DbIOCalibrator = new DbIOCalibrator();
            DbIODevice _DbIODevice = new DbIODevice();
            // The quantity, calibrator and device helpers are created only to be handed to
            // DbIOInstrument; this class keeps no reference of its own to them.
            DbIOInstrument = new DbIOInstrument(_DbIOQuantity, _DbIOCalibrator, _DbIODevice);
            DbIOGeneralExt = new DbIOGeneralExt();
        }



        //Component overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            // Managed members are released only on an explicit Dispose call, not on the finalizer
            // path.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // Lets Component remove itself from its site and raise its Disposed event.
            base.Dispose(disposing);
        }

        /// <summary>
        /// Two further commands whose SQL is read from the component's resources at run time. The
        /// column names read from their results (DEVFUNCCODE, POSID, DEVID) are fixed by that text.
        /// </summary>
        internal OleDbCommand cmdGetMatchingDeviceFunctionCode;
        internal OleDbCommand cmdGetIDByFuncCode;
        /// <summary>
        /// Supplies the document link list that is attached at the end of GetFunctionData.
        /// </summary>
        private DbIOGeneralExt DbIOGeneralExt;

        /// <summary>
        /// Creates every command, binds each to OleDbConnection1 and declares its parameters with
        /// OLE DB types and sizes. Commands whose CommandText comes from resources show only their
        /// parameter lists here. Parameters built with DataRowVersion.Original mark key columns for
        /// adapter updates; this has no effect when Value is set directly, as the methods below do.
        /// NOTE is declared with the largest VarWChar length, so long notes are not cut to a short
        /// size.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DbIOInstrumentExt));
            this.OleDbConnection1 = new OleDbConnection();
            this.cmdSelectInstrumentBaseDataActive = new OleDbCommand();
            this.cmdSelectEntities = new OleDbCommand();
            this.cmdSelectScaleData = new OleDbCommand();
            this.cmdSelectInstrumentBaseDataAll = new OleDbCommand();
            this.cmdUpdateFunction = new OleDbCommand();
            this.cmdUpdateFunctionFromPDA = new OleDbCommand();
            this.cmdUpdateBxFunction = new OleDbCommand();
            this.cmdGetPosFuncByFuncAbbr = new OleDbCommand();
            this.cmdGetMaxPosChannelNumber = new OleDbCommand();
            this.cmdGetMaxDevChannelNumber = new OleDbCommand();
            this.cmdGetDevFuncByFuncAbbr = new OleDbCommand();
            this.cmdGetFunctionJoint = new OleDbCommand();
            this.cmdDeleteJoint = new OleDbCommand();
            this.cmdDeleteDevJoint = new OleDbCommand();
            this.cmdGetPosDevJoint = new OleDbCommand();
            this.cmdAddPosDevJoint = new OleDbCommand();
            this.cmdGetFuncTemplate = new OleDbCommand();
            this.cmdDeletePosDevJoint = new OleDbCommand();
            this.cmdGetJoint = new OleDbCommand();
            this.cmdGetFuncByPosID = new OleDbCommand();
            this.cmdGetPosFuncByChannelNumber = new OleDbCommand();
            this.cmdGetDevFuncByChannelNumber = new OleDbCommand();
            this.cmdGetFuncByDevID = new OleDbCommand();
            this.cmdGetDevPosJoint = new OleDbCommand();
            this.cmdGetEntityCode = new OleDbCommand();
            this.cmdGetMatchingDeviceFunctionCode = new OleDbCommand();
            this.cmdGetIDByFuncCode = new OleDbCommand();
            // 
            // OleDbConnection1
            // 
            this.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\\CMXSQLEXPRESS12;Use" +
    "r ID=sa;Initial Catalog=ELVILIX_Database";
            this.OleDbConnection1.InfoMessage += new OleDbInfoMessageEventHandler(this.OleDbConnection1_InfoMessage);
            // 
            // cmdSelectInstrumentBaseDataActive
            // 
            this.cmdSelectInstrumentBaseDataActive.CommandText = ((string)(resources.GetObject("cmdSelectInstrumentBaseDataActive.CommandText")));
            this.cmdSelectInstrumentBaseDataActive.Connection = this.OleDbConnection1;
            this.cmdSelectInstrumentBaseDataActive.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdSelectEntities
            // 
            this.cmdSelectEntities.CommandText = ((string)(resources.GetObject("cmdSelectEntities.CommandText")));
            this.cmdSelectEntities.Connection = this.OleDbConnection1;
            this.cmdSelectEntities.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdSelectScaleData
            // 
            this.cmdSelectScaleData.CommandText = ((string)(resources.GetObject("cmdSelectScaleData.CommandText")));
            this.cmdSelectScaleData.Connection = this.OleDbConnection1;
            this.cmdSelectScaleData.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdSelectInstrumentBaseDataAll
            // 
            this.cmdSelectInstrumentBaseDataAll.CommandText = ((string)(resources.GetObject("cmdSelectInstrumentBaseDataAll.CommandText")));
            this.cmdSelectInstrumentBaseDataAll.Connection = this.OleDbConnection1;
            this.cmdSelectInstrumentBaseDataAll.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdUpdateFunction
            // 
            this.cmdUpdateFunction.CommandText = "UPDATE FUNC SET LASTMODIFYTIME = ?, STATUS = ?, EVENTCLASSCODE = ?, TRANSFCODE =" +
    " ?, POLYDEGREECODE = ?, SWSETPOINT = ?, SWSETACTION = ?, SWRESETPOINT = ?, SWDEA" +
    "DBAND = ? WHERE (FUNCCODE = ?)";
            this.cmdUpdateFunction.Connection = this.OleDbConnection1;
            this.cmdUpdateFunction.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"),
            new System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.Integer, 4, "STATUS"),
            new System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.Integer, 4, "EVENTCLASSCODE"),
            new System.Data.OleDb.OleDbParameter("TRANSFCODE", System.Data.OleDb.OleDbType.Integer, 4, "TRANSFCODE"),
            new System.Data.OleDb.OleDbParameter("POLYDEGREECODE", System.Data.OleDb.OleDbType.Integer, 4, "POLYDEGREECODE"),
            new System.Data.OleDb.OleDbParameter("SWSETPOINT", System.Data.OleDb.OleDbType.Double, 8, "SWSETPOINT"),
            new System.Data.OleDb.OleDbParameter("SWSETACTION", System.Data.OleDb.OleDbType.Integer, 4, "SWSETACTION"),
            new System.Data.OleDb.OleDbParameter("SWRESETPOINT", System.Data.OleDb.OleDbType.Double, 8, "SWRESETPOINT"),
            new System.Data.OleDb.OleDbParameter("SWDEADBAND", System.Data.OleDb.OleDbType.Double, 8, "SWDEADBAND"),
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FUNCCODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdUpdateFunctionFromPDA
            // 
            this.cmdUpdateFunctionFromPDA.CommandText = ((string)(resources.GetObject("cmdUpdateFunctionFromPDA.CommandText")));
            this.cmdUpdateFunctionFromPDA.Connection = this.OleDbConnection1;
            this.cmdUpdateFunctionFromPDA.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"),
            new System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION"),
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
            new System.Data.OleDb.OleDbParameter("REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.Integer, 4, "REPEATABILITYFORMULACODE"),
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FUNCCODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdUpdateBxFunction
            // 
            this.cmdUpdateBxFunction.CommandText = "UPDATE FUNC SET INITCCNT = ?, CALCNT = ?, NOTE = ? WHERE (FUNCCODE = ?)";
            this.cmdUpdateBxFunction.Connection = this.OleDbConnection1;
            this.cmdUpdateBxFunction.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("INITCCNT", System.Data.OleDb.OleDbType.Integer, 4, "INITCCNT"),
            new System.Data.OleDb.OleDbParameter("CALCNT", System.Data.OleDb.OleDbType.Integer, 4, "CALCNT"),
            new System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"),
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FUNCCODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdGetPosFuncByFuncAbbr
            // 
            this.cmdGetPosFuncByFuncAbbr.CommandText = "SELECT FUNC.CHANNELNUMBER, FUNC.FUNCCODE FROM FUNC INNER JOIN POSITION ON FUNC.PO" +
    "SCODE = POSITION.POSCODE WHERE (POSITION.POSID = ?) AND (FUNC.ABBREVIATION = ?)";
            this.cmdGetPosFuncByFuncAbbr.Connection = this.OleDbConnection1;
            this.cmdGetPosFuncByFuncAbbr.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"),
            new System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION")});
            // 
            // cmdGetMaxPosChannelNumber
            // 
            this.cmdGetMaxPosChannelNumber.CommandText = "SELECT MAX(FUNC.CHANNELNUMBER) AS MAXCHANNEL FROM FUNC INNER JOIN POSITION ON F" +
    "UNC.POSCODE = POSITION.POSCODE WHERE (POSITION.POSID = ?)";
            this.cmdGetMaxPosChannelNumber.Connection = this.OleDbConnection1;
            this.cmdGetMaxPosChannelNumber.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID")});
            // 
            // cmdGetMaxDevChannelNumber
            // 
            this.cmdGetMaxDevChannelNumber.CommandText = "SELECT MAX(FUNC.CHANNELNUMBER) AS MAXCHANNEL FROM FUNC INNER JOIN DEVICE ON FUNC" +
    ".DEVCODE = DEVICE.DEVCODE WHERE (DEVICE.DEVID = ?)";
            this.cmdGetMaxDevChannelNumber.Connection = this.OleDbConnection1;
            this.cmdGetMaxDevChannelNumber.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")});
            // 
            // cmdGetDevFuncByFuncAbbr
            // 
            this.cmdGetDevFuncByFuncAbbr.CommandText = ((string)(resources.GetObject("cmdGetDevFuncByFuncAbbr.CommandText")));
            this.cmdGetDevFuncByFuncAbbr.Connection = this.OleDbConnection1;
            this.cmdGetDevFuncByFuncAbbr.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION"),
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")});
            // 
            // cmdGetFunctionJoint
            // 
            this.cmdGetFunctionJoint.CommandText = ((string)(resources.GetObject("cmdGetFunctionJoint.CommandText")));
            this.cmdGetFunctionJoint.Connection = this.OleDbConnection1;
            this.cmdGetFunctionJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "POSFUNCCODE"),
            new System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "DEVFUNCCODE")});
            // 
            // cmdDeleteJoint
            // 
            this.cmdDeleteJoint.CommandText = "DELETE FROM JOINT WHERE (POSFUNCCODE = ?) AND (DEVFUNCCODE = ?)";
            this.cmdDeleteJoint.Connection = this.OleDbConnection1;
            this.cmdDeleteJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "POSFUNCCODE", System.Data.DataRowVersion.Original, null),
            new System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "DEVFUNCCODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdDeleteDevJoint
            // 
            this.cmdDeleteDevJoint.CommandText = "DELETE FROM JOINT WHERE (DEVFUNCCODE = ?)";
            this.cmdDeleteDevJoint.Connection = this.OleDbConnection1;
            this.cmdDeleteDevJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "DEVFUNCCODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdGetPosDevJoint
            // 
            this.cmdGetPosDevJoint.CommandText = "SELECT POSCODE, DEVCODE, JOINTSTATUS FROM JOINT WHERE (POSCODE = ?) AND (NOT (DE" +
    "VCODE IS NULL))";
            this.cmdGetPosDevJoint.Connection = this.OleDbConnection1;
            this.cmdGetPosDevJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.Integer, 4, "POSCODE")});
            // 
            // cmdAddPosDevJoint
            // 
            this.cmdAddPosDevJoint.CommandText = "INSERT INTO JOINT (POSCODE, DEVCODE, JOINTTIME, JOINTSTATUS) VALUES (?,?,?, 1)";
            this.cmdAddPosDevJoint.Connection = this.OleDbConnection1;
            this.cmdAddPosDevJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.Integer, 4, "POSCODE"),
            new System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.Integer, 4, "DEVCODE"),
            new System.Data.OleDb.OleDbParameter("JOINTTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "JOINTTIME")});
            // 
            // cmdGetFuncTemplate
            // 
            this.cmdGetFuncTemplate.CommandText = ((string)(resources.GetObject("cmdGetFuncTemplate.CommandText")));
            this.cmdGetFuncTemplate.Connection = this.OleDbConnection1;
            this.cmdGetFuncTemplate.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});
            // 
            // cmdDeletePosDevJoint
            // 
            this.cmdDeletePosDevJoint.CommandText = "DELETE FROM JOINT WHERE (POSCODE = ?) AND (DEVCODE = ?)";
            this.cmdDeletePosDevJoint.Connection = this.OleDbConnection1;
            this.cmdDeletePosDevJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "POSCODE", System.Data.DataRowVersion.Original, null),
            new System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.Integer, 4, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "DEVCODE", System.Data.DataRowVersion.Original, null)});
            // 
            // cmdGetJoint
            // 
            this.cmdGetJoint.CommandText = "SELECT JOINT.* FROM JOINT INNER JOIN DEVICE ON JOINT.DEVCODE = DEVICE.DEVCODE IN" +
    "NER JOIN POSITION ON JOINT.POSCODE = POSITION.POSCODE WHERE (POSITION.POSID = ?)" +
    " AND (DEVICE.DEVID = ?)";
            this.cmdGetJoint.Connection = this.OleDbConnection1;
            this.cmdGetJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"),
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID")});
            // 
            // cmdGetFuncByPosID
            // 
            this.cmdGetFuncByPosID.CommandText = "SELECT FUNC.FUNCCODE FROM FUNC INNER JOIN POSITION ON FUNC.POSCODE = POSITION.PO" +
    "SCODE WHERE (POSITION.POSID = ?) AND (FUNC.ABBREVIATION LIKE ?)";
            this.cmdGetFuncByPosID.Connection = this.OleDbConnection1;
            this.cmdGetFuncByPosID.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"),
            new System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION")});
            // 
            // cmdGetPosFuncByChannelNumber
            // 
            this.cmdGetPosFuncByChannelNumber.CommandText = "SELECT FUNC.FUNCCODE FROM FUNC INNER JOIN POSITION ON FUNC.POSCODE = POSITION.POS" +
    "CODE WHERE (POSITION.POSID = ?) AND (FUNC.CHANNELNUMBER = ?)";
            this.cmdGetPosFuncByChannelNumber.Connection = this.OleDbConnection1;
            this.cmdGetPosFuncByChannelNumber.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"),
            new System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.Integer, 4, "CHANNELNUMBER")});
            // 
            // cmdGetDevFuncByChannelNumber
            // 
            this.cmdGetDevFuncByChannelNumber.CommandText = "SELECT FUNC.FUNCCODE FROM FUNC INNER JOIN DEVICE ON FUNC.DEVCODE = DEVICE.DEVCODE" +
    " WHERE (DEVICE.DEVID = ?) AND (FUNC.CHANNELNUMBER = ?)";
            this.cmdGetDevFuncByChannelNumber.Connection = this.OleDbConnection1;
            this.cmdGetDevFuncByChannelNumber.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"),
            new System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.Integer, 4, "CHANNELNUMBER")});
            // 
            // cmdGetFuncByDevID
            // 
            this.cmdGetFuncByDevID.CommandText = "SELECT FUNC.FUNCCODE FROM FUNC INNER JOIN DEVICE ON FUNC.DEVCODE = DEVICE.DEVCOD" +
    "E WHERE (DEVICE.DEVID = ?)  AND (FUNC.ABBREVIATION LIKE ?)";
            this.cmdGetFuncByDevID.Connection = this.OleDbConnection1;
            this.cmdGetFuncByDevID.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"),
            new System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION")});
            // 
            // cmdGetDevPosJoint
            // 
            this.cmdGetDevPosJoint.CommandText = "SELECT POSCODE, DEVCODE, JOINTSTATUS FROM JOINT WHERE (NOT (POSCODE IS NULL)) AN" +
    "D (DEVCODE = ?)";
            this.cmdGetDevPosJoint.Connection = this.OleDbConnection1;
            this.cmdGetDevPosJoint.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.Integer, 4, "DEVCODE")});
            // 
            // cmdGetEntityCode
            // 
            this.cmdGetEntityCode.CommandText = "SELECT CODE FROM ENTITY WHERE (FUNCCODE = ?) AND (ENTITYROLECODE = ?)";
            this.cmdGetEntityCode.Connection = this.OleDbConnection1;
            this.cmdGetEntityCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE"),
            new System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.Integer, 4, "ENTITYROLECODE")});
            // 
            // cmdGetMatchingDeviceFunctionCode
            // 
            this.cmdGetMatchingDeviceFunctionCode.CommandText = ((string)(resources.GetObject("cmdGetMatchingDeviceFunctionCode.CommandText")));
            this.cmdGetMatchingDeviceFunctionCode.Connection = this.OleDbConnection1;
            this.cmdGetMatchingDeviceFunctionCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"),
            new System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.Integer, 4)});
            // 
            // cmdGetIDByFuncCode
            // 
            this.cmdGetIDByFuncCode.CommandText = ((string)(resources.GetObject("cmdGetIDByFuncCode.CommandText")));
            this.cmdGetIDByFuncCode.Connection = this.OleDbConnection1;
            this.cmdGetIDByFuncCode.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
            new System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.Integer, 4, "FUNCCODE")});

        }

        private void OleDbConnection1_InfoMessage(object sender, OleDbInfoMessageEventArgs e)
        {

        }

        /// <summary>
        /// Looks up a function by abbreviation under a position (bPos true, POSID) or a device
        /// (bPos false, DEVID) and returns the integer column named by sField from the first
        /// matching row. No row gives 0. Any exception also gives 0, including a failed cast of
        /// connection or transaction to the OLE DB types, so callers cannot tell a missing function
        /// from an error.
        /// </summary>
        public int GetFunctionByFuncAbbreviation(string sField, bool bPos, string sID, string sFuncAbbr, IDbConnection connection, IDbTransaction transaction)
        {
            // Declared outside the try so that finally can close whichever reader was opened.
            IDataReader dbReader = null;
            try
            {
                int functionCode = 0;
                // Both values are required; a null or empty ID or abbreviation skips the database
                // entirely and returns 0.
                if (!string.IsNullOrEmpty(sID) && !string.IsNullOrEmpty(sFuncAbbr))
                {
                    if (bPos)
                    {
                        cmdGetPosFuncByFuncAbbr.Connection = (OleDbConnection)connection;
                        cmdGetPosFuncByFuncAbbr.Transaction = (OleDbTransaction)transaction;
                        cmdGetPosFuncByFuncAbbr.Parameters["POSID"].Value = sID;
                        cmdGetPosFuncByFuncAbbr.Parameters["ABBREVIATION"].Value = sFuncAbbr;
                        dbReader = cmdGetPosFuncByFuncAbbr.ExecuteReader();
                    }
                    else
                    {
                        cmdGetDevFuncByFuncAbbr.Connection = (OleDbConnection)connection;
                        cmdGetDevFuncByFuncAbbr.Transaction = (OleDbTransaction)transaction;
                        // Values are assigned by name, but binding is positional: this command
                        // declares ABBREVIATION before DEVID to match its resource SQL, the
                        // reverse of the position query.
                        cmdGetDevFuncByFuncAbbr.Parameters["DEVID"].Value = sID;
                        cmdGetDevFuncByFuncAbbr.Parameters["ABBREVIATION"].Value = sFuncAbbr;
                        dbReader = cmdGetDevFuncByFuncAbbr.ExecuteReader();

                    }
                    if (dbReader != null)
                    {
                        // Only the first row is read; further matches under the same ID and
                        // abbreviation are ignored.
                        if (dbReader.Read())
                        {
                            // sField names the column to return. The position query selects only
                            // CHANNELNUMBER and FUNCCODE, so any other name fails there and the
                            // catch turns it into 0.
                            functionCode = ReadDb.GetInt32(dbReader, sField);
                        }
                    }
                }
                return functionCode;
            }
            catch
            {
                return 0;
            }
            finally
            {
                // Runs on every exit path, including the return from catch, so the reader is
                // closed and the shared connection is free for the next command.
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Returns the FUNCCODE of the function with the given channel number under a position
        /// (bPos true) or a device. It returns 0 when nothing matches or the query fails. Unlike
        /// the abbreviation lookup, sID is not checked before the query runs.
        /// </summary>
        public int GetFunctionByChannelNumber(bool bPos, string sID, int channelNumber, IDbConnection connection, IDbTransaction transaction)
        {
            IDataReader dbReader = null;
            try
            {
                int functionCode = 0;
                if (bPos)
                {
                    cmdGetPosFuncByChannelNumber.Connection = (OleDbConnection)connection;
                    cmdGetPosFuncByChannelNumber.Transaction = (OleDbTransaction)transaction;
                    cmdGetPosFuncByChannelNumber.Parameters["POSID"].Value = sID;
                    cmdGetPosFuncByChannelNumber.Parameters["CHANNELNUMBER"].Value = channelNumber;
                    dbReader = cmdGetPosFuncByChannelNumber.ExecuteReader();
                }
                else
                {
                    cmdGetDevFuncByChannelNumber.Connection = (OleDbConnection)connection;
                    cmdGetDevFuncByChannelNumber.Transaction = (OleDbTransaction)transaction;
                    cmdGetDevFuncByChannelNumber.Parameters["DEVID"].Value = sID;
                    cmdGetDevFuncByChannelNumber.Parameters["CHANNELNUMBER"].Value = channelNumber;
                    dbReader = cmdGetDevFuncByChannelNumber.ExecuteReader();
                }
                // Only the first row is used; any further rows with the same channel number are
                // ignored.
                if (dbReader.Read())
                {
                    functionCode = ReadDb.GetInt32(dbReader, "FUNCCODE");
                }
                return functionCode;
            }
            catch
            {
                return 0;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Proposes the next channel number for a position (bPos true) or a device: the highest
        /// existing CHANNELNUMBER plus one. For example, if the functions under a position use
        /// channels 1, 2 and 7, MAXCHANNEL is 7 and the result is 8. Gaps below the maximum are
        /// never reused. Any failure returns 1.
        /// </summary>
        public int GetNextChannelNumber(bool bPos, string sID, IDbConnection connection, IDbTransaction transaction)
        {
            IDataReader dbReader = null;
            // Starting value, returned as it stands when the reader has no row.
            int nextChannelNumber = 1;
            try
            {
                if (bPos)
                {
                    cmdGetMaxPosChannelNumber.Connection = (OleDbConnection)connection;
                    cmdGetMaxPosChannelNumber.Transaction = (OleDbTransaction)transaction;
                    cmdGetMaxPosChannelNumber.Parameters["POSID"].Value = sID;
                    dbReader = cmdGetMaxPosChannelNumber.ExecuteReader();
                }
                else
                {
                    cmdGetMaxDevChannelNumber.Connection = (OleDbConnection)connection;
                    cmdGetMaxDevChannelNumber.Transaction = (OleDbTransaction)transaction;
                    cmdGetMaxDevChannelNumber.Parameters["DEVID"].Value = sID;
                    dbReader = cmdGetMaxDevChannelNumber.ExecuteReader();
                }
                if (dbReader.Read())
                {
                    // MAX over no matching rows still returns one row holding NULL. What
                    // ReadDb.GetInt32 gives for that NULL then decides the result, and if it
                    // throws, the catch returns 1.
                    nextChannelNumber = ReadDb.GetInt32(dbReader, "MAXCHANNEL") + 1;
                }
                return nextChannelNumber;
            }
            catch
            {
                // The error path always yields 1, whatever was read before the exception.
                nextChannelNumber = 1;
                return nextChannelNumber;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Shorthand that loads an active, non-template function; it is the same as passing
        /// funcTemplate false and notActive false.
        /// </summary>
        public InstrumentFunction GetFunctionData(InstrumentFunction instruFunc, IDbConnection connection, IDbTransaction transaction)
        {
            return GetFunctionData(instruFunc, false, false, connection, transaction);
        }

        /// <summary>
        /// Fills instruFunc, which must be a PelbeRia carrying its FunCode, with the stored data
        /// for that function and returns it. The base row comes from one of three queries chosen by
        /// the flags. funcTemplate takes priority over notActive; notActive false uses the
        /// active-only query, and true uses the query over all functions. Entities, additional
        /// data, scale data and document links follow in that order. ReadFunctionAditionalData
        /// receives the data basket the base read filled, so it must come after it.
        /// InvalidInstrumentDataException is rethrown; any other exception yields null.
        /// </summary>
        public InstrumentFunction GetFunctionData(InstrumentFunction instruFunc, bool funcTemplate, bool notActive, IDbConnection connection, IDbTransaction transaction)
        {
            // The cast throws for any other InstrumentFunction type. Because it sits before the
            // try, that exception reaches the caller instead of becoming null.
            PelbeRia bxInstruFunc = (PelbeRia)instruFunc;
            // Collects the transfer type, polynomial degree, error reference side and error type
            // from the base row for ReadFunctionAditionalData.
            TemporaryDataBasket dataBasket = new TemporaryDataBasket();

            try
            {
                // DbIOInstrument keeps the transaction as its own state for the calls below; the
                // finally block clears it on every exit.
                DbIOInstrument.SetTransaction(transaction);
                OleDbParameterCollection Parameters;

                // All four commands that may run here are handed to Helpers.ClearParameters before
                // any value is set, because the same command objects are reused by earlier calls.
                Parameters = cmdSelectInstrumentBaseDataActive.Parameters;
                Helpers.ClearParameters(ref Parameters);
                Parameters = cmdSelectInstrumentBaseDataAll.Parameters;
                Helpers.ClearParameters(ref Parameters);
                Parameters = cmdGetFuncTemplate.Parameters;
                Helpers.ClearParameters(ref Parameters);
                Parameters = cmdSelectEntities.Parameters;
                Helpers.ClearParameters(ref Parameters);

                // Template read. ReadFunctionBaseData also skips the user fields whenever the
                // row's TEMPLATE flag is set.
                if (funcTemplate)
                {
                    cmdGetFuncTemplate.Connection = (OleDbConnection)connection;
                    cmdGetFuncTemplate.Transaction = (OleDbTransaction)transaction;
                    cmdGetFuncTemplate.Parameters["FUNCCODE"].Value = bxInstruFunc.FunCode;
                    // ReadFunctionBaseData closes the reader itself, so the next command can run
                    // on the same connection.
                    this.ReadFunctionBaseData(cmdGetFuncTemplate.ExecuteReader(), ref bxInstruFunc, ref dataBasket);
                }
                else if (!notActive)
                {
                    cmdSelectInstrumentBaseDataActive.Connection = (OleDbConnection)connection;
                    cmdSelectInstrumentBaseDataActive.Transaction = (OleDbTransaction)transaction;
                    cmdSelectInstrumentBaseDataActive.Parameters["FUNCCODE"].Value = bxInstruFunc.FunCode;
                    this.ReadFunctionBaseData(cmdSelectInstrumentBaseDataActive.ExecuteReader(), ref bxInstruFunc, ref dataBasket);
                }
                else
                {
                    cmdSelectInstrumentBaseDataAll.Connection = (OleDbConnection)connection;
                    cmdSelectInstrumentBaseDataAll.Transaction = (OleDbTransaction)transaction;
                    cmdSelectInstrumentBaseDataAll.Parameters["FUNCCODE"].Value = bxInstruFunc.FunCode;
                    this.ReadFunctionBaseData(cmdSelectInstrumentBaseDataAll.ExecuteReader(), ref bxInstruFunc, ref dataBasket);
                }


                cmdSelectEntities.Connection = (OleDbConnection)connection;
                cmdSelectEntities.Transaction = (OleDbTransaction)transaction;
                cmdSelectEntities.Parameters["FUNCCODE"].Value = bxInstruFunc.FunCode;
                // Entities are read whichever base query ran; the rounding mode
                // Value.UseAwayFromZeroRounding is passed through unchanged.
                this.DbIOInstrument.GetEntities(cmdSelectEntities.ExecuteReader(), bxInstruFunc, connection, Value.UseAwayFromZeroRounding);

                // ReadFunctionAditionalData takes a ref InstrumentFunction, so the Aldero object
                // goes through the base-typed variable and is cast back afterwards.
                instruFunc = bxInstruFunc;
                this.DbIOInstrument.ReadFunctionAditionalData(false, 0, ref instruFunc, ref dataBasket, connection);
                bxInstruFunc = (PelbeRia)instruFunc;

                // Scale data is queried only for the scale-calibration event class, which comes
                // from the base row read above.
                if (bxInstruFunc.EventClass == ValtaRa.Constants.EventClasses.SCALE_CALIBRATION)
                {
                    Parameters = cmdSelectScaleData.Parameters;
                    Helpers.ClearParameters(ref Parameters);
                    cmdSelectScaleData.Connection = (OleDbConnection)connection;
                    cmdSelectScaleData.Transaction = (OleDbTransaction)transaction;
                    cmdSelectScaleData.Parameters["FUNCCODE"].Value = bxInstruFunc.FunCode;
                    this.DbIOInstrument.GetScaleData(cmdSelectScaleData.ExecuteReader(), bxInstruFunc);
                }

                // Replaces whatever InstrumentDocumentLinks held before with the list read for
                // this FunCode, using the same transaction.
                bxInstruFunc.InstrumentDocumentLinks = DbIOGeneralExt.GetDocumentList(bxInstruFunc.FunCode, 3, connection, transaction);
                return bxInstruFunc;
            }
            catch (System.Exception ex)
            {
                // Invalid data is reported to the caller. Every other failure, including a
                // database error, becomes a null result, which callers such as GetInstruFuncList
                // pass on.
                if (ex is ValtaRa.Exceptions.InvalidInstrumentDataException)
                {
                    throw;
                }
                else
                {
                    return null;
                }
            }
            finally
            {
                // Cleared even when an exception escapes, so DbIOInstrument does not keep a
                // transaction that the caller may later commit or roll back.
                this.DbIOInstrument.SetTransaction(null);
            }
        }

        /// <summary>
        /// Copies the first row of dbReader into instruFun and dataBasket, then closes the reader
        /// whether or not the copy succeeded. An empty reader leaves both untouched. There is no
        /// outer catch, so a failure outside the guarded fields propagates; in GetFunctionData that
        /// means a null result.
        /// </summary>
        public void ReadFunctionBaseData(IDataReader dbReader, ref PelbeRia instruFun, ref ValtaRa.TemporaryDataBasket dataBasket)
        {
            try
            {
                // Set from the row's TEMPLATE column; when it is true, the user-defined text and
                // check fields are left unchanged.
                bool uniFlow = false;
                if (dbReader.Read())
                {
                    // A non-null POSCODE takes the position path: PositionID comes from POSID, and
                    // DeviceID from POSDEVID when that column is not null.
                    if (!ReadDb.IsNull(dbReader, "POSCODE"))
                    {
                        if (!ReadDb.IsNull(dbReader, "POSID"))
                        {
                            instruFun.PositionID = ReadDb.GetString(dbReader, "POSID");
                        }
                        if (!ReadDb.IsNull(dbReader, "POSDEVID"))
                        {
                            instruFun.DeviceID = ReadDb.GetString(dbReader, "POSDEVID");
                        }
                    }
                    else if (ReadDb.IsNull(dbReader, "POSCODE") && !ReadDb.IsNull(dbReader, "DEVCODE"))
                    {
                        // Reached only for a row with null POSCODE and non-null DEVCODE; a row
                        // with both null sets neither ID.
                        if (!ReadDb.IsNull(dbReader, "DEVID"))
                        {
                            instruFun.DeviceID = ReadDb.GetString(dbReader, "DEVID");
                        }
                    }
                    if (ReadDb.GetBool(dbReader, "TEMPLATE"))
                    {
                        uniFlow = true;
                    }
                    instruFun.Name = ReadDb.GetString(dbReader, "NAME");
                    instruFun.Abbrn = ReadDb.GetString(dbReader, "ABBREVIATION");
                    // Stored codes are cast to the enums without range checks, so an unknown code
                    // becomes an undefined enum value rather than an error.
                    instruFun.EventClass = (ValtaRa.Constants.EventClasses)ReadDb.GetInt32(dbReader, "EVENTCLASSCODE");

                    try
                    {
                        // Any exception while reading the formula code falls back to RESULTS
                        // instead of aborting the whole read.
                        instruFun.RepeatabilityFormula = (ValtaRa.Constants.RepeatabilityFormula)ReadDb.GetInt32(dbReader, "REPEATABILITYFORMULACODE");
                    }
                    catch
                    {
                        instruFun.RepeatabilityFormula = Constants.RepeatabilityFormula.RESULTS;
                    }
                    instruFun.ChannelNumber = ReadDb.GetInt32(dbReader, "CHANNELNUMBER");
                    dataBasket.Type = (ValtaRa.Constants.TrFunTypes)ReadDb.GetInt32(dbReader, "TRANSFCODE");
                    dataBasket.PolyDegree = (ValtaRa.Constants.PolyDegrees)ReadDb.GetInt32(dbReader, "POLYDEGREECODE");
                    try
                    {
                        // Fallback chain for the error reference side. REFERENCESIDECODE is used
                        // when present, and NULL gives INPUT. If reading it throws, the boolean
                        // OUTPUTERR decides: true gives INPUT and false gives OUTPUT. If that also
                        // throws, the result is INPUT.
                        if (!ReadDb.IsNull(dbReader, "REFERENCESIDECODE"))
                        {
                            dataBasket.ErrorReferenceSide = (ValtaRa.ErrCalculation.ReferenceSides)ReadDb.GetInt32(dbReader, "REFERENCESIDECODE");
                        }
                        else
                        {
                            dataBasket.ErrorReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.INPUT;
                        }
                    }
                    catch
                    {
                        try
                        {
                            if (ReadDb.GetBool(dbReader, "OUTPUTERR"))
                            {
                                dataBasket.ErrorReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.INPUT;
                            }
                            else
                            {
                                dataBasket.ErrorReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT;
                            }
                        }
                        catch
                        {
                            dataBasket.ErrorReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.INPUT;
                        }
                    }
                    // Read without any fallback, so an exception here skips the remaining fields
                    // of the row and propagates.
                    dataBasket.DispErrType = (ValtaRa.Constants.MeasErrorTypes)ReadDb.GetInt32(dbReader, "ERRORTYPECODE");
                    instruFun.InstrumentNote = ReadDb.GetString(dbReader, "NOTE");
                    instruFun.InstrumentCalcCount = ReadDb.GetInt32(dbReader, "CALCNT");
                    instruFun.InitCalcCount = ReadDb.GetInt32(dbReader, "INITCCNT");


                    // For templates (TEMPLATE true) the user fields are skipped and keep whatever
                    // instruFun already held.
                    if (!uniFlow)
                    {
                        // A failure on any user field is swallowed and stops the rest. For
                        // example, if reading UFTEXT3 throws, UFTEXT1 and UFTEXT2 are set, but
                        // UFTEXT3 through UFBOOLEAN5 keep their old values.
                        try
                        {
                            instruFun.InstrumentUFText1 = ReadDb.GetString(dbReader, "UFTEXT1");
                            instruFun.InstrumentUFText2 = ReadDb.GetString(dbReader, "UFTEXT2");
                            instruFun.InstrumentUFText3 = ReadDb.GetString(dbReader, "UFTEXT3");
                            instruFun.InstrumentUFText4 = ReadDb.GetString(dbReader, "UFTEXT4");
                            instruFun.InstrumentUFText5 = ReadDb.GetString(dbReader, "UFTEXT5");
                            instruFun.InstrumentUFCheck1 = ReadDb.GetBool(dbReader, "UFBOOLEAN1");
                            instruFun.InstrumentUFCheck2 = ReadDb.GetBool(dbReader, "UFBOOLEAN2");
                            instruFun.InstrumentUFCheck3 = ReadDb.GetBool(dbReader, "UFBOOLEAN3");
                            instruFun.InstrumentUFCheck4 = ReadDb.GetBool(dbReader, "UFBOOLEAN4");
                            instruFun.InstrumentUFCheck5 = ReadDb.GetBool(dbReader, "UFBOOLEAN5");
                        }
                        catch
                        {
                        }
                    }
                }
            }
            finally
            {
                // Closes the reader even when an exception propagates, since this method has no
                // catch.
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Writes instruFunc to FUNC row funcCode, then upserts its input, output and supply
        /// entities, its scale data and any user-defined transfer points. The steps run in a fixed
        /// order on the caller's transaction: base columns, then name and user fields depending on
        /// SaveSource, then counters and note, categories, entities, scale and transfer points. Any
        /// exception returns false after earlier statements have already executed, so the caller
        /// decides whether to commit. NewMeasUnits receives the units the entity writes report as
        /// new.
        /// </summary>
        public bool UpdateFunction(ValtaRa.Constants.SaveSources SaveSource, ValtaRa.InstrumentFunction instruFunc, int funcCode, ref System.Collections.ArrayList NewMeasUnits, IDbConnection connection, IDbTransaction transaction)
        {
            OleDbParameterCollection Parameters = cmdUpdateFunction.Parameters;
            // Runs before the try, so an exception here reaches the caller instead of becoming
            // false.
            Helpers.ClearParameters(ref Parameters);
            try
            {
                cmdUpdateFunction.Connection = (OleDbConnection)connection;
                cmdUpdateFunction.Transaction = (OleDbTransaction)transaction;
                cmdUpdateFunction.Parameters["FUNCCODE"].Value = funcCode;
                // Local clock time is stored, and STATUS is always written as 0.
                cmdUpdateFunction.Parameters["LASTMODIFYTIME"].Value = System.DateTime.Now;
                cmdUpdateFunction.Parameters["STATUS"].Value = 0;
                cmdUpdateFunction.Parameters["EVENTCLASSCODE"].Value = (int)instruFunc.EventClass;
                // Without a Relationship, the TRANSFCODE column is set to NULL.
                if (instruFunc.Relationship != null)
                {
                    cmdUpdateFunction.Parameters["TRANSFCODE"].Value = (int)instruFunc.Relationship.TrFunType;
                }
                else
                {
                    cmdUpdateFunction.Parameters["TRANSFCODE"].Value = System.DBNull.Value;
                }
                // Switch functions store no polynomial degree. Every other function is stored with
                // PolyDegrees.First, regardless of any degree read into the data basket earlier.
                if (!instruFunc.IsSwitch())
                {
                    cmdUpdateFunction.Parameters["POLYDEGREECODE"].Value = Constants.PolyDegrees.First;
                }
                else
                {
                    cmdUpdateFunction.Parameters["POLYDEGREECODE"].Value = System.DBNull.Value;
                }
                // Set and reset values are written only when Output is an IOBlockState. For other
                // outputs, these four parameters stay as Helpers.ClearParameters left them.
                if (instruFunc.Output as ValtaRa.IOBlockState != null)
                {
                    if ((instruFunc.Output as ValtaRa.IOBlockState).SetPoint.IsIllegalValue)
                    {
                        cmdUpdateFunction.Parameters["SWSETPOINT"].Value = System.DBNull.Value;
                    }
                    else
                    {
                        cmdUpdateFunction.Parameters["SWSETPOINT"].Value = (instruFunc.Output as ValtaRa.IOBlockState).SetPoint.Reading;
                    }
                    cmdUpdateFunction.Parameters["SWSETACTION"].Value = (instruFunc.Output as ValtaRa.IOBlockState).SetState;
                    if ((instruFunc.Output as ValtaRa.IOBlockState).ReSetPoint.IsIllegalValue)
                    {
                        cmdUpdateFunction.Parameters["SWRESETPOINT"].Value = System.DBNull.Value;
                    }
                    else
                    {
                        cmdUpdateFunction.Parameters["SWRESETPOINT"].Value = (instruFunc.Output as ValtaRa.IOBlockState).ReSetPoint.Reading;
                    }
                    // The dead band is the set point minus the reset point and needs both. For
                    // example, set 10.0 and reset 8.5 store 1.5, while an illegal value on either
                    // side stores NULL. The difference is not made absolute, so a reset point
                    // above the set point stores a negative band.
                    if (((instruFunc.Output as ValtaRa.IOBlockState).SetPoint.IsIllegalValue || (instruFunc.Output as ValtaRa.IOBlockState).ReSetPoint.IsIllegalValue))
                    {
                        cmdUpdateFunction.Parameters["SWDEADBAND"].Value = System.DBNull.Value;
                    }
                    else
                    {
                        cmdUpdateFunction.Parameters["SWDEADBAND"].Value = (instruFunc.Output as ValtaRa.IOBlockState).SetPoint.Reading - (instruFunc.Output as ValtaRa.IOBlockState).ReSetPoint.Reading;
                    }
                }

                cmdUpdateFunction.ExecuteNonQuery();

                // Name, abbreviation, user fields and repeatability formula are written only for
                // the listed sources, and for Undefined only when AppSettings.SwitchPosAndFunc is
                // set. Any other SaveSource leaves those columns untouched.
                switch (SaveSource)
                {
                    case ValtaRa.Constants.SaveSources.DialogEvent:
                    case ValtaRa.Constants.SaveSources.TaskEvent:
                    case ValtaRa.Constants.SaveSources.DialogInitCalCount:
                    case ValtaRa.Constants.SaveSources.DialogLoaded:
                    case ValtaRa.Constants.SaveSources.Undefined:
                    case ValtaRa.Constants.SaveSources.DialogStatisticsLoaded:
                        {
                            if (SaveSource == ValtaRa.Constants.SaveSources.Undefined && !instruFunc.AppSettings.SwitchPosAndFunc)
                            {
                                // Leaves only the switch; the counter, category and entity steps
                                // below still run.
                                break;
                            }
                            Parameters = cmdUpdateFunctionFromPDA.Parameters;
                            Helpers.ClearParameters(ref Parameters);
                            cmdUpdateFunctionFromPDA.Connection = (OleDbConnection)connection;
                            cmdUpdateFunctionFromPDA.Transaction = (OleDbTransaction)transaction;
                            cmdUpdateFunctionFromPDA.Parameters["FUNCCODE"].Value = funcCode;
                            // An empty name or abbreviation is stored as NULL. By contrast, an
                            // empty user text below is stored as an empty string, and only null
                            // becomes NULL.
                            if (instruFunc.Name != null && instruFunc.Name.Length > 0)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["NAME"].Value = instruFunc.Name;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["NAME"].Value = System.DBNull.Value;
                            }
                            if (instruFunc.Abbrn != null && instruFunc.Abbrn.Length > 0)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["ABBREVIATION"].Value = instruFunc.Abbrn;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["ABBREVIATION"].Value = System.DBNull.Value;
                            }
                            if (instruFunc.InstrumentUFText1 == null)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT1"].Value = System.DBNull.Value;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT1"].Value = instruFunc.InstrumentUFText1;
                            }
                            if (instruFunc.InstrumentUFText2 == null)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT2"].Value = System.DBNull.Value;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT2"].Value = instruFunc.InstrumentUFText2;
                            }
                            if (instruFunc.InstrumentUFText3 == null)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT3"].Value = System.DBNull.Value;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT3"].Value = instruFunc.InstrumentUFText3;
                            }
                            if (instruFunc.InstrumentUFText4 == null)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT4"].Value = System.DBNull.Value;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT4"].Value = instruFunc.InstrumentUFText4;
                            }
                            if (instruFunc.InstrumentUFText5 == null)
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT5"].Value = System.DBNull.Value;
                            }
                            else
                            {
                                cmdUpdateFunctionFromPDA.Parameters["UFTEXT5"].Value = instruFunc.InstrumentUFText5;
                            }
                            cmdUpdateFunctionFromPDA.Parameters["UFBOOLEAN1"].Value = instruFunc.InstrumentUFCheck1;
                            cmdUpdateFunctionFromPDA.Parameters["UFBOOLEAN2"].Value = instruFunc.InstrumentUFCheck2;
                            cmdUpdateFunctionFromPDA.Parameters["UFBOOLEAN3"].Value = instruFunc.InstrumentUFCheck3;
                            cmdUpdateFunctionFromPDA.Parameters["UFBOOLEAN4"].Value = instruFunc.InstrumentUFCheck4;
                            cmdUpdateFunctionFromPDA.Parameters["UFBOOLEAN5"].Value = instruFunc.InstrumentUFCheck5;
                            // The formula enum is stored as its integer code, matching the cast
                            // back in ReadFunctionBaseData.
                            cmdUpdateFunctionFromPDA.Parameters["REPEATABILITYFORMULACODE"].Value = (int)instruFunc.RepeatabilityFormula;
                            cmdUpdateFunctionFromPDA.ExecuteNonQuery();
                            break;
                        }
                }
                // Counters and the note are only written for PelbeRia instances.
                if (instruFunc as PelbeRia != null)
                {
                    Parameters = cmdUpdateBxFunction.Parameters;
                    Helpers.ClearParameters(ref Parameters);
                    cmdUpdateBxFunction.Connection = (OleDbConnection)connection;
                    cmdUpdateBxFunction.Transaction = (OleDbTransaction)transaction;
                    cmdUpdateBxFunction.Parameters["FUNCCODE"].Value = funcCode;
                    cmdUpdateBxFunction.Parameters["INITCCNT"].Value = (instruFunc as PelbeRia).InitCalcCount;
                    cmdUpdateBxFunction.Parameters["CALCNT"].Value = (instruFunc as PelbeRia).InstrumentCalcCount;
                    if ((instruFunc as PelbeRia).InstrumentNote != null && (instruFunc as PelbeRia).InstrumentNote.Length > 0)
                    {
                        cmdUpdateBxFunction.Parameters["NOTE"].Value = (instruFunc as PelbeRia).InstrumentNote;
                    }
                    else
                    {
                        cmdUpdateBxFunction.Parameters["NOTE"].Value = System.DBNull.Value;
                    }
                    cmdUpdateBxFunction.ExecuteNonQuery();
                }
                // Runs before the entity writes, so they see any categories it sets on instruFunc.
                DbIOInstrument.DetermineCategoriesIfUndefined(instruFunc);
                // Holds the measurement unit each entity write reports as new. It is reset before
                // each write so that one unit is never added twice.
                object tmpNewMeasUnit = null;
                // Upsert: the entity row is updated when one already exists for this function and
                // role, and inserted otherwise. A failed existence check counts as missing and
                // leads to an insert. Input is read without a null check, so a function without
                // Input throws here and the method returns false.
                if (this.EntityExists(funcCode, (int)instruFunc.Input.Role, connection, transaction))
                {
                    this.DbIOInstrument.UpdateEntity(SaveSource, instruFunc.Input, funcCode, ref tmpNewMeasUnit, connection, transaction);
                }
                else
                {
                    this.DbIOInstrument.InsertIntoEntity(instruFunc.Input, funcCode, ref tmpNewMeasUnit, connection, transaction);
                }
                // A new unit from the input is collected only when the input is not an
                // IOBlockCheckList; units from output and supply have no such filter.
                if (!(instruFunc.Input as ValtaRa.IOBlockCheckList != null))
                {
                    if (tmpNewMeasUnit != null)
                    {
                        NewMeasUnits.Add(tmpNewMeasUnit);
                    }
                }
                tmpNewMeasUnit = null;
                // SEC02: Sichere Behandlung der Ausgangsgröße nur, wenn auch eine Ausgangsgröße existiert.
                if (instruFunc.Output != null)
                {
                    if (this.EntityExists(funcCode, (int)instruFunc.Output.Role, connection, transaction))
                    {
                        this.DbIOInstrument.UpdateEntity(SaveSource, instruFunc.Output, funcCode, ref tmpNewMeasUnit, connection, transaction);
                    }
                    else
                    {
                        this.DbIOInstrument.InsertIntoEntity(instruFunc.Output, funcCode, ref tmpNewMeasUnit, connection, transaction);
                    }
                }
                // Sits outside the null check. With no Output, tmpNewMeasUnit is still null from
                // the reset above, so nothing is added.
                if (tmpNewMeasUnit != null)
                {
                    NewMeasUnits.Add(tmpNewMeasUnit);
                }
                tmpNewMeasUnit = null;
                if (instruFunc.Supply != null)
                {
                    if (this.EntityExists(funcCode, (int)instruFunc.Supply.Role, connection, transaction))
                    {
                        this.DbIOInstrument.UpdateEntity(SaveSource, instruFunc.Supply, funcCode, ref tmpNewMeasUnit, connection, transaction);
                    }
                    else
                    {
                        this.DbIOInstrument.InsertIntoEntity(instruFunc.Supply, funcCode, ref tmpNewMeasUnit, connection, transaction);
                    }
                    if (tmpNewMeasUnit != null)
                    {
                        NewMeasUnits.Add(tmpNewMeasUnit);
                    }
                }
                // Scale settings are saved for any function IsScale reports, whereas
                // GetFunctionData reads them back only for the scale-calibration event class.
                if (instruFunc.IsScale())
                {
                    this.DbIOInstrument.UpdateFuncScale(SaveSource, instruFunc.ScaleInstrument, funcCode, connection, transaction);
                }
                // If a UserDefined relationship is not a TrUserDefinedCalPoints, the as-cast gives
                // null and reading TransferFunctionPoints throws, so the method returns false.
                if (instruFunc.Relationship != null && instruFunc.Relationship.TrFunType == ValtaRa.Constants.TrFunTypes.UserDefined)
                {
                    this.DbIOInstrument.SaveUserDefinedTransferFunctionPoints(funcCode, (instruFunc.Relationship as ValtaRa.TrUserDefinedCalPoints).TransferFunctionPoints, connection, transaction);
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Runs the resource joint query with funcCode in both parameters. With bPos true it
        /// returns DEVFUNCCODE from the first row, otherwise POSFUNCCODE. No row or any error
        /// yields 0.
        /// </summary>
        public int GetInstalledFunctionCode(bool bPos, int funcCode, IDbConnection connection, IDbTransaction transaction)
        {
            IDataReader dbReader = null;
            try
            {
                int instFunCode = 0;
                cmdGetFunctionJoint.Connection = (OleDbConnection)connection;
                cmdGetFunctionJoint.Transaction = (OleDbTransaction)transaction;
                cmdGetFunctionJoint.Parameters["POSFUNCCODE"].Value = funcCode;
                cmdGetFunctionJoint.Parameters["DEVFUNCCODE"].Value = funcCode;
                dbReader = cmdGetFunctionJoint.ExecuteReader();
                if (dbReader.Read())
                {
                    if (bPos)
                    {
                        instFunCode = ReadDb.GetInt32(dbReader, "DEVFUNCCODE");
                    }
                    else
                    {
                        instFunCode = ReadDb.GetInt32(dbReader, "POSFUNCCODE");
                    }
                }
                return instFunCode;
            }
            catch
            {
                return 0;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Removes the JOINT rows that link posFuncCode and devFuncCode. Errors are swallowed and
        /// nothing is returned, so a caller cannot tell whether a row was deleted.
        /// </summary>
        public void DeleteJoint(int posFuncCode, int devFuncCode, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                cmdDeleteJoint.Connection = (OleDbConnection)connection;
                cmdDeleteJoint.Transaction = (OleDbTransaction)transaction;
                cmdDeleteJoint.Parameters["POSFUNCCODE"].Value = posFuncCode;
                cmdDeleteJoint.Parameters["DEVFUNCCODE"].Value = devFuncCode;
                // ExecuteScalar runs the DELETE and its result is discarded, so the affected-row
                // count that DeleteDeviceJoint returns is not available here.
                cmdDeleteJoint.ExecuteScalar();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Removes every JOINT row for the device function and returns how many were deleted; 0
        /// means either no rows or a failure.
        /// </summary>
        public int DeleteDeviceJoint(int devFuncCode, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                cmdDeleteDevJoint.Connection = (OleDbConnection)connection;
                cmdDeleteDevJoint.Transaction = (OleDbTransaction)transaction;
                cmdDeleteDevJoint.Parameters["DEVFUNCCODE"].Value = devFuncCode;
                return cmdDeleteDevJoint.ExecuteNonQuery();
            }
            catch
            {
                return 0;
            }
        }

        /// <summary>
        /// Inserts a joint with JOINTSTATUS 1 and the current local time between a position code
        /// and a device code. It then calls RemoveDeviceAccessibility followed by
        /// InheritDevicePositionAccessibility. Returns true only if all three steps succeed; if an
        /// accessibility step throws, the insert has already run within the transaction and false
        /// is returned.
        /// </summary>
        public bool AddPosDevJoint(int posCode, int devCode, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                cmdAddPosDevJoint.Connection = (OleDbConnection)connection;
                cmdAddPosDevJoint.Transaction = (OleDbTransaction)transaction;
                cmdAddPosDevJoint.Parameters["POSCODE"].Value = posCode;
                cmdAddPosDevJoint.Parameters["DEVCODE"].Value = devCode;
                cmdAddPosDevJoint.Parameters["JOINTTIME"].Value = System.DateTime.Now;
                // No duplicate check is made here, so adding the same pair twice relies on the
                // database to accept or reject it.
                cmdAddPosDevJoint.ExecuteScalar();
                DbIOInstrument.RemoveDeviceAccessibility(devCode, connection, transaction);
                DbIOInstrument.InheritDevicePositionAccessibility(posCode, devCode, connection, transaction);
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// True when at least one JOINT row links the position with POSID posID to the device with
        /// DEVID devID, whatever its JOINTSTATUS; false on no row or on error.
        /// </summary>
        public bool IsJointedPosDev(string posID, string devID, IDbConnection connection, IDbTransaction transaction)
        {
            IDataReader dbReader = null;
            try
            {
                cmdGetJoint.Connection = (OleDbConnection)connection;
                cmdGetJoint.Transaction = (OleDbTransaction)transaction;
                cmdGetJoint.Parameters["POSID"].Value = posID;
                cmdGetJoint.Parameters["DEVID"].Value = devID;
                dbReader = cmdGetJoint.ExecuteReader();
                if (dbReader.Read())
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
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Collects the FUNCCODE of every function under a position (bPos true) or a device whose
        /// abbreviation matches funcID under SQL LIKE. A null or empty funcID becomes "%", which
        /// matches every non-NULL abbreviation; a funcID containing % or _ acts as a pattern as it
        /// stands. Returns an empty list when nothing matches and null on error.
        /// </summary>
        public System.Collections.ArrayList GetFuncCodesByID(bool bPos, string sID, string funcID, IDbConnection connection, IDbTransaction transaction)
        {
            System.Collections.ArrayList list = new System.Collections.ArrayList();
            IDataReader dbReader = null;
            try
            {
                if (bPos)
                {
                    cmdGetFuncByPosID.Connection = (OleDbConnection)connection;
                    cmdGetFuncByPosID.Transaction = (OleDbTransaction)transaction;
                    cmdGetFuncByPosID.Parameters["POSID"].Value = sID;
                    if (!string.IsNullOrEmpty(funcID))
                    {
                        cmdGetFuncByPosID.Parameters["ABBREVIATION"].Value = funcID;
                    }
                    else
                    {
                        cmdGetFuncByPosID.Parameters["ABBREVIATION"].Value = "%";
                    }
                    dbReader = cmdGetFuncByPosID.ExecuteReader();
                }
                else
                {
                    cmdGetFuncByDevID.Connection = (OleDbConnection)connection;
                    cmdGetFuncByDevID.Transaction = (OleDbTransaction)transaction;
                    cmdGetFuncByDevID.Parameters["DEVID"].Value = sID;
                    if (!string.IsNullOrEmpty(funcID))
                    {
                        cmdGetFuncByDevID.Parameters["ABBREVIATION"].Value = funcID;
                    }
                    else
                    {
                        cmdGetFuncByDevID.Parameters["ABBREVIATION"].Value = "%";
                    }
                    dbReader = cmdGetFuncByDevID.ExecuteReader();
                }
                while (dbReader.Read())
                {
                    // Codes go into the untyped ArrayList as boxed int values.
                    list.Add(ReadDb.GetInt32(dbReader, "FUNCCODE"));
                }
                return list;
            }
            catch
            {
                return null;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// For a position code (bPos true), lists the DEVCODE of each device jointed to it;
        /// otherwise lists the POSCODE of each position jointed to the device code. The queries
        /// already exclude joints whose other side is NULL. Returns an empty list when none qualify
        /// and null on error.
        /// </summary>
        public System.Collections.ArrayList GetInstalledDevPosCode(bool bPos, int Code, IDbConnection connection, IDbTransaction transaction)
        {
            IDataReader dbReader = null;
            try
            {
                System.Collections.ArrayList posDevCodes = new System.Collections.ArrayList();
                if (bPos)
                {
                    cmdGetPosDevJoint.Connection = (OleDbConnection)connection;
                    cmdGetPosDevJoint.Transaction = (OleDbTransaction)transaction;
                    cmdGetPosDevJoint.Parameters["POSCODE"].Value = Code;
                    dbReader = cmdGetPosDevJoint.ExecuteReader();
                }
                else
                {
                    cmdGetDevPosJoint.Connection = (OleDbConnection)connection;
                    cmdGetDevPosJoint.Transaction = (OleDbTransaction)transaction;
                    cmdGetDevPosJoint.Parameters["DEVCODE"].Value = Code;
                    dbReader = cmdGetDevPosJoint.ExecuteReader();
                }
                while (dbReader.Read())
                {
                    // Only status 1 counts. A joint row with any other status is invisible here,
                    // although IsJointedPosDev still reports it.
                    if (ReadDb.GetInt32(dbReader, "JOINTSTATUS") == 1)
                    {
                        if (bPos)
                        {
                            posDevCodes.Add(ReadDb.GetInt32(dbReader, "DEVCODE"));
                        }
                        else
                        {
                            posDevCodes.Add(ReadDb.GetInt32(dbReader, "POSCODE"));
                        }
                    }
                }
                return posDevCodes;
            }
            catch
            {
                return null;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Deletes the JOINT rows between posCode and devCode; like DeleteJoint, it swallows errors
        /// and returns no result.
        /// </summary>
        public void DeletePosDevJoint(int posCode, int devCode, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                cmdDeletePosDevJoint.Connection = (OleDbConnection)connection;
                cmdDeletePosDevJoint.Transaction = (OleDbTransaction)transaction;
                cmdDeletePosDevJoint.Parameters["POSCODE"].Value = posCode;
                cmdDeletePosDevJoint.Parameters["DEVCODE"].Value = devCode;
                cmdDeletePosDevJoint.ExecuteScalar();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Loads each function code in array order with the all-functions query (notActive true)
        /// and no transaction, adding each result to a new list. A code whose load fails adds the
        /// null that GetFunctionData returns, and an InvalidInstrumentDataException ends the loop
        /// and propagates. An empty array yields an empty list; a null array throws.
        /// </summary>
        public ValtaRa.InstruFunsList GetInstruFuncList(int[] funcCodeArray, IDbConnection connection)
        {
            ValtaRa.InstruFunsList list = new ValtaRa.InstruFunsList();
            InstrumentFunction instruFunc;
            foreach (int functionCode in funcCodeArray)
            {

                // A fresh PelbeRia per code, so the cast in GetFunctionData succeeds.
                instruFunc = new PelbeRia(functionCode);
                list.Add(this.GetFunctionData(instruFunc, false, true, connection, null));
            }
            return list;
        }

        /// <summary>
        /// Finds the template function code for an abbreviation through DbIOInstrument and loads it
        /// with the template query. A code of 0 means none exists and yields null. Any exception
        /// also yields null, including an InvalidInstrumentDataException rethrown by
        /// GetFunctionData.
        /// </summary>
        public InstrumentFunction GetFuncTemplate(string sFuncAbbr, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                DbIOInstrument.SetTransaction(transaction);
                int functionCode = DbIOInstrument.GetFunctionTemplateByAbbreviation(sFuncAbbr, connection, transaction);
                if (functionCode != 0)
                {
                    InstrumentFunction tmpTemplate = new PelbeRia(functionCode);
                    // GetFunctionData sets and clears the helper's transaction itself, so it is
                    // already null when this returns; the outer finally clears it once more.
                    tmpTemplate = this.GetFunctionData(tmpTemplate, true, false, connection, transaction);
                    return tmpTemplate;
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
                DbIOInstrument.SetTransaction(null);
            }
        }

        /// <summary>
        /// Returns DEVFUNCCODE from the first row the resource query gives for device devID and
        /// position function posFuncCode, or 0 when there is no row or the query fails.
        /// </summary>
        public int GetMatchingDeviceFunction(int posFuncCode, string devID, IDbConnection connection, IDbTransaction transaction)
        {
            int funcCode = 0;
            IDataReader dbReader = null;
            try
            {
                cmdGetMatchingDeviceFunctionCode.Connection = (OleDbConnection)connection;
                cmdGetMatchingDeviceFunctionCode.Transaction = (OleDbTransaction)transaction;
                cmdGetMatchingDeviceFunctionCode.Parameters["DEVID"].Value = devID;
                cmdGetMatchingDeviceFunctionCode.Parameters["POSFUNCCODE"].Value = posFuncCode;
                dbReader = cmdGetMatchingDeviceFunctionCode.ExecuteReader();
                if (dbReader.Read())
                {
                    funcCode = ReadDb.GetInt32(dbReader, "DEVFUNCCODE");
                }
                return funcCode;
            }
            catch
            {
                return 0;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Counts an ENTITY row as present when ExecuteScalar returns non-null. ExecuteScalar
        /// returns null for no rows but DBNull for a row whose CODE is NULL, so such a row still
        /// counts as existing. Any error gives false, which makes UpdateFunction insert rather than
        /// update.
        /// </summary>
        public bool EntityExists(int funcCode, int entityRoleCode, IDbConnection connection, IDbTransaction transaction)
        {
            try
            {
                cmdGetEntityCode.Connection = (OleDbConnection)connection;
                cmdGetEntityCode.Transaction = (OleDbTransaction)transaction;
                cmdGetEntityCode.Parameters["FUNCCODE"].Value = funcCode;
                cmdGetEntityCode.Parameters["ENTITYROLECODE"].Value = entityRoleCode;
                if (cmdGetEntityCode.ExecuteScalar() != null)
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
        }

        /// <summary>
        /// Returns POSID (bPos true) or DEVID from the first row the resource query gives for
        /// funcCode. An empty string is returned when there is no row or the query fails.
        /// </summary>
        public string GetIDForFunctionCode(bool bPos, int funcCode, IDbConnection connection, IDbTransaction transaction)
        {
            IDataReader dbReader = null;
            string functionID = "";
            try
            {
                cmdGetIDByFuncCode.Connection = (OleDbConnection)connection;
                cmdGetIDByFuncCode.Transaction = (OleDbTransaction)transaction;
                cmdGetIDByFuncCode.Parameters["FUNCCODE"].Value = funcCode;
                dbReader = cmdGetIDByFuncCode.ExecuteReader();
                if (dbReader.Read())
                {
                    if (bPos)
                    {
                        functionID = ReadDb.GetString(dbReader, "POSID");
                    }
                    else
                    {
                        functionID = ReadDb.GetString(dbReader, "DEVID");
                    }
                }
                return functionID;
            }
            catch
            {
                return functionID;
            }
            finally
            {
                if (dbReader != null)
                {
                    if (!dbReader.IsClosed)
                    {
                        dbReader.Close();
                    }
                }
            }
        }
    }
}
