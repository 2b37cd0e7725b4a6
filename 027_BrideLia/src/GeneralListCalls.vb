Imports ValleRo
Imports ValleRo.RenleRo
Imports System.Collections
Imports System.Data
Imports System.Data.OleDb
Imports BxLibCS

''' <summary>
''' Generic lookups over any table that has a text column and an integer code column.
''' </summary>
Public Class GeneralListCalls

    ''' <summary>
    ''' Retrieve universal list objects
    ''' </summary>
    ''' <param name="sTable">Db table name</param>
    ''' <param name="sTextField">Db text field name</param>
    ''' <param name="sCodeField">Db code field name</param>
    ''' <param name="sFilter">additional filter, optional</param>
    ''' <param name="includeOnlyIsNewest">Flag if need to return only IsNewest=true 
    ''' records (true) or all records (false)</param>
    ''' <param name="excludeRemoved">Flag if need to exclude removed
    ''' </param>
    ''' <returns>List object containing retrieved universal records</returns>
    ''' <remarks>
    ''' excludeRemoved restricts the list to records where REMOVED = 0
    ''' </remarks>
    Friend Shared Function GetUniversalList(ByVal sTable As String, ByVal sTextField As String _
      , ByVal sCodeField As String, ByVal includeOnlyIsNewest As Boolean, ByVal excludeRemoved As Boolean _
      , ByVal sFilter As String, ByVal session As IDataConnection) As ListObj()

        Dim sql As SQLBuilder = New SQLBuilder

        sql.Add("SELECT " + sTextField + "," + sCodeField + " FROM " + sTable)

        ' "=" binds tighter than And here, so this reads as excludeRemoved And
        ' includeOnlyIsNewest.
        If excludeRemoved And includeOnlyIsNewest = True Then
            sql.Add(" WHERE REMOVED = 0 AND ISNEWEST <> 0")
        ElseIf excludeRemoved Then
            sql.Add(" WHERE REMOVED = 0")
        ElseIf includeOnlyIsNewest Then
            sql.Add(" WHERE ISNEWEST <> 0")
        End If

        ' Len(Trim(Nothing)) is 0 in VB, so a Nothing or blank filter adds nothing.
        If Len(Trim(sFilter)) > 0 Then
            ' sFilter is raw SQL. It is joined with AND when a WHERE clause was already written,
            ' and with WHERE otherwise.
            If excludeRemoved Or includeOnlyIsNewest Then
                sql.Add(" AND " + sFilter)
            Else
                sql.Add(" WHERE " + sFilter)
            End If
        End If

        sql.Add(" ORDER BY " + sTextField)

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql.SQL, session.DbConnection, session.DbTransaction)

        Dim reader As IDataReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
        Dim arlist As ArrayList = New ArrayList
        While reader.Read()
            ' The reader looks up columns by the same strings passed in, so they must match the
            ' returned column names. The code value must convert to Integer.
            arlist.Add(New ListObj(reader(sTextField).ToString, CInt((reader(sCodeField)))))
        End While
        reader.Close()
        dbCmd.Dispose()

        Return CType(arlist.ToArray(GetType(ListObj)), ListObj())

    End Function

    ''' <summary>
    ''' Executes a simple record insert.
    ''' </summary>
    ''' <param name="sText">The text to add.</param>
    ''' <param name="sTable">The table to insert in to.</param>
    ''' <param name="sTextField">The table text field.</param>
    ''' <param name="sCodeField">The table code field.</param>
    ''' <param name="excludeRemoved">Set to True to also write REMOVED = 0 for the new record.</param>
    ''' <param name="session">A session object.</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub AddRecordToUniversalList(ByVal sText As String, ByVal sTable As String _
      , ByVal sTextField As String, ByVal sCodeField As String, ByVal excludeRemoved As Boolean _
      , ByVal session As Session)

        Dim sql As String

        ' Runs in the session's transaction, and committing is left to the caller.
        If excludeRemoved Then
            sql = "INSERT INTO " + sTable + "(" + sTextField + ", REMOVED) VALUES (?,0)"
        Else
            sql = "INSERT INTO " + sTable + "(" + sTextField + ") VALUES (?)"
        End If

        Dim dbCmd As OleDbCommand
        dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)

        '/// Param1
        Dim param1 As OleDbParameter
        param1 = New OleDbParameter("sText", OleDbType.VarWChar)
        param1.Value = sText
        dbCmd.Parameters.Add(param1)

        dbCmd.ExecuteNonQuery()
        dbCmd.Dispose()

    End Sub

End Class
