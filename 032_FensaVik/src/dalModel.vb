''' <summary>
''' Loads and saves rows of the MODEL table through an OLE DB data adapter and the typed dataset
''' DsModel1. The select command fetches one row by CODE. The insert, update and delete commands
''' bind each dataset column to a positional parameter. Update and delete only match a row whose
''' original values still hold, so a row changed by someone else is left untouched. SetDbParameters
''' moves all four commands onto the caller's connection and transaction.
''' </summary>
Public Class dalModel
	Inherits FensaVik.dalBase

    'Required by the Component Designer  
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Runs the parameterless constructor first, so the components exist before this instance joins
    ''' the container.
    ''' </summary>
    Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)
	End Sub

	Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

	End Sub

	'Component overrides dispose to clean up the component list.  
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, which is the finalizer path, no managed components are touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' The mapping of source table "Table" to MODEL lets Fill land rows in the dataset's MODEL
    ''' table. AddWithKey also brings key information for columns the dataset lacks.
    ''' </summary>
    Public WithEvents daModel As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsModel1 As FensaVik.dsModel
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' The INSERT lists no CODE column, so a new row sends no CODE value.
    ''' </summary>
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OLE DB binds parameters by position, so the Add order must follow the ? order. Each compared
    ''' column takes its original value twice, for the equality and the IS NULL test.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    'NOTE: The following procedure is required by the Component Designer  
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.daModel = New System.Data.OleDb.OleDbDataAdapter()
        Me.DsModel1 = New FensaVik.dsModel()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsModel1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbhost.example\ELVILIX"";Tag with column collation when possible=False;" & _
    "Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Se" & _
    "curity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION1;Use Encryption for D" & _
    "ata=False;Packet Size=4096"
        '
        'daModel
        '
        Me.daModel.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daModel.InsertCommand = Me.OleDbInsertCommand1
        Me.daModel.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daModel.SelectCommand = Me.OleDbSelectCommand1
        Me.daModel.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "MODEL", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("NAME", "NAME"), New System.Data.Common.DataColumnMapping("RANGE", "RANGE"), New System.Data.Common.DataColumnMapping("WETPMATER", "WETPMATER"), New System.Data.Common.DataColumnMapping("PCONCODE", "PCONCODE"), New System.Data.Common.DataColumnMapping("PROTEMPRANGE", "PROTEMPRANGE"), New System.Data.Common.DataColumnMapping("ENVTEMPRANGE", "ENVTEMPRANGE"), New System.Data.Common.DataColumnMapping("ENVHUMIRANGE", "ENVHUMIRANGE"), New System.Data.Common.DataColumnMapping("WEIGHT", "WEIGHT"), New System.Data.Common.DataColumnMapping("MANUFCODE", "MANUFCODE"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("REMOVED", "REMOVED")})})
        Me.daModel.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'DsModel1
        '
        Me.DsModel1.DataSetName = "dsModel"
        Me.DsModel1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, ID, NAME, RANGE, WETPMATER, PCONCODE, PROTEMPRANGE, ENVTEMPRANGE, E" & _
    "NVHUMIRANGE, WEIGHT, MANUFCODE, NOTE, REMOVED FROM MODEL WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO MODEL(ID, NAME, RANGE, WETPMATER, PCONCODE, PROTEMPRANGE, ENVTEMPRANG" & _
    "E, ENVHUMIRANGE, WEIGHT, MANUFCODE, NOTE, REMOVED) VALUES (?, ?, ?, ?, ?, ?, ?, " & _
    "?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 80, "ID"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WETPMATER", System.Data.OleDb.OleDbType.VarWChar, 50, "WETPMATER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PROTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "PROTEMPRANGE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ENVTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "ENVTEMPRANGE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ENVHUMIRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "ENVHUMIRANGE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WEIGHT", System.Data.OleDb.OleDbType.VarWChar, 50, "WEIGHT"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MANUFCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE MODEL SET ID = ?, NAME = ?, RANGE = ?, WETPMATER = ?, PCONCODE = ?, PROTEM" & _
    "PRANGE = ?, ENVTEMPRANGE = ?, ENVHUMIRANGE = ?, WEIGHT = ?, MANUFCODE = ?, NOTE =" & _
    " ?, REMOVED = ? WHERE (CODE = ?) AND (ENVHUMIRANGE = ? OR ? IS NULL AND ENVHUMIR" & _
    "ANGE IS NULL) AND (ENVTEMPRANGE = ? OR ? IS NULL AND ENVTEMPRANGE IS NULL) AND (" & _
    "ID = ? OR ? IS NULL AND ID IS NULL) AND (MANUFCODE = ? OR ? IS NULL AND MANUFCOD" & _
    "E IS NULL) AND (NAME = ? OR ? IS NULL AND NAME IS NULL) AND (PCONCODE = ? OR ? I" & _
    "S NULL AND PCONCODE IS NULL) AND (PROTEMPRANGE = ? OR ? IS NULL AND PROTEMPRANGE" & _
    " IS NULL) AND (RANGE = ? OR ? IS NULL AND RANGE IS NULL) AND (REMOVED = ? OR ? I" & _
    "S NULL AND REMOVED IS NULL) AND (WEIGHT = ? OR ? IS NULL AND WEIGHT IS NULL) AND" & _
    " (WETPMATER = ? OR ? IS NULL AND WETPMATER IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 80, "ID"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WETPMATER", System.Data.OleDb.OleDbType.VarWChar, 50, "WETPMATER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PROTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "PROTEMPRANGE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ENVTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "ENVTEMPRANGE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ENVHUMIRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, "ENVHUMIRANGE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WEIGHT", System.Data.OleDb.OleDbType.VarWChar, 50, "WEIGHT"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MANUFCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVHUMIRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVHUMIRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVHUMIRANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVHUMIRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVTEMPRANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MANUFCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTEMPRANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WEIGHT", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WEIGHT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WEIGHT1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WEIGHT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WETPMATER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WETPMATER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WETPMATER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WETPMATER", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM MODEL WHERE (CODE = ?) AND (ENVHUMIRANGE = ? OR ? IS NULL AND ENVHUMI" & _
    "RANGE IS NULL) AND (ENVTEMPRANGE = ? OR ? IS NULL AND ENVTEMPRANGE IS NULL) AND " & _
    "(ID = ? OR ? IS NULL AND ID IS NULL) AND (MANUFCODE = ? OR ? IS NULL AND MANUFCO" & _
    "DE IS NULL) AND (NAME = ? OR ? IS NULL AND NAME IS NULL) AND (PCONCODE = ? OR ? " & _
    "IS NULL AND PCONCODE IS NULL) AND (PROTEMPRANGE = ? OR ? IS NULL AND PROTEMPRANG" & _
    "E IS NULL) AND (RANGE = ? OR ? IS NULL AND RANGE IS NULL) AND (REMOVED = ? OR ? " & _
    "IS NULL AND REMOVED IS NULL) AND (WEIGHT = ? OR ? IS NULL AND WEIGHT IS NULL) AN" & _
    "D (WETPMATER = ? OR ? IS NULL AND WETPMATER IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVHUMIRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVHUMIRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVHUMIRANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVHUMIRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENVTEMPRANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENVTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MANUFCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MANUFCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MANUFCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTEMPRANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PROTEMPRANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PROTEMPRANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WEIGHT", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WEIGHT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WEIGHT1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WEIGHT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WETPMATER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WETPMATER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WETPMATER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WETPMATER", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsModel1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Points every command at the shared connection and transaction. Without this they keep the
    ''' designer connection, and an OLE DB command fails on a connection with a pending transaction
    ''' unless its Transaction is set.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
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
