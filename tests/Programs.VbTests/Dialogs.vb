''' <summary>
''' Drives modal dialogs: once the named form is open, the action runs on it, and the dialog is
''' closed afterwards if the action left it open. Message boxes shown meanwhile are closed and
''' their captions kept.
''' </summary>
Friend Module Dialogs

    Friend ReadOnly MessageCaptions As New List(Of String)

    Sub RunModal(ByVal formName As String, ByVal open As Action, ByVal action As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                CloseMessageBoxes()
                Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = formName AndAlso f.Visible)
                If dlg Is Nothing Then Exit Sub
                timer.Stop()
                Dim closer As New Timer With {.Interval = 50}
                AddHandler closer.Tick, Sub() CloseMessageBoxes()
                closer.Start()
                Try
                    action(dlg)
                Catch ex As Exception
                    failure = ex
                End Try
                closer.Dispose()
                If dlg.Visible Then dlg.Close()
            End Sub
        timer.Start()
        open()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub CloseMessageBoxes()
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            MessageCaptions.Add(box.Text)
            box.Close()
        Next
    End Sub

    Function Find(ByVal dlg As Form, ByVal name As String) As Control
        Return dlg.Controls.Find(name, True).Single()
    End Function

End Module
