Imports ValleRo

''' <summary>
''' Data access for the MODULEMODEL table, built on dalBase. InitializeComponent builds one OleDb
''' adapter with select, insert, update and delete commands, and maps the source table "Table" onto
''' the typed dataset's MODULEMODEL table. The select reads one row by CODE, and the insert leaves
''' CODE out. SetDbParameters then moves every command onto the caller's connection and transaction.
''' </summary>
Public Class dalCalibModuleModel
    Inherits dalBase

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs InitializeComponent before the component joins the container.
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
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on the explicit Dispose path, never from a
        ' finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    Public WithEvents daCalibModuleModel As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsCalibModuleModel1 As FensaVik.dsCalibModuleModel

    'Component can be modified using the Component Designer.
    'Do not modify using the code editor.
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OleDb binds "?" placeholders by position, so the new values come first and the
    ''' Original_/IsNull_ pairs follow in the order the stored command text expects.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Update and delete pass the original value and a null flag for every column, so a row changed
    ''' since it was read is not matched.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dalCalibModuleModel))
        Me.daCalibModuleModel = New System.Data.OleDb.OleDbDataAdapter()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.DsCalibModuleModel1 = New FensaVik.dsCalibModuleModel()
        CType(Me.DsCalibModuleModel1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'daCalibModuleModel
        '
        Me.daCalibModuleModel.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daCalibModuleModel.InsertCommand = Me.OleDbInsertCommand1
        Me.daCalibModuleModel.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daCalibModuleModel.SelectCommand = Me.OleDbSelectCommand1
        Me.daCalibModuleModel.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "MODULEMODEL", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("MODEL", "MODEL"), New System.Data.Common.DataColumnMapping("DESCRIPTION", "DESCRIPTION"), New System.Data.Common.DataColumnMapping("COMMNAME", "COMMNAME"), New System.Data.Common.DataColumnMapping("TYPECODE", "TYPECODE"), New System.Data.Common.DataColumnMapping("EXTERNALMODULE", "EXTERNALMODULE"), New System.Data.Common.DataColumnMapping("MANUFCODE", "MANUFCODE"), New System.Data.Common.DataColumnMapping("REMOVED", "REMOVED"), New System.Data.Common.DataColumnMapping("EXCLUDEUNCERTAINTY", "EXCLUDEUNCERTAINTY")})})
        Me.daCalibModuleModel.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = resources.GetString("OleDbDeleteCommand1.CommandText")
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_MODEL", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "MODEL", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_MODEL", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODEL", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_DESCRIPTION", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_COMMNAME", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "COMMNAME", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "COMMNAME", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_TYPECODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "TYPECODE", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_TYPECODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TYPECODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_EXTERNALMODULE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "EXTERNALMODULE", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_EXTERNALMODULE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTERNALMODULE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_REMOVED", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_EXCLUDEUNCERTAINTY", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "EXCLUDEUNCERTAINTY", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_EXCLUDEUNCERTAINTY", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXCLUDEUNCERTAINTY", System.Data.DataRowVersion.Original, Nothing)})
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "Provider=SQLNCLI11;Data Source=devhost.example\CMXSQLEXPRESS12;Integrated Security=SSPI" & _
    ";Initial Catalog=ELVILIX_Demo_Database"
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO MODULEMODEL (MODEL, DESCRIPTION, COMMNAME, TYPECODE, EXTERNALMODULE, M" & _
    "ANUFCODE, REMOVED, EXCLUDEUNCERTAINTY) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 0, "MODEL"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 0, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 0, "COMMNAME"), New System.Data.OleDb.OleDbParameter("TYPECODE", System.Data.OleDb.OleDbType.[Integer], 0, "TYPECODE"), New System.Data.OleDb.OleDbParameter("EXTERNALMODULE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, "EXTERNALMODULE"), New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 0, "MANUFCODE"), New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, "REMOVED"), New System.Data.OleDb.OleDbParameter("EXCLUDEUNCERTAINTY", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, "EXCLUDEUNCERTAINTY")})
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT        CODE, MODEL, DESCRIPTION, COMMNAME, TYPECODE, EXTERNALMODULE, MANU" & _
    "FCODE, REMOVED, EXCLUDEUNCERTAINTY FROM            MODULEMODEL WHERE        (CODE = " & _
    "?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = resources.GetString("OleDbUpdateCommand1.CommandText")
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("MODEL", System.Data.OleDb.OleDbType.VarWChar, 0, "MODEL"), New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 0, "DESCRIPTION"), New System.Data.OleDb.OleDbParameter("COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 0, "COMMNAME"), New System.Data.OleDb.OleDbParameter("TYPECODE", System.Data.OleDb.OleDbType.[Integer], 0, "TYPECODE"), New System.Data.OleDb.OleDbParameter("EXTERNALMODULE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, "EXTERNALMODULE"), New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 0, "MANUFCODE"), New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, "REMOVED"), New System.Data.OleDb.OleDbParameter("EXCLUDEUNCERTAINTY", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, "EXCLUDEUNCERTAINTY"), New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_MODEL", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "MODEL", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_MODEL", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODEL", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_DESCRIPTION", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_COMMNAME", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "COMMNAME", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_COMMNAME", System.Data.OleDb.OleDbType.VarWChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "COMMNAME", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_TYPECODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "TYPECODE", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_TYPECODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TYPECODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_EXTERNALMODULE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "EXTERNALMODULE", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_EXTERNALMODULE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTERNALMODULE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_REMOVED", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("IsNull_EXCLUDEUNCERTAINTY", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "EXCLUDEUNCERTAINTY", System.Data.DataRowVersion.Original, True, Nothing), New System.Data.OleDb.OleDbParameter("Original_EXCLUDEUNCERTAINTY", System.Data.OleDb.OleDbType.UnsignedTinyInt, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXCLUDEUNCERTAINTY", System.Data.DataRowVersion.Original, Nothing)})
        '
        'DsCalibModuleModel1
        '
        Me.DsCalibModuleModel1.DataSetName = "dsCalibModuleModel"
        Me.DsCalibModuleModel1.Locale = New System.Globalization.CultureInfo("fi-FI")
        Me.DsCalibModuleModel1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        CType(Me.DsCalibModuleModel1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Points all four commands at the caller's connection and transaction. A command left out here
    ''' would keep the designer connection and run outside the shared transaction.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As IDataConnection)

        ' Connection and transaction are set together, because a transaction from another
        ' connection would make the command fail when it runs.
        OleDbSelectCommand1.Connection = dataConnection.DbConnection
        OleDbSelectCommand1.Transaction = dataConnection.DbTransaction

        OleDbInsertCommand1.Connection = dataConnection.DbConnection
        OleDbInsertCommand1.Transaction = dataConnection.DbTransaction

        OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction

        OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction

    End Sub

End Class
