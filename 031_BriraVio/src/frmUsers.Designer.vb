Partial Class frmUsers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents EditButtonBar1 As QualeRia.EditButtonBar
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabUsers As System.Windows.Forms.TabPage
    Friend WithEvents tabGroups As System.Windows.Forms.TabPage
    Friend WithEvents treeUsers As NorleRen.Tree.EllaLinTreeView
    Friend WithEvents treeGroups As NorleRen.Tree.EllaLinTreeView
    Friend WithEvents UserTreeView1 As BrideLia.DataAware.UserTreeView
    Friend WithEvents UserGroupTreeView1 As BrideLia.DataAware.UserGroupTreeView
    Friend WithEvents panContainer As System.Windows.Forms.Panel
    Friend WithEvents butNewUser As System.Windows.Forms.Button
    Friend WithEvents butNewGroup As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.EditButtonBar1 = New QualeRia.EditButtonBar()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabUsers = New System.Windows.Forms.TabPage()
        Me.tabGroups = New System.Windows.Forms.TabPage()
        Me.treeUsers = New NorleRen.Tree.EllaLinTreeView()
        Me.treeGroups = New NorleRen.Tree.EllaLinTreeView()
        Me.UserTreeView1 = New BrideLia.DataAware.UserTreeView()
        Me.UserGroupTreeView1 = New BrideLia.DataAware.UserGroupTreeView()
        Me.panContainer = New System.Windows.Forms.Panel()
        Me.butNewUser = New System.Windows.Forms.Button()
        Me.butNewGroup = New System.Windows.Forms.Button()
        Me.butDelete = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tabUsers.SuspendLayout()
        Me.tabGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'EditButtonBar1
        '
        Me.EditButtonBar1.BxEditableObject = Nothing
        Me.EditButtonBar1.BxNewEnabled = False
        Me.EditButtonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditButtonBar1.Location = New System.Drawing.Point(0, 0)
        Me.EditButtonBar1.Name = "EditButtonBar1"
        Me.EditButtonBar1.Size = New System.Drawing.Size(760, 28)
        Me.EditButtonBar1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabUsers)
        Me.TabControl1.Controls.Add(Me.tabGroups)
        Me.TabControl1.Location = New System.Drawing.Point(8, 36)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(224, 440)
        Me.TabControl1.TabIndex = 1
        '
        'tabUsers
        '
        Me.tabUsers.Controls.Add(Me.treeUsers)
        Me.tabUsers.Name = "tabUsers"
        Me.tabUsers.TabIndex = 0
        Me.tabUsers.Text = "Users"
        '
        'tabGroups
        '
        Me.tabGroups.Controls.Add(Me.treeGroups)
        Me.tabGroups.Name = "tabGroups"
        Me.tabGroups.TabIndex = 1
        Me.tabGroups.Text = "User Groups"
        '
        'treeUsers
        '
        Me.treeUsers.BxInitialLevels = 2
        Me.treeUsers.BxMaxLevels = 2
        Me.treeUsers.BxTreeSource = Me.UserTreeView1
        Me.treeUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeUsers.HideSelection = False
        Me.treeUsers.Name = "treeUsers"
        Me.treeUsers.TabIndex = 0
        '
        'treeGroups
        '
        Me.treeGroups.BxInitialLevels = 2
        Me.treeGroups.BxMaxLevels = 2
        Me.treeGroups.BxTreeSource = Me.UserGroupTreeView1
        Me.treeGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeGroups.HideSelection = False
        Me.treeGroups.Name = "treeGroups"
        Me.treeGroups.TabIndex = 0
        '
        'panContainer
        '
        Me.panContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panContainer.Location = New System.Drawing.Point(240, 36)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(512, 440)
        Me.panContainer.TabIndex = 2
        '
        'butNewUser
        '
        Me.butNewUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butNewUser.Location = New System.Drawing.Point(8, 484)
        Me.butNewUser.Name = "butNewUser"
        Me.butNewUser.Size = New System.Drawing.Size(104, 24)
        Me.butNewUser.TabIndex = 3
        Me.butNewUser.Text = "New User..."
        '
        'butNewGroup
        '
        Me.butNewGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butNewGroup.Location = New System.Drawing.Point(120, 484)
        Me.butNewGroup.Name = "butNewGroup"
        Me.butNewGroup.Size = New System.Drawing.Size(104, 24)
        Me.butNewGroup.TabIndex = 4
        Me.butNewGroup.Text = "New Group..."
        '
        'butDelete
        '
        Me.butDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butDelete.Location = New System.Drawing.Point(232, 484)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(88, 24)
        Me.butDelete.TabIndex = 5
        Me.butDelete.Text = "Delete"
        '
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.Location = New System.Drawing.Point(664, 484)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(88, 24)
        Me.butClose.TabIndex = 6
        Me.butClose.Text = "Close"
        '
        'frmUsers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(760, 516)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.butDelete)
        Me.Controls.Add(Me.butNewGroup)
        Me.Controls.Add(Me.butNewUser)
        Me.Controls.Add(Me.panContainer)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.EditButtonBar1)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmUsers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Users"
        Me.TabControl1.ResumeLayout(False)
        Me.tabUsers.ResumeLayout(False)
        Me.tabGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
