''' <summary>
''' Loads, inserts, updates and deletes rows of the FUNCSCALE table through one OLE DB data adapter
''' and a typed dataset. InitializeComponent builds the four commands on a designer-set connection.
''' SetDbParameters then moves them to the caller's connection and transaction. Select filters by
''' CODE, and insert sends fourteen columns without CODE.
''' </summary>
Public Class dalFunctionScale
    Inherits dalBase

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's own parameterless constructor, so the commands exist
        ' before the component joins the container.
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
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    Public WithEvents daFunctionScale As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Fill maps the source "Table" onto FUNCSCALE here, and AddWithKey adds any missing columns
    ''' and primary key information.
    ''' </summary>
    Public WithEvents DsFunctionScale As FensaVik.dsFunctionScale
    ''' <summary>
    ''' OLE DB binds ? markers by position, so parameter order must follow the SQL text.
    ''' </summary>
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Update and delete match every original column value, so a row changed elsewhere affects zero
    ''' rows and the adapter raises a concurrency error.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Each nullable column's original value is bound twice, once for "col = ?" and once for "? IS
    ''' NULL". With an original FUNCCODE of null, the first test is unknown but the second matches a
    ''' null row.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.daFunctionScale = New System.Data.OleDb.OleDbDataAdapter()
        Me.DsFunctionScale = New FensaVik.dsFunctionScale()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsFunctionScale, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "Auto Translate=True;Integrated Security=SSPI;User ID=sa;Data Source=""dbhost.example\ELVILIX""" &
    ";Tag with column collation when possible=False;Initial Catalog=elvilixDemo;Use Proce" &
    "dure for Prepare=1;Provider=""SQLOLEDB.1"";Persist Security Info=False;Workstation ID" &
    "=dbhost.example;Use Encryption for Data=False;Packet Size=4096"
        '
        'daFunctionScale
        '
        Me.daFunctionScale.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daFunctionScale.InsertCommand = Me.OleDbInsertCommand1
        Me.daFunctionScale.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daFunctionScale.SelectCommand = Me.OleDbSelectCommand1
        Me.daFunctionScale.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "FUNCSCALE", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("FUNCCODE", "FUNCCODE"), New System.Data.Common.DataColumnMapping("VERIFICATIONSCALEDIVISION1", "VERIFICATIONSCALEDIVISION1"), New System.Data.Common.DataColumnMapping("VERIFICATIONSCALEDIVISION2", "VERIFICATIONSCALEDIVISION2"), New System.Data.Common.DataColumnMapping("VERIFICATIONSCALEDIVISION3", "VERIFICATIONSCALEDIVISION3"), New System.Data.Common.DataColumnMapping("VERIFICATIONSCALEDIVISION4", "VERIFICATIONSCALEDIVISION4"), New System.Data.Common.DataColumnMapping("ACTUALSCALEDIVISION1", "ACTUALSCALEDIVISION1"), New System.Data.Common.DataColumnMapping("ACTUALSCALEDIVISION2", "ACTUALSCALEDIVISION2"), New System.Data.Common.DataColumnMapping("ACTUALSCALEDIVISION3", "ACTUALSCALEDIVISION3"), New System.Data.Common.DataColumnMapping("ACTUALSCALEDIVISION4", "ACTUALSCALEDIVISION4"), New System.Data.Common.DataColumnMapping("SCALEDIVISION1RANGE0", "SCALEDIVISION1RANGE0"), New System.Data.Common.DataColumnMapping("SCALEDIVISION2RANGE0", "SCALEDIVISION2RANGE0"), New System.Data.Common.DataColumnMapping("SCALEDIVISION3RANGE0", "SCALEDIVISION3RANGE0"), New System.Data.Common.DataColumnMapping("SCALEDIVISION4RANGE0", "SCALEDIVISION4RANGE0"), New System.Data.Common.DataColumnMapping("SCALEDIVISION", "SCALEDIVISION")})})
        Me.daFunctionScale.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'DsFunctionScale
        '
        Me.DsFunctionScale.DataSetName = "dsFunctionScale"
        Me.DsFunctionScale.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, FUNCCODE, VERIFICATIONSCALEDIVISION1, VERIFICATIONSCALEDIVISION2, V" &
    "ERIFICATIONSCALEDIVISION3, VERIFICATIONSCALEDIVISION4, ACTUALSCALEDIVISION1, ACT" &
    "UALSCALEDIVISION2, ACTUALSCALEDIVISION3, ACTUALSCALEDIVISION4, SCALEDIVISION1RAN" &
    "GE0, SCALEDIVISION2RANGE0, SCALEDIVISION3RANGE0, SCALEDIVISION4RANGE0, SCALEDIVIS" &
    "ION FROM FUNCSCALE WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO FUNCSCALE(FUNCCODE, VERIFICATIONSCALEDIVISION1, VERIFICATIONSCALEDIV" &
    "ISION2, VERIFICATIONSCALEDIVISION3, VERIFICATIONSCALEDIVISION4, ACTUALSCALEDIVIS" &
    "ION1, ACTUALSCALEDIVISION2, ACTUALSCALEDIVISION3, ACTUALSCALEDIVISION4, SCALEDIV" &
    "ISION1RANGE0, SCALEDIVISION2RANGE0, SCALEDIVISION3RANGE0, SCALEDIVISION4RANGE0, " &
    "SCALEDIVISION) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION1"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION2"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION3"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION4"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION1"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION2"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION3"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION4"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION1RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION1RANGE0"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION2RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION2RANGE0"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION3RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION3RANGE0"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION4RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION4RANGE0"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEDIVISION"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE FUNCSCALE SET FUNCCODE = ?, VERIFICATIONSCALEDIVISION1 = ?, VERIFICATIONS" &
    "CALEDIVISION2 = ?, VERIFICATIONSCALEDIVISION3 = ?, VERIFICATIONSCALEDIVISION4 = ?" &
    ", ACTUALSCALEDIVISION1 = ?, ACTUALSCALEDIVISION2 = ?, ACTUALSCALEDIVISION3 = ?, " &
    "ACTUALSCALEDIVISION4 = ?, SCALEDIVISION1RANGE0 = ?, SCALEDIVISION2RANGE0 = ?, SC" &
    "ALEDIVISION3RANGE0 = ?, SCALEDIVISION4RANGE0 = ?, SCALEDIVISION = ? WHERE (CODE =" &
    " ?) AND (ACTUALSCALEDIVISION1 = ? OR ? IS NULL AND ACTUALSCALEDIVISION1 IS NULL)" &
    " AND (ACTUALSCALEDIVISION2 = ? OR ? IS NULL AND ACTUALSCALEDIVISION2 IS NULL) AN" &
    "D (ACTUALSCALEDIVISION3 = ? OR ? IS NULL AND ACTUALSCALEDIVISION3 IS NULL) AND (" &
    "ACTUALSCALEDIVISION4 = ? OR ? IS NULL AND ACTUALSCALEDIVISION4 IS NULL) AND (FUN" &
    "CCODE = ? OR ? IS NULL AND FUNCCODE IS NULL) AND (SCALEDIVISION = ? OR ? IS NULL" &
    " AND SCALEDIVISION IS NULL) AND (SCALEDIVISION1RANGE0 = ? OR ? IS NULL AND SCALE" &
    "DIVISION1RANGE0 IS NULL) AND (SCALEDIVISION2RANGE0 = ? OR ? IS NULL AND SCALEDIV" &
    "ISION2RANGE0 IS NULL) AND (SCALEDIVISION3RANGE0 = ? OR ? IS NULL AND SCALEDIVISI" &
    "ON3RANGE0 IS NULL) AND (SCALEDIVISION4RANGE0 = ? OR ? IS NULL AND SCALEDIVISION4" &
    "RANGE0 IS NULL) AND (VERIFICATIONSCALEDIVISION1 = ? OR ? IS NULL AND VERIFICATIO" &
    "NSCALEDIVISION1 IS NULL) AND (VERIFICATIONSCALEDIVISION2 = ? OR ? IS NULL AND VE" &
    "RIFICATIONSCALEDIVISION2 IS NULL) AND (VERIFICATIONSCALEDIVISION3 = ? OR ? IS NUL" &
    "L AND VERIFICATIONSCALEDIVISION3 IS NULL) AND (VERIFICATIONSCALEDIVISION4 = ? OR" &
    " ? IS NULL AND VERIFICATIONSCALEDIVISION4 IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION1"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION2"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION3"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("VERIFICATIONSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, "VERIFICATIONSCALEDIVISION4"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION1"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION2"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION3"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ACTUALSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, "ACTUALSCALEDIVISION4"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION1RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION1RANGE0"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION2RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION2RANGE0"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION3RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION3RANGE0"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION4RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "SCALEDIVISION4RANGE0"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SCALEDIVISION", System.Data.OleDb.OleDbType.[Integer], 4, "SCALEDIVISION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION11", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION21", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION31", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION41", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION1RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION1RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION1RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION1RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION2RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION2RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION2RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION2RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION3RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION3RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION3RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION3RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION4RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION4RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION4RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION4RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION11", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION21", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION31", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION41", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM FUNCSCALE WHERE (CODE = ?) AND (ACTUALSCALEDIVISION1 = ? OR ? IS NUL" &
    "L AND ACTUALSCALEDIVISION1 IS NULL) AND (ACTUALSCALEDIVISION2 = ? OR ? IS NULL A" &
    "ND ACTUALSCALEDIVISION2 IS NULL) AND (ACTUALSCALEDIVISION3 = ? OR ? IS NULL AND " &
    "ACTUALSCALEDIVISION3 IS NULL) AND (ACTUALSCALEDIVISION4 = ? OR ? IS NULL AND ACT" &
    "UALSCALEDIVISION4 IS NULL) AND (FUNCCODE = ? OR ? IS NULL AND FUNCCODE IS NULL) " &
    "AND (SCALEDIVISION = ? OR ? IS NULL AND SCALEDIVISION IS NULL) AND (SCALEDIVISIO" &
    "N1RANGE0 = ? OR ? IS NULL AND SCALEDIVISION1RANGE0 IS NULL) AND (SCALEDIVISION2R" &
    "ANGE0 = ? OR ? IS NULL AND SCALEDIVISION2RANGE0 IS NULL) AND (SCALEDIVISION3RANG" &
    "E0 = ? OR ? IS NULL AND SCALEDIVISION3RANGE0 IS NULL) AND (SCALEDIVISION4RANGE0 " &
    "= ? OR ? IS NULL AND SCALEDIVISION4RANGE0 IS NULL) AND (VERIFICATIONSCALEDIVISIO" &
    "N1 = ? OR ? IS NULL AND VERIFICATIONSCALEDIVISION1 IS NULL) AND (VERIFICATIONSCA" &
    "LEDIVISION2 = ? OR ? IS NULL AND VERIFICATIONSCALEDIVISION2 IS NULL) AND (VERIFI" &
    "CATIONSCALEDIVISION3 = ? OR ? IS NULL AND VERIFICATIONSCALEDIVISION3 IS NULL) AN" &
    "D (VERIFICATIONSCALEDIVISION4 = ? OR ? IS NULL AND VERIFICATIONSCALEDIVISION4 IS" &
    " NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION11", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION21", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION31", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ACTUALSCALEDIVISION41", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ACTUALSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION1RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION1RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION1RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION1RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION2RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION2RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION2RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION2RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION3RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION3RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION3RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION3RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION4RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION4RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SCALEDIVISION4RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SCALEDIVISION4RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION11", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION2", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION21", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION3", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION31", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION4", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_VERIFICATIONSCALEDIVISION41", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "VERIFICATIONSCALEDIVISION4", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsFunctionScale, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Each command must join the caller's transaction. OLE DB rejects a command run on a
    ''' connection with a pending transaction unless its Transaction is set.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        ' This replaces the connection set in InitializeComponent, so it must run before the
        ' adapter fills or updates.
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
