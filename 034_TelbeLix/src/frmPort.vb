Imports System.Configuration
''' <summary> Represents the dialog that sets up the TCP port used by the ELVILIX ServerService.
''' </summary>
Public Class frmPort
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Dim dict As IDictionary = CType(ConfigurationManager.GetSection("AppServer"), IDictionary)
        ' The AppServer section and its TCPChannel and useIpAddress keys must all exist, or the
        ' constructor throws.
        txtPort.Text = dict("TCPChannel").ToString
        chkUseIPAddress.Checked = CBool(dict("useIpAddress"))
    End Sub

#Region " Private Methods "

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click

        ' Settings are only written, and the dialog closed, when the restart request returns True;
        ' otherwise the dialog stays open.
        If Handler.RequestRestartOfService() Then
            Dim dict As IDictionary = CType(ConfigurationManager.GetSection("AppServer"), IDictionary)
            dict("TCPChannel") = txtPort.Text
            ' Stored as "True" or "False", which CBool reads back when the dialog opens.
            dict("useIpAddress") = chkUseIPAddress.Checked.ToString
            Dim cfgFile As New MeldaTra.ConfigFile
            Try
                cfgFile.SetValues("AppServer", dict)
                cfgFile.Save()
            Finally
                cfgFile.Dispose()
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub txtPort_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPort.TextChanged
        Dim tempPort As Integer
        ' Only a whole number from 1 to 65535 enables OK; empty or non-numeric text disables it.
        If Integer.TryParse(txtPort.Text, tempPort) Then
            butOK.Enabled = tempPort > 0 AndAlso tempPort <= System.Net.IPEndPoint.MaxPort
        Else
            butOK.Enabled = False
        End If
    End Sub

#End Region

End Class
