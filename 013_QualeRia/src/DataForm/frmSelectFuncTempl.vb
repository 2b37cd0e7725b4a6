' A dialog for picking a function template through an embedded selector control. Callers can
' preset or read the choice via TemplFunc, which passes straight through to that control. OK
' closes the dialog with an OK result and is enabled only while a template is chosen.
Imports QualeRia.Lang
Imports ValleRo
Namespace DataForm
Public Class frmSelectFuncTempl
    Inherits JalriZo.Form
    Private noTemplate As String
    Public Sub New()
        InitializeComponent()
        Label1.Text = FuncTemplSelect.GetDescription
    End Sub

    Public Property TemplFunc() As ValleRo.RenleRo.TemplFunc
        Get
            Return FuncTemplSelect.TemplFunc
        End Get
        Set(ByVal value As ValleRo.RenleRo.TemplFunc)
            FuncTemplSelect.TemplFunc = value
        End Set
    End Property

    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        ' Set before Close so a ShowDialog caller receives OK.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub lstTemplates_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        butOk.Enabled = (FuncTemplSelect.TemplFunc IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Runs on every selection change, so clearing the selection disables OK again.
    ''' </summary>
    Private Sub FuncTemplSelect_SelectionChangedEvent(ByVal sender As Object, ByVal e As EventArgs) Handles FuncTemplSelect.SelectionChangedEvent
        butOk.Enabled = (FuncTemplSelect.TemplFunc IsNot Nothing)
    End Sub
End Class
End Namespace
