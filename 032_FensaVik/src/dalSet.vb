''' <summary>
''' Data-access component for the SETDESCRIPTION table. One OleDb adapter fills the typed dataset
''' with the rows for a single CODE and writes inserts, updates and deletes back through four
''' commands built in InitializeComponent. The select's CODE parameter must hold a value before a
''' fill. SetDbParameters replaces the built-in connection on every command with a caller's
''' connection and transaction, so it should run before any fill or update that has to share that
''' transaction.
''' </summary>
Public Class dalSet
    Inherits dalBase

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
        ' The base dispose runs whether or not managed cleanup was requested.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' The mapping sends source table "Table" to SETDESCRIPTION with same-named columns, and
    ''' AddWithKey also loads key information into the schema.
    ''' </summary>
    Public WithEvents daSet As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' The fi-FI locale decides how strings compare and sort in this dataset's tables.
    ''' </summary>
    Public WithEvents DsSet1 As FensaVik.dsSet
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' CODE is not inserted, so the database must supply it.
    ''' </summary>
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Update and delete match every original value, so a row changed elsewhere affects zero rows
    ''' and the adapter reports a concurrency conflict. Placeholders are positional, so each
    ''' original value is bound twice.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.daSet = New System.Data.OleDb.OleDbDataAdapter()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.DsSet1 = New FensaVik.dsSet()

        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'daSet
        '
        Me.daSet.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daSet.InsertCommand = Me.OleDbInsertCommand1
        Me.daSet.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daSet.SelectCommand = Me.OleDbSelectCommand1
        Me.daSet.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "SETDESCRIPTION", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("POSITION", "POSITION"), New System.Data.Common.DataColumnMapping("NAME", "NAME"), New System.Data.Common.DataColumnMapping("DESCRIPTION", "DESCRIPTION")})})
        Me.daSet.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False;Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Security Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION01;Use Encryption for Data=False;Packet Size=4096"
        '
        'DsSet1
        '
        Me.DsSet1.DataSetName = "dsSet"
        Me.DsSet1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, POSITION, NAME, DESCRIPTION FROM SETDESCRIPTION WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO SETDESCRIPTION(POSITION, NAME, DESCRIPTION) VALUES (?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE SETDESCRIPTION SET POSITION = ?, NAME = ?, DESCRIPTION = ? WHERE (CODE =" & _
        " ?) AND (DESCRIPTION = ? OR ? IS NULL AND DESCRIPTION IS NULL) AND (NAME = ? OR" & _
        " ? IS NULL AND NAME IS NULL) AND (POSITION = ? OR ? IS NULL AND POSITION IS NULL" & _
        ")"
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DESCRIPTION1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSITION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSITION1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSITION", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM SETDESCRIPTION WHERE (CODE = ?) AND (DESCRIPTION = ? OR ? IS NULL AN" & _
        "D DESCRIPTION IS NULL) AND (NAME = ? OR ? IS NULL AND NAME IS NULL) AND (POSITI" & _
        "ON = ? OR ? IS NULL AND POSITION IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DESCRIPTION1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DESCRIPTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSITION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSITION1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSITION", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsSet1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Moves all four commands together; OLE DB refuses to run a command on a connection with a
    ''' pending transaction unless its Transaction is set, so none may be left behind.
    ''' </summary>
    Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        ' set DB connection
        OleDbSelectCommand1.Connection = dataConnection.DbConnection
        OleDbSelectCommand1.Transaction = dataConnection.DbTransaction
        ' insert queries
        OleDbInsertCommand1.Connection = dataConnection.DbConnection
        OleDbInsertCommand1.Transaction = dataConnection.DbTransaction
        ' update queries
        OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction
        OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction
    End Sub

End Class
