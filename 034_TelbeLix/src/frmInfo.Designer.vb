<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtInfo As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtLoginTime As System.Windows.Forms.Label
    Friend WithEvents lblLoginTime As System.Windows.Forms.Label
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents txtID As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtDataBase As System.Windows.Forms.Label
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
        Me.txtInfo = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtLoginTime = New System.Windows.Forms.Label()
        Me.lblLoginTime = New System.Windows.Forms.Label()
        Me.butClose = New System.Windows.Forms.Button()
        Me.txtID = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtDataBase = New System.Windows.Forms.Label()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.txtURL = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtInfo.Location = New System.Drawing.Point(120, 128)
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Size = New System.Drawing.Size(250, 82)
        Me.txtInfo.TabIndex = 26
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(8, 132)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(104, 16)
        Me.lblInfo.TabIndex = 25
        Me.lblInfo.Text = "Info"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtName.Location = New System.Drawing.Point(120, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(250, 20)
        Me.txtName.TabIndex = 24
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(104, 16)
        Me.lblName.TabIndex = 23
        Me.lblName.Text = "Name"
        '
        'txtLoginTime
        '
        Me.txtLoginTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLoginTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtLoginTime.Location = New System.Drawing.Point(120, 80)
        Me.txtLoginTime.Name = "txtLoginTime"
        Me.txtLoginTime.Size = New System.Drawing.Size(250, 20)
        Me.txtLoginTime.TabIndex = 22
        '
        'lblLoginTime
        '
        Me.lblLoginTime.Location = New System.Drawing.Point(8, 84)
        Me.lblLoginTime.Name = "lblLoginTime"
        Me.lblLoginTime.Size = New System.Drawing.Size(104, 16)
        Me.lblLoginTime.TabIndex = 21
        Me.lblLoginTime.Text = "Login time"
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butClose.Location = New System.Drawing.Point(306, 216)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(64, 24)
        Me.butClose.TabIndex = 20
        Me.butClose.Text = "Ok"
        '
        'txtID
        '
        Me.txtID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtID.Location = New System.Drawing.Point(120, 32)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(250, 20)
        Me.txtID.TabIndex = 19
        '
        'lblID
        '
        Me.lblID.Location = New System.Drawing.Point(8, 36)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(104, 16)
        Me.lblID.TabIndex = 18
        Me.lblID.Text = "ID"
        '
        'txtDataBase
        '
        Me.txtDataBase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDataBase.Location = New System.Drawing.Point(120, 104)
        Me.txtDataBase.Name = "txtDataBase"
        Me.txtDataBase.Size = New System.Drawing.Size(250, 20)
        Me.txtDataBase.TabIndex = 28
        '
        'lblDatabase
        '
        Me.lblDatabase.Location = New System.Drawing.Point(8, 108)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(104, 16)
        Me.lblDatabase.TabIndex = 27
        Me.lblDatabase.Text = "Database"
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtURL.Location = New System.Drawing.Point(120, 56)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(250, 20)
        Me.txtURL.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "URL"
        '
        'frmInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(378, 246)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDataBase)
        Me.Controls.Add(Me.lblDatabase)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtLoginTime)
        Me.Controls.Add(Me.lblLoginTime)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.ResumeLayout(False)

    End Sub

End Class
