' Stores and reads saved filters: a FILTER row holds the name, criteria text, description, owner
' code and POS flag, the filter's SQL text sits in a FILTERQUERY row keyed by the filter code, and
' FILTERACCESSIBILITY rows link the filter to person groups. Reads and group-list changes run on
' the session's own connection and transaction. Creating, updating and deleting a filter open a
' separate connection with a transaction of their own, so those writes commit or roll back
' together, apart from the caller's work. A new filter's code comes from getLastAddedFilterItem
' right after the FILTER insert, and the FILTERQUERY row is written under that code.
Imports ValleRo
Imports ValleRo.RenleRo
Imports FensaVik
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections
Imports System.Text

Public Class FilterListCalls

    ''' <summary>
    ''' Returns (FILTERNAME, CODE) pairs ordered by name, limited to the POS or non-POS set chosen
    ''' by isPos. Supervisors get every filter of that set. Other users get only three kinds of
    ''' filter: filters granted to a group they are linked to in PERSONLINK, filters whose
    ''' accessibility subquery matches a NULL FILTERCODE, and filters whose ONLYFORUSERCODE equals
    ''' their PERSON.PERSONCODE.
    ''' </summary>
    Friend Shared Function GetFilterLists(ByVal isPos As Boolean, ByVal session As Session) As ListObj()

        Dim sql As StringBuilder = New StringBuilder("SELECT * FROM FILTER")
        If Not session.User.Supervisor Then
            sql.Append(" WHERE (FILTER.CODE IN (SELECT DISTINCT FILTERCODE FROM FILTERACCESSIBILITY ")
            sql.Append("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
            sql.Append(CType(session.User, ListObj).DbCode)
            ' The outer parentheses close around both access alternatives, so the ISPOS condition
            ' added below applies to the whole OR and not only to the owner test.
            sql.Append(") OR FILTERACCESSIBILITY.FILTERCODE IS NULL) OR FILTER.ONLYFORUSERCODE = ")
            sql.Append("(SELECT PERSONCODE FROM PERSON WHERE CODE = " + CType(session.User, ListObj).DbCode.ToString() + ")) ")
            ' In VB, CInt(True) is -1 and CInt(False) is 0, so Math.Abs maps isPos=True to 1 and
            ' False to 0 to match the stored flag.
            sql.Append(" AND FILTER.ISPOS = " + Math.Abs(CInt(isPos)).ToString + " ")
        Else
            ' displays all the lists
            sql.Append(" WHERE (FILTER.ISPOS = " + Math.Abs(CInt(isPos)).ToString + ") ")
        End If
        sql.Append(" ORDER BY FILTERNAME")

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql.ToString, session.DbConnection, session.DbTransaction)

        Dim reader As IDataReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
        Dim arlist As ArrayList = New ArrayList
        ' Each row becomes one ListObj. A NULL CODE would make CInt throw, so every listed filter
        ' needs a code.
        While reader.Read()
            arlist.Add(New ListObj(reader("FILTERNAME").ToString, CInt((reader("CODE")))))
        End While
        reader.Close()
        dbCmd.Dispose()

        Return CType(arlist.ToArray(GetType(ListObj)), ListObj())
    End Function

    ''' <summary>
    ''' Inserts the FILTER row, reads back its code, then inserts the FILTERQUERY row under that
    ''' code, all in one transaction on a separate connection. It returns the name with the new
    ''' code.
    ''' </summary>
    Public Shared Function NewFilterItem(ByVal sFilterName As String, ByVal OnlyForUserCode As Integer, ByVal sqlQuery As String, ByVal filterCriterias As String, ByVal description As String, ByVal isPos As Boolean, ByVal session As Session) As ListObj
        Dim myCon As OleDb.OleDbConnection = session.GetNewSeparatedConnection

        Dim myTrans As OleDbTransaction = myCon.BeginTransaction()

        Dim sql As New StringBuilder
        ' OLE DB binds "?" markers by position, so the three parameters below must be added in the
        ' order FILTERNAME, FILTERCRITERIAS, DESCRIPTION. ISPOS goes into the text as the quoted
        ' string '1' or '0', computed the same way as in GetFilterLists.
        sql.Append("INSERT INTO FILTER (FILTERNAME,ONLYFORUSERCODE,FILTERCRITERIAS,DESCRIPTION,ISPOS) VALUES (?," + OnlyForUserCode.ToString + ",?,?,'" + Math.Abs(CInt(isPos)).ToString + "') ")

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql.ToString, myCon, myTrans)

        Dim myPrmName As OleDbParameter
        myPrmName = New OleDbParameter("FILTERNAME", OleDbType.VarWChar, 100, "FILTERNAME")
        myPrmName.Value = sFilterName
        dbCmd.Parameters.Add(myPrmName)

        Dim myPrmFiltercriterias As OleDbParameter
        myPrmFiltercriterias = New OleDbParameter("FILTERCRITERIAS", OleDbType.LongVarWChar)
        myPrmFiltercriterias.Value = filterCriterias
        dbCmd.Parameters.Add(myPrmFiltercriterias)

        Dim myPrmDescription As OleDbParameter
        myPrmDescription = New OleDbParameter("DESCRIPTION", OleDbType.VarWChar, 500, "DESCRIPTION")
        myPrmDescription.Value = description
        dbCmd.Parameters.Add(myPrmDescription)

        Try
            ' An insert that reports no affected row stops the method with
            ' InvalidOperationException before anything is committed. Only OleDbException reaches
            ' the rollback below.
            If dbCmd.ExecuteNonQuery() < 1 Then
                Throw New InvalidOperationException
            End If

            Dim lastAddedId As Integer = 0
            ' This runs inside the same transaction, so the FILTER row inserted above is visible
            ' to the MAX(CODE) query, which counts only the filters of this name.
            lastAddedId = getLastAddedFilterItem(myCon, myTrans, sFilterName)

            Dim sqlQuerySB As New StringBuilder
            sqlQuerySB.Append("INSERT INTO FILTERQUERY (FILTERCODE,SQLQUERY) VALUES (" + lastAddedId.ToString + ",?) ")

            dbCmd = New OleDbCommand(sqlQuerySB.ToString, myCon, myTrans)

            Dim myPrmSqlQuery As OleDbParameter
            myPrmSqlQuery = New OleDbParameter("SQLQUERY", OleDbType.LongVarWChar)
            myPrmSqlQuery.Value = sqlQuery
            dbCmd.Parameters.Add(myPrmSqlQuery)

            If dbCmd.ExecuteNonQuery() < 1 Then
                Throw New InvalidOperationException
            End If

            ' Commit happens only after both rows exist, so a FILTER row is never committed
            ' without its FILTERQUERY row by this path.
            myTrans.Commit()

            Return New ListObj(sFilterName, lastAddedId)
        Catch ex As OleDbException
            ' Database errors undo both inserts and surface to the caller wrapped in
            ' BxInvalidOperationExeption.
            myTrans.Rollback()
            Throw New BxInvalidOperationExeption(ex)
        Finally
            dbCmd.Dispose()
            myCon.Dispose()
            myTrans.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Rewrites name, owner, criteria and description of an existing filter and then its
    ''' FILTERQUERY text in one separate transaction. ISPOS is left unchanged. The returned ListObj
    ''' reuses the given code.
    ''' </summary>
    Public Shared Function UpdateFilterItem(ByVal filterCode As Integer, ByVal sFilterName As String, ByVal OnlyForUserCode As Integer, ByVal sqlQuery As String, ByVal filterCriterias As String, ByVal description As String, ByVal session As Session) As ListObj
        Dim myCon As OleDb.OleDbConnection = session.GetNewSeparatedConnection

        Dim myTrans As OleDbTransaction = myCon.BeginTransaction()

        Dim sql As New StringBuilder
        ' Parameter order again has to follow the "?" order: name, criteria, description.
        sql.Append("UPDATE FILTER SET FILTERNAME = ?, ONLYFORUSERCODE = " + OnlyForUserCode.ToString + ", FILTERCRITERIAS = ?, DESCRIPTION = ? ")
        sql.Append(" WHERE CODE= " + filterCode.ToString + "")

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql.ToString, myCon, myTrans)

        Dim myPrmName As OleDbParameter
        myPrmName = New OleDbParameter("FILTERNAME", OleDbType.VarWChar, 100, "FILTERNAME")
        myPrmName.Value = sFilterName
        dbCmd.Parameters.Add(myPrmName)

        Dim myPrmFiltercriterias As OleDbParameter
        myPrmFiltercriterias = New OleDbParameter("FILTERCRITERIAS", OleDbType.LongVarWChar)
        myPrmFiltercriterias.Value = filterCriterias
        dbCmd.Parameters.Add(myPrmFiltercriterias)

        Dim myPrmDescription As OleDbParameter
        myPrmDescription = New OleDbParameter("DESCRIPTION", OleDbType.VarWChar, 500, "DESCRIPTION")
        myPrmDescription.Value = description
        dbCmd.Parameters.Add(myPrmDescription)


        Try
            If dbCmd.ExecuteNonQuery() < 1 Then
                Throw New InvalidOperationException
            End If

            Dim sqlQuerySB As New StringBuilder
            sqlQuerySB.Append("UPDATE FILTERQUERY SET SQLQUERY = ? ")
            sqlQuerySB.Append(" WHERE FILTERCODE= " + filterCode.ToString + "")

            dbCmd = New OleDbCommand(sqlQuerySB.ToString, myCon, myTrans)

            Dim myPrmSqlQuery As OleDbParameter
            myPrmSqlQuery = New OleDbParameter("SQLQUERY", OleDbType.LongVarWChar)
            myPrmSqlQuery.Value = sqlQuery
            dbCmd.Parameters.Add(myPrmSqlQuery)

            ' A filter that has no FILTERQUERY row makes this second update affect zero rows. That
            ' throws and skips the commit, so the FILTER changes are not committed either.
            If dbCmd.ExecuteNonQuery() < 1 Then
                Throw New InvalidOperationException
            End If

            myTrans.Commit()

            Return New ListObj(sFilterName, filterCode)
        Catch ex As OleDbException
            myTrans.Rollback()
            Throw New BxInvalidOperationExeption(ex)
        Finally
            dbCmd.Dispose()
            myCon.Dispose()
            myTrans.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' If no row matches, the result is Nothing. A NULL column becomes an empty string, because
    ''' DBNull.ToString returns String.Empty. If several rows match, the last value read wins.
    ''' </summary>
    Friend Shared Function GetFilterCrit(ByVal filtercode As Integer, ByVal session As Session) As String
        Dim sql As String = "SELECT FILTERCRITERIAS FROM FILTER WHERE CODE = " + filtercode.ToString + " "

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)

        Dim reader As IDataReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
        Dim sFilterCrit As String = Nothing
        While reader.Read()
            sFilterCrit = reader("FILTERCRITERIAS").ToString
        End While
        reader.Close()
        dbCmd.Dispose()

        Return sFilterCrit
    End Function

    ''' <summary>
    ''' Follows the same rules as GetFilterCrit, but reads the filter's SQL text from FILTERQUERY.
    ''' </summary>
    Friend Shared Function GetSQLQuery(ByVal filtercode As Integer, ByVal session As Session) As String
        Dim sql As String = "SELECT SQLQUERY FROM FILTERQUERY WHERE FILTERCODE = " + filtercode.ToString + " "

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)

        Dim reader As IDataReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
        Dim sqlQuery As String = Nothing
        While reader.Read()
            sqlQuery = reader("SQLQUERY").ToString
        End While
        reader.Close()
        dbCmd.Dispose()

        Return sqlQuery
    End Function

    '/// this is used instead of @@ IDENTITY because this call works
    '/// even when different connections are used for data insertion.
    '/// @@ IDENTITY returns the value of the last inserted ID in 
    '/// the current connection
    Friend Shared Function getLastAddedFilterItem(ByVal dbCon As OleDbConnection, ByVal dbTrans As OleDbTransaction, Optional ByVal filterName As String = Nothing) As Integer
        ' Without a name this takes the highest CODE in the whole table. With a name it takes the
        ' highest code among filters of that name; for example, filters named "A" with codes 5 and
        ' 12 give 12.
        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand("SELECT MAX(CODE) AS CODE FROM FILTER", dbCon, dbTrans)
        ' With a filter name, only the filters of that name count, so a filter that another
        ' session adds meanwhile under another name is not taken.
        If filterName IsNot Nothing Then
            dbCmd.CommandText &= " WHERE FILTERNAME = ?"
            dbCmd.Parameters.Add(New OleDbParameter("FILTERNAME", filterName))
        End If

        Dim value As Object = dbCmd.ExecuteScalar
        ' No matching rows make MAX return NULL, which arrives as DBNull and is turned into 0, so
        ' callers get 0 rather than an exception.
        If Not value Is Nothing AndAlso Not value Is DBNull.Value AndAlso IsNumeric(value) Then
            Return CInt(value)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Follows the same rules as GetFilterCrit, but reads DESCRIPTION.
    ''' </summary>
    Friend Shared Function GetDescription(ByVal filtercode As Integer, ByVal session As Session) As String
        Dim sql As String = "SELECT DESCRIPTION FROM FILTER WHERE CODE = " + filtercode.ToString + " "

        Dim dbCmd As IDbCommand
        dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)

        Dim reader As IDataReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)
        Dim description As String = Nothing
        While reader.Read()
            description = reader("DESCRIPTION").ToString
        End While
        reader.Close()
        dbCmd.Dispose()

        Return description
    End Function

    ''' <summary>
    ''' Removes the group links, then the FILTERQUERY row, then the FILTER row, all in one
    ''' transaction on a separate connection. The rows keyed by the filter code go before the FILTER
    ''' row itself.
    ''' </summary>
    Friend Shared Sub DeleteFilter(ByVal filterCode As Integer, ByVal session As Session)
        Dim myCon As OleDb.OleDbConnection = session.GetNewSeparatedConnection
        Dim myTrans As OleDbTransaction = myCon.BeginTransaction()

        Dim dbCmd As IDbCommand = Nothing

        Try
            ' Passing this method's connection and transaction puts the accessibility delete in
            ' the same unit as the two deletes below.
            clearFilterAcessibility(filterCode, myCon, myTrans)

            Dim sql As StringBuilder = New StringBuilder
            sql.Append("DELETE FROM FILTERQUERY ")
            sql.Append(" WHERE FILTERCODE= " + filterCode.ToString + "")

            dbCmd = New OleDbCommand(sql.ToString, myCon, myTrans)
            ' A filter without a FILTERQUERY row throws here, so neither the FILTER delete nor the
            ' commit runs.
            If dbCmd.ExecuteNonQuery() < 1 Then
                Throw New InvalidOperationException
            End If

            sql = New StringBuilder
            sql.Append("DELETE FROM FILTER ")
            sql.Append(" WHERE CODE= " + filterCode.ToString + "")

            dbCmd = New OleDbCommand(sql.ToString, myCon, myTrans)

            If dbCmd.ExecuteNonQuery() < 1 Then
            End If

            myTrans.Commit()

        Catch ex As OleDbException
            myTrans.Rollback()
            Throw New BxInvalidOperationExeption(ex)
        Finally
            dbCmd.Dispose()
            myCon.Dispose()
            myTrans.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the group names that can use the filter, such as "Admins,
    ''' Sales". The result is an empty string when no group is linked or when an OleDbException
    ''' occurs.
    ''' </summary>
    Friend Shared Function GetFilterAccessibility(ByVal filtercode As Integer, ByVal session As Session) As String

        Dim returnStr As String = ""
        Dim reader As IDataReader = Nothing

        Dim separator As String = ""
        Dim dbCmd As IDbCommand = Nothing
        Try

            ' With site groups enabled, non-supervisors get their rows from
            ' DbhUser.BuildSiteAccessibilityQuery. Its result must have a NAME column for the loop
            ' below. Everyone else gets every linked group, sorted by name.
            If session.AppSettings.UserSecurity.SiteGroupEnabled AndAlso Not session.User.Supervisor Then

                Dim sql As String = DbhUser.BuildSiteAccessibilityQuery("FILTERACCESSIBILITY", "FILTERCODE", filtercode, session.User)

                dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)
                reader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

            Else

                Dim sql As String = "SELECT DISTINCT PERSONGROUP.CODE, PERSONGROUP.NAME " + _
                                    "FROM FILTERACCESSIBILITY INNER JOIN PERSONGROUP ON FILTERACCESSIBILITY.PGRPCODE = PERSONGROUP.CODE " + _
                                    "WHERE FILTERACCESSIBILITY.FILTERCODE = " + filtercode.ToString + " ORDER BY PERSONGROUP.NAME "

                dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)
                reader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

            End If

            ' separator is empty for the first name and ", " after it, so the list has no leading
            ' comma.
            While reader.Read()
                returnStr &= separator & reader("NAME").ToString
                separator = ", "
            End While

        Catch ex As OleDbException
            Console.WriteLine(ex)
            Return ""
        Finally
            If Not reader Is Nothing Then reader.Close()
            If Not dbCmd Is Nothing Then dbCmd.Dispose()
        End Try

        Return returnStr
    End Function

    ''' <summary>
    ''' Replaces the filter's group links with the codes in al, using the session's connection and
    ''' transaction, so committing is left to the caller. Duplicate codes in al are inserted once
    ''' per occurrence.
    ''' </summary>
    Friend Shared Sub saveFilterAcessibility(ByVal al As ArrayList, ByVal filterCode As Integer, ByVal session As Session)

        Dim sql As String
        Dim dbCmd As IDbCommand = Nothing

        Dim hiddenGroups As UserGroup() = Nothing

        If session.AppSettings.UserSecurity.SiteGroupEnabled Then
            ' Hidden groups are fetched before the clear, while this filter's FILTERACCESSIBILITY
            ' rows still exist.
            hiddenGroups = DbhUser.GetHiddenUsersGroupsInUse("FILTERACCESSIBILITY", "FILTERCODE", filterCode, session.User, session)
        End If

        ' Clearing first makes the result exactly al plus any restored hidden groups, rather than
        ' old links merged with new ones.
        clearFilterAcessibility(filterCode, session)

        If al.Count > 0 Then
            For Each code As Integer In al
                sql = "INSERT INTO FILTERACCESSIBILITY (FILTERCODE, PGRPCODE) VALUES (" + filterCode.ToString + " , " + code.ToString + " ) "
                dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)
                dbCmd.ExecuteNonQuery()
                dbCmd.Dispose()
            Next
        End If

        ' Hidden groups that al does not already contain are added back, so saving cannot drop
        ' them. For example, al = {3, 7} and hidden = {7, 9} leaves links to 3, 7 and 9.
        If session.AppSettings.UserSecurity.SiteGroupEnabled AndAlso Not hiddenGroups Is Nothing Then
            ' restore hidden groups
            For Each grp As UserGroup In hiddenGroups
                Dim add As Boolean = True
                If al.Count > 0 Then
                    For Each code As Integer In al
                        If code = grp.DbCode Then
                            add = False
                        End If
                    Next
                End If

                If add Then
                    sql = "INSERT INTO FILTERACCESSIBILITY (FILTERCODE, PGRPCODE) VALUES (" + filterCode.ToString + " , " + grp.DbCode.ToString + " ) "
                    dbCmd = New OleDbCommand(sql, session.DbConnection, session.DbTransaction)
                    dbCmd.ExecuteNonQuery()
                    dbCmd.Dispose()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs the delete inside the caller's session transaction.
    ''' </summary>
    Friend Shared Sub clearFilterAcessibility(ByVal filterCode As Integer, ByVal session As Session)
        clearFilterAcessibility(filterCode, session.DbConnection, session.DbTransaction)
    End Sub

    ''' <summary>
    ''' Taking an explicit connection and transaction lets DeleteFilter run this delete inside its
    ''' own separate transaction.
    ''' </summary>
    Friend Shared Sub clearFilterAcessibility(ByVal filterCode As Integer, ByVal dbCon As OleDbConnection, ByVal dbTrans As OleDbTransaction)
        Dim sql As New StringBuilder
        sql.Append("DELETE FROM FILTERACCESSIBILITY ")
        sql.Append(" WHERE FILTERCODE= " + filterCode.ToString + "")

        Dim dbCmd As IDbCommand = New OleDbCommand(sql.ToString, dbCon, dbTrans)

        Try
            ' Deleting zero rows is accepted, so clearing a filter that has no group links
            ' succeeds quietly.
            If dbCmd.ExecuteNonQuery() < 1 Then
            End If
        Catch ex As OleDbException
        Finally
            dbCmd.Dispose()
        End Try
    End Sub

End Class
