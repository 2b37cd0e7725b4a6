Partial Public Class frmServerMessage

    Public Sub New(ByVal message As String, ByVal caption As String)
        ' Runs InitializeComponent first so the label exists before the message is set.
        Me.New()
        Me.lblMessage.Text = message
        Me.Text = caption
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Me.Close()
    End Sub
End Class
