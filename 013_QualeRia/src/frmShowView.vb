' Dialog that shows a supplied view control docked along its top, sizes itself around it, and
' closes with OK or Cancel as its result.
Imports JalriZo

Public Class frmShowView
    Private _targetObject As RenmeNia.DtViewBase

    Public Sub New(ByVal targetObject As RenmeNia.DtViewBase, ByVal sText As String)
        ' Runs InitializeComponent first, so the designer's controls exist before the view is
        ' added.
        MyClass.New()
        MyBase.Text = sText
        Me._targetObject = targetObject
        MyBase.ClientSize = targetObject.Size
        ' These outer sizes override the ClientSize just set: a 300x200 view gives a 308x270 form,
        ' leaving room below the view.
        MyBase.Height = targetObject.Height + 70
        MyBase.Width = targetObject.Width + 8
        Me._targetObject.Dock = DockStyle.Top
        Me.Controls.Add(targetObject)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        MyBase.DialogResult = DialogResult.OK
        MyBase.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        MyBase.DialogResult = DialogResult.Cancel
        MyBase.Close()
    End Sub
End Class
