''' <summary>
''' Drives a modal dialog: once the named form is open, the action runs on it; the dialog is
''' closed afterwards if the action left it open, and a failed assertion is raised after it.
''' </summary>
Friend Module Dialogs

    Function RunModal(ByVal formName As String, ByVal showDialog As Func(Of DialogResult), ByVal action As Action(Of Form)) As DialogResult
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = formName AndAlso f.Visible)
                If dlg Is Nothing Then Exit Sub
                timer.Stop()
                Try
                    action(dlg)
                Catch ex As Exception
                    failure = ex
                End Try
                If dlg.Visible Then dlg.Close()
            End Sub
        timer.Start()
        Dim result As DialogResult = showDialog()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return result
    End Function

    Function Find(ByVal dlg As Form, ByVal name As String) As Control
        Return dlg.Controls.Find(name, True).Single()
    End Function

End Module
