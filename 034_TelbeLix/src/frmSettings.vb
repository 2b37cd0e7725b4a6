' Edits four AppServer settings for the server. It loads them into the dialog, enables dependent
' controls only when their checkbox is on, and allows OK only for a whole-number delay. On OK it
' first lets Handler.RequestRestartOfService confirm, then writes the values back through
' BxLibCS.ConfigFile and closes with DialogResult.OK. The dialog itself starts no restart.
Imports System.Configuration

Public Class frmSettings
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Dim appSettingsDictionary As System.Collections.IDictionary = CType(ConfigurationManager.GetSection("AppServer"), System.Collections.IDictionary)

        ' A missing key makes ToString throw, and the Catch then skips any assignments that
        ' follow, so those controls keep their defaults and the user is told so.
        Try
            ' CBool turns stored strings such as True or False into checkbox states; a missing key
            ' gives Nothing, which CBool turns into False.
            Me.chkEventLog.Checked = CBool(appSettingsDictionary.Item("writeToEventLog"))
            Me.chkNotifyLogin.Checked = CBool(appSettingsDictionary.Item("writeLoginsToEventLog"))
            Me.chkLogoutDelay.Checked = CBool(appSettingsDictionary.Item("logoutDelay"))
            Me.txtDelayMinutes.Text = appSettingsDictionary.Item("logoutDelayMinutes").ToString
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("The current settings could not be read; the values shown are defaults and saving will replace the stored settings." & Environment.NewLine & ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End Try
        ' Needed because CheckedChanged fires only when a loaded value differs from the designer
        ' default.
        ChangeControlStates()
    End Sub

#Region " Event Handlers "
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' If the restart prompt is cancelled, the dialog stays open with the edits kept.
        If Handler.RequestRestartOfService() Then
            Dim appSettingsDictionary As System.Collections.IDictionary = CType(ConfigurationManager.GetSection("AppServer"), System.Collections.IDictionary)
            appSettingsDictionary.Item("writeToEventLog") = Me.chkEventLog.Checked
            appSettingsDictionary.Item("writeLoginsToEventLog") = Me.chkNotifyLogin.Checked
            appSettingsDictionary.Item("logoutDelay") = Me.chkLogoutDelay.Checked
            ' The delay is saved as the typed text, not as a number.
            appSettingsDictionary.Item("logoutDelayMinutes") = Me.txtDelayMinutes.Text

            Dim configFile As New BxLibCS.ConfigFile
            Try
                configFile.SetValues("AppServer", appSettingsDictionary)
                configFile.Save()
            Finally
                ' Finally disposes the file even when Save throws; the exception then leaves the
                ' handler before DialogResult is set, so the dialog stays open.
                configFile.Dispose()
            End Try

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub
    Private Sub chkEventLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEventLog.CheckedChanged
        ChangeControlStates()
    End Sub
    Private Sub ChangeControlStates()
        ' Disabled controls keep their checked state and text, and those values are still saved on
        ' OK.
        Me.chkNotifyLogin.Enabled = Me.chkEventLog.Checked
        Me.txtDelayMinutes.Enabled = Me.chkLogoutDelay.Checked
    End Sub
    Private Sub chkLogoutDelay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogoutDelay.CheckedChanged
        ChangeControlStates()
    End Sub
#End Region

    Private Sub txtDelayMinutes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDelayMinutes.TextChanged
        Dim minutes As Integer
        ' Typing 15 enables OK, while an empty box or 1.5 disables it, even when the delay
        ' checkbox is off and the box itself is disabled.
        Me.butOK.Enabled = Int32.TryParse(Me.txtDelayMinutes.Text, minutes)
    End Sub
End Class
