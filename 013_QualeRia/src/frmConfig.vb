' Dialog for editing the TCP channel and host stored in the "AppServer" configuration section. The
' constructor loads both values into the controls. OK checks the channel, writes both values into
' the section dictionary and, once the user confirms, saves them through ConfigFile and restarts
' the application. The host list is rebuilt each time the drop-down opens.
Imports BxLibCS
Imports System.Configuration

Partial Public Class frmConfig

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Both keys must be in the section, because ToString is called on each lookup result.
        Dim config As IDictionary = ConfigurationManager.GetSection("AppServer")

        Me.txtChannel.Text = config("TCPChannel").ToString
        Me.cboHosts.Text = config("Host").ToString

    End Sub

#Region "   Handlers"
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim config As IDictionary = ConfigurationManager.GetSection("AppServer")
        Dim sMessage As String, sCaption As String

        Try
            ' If CInt cannot convert the text, it throws; the message is shown, focus goes back to
            ' the box and nothing is saved.
            config("TCPChannel") = CInt(Me.txtChannel.Text).ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            txtChannel.Focus()
            Exit Sub
        End Try
        config("Host") = cboHosts.Text

        sMessage = TalbedexLang.LangMan.GetDialogText("Restart_client_confirmation", "Application has to restart in order for changes to take effect. Do you want to restart now?")
        sCaption = TalbedexLang.LangMan.GetuniversalText("ELVILIX_Product_Name", "The ELVILIX Calibration Software")
        If MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            Dim config_file As ConfigFile = Nothing
            Try
                config_file = New ConfigFile
                config_file.SetValues("AppServer", config)
                config_file.Save()
                Me.Close()
            Catch eAccess As System.UnauthorizedAccessException
                sMessage = TalbedexLang.LangMan.GetDialogText("UnauthorizedAccessMessage", "You do not have the required privileges to perform this action.")
                sCaption = TalbedexLang.LangMan.GetuniversalText("UnauthorizedAccessCaption", "Unauthorized Access")
                MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Finally
                ' Runs after a successful save and after the access-denied path, so the file
                ' object is disposed either way.
                If config_file IsNot Nothing Then config_file.Dispose()
            End Try

            'restarting
            Application.Exit()
            ' Application.Exit only asks the message loops to end, so execution continues here and
            ' starts a new instance from the same executable.
            Shell(Application.ExecutablePath, AppWinStyle.NormalFocus)
        End If


    End Sub

    Private Sub cboHosts_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHosts.DropDown
        Dim asServers As String()
        ' Clearing first stops duplicates from building up when the list is opened again.
        ' "localhost" always comes first.
        Me.cboHosts.Items.Clear()
        Me.cboHosts.Items.Add("localhost")

        asServers = NetCalls.GetServers("", NetCalls.ServerTypeEnum.StartedElvilix)
        Me.cboHosts.Items.AddRange(asServers)
    End Sub

#End Region

#Region " Close Window Handler "

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

#End Region
End Class
