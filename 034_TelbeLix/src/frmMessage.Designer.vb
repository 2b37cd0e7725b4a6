Partial Class frmMessage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents butSend As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents rbutAllUsers As System.Windows.Forms.RadioButton
    Friend WithEvents rbutSelectedUser As System.Windows.Forms.RadioButton
    Friend WithEvents cboUsers As System.Windows.Forms.ComboBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.butSend = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.cboUsers = New System.Windows.Forms.ComboBox()
        Me.rbutAllUsers = New System.Windows.Forms.RadioButton()
        Me.rbutSelectedUser = New System.Windows.Forms.RadioButton()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.Location = New System.Drawing.Point(12, 56)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(328, 96)
        Me.txtMessage.TabIndex = 0
        '
        'butSend
        '
        Me.butSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butSend.Location = New System.Drawing.Point(148, 160)
        Me.butSend.Name = "butSend"
        Me.butSend.Size = New System.Drawing.Size(96, 24)
        Me.butSend.TabIndex = 1
        Me.butSend.Text = "Send &Message"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(252, 160)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "&Cancel"
        '
        'cboUsers
        '
        Me.cboUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsers.Location = New System.Drawing.Point(220, 28)
        Me.cboUsers.Name = "cboUsers"
        Me.cboUsers.Size = New System.Drawing.Size(120, 21)
        Me.cboUsers.TabIndex = 3
        '
        'rbutAllUsers
        '
        Me.rbutAllUsers.Location = New System.Drawing.Point(120, 8)
        Me.rbutAllUsers.Name = "rbutAllUsers"
        Me.rbutAllUsers.Size = New System.Drawing.Size(88, 16)
        Me.rbutAllUsers.TabIndex = 4
        Me.rbutAllUsers.Text = "All Users"
        '
        'rbutSelectedUser
        '
        Me.rbutSelectedUser.Location = New System.Drawing.Point(120, 32)
        Me.rbutSelectedUser.Name = "rbutSelectedUser"
        Me.rbutSelectedUser.Size = New System.Drawing.Size(88, 16)
        Me.rbutSelectedUser.TabIndex = 5
        Me.rbutSelectedUser.Text = "User"
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(4, 8)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(112, 16)
        Me.lblMessage.TabIndex = 6
        Me.lblMessage.Text = "Send message to:"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "ELVILIX_Server_Help.chm"
        '
        'frmMessage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 190)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.rbutSelectedUser)
        Me.Controls.Add(Me.rbutAllUsers)
        Me.Controls.Add(Me.cboUsers)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butSend)
        Me.Controls.Add(Me.txtMessage)
        Me.HelpProvider1.SetHelpKeyword(Me, "sendmessage.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMessage"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send message"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
