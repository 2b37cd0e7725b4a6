''' <summary>
''' Stores, per table, which field names are hidden, as TABLENAME/FIELDNAME rows in HIDDENFIELD.
''' Each method binds its command to the current DataConnection connection and transaction.
''' OleDbConnection1 and its designer connection string are therefore not used for queries.
''' </summary>
Public Class DbhHiddenFields
    Inherits DbhBase
    Implements ValleRo.IHiddenFieldServices

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Chains to New() first, so every command exists before DataConnection is assigned. Commands
    ''' only read DataConnection when a method runs.
    ''' </summary>
    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection)
        MyClass.New()
        MyBase.DataConnection = dataConnection
    End Sub

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        InitializeCachedComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdInsertField As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetHiddenFieldsByTable As System.Data.OleDb.OleDbCommand
    Friend WithEvents cmdGetCachedHiddenFieldsByTable As CytaTor.TalbedexDbCommand
    Protected WithEvents cmdRemoveField As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetHiddenFields As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdRemoveAllFields As System.Data.OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhHiddenFields))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdInsertField = New System.Data.OleDb.OleDbCommand
        Me.cmdGetHiddenFieldsByTable = New System.Data.OleDb.OleDbCommand
        Me.cmdRemoveField = New System.Data.OleDb.OleDbCommand
        Me.cmdRemoveAllFields = New System.Data.OleDb.OleDbCommand
        Me.cmdGetHiddenFields = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = resources.GetString("OleDbConnection1.ConnectionString")
        '
        'cmdInsertField
        '
        Me.cmdInsertField.CommandText = "INSERT INTO HIDDENFIELD (TABLENAME, FIELDNAME) VALUES (?, ?)"
        Me.cmdInsertField.Connection = Me.OleDbConnection1
        Me.cmdInsertField.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME"), New System.Data.OleDb.OleDbParameter("FIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "FIELDNAME")})
        '
        'cmdGetHiddenFieldsByTable
        '
        Me.cmdGetHiddenFieldsByTable.CommandText = "SELECT FIELDNAME, TABLENAME FROM HIDDENFIELD WHERE (TABLENAME = ?)"
        Me.cmdGetHiddenFieldsByTable.Connection = Me.OleDbConnection1
        Me.cmdGetHiddenFieldsByTable.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME")})
        '
        'cmdRemoveField
        '
        Me.cmdRemoveField.CommandText = "DELETE FROM HIDDENFIELD WHERE (TABLENAME = ?) AND (FIELDNAME = ?)"
        Me.cmdRemoveField.Connection = Me.OleDbConnection1
        Me.cmdRemoveField.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TABLENAME", System.Data.DataRowVersion.Original, Nothing), New System.Data.OleDb.OleDbParameter("FIELDNAME", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FIELDNAME", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdRemoveAllFields
        '
        Me.cmdRemoveAllFields.CommandText = "DELETE FROM HIDDENFIELD WHERE (TABLENAME = ?)"
        Me.cmdRemoveAllFields.Connection = Me.OleDbConnection1
        Me.cmdRemoveAllFields.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TABLENAME", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetHiddenFields
        '
        Me.cmdGetHiddenFields.CommandText = "SELECT FIELDNAME, TABLENAME FROM HIDDENFIELD"
        Me.cmdGetHiddenFields.Connection = Me.OleDbConnection1
        Me.cmdGetHiddenFields.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME")})

    End Sub

    ''' <summary>
    ''' This command is built outside InitializeComponent. Its parameter must stay named TABLENAME,
    ''' because GetHiddenFieldsListForTable looks it up by that name.
    ''' </summary>
    Private Sub InitializeCachedComponent()
        ' Setup SELECT command
        Me.cmdGetCachedHiddenFieldsByTable = New CytaTor.TalbedexDbCommand("SELECT FIELDNAME, TABLENAME FROM HIDDENFIELD WHERE (TABLENAME = ?)")
        Me.cmdGetCachedHiddenFieldsByTable.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() _
            {New System.Data.OleDb.OleDbParameter("TABLENAME", System.Data.OleDb.OleDbType.VarWChar, 64, "TABLENAME")})
    End Sub


#End Region

#Region " IHiddenFieldServices members "

    'Returns an ArrayList, in the form of "TABLE.FIELDNAME".
    Public Function GetHiddenFieldsList() As ArrayList Implements ValleRo.IHiddenFieldServices.GetHiddenFieldsList
        ' Each entry is TABLENAME & "." & FIELDNAME, for example "DEVICE.STATUS". Rows where
        ' either column is empty or NULL are skipped, since DBNull converts to an empty string.
        Dim list As New ArrayList
        Dim reader As System.Data.IDataReader = Nothing

        ' Setup connection fields before executing command
        Me.cmdGetHiddenFields.Connection = MyBase.DataConnection.DbConnection
        Me.cmdGetHiddenFields.Transaction = MyBase.DataConnection.DbTransaction

        Try
            reader = Me.cmdGetHiddenFields.ExecuteReader()
            While reader.Read()
                If reader("TABLENAME").ToString().Length > 0 AndAlso reader("FIELDNAME").ToString().Length > 0 Then
                    list.Add(reader("TABLENAME").ToString() & "." & reader("FIELDNAME").ToString())
                End If
            End While
        Finally
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try

        Return list
    End Function

    'Returns an ArrayList, containing FIELDNAME values.
    Public Function GetHiddenFieldsListForTable(ByVal table As String) As ArrayList Implements ValleRo.IHiddenFieldServices.GetHiddenFieldsListForTable
        Dim list As New ArrayList
        Dim reader As System.Data.IDataReader = Nothing

        ' Nothing returns an empty list without querying; an empty string still queries.
        If IsNothing(table) Then Return list

        Try
            ' Setup connection fields before executing command
            Me.cmdGetCachedHiddenFieldsByTable.TalbedexDbSetDbInfo(MyBase.DataConnection.DbConnection, MyBase.DataConnection.DbTransaction)

            CType(Me.cmdGetCachedHiddenFieldsByTable.Parameters.Item("TABLENAME"), Data.IDataParameter).Value = table

            reader = Me.cmdGetCachedHiddenFieldsByTable.ExecuteReader(CommandBehavior.SingleResult)
            While reader.Read()
                If reader("FIELDNAME").ToString().Length > 0 Then
                    list.Add(reader("FIELDNAME").ToString())
                End If
            End While
        Finally
            If reader IsNot Nothing AndAlso Not reader.IsClosed Then
                reader.Close()
            End If
        End Try

        Return list
    End Function

    ''' <summary>
    ''' Replaces the table's whole hidden set. All its rows are deleted before the new ones are
    ''' inserted, so an empty list clears it. An empty field is not inserted, and when table is
    ''' empty no field is inserted. A field listed twice is inserted twice. Exceptions are passed
    ''' on to the caller. A failure after the delete leaves only the rows inserted before it,
    ''' unless the caller's transaction is rolled back.
    ''' </summary>
    Public Sub SetHiddenFieldsListForTable(ByVal table As String, ByVal fields As System.Collections.ArrayList) Implements ValleRo.IHiddenFieldServices.SetHiddenFieldsListForTable
        Try
            ' First, remove all fields within the table.
            ' Setup connection fields before executing command
            Me.cmdRemoveAllFields.Connection = MyBase.DataConnection.DbConnection
            Me.cmdRemoveAllFields.Transaction = MyBase.DataConnection.DbTransaction

            Me.cmdRemoveAllFields.Parameters("TABLENAME").Value = table
            Me.cmdRemoveAllFields.ExecuteNonQuery()

            ' Second, insert all fields within the table.
            For Each field As String In fields
                If table.Length > 0 AndAlso field.Length > 0 Then
                    ' Setup connection fields before executing command
                    Me.cmdInsertField.Connection = MyBase.DataConnection.DbConnection
                    Me.cmdInsertField.Transaction = MyBase.DataConnection.DbTransaction

                    Me.cmdInsertField.Parameters("TABLENAME").Value = table
                    Me.cmdInsertField.Parameters("FIELDNAME").Value = field
                    Me.cmdInsertField.ExecuteNonQuery()
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
