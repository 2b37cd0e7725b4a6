Partial Class frmControl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.Label
    Friend WithEvents butStart As System.Windows.Forms.Button
    Friend WithEvents butStop As System.Windows.Forms.Button
    Friend WithEvents lblSessions As System.Windows.Forms.Label
    Friend WithEvents txtUserCount As System.Windows.Forms.Label
    Friend WithEvents lstSessions As System.Windows.Forms.ListBox
    Friend WithEvents butInfo As System.Windows.Forms.Button
    Friend WithEvents butMessage As System.Windows.Forms.Button
    Friend WithEvents butDatabases As System.Windows.Forms.Button
    Friend WithEvents butSettings As System.Windows.Forms.Button
    Friend WithEvents butPort As System.Windows.Forms.Button
    Friend WithEvents butAbout As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblState = New System.Windows.Forms.Label()
        Me.txtState = New System.Windows.Forms.Label()
        Me.butStart = New System.Windows.Forms.Button()
        Me.butStop = New System.Windows.Forms.Button()
        Me.lblSessions = New System.Windows.Forms.Label()
        Me.txtUserCount = New System.Windows.Forms.Label()
        Me.lstSessions = New System.Windows.Forms.ListBox()
        Me.butInfo = New System.Windows.Forms.Button()
        Me.butMessage = New System.Windows.Forms.Button()
        Me.butDatabases = New System.Windows.Forms.Button()
        Me.butSettings = New System.Windows.Forms.Button()
        Me.butPort = New System.Windows.Forms.Button()
        Me.butAbout = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblState
        '
        Me.lblState.Location = New System.Drawing.Point(8, 12)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(88, 16)
        Me.lblState.TabIndex = 0
        Me.lblState.Text = "Service state"
        '
        'txtState
        '
        Me.txtState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtState.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtState.Location = New System.Drawing.Point(96, 10)
        Me.txtState.Name = "txtState"
        Me.txtState.Size = New System.Drawing.Size(168, 20)
        Me.txtState.TabIndex = 1
        '
        'butStart
        '
        Me.butStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butStart.Location = New System.Drawing.Point(272, 8)
        Me.butStart.Name = "butStart"
        Me.butStart.Size = New System.Drawing.Size(72, 24)
        Me.butStart.TabIndex = 2
        Me.butStart.Text = "S&tart"
        '
        'butStop
        '
        Me.butStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butStop.Location = New System.Drawing.Point(352, 8)
        Me.butStop.Name = "butStop"
        Me.butStop.Size = New System.Drawing.Size(72, 24)
        Me.butStop.TabIndex = 3
        Me.butStop.Text = "St&op"
        '
        'lblSessions
        '
        Me.lblSessions.Location = New System.Drawing.Point(8, 44)
        Me.lblSessions.Name = "lblSessions"
        Me.lblSessions.Size = New System.Drawing.Size(88, 16)
        Me.lblSessions.TabIndex = 4
        Me.lblSessions.Text = "Sessions"
        '
        'txtUserCount
        '
        Me.txtUserCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUserCount.Location = New System.Drawing.Point(96, 42)
        Me.txtUserCount.Name = "txtUserCount"
        Me.txtUserCount.Size = New System.Drawing.Size(48, 20)
        Me.txtUserCount.TabIndex = 5
        '
        'lstSessions
        '
        Me.lstSessions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSessions.Location = New System.Drawing.Point(8, 72)
        Me.lstSessions.Name = "lstSessions"
        Me.lstSessions.Size = New System.Drawing.Size(256, 186)
        Me.lstSessions.TabIndex = 6
        '
        'butInfo
        '
        Me.butInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butInfo.Location = New System.Drawing.Point(272, 72)
        Me.butInfo.Name = "butInfo"
        Me.butInfo.Size = New System.Drawing.Size(152, 24)
        Me.butInfo.TabIndex = 7
        Me.butInfo.Text = "Session &Info..."
        '
        'butMessage
        '
        Me.butMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butMessage.Location = New System.Drawing.Point(272, 104)
        Me.butMessage.Name = "butMessage"
        Me.butMessage.Size = New System.Drawing.Size(152, 24)
        Me.butMessage.TabIndex = 8
        Me.butMessage.Text = "Send &Message..."
        '
        'butDatabases
        '
        Me.butDatabases.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDatabases.Location = New System.Drawing.Point(272, 136)
        Me.butDatabases.Name = "butDatabases"
        Me.butDatabases.Size = New System.Drawing.Size(152, 24)
        Me.butDatabases.TabIndex = 9
        Me.butDatabases.Text = "&Database Connections..."
        '
        'butSettings
        '
        Me.butSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSettings.Location = New System.Drawing.Point(272, 168)
        Me.butSettings.Name = "butSettings"
        Me.butSettings.Size = New System.Drawing.Size(152, 24)
        Me.butSettings.TabIndex = 10
        Me.butSettings.Text = "&Settings..."
        '
        'butPort
        '
        Me.butPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPort.Location = New System.Drawing.Point(272, 200)
        Me.butPort.Name = "butPort"
        Me.butPort.Size = New System.Drawing.Size(152, 24)
        Me.butPort.TabIndex = 11
        Me.butPort.Text = "TCP/IP &Port..."
        '
        'butAbout
        '
        Me.butAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butAbout.Location = New System.Drawing.Point(272, 232)
        Me.butAbout.Name = "butAbout"
        Me.butAbout.Size = New System.Drawing.Size(152, 24)
        Me.butAbout.TabIndex = 12
        Me.butAbout.Text = "&About..."
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.Location = New System.Drawing.Point(352, 268)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(72, 24)
        Me.butClose.TabIndex = 13
        Me.butClose.Text = "&Close"
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        Me.tmrRefresh.Interval = 5000
        '
        'frmControl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(432, 300)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.butAbout)
        Me.Controls.Add(Me.butPort)
        Me.Controls.Add(Me.butSettings)
        Me.Controls.Add(Me.butDatabases)
        Me.Controls.Add(Me.butMessage)
        Me.Controls.Add(Me.butInfo)
        Me.Controls.Add(Me.lstSessions)
        Me.Controls.Add(Me.txtUserCount)
        Me.Controls.Add(Me.lblSessions)
        Me.Controls.Add(Me.butStop)
        Me.Controls.Add(Me.butStart)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.lblState)
        Me.MinimumSize = New System.Drawing.Size(440, 334)
        Me.Name = "frmControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ELVILIX Server Service Manager"
        Me.ResumeLayout(False)

    End Sub

End Class
