Imports System.Data.OleDb

''' <summary>
''' The component setup of dalProcedure: daProcedure reads one CALPROCEDURE row by CODE and writes
''' it back. Its commands name every column of dsProcedure.CALPROCEDURE; the database assigns CODE.
''' </summary>
Partial Public Class dalProcedure

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dbConnection = New OleDbConnection()
        Me.daProcedure = New OleDbDataAdapter()
        Me.DsProcedure1 = New FensaVik.dsProcedure()
        Me.OleDbSelectCommand1 = New OleDbCommand()
        Me.OleDbInsertCommand1 = New OleDbCommand()
        Me.OleDbUpdateCommand1 = New OleDbCommand()
        Me.OleDbDeleteCommand1 = New OleDbCommand()
        CType(Me.DsProcedure1, System.ComponentModel.ISupportInitialize).BeginInit()

        Dim columns As New List(Of DataColumn)
        For Each column As DataColumn In Me.DsProcedure1.CALPROCEDURE.Columns
            If column.ColumnName <> "CODE" Then columns.Add(column)
        Next
        Dim names As String() = columns.ConvertAll(Function(c) c.ColumnName).ToArray()

        Me.daProcedure.SelectCommand = Me.OleDbSelectCommand1
        Me.daProcedure.InsertCommand = Me.OleDbInsertCommand1
        Me.daProcedure.UpdateCommand = Me.OleDbUpdateCommand1
        Me.daProcedure.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daProcedure.MissingSchemaAction = MissingSchemaAction.AddWithKey
        Me.daProcedure.TableMappings.Add("Table", "CALPROCEDURE")

        Me.DsProcedure1.DataSetName = "dsProcedure"
        Me.DsProcedure1.Locale = New System.Globalization.CultureInfo("fi-FI")

        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, " & String.Join(", ", names) & " FROM CALPROCEDURE WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New OleDbParameter("CODE", OleDbType.Integer, 4, "CODE"))

        Me.OleDbInsertCommand1.CommandText = "INSERT INTO CALPROCEDURE(" & String.Join(", ", names) & ") VALUES (" & _
            String.Join(", ", Array.ConvertAll(names, Function(n) "?")) & ")"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        For Each column As DataColumn In columns
            Me.OleDbInsertCommand1.Parameters.Add(NewColumnParameter(column, column.ColumnName))
        Next

        Me.OleDbUpdateCommand1.CommandText = "UPDATE CALPROCEDURE SET " & _
            String.Join(", ", Array.ConvertAll(names, Function(n) n & " = ?")) & " WHERE (CODE = ?)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        For Each column As DataColumn In columns
            Me.OleDbUpdateCommand1.Parameters.Add(NewColumnParameter(column, column.ColumnName))
        Next
        Me.OleDbUpdateCommand1.Parameters.Add(New OleDbParameter("Original_CODE", OleDbType.Integer, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", DataRowVersion.Original, Nothing))

        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM CALPROCEDURE WHERE (CODE = ?)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New OleDbParameter("Original_CODE", OleDbType.Integer, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", DataRowVersion.Original, Nothing))

        CType(Me.DsProcedure1, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

    ''' <summary>
    ''' A parameter bound to the column's current value, typed after the column's data type.
    ''' </summary>
    Private Shared Function NewColumnParameter(ByVal column As DataColumn, ByVal name As String) As OleDbParameter
        Dim oleType As OleDbType
        Select Case Type.GetTypeCode(column.DataType)
            Case TypeCode.Int32 : oleType = OleDbType.Integer
            Case TypeCode.Int16 : oleType = OleDbType.SmallInt
            Case TypeCode.Byte : oleType = OleDbType.UnsignedTinyInt
            Case TypeCode.Double : oleType = OleDbType.Double
            Case TypeCode.Single : oleType = OleDbType.Single
            Case TypeCode.Decimal : oleType = OleDbType.Numeric
            Case TypeCode.DateTime : oleType = OleDbType.DBTimeStamp
            Case TypeCode.Boolean : oleType = OleDbType.Boolean
            Case Else : oleType = OleDbType.VarWChar
        End Select
        Return New OleDbParameter(name, oleType, 0, column.ColumnName)
    End Function

End Class
