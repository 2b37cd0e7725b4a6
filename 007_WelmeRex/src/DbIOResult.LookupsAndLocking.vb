' Provides database lookups for result records: user name and title by code, a check whether an
' event result is already stored, and an update of a result's lock state. Every method binds a
' shared command field to the caller's connection, and most also bind its transaction, before it
' sets parameters and executes, so the commands hold per-call state and calls on one instance must
' not overlap. DoesEventResultExists chains three queries: the function's event code, the events
' of that function, then each matching event's repeat history, which it compares with the
' in-memory repeats.
Imports AldeNex
Imports ValtaRa
Imports System.Data
Imports BwDbCache

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component


    ''' <summary>
    ''' Holds ten Object fields filled in constructor parameter order, so any column value, DBNull
    ''' included, can be kept without conversion.
    ''' </summary>
    Private Class calpoint
        Public _POINTVALUE As Object
        Public _POINTRESOLUTION As Object
        Public _ECALCULATE As Object
        Public _MAXDEV As Object
        Public _STABILITY As Object
        Public _REMARK As Object
        Public _USERVALUE1 As Object
        Public _USERVALUE2 As Object
        Public _USERVALUE3 As Object
        Public _REPEATTYPECODE As Object

        Public Sub New(ByVal pointvalue As Object, ByVal pointres As Object, ByVal ecalc As Object, ByVal maxdevi As Object, ByVal stab As Object, ByVal remark As Object, ByVal uv1 As Object, ByVal uv2 As Object, ByVal uv3 As Object, ByVal rtc As Object)
            _POINTVALUE = pointvalue
            _POINTRESOLUTION = pointres
            _ECALCULATE = ecalc
            _MAXDEV = maxdevi
            _STABILITY = stab
            _REMARK = remark
            _USERVALUE1 = uv1
            _USERVALUE2 = uv2
            _USERVALUE3 = uv3
            _REPEATTYPECODE = rtc
        End Sub
    End Class

    ''' <summary>
    ''' Wraps a single string in a read/write property backed by a private field.
    ''' </summary>
    Private Class SwitchReferenceInfo
        Private newPropertyValue As String
        Public Property NewProperty() As String
            Get
                Return newPropertyValue
            End Get
            Set(ByVal value As String)
                newPropertyValue = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Binds the shared select command to the caller's connection and transaction and returns the
    ''' scalar as text; no matching row makes ExecuteScalar return Nothing, so the ToString call
    ''' throws, while a DBNull value yields an empty string.
    ''' </summary>
    Public Function getUserName(ByVal UserCode As Integer,
                                ByVal connection As IDbConnection,
                                ByVal transaction As IDbTransaction) As String


        Me.cmdSelecUserByCode.Connection = connection
        Me.cmdSelecUserByCode.Transaction = transaction

        Me.cmdSelecUserByCode.Parameters("CODE").Value = UserCode

        Return Me.cmdSelecUserByCode.ExecuteScalar.ToString

    End Function

    ''' <summary>
    ''' Follows the same pattern as getUserName with the title command, with the same outcomes for a
    ''' missing row or a DBNull value.
    ''' </summary>
    Public Function getUserTitle(ByVal UserCode As Integer,
                                 ByVal connection As IDbConnection,
                                 ByVal transaction As IDbTransaction) As String

        Me.cmdSelectUserTitleByCode.Connection = connection
        Me.cmdSelectUserTitleByCode.Transaction = transaction

        Me.cmdSelectUserTitleByCode.Parameters("CODE").Value = UserCode
        Return Me.cmdSelectUserTitleByCode.ExecuteScalar.ToString

    End Function

    ''' <summary>
    ''' Returns True only when a stored event of the same function has exactly the same time and a
    ''' repeat row whose time and date-only flag match the repeat at the same index, and, if error
    ''' limits exist, whose stored maximum error values match too; any exception yields False.
    ''' </summary>
    Public Function DoesEventResultExists(ByVal eventResult As EventResult, ByVal connection As IDbConnection) As Boolean
        Dim Result As Boolean = False
        Dim reader As IDataReader = Nothing

        Try
            'get function code

            'based on the event object find all result records of the function,
            'then compare for each event with an identical time the repeats one by one.
            'the result points of each repeat will be compared with the result values of our event.

            'get all result records of the function
            Dim eventcode As Integer = JointExist(eventResult, connection)
            ' Or evaluates both sides, and in VB a Nothing string compares equal to "", so a
            ' missing or empty PositionID both select the device-function query.
            If eventResult.InstruFunction.PositionID Is Nothing Or eventResult.InstruFunction.PositionID = "" Then
                cmdGetEventResultsByDevFunc.Connection = connection
                cmdGetEventResultsByDevFunc.Parameters("DEVFUNCCODE").Value = eventcode
                reader = cmdGetEventResultsByDevFunc.ExecuteReader
            Else
                cmdGetEventResultsByPosFunc.Connection = connection
                cmdGetEventResultsByPosFunc.Parameters("POSFUNCCODE").Value = eventcode
                reader = cmdGetEventResultsByPosFunc.ExecuteReader
            End If
            Dim EventTimes As List(Of DateTime) = New List(Of DateTime)
            Dim EventCodes As List(Of Integer) = New List(Of Integer)
            ' Times and codes are buffered into lists so this reader can be closed before the
            ' repeat-history reader opens on the same connection.
            While reader.Read
                EventTimes.Add(ReadDb.GetDateTime(reader, "EVENTTIME"))
                EventCodes.Add(ReadDb.GetInt32(reader, "EVENTCODE"))
            End While
            reader.Close()

            'compare times for each event with our eventtime 
            Dim i As Integer
            For i = 0 To EventCodes.Count - 1 Step 1
                ' DateTime equality is exact, so a stored time differing by any tick is treated as
                ' a different event.
                If EventTimes(i) = eventResult.Time Then
                    'we have found an event record with a matching time.
                    'let us find the repeat record and its result points

                    Me.cmdSelectRepeatHistory.Connection = connection
                    Me.cmdSelectRepeatHistory.Parameters("EVENTCODE").Value = EventCodes(i)


                    ' ii walks eventResult.Repeats in step with the history rows; more rows than
                    ' repeats makes the index throw, which the Catch turns into False.
                    Dim ii As Integer = 0
                    reader = Me.cmdSelectRepeatHistory.ExecuteReader
                    While reader.Read()

                        If eventResult.Repeats(ii).CalnTime = ReadDb.GetDateTime(reader, "REPEATTIME") AndAlso
                           eventResult.Repeats(ii).ShowDateOnly = ReadDb.GetBool(reader, "SHOWDATEONLY") Then


                            ' Without error limits a repeat whose time and date-only flag match is
                            ' enough to count as existing.
                            If eventResult.CalnProcedure.ErrLimits IsNot Nothing Then

                                Dim rawmaxerror As Value

                                If TypeOf eventResult.Repeats(ii).ResultPoints Is ResultPointsListXmtr Then

                                    rawmaxerror = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "MAXERROR", "MAXERRORRESOL")

                                    ' With a defined resolution the Value objects are compared
                                    ' directly; otherwise raw readings are compared after rounding
                                    ' to three decimals, so 1.23449 and 1.2344 both give "1.234"
                                    ' and match, while 1.2346 gives "1.235".
                                    If rawmaxerror.UndefinedResolution = False Then

                                        If CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListXmtr).MaxDispError = rawmaxerror Then
                                            Result = True
                                            Exit For
                                        End If

                                    Else

                                        Dim actualmaxerror As Value = CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListXmtr).MaxDispError

                                        If Format(actualmaxerror.RawReading, "0.###") = Format(rawmaxerror.RawReading, "0.###") Then
                                            Result = True
                                            Exit For
                                        End If

                                    End If


                                ElseIf TypeOf eventResult.Repeats(ii).ResultPoints Is ResultPointsListSwitch Then

                                    ' Both set and reset deviations are read from the current row
                                    ' before either is compared.
                                    Dim rawswmaxset As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "SWMAXSETERR", "SWMAXSETERRRESOL")
                                    Dim rawswmaxreset As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "SWMAXRESETERR", "SWMAXRESETERRRESOL")

                                    If rawswmaxset.UndefinedResolution = False Then

                                        If CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListSwitch).MaxSetDeviation = rawswmaxset Then Result = True
                                    Else

                                        Dim actualvalue As Value = CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListSwitch).MaxSetDeviation

                                        If Format(actualvalue.RawReading, "0.###") = Format(rawswmaxset.RawReading, "0.###") Then Result = True

                                    End If


                                    ' A switch repeat counts only if the reset deviation matches
                                    ' as well; Exit For is reached only on a reset match.
                                    If Result = True Then


                                        If rawswmaxreset.UndefinedResolution = False Then

                                            If CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListSwitch).MaxResetDeviation = rawswmaxreset Then
                                                Result = True
                                                Exit For
                                            End If
                                        Else

                                            Dim actualvalue As Value = CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListSwitch).MaxResetDeviation

                                            If Format(actualvalue.RawReading, "0.###") = Format(rawswmaxreset.RawReading, "0.###") Then
                                                Result = True
                                                Exit For
                                            End If

                                        End If
                                        ' Reached only when the reset comparison failed, so a
                                        ' matching set deviation alone does not mark the event as
                                        ' existing.
                                        Result = False

                                    End If

                                ElseIf TypeOf eventResult.Repeats(ii).ResultPoints Is ResultPointsListScale Then


                                    rawmaxerror = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "MAXERROR", "MAXERRORRESOL")

                                    If rawmaxerror.UndefinedResolution = False Then

                                        If CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListScale).MaxDispError = rawmaxerror Then
                                            Result = True
                                            Exit For
                                        End If

                                    Else

                                        Dim actualmaxerror As Value = CType(eventResult.Repeats(ii).ResultPoints, ResultPointsListScale).MaxDispError

                                        If Format(actualmaxerror.RawReading, "0.###") = Format(rawmaxerror.RawReading, "0.###") Then
                                            Result = True
                                            Exit For
                                        End If

                                    End If

                                End If


                            Else
                                'no error limit defined
                                Result = True
                                Exit For
                            End If

                        Else
                            ' A time or date-only mismatch clears Result and the loop moves on to
                            ' the next history row.
                            Result = False
                        End If

                        ii = ii + 1

                    End While
                    ' Closed here so the next matching event can open a new reader on the same
                    ' connection.
                    reader.Close()
                Else
                    ' Result ends True only through an Exit For, so any event without a confirmed
                    ' match leaves False.
                    Result = False
                End If
            Next


        Catch 'ignore exception

            ' Covers failures from every step, including the JointExist call and the repeat
            ' indexing.
            Result = False

        Finally

            ' Exit For leaves the repeat-history reader open, so it is closed here on both normal
            ' and failing paths.
            If reader IsNot Nothing Then reader.Close()

        End Try

        Return Result

    End Function


    ''' <summary>
    ''' Writes the lock flag, the user and the lock time for one event code inside the caller's
    ''' transaction; errors pass to the caller.
    ''' </summary>
    Public Sub UpdateResultLocking(ByVal eventCode As Integer,
                                   ByVal locked As Boolean,
                                   ByVal userID As String,
                                   ByVal connection As IDbConnection,
                                   ByVal transaction As IDbTransaction)

        AldeNex.Helpers.ClearParameters(Me.cmdUpdateResultLocking.Parameters)

        Me.cmdUpdateResultLocking.Connection = connection
        Me.cmdUpdateResultLocking.Transaction = transaction

        With Me.cmdUpdateResultLocking
            ' The flag is stored as 1 or 0 rather than as a Boolean.
            If locked Then
                .Parameters("LOCKED").Value = 1
            Else
                .Parameters("LOCKED").Value = 0
            End If

            .Parameters("LOCKEDBY").Value = userID
            ' One captured instant feeds both time columns, so the local and UTC values differ
            ' only by the machine's time-zone offset.
            Dim n As Date = DateTime.Now
            .Parameters("LOCKEDTIME").Value = n
            .Parameters("LOCKEDUTCTIME").Value = n.ToUniversalTime()
            .Parameters("EVENTCODE").Value = eventCode

        End With
        'execute the update command
        Me.cmdUpdateResultLocking.ExecuteNonQuery()

    End Sub

End Class '### DbIOResult
