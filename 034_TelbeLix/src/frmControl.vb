''' <summary> Represents the main window of the ELVILIX Server Service Manager: shows whether the
''' service runs, starts and stops it, lists the sessions of the running server and opens the
''' settings, port, database list, session info, message and About dialogs.
''' </summary>
Public Class frmControl
    Inherits System.Windows.Forms.Form

    Private Const iconResourceName As String = "TelbeLix.ServiceManager.ico"

    Private Shared _userCount As Integer

    ''' <summary>
    ''' The number of sessions of the running server at the last refresh; 0 while it is stopped.
    ''' </summary>
    Public Shared ReadOnly Property UserCount() As Integer
        Get
            Return _userCount
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = Handler.GetEmbeddedIcon(iconResourceName)
        RefreshState()
    End Sub

#Region " Private Methods "

    ''' <summary>
    ''' Reads the service's state, connects to the running server when no proxy exists yet, and
    ''' lists its sessions.
    ''' </summary>
    Private Sub RefreshState()
        Dim running As Boolean = Handler.IsRunning()
        Dim stopped As Boolean = Not running AndAlso Handler.IsStopped()
        If running AndAlso Not Handler.IsServerObjectsAvailable() Then
            Handler.GetRemotingObjects()
        End If

        If running Then
            txtState.Text = "Running"
        ElseIf stopped Then
            txtState.Text = "Stopped"
        Else
            txtState.Text = "Pending"
        End If
        butStart.Enabled = stopped
        butStop.Enabled = running
        butDatabases.Enabled = running
        butMessage.Enabled = running

        Dim sessions As New ArrayList
        If running Then
            Try
                sessions = Handler.GetSessionList()
            Catch ex As Exception
                ' The server went away between the state check and the call.
                txtState.Text = ex.Message
            End Try
        End If
        Dim selected As Integer = lstSessions.SelectedIndex
        lstSessions.BeginUpdate()
        lstSessions.Items.Clear()
        lstSessions.Items.AddRange(sessions.ToArray())
        If selected < lstSessions.Items.Count Then
            lstSessions.SelectedIndex = selected
        End If
        lstSessions.EndUpdate()
        _userCount = sessions.Count
        txtUserCount.Text = _userCount.ToString
        butInfo.Enabled = lstSessions.SelectedItem IsNot Nothing
    End Sub

    Private Sub ShowSessionInfo()
        If lstSessions.SelectedItem IsNot Nothing Then
            Dim frm As New frmInfo(CType(lstSessions.SelectedItem, BrideLia.LicenseSession))
            frm.ShowDialog(Me)
        End If
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub butStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStart.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Handler.StartService()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ELVILIX Server Service")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        RefreshState()
    End Sub

    Private Sub butStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butStop.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Handler.StopService()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ELVILIX Server Service")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        RefreshState()
    End Sub

    Private Sub butSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSettings.Click
        Dim frm As New frmSettings
        If frm.ShowDialog(Me) = DialogResult.OK Then
            Handler.UpdateConfigFileAndReStartService(False)
            RefreshState()
        End If
    End Sub

    Private Sub butPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPort.Click
        Dim frm As New frmPort
        If frm.ShowDialog(Me) = DialogResult.OK Then
            ' The port of the remoting connection changes with the service's.
            Handler.UpdateConfigFileAndReStartService(True)
            RefreshState()
        End If
    End Sub

    Private Sub butDatabases_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDatabases.Click
        If Handler.IsServerObjectsAvailable() Then
            Dim frm As New frmDbList(Handler.GetClientServices())
            frm.ShowDialog(Me)
        End If
    End Sub

    Private Sub butInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butInfo.Click
        ShowSessionInfo()
    End Sub

    Private Sub lstSessions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSessions.DoubleClick
        ShowSessionInfo()
    End Sub

    Private Sub lstSessions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSessions.SelectedIndexChanged
        butInfo.Enabled = lstSessions.SelectedItem IsNot Nothing
    End Sub

    Private Sub butMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMessage.Click
        Dim frm As New frmMessage(Handler.GetSessionList())
        frm.ShowDialog(Me)
    End Sub

    Private Sub butAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAbout.Click
        Dim frm As New frmAbout
        frm.ShowDialog(Me)
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        RefreshState()
    End Sub

    Private Sub frmControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrRefresh.Stop()
        If Handler.IsServerObjectsAvailable() Then
            Handler.EndRemoting()
        End If
    End Sub

#End Region

End Class
