Imports ValleRo
Imports AldeNex
Imports FensaVik.Queries
Imports System.Data.OleDb

''' <summary>
''' Fills and saves DsCalibModule1 through two adapters, both keyed by a module CODE: daCalibModule
''' reads that one CALMODULE row, and daCalibModuleManufacturer reads the manufacturer reached
''' through the module's model.
''' </summary>
Public Class dalCalibModule
    Inherits dalBase

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' MyClass.New runs this class's parameterless constructor, so InitializeComponent has built
    ''' every command before the container takes ownership and, with it, disposal of this component.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on explicit disposal; the base Dispose runs either
        ' way.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Locale is set to fi-FI in InitializeComponent, so culture-sensitive sorting and comparison
    ''' inside the dataset follow Finnish rules.
    ''' </summary>
    Public WithEvents DsCalibModule1 As FensaVik.dsCalibModule
    ''' <summary>
    ''' AddWithKey lets a fill add the CODE primary key, so filling the same module again refreshes
    ''' its row instead of adding a duplicate.
    ''' </summary>
    Public WithEvents daCalibModule As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' The inner joins return no row if the module lacks a model or a manufacturer.
    ''' </summary>
    Public WithEvents daCalibModuleManufacturer As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Parameters bind to the ? markers by position, not by name. Each nullable original column
    ''' takes two.
    ''' </summary>
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' CODE is left out of the column list, so the database must assign it.
    ''' </summary>
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Update and delete match every original column except NOTE, so a row changed elsewhere since
    ''' the fill affects no row and the adapter reports a concurrency conflict. A change to NOTE
    ''' alone goes unseen.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' Each nullable column takes a pair of markers. An original INTERVAL of 12 binds 12 to both,
    ''' so only a stored 12 matches. An original null fails the equality, but it satisfies the IS
    ''' NULL branch when the stored INTERVAL is also null.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' These commands write MANUFACTUR directly, so an edited name changes that manufacturer's own
    ''' row, not anything stored on the module.
    ''' </summary>
    Protected WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand2 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbUpdateCommand2 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbDeleteCommand2 As System.Data.OleDb.OleDbCommand

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection
        Me.daCalibModule = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
        Me.DsCalibModule1 = New dsCalibModule()
        Me.daCalibModuleManufacturer = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand2 = New System.Data.OleDb.OleDbCommand
        CType(Me.DsCalibModule1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbhost.example\ELVILIX"";Tag with column collation when possible=False" & _
        ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist S" & _
        "ecurity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WS01;Use Encryption for " & _
        "Data=False;Packet Size=4096"
        '
        'daCalibModule
        '
        Me.daCalibModule.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daCalibModule.InsertCommand = Me.OleDbInsertCommand1
        Me.daCalibModule.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daCalibModule.SelectCommand = Me.OleDbSelectCommand1
        Me.daCalibModule.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "CALMODULE", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("CALMODULECODE", "CALMODULECODE"), New System.Data.Common.DataColumnMapping("CALIBRATORCODE", "CALIBRATORCODE"), New System.Data.Common.DataColumnMapping("REFSENSORCODE", "REFSENSORCODE"), New System.Data.Common.DataColumnMapping("MODMODELCODE", "MODMODELCODE"), New System.Data.Common.DataColumnMapping("ISNEWEST", "ISNEWEST"), New System.Data.Common.DataColumnMapping("ASSETNUMBER", "ASSETNUMBER"), New System.Data.Common.DataColumnMapping("SERNO", "SERNO"), New System.Data.Common.DataColumnMapping("ISACTIVE", "ISACTIVE"), New System.Data.Common.DataColumnMapping("PURCHDATE", "PURCHDATE"), New System.Data.Common.DataColumnMapping("CALDATE", "CALDATE"), New System.Data.Common.DataColumnMapping("INTERVAL", "INTERVAL"), New System.Data.Common.DataColumnMapping("INTERVALUNITCODE", "INTERVALUNITCODE"), New System.Data.Common.DataColumnMapping("DUEDATE", "DUEDATE"), New System.Data.Common.DataColumnMapping("TRACEDOC", "TRACEDOC"), New System.Data.Common.DataColumnMapping("CALLABORATORY", "CALLABORATORY"), New System.Data.Common.DataColumnMapping("PROTOCOLCODE", "PROTOCOLCODE"), New System.Data.Common.DataColumnMapping("CONNECTIONSTRING", "CONNECTIONSTRING"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("REMOVED", "REMOVED"), New System.Data.Common.DataColumnMapping("AUTOMATICSPECS", "AUTOMATICSPECS")})})
        Me.daCalibModule.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM CALMODULE WHERE (CODE = ?) AND (ASSETNUMBER = ? OR ? IS NULL AND ASSE" & _
        "TNUMBER IS NULL) AND (CALDATE = ? OR ? IS NULL AND CALDATE IS NULL) AND (CALIBRA" & _
        "TORCODE = ? OR ? IS NULL AND CALIBRATORCODE IS NULL) AND (CALLABORATORY = ? OR ?" & _
        " IS NULL AND CALLABORATORY IS NULL) AND (CALMODULECODE = ? OR ? IS NULL AND CALM" & _
        "ODULECODE IS NULL) AND (CONNECTIONSTRING = ? OR ? IS NULL AND CONNECTIONSTRING I" & _
        "S NULL) AND (DUEDATE = ? OR ? IS NULL AND DUEDATE IS NULL) AND (INTERVAL = ? OR " & _
        "? IS NULL AND INTERVAL IS NULL) AND (INTERVALUNITCODE = ? OR ? IS NULL AND INTER" & _
        "VALUNITCODE IS NULL) AND (ISACTIVE = ? OR ? IS NULL AND ISACTIVE IS NULL) AND (I" & _
        "SNEWEST = ? OR ? IS NULL AND ISNEWEST IS NULL) AND (MODMODELCODE = ? OR ? IS NUL" & _
        "L AND MODMODELCODE IS NULL) AND (PROTOCOLCODE = ? OR ? IS NULL AND PROTOCOLCODE " & _
        "IS NULL) AND (PURCHDATE = ? OR ? IS NULL AND PURCHDATE IS NULL) AND (REFSENSORCO" & _
        "DE = ? OR ? IS NULL AND REFSENSORCODE IS NULL) AND (REMOVED = ? OR ? IS NULL AND" & _
        " REMOVED IS NULL) AND (SERNO = ? OR ? IS NULL AND SERNO IS NULL) AND (TRACEDOC =" & _
        " ? OR ? IS NULL AND TRACEDOC IS NULL) AND (AUTOMATICSPECS = ? OR ? IS NULL AND A" & _
        "UTOMATICSPECS IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALLABORATORY", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALLABORATORY", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALLABORATORY1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALLABORATORY", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONNECTIONSTRING", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONNECTIONSTRING", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONNECTIONSTRING1", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONNECTIONSTRING", System.Data.DataRowVersion.Original, Nothing))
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
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTOCOLCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTOCOLCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTOCOLCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTOCOLCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REFSENSORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REFSENSORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REFSENSORCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REFSENSORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOMATICSPECS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOMATICSPECS1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOMATICSPECS", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO CALMODULE(CALMODULECODE, CALIBRATORCODE, REFSENSORCODE, MODMODELCODE," & _
        " ISNEWEST, ASSETNUMBER, SERNO, ISACTIVE, PURCHDATE, CALDATE, INTERVAL, INTERVALU" & _
        "NITCODE, DUEDATE, TRACEDOC, CALLABORATORY, PROTOCOLCODE, CONNECTIONSTRING, NOTE," & _
        " REMOVED, AUTOMATICSPECS) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?" & _
        ", ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REFSENSORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REFSENSORCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISNEWEST"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "CALDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "DUEDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALLABORATORY", System.Data.OleDb.OleDbType.VarWChar, 64, "CALLABORATORY"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PROTOCOLCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROTOCOLCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CONNECTIONSTRING", System.Data.OleDb.OleDbType.VarWChar, 255, "CONNECTIONSTRING"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOMATICSPECS"))
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, CALMODULECODE, CALIBRATORCODE, REFSENSORCODE, MODMODELCODE, ISNEWES" & _
        "T, ASSETNUMBER, SERNO, ISACTIVE, PURCHDATE, CALDATE, INTERVAL, INTERVALUNITCODE," & _
        " DUEDATE, TRACEDOC, CALLABORATORY, PROTOCOLCODE, CONNECTIONSTRING, NOTE, REMOVED" & _
        ", AUTOMATICSPECS FROM CALMODULE WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE CALMODULE SET CALMODULECODE = ?, CALIBRATORCODE = ?, REFSENSORCODE = ?, MO" & _
        "DMODELCODE = ?, ISNEWEST = ?, ASSETNUMBER = ?, SERNO = ?, ISACTIVE = ?, PURCHDAT" & _
        "E = ?, CALDATE = ?, INTERVAL = ?, INTERVALUNITCODE = ?, DUEDATE = ?, TRACEDOC = " & _
        "?, CALLABORATORY = ?, PROTOCOLCODE = ?, CONNECTIONSTRING = ?, " & _
        " NOTE = ?, REMOVED = ?, AUTOMATICSPECS = ? WHERE (CODE = ?) AND (ASSETNUMBER =" & _
        " ? OR ? IS NULL AND ASSETNUMBER IS NULL) AND (CALDATE = ? OR ? IS NULL AND CALDA" & _
        "TE IS NULL) AND (CALIBRATORCODE = ? OR ? IS NULL AND CALIBRATORCODE IS NULL) AND" & _
        " (CALLABORATORY = ? OR ? IS NULL AND CALLABORATORY IS NULL) AND (CALMODULECODE " & _
        "= ? OR ? IS NULL AND CALMODULECODE IS NULL) AND (CONNECTIONSTRING = ? OR ? IS NU" & _
        "LL AND CONNECTIONSTRING IS NULL) AND (DUEDATE = ? OR ? IS NULL AND DUEDATE IS NU" & _
        "LL) AND (INTERVAL = ? OR ? IS NULL AND INTERVAL IS NULL) AND (INTERVALUNITCODE =" & _
        " ? OR ? IS NULL AND INTERVALUNITCODE IS NULL) AND (ISACTIVE = ? OR ? IS NULL AND" & _
        " ISACTIVE IS NULL) AND (ISNEWEST = ? OR ? IS NULL AND ISNEWEST IS NULL) AND (MOD" & _
        "MODELCODE = ? OR ? IS NULL AND MODMODELCODE IS NULL) AND (PROTOCOLCODE = ? OR ? " & _
        "IS NULL AND PROTOCOLCODE IS NULL) AND (PURCHDATE = ? OR ? IS NULL AND PURCHDATE " & _
        "IS NULL) AND (REFSENSORCODE = ? OR ? IS NULL AND REFSENSORCODE IS NULL) AND (REM" & _
        "OVED = ? OR ? IS NULL AND REMOVED IS NULL) AND (SERNO = ? OR ? IS NULL AND SERNO" & _
        " IS NULL) AND (TRACEDOC = ? OR ? IS NULL AND TRACEDOC IS NULL) AND (AUTOMATICSPE" & _
        "CS = ? OR ? IS NULL AND AUTOMATICSPECS IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALIBRATORCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REFSENSORCODE", System.Data.OleDb.OleDbType.[Integer], 4, "REFSENSORCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODMODELCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISNEWEST", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISNEWEST"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "ASSETNUMBER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "CALDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVAL", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVAL"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERVALUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "INTERVALUNITCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DUEDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "DUEDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, "TRACEDOC"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALLABORATORY", System.Data.OleDb.OleDbType.VarWChar, 64, "CALLABORATORY"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PROTOCOLCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PROTOCOLCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CONNECTIONSTRING", System.Data.OleDb.OleDbType.VarWChar, 255, "CONNECTIONSTRING"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOMATICSPECS"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ASSETNUMBER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ASSETNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALIBRATORCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALIBRATORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALLABORATORY", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALLABORATORY", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALLABORATORY1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALLABORATORY", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONNECTIONSTRING", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONNECTIONSTRING", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONNECTIONSTRING1", System.Data.OleDb.OleDbType.VarWChar, 255, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONNECTIONSTRING", System.Data.DataRowVersion.Original, Nothing))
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
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTOCOLCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTOCOLCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTOCOLCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTOCOLCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REFSENSORCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REFSENSORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REFSENSORCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REFSENSORCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRACEDOC1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRACEDOC", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOMATICSPECS", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOMATICSPECS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOMATICSPECS1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOMATICSPECS", System.Data.DataRowVersion.Original, Nothing))
        '
        'DsCalibModule1
        '
        Me.DsCalibModule1.DataSetName = "dsCalibModule"
        Me.DsCalibModule1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'daCalibModuleManufacturer
        '
        Me.daCalibModuleManufacturer.DeleteCommand = Me.OleDbDeleteCommand2
        Me.daCalibModuleManufacturer.InsertCommand = Me.OleDbInsertCommand2
        Me.daCalibModuleManufacturer.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daCalibModuleManufacturer.SelectCommand = Me.OleDbSelectCommand2
        Me.daCalibModuleManufacturer.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "MANUFACTUR", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("NAME", "NAME"), New System.Data.Common.DataColumnMapping("CODE", "CODE")})})
        Me.daCalibModuleManufacturer.UpdateCommand = Me.OleDbUpdateCommand2
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT MANUFACTUR.NAME, MANUFACTUR.CODE FROM CALMODULE INNER JOIN MODULEMODEL ON" & _
        " CALMODULE.MODMODELCODE = MODULEMODEL.CODE INNER JOIN MANUFACTUR ON MODULEMODEL." & _
        "MANUFCODE = MANUFACTUR.CODE WHERE (CALMODULE.CODE = ?)"
        Me.OleDbSelectCommand2.Connection = Me.dbConnection
        Me.OleDbSelectCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbInsertCommand2
        '
        Me.OleDbInsertCommand2.CommandText = "INSERT INTO MANUFACTUR(NAME) VALUES (?)"
        Me.OleDbInsertCommand2.Connection = Me.dbConnection
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Insert3_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))
        '
        'OleDbUpdateCommand2
        '
        Me.OleDbUpdateCommand2.CommandText = "UPDATE MANUFACTUR SET NAME = ? WHERE (CODE = ?) AND (NAME = ? OR ? IS NULL AND NA" & _
        "ME IS NULL)"
        Me.OleDbUpdateCommand2.Connection = Me.dbConnection
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Update3_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Update3_Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Update3_Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Update3_Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand2
        '
        Me.OleDbDeleteCommand2.CommandText = "DELETE FROM MANUFACTUR WHERE (CODE = ?) AND (NAME = ? OR ? IS NULL AND NAME IS NU" & _
        "LL)"
        Me.OleDbDeleteCommand2.Connection = Me.dbConnection
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Delete3_Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Delete3_Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Delete3_Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsCalibModule1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Points all eight commands at the caller's connection and transaction instead of
    ''' dbConnection. Call this before any fill or update.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As IDataConnection)

        Me.OleDbSelectCommand1.Connection = dataConnection.DbConnection
        ' OLE DB refuses a command on a connection with a pending transaction unless its
        ' Transaction is set, so every command needs both lines.
        Me.OleDbSelectCommand1.Transaction = dataConnection.DbTransaction
        Me.OleDbInsertCommand1.Connection = dataConnection.DbConnection
        Me.OleDbInsertCommand1.Transaction = dataConnection.DbTransaction
        Me.OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        Me.OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction
        Me.OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        Me.OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction

        ' The manufacturer commands must be rebound as well; any left on dbConnection would run
        ' outside the caller's transaction.
        Me.OleDbSelectCommand2.Connection = dataConnection.DbConnection
        Me.OleDbSelectCommand2.Transaction = dataConnection.DbTransaction
        Me.OleDbInsertCommand2.Connection = dataConnection.DbConnection
        Me.OleDbInsertCommand2.Transaction = dataConnection.DbTransaction
        Me.OleDbUpdateCommand2.Connection = dataConnection.DbConnection
        Me.OleDbUpdateCommand2.Transaction = dataConnection.DbTransaction
        Me.OleDbDeleteCommand2.Connection = dataConnection.DbConnection
        Me.OleDbDeleteCommand2.Transaction = dataConnection.DbTransaction

    End Sub

End Class
