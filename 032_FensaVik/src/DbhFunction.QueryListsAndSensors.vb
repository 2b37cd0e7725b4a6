' Reads lookup lists and sensor-type rows from an OLE DB database, and inserts and deletes
' Callendar-Van Dusen sensor types. Each public overload that takes an IDataConnection passes on
' its DbConnection and DbTransaction, so every statement runs inside whatever transaction the
' caller's session has open. The list functions build a SQL string from their flags and read it
' with a single-result reader. Each row becomes a RenleRo item holding a display string and an
' integer code, and the array keeps the query's sort order. The CVD functions check for duplicate
' names, load one or many sensor types, delete or mark them removed, and insert new ones, and the
' save path checks the name before it inserts.
Imports ValleRo
Imports FensaVikQ = ElreTix
Imports AldeNex
Imports System.Text
Imports CytaTor
Imports ValtaRa
Imports System.Data.OleDb
Partial Public Class DbhFunction
    Inherits DbhBase
#Region "Query Lists"
    ''' <summary>The list below, on the session's connection and pending transaction.</summary>
    Public Shared Function GetFuncTemplatesList(ByVal bUdIncluded As Boolean, ByVal dataConnection As ValleRo.IDataConnection) As RenleRo.TemplFunc()
        Return GetFuncTemplatesList(bUdIncluded, dataConnection.DbConnection, dataConnection.DbTransaction)
    End Function

    ''' <summary>
    ''' Returns the function templates (rows with TEMPLATE = 1) as name/code pairs sorted by NAME.
    ''' When bUdIncluded is False, the row whose FUNCCODE is -20 is excluded; when it is True, every
    ''' template row comes back.
    ''' </summary>
    Public Shared Function GetFuncTemplatesList(ByVal bUdIncluded As Boolean, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As RenleRo.TemplFunc()

        Dim strSql As New System.Text.StringBuilder
        With strSql
            .Append("SELECT NAME, FUNCCODE FROM FUNC WHERE (TEMPLATE = 1) ")
            ' Each fragment ends in a space, so the pieces join cleanly. With bUdIncluded False
            ' the text is "SELECT NAME, FUNCCODE FROM FUNC WHERE (TEMPLATE = 1) AND FUNCCODE <>
            ' -20 ORDER BY NAME".
            If Not bUdIncluded Then
                .Append("AND FUNCCODE <> -20 ")
            End If
            .Append("ORDER BY NAME")
        End With

        Dim dbCmd As System.Data.IDbCommand = New OleDbCommand(strSql.ToString, dbConn, dbTrans)
        Dim dbReader As System.Data.IDataReader
        dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

        ' Rows are gathered in an untyped ArrayList and turned into a typed array at the end. An
        ' empty result gives a zero-length array, not Nothing.
        Dim List As New ArrayList
        While dbReader.Read
            ' CType to Int32 throws InvalidCastException if FUNCCODE is DBNull, and NAME goes
            ' through ToString.
            List.Add(New RenleRo.TemplFunc(dbReader.Item("NAME").ToString, CType(dbReader.Item("FUNCCODE"), Int32)))
        End While
        dbReader.Close()
        ' The reader is closed before the command is disposed, on the same connection and
        ' transaction the caller still owns.
        dbCmd.Dispose()
        Return CType(List.ToArray(GetType(RenleRo.TemplFunc)), RenleRo.TemplFunc())
    End Function

    ''' <summary>
    ''' Casts the enum to Integer so that both public overloads share one worker.
    ''' </summary>
    Public Shared Function GetQuantityList(ByVal IOcode As InOutCodes, ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetQuantityList(CType(IOcode, Integer), dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function

    Public Shared Function GetQuantityList(ByVal IOcode As Integer, ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetQuantityList(IOcode, dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function


    ''' <summary>
    ''' Narrows the non-removed quantities by IOcode. Input keeps rows with ISINPUT = 1, Output
    ''' keeps rows with ISOUTPUT = 1, and Supply keeps only CODE -1. Any other value adds no filter
    ''' and returns every non-removed quantity, sorted by VALUE.
    ''' </summary>
    Private Shared Function GetQuantityList(ByVal IOcode As Integer, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As RenleRo.ListObj()

        Dim strSql As New System.Text.StringBuilder
        strSql.Append("SELECT VALUE, CODE FROM QUANTITY WHERE REMOVED = 0 ")

        If IOcode = InOutCodes.Input Then
            strSql.Append("AND ISINPUT =1 ")
        ElseIf IOcode = InOutCodes.Output Then
            strSql.Append("AND ISOUTPUT =1 ")
        ElseIf IOcode = InOutCodes.Supply Then
            ' Concatenation renders the number as text, so Supply yields "SELECT VALUE, CODE FROM
            ' QUANTITY WHERE REMOVED = 0 AND CODE = -1 ORDER BY VALUE".
            strSql.Append("AND CODE = " & -1 & " ")
        End If
        strSql.Append("ORDER BY VALUE")
        Dim dbCmd As System.Data.IDbCommand = New OleDbCommand(strSql.ToString, dbConn, dbTrans)
        Dim dbReader As System.Data.IDataReader
        dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

        Dim List As New ArrayList
        While dbReader.Read
            List.Add(New RenleRo.ListObj(dbReader.Item("VALUE").ToString, CType(dbReader.Item("CODE"), Int32)))
        End While
        dbReader.Close()
        dbCmd.Dispose()
        Return CType(List.ToArray(GetType(RenleRo.ListObj)), RenleRo.ListObj())
    End Function

    Public Shared Function GetSupplyUnitList(ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetSupplyUnitList(dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function

    ''' <summary>
    ''' Returns the non-removed measurement units whose CODE lies between -4 and -1 inclusive, as
    ''' name/code pairs sorted by UNITNAME. No caller input changes the query.
    ''' </summary>
    Private Shared Function GetSupplyUnitList(ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As RenleRo.ListObj()

        Dim strSql As New System.Text.StringBuilder
        With strSql
            .Append("SELECT UNITNAME, CODE FROM MEASUNIT WHERE REMOVED = 0 ")
            .Append("AND (CODE >=-4 AND CODE <= -1) ")
            .Append("ORDER BY UNITNAME")
        End With
        Dim dbCmd As System.Data.IDbCommand = New OleDbCommand(strSql.ToString, dbConn, dbTrans)
        Dim dbReader As System.Data.IDataReader
        dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

        Dim List As New ArrayList
        While dbReader.Read
            List.Add(New RenleRo.ListObj(dbReader.Item("UNITNAME").ToString, CType(dbReader.Item("CODE"), Int32)))
        End While
        dbReader.Close()
        dbCmd.Dispose()
        Return CType(List.ToArray(GetType(RenleRo.ListObj)), RenleRo.ListObj())
    End Function

    Public Shared Function GetMethodList(ByVal IOcode As InOutCodes, ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetMethodList(CType(IOcode, Integer), dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function

    Public Shared Function GetMethodList(ByVal IOcode As Integer, ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetMethodList(IOcode, dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function
    ''' <summary>
    ''' Follows the same pattern as the quantity list, but on DIOMETHOD, where the third filter is
    ''' ISDIGITAL for InOutCodes.Digital. Any other IOcode returns every non-removed method. The
    ''' extra spaces inside the SQL fragments are harmless whitespace.
    ''' </summary>
    Private Shared Function GetMethodList(ByVal IOcode As Integer, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As RenleRo.ListObj()

        Dim strSql As New System.Text.StringBuilder
        strSql.Append("SELECT     VALUE, CODE")
        strSql.Append(" FROM         DIOMETHOD")
        strSql.Append(" WHERE     REMOVED = 0 ")

        If IOcode = InOutCodes.Input Then
            strSql.Append("AND ISINPUT =1 ")
        ElseIf IOcode = InOutCodes.Output Then
            strSql.Append("AND ISOUTPUT =1 ")
        ElseIf IOcode = InOutCodes.Digital Then
            strSql.Append("AND ISDIGITAL =1 ")
        End If
        strSql.Append("ORDER BY VALUE")

        ' This query runs through TalbedexDbCommand instead of OleDbCommand. Its reader is
        ' consumed through IDataReader exactly like the others.
        Dim dbCmd As TalbedexDbCommand = New TalbedexDbCommand(strSql.ToString, dbConn, dbTrans)
        Dim dbReader As IDataReader
        dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

        Dim List As New ArrayList
        While dbReader.Read
            List.Add(New RenleRo.ListObj(dbReader.Item("VALUE").ToString, CType(dbReader.Item("CODE"), Int32)))
        End While
        dbReader.Close()
        dbCmd.Dispose()
        Return CType(List.ToArray(GetType(RenleRo.ListObj)), RenleRo.ListObj())
    End Function

    Public Shared Function GetIOCategoryList(ByVal IOcode As InOutCodes, ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetIOCategoryList(CType(IOcode, Integer), dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function

    Public Shared Function GetIOCategoryList(ByVal IOcode As Integer, ByVal dataConnection As IDataConnection) As RenleRo.ListObj()

        Return GetIOCategoryList(IOcode, dataConnection.DbConnection, dataConnection.DbTransaction)

    End Function

    ''' <summary>
    ''' Only Input and Output narrow the category list. Every other IOcode, including Supply or
    ''' Digital, returns all non-removed categories sorted by VALUE.
    ''' </summary>
    Private Shared Function GetIOCategoryList(ByVal IOcode As Integer, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction) As RenleRo.ListObj()

        Dim strSql As New System.Text.StringBuilder
        strSql.Append("SELECT     VALUE, CODE")
        strSql.Append(" FROM         CATEGORY")
        strSql.Append(" WHERE     REMOVED = 0 ")

        If IOcode = InOutCodes.Input Then
            strSql.Append("AND ISINPUT =1 ")

        ElseIf IOcode = InOutCodes.Output Then
            strSql.Append("AND ISOUTPUT =1 ")
        End If
        strSql.Append("ORDER BY VALUE")

        Dim dbCmd As System.Data.IDbCommand = New OleDbCommand(strSql.ToString, dbConn, dbTrans)
        Dim dbReader As System.Data.IDataReader
        dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

        Dim List As New ArrayList
        While dbReader.Read
            List.Add(New RenleRo.ListObj(dbReader.Item("VALUE").ToString, CType(dbReader.Item("CODE"), Int32)))
        End While
        dbReader.Close()
        dbCmd.Dispose()
        Return CType(List.ToArray(GetType(RenleRo.ListObj)), RenleRo.ListObj())

    End Function

    ''' <summary>
    ''' Public entry point. clearCache defaults to False and is passed unchanged to the worker.
    ''' </summary>
    Public Shared Function GetSensorTypeList(ByVal RTD As Boolean, ByVal TC As Boolean, ByVal pH As Boolean, _
    ByVal CallendarVanDusen As Boolean, ByVal dataConnection As IDataConnection, Optional ByVal clearCache As Boolean = False) As RenleRo.ListObj()

        Return GetSensorTypeList(RTD, TC, pH, CallendarVanDusen, dataConnection.DbConnection, dataConnection.DbTransaction, clearCache)

    End Function

    ''' <summary>
    ''' Returns the newest non-removed sensor types in the requested families, sorted by family code
    ''' and then by name. The TC flag selects family -2, RTD selects -1, pH selects -3 and
    ''' CallendarVanDusen selects -4.
    ''' </summary>
    Private Shared Function GetSensorTypeList(ByVal RTD As Boolean, ByVal TC As Boolean, ByVal pH As Boolean, _
    ByVal CallendarVanDusen As Boolean, ByVal dbConn As OleDbConnection, ByVal dbTrans As OleDbTransaction, Optional ByVal clearCache As Boolean = False) As RenleRo.ListObj()

        Dim strSql As New System.Text.StringBuilder
        strSql.Append("SELECT     VALUE, CODE")
        strSql.Append(" FROM         SENSORTYPE")
        strSql.Append(" WHERE ")
        ' The parenthesis opens only when at least one family is requested, and it is closed at
        ' the matching test below. This keeps the OR terms grouped so that the REMOVED and
        ' ISNEWEST conditions apply to all of them.
        If TC Or RTD Or pH Or CallendarVanDusen Then
            strSql.Append("(")
        End If

        If TC Then
            strSql.Append("SENSORFAMILYCODE = ")
            strSql.Append(-2)
        End If

        ' Each later term adds " OR " only when an earlier flag was true, so the list never starts
        ' with OR. With TC and pH set, the text becomes "WHERE (SENSORFAMILYCODE = -2 OR
        ' SENSORFAMILYCODE = -3 ) AND REMOVED=0 AND ISNEWEST = 1 ".
        If RTD Then
            If TC Then
                strSql.Append(" OR ")
            End If
            strSql.Append("SENSORFAMILYCODE = ")
            strSql.Append(-1)
        End If

        If pH Then
            If TC Or RTD Then
                strSql.Append(" OR ")
            End If
            strSql.Append("SENSORFAMILYCODE = " & -3 & " ")
        End If
        If CallendarVanDusen Then
            If TC Or RTD Or pH Then
                strSql.Append(" OR ")
            End If
            strSql.Append("SENSORFAMILYCODE = " & -4 & " ")
        End If
        If TC Or RTD Or pH Or CallendarVanDusen Then
            strSql.Append(") AND REMOVED=0 AND ISNEWEST = 1 ")
        Else
            strSql.Append(" REMOVED=0 AND ISNEWEST = 1 ")
        End If

        strSql.Append("ORDER BY SENSORFAMILYCODE, VALUE")

        Dim dbCmd As New TalbedexDbCommand(strSql.ToString, dbConn, dbTrans)
        ' When clearCache is set, removeCachedResultsRow is called on this command before it
        ' executes.
        If clearCache Then
            dbCmd.removeCachedResultsRow()
        End If
        Dim dbReader As System.Data.IDataReader
        dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleResult)

        Dim List As New ArrayList
        While dbReader.Read
            List.Add(New RenleRo.ListObj(dbReader.Item("VALUE").ToString, CType(dbReader.Item("CODE"), Int32)))
        End While
        dbReader.Close()
        dbCmd.Dispose()
        Return CType(List.ToArray(GetType(RenleRo.ListObj)), RenleRo.ListObj())
    End Function

#End Region

#Region "CVD"

    ''' <summary>
    ''' Returns True when some newest, non-removed sensor type already has this VALUE, whatever its
    ''' family. A nonzero sensorCode excludes that code, so a record being renamed does not match
    ''' itself; passing 0 checks every row.
    ''' </summary>
    Public Shared Function CVDSensorNameExists(ByVal sensorName As String, ByVal sensorCode As Integer, ByVal dataConnection As IDataConnection) As Boolean
        Dim dbCmd As OleDbCommand = Nothing

        Try
            Dim strSql As New System.Text.StringBuilder
            strSql.Append("SELECT CODE ")
            strSql.Append("FROM SENSORTYPE ")
            strSql.Append("WHERE VALUE = ?")
            If sensorCode <> 0 Then
                strSql.Append(" AND CODE <> " & sensorCode)
            End If
            strSql.Append(" AND REMOVED = 0 AND ISNEWEST = 1")

            dbCmd = New OleDbCommand(strSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            ' The name is bound as a 64-character VarWChar parameter rather than written into the
            ' SQL text.
            Dim Param As New OleDbParameter("VALUE", OleDbType.VarWChar, 64, "VALUE")
            Param.Value = sensorName
            dbCmd.Parameters.Add(Param)
            ' ExecuteScalar gives Nothing when no row matches, so any matching row makes the
            ' result True.
            Return (dbCmd.ExecuteScalar() IsNot Nothing)
        Catch e As Exception
            Throw
        Finally
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads one newest, non-removed sensor type by CODE into a SensorCallendarVanDusen, or returns
    ''' Nothing when no such row exists. Fields are read through the ReadDb helpers.
    ''' </summary>
    Public Shared Function GetSensorCallendarVanDusen(ByVal sensorCode As Integer, _
            ByVal dataConnection As IDataConnection) As ValtaRa.SensorCallendarVanDusen
        Dim dbReader As IDataReader = Nothing
        Dim dbCmd As IDbCommand = Nothing

        Try
            Dim strSql As New System.Text.StringBuilder
            strSql.Append("SELECT VALUE, R0, A, B, C, LOWLIMIT, HIGHLIMIT, DISPLAYRESOLUTION FROM SENSORTYPE WHERE ISNEWEST = 1 AND REMOVED = 0 AND CODE = " & sensorCode)
            dbCmd = New OleDbCommand(strSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            ' SingleRow means only the first matching row is read.
            dbReader = dbCmd.ExecuteReader(CommandBehavior.SingleRow)
            Dim cvd As ValtaRa.SensorCallendarVanDusen
            If dbReader.Read Then
                cvd = New ValtaRa.SensorCallendarVanDusen(sensorCode)
                cvd.Name = ReadDb.GetString(dbReader, "VALUE")
                cvd.R0 = ReadDb.GetDouble(dbReader, "R0")
                cvd.A = ReadDb.GetDouble(dbReader, "A")
                cvd.B = ReadDb.GetDouble(dbReader, "B")
                cvd.C = ReadDb.GetDouble(dbReader, "C")
                cvd.LowLimit = ReadDb.GetDouble(dbReader, "LOWLIMIT")
                cvd.HighLimit = ReadDb.GetDouble(dbReader, "HIGHLIMIT")
                ' resolution is assigned only when DISPLAYRESOLUTION holds a value; otherwise it
                ' keeps whatever the constructor set.
                If Not IsDBNull(dbReader("DISPLAYRESOLUTION")) Then
                    cvd.resolution = ReadDb.GetInt32(dbReader, "DISPLAYRESOLUTION")
                End If
                Return cvd
            End If
            Return Nothing
        Catch dbex As OleDbException
            Throw dbex
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Loads the newest, non-removed sensor types whose CODE matches any Code in sensorCodes,
    ''' returned in database order because there is no ORDER BY. Codes with no such row are simply
    ''' absent from the list.
    ''' </summary>
    Public Shared Function GetAllSensorCallendarVanDusen( _
    ByVal sensorCodes() As RenleRo.ListObj, _
            ByVal dataConnection As IDataConnection) As ArrayList
        Dim list As New ArrayList
        Dim dbReader As IDataReader = Nothing
        Dim dbCmd As IDbCommand = Nothing
        Dim i As Integer = 0
        Try
            Dim strSql As New System.Text.StringBuilder
            strSql.Append("SELECT CODE, VALUE, R0, A, B, C, LOWLIMIT, HIGHLIMIT, DISPLAYRESOLUTION FROM SENSORTYPE WHERE ISNEWEST = 1 AND REMOVED = 0 ")
            ' Codes 5 and 7 give "AND (CODE = 5 OR CODE = 7)". An empty array adds no code filter,
            ' so every newest non-removed sensor type of every family is returned.
            For Each aSensorCodeObj As RenleRo.ListObj In sensorCodes
                If i = 0 Then
                    strSql.Append("AND (CODE = " & aSensorCodeObj.Code)
                Else
                    strSql.Append(" OR CODE = " & aSensorCodeObj.Code)
                End If
                i = i + 1
            Next
            If i > 0 Then
                strSql.Append(")")
            End If
            dbCmd = New OleDbCommand(strSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            dbReader = dbCmd.ExecuteReader()
            Dim cvd As ValtaRa.SensorCallendarVanDusen
            i = 0
            While dbReader.Read
                ' Each row carries its own CODE, because several rows come back in one read.
                cvd = New ValtaRa.SensorCallendarVanDusen(CType(dbReader("CODE"), Int32))
                cvd.Name = ReadDb.GetString(dbReader, "VALUE")
                cvd.R0 = ReadDb.GetDouble(dbReader, "R0")
                cvd.A = ReadDb.GetDouble(dbReader, "A")
                cvd.B = ReadDb.GetDouble(dbReader, "B")
                cvd.C = ReadDb.GetDouble(dbReader, "C")
                cvd.LowLimit = ReadDb.GetDouble(dbReader, "LOWLIMIT")
                cvd.HighLimit = ReadDb.GetDouble(dbReader, "HIGHLIMIT")
                If Not IsDBNull(dbReader("DISPLAYRESOLUTION")) Then
                    cvd.resolution = ReadDb.GetInt32(dbReader, "DISPLAYRESOLUTION")
                End If
                list.Add(cvd)
                i = i + 1

            End While
            Return list
        Catch dbex As OleDbException
            Throw dbex
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns False without touching the database when sensorCode is 0 or negative; for any
    ''' positive code it returns True. The only usage check is a lookup of the code in
    ''' ENTITYHISTORY.STYPECODE.
    ''' </summary>
    Public Shared Function DeleteSensorCallendarVanDusen(ByVal sensorCode As Integer, ByVal dataConnection As IDataConnection) As Boolean
        'Only delete cvd sensor if it is not used in any entity or action

        If sensorCode <= 0 Then Return False

        Dim dbCmd As IDbCommand = Nothing
        Dim strSql As New System.Text.StringBuilder
        Try
            Dim scalarResult As Object
            strSql.Append("SELECT STYPECODE FROM ENTITYHISTORY WHERE STYPECODE = " & sensorCode)
            dbCmd = New OleDbCommand(strSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
            scalarResult = dbCmd.ExecuteScalar()
            ' The first command is disposed before the variable is reused, so the Finally block
            ' only has to dispose the last command.
            dbCmd.Dispose()

            ' A referenced code is soft-deleted by setting REMOVED = 1, and the row stays so that
            ' history entries still resolve.
            If Not scalarResult Is Nothing AndAlso scalarResult IsNot DBNull.Value Then
                'Sensor exists do not delete it from database.
                strSql.Length = 0
                strSql.Append("UPDATE SENSORTYPE SET REMOVED = 1 WHERE CODE = " & sensorCode & "  ")
                dbCmd = New OleDbCommand(strSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                dbCmd.ExecuteNonQuery()
                Return True
            Else
                'Sensor does not exist delete it from database.
                strSql.Length = 0
                ' The row is deleted outright. The result is True even when no row had this code,
                ' because the affected-row count is not checked.
                strSql.Append("DELETE FROM SENSORTYPE WHERE CODE = " & sensorCode)
                dbCmd = New OleDbCommand(strSql.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)
                dbCmd.ExecuteNonQuery()
                Return True
            End If
        Catch dbex As OleDbException
            Throw dbex
        Finally
            If dbCmd IsNot Nothing Then dbCmd.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Inserts a new Callendar-Van Dusen sensor type and returns its CODE. If CVDSensorNameExists
    ''' finds the name, Exit Function returns the Integer default 0 and nothing is written.
    ''' </summary>
    Public Shared Function SaveSensorCallendarVanDusen(ByVal Sensor As ValtaRa.SensorCallendarVanDusen, ByVal dataConnection As IDataConnection) As Integer
        If CVDSensorNameExists(Sensor.Name, 0, dataConnection) Then
            Exit Function
        End If

        Dim dbCmd As IDbCommand
        ' OLE DB binds "?" placeholders by position, so the parameters must be added in the same
        ' order as the column list. ISNEWEST and REMOVED are fixed at 1 and 0 in the SQL text
        ' itself.
        dbCmd = New OleDbCommand("INSERT INTO SENSORTYPE " & _
                                     "(VALUE, R0, A, B, C, LOWLIMIT, HIGHLIMIT, DESCRIPTION, SENSORFAMILYCODE, DISPLAYRESOLUTION, ISNEWEST ,REMOVED) VALUES (? ,? ,? ,? ,? ,? ,? ,? , ?, ?, 1, 0)", _
                                     dataConnection.DbConnection, dataConnection.DbTransaction)
        Dim param0 As New OleDbParameter("VALUE", OleDbType.VarWChar, 64, "VALUE")
        param0.Value = Sensor.Name
        dbCmd.Parameters.Add(param0)
        Dim param1 As New OleDbParameter("R0", OleDbType.Double)
        param1.Value = Sensor.R0
        dbCmd.Parameters.Add(param1)
        Dim param2 As New OleDbParameter("A", OleDbType.Double)
        param2.Value = Sensor.A
        dbCmd.Parameters.Add(param2)
        Dim param3 As New OleDbParameter("B", OleDbType.Double)
        param3.Value = Sensor.B
        dbCmd.Parameters.Add(param3)
        Dim param4 As New OleDbParameter("C", OleDbType.Double)
        param4.Value = Sensor.C
        dbCmd.Parameters.Add(param4)
        Dim param5 As New OleDbParameter("LOWLIMIT", OleDbType.Double)
        param5.Value = Sensor.LowLimit
        dbCmd.Parameters.Add(param5)
        Dim param6 As New OleDbParameter("HIGHLIMIT", OleDbType.Double)
        param6.Value = Sensor.HighLimit
        dbCmd.Parameters.Add(param6)

        ' The sensor name is stored a second time, as DESCRIPTION.
        Dim param7 As New OleDbParameter("DESCRIPTION", OleDbType.VarWChar, 64, "DESCRIPTION")
        param7.Value = Sensor.Name
        dbCmd.Parameters.Add(param7)

        ' The family code is always -4, the same code that the CallendarVanDusen flag selects in
        ' GetSensorTypeList.
        Dim param8 As New OleDbParameter("SENSORFAMILYCODE", OleDbType.Integer)
        param8.Value = -4
        dbCmd.Parameters.Add(param8)

        Dim param9 As New OleDbParameter("DISPLAYRESOLUTION", OleDbType.Double)
        param9.Value = Sensor.resolution
        dbCmd.Parameters.Add(param9)

        Try
            ' When no row is affected, a message is only written to the console and the code goes
            ' on to look up the code.
            If dbCmd.ExecuteNonQuery() < 1 Then
                Console.WriteLine("No record affected by function SaveUserDefinedUnit()")
            End If

            ' The new row's code is taken as the highest CODE among the Callendar-Van Dusen sensor
            ' types of this name, read on the same connection and transaction as the insert, so a
            ' sensor type that another session adds meanwhile is not taken. If nothing numeric
            ' comes back, returnCode stays 0 and the SYSTEMCODE update below targets CODE 0.
            dbCmd.Dispose()
            dbCmd = New OleDbCommand("SELECT MAX (CODE) AS CODE FROM SENSORTYPE WHERE VALUE = ? AND SENSORFAMILYCODE = -4", dataConnection.DbConnection, _
                                     dataConnection.DbTransaction)
            dbCmd.Parameters.Add(New OleDbParameter("VALUE", Sensor.Name))
            Dim o As Object
            Dim returnCode As Integer
            o = dbCmd.ExecuteScalar()

            If Not o Is Nothing AndAlso o IsNot DBNull.Value AndAlso IsNumeric(o) Then
                returnCode = CType(o, Integer)
            End If
            dbCmd.Dispose()
            ' The new row's SYSTEMCODE is set equal to its own CODE. For example, a returnCode of
            ' 42 gives "UPDATE SENSORTYPE SET SYSTEMCODE = 42 WHERE CODE = 42".
            dbCmd = New OleDbCommand("UPDATE SENSORTYPE SET SYSTEMCODE = " & returnCode & " WHERE CODE = " & _
            returnCode & "  ", dataConnection.DbConnection, dataConnection.DbTransaction)
            dbCmd.ExecuteNonQuery()
            Return returnCode
        Catch objException As OleDbException
            Console.WriteLine(objException.Message)
            Throw New ValleRo.BxInvalidOperationExeption(objException)
        Finally
            ' dbCmd was assigned before the Try block, so it is never Nothing here. This disposes
            ' whichever command was created last.
            dbCmd.Dispose()
        End Try


    End Function

#End Region

End Class
