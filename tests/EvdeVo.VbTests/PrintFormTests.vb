Imports System.Reflection
Imports combit.ListLabel20
Imports Moq
Imports NorleRen.Tree
Imports ValleRo
Imports ValleRo.BxData
Imports ValleRo.RenleRo

''' <summary>
''' A print form with one position in its list hands the report fields of that position to the
''' report engine (the combit.ListLabel20 stand-in) when it prints.
''' </summary>
Public Class PrintFormTests

    Private ReadOnly _session As New Mock(Of IDataConnection)()
    Private ReadOnly _services As New Mock(Of IReportServices)()
    Private ReadOnly _layouts As New Mock(Of IReportLayoutServices)()

    Public Sub New()
        Dim joint As New JointObj(7, 70, 0, 0)
        _services.Setup(Function(s) s.GetReportTextLink(It.IsAny(Of IDataConnection)())).Returns(New ArrayList())
        _services.Setup(Function(s) s.GetPosJoints(It.IsAny(Of IDataConnection)(), It.IsAny(Of Pos)())).Returns(New ArrayList From {joint})
        _services.Setup(Function(s) s.GetLastPosEventsWithAverageRepeats(It.IsAny(Of IDataConnection)(), 70, It.IsAny(Of Boolean)())).Returns(New ArrayList From {New Result("", 11, 5)})
        _services.Setup(Function(s) s.GetPosReportVariables(It.IsAny(Of String)(), It.IsAny(Of IDataConnection)(), joint, It.IsAny(Of Result)(), It.IsAny(Of Integer)(), It.IsAny(Of Integer)(), It.IsAny(Of Boolean)(), It.IsAny(Of Boolean)())) _
            .Returns(Function(userId As String, session As IDataConnection, j As JointObj, repeat As Result, tp As Integer, ntp As Integer, dummy As Boolean, points As Boolean) _
                         New RecordObj() {New RecordObj("Position", "POSNAME", GetType(String), If(dummy, "-Text-", "PT-101"), 0)})
        _layouts.Setup(Function(l) l.IsLayoutDesignAllowed()).Returns(True)
        _layouts.Setup(Function(l) l.IsCertificatePrintingAllowed()).Returns(True)
        _layouts.Setup(Function(l) l.GetInvalidLayoutNames()).Returns("")
        _layouts.Setup(Function(l) l.GetReportList()).Returns(New ReportItem() {New ReportItem("Report.lst", "", 1, "Report")})
        _layouts.Setup(Function(l) l.GetFileData(False, It.IsAny(Of ReportItem)())).Returns("[Object]" & vbCrLf)
    End Sub

    <Fact>
    Public Sub PrintReportDefinesTheFieldsOfTheOnePositionInTheList()
        Using form As New EvdeVo.frmPrintReport("user", _session.Object, _services.Object, _layouts.Object, Nothing, False, False, False, False)
            form.BxAddObjects(New CarrierNode(New Pos("PT-101", 7)))
            Dim messages As List(Of String) = WhileClosingOtherForms(form, Sub() form.PrintObjects(True))

            Assert.Empty(messages)
            Dim fields As FieldCollection = Engine(form).Fields
            Assert.Equal("PT-101", fields("Position.POSNAME").Value)
        End Using
    End Sub

    ''' <summary>The report engine of a print form (frmBase.LL).</summary>
    Private Shared Function Engine(ByVal form As EvdeVo.frmBase) As ListLabel
        Return DirectCast(GetType(EvdeVo.frmBase).GetProperty("LL", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), ListLabel)
    End Function

    ''' <summary>
    ''' Runs the action; a message box or any other form that opens meanwhile is closed and its text
    ''' returned, so a failing print shows up as a message rather than as a modal box that waits.
    ''' </summary>
    Private Shared Function WhileClosingOtherForms(ByVal owner As Form, ByVal action As Action) As List(Of String)
        Dim messages As New List(Of String)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each other As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot owner AndAlso f.Visible).ToList()
                        messages.Add(other.Text & ": " & String.Join(" ", other.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                        other.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return messages
    End Function

End Class
