Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents chkEventLog As System.Windows.Forms.CheckBox
    Protected WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents chkNotifyLogin As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogoutDelay As System.Windows.Forms.CheckBox
    Friend WithEvents txtDelayMinutes As System.Windows.Forms.TextBox
    Friend WithEvents lblMinutes As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.chkEventLog = New System.Windows.Forms.CheckBox
        Me.butCancel = New System.Windows.Forms.Button
        Me.butOK = New System.Windows.Forms.Button
        Me.chkNotifyLogin = New System.Windows.Forms.CheckBox
        Me.chkLogoutDelay = New System.Windows.Forms.CheckBox
        Me.txtDelayMinutes = New System.Windows.Forms.TextBox
        Me.lblMinutes = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'chkEventLog
        '
        Me.chkEventLog.Location = New System.Drawing.Point(8, 16)
        Me.chkEventLog.Name = "chkEventLog"
        Me.chkEventLog.Size = New System.Drawing.Size(232, 20)
        Me.chkEventLog.TabIndex = 0
        Me.chkEventLog.Text = "Write event log"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(250, 124)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 6
        Me.butCancel.Text = "Cancel"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Location = New System.Drawing.Point(154, 124)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 5
        Me.butOK.Text = "Ok"
        '
        'chkNotifyLogin
        '
        Me.chkNotifyLogin.Location = New System.Drawing.Point(24, 40)
        Me.chkNotifyLogin.Name = "chkNotifyLogin"
        Me.chkNotifyLogin.Size = New System.Drawing.Size(216, 20)
        Me.chkNotifyLogin.TabIndex = 1
        Me.chkNotifyLogin.Text = "Write logins to log"
        '
        'chkLogoutDelay
        '
        Me.chkLogoutDelay.Location = New System.Drawing.Point(8, 68)
        Me.chkLogoutDelay.Name = "chkLogoutDelay"
        Me.chkLogoutDelay.Size = New System.Drawing.Size(212, 20)
        Me.chkLogoutDelay.TabIndex = 2
        Me.chkLogoutDelay.Text = "Log out user automatically after delay"
        '
        'txtDelayMinutes
        '
        Me.txtDelayMinutes.Location = New System.Drawing.Point(24, 92)
        Me.txtDelayMinutes.Name = "txtDelayMinutes"
        Me.txtDelayMinutes.Size = New System.Drawing.Size(128, 20)
        Me.txtDelayMinutes.TabIndex = 3
        '
        'lblMinutes
        '
        Me.lblMinutes.Location = New System.Drawing.Point(158, 92)
        Me.lblMinutes.Name = "lblMinutes"
        Me.lblMinutes.Size = New System.Drawing.Size(88, 20)
        Me.lblMinutes.TabIndex = 4
        Me.lblMinutes.Text = "Minutes"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "ELVILIX_Server_Help.chm"
        '
        'frmSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 156)
        Me.Controls.Add(Me.lblMinutes)
        Me.Controls.Add(Me.txtDelayMinutes)
        Me.Controls.Add(Me.chkLogoutDelay)
        Me.Controls.Add(Me.chkNotifyLogin)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.chkEventLog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, "generalsettings.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
