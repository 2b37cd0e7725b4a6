#Region "************************************** Options and Imports ***********************************************"
Option Strict On
Option Explicit On

Imports ValleRo
Imports System.Data.OleDb
Imports ElreTix


#End Region

''' <summary>
''' Moves CALIBRATOR rows between the database and the dsCalibrator dataset through the daCalibrator
''' adapter, whose select reads the row or rows with one CODE. The insert leaves CODE out, so the
''' database supplies it. The update and delete commands match on the original values.
''' SetDbParameters then points all four commands at a caller's connection and transaction in place
''' of the connection built in InitializeComponent.
''' </summary>
Public Class dalCalibrator
Inherits dalBase


#Region " Windows Form Designer generated code "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' MyClass.New builds the component before it joins the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

    End Sub

    Public Sub New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True; a finalizer call goes
        ' straight to the base class.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' The mapping fills the dataset's CALIBRATOR table from the result set named Table, and
    ''' AddWithKey brings the key along.
    ''' </summary>
    Public WithEvents daCalibrator As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsCalibrator1 As FensaVik.dsCalibrator
    ''' <summary>
    ''' Fill uses this CODE parameter's Value, so at most the rows with that one CODE come back.
    ''' </summary>
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OleDb binds parameters by position, so their order must follow the ? marks. Each original
    ''' value is passed twice, for the equality and the IS NULL test. A row changed since it was
    ''' read then matches nothing.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Delete binds Original_CODE and then two copies of each of 15 other columns, 31 parameters in
    ''' ? order. NOTE is not compared.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.daCalibrator = New System.Data.OleDb.OleDbDataAdapter()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.DsCalibrator1 = New FensaVik.dsCalibrator()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsCalibrator1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'daCalibrator
        '
        Me.daCalibrator.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daCalibrator.InsertCommand = Me.OleDbInsertCommand1
        Me.daCalibrator.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daCalibrator.SelectCommand = Me.OleDbSelectCommand1
        Me.daCalibrator.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "CALIBRATOR", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("CALIBRATORCODE", "CALIBRATORCODE"), New System.Data.Common.DataColumnMapping("CALMODELCODE", "CALMODELCODE"), New System.Data.Common.DataColumnMapping("ISNEWEST", "ISNEWEST"), New System.Data.Common.DataColumnMapping("ASSETNUMBER", "ASSETNUMBER"), New System.Data.Common.DataColumnMapping("SERNO", "SERNO"), New System.Data.Common.DataColumnMapping("ISACTIVE", "ISACTIVE"), New System.Data.Common.DataColumnMapping("PURCHDATE", "PURCHDATE"), New System.Data.Common.DataColumnMapping("COVERFACT", "COVERFACT"), New System.Data.Common.DataColumnMapping("CALIBHIERCODE", "CALIBHIERCODE"), New System.Data.Common.DataColumnMapping("CALDATE", "CALDATE"), New System.Data.Common.DataColumnMapping("INTERVAL", "INTERVAL"), New System.Data.Common.DataColumnMapping("INTERVALUNITCODE", "INTERVALUNITCODE"), New System.Data.Common.DataColumnMapping("DUEDATE", "DUEDATE"), New System.Data.Common.DataColumnMapping("TRACEDOC", "TRACEDOC"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("REMOVED", "REMOVED")})})
        Me.daCalibrator.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""devpc.example\ELVILIX"";Tag with column collation when possible=False;" & _
            "Initial Catalog=elvilixDemo21;Use Procedure for Prepare=1;Auto Translate=True;Persist" & _
            " Security Info=False;Provider=""SQLOLEDB.1"";Workstation ID=""devpc.example"";Use Encryptio" & _
            "n for Data=False;Packet Size=4096"
        '
        'DsCalibrator1
        '
        Me.DsCalibrator1.DataSetName = "dsCalibrator"
        Me.DsCalibrator1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, CALIBRATORCODE, CALMODELCODE, ISNEWEST, ASSETNUMBER, SERNO, ISACTIVE" & _
            ", PURCHDATE, COVERFACT, CALIBHIERCODE, CALDATE, INTERVAL, INTERVALUNITCODE, DUEDA" & _
            "TE, TRACEDOC, NOTE, REMOVED FROM CALIBRATOR WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO CALIBRATOR(CALIBRATORCODE, CALMODELCODE, ISNEWEST, ASSETNUMBER, SERNO," & _
            " ISACTIVE, PURCHDATE, COVERFACT, CALIBHIERCODE, CALDATE, INTERVAL, INTERVALUNITCO" & _
            "DE, DUEDATE, TRACEDOC, NOTE, REMOVED) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?," & _
            " ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISNEWEST"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("COVERFACT", System.Data.OleDb.OleDbType.[Double], 8, "COVERFACT"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALIBHIERCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBHIERCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "CALDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "DUEDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE CALIBRATOR SET CALIBRATORCODE = ?, CALMODELCODE = ?, ISNEWEST = ?, ASSETNUM" & _
            "BER = ?, SERNO = ?, ISACTIVE = ?, PURCHDATE = ?, COVERFACT = ?, CALIBHIERCODE = ?" & _
            ", CALDATE = ?, INTERVAL = ?, INTERVALUNITCODE = ?, DUEDATE = ?, TRACEDOC = ?, NOT" & _
            "E = ?, REMOVED = ? WHERE (CODE = ?) AND (ASSETNUMBER = ? OR ? IS NULL AND ASSETNU" & _
            "MBER IS NULL) AND (CALDATE = ? OR ? IS NULL AND CALDATE IS NULL) AND (CALIBHIERCO" & _
            "DE = ? OR ? IS NULL AND CALIBHIERCODE IS NULL) AND (CALIBRATORCODE = ? OR ? IS NU" & _
            "LL AND CALIBRATORCODE IS NULL) AND (CALMODELCODE = ? OR ? IS NULL AND CALMODELCOD" & _
            "E IS NULL) AND (COVERFACT = ? OR ? IS NULL AND COVERFACT IS NULL) AND (DUEDATE = " & _
            "? OR ? IS NULL AND DUEDATE IS NULL) AND (INTERVAL = ? OR ? IS NULL AND INTERVAL I" & _
            "S NULL) AND (INTERVALUNITCODE = ? OR ? IS NULL AND INTERVALUNITCODE IS NULL) AND " & _
            "(ISACTIVE = ? OR ? IS NULL AND ISACTIVE IS NULL) AND (ISNEWEST = ? OR ? IS NULL A" & _
            "ND ISNEWEST IS NULL) AND (PURCHDATE = ? OR ? IS NULL AND PURCHDATE IS NULL) AND (" & _
            "REMOVED = ? OR ? IS NULL AND REMOVED IS NULL) AND (SERNO = ? OR ? IS NULL AND SER" & _
            "NO IS NULL) AND (TRACEDOC = ? OR ? IS NULL AND TRACEDOC IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODELCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISNEWEST"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("COVERFACT", System.Data.OleDb.OleDbType.[Double], 8, "COVERFACT"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALIBHIERCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBHIERCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "CALDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "DUEDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBHIERCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBHIERCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBHIERCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBHIERCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_COVERFACT", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "COVERFACT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_COVERFACT1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "COVERFACT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DUEDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DUEDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DUEDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DUEDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVAL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVAL1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVAL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVALUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVALUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVALUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISNEWEST", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISNEWEST1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISNEWEST", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM CALIBRATOR WHERE (CODE = ?) AND (ASSETNUMBER = ? OR ? IS NULL AND ASSE" & _
            "TNUMBER IS NULL) AND (CALDATE = ? OR ? IS NULL AND CALDATE IS NULL) AND (CALIBHIE" & _
            "RCODE = ? OR ? IS NULL AND CALIBHIERCODE IS NULL) AND (CALIBRATORCODE = ? OR ? IS" & _
            " NULL AND CALIBRATORCODE IS NULL) AND (CALMODELCODE = ? OR ? IS NULL AND CALMODEL" & _
            "CODE IS NULL) AND (COVERFACT = ? OR ? IS NULL AND COVERFACT IS NULL) AND (DUEDATE" & _
            " = ? OR ? IS NULL AND DUEDATE IS NULL) AND (INTERVAL = ? OR ? IS NULL AND INTERVA" & _
            "L IS NULL) AND (INTERVALUNITCODE = ? OR ? IS NULL AND INTERVALUNITCODE IS NULL) A" & _
            "ND (ISACTIVE = ? OR ? IS NULL AND ISACTIVE IS NULL) AND (ISNEWEST = ? OR ? IS NUL" & _
            "L AND ISNEWEST IS NULL) AND (PURCHDATE = ? OR ? IS NULL AND PURCHDATE IS NULL) AN" & _
            "D (REMOVED = ? OR ? IS NULL AND REMOVED IS NULL) AND (SERNO = ? OR ? IS NULL AND " & _
            "SERNO IS NULL) AND (TRACEDOC = ? OR ? IS NULL AND TRACEDOC IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBHIERCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBHIERCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBHIERCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBHIERCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_COVERFACT", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "COVERFACT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_COVERFACT1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "COVERFACT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DUEDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DUEDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DUEDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DUEDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVAL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVAL1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVAL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVALUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERVALUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERVALUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISNEWEST", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISNEWEST1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISNEWEST", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsCalibrator1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region
    ''' <summary>
    ''' Call this before using daCalibrator. Every command needs both the shared connection and its
    ''' transaction, or it keeps the connection built in InitializeComponent.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal DataConnection As IDataConnection)
        ' All four commands share whatever transaction DataConnection holds.
        OleDbSelectCommand1.Connection = DataConnection.DbConnection
        OleDbSelectCommand1.Transaction = DataConnection.DbTransaction

        OleDbInsertCommand1.Connection = DataConnection.DbConnection
        OleDbInsertCommand1.Transaction = DataConnection.DbTransaction

        OleDbUpdateCommand1.Connection = DataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = DataConnection.DbTransaction

        OleDbDeleteCommand1.Connection = DataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = DataConnection.DbTransaction
    End Sub
End Class
