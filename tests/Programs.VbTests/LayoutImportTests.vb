Imports Moq
Imports ValleRo
Imports ValleRo.BxData

''' <summary>
''' Document layouts exported by frmExport (014) and imported back by frmImport (031), through the
''' file dialogs a user fills in. The layout services are a mock that holds one report layout.
''' </summary>
Public Class LayoutImportTests

    <Fact>
    Public Sub ExportedLayoutImportedBackIsOfferedForReplacement()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim weekly As New ReportItem("Weekly.lst", "Weekly report", 5, "Weekly")
        Dim layouts As New Mock(Of IReportLayoutServices)()
        layouts.Setup(Function(l) l.IsReportPrintingAllowed()).Returns(True)
        layouts.Setup(Function(l) l.GetInvalidLayoutNames()).Returns("")
        layouts.Setup(Function(l) l.GetReportList()).Returns(New ReportItem() {weekly})
        layouts.Setup(Function(l) l.GetFileData(True, weekly)).Returns("[Object]")
        layouts.Setup(Function(l) l.GetReportCode("Weekly.lst", CInt(ReportTypes.REPORT))).Returns(5)
        Try
            Using export As New EvdeVo.frmExport(layouts.Object)
                WhileAnswering(export, Sub() Click(export, "butExpReport"), folder)
            End Using
            Using import As New BriraVio.frmImport(layouts.Object)
                WhileAnswering(import, Sub() Click(import, "butImpReport"), folder)
            End Using
        Finally
            IO.Directory.Delete(folder, True)
        End Try

        ' Replacing is offered and answered Yes: the stored layout (code 5) gets the file's data.
        layouts.Verify(Function(l) l.PutFileData(True, It.Is(Of ReportItem)(Function(r) r.Code = 5 AndAlso r.Filename = "Weekly.lst"), "[Object]"), Times.Once())
        layouts.Verify(Function(l) l.InsertReport(It.IsAny(Of Boolean)(), It.IsAny(Of ReportItem)(), It.IsAny(Of Integer)(), It.IsAny(Of String)()), Times.Never())
    End Sub

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        DirectCast(Dialogs.Find(form, name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Shows the form and runs the action. A file dialog that opens meanwhile gets the file that its
    ''' name box offers, in the folder; a message box is answered Yes where it asks.
    ''' </summary>
    Private Shared Sub WhileAnswering(ByVal form As Form, ByVal action As Action, ByVal folder As String)
        ' The file dialogs start in the folder, not in a Desktop folder this machine may lack.
        For Each field As Reflection.FieldInfo In form.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(f) GetType(FileDialog).IsAssignableFrom(f.FieldType))
            DirectCast(field.GetValue(form), FileDialog).InitialDirectory = folder
        Next
        form.Show()
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dlg As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f IsNot form).ToList()
                        Dim buttons As List(Of Button) = dlg.Controls.OfType(Of Button).ToList()
                        If dlg.GetType().Name = "DialogForm" Then
                            Dim fileName As ComboBox = dlg.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                            fileName.Text = IO.Path.Combine(folder, If(fileName.Text = "", "Weekly.lst", fileName.Text))
                            buttons.First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                        Else
                            Dim yes As Button = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                            If yes IsNot Nothing Then yes.PerformClick() Else dlg.Close()
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
    End Sub

End Class
