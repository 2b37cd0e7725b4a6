' Supplies List & Label with report data for one carrier item, either a Pos or a Dev, each time
' the engine raises its field definition event. The handler reads the current item from _en and
' fetches that item's joints through reportServices. For each joint it picks result records
' according to the history, repeats, average-only and results check boxes. For every chosen
' record, and for each of its test points when results are wanted, it calls GetReportVariables and
' then DefineFields with the layout description. Design mode bypasses the history and repeats
' branches and stops after the first joint.
Imports combit.ListLabel20
Imports QualeRia.Calc
Imports FenlaTec
Imports ValleRo

Partial Public Class frmPrintReport
    Inherits frmBase

#Region "Member Variables"
    ''' <summary>
    ''' Enumerator over the carrier items. LL_DefineFields reads its Current entry but never
    ''' advances it, so it must already sit on the item for the pass in progress.
    ''' </summary>
    Private _en As IEnumerator
    ''' <summary>
    ''' Passed unchanged to every reportServices query that returns events with average repeats, for
    ''' Pos and Dev, with and without history.
    ''' </summary>
    Private _showAverage As Boolean
#End Region

#Region "Callbacks"
    ''' <summary>
    ''' Handler for the List &amp; Label DefineFields event. e.IsDesignMode does two things: it
    ''' switches off the history and repeats modes, so only the last-repeat path runs, and it ends
    ''' the joint loop after one pass.
    ''' </summary>
    Sub LL_DefineFields(ByVal sender As Object, ByVal e As DefineElementsEventArgs)
        Dim j As Integer
        Dim carrierItem As List.CarrierItem
        Dim bxPos As New RenleRo.Pos("", 0)
        ' Fallback item wrapped around an empty Pos with code 0. Whenever reading the current item
        ' fails, the handler continues down the Pos path with this item.
        Dim defaultItem As New List.CarrierItem(bxPos)

        'Copies the next item in designer list for each LL subtable
        Try
            ' The cast sits inside the Try, so an entry that is not a CarrierItem also falls back
            ' to the default item.
            carrierItem = CType(_en.Current, List.CarrierItem)
        Catch
            ' Any exception from reading Current or from the cast lands here, for instance when
            ' _en is Nothing. The default item is then used instead of ending the handler with an
            ' error.
            carrierItem = defaultItem
        End Try

        'Get list of events and repeats associated to a pos or dev
        Dim joint As BxData.JointObj
        Dim joints As ArrayList = Nothing
        ' Only Pos and Dev carriers load joints. The same type test is repeated inside the loop to
        ' choose the Pos or Dev query set and the last GetReportVariables argument: True for Pos,
        ' False for Dev.
        If TypeOf (carrierItem.RenleRo) Is RenleRo.Pos Then
            joints = reportServices.GetPosJoints(_session, CType(carrierItem.RenleRo, RenleRo.Pos))
        ElseIf TypeOf (carrierItem.RenleRo) Is RenleRo.Dev Then
            joints = reportServices.GetDevJoints(_session, CType(carrierItem.RenleRo, RenleRo.Dev))
        End If

        ' Read once from the label and passed to every DefineFields call made for this item.
        Dim layoutDescription As String = LblLayoutDesc.Text


        j = 0
        ' Each joint produces its own block of DefineFields calls. Fields and variables are
        ' cleared at the start of each joint and again before each repeat.
        For Each joint In joints
            'Clear variables
            ClearFields()
            ClearVariables()

            j = j + 1

            'Define fields with last event or repeat
            If TypeOf (carrierItem.RenleRo) Is RenleRo.Pos Then
                ' History mode lists every event of the position function. It is never taken in
                ' design mode, which falls through to the last-repeat branch.
                If chkPrintHistory.Checked And Not e.IsDesignMode Then
#Region "Objects with history selected"
                    ' All events of the joint's position function, with average repeats included
                    ' according to _showAverage. Each entry is read below as a RenleRo.Result.
                    Dim events As ArrayList = reportServices.GetPosEventsWithAverageRepeats(_session, joint.PosFuncCode, _showAverage)

                    ' With average-only checked, the list is narrowed before any data is defined.
                    ' If nothing remains, the empty-line path below is taken.
                    If chkAVGOnly.Checked Then events = GetAverageRepeatsFromEvents(events)

                    If events.Count > 0 Then

                        For Each repeat As RenleRo.Result In events
                            'Clear variables
                            ClearFields()
                            ClearVariables()

                            'Print tolerance and nominals and calculated values of each repeat
                            If chkResults.Checked Then
                                Dim testPoints As ArrayList

                                ' Average repeats look up test points by event and repeat code
                                ' together; other repeats use the repeat code alone.
                                If repeat.IsAverage Then
                                    testPoints = reportServices.GetAverageTestPointCodes(_session, repeat.EventCode, repeat.RepeatCode)
                                Else
                                    testPoints = reportServices.GetTestPointCodes(_session, repeat.RepeatCode)
                                End If

                                Dim nominalIndex As ArrayList
                                ' Nominal test point codes are fetched per event, not per repeat,
                                ' and are matched to the measured test points only by list
                                ' position.
                                nominalIndex = reportServices.GetNominalTestPointCodes(_session, repeat.EventCode)

                                If testPoints.Count > 0 Then
                                    Dim testPointCode As Integer
                                    Dim nominalTestPointCode As Integer

                                    For Each testPointCode In testPoints

                                        'because the nominals and the values are not storaged with equals data, it has first to
                                        'search the nominalTestPointCode with the same index order
                                        If nominalIndex.Count > 0 Then
                                            ' Pairing is by position: the test point at index i
                                            ' takes the nominal at index i, or -1 when the nominal
                                            ' list is shorter. Example: test points {11, 12, 13}
                                            ' with nominals {7, 8} give 11→7, 12→8 and 13→-1.
                                            ' IndexOf returns the first match, so a code listed
                                            ' twice takes the nominal of its first position both
                                            ' times.
                                            If testPoints.IndexOf(testPointCode) < nominalIndex.Count Then
                                                nominalTestPointCode = CInt(nominalIndex.Item(testPoints.IndexOf(testPointCode)))
                                            Else
                                                nominalTestPointCode = -1
                                            End If
                                        Else
                                            nominalTestPointCode = -1
                                        End If

                                        ' DefineFields runs once per test point, with the same
                                        ' joint and repeat each time and only the test point and
                                        ' nominal codes changing.
                                        GetReportVariables(joint, repeat, testPointCode, nominalTestPointCode, e.IsDesignMode, True)
                                        DefineFields(e, layoutDescription)

                                    Next
                                Else
                                    ' A repeat with no test points still gets one call, with -1
                                    ' for both codes, so it appears once.
                                    GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, True)
                                    DefineFields(e, layoutDescription)
                                End If
                            Else
                                ' Without results, each repeat yields exactly one DefineFields
                                ' call, with -1 for the test point and the nominal.
                                GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, True)
                                DefineFields(e, layoutDescription)
                            End If

                        Next

                        'in case there are not any events, just print an empty line
                    Else
                        ' No events for this joint: a placeholder Result carrying -1 codes is
                        ' passed, so the joint still produces one DefineFields call.
                        Dim evt As New RenleRo.Result("", -1, -1, 1, 0, 0, False)
                        GetReportVariables(joint, evt, -1, -1, e.IsDesignMode, True)
                        DefineFields(e, layoutDescription)
                    End If
#End Region
                Else
#Region "Objects without history selected"
                    ' Without history only the latest events are fetched. The list can still hold
                    ' average entries, which the last-repeat branch below walks past.
                    Dim events As ArrayList = reportServices.GetLastPosEventsWithAverageRepeats(_session, joint.PosFuncCode, _showAverage)
                    If chkAVGOnly.Checked Then events = GetAverageRepeatsFromEvents(events)

                    ' Repeats mode defines every entry of the latest events one by one, like the
                    ' history loop. Here, though, test points always come from the repeat-code
                    ' query, even for average entries.
                    If chkRepeats.Checked And Not e.IsDesignMode Then
#Region "Get repeats in designer"
                        If events.Count > 0 Then
                            For Each repeat As RenleRo.Result In events
                                'Clear variables
                                ClearFields()
                                ClearVariables()

                                If chkResults.Checked Then
                                    Dim testPoints As ArrayList = reportServices.GetTestPointCodes(_session, repeat.RepeatCode)
                                    Dim nominalIndex As ArrayList = reportServices.GetNominalTestPointCodes(_session, repeat.EventCode)

                                    If testPoints.Count > 0 Then
                                        Dim testPointCode As Integer
                                        Dim nominalTestPointCode As Integer

                                        For Each testPointCode In testPoints
                                            'because the nominals and the values are not storaged with equals data, it has first to
                                            'search the nominalTestPointCode with the same index order
                                            If nominalIndex.Count > 0 Then
                                                If testPoints.IndexOf(testPointCode) < nominalIndex.Count Then
                                                    nominalTestPointCode = CInt(nominalIndex.Item(testPoints.IndexOf(testPointCode)))
                                                Else
                                                    nominalTestPointCode = -1
                                                End If
                                            Else
                                                nominalTestPointCode = -1
                                            End If

                                            GetReportVariables(joint, repeat, testPointCode, nominalTestPointCode, e.IsDesignMode, True)
                                            DefineFields(e, layoutDescription)

                                        Next
                                    Else
                                        GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, True)
                                        DefineFields(e, layoutDescription)
                                    End If
                                Else
                                    GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, True)
                                    DefineFields(e, layoutDescription)
                                End If

                            Next

                        Else
                            Dim evt As New RenleRo.Result("", -1, -1, 1, 0, 0, False)
                            GetReportVariables(joint, evt, -1, -1, e.IsDesignMode, True)
                            DefineFields(e, layoutDescription)
                        End If
#End Region
                    Else
#Region "Get only last repeats"

                        Dim reposIndex As Integer
                        Dim lastEventCode As Integer
                        Dim lastRepeatCode As Integer
                        Dim lastResult As RenleRo.Result

                        ' Last-repeat mode, also reached in design mode, rebuilds one Result from
                        ' the repeat and event codes of the last entry that is not an average.
                        If events.Count > 0 Then
                            'search the first repeat that is not average (if there are)
                            reposIndex = 1
                            ' The scan walks back from the end of the list while entries are
                            ' averages. Example: with four entries [R, R, A, A] it checks index 3
                            ' (A), then index 2 (A), stops at reposIndex 3 and picks index 1. If
                            ' every entry is an average, it stops at reposIndex = Count and index
                            ' 0 is used anyway. With a single entry the scan is skipped and index
                            ' 0 is used.
                            If events.Count > 1 Then
                                While reposIndex < events.Count AndAlso CType(events.Item(events.Count - reposIndex), RenleRo.Result).IsAverage
                                    reposIndex = reposIndex + 1
                                End While
                            End If

                            'stores the last rep code to get ressults
                            lastRepeatCode = CType(events.Item(events.Count - reposIndex), RenleRo.Result).RepeatCode
                            lastEventCode = CType(events.Item(events.Count - reposIndex), RenleRo.Result).EventCode
                            ' A new Result is built from just the two codes found. Its remaining
                            ' constructor arguments are the same fixed values used for the empty
                            ' placeholders.
                            lastResult = New RenleRo.Result("", lastRepeatCode, lastEventCode, 1, 0, 0, False)

                        Else
                            ' No events: -1 is used for the repeat and the event, so the test
                            ' point and nominal queries below receive -1.
                            lastRepeatCode = -1
                            lastResult = New RenleRo.Result("", lastRepeatCode, -1, 1, 0, 0, False)
                        End If

                        ' Results in this mode come from the single chosen repeat, paired with its
                        ' event's nominals by index as above.
                        If chkResults.Checked Then
                            Dim testPoints As ArrayList = reportServices.GetTestPointCodes(_session, lastResult.RepeatCode)
                            Dim nominalIndex As ArrayList = reportServices.GetNominalTestPointCodes(_session, lastResult.EventCode)

                            If testPoints.Count > 0 Then
                                Dim testPointCode As Integer
                                Dim nominalTestPointCode As Integer

                                For Each testPointCode In testPoints
                                    'because the nominals and the values are not storaged with equals data, it has first to
                                    'search the nominalTestPointCode with the same index order
                                    If nominalIndex.Count > 0 Then
                                        If testPoints.IndexOf(testPointCode) < nominalIndex.Count Then
                                            nominalTestPointCode = CInt(nominalIndex.Item(testPoints.IndexOf(testPointCode)))
                                        Else
                                            nominalTestPointCode = -1
                                        End If
                                    Else
                                        nominalTestPointCode = -1
                                    End If

                                    GetReportVariables(joint, lastResult, testPointCode, nominalTestPointCode, e.IsDesignMode, True)
                                    DefineFields(e, layoutDescription)
                                Next
                            Else
                                GetReportVariables(joint, lastResult, -1, -1, e.IsDesignMode, True)
                                DefineFields(e, layoutDescription)
                            End If
                        Else
                            ' Without results, this mode makes exactly one DefineFields call per
                            ' joint.
                            GetReportVariables(joint, lastResult, -1, -1, e.IsDesignMode, True)
                            DefineFields(e, layoutDescription)
                        End If

#End Region
                    End If
#End Region
                End If
            ElseIf TypeOf (carrierItem.RenleRo) Is RenleRo.Dev Then
                ' The Dev branch follows the Pos branch step for step, using Dev queries and
                ' passing False as the last GetReportVariables argument.
                If chkPrintHistory.Checked And Not e.IsDesignMode Then
#Region "Objects with history selected"
                    'Get the average Repeats
                    Dim events As ArrayList = reportServices.GetDevEventsWithAverageRepeats(_session, joint.DevFuncCode, _showAverage)
                    ' The average-only filter is applied before the empty check, exactly as for
                    ' Pos.
                    If chkAVGOnly.Checked Then events = GetAverageRepeatsFromEvents(events)

                    If events.Count > 0 Then

                        For Each repeat As RenleRo.Result In events
                            'Clear variables
                            ClearFields()
                            ClearVariables()

                            'Print tolerance and nominals and calculated values of each repeat
                            If chkResults.Checked Then
                                ' Unlike the Pos history loop, average and normal repeats both
                                ' take their test points from the repeat-code query here.
                                Dim testPoints As ArrayList = reportServices.GetTestPointCodes(_session, repeat.RepeatCode)
                                Dim nominalIndex As ArrayList = reportServices.GetNominalTestPointCodes(_session, repeat.EventCode)

                                If testPoints.Count > 0 Then
                                    Dim testPointCode As Integer
                                    Dim nominalTestPointCode As Integer

                                    For Each testPointCode In testPoints
                                        'because the nominals and the values are not storaged with equals data, it has first to
                                        'search the nominalTestPointCode with the same index order
                                        If nominalIndex.Count > 0 Then
                                            If testPoints.IndexOf(testPointCode) < nominalIndex.Count Then
                                                nominalTestPointCode = CInt(nominalIndex.Item(testPoints.IndexOf(testPointCode)))
                                            Else
                                                nominalTestPointCode = -1
                                            End If
                                        Else
                                            nominalTestPointCode = -1
                                        End If

                                        ' False marks the Dev variant for GetReportVariables; the
                                        ' Pos branch passes True at the same place.
                                        GetReportVariables(joint, repeat, testPointCode, nominalTestPointCode, e.IsDesignMode, False)
                                        DefineFields(e, layoutDescription)
                                    Next
                                Else
                                    GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, False)
                                    DefineFields(e, layoutDescription)
                                End If
                            Else
                                GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, False)
                                DefineFields(e, layoutDescription)
                            End If

                        Next

                    Else
                        ' Empty Dev history still yields one placeholder call with -1 codes, as
                        ' for Pos.
                        Dim evt As New RenleRo.Result("", -1, -1, 1, 0, 0, False)
                        GetReportVariables(joint, evt, -1, -1, e.IsDesignMode, False)
                        DefineFields(e, layoutDescription)
                    End If
#End Region
                Else
#Region "Objects without history selected"

                    ' Latest Dev events, optionally narrowed to averages. Design mode or an
                    ' unchecked repeats box leads to the last-repeat branch below.
                    Dim events As ArrayList = reportServices.GetLastDevEventsWithAverageRepeats(_session, joint.DevFuncCode, _showAverage)
                    If chkAVGOnly.Checked Then events = GetAverageRepeatsFromEvents(events)

                    ' Repeats mode for Dev defines every latest entry, with test points always
                    ' taken by repeat code.
                    If chkRepeats.Checked And Not e.IsDesignMode Then
#Region "Get repeats in designer"
                        If events.Count > 0 Then

                            For Each repeat As RenleRo.Result In events
                                'Clear variables
                                ClearFields()
                                ClearVariables()

                                'Print tolerance and nominals and calculated values of each repeat
                                If chkResults.Checked Then
                                    Dim testPoints As ArrayList = reportServices.GetTestPointCodes(_session, repeat.RepeatCode)
                                    Dim nominalIndex As ArrayList = reportServices.GetNominalTestPointCodes(_session, repeat.EventCode)

                                    If testPoints.Count > 0 Then
                                        Dim testPointCode As Integer
                                        Dim nominalTestPointCode As Integer

                                        For Each testPointCode In testPoints
                                            'because the nominals and the values are not storaged with equals data, it has first to
                                            'search the nominalTestPointCode with the same index order
                                            If nominalIndex.Count > 0 Then
                                                If testPoints.IndexOf(testPointCode) < nominalIndex.Count Then
                                                    nominalTestPointCode = CInt(nominalIndex.Item(testPoints.IndexOf(testPointCode)))
                                                Else
                                                    nominalTestPointCode = -1
                                                End If
                                            Else
                                                nominalTestPointCode = -1
                                            End If

                                            GetReportVariables(joint, repeat, testPointCode, nominalTestPointCode, e.IsDesignMode, False)
                                            DefineFields(e, layoutDescription)
                                        Next
                                    Else
                                        GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, False)
                                        DefineFields(e, layoutDescription)
                                    End If
                                Else
                                    GetReportVariables(joint, repeat, -1, -1, e.IsDesignMode, False)
                                    DefineFields(e, layoutDescription)
                                End If
                            Next

                        Else
                            Dim evt As New RenleRo.Result("", -1, -1, 1, 0, 0, False)
                            GetReportVariables(joint, evt, -1, -1, e.IsDesignMode, False)
                            DefineFields(e, layoutDescription)
                        End If
#End Region
                    Else
#Region "Get only last repeats"

                        Dim reposIndex As Integer
                        Dim lastEventCode As Integer
                        Dim lastRepeatCode As Integer
                        Dim lastResult As RenleRo.Result

                        ' With no events, the else part keeps -1 codes, so one call with an empty
                        ' repeat is still made per joint.
                        If events.Count > 0 Then
                            'search the first repeat that is not average (if there are)
                            reposIndex = 1
                            If events.Count > 1 Then
                                ' Same backward scan as for Pos: it stops at the last non-average
                                ' entry, or at index 0 when every entry is an average.
                                While reposIndex < events.Count AndAlso CType(events.Item(events.Count - reposIndex), RenleRo.Result).IsAverage
                                    reposIndex = reposIndex + 1
                                End While
                            End If

                            'stores the last rep code to get ressults
                            lastRepeatCode = CType(events.Item(events.Count - reposIndex), RenleRo.Result).RepeatCode
                            lastEventCode = CType(events.Item(events.Count - reposIndex), RenleRo.Result).EventCode
                            lastResult = New RenleRo.Result("", lastRepeatCode, lastEventCode, 1, 0, 0, False)

                        Else
                            lastRepeatCode = -1
                            lastResult = New RenleRo.Result("", lastRepeatCode, -1, 1, 0, 0, False)
                        End If

                        If chkResults.Checked Then
                            ' Test points of the chosen Dev repeat, paired by index with the
                            ' nominals of its event.
                            Dim testPoints As ArrayList = reportServices.GetTestPointCodes(_session, lastResult.RepeatCode)
                            Dim nominalIndex As ArrayList = reportServices.GetNominalTestPointCodes(_session, lastResult.EventCode)

                            If testPoints.Count > 0 Then
                                Dim testPointCode As Integer
                                Dim nominalTestPointCode As Integer

                                For Each testPointCode In testPoints
                                    'because the nominals and the values are not storaged with equals data, it has first to
                                    'search the nominalTestPointCode with the same index order
                                    If nominalIndex.Count > 0 Then
                                        If testPoints.IndexOf(testPointCode) < nominalIndex.Count Then
                                            nominalTestPointCode = CInt(nominalIndex.Item(testPoints.IndexOf(testPointCode)))
                                        Else
                                            nominalTestPointCode = -1
                                        End If
                                    Else
                                        nominalTestPointCode = -1
                                    End If

                                    ' Called once per test point of the single chosen repeat.
                                    GetReportVariables(joint, lastResult, testPointCode, nominalTestPointCode, e.IsDesignMode, False)
                                    DefineFields(e, layoutDescription)
                                Next
                            Else
                                GetReportVariables(joint, lastResult, -1, -1, e.IsDesignMode, False)
                                DefineFields(e, layoutDescription)
                            End If
                        Else
                            GetReportVariables(joint, lastResult, -1, -1, e.IsDesignMode, False)
                            DefineFields(e, layoutDescription)
                        End If

#End Region
                    End If
#End Region
                End If
            End If

#Region "Debug mode"
            ' In design mode the loop stops after the first joint, so the designer receives one
            ' joint's fields. When printing, every joint is processed.
            If e.IsDesignMode Then Exit For
#End Region
        Next
    End Sub
#End Region

End Class
