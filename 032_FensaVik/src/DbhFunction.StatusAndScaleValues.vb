' Reads and updates per-function records through the shared data connection: three sets of four
' scale-division values, the latest event time, the checkout status, the channel, the linked
' position or device function code, and who checked the function out. Each method binds a command
' to DataConnection's current connection and transaction just before running it, so every read and
' write takes part in whatever transaction is open. Reader-based methods write OleDb errors to the
' console and return an empty list or a default date. Status updates log and rethrow, while scalar
' lookups swallow every exception and return 0 or FREE.
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports ValtaRa
Imports ValtaRa.BxDef
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.DateTimeHandler
Imports AldeNex.Helpers

Partial Public Class DbhFunction
    Inherits DbhBase

#Region "OleDbCommand"

#End Region

    ''' <summary>
    ''' Returns the four verification scale divisions of the first matching row in column order 1 to
    ''' 4, or an empty list when there is no row or an OleDb error occurs. Values are added as raw
    ''' objects, so DBNull can appear in the list, and callers must check Count before indexing.
    ''' </summary>
    Public Function Get_E_Values(funcCode As Integer) As ArrayList
        Dim retAryList As New ArrayList()
        ' The command is rebound on every call because the shared connection and transaction can
        ' change between calls.
        cmdGetEValues.Connection = DataConnection.DbConnection
        cmdGetEValues.Transaction = DataConnection.DbTransaction

        Dim reader As IDataReader = Nothing
        Try
            cmdGetEValues.Parameters("FUNCCODE").Value = funcCode
            reader = cmdGetEValues.ExecuteReader(CommandBehavior.SingleResult)
            ' Only the first row is read, and SingleResult limits the command to its first result
            ' set.
            If reader.Read() Then
                retAryList.Add(reader("VERIFICATIONSCALEDIVISION1"))
                retAryList.Add(reader("VERIFICATIONSCALEDIVISION2"))
                retAryList.Add(reader("VERIFICATIONSCALEDIVISION3"))
                retAryList.Add(reader("VERIFICATIONSCALEDIVISION4"))
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
        Finally
            ' The reader is closed on both the success and the error path before the list is
            ' returned.
            If reader IsNot Nothing Then reader.Close()
        End Try

        Return retAryList
    End Function

    ''' <summary>
    ''' Follows the same pattern as Get_E_Values but reads the actual scale divisions, giving an
    ''' empty list when no row is found or on an OleDb error.
    ''' </summary>
    Public Function Get_D_Values(funcCode As Integer) As ArrayList
        Dim retAryList As New ArrayList()
        cmdGetDValues.Connection = DataConnection.DbConnection
        cmdGetDValues.Transaction = DataConnection.DbTransaction

        Dim reader As IDataReader = Nothing
        Try
            cmdGetDValues.Parameters("FUNCCODE").Value = funcCode
            reader = cmdGetDValues.ExecuteReader(CommandBehavior.SingleResult)
            If reader.Read() Then
                retAryList.Add(reader("ACTUALSCALEDIVISION1"))
                retAryList.Add(reader("ACTUALSCALEDIVISION2"))
                retAryList.Add(reader("ACTUALSCALEDIVISION3"))
                retAryList.Add(reader("ACTUALSCALEDIVISION4"))
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try

        Return retAryList
    End Function

    ''' <summary>
    ''' Follows the same pattern for the range-0 value of each of the four scale divisions.
    ''' </summary>
    Public Function GetScaleRanges0(funcCode As Integer) As ArrayList
        Dim retAryList As New ArrayList()
        cmdGetScaleRanges.Connection = DataConnection.DbConnection
        cmdGetScaleRanges.Transaction = DataConnection.DbTransaction

        Dim reader As IDataReader = Nothing
        Try
            cmdGetScaleRanges.Parameters("FUNCCODE").Value = funcCode
            reader = cmdGetScaleRanges.ExecuteReader(CommandBehavior.SingleResult)
            If reader.Read() Then
                retAryList.Add(reader("SCALEDIVISION1RANGE0"))
                retAryList.Add(reader("SCALEDIVISION2RANGE0"))
                retAryList.Add(reader("SCALEDIVISION3RANGE0"))
                retAryList.Add(reader("SCALEDIVISION4RANGE0"))
            End If
        Catch ex As OleDbException
            Console.WriteLine(ex)
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try

        Return retAryList
    End Function

    ''' <summary>
    ''' The derived table unions the position and device function code columns of EVENTHISTORY, so
    ''' an event counts for a function whichever column holds its code. The query then takes the
    ''' latest event time per code and keeps only the requested one. With no matching event, or
    ''' after an OleDb error, the result is the default DateTime, 1/1/0001 00:00.
    ''' </summary>
    Public Function GetLastCalibrationDate(funcCode As Integer) As DateTime
        Dim retDate, retVal As DateTime
        Dim reader As IDataReader = Nothing
        Dim command As IDbCommand = Nothing
        Dim query As New StringBuilder()

        Try

            query.Append("SELECT     FUNCCODE, MAX(EVENTTIME) AS LASTCALNTIME ")
            query.Append("FROM         (SELECT     POSFUNCCODE AS FUNCCODE, EVENTTIME ")
            query.Append("FROM EVENTHISTORY ")
            query.Append("UNION ")
            query.Append("SELECT     DEVFUNCCODE FUNCCODE, EVENTTIME ")
            query.Append("FROM         EVENTHISTORY EVENTHISTORY_1) DERIVEDTBL ")
            query.Append("GROUP BY FUNCCODE ")
            ' The code is inlined as its integer text, so 42 yields HAVING (FUNCCODE = 42 ).
            query.Append("HAVING      (FUNCCODE = " & funcCode & " ) ")

            command = New OleDbCommand(query.ToString(), DataConnection.DbConnection, DataConnection.DbTransaction)
            reader = command.ExecuteReader(CommandBehavior.SingleResult)

            ' Grouping by code and filtering to one code gives at most one row, and the loop keeps
            ' the last value read.
            While reader.Read()
                retDate = CDate(reader("LASTCALNTIME"))
            End While

            reader.Close()
            command.Dispose()

            retVal = retDate
        Catch ex As OleDbException
            Console.WriteLine(ex)
            retVal = retDate
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Writes the given status for the function's code. OleDb errors are printed and then propagate
    ''' to the caller.
    ''' </summary>
    Public Sub ChangeFunctionStatus(func As FuncBase, nStatus As CheckOutStatus)
        Try
            cmdUpdateFuncStatus.Connection = DataConnection.DbConnection
            cmdUpdateFuncStatus.Transaction = DataConnection.DbTransaction

            cmdUpdateFuncStatus.Parameters("FUNCCODE").Value = func.FuncCode
            cmdUpdateFuncStatus.Parameters("STATUS").Value = nStatus
            cmdUpdateFuncStatus.ExecuteNonQuery()

        Catch ex As OleDbException
            Console.WriteLine(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sends nRequiredStatus as STATUS1 next to the new status. The affected-row count from
    ''' ExecuteNonQuery is discarded, so the caller gets no sign of whether any row changed.
    ''' </summary>
    Public Sub ChangeFunctionStatus2(func As FuncBase, nStatus As CheckOutStatus, nRequiredStatus As CheckOutStatus)
        Try
            cmdUpdateFuncStatus2.Connection = DataConnection.DbConnection
            cmdUpdateFuncStatus2.Transaction = DataConnection.DbTransaction

            cmdUpdateFuncStatus2.Parameters("FUNCCODE").Value = func.FuncCode
            cmdUpdateFuncStatus2.Parameters("STATUS").Value = nStatus
            cmdUpdateFuncStatus2.Parameters("STATUS1").Value = nRequiredStatus
            cmdUpdateFuncStatus2.ExecuteNonQuery()

        Catch ex As OleDbException
            Console.WriteLine(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 for no row, NULL, a non-numeric value or any exception, so 0 cannot be told apart
    ''' from a stored channel of 0.
    ''' </summary>
    Public Function GetFunctionChannel(funcCode As Integer) As Integer
        Dim retVal As Object
        Try
            ClearParameters(cmdGetFunctionChannel.Parameters)
            cmdGetFunctionChannel.Connection = Nothing
            cmdGetFunctionChannel.Transaction = Nothing
            cmdGetFunctionChannel.Connection = DataConnection.DbConnection
            cmdGetFunctionChannel.Transaction = DataConnection.DbTransaction

            cmdGetFunctionChannel.Parameters("FUNCCODE").Value = funcCode
            retVal = cmdGetFunctionChannel.ExecuteScalar()

            ' CInt rounds half to even, so a stored 2.5 becomes 2 and a numeric string such as "3"
            ' becomes 3.
            If retVal IsNot Nothing AndAlso retVal IsNot DBNull.Value AndAlso IsNumeric(retVal) Then
                Return CInt(retVal)
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Maps a position function code to its device function code, returning 0 when there is no
    ''' match or on any failure.
    ''' </summary>
    Public Function GetDevFuncCodeByPosFuncCode(posFuncCode As Integer) As Integer
        Dim retVal As Object
        Try
            ClearParameters(cmdGetDevFuncCodeByPosFuncCode.Parameters)
            cmdGetDevFuncCodeByPosFuncCode.Connection = DataConnection.DbConnection
            cmdGetDevFuncCodeByPosFuncCode.Transaction = DataConnection.DbTransaction

            cmdGetDevFuncCodeByPosFuncCode.Parameters("POSFUNCCODE").Value = posFuncCode
            retVal = cmdGetDevFuncCodeByPosFuncCode.ExecuteScalar()

            If retVal IsNot Nothing AndAlso retVal IsNot DBNull.Value AndAlso IsNumeric(retVal) Then
                Return CInt(retVal)
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Performs the reverse mapping, from a device code to its position code, with the same
    ''' fallback to 0.
    ''' </summary>
    Public Function GetPosFuncCodeByDevFuncCode(devFuncCode As Integer) As Integer
        Dim retVal As Object
        Try
            ClearParameters(cmdGetPosFuncCodeByDevFuncCode.Parameters)
            cmdGetPosFuncCodeByDevFuncCode.Connection = DataConnection.DbConnection
            cmdGetPosFuncCodeByDevFuncCode.Transaction = DataConnection.DbTransaction

            cmdGetPosFuncCodeByDevFuncCode.Parameters("DEVFUNCCODE").Value = devFuncCode
            retVal = cmdGetPosFuncCodeByDevFuncCode.ExecuteScalar()

            If retVal IsNot Nothing AndAlso retVal IsNot DBNull.Value AndAlso IsNumeric(retVal) Then
                Return CInt(retVal)
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' A NULL value, a missing row and any exception all map to FREE, so a failed read looks like a
    ''' free function. The stored integer is cast without checking whether it is a defined
    ''' CheckOutStatus member.
    ''' </summary>
    Public Function GetFunctionStatus(funcCode As Integer) As CheckOutStatus
        Try
            cmdGetFunctionStatus.Connection = DataConnection.DbConnection
            cmdGetFunctionStatus.Transaction = DataConnection.DbTransaction

            cmdGetFunctionStatus.Parameters("FUNCCODE").Value = funcCode
            Dim retVal = cmdGetFunctionStatus.ExecuteScalar()

            If retVal IsNot Nothing AndAlso retVal IsNot DBNull.Value Then
                Return CType(CInt(retVal), CheckOutStatus)
            End If

            Return CheckOutStatus.FREE
        Catch ex As Exception
            Return CheckOutStatus.FREE
        End Try
    End Function

    ''' <summary>
    ''' Position data takes precedence, and the device user is used only when POSITIONUSER is NULL.
    ''' The result is the user name, with trailing spaces removed, optionally followed by " / " and
    ''' the formatted time. It is an empty string when neither user is set or there is no row.
    ''' </summary>
    Public Function GetCheckedBy(funcCode As Integer) As String
        Dim reader As IDataReader = Nothing
        Dim retVal = ""
        Try
            cmdGetFuncCheckedBy.Connection = DataConnection.DbConnection
            cmdGetFuncCheckedBy.Transaction = DataConnection.DbTransaction
            cmdGetFuncCheckedBy.Parameters("FUNCCODE").Value = funcCode

            reader = cmdGetFuncCheckedBy.ExecuteReader(CommandBehavior.SingleResult)
            If reader.Read() Then
                If (Not IsDBNull(reader("POSITIONUSER"))) Then
                    retVal = RTrim(CStr(reader("POSITIONUSER")))
                    If (Not IsDBNull(reader("POSITIONTIME"))) AndAlso (Not IsDBNull(reader("POSITIONUTCTIME"))) Then
                        ' Both the local and the UTC time must be present for the time to be
                        ' appended.
                        retVal = retVal & " / " & RTrim(DateTimeHandler.ShowDateTimeWithUTCOffset(CDate(reader("POSITIONTIME")), CDate(reader("POSITIONUTCTIME")), _getShowUtcOffset()))
                    End If
                Else
                    ' If DEVICEUSER is also NULL, retVal stays an empty string.
                    If (Not IsDBNull(reader("DEVICEUSER"))) Then
                        retVal = RTrim(CStr(reader("DEVICEUSER")))
                        If (Not IsDBNull(reader("DEVICETIME"))) AndAlso (Not IsDBNull(reader("DEVICEUTCTIME"))) Then
                            retVal = retVal & " / " & RTrim(DateTimeHandler.ShowDateTimeWithUTCOffset(CDate(reader("DEVICETIME")), CDate(reader("DEVICEUTCTIME")), _getShowUtcOffset()))
                        End If
                    End If
                End If
            End If
            Return retVal
        Catch ex As Exception
            ' Any exception yields the same empty string as having no user. The Finally block
            ' still closes the reader after either Return.
            Return ""
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try

    End Function
End Class
