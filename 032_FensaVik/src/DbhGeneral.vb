''' <summary>
''' Shared database helpers that build SQL against the caller's OleDb connection and transaction.
''' They cover existence checks, single-value lookups, the highest value of a column, integer column
''' updates, a check-out test on POSITION, DEVICE and FUNC rows, and a per-process database GUID.
''' Overload chains convert integer arguments with ToString and fill in defaults until they reach
''' one full implementation, so behavior changes belong there. Table and column names are spliced
''' into the SQL text, while most search values travel as positional OleDb parameters whose order
''' must match the question marks. The only shared state is the cached GUID string.
''' </summary>
Public Class DbhGeneral
    Inherits DbhBase

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Runs the parameterless constructor first, then stores the connection on the base class for
    ''' instance members that read MyBase.DataConnection.
    ''' </summary>
    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection)
        MyClass.New()
        MyBase.DataConnection = dataConnection
    End Sub

    ''' <summary>
    ''' Registers the component with the container, so disposing the container disposes it too.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' InitializeComponent is empty here, so construction only sets up the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose, not during finalization; the
        ' base class is told to dispose in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

#End Region

#Region " Fields "

    ''' <summary>
    ''' Holds the DATABASEGUID text once GetDatabaseGuid has read or created it. It is shared across
    ''' all instances and connections in the process and is never reset by code here, so later calls
    ''' skip the database.
    ''' </summary>
    Private Shared _databaseGuidString As String = Nothing

#End Region

#Region " Utility Functions "


    ''' <summary>
    ''' Converts the integer with ToString and checks a single equality condition.
    ''' </summary>
    Public Shared Function IfInSelectedTable(ByVal SearchValue As Integer, _
                                             ByVal sCodeField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return DbhGeneral.IfInSelectedTable(SearchValue.ToString(), _
                                            sCodeField, _
                                            sTable, _
                                            sSearchField, _
                                            dataConnection)
    End Function

    ''' <summary>
    ''' Passes an empty second field, which makes the full version drop the second condition and its
    ''' parameter.
    ''' </summary>
    Public Shared Function IfInSelectedTable(ByVal SearchValue As String, _
                                             ByVal sCodeField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return IfInSelectedTable(SearchValue, "", _
                                 sCodeField, _
                                 sTable, _
                                 sSearchField, "=", _
                                 "", "", _
                                 dataConnection)
    End Function

    ''' <summary>
    ''' Two-condition equality check with integer values, converted to strings before reaching the
    ''' string overload.
    ''' </summary>
    Public Shared Function IfInSelectedTable(ByVal SearchValue As Integer, _
                                             ByVal SearchValue2 As Integer, _
                                             ByVal sCodeField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal sSearchField2 As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return IfInSelectedTable(SearchValue.ToString(), _
                                 SearchValue2.ToString(), _
                                 sCodeField, _
                                 sTable, _
                                 sSearchField, _
                                 sSearchField2, _
                                 dataConnection)
    End Function

    ''' <summary>
    ''' Supplies "=" for both comparators; the second condition is only added when sSearchField2 is
    ''' not empty.
    ''' </summary>
    Public Shared Function IfInSelectedTable(ByVal SearchValue As String, _
                                             ByVal SearchValue2 As String, _
                                             ByVal sCodeField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal sSearchField2 As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return IfInSelectedTable(SearchValue, SearchValue2, _
                                 sCodeField, _
                                 sTable, _
                                 sSearchField, "=", _
                                 sSearchField2, "=", _
                                 dataConnection)

    End Function

    ''' <summary>
    ''' Lets the first value stay a string while the second is an integer, with caller-chosen
    ''' comparators.
    ''' </summary>
    Public Shared Function IfInSelectedTable(ByVal SearchValue As String, _
                                             ByVal SearchValue2 As Integer, _
                                             ByVal sCodeField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal sComparator As String, _
                                             ByVal sSearchField2 As String, _
                                             ByVal sComparator2 As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return IfInSelectedTable(SearchValue, SearchValue2.ToString, _
                                 sCodeField, _
                                 sTable, _
                                 sSearchField, sComparator, _
                                 sSearchField2, sComparator2, _
                                 dataConnection)
    End Function

    ''' <summary>
    ''' Full implementation: true when the SELECT returns at least one row, false when none comes
    ''' back or anything throws.
    ''' </summary>
    Public Shared Function IfInSelectedTable(ByVal SearchValue As String, _
                                             ByVal SearchValue2 As String, _
                                             ByVal sCodeField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal sComparator As String, _
                                             ByVal sSearchField2 As String, _
                                             ByVal sComparator2 As String, _
                                             ByVal dataConnection As ValleRo.IDataConnection) As Boolean

        ' Create command
        Dim dbCmd As OleDb.OleDbCommand = Nothing

        Try
            Dim sql As New System.Text.StringBuilder
            sql.Append(" SELECT    " & sCodeField & "")
            sql.Append(" FROM      " & sTable & "")
            ' The comparator is pasted straight after the field name, so "CODE" with ">=" yields
            ' "( CODE>= ?)"; any operator text the database accepts can be used.
            sql.Append(" WHERE     ( " & sSearchField & sComparator & " ?)")

            ' An empty sSearchField2 means one condition and one parameter; a Nothing
            ' sSearchField2 throws on Length, and the catch then returns False.
            If sSearchField2.Length > 0 Then
                sql.Append(" AND ( " & sSearchField2 & sComparator2 & " ?) ")
            End If

            ' The command runs inside the caller's transaction, so it sees that transaction's
            ' uncommitted changes.
            dbCmd = New OleDb.OleDbCommand(sql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            ' OleDb binds parameters by position, not by name, so this one must be added before
            ' the second to match the order of the question marks. Both values are sent as wide
            ' strings, whatever the column type.
            Dim Para As New OleDb.OleDbParameter("sText", OleDb.OleDbType.VarWChar)
            Para.Value = SearchValue
            dbCmd.Parameters.Add(Para)

            If sSearchField2.Length > 0 Then
                Dim Para2 As New OleDb.OleDbParameter("sText2", OleDb.OleDbType.VarWChar)
                Para2.Value = SearchValue2
                dbCmd.Parameters.Add(Para2)
            End If

            ' ExecuteScalar returns Nothing only when no row comes back; a row whose code field is
            ' NULL returns DBNull, which still counts as found.
            Return dbCmd.ExecuteScalar IsNot Nothing
        Catch exp As Exception
            ' Every exception, including a bad table or column name, is reported as not found.
            Return False
        Finally
            If dbCmd IsNot Nothing Then
                dbCmd.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Sets one integer column to a new value, or to NULL when nNewCode is Nothing, in every row
    ''' where that same column equals code. Example: code 5, nNewCode 7, table T and column F build
    ''' "UPDATE T SET F = 7 WHERE (F = 5)", so all rows holding 5 afterwards hold 7.
    ''' </summary>
    Public Shared Sub UpdateFieldInTable(ByVal code As Integer, _
                                         ByVal nNewCode As Object, _
                                         ByVal sTable As String, _
                                         ByVal sSearchTable As String, _
                                         ByVal dataConnection As ValleRo.IDataConnection)
        Dim sqlCmd As New System.Text.StringBuilder
        Dim dataCmd As System.Data.IDbCommand = Nothing

        With sqlCmd
            If nNewCode Is Nothing Then
                .Append("UPDATE " & sTable & " SET " & sSearchTable & " = NULL ")
            Else
                ' CInt accepts any convertible object; a value that cannot convert throws
                ' InvalidCastException before the command exists, and that exception is not
                ' wrapped.
                .Append("UPDATE " & sTable & " SET " & sSearchTable & " = " & CInt(nNewCode))
            End If
            .Append(" WHERE (" & sSearchTable & " = " & code & ")")
        End With

        Try
            dataCmd = New OleDb.OleDbCommand(sqlCmd.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            dataCmd.ExecuteNonQuery()
        Catch exportExp As OleDb.OleDbException
            ' Database errors reach the caller wrapped in BxInvalidOperationExeption; rolling back
            ' the transaction is left to the caller.
            Throw New ValleRo.BxInvalidOperationExeption(exportExp)
        Finally
            If dataCmd IsNot Nothing Then
                dataCmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Like UpdateFieldInTable, but the column written and the column matched differ, and the new
    ''' value cannot be NULL. Example: code 3, nNewCode 9, set column A and where column B give
    ''' "UPDATE T SET A = 9 WHERE (B = 3)".
    ''' </summary>
    Public Shared Sub SetFieldInTable(ByVal code As Integer, _
                                      ByVal nNewCode As Integer, _
                                      ByVal sTable As String, _
                                      ByVal sSearchTableSet As String, _
                                      ByVal sSearchTableWhere As String, _
                                      ByVal dataConnection As ValleRo.IDataConnection)
        Dim dbCmd As New System.Text.StringBuilder
        Dim dataCmd As System.Data.IDbCommand = Nothing

        With dbCmd
            .Append("UPDATE " & sTable & " SET " & sSearchTableSet & " = " & nNewCode)
            .Append(" WHERE (" & sSearchTableWhere & " = " & code & ")")
        End With

        Try
            dataCmd = New OleDb.OleDbCommand(dbCmd.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            dataCmd.ExecuteNonQuery()
        Catch exportExp As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(exportExp)
        Finally
            If dataCmd IsNot Nothing Then
                dataCmd.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Integer form of the lookup; the value is compared as its ToString text.
    ''' </summary>
    Public Shared Function GetValueWhereX(ByVal SearchValue As Integer, _
                                          ByVal sGetField As String, _
                                          ByVal sTable As String, _
                                          ByVal sSearchField As String, _
                                          ByVal session As ValleRo.IDataConnection) As String
        Return GetValueWhereX(SearchValue.ToString, sGetField, sTable, sSearchField, session)
    End Function

    ''' <summary>
    ''' Returns the first column of the first matching row as text, or an empty string when no row
    ''' matches.
    ''' </summary>
    Public Shared Function GetValueWhereX(ByVal SearchValue As String, _
                                          ByVal sGetField As String, _
                                          ByVal sTable As String, _
                                          ByVal sSearchField As String, _
                                          ByVal session As ValleRo.IDataConnection) As String
        Dim dbCmd As OleDb.OleDbCommand = Nothing

        Try
            Dim sql As New System.Text.StringBuilder
            sql.Append(" SELECT    " & sGetField & "")
            sql.Append(" FROM      " & sTable & "")
            sql.Append(" WHERE     ( " & sSearchField & " = ?)")

            dbCmd = New OleDb.OleDbCommand(sql.ToString, session.DbConnection, session.DbTransaction)
            Dim Para As New OleDb.OleDbParameter("sText", OleDb.OleDbType.VarWChar)
            Para.Value = SearchValue
            dbCmd.Parameters.Add(Para)

            Dim oReturnValue As Object
            oReturnValue = dbCmd.ExecuteScalar()

            ' A NULL column comes back as DBNull, whose ToString is also empty, so callers cannot
            ' tell NULL from no row.
            If oReturnValue Is Nothing Then
                Return ""
            Else
                Return oReturnValue.ToString
            End If

        Catch oleDbExc As OleDb.OleDbException
            ' Only OleDb errors become an empty string; other exceptions pass to the caller.
            Return ""
        Finally
            If dbCmd IsNot Nothing Then
                dbCmd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Integer form of the maximum lookup, comparing the value as its ToString text.
    ''' </summary>
    Public Shared Function GetMAXValueWhereX(ByVal SearchValue As Integer, _
                                             ByVal sGetField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal session As ValleRo.IDataConnection) As Integer
        Return GetMAXValueWhereX(SearchValue.ToString, sGetField, sTable, sSearchField, session)
    End Function

    'Retrieve the MAX(value) in the selected table where field is X
    Public Shared Function GetMAXValueWhereX(ByVal SearchValue As String, _
                                             ByVal sGetField As String, _
                                             ByVal sTable As String, _
                                             ByVal sSearchField As String, _
                                             ByVal session As ValleRo.IDataConnection) As Integer
        Dim oDbCmd As OleDb.OleDbCommand = Nothing

        Try
            Dim oSQL As New System.Text.StringBuilder
            oSQL.Append(" SELECT    " & sGetField & "")
            oSQL.Append(" FROM      " & sTable & "")
            oSQL.Append(" WHERE     ( " & sSearchField & " = ?) ")
            ' Sorting descending and reading only the first cell with ExecuteScalar yields the
            ' largest sGetField among matching rows; values 2, 8 and 5 give 8.
            oSQL.Append(" ORDER BY " & sGetField & " DESC")

            oDbCmd = New OleDb.OleDbCommand(oSQL.ToString, _
                                            session.DbConnection, _
                                            session.DbTransaction)

            Dim Para As New OleDb.OleDbParameter("sText", OleDb.OleDbType.VarWChar)
            Para.Value = SearchValue
            oDbCmd.Parameters.Add(Para)

            Dim oReturnValue As Object
            oReturnValue = oDbCmd.ExecuteScalar

            ' No row, a NULL, or a non-numeric value all give 0, so 0 also stands for nothing
            ' found.
            If Not oReturnValue Is Nothing AndAlso _
                IsDBNull(oReturnValue) = False AndAlso _
                IsNumeric(oReturnValue) = True Then

                ' CInt rounds a fractional value to the nearest integer, with halves going to
                ' even, so 2.5 becomes 2.
                Return CInt(oReturnValue)
            Else
                Return 0
            End If
        Catch oleDbExc As OleDb.OleDbException

        Finally
            ' Also reached after an OleDbException, which is swallowed; the function then ends
            ' without a Return and yields the Integer default of 0.
            If oDbCmd IsNot Nothing Then
                oDbCmd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' True when the item with code ncode is free (STATUS 0) or is marked (STATUS not 0) by
    ''' sUserID. False when no such row exists, the item is held by another user, or any error
    ''' occurs. sItem must be "POSITION", "DEVICE" or "FUNC"; any other text leaves the SQL empty.
    ''' </summary>
    Public Shared Function IsNotCheckedOutForOtherUser(ByVal sItem As String, _
                                                       ByVal ncode As Integer, _
                                                       ByVal sUserID As String, _
                                                       ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Dim dataCmd As CytaTor.TalbedexDbCommand = Nothing
        Dim sql As New System.Text.StringBuilder

        Try
            Select Case sItem
                Case "POSITION"
                    ' ncode is an Integer, so it is appended as a literal; the user ID goes inside
                    ' quotes after passing through DuplicateApostrophe.
                    sql.Append(" SELECT STATUS FROM POSITION WHERE ((POSCODE = ")
                    sql.Append(ncode)
                    sql.Append(" AND STATUS = 0) OR (POSCODE = ")
                    sql.Append(ncode)
                    sql.Append(" AND STATUS <> 0 AND STATUSUSER = '")
                    sql.Append(ValleRo.Helpers.DuplicateApostrophe(sUserID))
                    sql.Append("'))")
                Case "DEVICE"
                    sql.Append(" SELECT STATUS FROM DEVICE WHERE ((DEVCODE = ")
                    sql.Append(ncode)
                    sql.Append(" AND STATUS = 0) OR (DEVCODE = ")
                    sql.Append(ncode)
                    sql.Append(" AND STATUS <> 0 AND STATUSUSER = '")
                    sql.Append(ValleRo.Helpers.DuplicateApostrophe(sUserID))
                    sql.Append("'))")
                Case "FUNC"
                    ' A function row counts as the user's when either its device or its position
                    ' has STATUSUSER equal to sUserID. The outer joins keep function rows that
                    ' lack a device or a position, leaving those columns NULL, so that side of the
                    ' test never matches.
                    sql.Append("SELECT FUNC.STATUS FROM FUNC LEFT OUTER JOIN DEVICE ON FUNC.DEVCODE = ")
                    sql.Append("DEVICE.DEVCODE LEFT OUTER JOIN POSITION ON FUNC.POSCODE = POSITION.POSCODE ")
                    sql.Append("WHERE ((FUNC.FUNCCODE = ")
                    sql.Append(ncode)
                    ' AND binds tighter than OR, so the unparenthesised second branch still reads
                    ' as code match, nonzero status and user match.
                    sql.Append(") AND (FUNC.STATUS = 0)) OR (FUNC.FUNCCODE = ")
                    sql.Append(ncode)
                    sql.Append(") AND (FUNC.STATUS <> 0) AND (DEVICE.STATUSUSER = '")
                    sql.Append(ValleRo.Helpers.DuplicateApostrophe(sUserID))
                    sql.Append("' OR POSITION.STATUSUSER = '")
                    sql.Append(ValleRo.Helpers.DuplicateApostrophe(sUserID))
                    sql.Append("')")
            End Select

            dataCmd = New CytaTor.TalbedexDbCommand(sql.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)

            ' Only the presence of a row matters; a returned STATUS of 0 is still a non-Nothing
            ' value and gives true.
            Return dataCmd.ExecuteScalar() IsNot Nothing
        Catch ex As Exception
            Return False
        Finally
            If dataCmd IsNot Nothing Then
                dataCmd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the GUID stored in INFO.DATABASEGUID, creating and saving one when the column is
    ''' empty, and caches it for the rest of the process. Example: the first call reads an empty
    ''' value, writes a fresh GUID through the caller's transaction and caches it; later calls
    ''' return that GUID without querying, even for another connection.
    ''' </summary>
    Public Shared Function GetDatabaseGuid(ByVal dataConnection As System.Data.OleDb.OleDbConnection, ByVal dataTransaction As System.Data.OleDb.OleDbTransaction) As Guid
        If _databaseGuidString IsNot Nothing Then
            Return New Guid(_databaseGuidString)
        End If

        Dim cmd As System.Data.OleDb.OleDbCommand = Nothing
        Try
            Dim sql As String = "SELECT DATABASEGUID FROM INFO"
            cmd = New System.Data.OleDb.OleDbCommand(sql, dataConnection, dataTransaction)
            ' A NULL column comes back as DBNull, whose ToString is empty, so NULL and empty both
            ' lead to a new GUID.
            Dim guidString As String = cmd.ExecuteScalar().ToString

            If Not String.IsNullOrEmpty(guidString) Then
                _databaseGuidString = guidString
                ' The stored text must parse as a GUID; otherwise New Guid throws FormatException
                ' to the caller.
                Return New Guid(_databaseGuidString)
            Else
                ' Create and return a new Guid
                Dim newGuid As Guid = Guid.NewGuid()

                ' The UPDATE has no WHERE clause, so every INFO row gets the new value.
                sql = "UPDATE INFO SET DATABASEGUID = '" & newGuid.ToString & "'"
                ' The reading command is disposed before the variable is reused, so the Finally
                ' block only has to release the update command.
                cmd.Dispose()
                cmd = New System.Data.OleDb.OleDbCommand(sql, dataConnection, dataTransaction)
                cmd.ExecuteNonQuery()

                ' The cache is set only after the UPDATE runs without error; it does not depend on
                ' whether the caller's transaction later commits.
                _databaseGuidString = newGuid.ToString
                Return newGuid
            End If
        Catch ex As Exception
            ' Rethrowing keeps the original stack trace, while Finally still disposes the command.
            Throw
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds a TalbedexDbCommand with empty text only to call its removeAllCachedResultsRow.
    ''' </summary>
    Public Shared Sub ClearCache()
        Dim coordinatedCacheCmd As New CytaTor.TalbedexDbCommand("")
        coordinatedCacheCmd.removeAllCachedResultsRow()
    End Sub

#End Region

End Class
