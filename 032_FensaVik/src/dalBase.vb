Imports System.Data.OleDb

''' <summary>
''' Base of the dal* data-access components: each holds its OleDb adapter and commands, built by
''' its InitializeComponent, and binds them to the caller's connection and transaction in
''' SetDbParameters before they run.
''' </summary>
Public MustInherit Class dalBase
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Points every command of the component at the connection and pending transaction that the
    ''' caller's session holds.
    ''' </summary>
    Public MustOverride Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)

    ''' <summary>
    ''' Gives the adapter the commands of one table row by its key: the SELECT of every column of
    ''' the typed table WHERE key = ? (parameter named after the key), and the INSERT, UPDATE and
    ''' DELETE of the row, with the database assigning the key on INSERT.
    ''' </summary>
    Protected Shared Sub BuildKeyCommands(ByVal adapter As OleDbDataAdapter, ByVal table As DataTable, ByVal keyColumn As String, ByVal connection As OleDbConnection)
        Dim columns As New List(Of DataColumn)
        For Each column As DataColumn In table.Columns
            If column.ColumnName <> keyColumn Then columns.Add(column)
        Next
        Dim names As String() = columns.ConvertAll(Function(c) c.ColumnName).ToArray()
        Dim tableName As String = table.TableName
        Dim keyType As OleDbType = OleDbTypeOf(table.Columns(keyColumn))

        adapter.SelectCommand = New OleDbCommand("SELECT " & keyColumn & ", " & String.Join(", ", names) & " FROM " & tableName & " WHERE (" & keyColumn & " = ?)", connection)
        adapter.SelectCommand.Parameters.Add(New OleDbParameter(keyColumn, keyType, 0, keyColumn))

        adapter.InsertCommand = New OleDbCommand("INSERT INTO " & tableName & "(" & String.Join(", ", names) & ") VALUES (" &
                                                 String.Join(", ", Array.ConvertAll(names, Function(n) "?")) & ")", connection)
        adapter.UpdateCommand = New OleDbCommand("UPDATE " & tableName & " SET " & String.Join(", ", Array.ConvertAll(names, Function(n) n & " = ?")) &
                                                 " WHERE (" & keyColumn & " = ?)", connection)
        For Each column As DataColumn In columns
            adapter.InsertCommand.Parameters.Add(New OleDbParameter(column.ColumnName, OleDbTypeOf(column), 0, column.ColumnName))
            adapter.UpdateCommand.Parameters.Add(New OleDbParameter(column.ColumnName, OleDbTypeOf(column), 0, column.ColumnName))
        Next
        adapter.UpdateCommand.Parameters.Add(New OleDbParameter("Original_" & keyColumn, keyType, 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), keyColumn, DataRowVersion.Original, Nothing))

        adapter.DeleteCommand = New OleDbCommand("DELETE FROM " & tableName & " WHERE (" & keyColumn & " = ?)", connection)
        adapter.DeleteCommand.Parameters.Add(New OleDbParameter("Original_" & keyColumn, keyType, 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), keyColumn, DataRowVersion.Original, Nothing))

        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        adapter.TableMappings.Add("Table", tableName)
    End Sub

    ''' <summary>The OleDb type of a column, after its data type.</summary>
    Private Shared Function OleDbTypeOf(ByVal column As DataColumn) As OleDbType
        Select Case Type.GetTypeCode(column.DataType)
            Case TypeCode.Int32 : Return OleDbType.Integer
            Case TypeCode.Int16 : Return OleDbType.SmallInt
            Case TypeCode.Byte : Return OleDbType.UnsignedTinyInt
            Case TypeCode.Double : Return OleDbType.Double
            Case TypeCode.Single : Return OleDbType.Single
            Case TypeCode.Decimal : Return OleDbType.Numeric
            Case TypeCode.DateTime : Return OleDbType.DBTimeStamp
            Case TypeCode.Boolean : Return OleDbType.Boolean
            Case Else : Return OleDbType.VarWChar
        End Select
    End Function

    ''' <summary>Binds each of the adapter's commands to the caller's connection and transaction.</summary>
    Protected Shared Sub BindCommands(ByVal adapter As OleDbDataAdapter, ByVal dataConnection As ValleRo.IDataConnection)
        For Each cmd As OleDbCommand In New OleDbCommand() {adapter.SelectCommand, adapter.InsertCommand, adapter.UpdateCommand, adapter.DeleteCommand}
            cmd.Connection = dataConnection.DbConnection
            cmd.Transaction = dataConnection.DbTransaction
        Next
    End Sub

End Class
