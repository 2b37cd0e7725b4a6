' Reads and writes function and measuring-unit data in the database. Instance methods reuse
' command objects held as cmd fields, and each call binds them to the connection and transaction
' of the DataConnection member before running. Shared methods build a new OleDbCommand on the
' IDataConnection they are passed. The lookup methods catch OleDbException, write it to the
' console and return a default. The unlink and unit-saving methods rethrow it, either wrapped or
' as it stands. After inserting into MEASUNIT, the unit methods take MAX(CODE) as the new row's
' code and then link the row through SYSTEMCODE.
Imports System.Data.OleDb
Imports System.Text
Imports AldeNex
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa
Imports ValtaRa.Constants

Partial Public Class DbhFunction
    Inherits DbhBase

    ''' <summary>
    ''' Returns True only when the output category code is TalbedexStatus. No row, a null value
    ''' or an OleDbException all give False; the error is only written to the console.
    ''' </summary>
    Public Function IsFunctionSwitch(ByVal funcCode As Integer) As Boolean
        ' Connection and transaction are set again on every call so that the reused command runs
        ' inside whatever transaction DataConnection holds at that moment. OleDb rejects a command
        ' whose Transaction does not match the transaction pending on its connection.
        cmdGetOutputCathegoryCode.Connection = DataConnection.DbConnection
        cmdGetOutputCathegoryCode.Transaction = DataConnection.DbTransaction
        Dim o As Object
        Try
            cmdGetOutputCathegoryCode.Parameters("FUNCCODE").Value = funcCode
            o = cmdGetOutputCathegoryCode.ExecuteScalar
            ' AndAlso short-circuits, so CInt never sees Nothing or DBNull. A value that cannot
            ' convert to Integer throws InvalidCastException, which the OleDbException handler
            ' does not catch.
            If Not o Is Nothing AndAlso Not IsDBNull(o) AndAlso CInt(o) = ValtaRa.Constants.Quantities.STATE Then
                Return True
            End If
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Returns True only when the function's input quantity code equals Quantities.MASS. No row, a
    ''' null value or an OleDbException give False.
    ''' </summary>
    Public Function IsFunctionScale(ByVal funcCode As Integer) As Boolean
        cmdGetInputQuantityCode.Connection = DataConnection.DbConnection
        cmdGetInputQuantityCode.Transaction = DataConnection.DbTransaction
        Dim o As Object
        Try
            cmdGetInputQuantityCode.Parameters("FUNCCODE").Value = funcCode
            o = cmdGetInputQuantityCode.ExecuteScalar
            If Not o Is Nothing AndAlso Not IsDBNull(o) AndAlso CInt(o) = ValtaRa.Constants.Quantities.MASS Then
                Return True
            End If
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns True only for talbedexCheckList. No row, a null value or a database error gives
    ''' False.
    ''' </summary>
    Public Function IsFunctionCheckList(ByVal funcCode As Integer) As Boolean
        ' This shares the command object with IsFunctionScale and differs only in the constant it
        ' compares against. Because each call rebinds connection and transaction, the two can be
        ' called in any order.
        cmdGetInputQuantityCode.Connection = DataConnection.DbConnection
        cmdGetInputQuantityCode.Transaction = DataConnection.DbTransaction
        Dim o As Object
        Try
            cmdGetInputQuantityCode.Parameters("FUNCCODE").Value = funcCode
            o = cmdGetInputQuantityCode.ExecuteScalar
            If Not o Is Nothing AndAlso Not IsDBNull(o) AndAlso CInt(o) = ValtaRa.Constants.Quantities.CHECKLIST Then
                Return True
            End If
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Maps reference side codes 1 and 3 to role 1 and code 2 to role 2; any other code becomes 0.
    ''' For example, 3 queries with ENTITYROLECODE 1. The method returns UNITNAME from the first
    ''' row, or an empty string when there is no row or an OleDbException occurs.
    ''' </summary>
    Public Function GetAbsoluteErrorUnit(ByVal referenceSideCode As Integer, ByVal funcCode As Integer) As String
        Dim referenceSide As Integer = 0
        If referenceSideCode = 1 Or referenceSideCode = 3 Then
            referenceSide = 1
        ElseIf referenceSideCode = 2 Then
            referenceSide = 2
        End If
        cmdGetAbsoluteErrorUnit.Connection = DataConnection.DbConnection
        cmdGetAbsoluteErrorUnit.Transaction = DataConnection.DbTransaction
        Dim readerHistory As IDataReader = Nothing
        ' Assigning to the function name sets the default result, which stays in place if nothing
        ' is read or the query fails.
        GetAbsoluteErrorUnit = ""
        Try
            cmdGetAbsoluteErrorUnit.Parameters("ENTITYROLECODE").Value = referenceSide
            cmdGetAbsoluteErrorUnit.Parameters("FUNCCODE").Value = funcCode
            cmdGetAbsoluteErrorUnit.Parameters("FUNCCODE1").Value = funcCode
            readerHistory = cmdGetAbsoluteErrorUnit.ExecuteReader(CommandBehavior.SingleResult)
            If readerHistory.Read = True Then
                GetAbsoluteErrorUnit = readerHistory("UNITNAME").ToString
            End If
        Catch myException As OleDbException
            Console.WriteLine(myException)
        Finally
            ' The reader is closed in Finally, so it is released even when Read throws. It is
            ' still Nothing if ExecuteReader itself failed.
            If Not readerHistory Is Nothing Then readerHistory.Close()
        End Try
    End Function


    ''' <summary>
    ''' Converts the stored integer to TrFunTypes with CType, which does not check that the value is
    ''' a defined member, so an unknown code passes through unchanged. No row, DBNull or an
    ''' OleDbException leave the result at 0.
    ''' </summary>
    Public Function GetFunctionRelationShip(ByVal funcCode As Integer) As TrFunTypes
        cmdGetFunctionRelationShip.Connection = DataConnection.DbConnection
        cmdGetFunctionRelationShip.Transaction = DataConnection.DbTransaction
        GetFunctionRelationShip = 0
        Try
            Dim o As Object
            cmdGetFunctionRelationShip.Parameters("FUNCCODE").Value = funcCode
            o = cmdGetFunctionRelationShip.ExecuteScalar
            If Not o Is Nothing AndAlso Not IsDBNull(o) Then
                GetFunctionRelationShip = CType(CInt(o), TrFunTypes)
            End If
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try
    End Function

    ''' <summary>
    ''' Builds one ResultPointXmtr per row. Each input and output value is rebuilt from the stored
    ''' reading and its resolution, using away-from-zero rounding. The result is Nothing, never an
    ''' empty list, when there are no rows or the query fails, so callers must test for Nothing.
    ''' </summary>
    Public Function GetUserDefinedTrFuncPoints(ByVal funcCode As Integer) As ArrayList
        GetUserDefinedTrFuncPoints = Nothing
        Try
            AldeNex.Helpers.ClearParameters(cmdGetUserDefinedTrFuncPoints.Parameters)
            cmdGetUserDefinedTrFuncPoints.Connection = DataConnection.DbConnection
            cmdGetUserDefinedTrFuncPoints.Transaction = DataConnection.DbTransaction
            cmdGetUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = funcCode
            Dim readerPoints As IDataReader = cmdGetUserDefinedTrFuncPoints.ExecuteReader()

            Dim calPoints As New ArrayList
            Dim calPoint As ResultPointXmtr
            While (readerPoints.Read())
                calPoint = New ResultPointXmtr
                calPoint.InputVar = New Variable
                ' A null in any of the four columns makes CDbl or CInt throw InvalidCastException,
                ' which is outside the OleDbException handler.
                calPoint.InputVar.Value = New Value(CDbl(readerPoints("INPUTVALUE")), CInt(readerPoints("INPUTRESOLUTION")), Value.UseAwayFromZeroRounding)
                calPoint.OutputVar = New Variable
                calPoint.OutputVar.Value = New Value(CDbl(readerPoints("OUTPUTVALUE")), CInt(readerPoints("OUTPUTRESOLUTION")), Value.UseAwayFromZeroRounding)
                calPoints.Add(calPoint)
            End While
            ' Closing the reader here frees the connection for the next command, because an
            ' ADO.NET connection cannot run another command while a reader on it is open.
            readerPoints.Close()
            If calPoints.Count > 0 Then
                Return calPoints
            End If
            GetUserDefinedTrFuncPoints = Nothing
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the whole stored point set for funcCode: it deletes every existing row, then
    ''' inserts one row per list element, all inside DataConnection's transaction. Passing Nothing
    ''' only clears the set. Returns True only if every statement ran; on an OleDbException it
    ''' returns False. Statements that already executed stay in the transaction, so whether they
    ''' persist depends on how the caller ends that transaction.
    ''' </summary>
    Public Function SaveUserDefinedTransferFunctionPoints(ByVal funcCode As Integer, ByVal calPoints As ArrayList) As Boolean
        SaveUserDefinedTransferFunctionPoints = False
        Try
            AldeNex.Helpers.ClearParameters(cmdDeleteUserDefinedTrFuncPoints.Parameters)
            cmdDeleteUserDefinedTrFuncPoints.Connection = DataConnection.DbConnection
            cmdDeleteUserDefinedTrFuncPoints.Transaction = DataConnection.DbTransaction
            cmdDeleteUserDefinedTrFuncPoints.Parameters("FUNCCODE").Value = funcCode
            cmdDeleteUserDefinedTrFuncPoints.ExecuteNonQuery()
            If Not calPoints Is Nothing Then
                ' For Each casts each element to ResultPointXmtr, and any other element type
                ' throws InvalidCastException. RawReading and Resolution are stored so that
                ' GetUserDefinedTrFuncPoints can rebuild the same Value objects.
                For Each calPoint As ResultPointXmtr In calPoints
                    AldeNex.Helpers.ClearParameters(cmdInsertUserDefinedTrFuncPoint.Parameters)
                    cmdInsertUserDefinedTrFuncPoint.Connection = DataConnection.DbConnection
                    cmdInsertUserDefinedTrFuncPoint.Transaction = DataConnection.DbTransaction
                    cmdInsertUserDefinedTrFuncPoint.Parameters("FUNCCODE").Value = funcCode
                    cmdInsertUserDefinedTrFuncPoint.Parameters("INPUTVALUE").Value = calPoint.InputVar.Value.RawReading
                    cmdInsertUserDefinedTrFuncPoint.Parameters("INPUTRESOLUTION").Value = calPoint.InputVar.Value.Resolution
                    cmdInsertUserDefinedTrFuncPoint.Parameters("OUTPUTVALUE").Value = calPoint.OutputVar.Value.RawReading
                    cmdInsertUserDefinedTrFuncPoint.Parameters("OUTPUTRESOLUTION").Value = calPoint.OutputVar.Value.Resolution
                    cmdInsertUserDefinedTrFuncPoint.ExecuteNonQuery()
                Next
            End If

            SaveUserDefinedTransferFunctionPoints = True
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try
    End Function


    ''' <summary>
    ''' Deletes only the joints of this device whose status is SPARE. Database errors are
    ''' rethrown as BxInvalidOperationExeption rather than swallowed, unlike the query methods
    ''' above.
    ''' </summary>
    Public Sub UnLinkSpare(ByVal devObj As Dev, ByVal dataConnection As IDataConnection)
        Dim jointStr As New StringBuilder
        Dim command As IDbCommand

        With jointStr
            ' The device code and the numeric value of JointStatus.SPARE are written straight into
            ' the SQL text. For example, DevCode 42 gives "DELETE FROM JOINT WHERE DEVCODE = 42
            ' AND JOINTSTATUS = " followed by that number.
            .Append("DELETE FROM JOINT WHERE DEVCODE = ")
            .Append(devObj.DevCode.ToString())
            .Append(" AND JOINTSTATUS = ")
            .Append(CInt(ValtaRa.Constants.JointStatus.SPARE))
        End With
        ' VB names are case-insensitive, so dataConnection here is the parameter, which hides the
        ' inherited DataConnection member. The delete therefore runs on the caller's connection
        ' and transaction.
        command = New OleDbCommand(jointStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
        Try
            command.ExecuteNonQuery()
        Catch myException As OleDbException
            Console.WriteLine(myException.Message)
            Throw New BxInvalidOperationExeption(myException)
        Finally
            ' The command is disposed whether or not the delete failed, and the wrapped exception
            ' still propagates afterwards.
            command.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every joint row that references the function, choosing the column from the runtime
    ''' type: PosFunc uses POSFUNCCODE and DevFunc uses DEVFUNCCODE. PosFunc is tested first. As in
    ''' UnLinkSpare, the statement runs on the passed connection and transaction, and an
    ''' OleDbException is rethrown wrapped in BxInvalidOperationExeption.
    ''' </summary>
    Public Sub UnLink(ByVal Func As FuncBase, ByVal dataConnection As IDataConnection)
        Dim command As IDbCommand = Nothing
        If TypeOf Func Is PosFunc Then
            ' The & operator turns FuncCode into text, so FuncCode 17 gives "DELETE FROM JOINT
            ' WHERE POSFUNCCODE = 17".
            command = New OleDbCommand("DELETE FROM JOINT WHERE POSFUNCCODE = " & Func.FuncCode, dataConnection.DbConnection, dataConnection.DbTransaction)
        ElseIf TypeOf Func Is DevFunc Then
            command = New OleDbCommand("DELETE FROM JOINT WHERE DEVFUNCCODE = " & Func.FuncCode, dataConnection.DbConnection, dataConnection.DbTransaction)
        End If

        Try
            command.ExecuteNonQuery()
        Catch myException As OleDbException
            Console.WriteLine(myException.Message)
            Throw New BxInvalidOperationExeption(myException)
        Finally
            command.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a base unit only when DbhGeneral.IfInSelectedTable finds no MEASUNIT row matching this
    ''' name and quantity code; otherwise it does nothing and raises no error. The new row has
    ''' FACTOR 1, CONSTANT 0, ISNEWEST 1 and REMOVED 0, with the same text in SIUNIT and UNITNAME.
    ''' After the insert, its REFERUNITCODE and SYSTEMCODE are both set to its own code, so the unit
    ''' refers to itself.
    ''' </summary>
    Public Shared Sub SaveValueUnit(ByVal sUnit As String, ByVal lQuantCode As Integer, ByVal dataConnection As IDataConnection)
        Dim command As IDbCommand
        Dim pUnitCharacter As OleDbParameter
        Dim pUnitName As OleDbParameter
        Dim oRes As Object
        Dim unitCode As Integer

        ' check if unit already excist
        If DbhGeneral.IfInSelectedTable(sUnit, lQuantCode.ToString(), "CODE", "MEASUNIT", "UNITNAME", "QUANTITYCODE", dataConnection) = False Then
            ' insert unit if unit doesn't excist
            command = New OleDbCommand("INSERT INTO MEASUNIT (QUANTITYCODE,ISNEWEST,SIUNIT,UNITNAME,REFERUNITCODE,FACTOR,CONSTANT,SYSTEMCODE,REMOVED) VALUES (" & lQuantCode & ",1 ,? ,? ,0 ,1 ,0 ,0 ,0)", dataConnection.DbConnection, dataConnection.DbTransaction)
            ' OleDb binds the ? placeholders by position, not by name, so these parameters must be
            ' added in the order SIUNIT, then UNITNAME.
            pUnitCharacter = New OleDbParameter("SIUNIT", OleDbType.VarWChar, 16, "SIUNIT")
            pUnitCharacter.Value = sUnit
            command.Parameters.Add(pUnitCharacter)
            pUnitName = New OleDbParameter("UNITNAME", OleDbType.VarWChar, 64, "UNITNAME")
            pUnitName.Value = sUnit
            command.Parameters.Add(pUnitName)

            Try
                If command.ExecuteNonQuery() < 1 Then
                    Console.WriteLine("No record affected by function SaveValueUnit()")
                End If
                ' The highest CODE is taken as the code of the row just inserted, which relies on
                ' CODE growing with each insert. For example, if the highest code was 40 and the
                ' insert got 41, the update sets REFERUNITCODE and SYSTEMCODE to 41.
                command = New OleDbCommand("SELECT MAX (CODE) AS CODE FROM MEASUNIT", dataConnection.DbConnection, dataConnection.DbTransaction)
                oRes = command.ExecuteScalar
                ' If no numeric maximum comes back, unitCode stays 0 and the update below targets
                ' CODE = 0.
                If Not oRes Is Nothing AndAlso Not oRes Is DBNull.Value AndAlso IsNumeric(oRes) Then
                    unitCode = CInt(oRes)
                End If
                command = New OleDbCommand("UPDATE MEASUNIT SET REFERUNITCODE = " & unitCode & ",SYSTEMCODE = " & unitCode & " WHERE CODE = " & unitCode & "  ", dataConnection.DbConnection, dataConnection.DbTransaction)
                command.ExecuteNonQuery()

            Catch myException As OleDbException
                Console.WriteLine(myException.Message)
                Throw New BxInvalidOperationExeption(myException)
            Finally
                command.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works like SaveValueUnit, but the new row refers to the given reference unit and stores the
    ''' given factor. Only SYSTEMCODE is set to the row's own code, which starts a new version
    ''' chain. Returns the new code. When the unit already exists, the function ends without a
    ''' Return and yields the Integer default 0.
    ''' </summary>
    Public Shared Function SaveUserDefinedUnit(ByVal sUnit As String, ByVal refrenceUnitCode As Integer, ByVal factor As Double, ByVal lQuantCode As Integer, ByVal dataConnection As IDataConnection) As Integer
        Dim command As IDbCommand
        Dim pUnitCharacter As OleDbParameter
        Dim pUnitName As OleDbParameter
        Dim pFactor As OleDbParameter
        Dim oRes As Object
        Dim unitCode As Integer

        ' Check if exist
        If DbhGeneral.IfInSelectedTable(sUnit, lQuantCode.ToString(), "CODE", "MEASUNIT", "UNITNAME", "QUANTITYCODE", dataConnection) = False Then
            ' The three ? placeholders are filled by position: SIUNIT, UNITNAME, then FACTOR. The
            ' reference unit code is written into the text itself.
            command = New OleDbCommand("INSERT INTO MEASUNIT (QUANTITYCODE,ISNEWEST,SIUNIT,UNITNAME,REFERUNITCODE,FACTOR,CONSTANT,SYSTEMCODE,REMOVED) VALUES (" & lQuantCode & ",1 ,? ,? ," & refrenceUnitCode & ",? ,0 ,0 ,0)", dataConnection.DbConnection, dataConnection.DbTransaction)
            pUnitCharacter = New OleDbParameter("SIUNIT", OleDbType.VarWChar, 16, "SIUNIT")
            pUnitCharacter.Value = sUnit
            command.Parameters.Add(pUnitCharacter)
            pUnitName = New OleDbParameter("UNITNAME", OleDbType.VarWChar, 64, "UNITNAME")
            pUnitName.Value = sUnit
            command.Parameters.Add(pUnitName)
            pFactor = New OleDbParameter("FACTOR", OleDbType.Double)
            pFactor.Value = factor
            command.Parameters.Add(pFactor)

            Try
                If command.ExecuteNonQuery() < 1 Then
                    Console.WriteLine("No record affected by function SaveUserDefinedUnit()")
                End If
                command = New OleDbCommand("SELECT MAX (CODE) AS CODE FROM MEASUNIT", dataConnection.DbConnection, dataConnection.DbTransaction)
                oRes = command.ExecuteScalar
                If Not oRes Is Nothing AndAlso Not oRes Is DBNull.Value AndAlso IsNumeric(oRes) Then
                    unitCode = CInt(oRes)
                End If
                ' Giving the first version a SYSTEMCODE equal to its own CODE is what
                ' UpdateUserDefinedUnit and DeleteUserDefinedUnit later use to find every version
                ' of this unit.
                command = New OleDbCommand("UPDATE MEASUNIT SET SYSTEMCODE = " & unitCode & " WHERE CODE = " & unitCode & "  ", dataConnection.DbConnection, dataConnection.DbTransaction)
                command.ExecuteNonQuery()

                Return unitCode

            Catch myException As OleDbException
                Console.WriteLine(myException.Message)
                Throw New BxInvalidOperationExeption(myException)
            Finally
                command.Dispose()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns 0 without touching the database when unitCode is 0 or less. If ENTITYHISTORY
    ''' references the unit as RANGEUNITCODE, the old row is kept for history and a new version is
    ''' inserted with the new values, and the new code is returned. Otherwise the row is edited in
    ''' place and unitCode is returned. An OleDbException is rethrown unwrapped.
    ''' </summary>
    Public Shared Function UpdateUserDefinedUnit(ByVal unitCode As Integer, ByVal sUnit As String, ByVal refrenceUnitCode As Integer, ByVal factor As Double, ByVal lQuantCode As Integer, ByVal dataConnection As IDataConnection) As Integer
        If unitCode > 0 Then
            Dim command As IDbCommand = Nothing
            Dim sqlStr As New StringBuilder

            Try
                sqlStr.Append("SELECT RANGEUNITCODE FROM ENTITYHISTORY WHERE RANGEUNITCODE = " & unitCode)
                command = New OleDbCommand(sqlStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)

                ' Only whether a row exists matters here, so SingleRow is enough.
                Dim readerHistory As IDataReader = command.ExecuteReader(CommandBehavior.SingleRow)
                Dim unitUsed As Boolean = False
                Dim systemCode As Integer

                ' Get the entity code, if exist.
                If readerHistory.Read = True Then
                    unitUsed = True
                End If
                readerHistory.Close()

                If unitUsed = True Then
                    ' This unit is already used in Entity history, then create a new one
                    systemCode = GetMeasUnit(unitCode, dataConnection).UnitCode
                    sqlStr.Length = 0
                    ' Clearing ISNEWEST on every row that shares systemCode, before the insert,
                    ' leaves the new row as the only one in this chain with ISNEWEST = 1.
                    sqlStr.Append("UPDATE MEASUNIT SET ISNEWEST = 0 WHERE SYSTEMCODE = " & systemCode & "  ")
                    command = New OleDbCommand(sqlStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
                    command.ExecuteNonQuery()

                    ' Insert unit if unit doesn't excist
                    command = New OleDbCommand("INSERT INTO MEASUNIT (QUANTITYCODE,ISNEWEST,SIUNIT,UNITNAME,REFERUNITCODE,FACTOR,CONSTANT,SYSTEMCODE,REMOVED) VALUES (" & lQuantCode & ",1 ,? ,? ," & refrenceUnitCode & ",? ,0 ,0 ,0)", dataConnection.DbConnection, dataConnection.DbTransaction)
                    Dim pUnitCharacter As OleDbParameter = New OleDbParameter("SIUNIT", OleDbType.VarWChar, 16, "SIUNIT")
                    pUnitCharacter.Value = sUnit
                    command.Parameters.Add(pUnitCharacter)
                    Dim pUnitName As OleDbParameter = New OleDbParameter("UNITNAME", OleDbType.VarWChar, 64, "UNITNAME")
                    pUnitName.Value = sUnit
                    command.Parameters.Add(pUnitName)
                    Dim pFactor As OleDbParameter = New OleDbParameter("FACTOR", OleDbType.Double)
                    pFactor.Value = factor
                    command.Parameters.Add(pFactor)
                    command.ExecuteNonQuery()

                    ' Example: the old unit is code 12, systemCode is 10, and the insert gets code
                    ' 57. Row 57 is then given SYSTEMCODE 10, the rows in chain 10 keep ISNEWEST
                    ' 0, and 57 is returned.
                    command = New OleDbCommand("SELECT MAX (CODE) AS CODE FROM MEASUNIT", dataConnection.DbConnection, dataConnection.DbTransaction)
                    Dim oRes As Object = command.ExecuteScalar

                    Dim newUnitCode As Integer

                    If Not oRes Is Nothing AndAlso Not oRes Is DBNull.Value AndAlso IsNumeric(oRes) Then
                        newUnitCode = CInt(oRes)
                    End If

                    command = New OleDbCommand("UPDATE MEASUNIT SET SYSTEMCODE = " & systemCode & " WHERE CODE = " & newUnitCode & "  ", dataConnection.DbConnection, dataConnection.DbTransaction)
                    command.ExecuteNonQuery()
                    Return newUnitCode
                End If

                ' This unit is not used, then just modify unit
                sqlStr.Length = 0
                ' The five positional placeholders are bound in the order of the Add calls below.
                ' QUANTITYCODE, ISNEWEST and SYSTEMCODE keep their stored values.
                sqlStr.Append("UPDATE MEASUNIT SET SIUNIT = ?, UNITNAME = ? ,REFERUNITCODE = ?, FACTOR = ? WHERE CODE = ?")
                command = New OleDbCommand(sqlStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)

                Dim pUnitCharacter1 As OleDbParameter = New OleDbParameter("SIUNIT", OleDbType.VarWChar, 16, "SIUNIT")
                pUnitCharacter1.Value = sUnit
                command.Parameters.Add(pUnitCharacter1)

                Dim pUnitName1 As OleDbParameter = New OleDbParameter("UNITNAME", OleDbType.VarWChar, 64, "UNITNAME")
                pUnitName1.Value = sUnit
                command.Parameters.Add(pUnitName1)

                Dim pReferUnitcode As OleDbParameter = New OleDbParameter("REFERUNITCODE", OleDbType.Integer)
                pReferUnitcode.Value = refrenceUnitCode
                command.Parameters.Add(pReferUnitcode)

                Dim pFactor1 As OleDbParameter = New OleDbParameter("FACTOR", OleDbType.Double)
                pFactor1.Value = factor
                command.Parameters.Add(pFactor1)

                Dim pUnitcode As OleDbParameter = New OleDbParameter("CODE", OleDbType.Integer)
                pUnitcode.Value = unitCode
                command.Parameters.Add(pUnitcode)

                command.ExecuteNonQuery()

                Return unitCode

            Catch myException As OleDbException
                Throw myException
            Finally
                If Not command Is Nothing Then command.Dispose()
            End Try
        End If

    End Function

    ''' <summary>
    ''' Returns False without querying when unitCode is 0 or less. If ENTITYHISTORY references the
    ''' code as RANGEUNITCODE, every MEASUNIT row whose SYSTEMCODE equals unitCode is flagged
    ''' REMOVED = 1 and the method returns False. Otherwise those rows are deleted and it returns
    ''' True. Rows are matched by SYSTEMCODE, so only a chain whose system code equals the passed
    ''' code is affected.
    ''' </summary>
    Public Shared Function DeleteUserDefinedUnit(ByVal unitCode As Integer, ByVal lQuantCode As Integer, ByVal dataConnection As IDataConnection) As Boolean
        If unitCode > 0 Then
            Dim command As IDbCommand = Nothing
            Dim sqlStr As New StringBuilder

            Try
                sqlStr.Append("SELECT RANGEUNITCODE FROM ENTITYHISTORY WHERE RANGEUNITCODE = " & unitCode)
                command = New OleDbCommand(sqlStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)

                ' ExecuteScalar gives Nothing when no history row exists, which sends control to
                ' the delete branch.
                Dim o As Object = command.ExecuteScalar

                If Not o Is Nothing AndAlso Not o Is DBNull.Value Then
                    sqlStr.Length = 0
                    sqlStr.Append("UPDATE MEASUNIT SET REMOVED = 1 WHERE SYSTEMCODE = " & unitCode & "  ")
                    command = New OleDbCommand(sqlStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
                    command.ExecuteNonQuery()
                    Return False
                Else
                    sqlStr.Length = 0
                    sqlStr.Append("DELETE FROM MEASUNIT WHERE SYSTEMCODE = " & unitCode)
                    command = New OleDbCommand(sqlStr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
                    command.ExecuteNonQuery()
                    Return True
                End If
            Catch myException As OleDbException
                Throw myException
            Finally
                If Not command Is Nothing Then command.Dispose()
            End Try
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reads the MEASUNIT row whose CODE equals unitCode and builds a MeasUnit from it through the
    ''' ReadDb helpers, returning Nothing when there is no such row. The Finally block closes the
    ''' reader and disposes the command even after the Return inside Try. An OleDbException is
    ''' rethrown unchanged.
    ''' </summary>
    Public Shared Function GetMeasUnit(ByVal unitCode As Integer, ByVal dataConnection As IDataConnection) As MeasUnit
        Dim reader As IDataReader = Nothing
        Dim command As IDbCommand = Nothing
        Try
            Dim sqlstr As New StringBuilder
            sqlstr.Append("SELECT REFERUNITCODE, CONSTANT, FACTOR, UNITNAME, QUANTITYCODE, SYSTEMCODE FROM MEASUNIT WHERE CODE = " & unitCode)

            command = New OleDbCommand(sqlstr.ToString(), dataConnection.DbConnection, dataConnection.DbTransaction)
            reader = command.ExecuteReader(CommandBehavior.SingleRow)
            If reader.Read() = True Then
                Return New MeasUnit(ReadDb.GetInt32(reader, "QUANTITYCODE"), ReadDb.GetInt32(reader, "SYSTEMCODE"), ReadDb.GetString(reader, "UNITNAME"), ReadDb.GetDouble(reader, "FACTOR"), ReadDb.GetDouble(reader, "CONSTANT"), ReadDb.GetInt32(reader, "REFERUNITCODE"))
            Else
                Return Nothing
            End If
        Catch myException As OleDbException
            Throw myException
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored integer for the function. No row, DBNull, a non-numeric value or an
    ''' OleDbException leave the result unassigned, so the function returns 0. For example, a
    ''' numeric string "12" passes IsNumeric and gives 12, while "abc" gives 0.
    ''' </summary>
    Public Function GetScaleIntervals(ByVal funcCode As Integer) As Integer
        cmdGetScaleIntervals.Connection = DataConnection.DbConnection
        cmdGetScaleIntervals.Transaction = DataConnection.DbTransaction

        Try
            cmdGetScaleIntervals.Parameters("FUNCCODE").Value = funcCode
            Dim o As Object = cmdGetScaleIntervals.ExecuteScalar
            If Not o Is Nothing AndAlso Not o Is DBNull.Value AndAlso IsNumeric(o) Then
                GetScaleIntervals = CInt(o)
            End If
        Catch myException As OleDbException
            Console.WriteLine(myException)
        End Try
    End Function


End Class
