''' <summary> Represents the form displayed when sending messages to client applications
''' connected to the ELVILIX ServerService.
''' </summary>
Public Class frmMessage
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Binds the user combo to the given session list and starts in all-users mode; if the radio
	''' button changes state, its CheckedChanged handler disables the combo and enables Send.
	''' </summary>
	Public Sub New(ByVal sessionList As ArrayList)
		Me.New()
		Me.cboUsers.DataSource = sessionList
		rbutAllUsers.Checked = True
	End Sub

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

#Region "Class Member Declarations"
	Private Shared MessageToBeSent As String
#End Region

#Region " Private Methods "

    Private Sub butSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSend.Click
        Try
            If rbutAllUsers.Checked Then
                ' A broadcast goes to the sessions returned by Handler.GetSessionList, not to the
                ' list bound to the combo, and the form closes afterwards.
                For Each session As BrideLia.LicenseSession In Handler.GetSessionList
                    session.ShowClientMessage(txtMessage.Text)
                Next
                MessageBox.Show("Message sent to all users.", "Message Sent")
                Me.Close()
            Else
				' With no item selected, sess is Nothing and the call throws, which the Catch
				' below reports; a single-user send leaves the form open so others can be
				' messaged.
				Dim sess As BrideLia.LicenseSession = CType(cboUsers.SelectedItem, BrideLia.LicenseSession)
                sess.ShowClientMessage(txtMessage.Text)
                MessageBox.Show("Message sent to user " & cboUsers.SelectedItem.ToString & ".", "Message Sent")
            End If
        Catch e2 As Exception
            ' A failure partway through the broadcast stops the loop, keeps the form open, and
            ' leaves earlier sessions already messaged.
            MessageBox.Show(e2.Message)
        End Try
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.Close()
    End Sub

    Private Sub rbutAllUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbutAllUsers.CheckedChanged
        cboUsers.Enabled = Not rbutAllUsers.Checked
        butSend.Enabled = True
    End Sub

    Private Sub rbutSelectedUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbutSelectedUser.CheckedChanged
        If rbutSelectedUser.Checked Then
            ' In single-user mode Send is enabled only when the combo holds at least one session.
            butSend.Enabled = cboUsers.Items.Count > 0
        End If
    End Sub
#End Region
End Class
