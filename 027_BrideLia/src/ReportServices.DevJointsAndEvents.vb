' Reads event and joint rows through the component's prepared commands and turns them into
' ArrayLists for reports. Each function rebinds one command's connection and code parameter, reads
' its single result set forward once, and closes the reader before returning. The "last" variants
' keep only the leading run of rows that share the first row's event code, while
' GetDevEventsWithAverageRepeats walks every row and groups rows by changes of event code. The
' average variants call SetEventClass before querying and, when averages are requested and _bScale
' is not set, append one flagged Result for each found-state that repeats more than once.
' GetDevJoints merges two queries into JointObj entries for one Dev tag and drops duplicate dev
' function codes.
Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports WelmeRex

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

#Region "Data memebers"

#End Region

#Region "Db Access Functions"

#End Region

#Region "Public Functions"

    ''' <summary>Возвращает для истории последние события Pos - функции</summary>
    Public Function GetLastPosEventsWithAverageRepeats(ByVal dataConnection As ValleRo.IDataConnection, ByVal posFuncCode As Integer, _
    ByVal showAverage As Boolean) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetLastPosEventsWithAverageRepeats

        Dim events As New System.Collections.ArrayList()

        ' SetEventClass is called with 0 and the function code before the query runs and before
        ' _bScale and _bCheckList are tested below.
        SetEventClass(dataConnection, 0, posFuncCode)

        ' The command objects are fields of the component and are reused across calls, so the
        ' connection and the code parameter are rebound on every call before executing.
        cmdGetLastPosEvents.Connection = dataConnection.DbConnection
        cmdGetLastPosEvents.Parameters("POSFUNCCODE").Value = posFuncCode
        Dim dataReader As System.Data.IDataReader = cmdGetLastPosEvents.ExecuteReader(System.Data.CommandBehavior.SingleResult)

        ' eventCode keeps its default 0 when the first row is missing any of the columns checked
        ' below, and the loop then only accepts rows whose EVENTCODE is 0.
        Dim eventCode, positiveCount, negativeCount, positiveRepeatCode, negativeRepeatCode As Integer
        positiveCount = 0 : negativeCount = 0
        ' The first row is handled on its own because it fixes the event code that the following
        ' rows must match.
        If dataReader.Read Then
            ' An ASFOUND of 1 counts as positive and any other non-null value counts as negative,
            ' unlike GetDevEventsWithAverageRepeats, which counts only 0 as negative.
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("ASFOUND")) Then
                If CInt(dataReader("ASFOUND")) = 1 Then
                    positiveRepeatCode = CInt(dataReader("REPEATCODE"))
                    positiveCount += 1
                Else
                    negativeRepeatCode = CInt(dataReader("REPEATCODE"))
                    negativeCount += 1
                End If
            End If
            ' A row becomes a Result only when all four columns are non-null, so a row with a null
            ' REPEATNO is still counted above but never added.
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) AndAlso _
            Not IsDBNull(dataReader("ASFOUND")) AndAlso Not IsDBNull(dataReader("REPEATNO")) Then
                events.Add(New ValleRo.RenleRo.Result("", CInt(dataReader("REPEATCODE")), CInt(dataReader("EVENTCODE")), _
                    CInt(dataReader("ASFOUND")), CInt(dataReader("REPEATNO")), 0, False))
                eventCode = CInt(dataReader("EVENTCODE"))
            End If
        End If
        ' Reading stops at the first row whose EVENTCODE is null or different, and later rows are
        ' never read; for event codes 8, 8, 3, 8 only the first two rows are used.
        Do While dataReader.Read
            If Not IsDBNull(dataReader("EVENTCODE")) AndAlso CInt(dataReader("EVENTCODE")) = eventCode Then
                If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("ASFOUND")) Then
                    If CInt(dataReader("ASFOUND")) = 1 Then
                        ' The first repeat code of each sign is kept as the representative for
                        ' that sign's average entry.
                        If positiveCount = 0 Then positiveRepeatCode = CInt(dataReader("REPEATCODE"))
                        positiveCount += 1
                    Else
                        If negativeCount = 0 Then negativeRepeatCode = CInt(dataReader("REPEATCODE"))
                        negativeCount += 1
                    End If
                End If
                If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) AndAlso _
                Not IsDBNull(dataReader("ASFOUND")) AndAlso Not IsDBNull(dataReader("REPEATNO")) Then
                    events.Add(New ValleRo.RenleRo.Result("", CInt(dataReader("REPEATCODE")), CInt(dataReader("EVENTCODE")), _
                        CInt(dataReader("ASFOUND")), CInt(dataReader("REPEATNO")), 0, False))
                End If
            Else
                Exit Do
            End If
        Loop
        dataReader.Close()
        ' An average is added only for a sign seen more than once: with two positive rows and one
        ' negative row, one positive average carrying the first positive repeat code is appended
        ' and no negative one.
        If showAverage AndAlso Not _bScale AndAlso Not _bCheckList Then
            If positiveCount > 1 Then
                ' The averaged entries take the event code of the run that was read.
                events.Add(New ValleRo.RenleRo.Result("", positiveRepeatCode, _
                    eventCode, 1, 0, 0, True))
            End If
            ' Both averages go after all per-row entries, and their final True argument sets them
            ' apart from per-row entries, which pass False.
            If negativeCount > 1 Then
                events.Add(New ValleRo.RenleRo.Result("", negativeRepeatCode, _
                    eventCode, 0, 0, 0, True))
            End If
        End If
        Return events
    End Function

    ''' <summary>
    ''' Возвращает для Dev - функции события, а также прозрачности
    ''' </summary>
    Public Function GetDevEvents(ByVal dataConnection As ValleRo.IDataConnection, _
         ByVal devFuncCode As Integer) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetDevEvents

        Dim events As New System.Collections.ArrayList()

        cmdGetDevEvents.Connection = dataConnection.DbConnection
        cmdGetDevEvents.Parameters("DEVFUNCCODE").Value = devFuncCode
        Dim dataReader As System.Data.IDataReader = cmdGetDevEvents.ExecuteReader(System.Data.CommandBehavior.SingleResult)

        ' Every non-null REPEATCODE is returned as a plain Integer, with no grouping, no counting
        ' and no SetEventClass call.
        Do While dataReader.Read
            If Not IsDBNull(dataReader("REPEATCODE")) Then
                events.Add(CInt(dataReader("REPEATCODE")))
            End If
        Loop
        dataReader.Close()
        Return events
    End Function

    ''' <summary>
    ''' Возвращает для Dev - функции события с ненулевой прозрачностью, а также если в PosFunc есть смена прозрачности, то для нее тоже
    ''' </summary>
    Public Function GetDevEventsForHistoryTrend(ByVal dataConnection As ValleRo.IDataConnection, _
         ByVal devFuncCode As Integer) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetDevEventsForHistoryTrend

        Dim events As New System.Collections.ArrayList()

        cmdGetDevEventsForHistory.Connection = dataConnection.DbConnection
        cmdGetDevEventsForHistory.Parameters("DEVFUNCCODE").Value = devFuncCode
        Dim dataReader As System.Data.IDataReader = cmdGetDevEventsForHistory.ExecuteReader(System.Data.CommandBehavior.SingleResult)

        ' Only rows with REPEATTYPECODE equal to 1 are kept, and rows where it is null or has
        ' another value are skipped.
        Do While dataReader.Read
            If Not IsDBNull(dataReader("REPEATTYPECODE")) AndAlso
               CInt(dataReader("REPEATTYPECODE")) = 1 Then
                If Not IsDBNull(dataReader("REPEATCODE")) Then
                    events.Add(CInt(dataReader("REPEATCODE")))
                End If
            End If
        Loop
        dataReader.Close()
        Return events
    End Function

    ''' <summary>
    ''' Возвращает для Dev - функции события с расчетом количества повторений и сохраненими средних значений для видимости функций в неинтерактивных отчетах.
    ''' </summary>
    Public Function GetDevEventsWithAverageRepeats(ByVal dataConnection As ValleRo.IDataConnection, _
    ByVal devFuncCode As Integer, ByVal showAverage As Boolean) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetDevEventsWithAverageRepeats

        Dim events As New System.Collections.ArrayList()

        ' SetEventClass runs before the query, in the same order as the other average variants.
        SetEventClass(dataConnection, 0, devFuncCode)

        cmdGetDevEvents.Connection = dataConnection.DbConnection
        cmdGetDevEvents.Parameters("DEVFUNCCODE").Value = devFuncCode
        Dim dataReader As System.Data.IDataReader = cmdGetDevEvents.ExecuteReader(System.Data.CommandBehavior.SingleResult)

        Dim positiveCount As Integer = 0
        Dim negativeCount As Integer = 0
        ' eventCode starts at 0, so a first row with a non-zero event code triggers a flush while
        ' both counts are 0, which adds nothing.
        Dim positiveRepeatCode, negativeRepeatCode, eventCode As Integer

        Do While dataReader.Read
            ' A change of event code closes the previous group and flushes its averages into the
            ' list before the new row. For example, rows (5, found 1, repeat 10), (5, found 1,
            ' repeat 11), (7, found 0, repeat 12) give: row 10, row 11, a positive average with
            ' repeat 10 and event 5, then row 12; the single negative row of event 7 gets no
            ' average.
            If Not IsDBNull(dataReader("EVENTCODE")) AndAlso eventCode <> CInt(dataReader("EVENTCODE")) Then
                If showAverage And Not _bScale Then
                    If positiveCount > 1 Then
                        events.Add(New ValleRo.RenleRo.Result("", positiveRepeatCode, _
                            eventCode, 1, 0, 0, True))
                    End If
                    If negativeCount > 1 Then
                        events.Add(New ValleRo.RenleRo.Result("", negativeRepeatCode, _
                            eventCode, 0, 0, 0, True))
                    End If
                End If
                ' Only the counts are reset; the representative repeat codes are overwritten by
                ' the first row of each sign in the next group.
                positiveCount = 0
                negativeCount = 0
            End If
            ' Only ASFOUND values 1 and 0 are counted; a null or any other value is not counted,
            ' although the row is still added below if it is complete.
            If Not IsDBNull(dataReader("ASFOUND")) AndAlso CInt(dataReader("ASFOUND")) = 1 Then
                If positiveCount = 0 Then
                    If Not IsDBNull(dataReader("REPEATCODE")) Then
                        positiveRepeatCode = CInt(dataReader("REPEATCODE"))
                    End If
                End If
                positiveCount += 1
            ElseIf Not IsDBNull(dataReader("ASFOUND")) AndAlso CInt(dataReader("ASFOUND")) = 0 Then
                If negativeCount = 0 Then
                    If Not IsDBNull(dataReader("REPEATCODE")) Then
                        negativeRepeatCode = CInt(dataReader("REPEATCODE"))
                    End If
                End If
                negativeCount += 1
            End If
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) AndAlso _
            Not IsDBNull(dataReader("ASFOUND")) AndAlso Not IsDBNull(dataReader("REPEATNO")) Then
                events.Add(New ValleRo.RenleRo.Result("", CInt(dataReader("REPEATCODE")), CInt(dataReader("EVENTCODE")), _
                    CInt(dataReader("ASFOUND")), CInt(dataReader("REPEATNO")), 0, False))
                ' eventCode moves forward only on fully populated rows, so an incomplete row does
                ' not become the reference for the next group comparison.
                eventCode = CInt(dataReader("EVENTCODE"))
            End If
        Loop
        dataReader.Close()
        ' The loop flushes only on a change of event code, so the last group is flushed here;
        ' unlike the Pos variant, _bCheckList is not tested.
        If showAverage And Not _bScale Then
            If positiveCount > 1 Then
                events.Add(New ValleRo.RenleRo.Result("", positiveRepeatCode, _
                    eventCode, 1, 0, 0, True))
            End If
            If negativeCount > 1 Then
                events.Add(New ValleRo.RenleRo.Result("", negativeRepeatCode, _
                    eventCode, 0, 0, 0, True))
            End If
        End If
        Return events
    End Function

    ''' <summary>Возвращает для истории последние события из всех Dev - функций, связанных с данной Pos - функцией</summary>
    Public Function GetLastDevEvents(ByVal dataConnection As ValleRo.IDataConnection, _
        ByVal posFuncCode As Integer) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetLastDevEvents

        Dim events As New System.Collections.ArrayList()

        cmdGetLastDevEvents.Connection = dataConnection.DbConnection
        ' The given code is bound to the command's DEVFUNCCODE parameter, the same command that
        ' GetLastDevEventsWithAverageRepeats uses.
        cmdGetLastDevEvents.Parameters("DEVFUNCCODE").Value = posFuncCode
        Dim dataReader As System.Data.IDataReader = cmdGetLastDevEvents.ExecuteReader(System.Data.CommandBehavior.SingleResult)

        Dim eventCode As Integer
        ' The first row fixes the event code of the run; if its REPEATCODE or EVENTCODE is null,
        ' nothing is added and eventCode stays 0.
        If dataReader.Read Then
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) Then
                events.Add(CInt(dataReader("REPEATCODE")))
                eventCode = CInt(dataReader("EVENTCODE"))
            End If
        End If
        ' Here a row with a null REPEATCODE or EVENTCODE ends the run, whereas the average
        ' variants stop only on a null or different EVENTCODE.
        Do While dataReader.Read
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) Then
                If CInt(dataReader("EVENTCODE")) = eventCode Then
                    events.Add(CInt(dataReader("REPEATCODE")))
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop
        dataReader.Close()
        Return events
    End Function

    ''' <summary>
    ''' Возвращает для истории последние события Dev - функций, а также прозрачности
    ''' с расчетом количества повторений и сохраненими средних значений для видимости функций в неинтерактивных отчетах.
    ''' </summary>
    Public Function GetLastDevEventsWithAverageRepeats(ByVal dataConnection As ValleRo.IDataConnection, _
     ByVal devFuncCode As Integer, ByVal showAverage As Boolean) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetLastDevEventsWithAverageRepeats

        Dim events As New System.Collections.ArrayList()

        ' SetEventClass runs before the query, as in the Pos variant, and the reading logic below
        ' mirrors it except for the command used.
        SetEventClass(dataConnection, 0, devFuncCode)

        cmdGetLastDevEvents.Connection = dataConnection.DbConnection
        cmdGetLastDevEvents.Parameters("DEVFUNCCODE").Value = devFuncCode
        Dim dataReader As System.Data.IDataReader = cmdGetLastDevEvents.ExecuteReader(System.Data.CommandBehavior.SingleResult)

        Dim eventCode, positiveCount, negativeCount, positiveRepeatCode, negativeRepeatCode As Integer
        positiveCount = 0 : negativeCount = 0
        If dataReader.Read Then
            ' As in the Pos variant, any non-null ASFOUND other than 1 counts as negative.
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("ASFOUND")) Then
                If CInt(dataReader("ASFOUND")) = 1 Then
                    positiveRepeatCode = CInt(dataReader("REPEATCODE"))
                    positiveCount += 1
                Else
                    negativeRepeatCode = CInt(dataReader("REPEATCODE"))
                    negativeCount += 1
                End If
            End If
            If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) AndAlso _
            Not IsDBNull(dataReader("ASFOUND")) AndAlso Not IsDBNull(dataReader("REPEATNO")) Then
                events.Add(New ValleRo.RenleRo.Result("", CInt(dataReader("REPEATCODE")), CInt(dataReader("EVENTCODE")), _
                    CInt(dataReader("ASFOUND")), CInt(dataReader("REPEATNO")), 0, False))
                eventCode = CInt(dataReader("EVENTCODE"))
            End If
        End If
        Do While dataReader.Read
            ' Only the leading run with the first row's event code is read; the first null or
            ' different EVENTCODE ends reading.
            If Not IsDBNull(dataReader("EVENTCODE")) AndAlso CInt(dataReader("EVENTCODE")) = eventCode Then
                If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("ASFOUND")) Then
                    If CInt(dataReader("ASFOUND")) = 1 Then
                        If positiveCount = 0 Then positiveRepeatCode = CInt(dataReader("REPEATCODE"))
                        positiveCount += 1
                    Else
                        If negativeCount = 0 Then negativeRepeatCode = CInt(dataReader("REPEATCODE"))
                        negativeCount += 1
                    End If
                End If
                If Not IsDBNull(dataReader("REPEATCODE")) AndAlso Not IsDBNull(dataReader("EVENTCODE")) AndAlso _
                Not IsDBNull(dataReader("ASFOUND")) AndAlso Not IsDBNull(dataReader("REPEATNO")) Then
                    events.Add(New ValleRo.RenleRo.Result("", CInt(dataReader("REPEATCODE")), CInt(dataReader("EVENTCODE")), _
                        CInt(dataReader("ASFOUND")), CInt(dataReader("REPEATNO")), 0, False))
                End If
            Else
                Exit Do
            End If
        Loop
        dataReader.Close()
        ' Here _bCheckList does not suppress averages. Averages take the event code of the
        ' run that was read.
        If showAverage And Not _bScale Then
            If positiveCount > 1 Then
                events.Add(New ValleRo.RenleRo.Result("", positiveRepeatCode, _
                    eventCode, 1, 0, 0, True))
            End If
            If negativeCount > 1 Then
                events.Add(New ValleRo.RenleRo.Result("", negativeRepeatCode, _
                    eventCode, 0, 0, 0, True))
            End If
        End If
        Return events
    End Function

    ''' <summary>Возвращает коллекцию объектов для Dev тега (BxbAppData.BxData.JointObj)
    ''' содержащих коды таблиц POS и DEV для связки POS &lt;-&gt; DEV функций</summary>
    ''' <param name="devObj">Объект, содержащий инфорамцию о Dev теге</param>
    Public Function GetDevJoints(ByVal dataConnection As ValleRo.IDataConnection, _
         ByVal devObj As ValleRo.RenleRo.Dev) As System.Collections.ArrayList Implements ValleRo.IReportServices.GetDevJoints

        ' The list is filled from two queries in order: dev-to-pos joints first, then dev function
        ' joints that are not already present.
        Dim joints As New System.Collections.ArrayList

        'Связки Dev - Pos
        Me.cmdSelectDevPosJoints.Connection = dataConnection.DbConnection
        Me.cmdSelectDevPosJoints.Parameters("DEVCODE").Value = devObj.DevCode
        Dim reader As System.Data.IDataReader = Me.cmdSelectDevPosJoints.ExecuteReader(System.Data.CommandBehavior.SingleResult)
        ' posCode and devFuncCode are reused across both passes and are assigned on every row
        ' before use.
        Dim posCode, devFuncCode As Integer
        Dim bIgnore As Boolean
        Dim joint As ValleRo.BxData.JointObj
        ' Do ... Loop While after a successful Read visits each row exactly once; an empty result
        ' adds no joint in this pass.
        If reader.Read() Then
            Do
                'Dev - Pos связка с несвязанной Dev - функцией есть признак того, что Dev - функция
                '- полная, и историзировать отдельно ее не надо.
                bIgnore = False
                If Not IsDBNull(reader("DEVFUNCCODE")) Then
                    devFuncCode = CInt(reader("DEVFUNCCODE"))
                Else
                    bIgnore = True
                End If
                If Not bIgnore Then
                    ' A null POSCODE is stored as 0, and the row is still kept as long as it has a
                    ' dev function code.
                    If Not IsDBNull(reader("POSCODE")) Then
                        posCode = CInt(reader("POSCODE"))
                    Else
                        posCode = 0
                    End If
                    ' Each kept row becomes a JointObj built from this row's pos and dev function
                    ' codes and the tag's DevCode.
                    joint = New ValleRo.BxData.JointObj(posCode, 0, devObj.DevCode, devFuncCode)
                    joints.Add(joint)
                End If
            Loop While reader.Read()
        End If
        reader.Close()

        'Связки Dev - DevFunc, для связки Dev - Pos с несвязанной Dev - функцией. Эти связки не выводятся на экран, т.к. 
        'используются для того, чтобы историзировать также и события Dev - функции.
        Me.cmdSelectDevFuncJoints.Connection = dataConnection.DbConnection
        Me.cmdSelectDevFuncJoints.Parameters("DEVCODE").Value = devObj.DevCode
        reader = Me.cmdSelectDevFuncJoints.ExecuteReader(System.Data.CommandBehavior.SingleResult)
        If reader.Read() Then
            Do
                ' A null DEVFUNCCODE in this pass becomes 0, so it is compared and stored as dev
                ' function 0.
                If Not IsDBNull(reader("DEVFUNCCODE")) Then
                    devFuncCode = CInt(reader("DEVFUNCCODE"))
                Else
                    devFuncCode = 0
                End If
                bIgnore = False
                ' Every joint in the list was built with devObj.DevCode, so the match depends only
                ' on DevFuncCode, and it checks joints from both passes. If the first pass gave
                ' function 4 and this query returns 4, 6, 6, only one joint for 6 is added.
                For Each joint In joints
                    If joint.DevCode = devObj.DevCode And joint.DevFuncCode = devFuncCode Then
                        bIgnore = True
                        Exit For
                    End If
                Next
                If Not bIgnore Then
                    joint = New ValleRo.BxData.JointObj(0, 0, devObj.DevCode, devFuncCode)
                    joints.Add(joint)
                End If
            Loop While reader.Read()
        Else
            ' When the second query returns no rows, a single joint with only DevCode set is
            ' added, so the returned list is never empty.
            joint = New ValleRo.BxData.JointObj(0, 0, devObj.DevCode, 0)
            joints.Add(joint)
        End If
        reader.Close()

        Return joints
    End Function

#End Region

End Class
