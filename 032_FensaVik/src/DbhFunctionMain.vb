' Reads and writes function records through OleDb commands that are fields of the partial
' DbhFunction class. Each method binds a command to a connection and transaction, fills its named
' parameters, executes it and turns the result into domain objects or integer codes. Most methods
' take the connection from DataConnection, and the copy and create methods take the one passed in.
' Lookups that find no row or hit an OleDbException print to the console and return 0, Nothing, an
' empty array or a partly filled object, so callers check for those values. The commands are
' shared fields, so two calls using the same command at once would overwrite each other's
' connection and parameter values.
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.DataSources
Imports ValtaRa.Constants
Imports privoTia.ExtConstants
Imports System.Data.OleDb
Imports FensaVik.DbhHelper
Imports CytaTor

Partial Public Class DbhFunction
    Inherits DbhBase

    '(All "non-general" Function SQL Queries will be in this part of the class)
#Region "SQL String Queries"

    ''' <summary>
    ''' Must run before GetSensorFamily, which only rebinds the connection and sets the value. The
    ''' "?" placeholder is positional in OleDb, so the name CODE is used only to find the parameter
    ''' by name; it is an integer of size 4 bound to source column CODE.
    ''' </summary>
    Private Sub InitializeCachedComponent()
        cmdGetSensorFamily = New TalbedexDbCommand("SELECT SENSORFAMILYCODE FROM SENSORTYPE WHERE (CODE = ?)")
        cmdGetSensorFamily.Parameters.AddRange(New OleDbParameter() {New OleDbParameter("CODE", OleDbType.Integer, 4, "CODE")})
    End Sub

    ''' <summary>
    ''' Uses the current connection and transaction held by DataConnection.
    ''' </summary>
    Public Function GetSubItemsForFunc(funcObj As FuncBase) As Base()
        Return GetSubItemsForFunc(funcObj, DataConnection.DbConnection, DataConnection.DbTransaction)
    End Function
    ''' <summary>
    ''' Builds one CalProcedure per row for the function, with its active state, due state and work
    ''' order status. Connection and transaction are assigned on each call because the command
    ''' object is shared by every caller.
    ''' </summary>
    Public Function GetSubItemsForFunc(funcObj As FuncBase, dbConn As OleDbConnection, dbTrans As OleDbTransaction) As Base()
        cmdGetSubItemsForFunc.Connection = dbConn
        cmdGetSubItemsForFunc.Transaction = dbTrans

        Dim dbReader As IDataReader = Nothing
        Dim procList As New ArrayList


        Try
            cmdGetSubItemsForFunc.Parameters("FUNCCODE").Value = funcObj.FuncCode
            dbReader = cmdGetSubItemsForFunc.ExecuteReader(CommandBehavior.SingleResult)

            While dbReader.Read

                Dim procObj As New CalProcedure(dbReader.Item("NAME").ToString, CInt(dbReader.Item("CODE")))
                ' A null ISACTIVE counts as active; only an explicit false marks the item
                ' inactive.
                If Not IsDBNull(dbReader.Item("ISACTIVE")) Then
                    If Not CBool(dbReader.Item("ISACTIVE")) Then procObj.SetVisibleType(ImageIndexes.INACTIVE_ITEM)
                End If

                ' Due information is set only for active rows, or rows where ISACTIVE is null.
                ' Examples: a due date of yesterday gives OVERDUED. Today's date is not earlier
                ' than Today, so it gives DUEFOR if it is on or before the limit that
                ' getDueLimitDate returns. A date past that limit leaves DueState at its default.
                If Not IsDBNull(dbReader.Item("DUEDATE")) Then
                    If IsDBNull(dbReader.Item("ISACTIVE")) OrElse CBool(dbReader.Item("ISACTIVE")) Then
                        ' The tooltip shows the due date in the system's short date format.
                        procObj.Tip = Format(dbReader.Item("DUEDATE"), "Short Date")
                        If CDate(dbReader.Item("DUEDATE")) < Today Then
                            procObj.DueState = DueStatus.OVERDUED
                        ElseIf CDate(dbReader.Item("DUEDATE")) <= getDueLimitDate.Invoke Then
                            procObj.DueState = DueStatus.DUEFOR
                        End If
                    End If
                End If

                If Not IsDBNull(dbReader.Item("WORKORDERSTATUSCODE")) Then procObj.WorkOrderStatus = CInt(dbReader.Item("WORKORDERSTATUSCODE"))

                procList.Add(procObj)
            End While

        Catch ex As OleDb.OleDbException
            ' Rows read before the error stay in procList, so the caller can receive a partial
            ' list.
            Console.WriteLine(ex)
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        ' ToArray with GetType(Base) returns a typed Base() array, which is empty when there are
        ' no rows.
        Return procList.ToArray(GetType(Base))

    End Function

    ''' <summary>
    ''' Returns the function on the other side of a pos/dev link. With bPos True, funcObj is the pos
    ''' side and a DevFunc comes back; with False, a PosFunc comes back. Returns Nothing when there
    ''' is no linked code or no row.
    ''' </summary>
    Public Function GetInstalledFunction(bPos As Boolean, funcObj As FuncBase) As FuncBase

        Dim dbReader As IDataReader = Nothing
        Dim rtnFunc As FuncBase = Nothing
        Dim funcCode As Integer

        Try
            If bPos Then
                funcCode = GetDevFuncCodeByPosFuncCode(funcObj.FuncCode)
            Else
                funcCode = GetPosFuncCodeByDevFuncCode(funcObj.FuncCode)
            End If

            ' A mapped code of 0 means no link, so the query is skipped and rtnFunc stays Nothing.
            If funcCode <> 0 Then
                cmdGetFunction.Connection = DataConnection.DbConnection
                cmdGetFunction.Transaction = DataConnection.DbTransaction

                cmdGetFunction.Parameters("FUNCCODE").Value = funcCode

                dbReader = cmdGetFunction.ExecuteReader(CommandBehavior.SingleResult)

                If dbReader.Read Then
                    If bPos Then
                        rtnFunc = New DevFunc(dbReader.Item("NAME").ToString, CInt(dbReader.Item("FUNCCODE")), True)
                    Else
                        rtnFunc = New PosFunc(dbReader.Item("NAME").ToString, CInt(dbReader.Item("FUNCCODE")), True)
                    End If
                End If
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        Return rtnFunc

    End Function

    ''' <summary>
    ''' The Dev returned carries only the code, with an empty name.
    ''' </summary>
    Public Function GetDevForFunction(funcCode As Integer) As Dev
        cmdGetDevCodeByFunc.Connection = DataConnection.DbConnection
        cmdGetDevCodeByFunc.Transaction = DataConnection.DbTransaction

        cmdGetDevCodeByFunc.Parameters("FUNCCODE").Value = funcCode
        Dim DevCode As Object

        Try
            DevCode = cmdGetDevCodeByFunc.ExecuteScalar()

            ' ExecuteScalar gives Nothing when there are no rows and DBNull when the first column
            ' is null. Both are rejected before CInt, as are non-numeric values.
            If DevCode IsNot Nothing AndAlso DevCode IsNot DBNull.Value AndAlso IsNumeric(DevCode) Then
                Return New Dev("", CInt(DevCode))
            Else
                Return Nothing
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Errors are printed (message only) and not rethrown, so the caller gets no failure signal.
    ''' The reader is closed in Finally so the connection is free for the next command.
    ''' </summary>
    Public Sub LinkEntityToFunction(ByVal funcCode As Integer, ByVal entityCode As Integer)

        cmdLinkEntityToFunction.Connection = DataConnection.DbConnection
        cmdLinkEntityToFunction.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing

        Try
            cmdLinkEntityToFunction.Parameters("FUNCCODE").Value = funcCode
            cmdLinkEntityToFunction.Parameters("CODE").Value = entityCode

            dbReader = cmdLinkEntityToFunction.ExecuteReader(CommandBehavior.SingleResult)
        Catch ex As OleDb.OleDbException

            Console.WriteLine(ex.Message)

        Finally

            If dbReader IsNot Nothing Then dbReader.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as LinkEntityToFunction, with a FuncScale code as the second
    ''' parameter.
    ''' </summary>
    Public Sub LinkFuncScaleToFunction(ByVal funcCode As Integer, ByVal funcScaleCode As Integer)

        cmdLinkFuncScaleToFunction.Connection = DataConnection.DbConnection
        cmdLinkFuncScaleToFunction.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing

        Try
            cmdLinkFuncScaleToFunction.Parameters("FUNCCODE").Value = funcCode
            cmdLinkFuncScaleToFunction.Parameters("CODE").Value = funcScaleCode

            dbReader = cmdLinkFuncScaleToFunction.ExecuteReader(CommandBehavior.SingleResult)
        Catch ex As OleDb.OleDbException

            Console.WriteLine(ex.Message)

        Finally

            If dbReader IsNot Nothing Then dbReader.Close()

        End Try

    End Sub



    ''' <summary>
    ''' Runs the same command twice, changing only ENTITYROLECODE: once for the Input role and, when
    ''' the quantity is defined, once for Output. On OleDbException, fCore is returned with whatever
    ''' ranges were read before the error.
    ''' </summary>
    Public Function GetFunctionCore(funcCode As Integer) As ValleRo.BxData.FunctionCore

        cmdGetFunctionCore.Connection = DataConnection.DbConnection
        cmdGetFunctionCore.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing
        Dim fCore As New ValleRo.BxData.FunctionCore

        Dim quantityCode As Integer

        Try
            'Get Range Limits for the INPUT
            cmdGetFunctionCore.Parameters("FUNCCODE").Value = funcCode
            cmdGetFunctionCore.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input

            ' SingleRow reads only the first matching row for the role.
            dbReader = cmdGetFunctionCore.ExecuteReader(CommandBehavior.SingleRow)
            dbReader.Read()
            ' A null RANGE0 or RANGE100 becomes NaN through ReadRange, not 0.
            fCore.Input.Min = ReadRange("RANGE0", dbReader)
            fCore.Input.Max = ReadRange("RANGE100", dbReader)
            ' A null QUANTITYCODE becomes 0 through ReadInt.
            quantityCode = ReadInt("QUANTITYCODE", dbReader)
            ' The first reader is closed before the command is executed again for the Output role.
            dbReader.Close()

            ' When the quantity is not set, Output keeps its default Min and Max. Input always
            ' comes from the Input entity role and Output from the Output role.
            If quantityCode <> ValtaRa.Constants.Quantities.UNDEFINED Then
                'Get Range limits for the OUTPUT only if the quantity code of the function is defined 

                cmdGetFunctionCore.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
                dbReader = cmdGetFunctionCore.ExecuteReader(CommandBehavior.SingleRow)

                dbReader.Read()
                fCore.Output.Min = ReadRange("RANGE0", dbReader)
                fCore.Output.Max = ReadRange("RANGE100", dbReader)
            End If

        Catch ex As OleDb.OleDbException

        Finally
            ' Closes the Output reader, or the Input reader if an exception skipped the explicit
            ' Close; closing an already closed reader has no effect.
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        Return fCore

    End Function
    ''' <summary>
    ''' CDbl of DBNull throws InvalidCastException, which is mapped to NaN so an unset limit differs
    ''' from a real 0. Example: RANGE0 null and RANGE100 50 give Min NaN and Max 50.
    ''' </summary>
    Private Function ReadRange(ByVal field As String, ByVal dbReader As IDataReader) As Double
        Try
            Return CDbl(dbReader.Item(field)) 'When data not set this throws an exception
        Catch ex As InvalidCastException
            Return Double.NaN
        End Try
    End Function
    ''' <summary>
    ''' Unlike ReadRange, an unset value becomes 0, so a stored 0 cannot be told apart from a
    ''' missing one.
    ''' </summary>
    Private Function ReadInt(ByVal field As String, ByVal dbReader As IDataReader) As Integer
        Try
            Return CInt(dbReader.Item(field)) 'When data not set this throws an exception
        Catch ex As InvalidCastException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the sensor family code for a sensor type code, or 0 when there is no row, the value
    ''' is null or non-numeric, or an OleDbException occurs.
    ''' </summary>
    Public Function GetSensorFamily(sensorTypeCode As Integer) As Integer

        '************
        cmdGetSensorFamily.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)
        '************

        Dim sensorFamilyCode As Integer = 0

        Try
            cmdGetSensorFamily.Parameters("CODE").Value = sensorTypeCode

            Dim result As Object = cmdGetSensorFamily.ExecuteScalar
            If result IsNot Nothing AndAlso result IsNot DBNull.Value AndAlso IsNumeric(result) Then sensorFamilyCode = CInt(result)

        Catch ex As OleDbException
            Console.WriteLine(ex)
        End Try

        Return sensorFamilyCode

    End Function

    ''' <summary>
    ''' Returns DEVCODE from the first row, or 0 when no row matches.
    ''' </summary>
    Public Function GetAutoCreatDevCodeFromPosCode(posCode As Integer) As Integer

        cmdGetAutoCreatDevCodeFromPosCode.Connection = DataConnection.DbConnection
        cmdGetAutoCreatDevCodeFromPosCode.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing
        Dim devCode As Integer = 0

        Try
            cmdGetAutoCreatDevCodeFromPosCode.Parameters("POSCODE").Value = posCode

            dbReader = cmdGetAutoCreatDevCodeFromPosCode.ExecuteReader(CommandBehavior.SingleResult)

            If dbReader.Read Then
                ' A null DEVCODE raises InvalidCastException. The OleDbException handler does not
                ' catch it, so it reaches the caller after Finally closes the reader.
                devCode = CInt(dbReader("DEVCODE"))
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        Return devCode

    End Function

    ''' <summary>
    ''' Scalar lookup that returns the linked dev code, or 0 when it is missing, null, non-numeric
    ''' or the query fails.
    ''' </summary>
    Public Function GetLinkedDevCodeFromPosFuncCode(posFuncCode As Integer) As Integer

        cmdGetLinkedDevCodeForPosFuncCode.Connection = DataConnection.DbConnection
        cmdGetLinkedDevCodeForPosFuncCode.Transaction = DataConnection.DbTransaction

        Dim devCode As Integer = 0

        Try
            cmdGetLinkedDevCodeForPosFuncCode.Parameters("POSFUNCCODE").Value = posFuncCode

            Dim result As Object = cmdGetLinkedDevCodeForPosFuncCode.ExecuteScalar()
            If result IsNot Nothing AndAlso result IsNot DBNull.Value AndAlso IsNumeric(result) Then devCode = CInt(result)

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        End Try

        Return devCode

    End Function

    ''' <summary>
    ''' Mirror of GetLinkedDevCodeFromPosFuncCode in the other direction, with 0 as the not-found
    ''' value.
    ''' </summary>
    Public Function GetLinkedPosCodeFromDevFuncCode(devFuncCode As Integer) As Integer

        cmdGetLinkedPosCodeForDevFuncCode.Connection = DataConnection.DbConnection
        cmdGetLinkedPosCodeForDevFuncCode.Transaction = DataConnection.DbTransaction

        Dim posCode As Integer = 0

        Try
            cmdGetLinkedPosCodeForDevFuncCode.Parameters("DEVFUNCCODE").Value = devFuncCode

            Dim result As Object = cmdGetLinkedPosCodeForDevFuncCode.ExecuteScalar()
            If result IsNot Nothing AndAlso result IsNot DBNull.Value AndAlso IsNumeric(result) Then posCode = CInt(result)

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        End Try

        Return posCode

    End Function

    ''' <summary>
    ''' Returns a boxed Integer or Nothing; a code of 0 is turned into Nothing so callers test for
    ''' Nothing only.
    ''' </summary>
    Public Function GetLinkedFuncCode(bPos As Boolean, funcCode As Integer) As Object

        cmdGetLinkedFuncCode.Connection = DataConnection.DbConnection
        cmdGetLinkedFuncCode.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing
        Dim linkedCode As Integer = 0

        Try
            ' The same code is bound to both parameters so either side of the link can match. bPos
            ' then chooses which column is the answer. Example: bPos True, funcCode 12 and a row
            ' with POSFUNCCODE 12 and DEVFUNCCODE 30 return 30.
            cmdGetLinkedFuncCode.Parameters("POSFUNCCODE").Value = funcCode
            cmdGetLinkedFuncCode.Parameters("DEVFUNCCODE").Value = funcCode

            dbReader = cmdGetLinkedFuncCode.ExecuteReader(CommandBehavior.SingleResult)

            If dbReader.Read Then
                If bPos Then
                    linkedCode = CInt(dbReader.Item("DEVFUNCCODE"))
                Else
                    linkedCode = CInt(dbReader.Item("POSFUNCCODE"))
                End If
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            ' Returning from the Catch still runs Finally, so the reader is closed.
            Return Nothing
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        If linkedCode = 0 Then
            Return Nothing
        Else
            Return linkedCode
        End If

    End Function

    ''' <summary>
    ''' Returns the entity code linked to the function for the given role as a boxed Integer, or
    ''' Nothing for 0, no value, or an error.
    ''' </summary>
    Public Function GetEntityForLinkedFunction(entityRoleCode As Integer, funcCode As Integer) As Object

        cmdGetEntityCodeLinkedFunction.Connection = DataConnection.DbConnection
        cmdGetEntityCodeLinkedFunction.Transaction = DataConnection.DbTransaction

        Dim entityCode As Integer = 0

        Try
            cmdGetEntityCodeLinkedFunction.Parameters("FUNCCODE").Value = funcCode
            cmdGetEntityCodeLinkedFunction.Parameters("ENTITYROLECODE").Value = entityRoleCode

            Dim result As Object = cmdGetEntityCodeLinkedFunction.ExecuteScalar()
            If result IsNot Nothing AndAlso result IsNot DBNull.Value AndAlso IsNumeric(result) Then entityCode = CInt(result)

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            Return Nothing
        End Try

        If entityCode = 0 Then
            Return Nothing
        Else
            Return entityCode
        End If

    End Function

    ''' <summary>
    ''' Entity-level counterpart of GetLinkedFuncCode. Both entity parameters get the same code, and
    ''' bPos chooses whether the dev or the pos entity code is returned.
    ''' </summary>
    Public Function GetLinkedFuncEntityCode(bPos As Boolean, entityCode As Integer) As Object

        cmdGetLinkedFuncEntityCode.Connection = DataConnection.DbConnection
        cmdGetLinkedFuncEntityCode.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing
        Dim linkedCode As Integer = 0

        Try
            cmdGetLinkedFuncEntityCode.Parameters("ENTITYPOSCODE").Value = entityCode
            cmdGetLinkedFuncEntityCode.Parameters("ENTITYDEVCODE").Value = entityCode

            dbReader = cmdGetLinkedFuncEntityCode.ExecuteReader(CommandBehavior.SingleResult)

            If dbReader.Read Then
                If bPos Then
                    linkedCode = CInt(dbReader.Item("ENTITYDEVCODE"))
                Else
                    linkedCode = CInt(dbReader.Item("ENTITYPOSCODE"))
                End If
            Else
                ' Returning here still runs Finally, so the reader is closed before the method
                ' exits.
                Return Nothing
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            ' Resetting to 0 makes an error fall through to the Nothing result below.
            linkedCode = 0
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        If linkedCode = 0 Then
            Return Nothing
        Else
            Return linkedCode
        End If

    End Function

    ''' <summary>
    ''' Two-stage lookup. First it matches a linked procedure by name on both sides. If that finds
    ''' nothing, it accepts the linked procedure only when exactly one exists for the function.
    ''' </summary>
    Public Function GetLinkedFuncProcedureCode(bPos As Boolean, funcCode As Integer, procName As String) As Object

        cmdGetLinkedProcedureCode.Connection = DataConnection.DbConnection
        cmdGetLinkedProcedureCode.Transaction = DataConnection.DbTransaction

        Dim dbReader As IDataReader = Nothing
        Dim procCode As Integer = 0

        Try
            cmdGetLinkedProcedureCode.Parameters("POSFUNCCODE").Value = funcCode
            cmdGetLinkedProcedureCode.Parameters("DEVFUNCCODE").Value = funcCode
            cmdGetLinkedProcedureCode.Parameters("POSNAME").Value = procName
            cmdGetLinkedProcedureCode.Parameters("DEVNAME").Value = procName

            dbReader = cmdGetLinkedProcedureCode.ExecuteReader(CommandBehavior.SingleResult)

            If dbReader.Read Then
                If bPos Then
                    procCode = CInt(dbReader.Item("PROCCODEDEV"))
                Else
                    procCode = CInt(dbReader.Item("PROCCODEPOS"))
                End If
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        ' The fallback runs only when the name match found no row, its value was 0, or that query
        ' failed.
        If procCode = 0 Then
            Try
                cmdGetTryOneLinkedProcedureCode.Connection = DataConnection.DbConnection
                cmdGetTryOneLinkedProcedureCode.Transaction = DataConnection.DbTransaction

                cmdGetTryOneLinkedProcedureCode.Parameters("POSFUNCCODE").Value = funcCode
                cmdGetTryOneLinkedProcedureCode.Parameters("DEVFUNCCODE").Value = funcCode

                ' dbReader can be reused because the first reader was closed in the Finally above.
                dbReader = cmdGetTryOneLinkedProcedureCode.ExecuteReader(CommandBehavior.SingleResult)

                Dim bFound As Boolean = False
                ' The first row sets procCode. A second row resets it to 0 and stops, because the
                ' choice would be ambiguous. Example: rows giving 5 and then 9 yield 0, so the
                ' method returns Nothing.
                While dbReader.Read
                    If bFound Then
                        procCode = 0
                        Exit While
                    End If

                    If bPos Then
                        procCode = CInt(dbReader.Item("PROCCODEDEV"))
                    Else
                        procCode = CInt(dbReader.Item("PROCCODEPOS"))
                    End If
                    bFound = True
                End While

            Catch ex As OleDb.OleDbException
                Console.WriteLine(ex)
            Finally
                If dbReader IsNot Nothing Then dbReader.Close()
            End Try
        End If

        If procCode <> 0 Then
            Return procCode
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns the procedure codes as boxed Integers in an ArrayList. It returns Nothing, never an
    ''' empty list, when there are no rows or an error occurs, so callers check for Nothing, not
    ''' Count.
    ''' </summary>
    Public Function GetFunctionProcedureCode(funcCode As Integer) As ArrayList

        Dim dbReader As IDataReader = Nothing
        Dim procCodes As New ArrayList

        cmdGetFunctionProcedureCode.Connection = DataConnection.DbConnection
        cmdGetFunctionProcedureCode.Transaction = DataConnection.DbTransaction

        Try
            cmdGetFunctionProcedureCode.Parameters("FUNCCODE").Value = funcCode

            dbReader = cmdGetFunctionProcedureCode.ExecuteReader(CommandBehavior.SingleResult)

            While dbReader.Read
                procCodes.Add(CInt(dbReader.Item("CODE")))
            End While

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            Return Nothing
        Finally
            If dbReader IsNot Nothing Then dbReader.Close()
        End Try

        If procCodes.Count > 0 Then
            Return procCodes
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Copies the source function with devCode 0. It then assigns the copy to the position with
    ''' DEVCODE null and the next free channel number, and returns the new function code.
    ''' </summary>
    Public Function CreateFunctionForPosition(copyFromFuncCode As Integer, posCode As Integer, connection As IDbConnection, transaction As IDbTransaction) As Integer

        Dim newFuncCode As Integer = CopyFunction(copyFromFuncCode, connection, transaction, 0)

        ' The casts require OleDb implementations; any other IDbConnection or IDbTransaction type
        ' throws InvalidCastException.
        cmdUpdatePosDevCodes.Connection = CType(connection, OleDbConnection)
        cmdUpdatePosDevCodes.Transaction = CType(transaction, OleDbTransaction)

        cmdUpdatePosDevCodes.Parameters("Original_FUNCCODE").Value = newFuncCode
        cmdUpdatePosDevCodes.Parameters("POSCODE").Value = posCode
        cmdUpdatePosDevCodes.Parameters("DEVCODE").Value = DBNull.Value

        ' Per the call's arguments, this takes the largest CHANNELNUMBER in FUNC for this POSCODE;
        ' adding one gives the new channel. Example: existing channels 1 and 3 give 4.
        Dim channelNumber As Integer = DbhGeneral.GetMAXValueWhereX(posCode.ToString, "CHANNELNUMBER", "FUNC", "POSCODE", DataConnection)
        channelNumber += 1

        cmdUpdatePosDevCodes.Parameters("CHANNELNUMBER").Value = channelNumber
        cmdUpdatePosDevCodes.Parameters("LASTMODIFYTIME").Value = Now
        cmdUpdatePosDevCodes.ExecuteNonQuery()

        Return newFuncCode

    End Function

    ''' <summary>
    ''' The device code is passed straight to CopyFunction, and no position or channel number is set
    ''' here.
    ''' </summary>
    Public Function CreateFunctionForDevice(copyFromFuncCode As Integer, devCode As Integer, connection As IDbConnection, transaction As IDbTransaction) As Integer
        Return CopyFunction(copyFromFuncCode, connection, transaction, devCode)
    End Function

    ''' <summary>
    ''' Marks the function as a template by writing TEMPLATE 1, CHANNELNUMBER 1 and the current
    ''' time, and returns the same code it was given.
    ''' </summary>
    Public Function UpdateFunctionTemplate(toFuncCode As Integer, connection As IDbConnection, transaction As IDbTransaction) As Integer

        elvilixUpdateFuncTemplate.Connection = CType(connection, OleDbConnection)
        elvilixUpdateFuncTemplate.Transaction = CType(transaction, OleDbTransaction)

        elvilixUpdateFuncTemplate.Parameters("Original_FUNCCODE").Value = toFuncCode
        elvilixUpdateFuncTemplate.Parameters("CHANNELNUMBER").Value = 1
        elvilixUpdateFuncTemplate.Parameters("LASTMODIFYTIME").Value = Now
        elvilixUpdateFuncTemplate.Parameters("TEMPLATE").Value = 1
        elvilixUpdateFuncTemplate.ExecuteNonQuery()

        Return toFuncCode

    End Function

    ''' <summary>
    ''' Collects the default procedure codes of the source function and copies each one's document
    ''' list onto toProcCode. There is no Try here, so database errors reach the caller, unlike the
    ''' lookup methods above.
    ''' </summary>
    Public Function CopyDocumentLinksForProcedure(funcCopyFromCode As Integer, toProcCode As Integer, bTemplate As Boolean, connection As IDbConnection, transaction As IDbTransaction) As Integer

        Dim procCodes() As Integer = Nothing

        cmdGetDefaultCalProcCode.Connection = CType(connection, OleDbConnection)
        cmdGetDefaultCalProcCode.Transaction = CType(transaction, OleDbTransaction)
        cmdGetDefaultCalProcCode.Parameters("FUNCCODE").Value = funcCopyFromCode

        Dim idx As Integer
        Dim dbReader As IDataReader = cmdGetDefaultCalProcCode.ExecuteReader(CommandBehavior.SingleResult)
        ' ReDim Preserve grows the array by one slot per row. With no rows, procCodes stays
        ' Nothing, which the check below handles.
        idx = -1
        While dbReader.Read
            idx += 1
            ReDim Preserve procCodes(idx)
            procCodes(idx) = CInt(dbReader.Item("CODE"))
        End While
        ' The reader is closed before CopyDocumentList runs commands on the same connection and
        ' transaction.
        dbReader.Close()

        If procCodes IsNot Nothing AndAlso procCodes.Length > 0 Then
            For Each procCode As Integer In procCodes
                DbhDocumentLink.CopyDocumentList(procCode, toProcCode, ParentTypes.CALPROCEDURE, connection, transaction)
            Next
        End If

    End Function

#End Region

End Class
