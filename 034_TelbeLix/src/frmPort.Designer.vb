Partial Class frmPort
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtPort As System.Windows.Forms.TextBox
	Protected WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
	Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents chkUseIPAddress As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtPort = New System.Windows.Forms.TextBox()
		Me.butCancel = New System.Windows.Forms.Button()
		Me.butOK = New System.Windows.Forms.Button()
		Me.lblPort = New System.Windows.Forms.Label()
		Me.chkUseIPAddress = New System.Windows.Forms.CheckBox()
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 56)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(104, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "TCP Channel"
		'
		'txtPort
		'
        Me.txtPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPort.Location = New System.Drawing.Point(112, 52)
		Me.txtPort.Name = "txtPort"
		Me.txtPort.Size = New System.Drawing.Size(151, 20)
		Me.txtPort.TabIndex = 1
		'
		'butCancel
		'
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.butCancel.Location = New System.Drawing.Point(191, 105)
		Me.butCancel.Name = "butCancel"
		Me.butCancel.Size = New System.Drawing.Size(72, 24)
		Me.butCancel.TabIndex = 6
		Me.butCancel.Text = "Cancel"
		'
		'butOK
		'
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.butOK.Location = New System.Drawing.Point(111, 105)
		Me.butOK.Name = "butOK"
		Me.butOK.Size = New System.Drawing.Size(72, 24)
		Me.butOK.TabIndex = 7
		Me.butOK.Text = "Ok"
		'
		'lblPort
		'
        Me.lblPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblPort.Location = New System.Drawing.Point(8, 8)
		Me.lblPort.Name = "lblPort"
		Me.lblPort.Size = New System.Drawing.Size(255, 36)
		Me.lblPort.TabIndex = 8
		Me.lblPort.Text = "The following settings defines the TCP port for the server."
		'
        'chkUseIPAddress
        '
        Me.chkUseIPAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseIPAddress.Location = New System.Drawing.Point(8, 80)
        Me.chkUseIPAddress.Name = "chkUseIPAddress"
        Me.chkUseIPAddress.Size = New System.Drawing.Size(119, 16)
        Me.chkUseIPAddress.TabIndex = 11
        Me.chkUseIPAddress.Text = "Use IP address"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "ELVILIX_Server_Help.chm"
        '
        'frmPort
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(271, 135)
        Me.Controls.Add(Me.chkUseIPAddress)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpKeyword(Me, "tcpipportsettings.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPort"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TCP/IP Port Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub

End Class
