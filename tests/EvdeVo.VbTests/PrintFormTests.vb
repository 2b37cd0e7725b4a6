Imports System.Reflection
Imports combit.ListLabel20
Imports Moq
Imports NorleRen.Tree
Imports ValleRo
Imports ValleRo.BxData
Imports ValleRo.RenleRo

''' <summary>
''' The print forms with one object in their list hand its report variables and fields to the
''' report engine (the combit.ListLabel20 stand-in) when they print; new and renamed layouts reach
''' the layout services. The services are mocks that answer for one position (code 7, function 70).
''' </summary>
Public Class PrintFormTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets fresh mocks; a test that sets
    ''' up the same call again overrides the constructor's answer.
    ''' </summary>
    Private ReadOnly _session As New Mock(Of IDataConnection)()
    Private ReadOnly _services As New Mock(Of IReportServices)()
    Private ReadOnly _layouts As New Mock(Of IReportLayoutServices)()

    Public Sub New()
        ' The one joint, for position 7 and function 70; setups below that take it as a value only
        ' match a joint equal to it.
        Dim joint As New JointObj(7, 70, 0, 0)
        ' There are no report text links, and any position has this one joint.
        _services.Setup(Function(s) s.GetReportTextLink(It.IsAny(Of IDataConnection)())).Returns(New ArrayList())
        _services.Setup(Function(s) s.GetPosJoints(It.IsAny(Of IDataConnection)(), It.IsAny(Of Pos)())).Returns(New ArrayList From {joint})
        ' For function 70 the last events give one Result, whatever the third argument is.
        _services.Setup(Function(s) s.GetLastPosEventsWithAverageRepeats(It.IsAny(Of IDataConnection)(), 70, It.IsAny(Of Boolean)())).Returns(New ArrayList From {New Result("", 11, 5)})
        ' The report variables follow the dummy flag: POSNAME is -Text- on a dummy call and PT-101
        ' otherwise, so an assert that reads PT-101 sees the data of the real call.
        _services.Setup(Function(s) s.GetPosReportVariables(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), joint, It.IsAny(Of Result)(), It.IsAny(Of Integer)(), It.IsAny(Of Integer)(), It.IsAny(Of Boolean)(), It.IsAny(Of Boolean)())) _
            .Returns(Function(userId As String, session As IDataConnection, j As JointObj, repeat As Result, tp As Integer, ntp As Integer, dummy As Boolean, points As Boolean) _
                         New RecordObj() {New RecordObj("Position", "POSNAME", GetType(String), If(dummy, "-Text-", "PT-101"), 0)})
        ' Layout design and certificate printing are both allowed.
        _layouts.Setup(Function(l) l.IsLayoutDesignAllowed()).Returns(True)
        _layouts.Setup(Function(l) l.IsCertificatePrintingAllowed()).Returns(True)
        _layouts.Setup(Function(l) l.GetInvalidLayoutNames()).Returns("")
        ' Function 70 has the single event 5, the repeat code the label data setup below answers
        ' for.
        _services.Setup(Function(s) s.GetPosEvents(It.IsAny(Of IDataConnection)(), 70)).Returns(New ArrayList From {5})
        ' The history trend has no events and no variables unless a test sets them up.
        _services.Setup(Function(s) s.GetPosEventsForHistoryTrend(It.IsAny(Of IDataConnection)(), It.IsAny(Of Integer)())).Returns(New ArrayList())
        _services.Setup(Function(s) s.GetHistoryTrendVariables(It.IsAny(Of IDataConnection)(), It.IsAny(Of Integer)(), It.IsAny(Of Boolean)())).Returns(New ArrayList())
        ' Label data follows the dummy flag in the same way as the report variables.
        _services.Setup(Function(s) s.GetPosLabelData(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), joint, 5, It.IsAny(Of Boolean)())) _
            .Returns(Function(userId As String, session As IDataConnection, j As JointObj, repeatCode As Integer, dummy As Boolean) _
                         New RecordObj() {New RecordObj("Position", "POSNAME", GetType(String), If(dummy, "-Text-", "PT-101"), 0)})
        ' There is one layout of each kind; the report layout's code 1 is what the rename test
        ' checks is kept.
        _layouts.Setup(Function(l) l.GetReportList()).Returns(New ReportItem() {New ReportItem("Report.lst", "", 1, "Report")})
        _layouts.Setup(Function(l) l.GetLabelList()).Returns(New ReportItem() {New ReportItem("Label.lbl", "", 2, "Label")})
        _layouts.Setup(Function(l) l.GetHistoryTrendList()).Returns(New ReportItem() {New ReportItem("Trend.lst", "", 8, "Trend")})
        ' Every layout file reads as the same short text, and the new-layout test expects that
        ' text to reach InsertReport.
        _layouts.Setup(Function(l) l.GetFileData(False, It.IsAny(Of ReportItem)())).Returns("[Object]" & vbCrLf)
    End Sub

    <Fact>
    Public Sub PrintReportDefinesTheFieldsOfTheOnePositionInTheList()
        Using form As New EvdeVo.frmPrintReport("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False, False, False)
            ' One position with code 7, the position of the joint above, is the only object in the
            ' list.
            form.BxAddObjects(New CarrierNode(New Pos("PT-101", 7)))
            ' The print runs while any box that opens is closed and its text recorded, so an empty
            ' list means no message was shown.
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            ' For a report the position's values become fields of the engine, named as
            ' table.field.
            Dim fields As FieldCollection = Engine(form).Fields
            Assert.Equal("PT-101", fields("Position.POSNAME").Value)
        End Using
    End Sub

    <Fact>
    Public Sub PrintWindowsOpenedWithNothingSelectedEnableDesignOnceShown()
        ' Nothing selected: no joint for the empty position, and report variables that need a joint,
        ' as the server's services answer.
        _services.Setup(Function(s) s.GetPosJoints(It.IsAny(Of IDataConnection)(), It.IsAny(Of Pos)())).Returns(New ArrayList())
        ' Only dummy calls match this setup, and its one variable reads PosFuncCode from the joint
        ' that the call receives.
        _services.Setup(Function(s) s.GetPosReportVariables(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), It.IsAny(Of JointObj)(), It.IsAny(Of Result)(), It.IsAny(Of Integer)(), It.IsAny(Of Integer)(), True, It.IsAny(Of Boolean)())) _
            .Returns(Function(userId As String, session As IDataConnection, j As JointObj, repeat As Result, tp As Integer, ntp As Integer, dummy As Boolean, points As Boolean) _
                         New RecordObj() {New RecordObj("Position", "POSFUNCCODE", GetType(Integer), j.PosFuncCode, 0)})
        ' Both forms are opened with their first Boolean set to True and no object added.
        For Each form As EvdeVo.frmBase In {New EvdeVo.frmPrintReport("user", _session.Object, _services.Object, _layouts.Object, Nothing, True, False, False, False),
                                            New EvdeVo.frmPrintHistoryTrend("user", _session.Object, _services.Object, _layouts.Object, Nothing, True, False)}
            Using form
                ' butDesign is a non-public property of frmBase, so it is read by reflection.
                Dim design As Control = DirectCast(GetType(EvdeVo.frmBase).GetProperty("butDesign", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), Control)
                Assert.False(design.Enabled)
                form.Show()
                Application.DoEvents()
                ' Design is enabled only after the form is shown and its queued messages have run;
                ' the form name tells which of the two failed.
                Assert.True(design.Enabled, form.Name)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub PrintLabelsDefinesTheVariablesOfTheOnePositionInTheList()
        Using form As New EvdeVo.frmPrintLabels("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False)
            ' Again one position with code 7 is the only object printed.
            form.BxAddObjects(New CarrierNode(New Pos("PT-101", 7)))
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            ' For labels the position's values become variables of the engine, not fields.
            Dim variables As VariableCollection = Engine(form).Variables
            Assert.Equal("PT-101", variables("Position.POSNAME").Value)
        End Using
    End Sub

    <Fact>
    Public Sub PrintLabelsTakesANumericValueThatIsMissing()
        ' Only real calls for repeat 5 get a Double RANGE with no value; dummy calls still get the
        ' constructor's POSNAME answer.
        _services.Setup(Function(s) s.GetPosLabelData(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), It.IsAny(Of JointObj)(), 5, False)) _
            .Returns(New RecordObj() {New RecordObj("Position", "RANGE", GetType(Double), Nothing, 0)})
        Using form As New EvdeVo.frmPrintLabels("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False)
            form.BxAddObjects(New CarrierNode(New Pos("PT-101", 7)))
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            ' Printing must end without a message and still define the variable.
            Assert.NotNull(Engine(form).Variables("Position.RANGE"))
        End Using
    End Sub

    <Fact>
    Public Sub PrintCertificateDefinesTheVariablesAndResultsOfTheOneRepeatInTheList()
        ' The event has one repeat, event class 1 is returned, and the certificate variables
        ' follow the dummy flag like the report variables.
        _services.Setup(Function(s) s.GetRepeatsByEvent(It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)(), It.IsAny(Of Boolean)())).Returns(New Result() {New Result("PT-101 / 1", 11, 5)})
        _services.Setup(Function(s) s.GetEventClass(It.IsAny(Of IDataConnection)(), It.IsAny(Of Integer)())).Returns(1)
        _services.Setup(Function(s) s.GetCertificateVariables(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)(), It.IsAny(Of Boolean)())) _
            .Returns(Function(userId As String, session As IDataConnection, repeat As Result, dummy As Boolean) _
                         New RecordObj() {New RecordObj("Position", "POSNAME", GetType(String), If(dummy, "-Text-", "PT-101"), 0)})
        ' Real results give MAXERROR 0.5, and dummy results give -Text-.
        _services.Setup(Function(s) s.GetCertificateResults(It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)())).Returns(New RecordObj() {New RecordObj("Calibration.Results", "MAXERROR", GetType(String), "0.5", 0)})
        _services.Setup(Function(s) s.GetDummyCertificateResults(It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)())).Returns(New RecordObj() {New RecordObj("Calibration.Results", "MAXERROR", GetType(String), "-Text-", 0)})
        _layouts.Setup(Function(l) l.GetCertificateList()).Returns(New ReportItem() {New ReportItem("Certificate.lst", "", 1, "Certificate")})
        Using form As New EvdeVo.frmPrintCert("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False)
            ' The list holds a valid Result rather than a position, since certificates are printed
            ' per repeat.
            form.BxAddObjects(New CarrierNode(New Result("PT-101", 5) With {.IsValid = True}))
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            ' Certificate variables become engine variables, and certificate results become
            ' fields.
            Assert.Equal("PT-101", Engine(form).Variables("Position.POSNAME").Value)
            Assert.Equal("0.5", Engine(form).Fields("Calibration.Results.MAXERROR").Value)
        End Using
    End Sub

    <Fact>
    Public Sub CertificateShowsARelativeRejectLimitAsPercentOfReading()
        _services.Setup(Function(s) s.GetRepeatsByEvent(It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)(), It.IsAny(Of Boolean)())).Returns(New Result() {New Result("PT-101 / 1", 11, 5)})
        _services.Setup(Function(s) s.GetEventClass(It.IsAny(Of IDataConnection)(), It.IsAny(Of Integer)())).Returns(1)
        ' The procedure has a relative limit of 2.0 and an empty absolute limit.
        _services.Setup(Function(s) s.GetCertificateVariables(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)(), It.IsAny(Of Boolean)())) _
            .Returns(New RecordObj() {New RecordObj("Calibration.Procedure", "REJECTIFRELATIVEERROR", GetType(Double), 2.0, 0),
                                      New RecordObj("Calibration.Procedure", "REJECTIFERROR", GetType(String), "", 0)})
        _services.Setup(Function(s) s.GetCertificateResults(It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)())).Returns(New RecordObj() {New RecordObj("Calibration.Results", "MAXERROR", GetType(String), "0.5", 0)})
        _services.Setup(Function(s) s.GetDummyCertificateResults(It.IsAny(Of IDataConnection)(), It.IsAny(Of Result)())).Returns(New RecordObj() {New RecordObj("Calibration.Results", "MAXERROR", GetType(String), "-Text-", 0)})
        _layouts.Setup(Function(l) l.GetCertificateList()).Returns(New ReportItem() {New ReportItem("Certificate.lst", "", 1, "Certificate")})
        Using form As New EvdeVo.frmPrintCert("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False)
            form.BxAddObjects(New CarrierNode(New Result("PT-101", 5) With {.IsValid = True}))
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            ' The relative limit is written into REJECTIFERROR as the number 2.0 shown as 2,
            ' followed by % of reading.
            Assert.Equal("2 % of reading", Engine(form).Variables("Calibration.Procedure.REJECTIFERROR").Value)
        End Using
    End Sub

    <Fact>
    Public Sub PrintHistoryTrendDefinesOneRowForEachRepeatOfTheHistory()
        ' rows records the repeat code of each real call, so it shows which repeats were asked for
        ' and in what order.
        Dim rows As New List(Of Integer)
        ' Function 70 has the history events 11 and 12, and the joint for function 70 is found by
        ' its code.
        _services.Setup(Function(s) s.GetPosEventsForHistoryTrend(It.IsAny(Of IDataConnection)(), 70)).Returns(New ArrayList From {11, 12})
        _services.Setup(Function(s) s.GetPosReportVariables(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), It.IsAny(Of JointObj)(), It.IsAny(Of Result)(), -1, -1, It.IsAny(Of Boolean)(), False)) _
            .Returns(Function(userId As String, session As IDataConnection, j As JointObj, repeat As Result, tp As Integer, ntp As Integer, dummy As Boolean, points As Boolean)
                         If Not dummy Then rows.Add(repeat.RepeatCode)
                         Return New RecordObj() {New RecordObj("Position", "POSNAME", GetType(String), If(dummy, "-Text-", "PT-101/" & repeat.RepeatCode), 0)}
                     End Function)
        _services.Setup(Function(s) s.GetPosJointByFuncCode(It.IsAny(Of IDataConnection)(), 70)).Returns(New JointObj(7, 70, 0, 0))
        Using form As New EvdeVo.frmPrintHistoryTrend("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False)
            ' The list holds one position function with function code 70.
            form.BxAddObjects(New CarrierNode(New PosFunc("PT-101 / 1", 70, False)))
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            ' Three real calls are made, for 12, 11 and 12; the fields hold the last call's value,
            ' PT-101/12.
            Assert.Equal(New Integer() {12, 11, 12}, rows)
            Assert.Equal("PT-101/12", Engine(form).Fields("Position.POSNAME").Value)
        End Using
    End Sub

    <Fact>
    Public Sub NewLayoutIsStoredAsACopyOfTheChosenLayout()
        ' Using disposes the form and the dialog timer together, and disposing the timer ends its
        ' handler.
        Using form As New EvdeVo.frmPrintReport("user", _session.Object, _services.Object, _layouts.Object, Nothing, True, False, False, False),
              dialogs As Timer = WhenDialogOpens("frmNewLayout",
                                                 Sub(dlg)
                                                     Find(dlg, "txtNewLayout").Text = "Weekly"
                                                     Find(dlg, "txtNewDesc").Text = "Weekly report"
                                                     ' The dialog gets a new name and a description, and
                                                     ' the second entry in the combo is chosen as the
                                                     ' layout to copy.
                                                     DirectCast(Find(dlg, "CboLayout"), ComboBox).SelectedIndex = 1
                                                     DirectCast(Find(dlg, "butOK"), Button).PerformClick()
                                                 End Sub)
            ' NewLayout shows frmNewLayout modally, and the timer fills it and presses OK.
            form.NewLayout()
        End Using

        ' InsertReport must get Weekly.lst, so .lst is added to the entered name; it must also get
        ' the description, the report type as an integer and the text GetFileData returned,
        ' exactly once.
        _layouts.Verify(Function(l) l.InsertReport(False, It.Is(Of ReportItem)(Function(r) r.Filename = "Weekly.lst" AndAlso r.Description = "Weekly report"),
                                                   CInt(ReportTypes.REPORT), "[Object]" & vbCrLf), Times.Once())
    End Sub

    <Fact>
    Public Sub RenamedLayoutKeepsItsCodeAndAnInvalidNameIsAskedAgain()
        ' The first name holds a slash and is refused, so the dialog comes back and is answered
        ' with Weekly.
        Dim entered As New Queue(Of String)({"Week/ly", "Weekly"})
        Dim shown As Integer = 0
        ' Renaming is reported as done.
        _layouts.Setup(Function(l) l.RenameReport(It.IsAny(Of ReportItem)())).Returns(True)
        Using form As New EvdeVo.frmPrintReport("user", _session.Object, _services.Object, _layouts.Object, Nothing, True, False, False, False),
              dialogs As Timer = WhenDialogOpens("frmRenameLayout",
                                                 Sub(dlg)
                                                     shown += 1
                                                     Find(dlg, "txtRenameLayout").Text = entered.Dequeue()
                                                     DirectCast(Find(dlg, "butOK"), Button).PerformClick()
                                                 End Sub)
            form.RenameLayout()
        End Using

        ' Two showings prove the invalid name was asked for again.
        Assert.Equal(2, shown)
        ' The stored rename keeps code 1 from the report list, and no name with a slash ever
        ' reaches RenameReport.
        _layouts.Verify(Function(l) l.RenameReport(It.Is(Of ReportItem)(Function(r) r.Filename = "Weekly.lst" AndAlso r.Code = 1)), Times.Once())
        _layouts.Verify(Function(l) l.RenameReport(It.Is(Of ReportItem)(Function(r) r.Filename.Contains("/"))), Times.Never())
    End Sub

    ''' <summary>The report engine of a print form (frmBase.LL).</summary>
    Private Shared Function Engine(ByVal form As EvdeVo.frmBase) As ListLabel
        ' LL is a non-public property of frmBase, so the engine is read by reflection.
        Return DirectCast(GetType(EvdeVo.frmBase).GetProperty("LL", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), ListLabel)
    End Function

    ''' <summary>
    ''' Runs the action; a message box or any other form that opens meanwhile is closed and its text
    ''' returned, so a failing print shows up as a message rather than as a modal box that waits.
    ''' </summary>
    Private Shared Function WhileClosingOtherForms(ByVal owner As Form, ByVal action As System.Action) As List(Of String)
        Dim messages As New List(Of String)
        ' This is a Windows Forms timer, so it ticks only while messages are pumped, that is while
        ' the action shows a modal box or runs DoEvents; it polls every 50 ms.
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    ' The open forms are copied first, since closing a form changes
                    ' Application.OpenForms during the loop.
                    For Each other As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot owner AndAlso f.Visible).ToList()
                        ' A message is recorded as the caption, a colon, then the text of each
                        ' top-level control joined by spaces.
                        messages.Add(other.Text & ": " & String.Join(" ", other.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                        other.Close()
                    Next
                End Sub
            timer.Start()
            ' Using disposes the timer when the action returns, even if it throws.
            action()
        End Using
        Return messages
    End Function

    ''' <summary>
    ''' Runs the action on the named dialog each time it is shown modally; any other form that
    ''' appears meanwhile (a message box) is closed. Disposing the timer ends it.
    ''' </summary>
    Private Shared Function WhenDialogOpens(ByVal name As String, ByVal action As Action(Of Form)) As Timer
        ' handled keeps each dialog while it is shown, so the action runs once for each showing
        ' and not on every tick.
        Dim handled As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Visible).ToList()
                    If f.Name = name AndAlso Not handled.Contains(f) Then
                        handled.Add(f)
                        action(f)
                    ElseIf f.Name <> name AndAlso f.Modal Then
                        f.Close()
                    End If
                Next
                ' Dialogs that are no longer visible are dropped, so a dialog shown again is
                ' handled again.
                handled.RemoveAll(Function(f) Not f.Visible)
            End Sub
        timer.Start()
        Return timer
    End Function

    Private Shared Function Find(ByVal dlg As Form, ByVal name As String) As Control
        ' Single throws when no control or more than one control has the name, so a renamed
        ' control fails the test at once.
        Return dlg.Controls.Find(name, True).Single()
    End Function

End Class
