Imports AlmeTor
Namespace DataForm
Partial Class PasswordView
    Inherits RenmeNia.DtViewBase

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            PasswordViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents PasswordViewData1 As BrideLia.DataAware.PasswordViewData
    Protected WithEvents txtConfirm As RenmeNia.DtTextBox
    Protected WithEvents lblOldPassword As JalriZo.Label
    Protected WithEvents lblUserID As JalriZo.Label
    Protected WithEvents lblUserName As JalriZo.Label
    Protected WithEvents lblNewPassword As JalriZo.Label
    Protected WithEvents lblConfirmPassword As JalriZo.Label
    Protected WithEvents txtOldPassword As RenmeNia.DtTextBox
    Protected WithEvents txtNewPassword As RenmeNia.DtTextBox

    'Required by the Control Designer
    Private components As System.ComponentModel.Container

    Protected WithEvents txtName As RenmeNia.DtTextBox
    Protected WithEvents txtUserID As RenmeNia.DtTextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PasswordViewData1 = New BrideLia.DataAware.PasswordViewData()
        Me.txtConfirm = New RenmeNia.DtTextBox()
        Me.lblConfirmPassword = New JalriZo.Label()
        Me.txtNewPassword = New RenmeNia.DtTextBox()
        Me.lblNewPassword = New JalriZo.Label()
        Me.txtOldPassword = New RenmeNia.DtTextBox()
        Me.lblOldPassword = New JalriZo.Label()
        Me.txtUserID = New RenmeNia.DtTextBox()
        Me.lblUserID = New JalriZo.Label()
        Me.txtName = New RenmeNia.DtTextBox()
        Me.lblUserName = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'PasswordViewData1
        '
        Me.PasswordViewData1.RenleRo = Nothing
        Me.PasswordViewData1.Session = Nothing
        Me.PasswordViewData1.SourceDataChangedTimeStamp = New Date(2009, 9, 7, 14, 51, 40, 308)
        Me.PasswordViewData1.UserObj = Nothing
        '
        'txtConfirm
        '
        Me.txtConfirm.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtConfirm.BackColor = System.Drawing.SystemColors.Window
        Me.txtConfirm.BxDblClickNotepad = False
        Me.txtConfirm.BxFieldId = Nothing
        Me.txtConfirm.BxImportant = False
        Me.txtConfirm.BxLabelField = Me.lblConfirmPassword
        Me.txtConfirm.BxParallelField = Nothing
        Me.txtConfirm.BxParallelParentField = Nothing
        Me.txtConfirm.BxPreviousField = Me.txtNewPassword
        Me.txtConfirm.BxTableId = Nothing
        Me.txtConfirm.BxUserHidable = False
        Me.txtConfirm.Location = New System.Drawing.Point(208, 104)
        Me.txtConfirm.Name = "txtConfirm"
        Me.txtConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirm.ReadOnly = True
        Me.txtConfirm.Size = New System.Drawing.Size(240, 20)
        Me.txtConfirm.TabIndex = 9
        '
        'lblConfirmPassword
        '
        Me.lblConfirmPassword.AutoEllipsis = True
        Me.lblConfirmPassword.BxParallelParentField = Me.txtConfirm
        Me.lblConfirmPassword.BxPreviousField = Nothing
        Me.lblConfirmPassword.Location = New System.Drawing.Point(8, 104)
        Me.lblConfirmPassword.Name = "lblConfirmPassword"
        Me.lblConfirmPassword.Size = New System.Drawing.Size(200, 21)
        Me.lblConfirmPassword.TabIndex = 8
        Me.lblConfirmPassword.Text = "Confirm New Password"
        '
        'txtNewPassword
        '
        Me.txtNewPassword.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNewPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtNewPassword.BxDblClickNotepad = False
        Me.txtNewPassword.BxFieldId = Nothing
        Me.txtNewPassword.BxImportant = False
        Me.txtNewPassword.BxLabelField = Me.lblNewPassword
        Me.txtNewPassword.BxParallelField = Nothing
        Me.txtNewPassword.BxParallelParentField = Nothing
        Me.txtNewPassword.BxPreviousField = Me.txtOldPassword
        Me.txtNewPassword.BxTableId = Nothing
        Me.txtNewPassword.BxUserHidable = False
        Me.txtNewPassword.Location = New System.Drawing.Point(208, 80)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword.ReadOnly = True
        Me.txtNewPassword.Size = New System.Drawing.Size(240, 20)
        Me.txtNewPassword.TabIndex = 7
        '
        'lblNewPassword
        '
        Me.lblNewPassword.AutoEllipsis = True
        Me.lblNewPassword.BxParallelParentField = Me.txtNewPassword
        Me.lblNewPassword.BxPreviousField = Nothing
        Me.lblNewPassword.Location = New System.Drawing.Point(8, 80)
        Me.lblNewPassword.Name = "lblNewPassword"
        Me.lblNewPassword.Size = New System.Drawing.Size(200, 21)
        Me.lblNewPassword.TabIndex = 6
        Me.lblNewPassword.Text = "New Password"
        '
        'txtOldPassword
        '
        Me.txtOldPassword.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtOldPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtOldPassword.BxDblClickNotepad = False
        Me.txtOldPassword.BxFieldId = Nothing
        Me.txtOldPassword.BxImportant = False
        Me.txtOldPassword.BxLabelField = Me.lblOldPassword
        Me.txtOldPassword.BxParallelField = Nothing
        Me.txtOldPassword.BxParallelParentField = Nothing
        Me.txtOldPassword.BxPreviousField = Me.txtUserID
        Me.txtOldPassword.BxTableId = Nothing
        Me.txtOldPassword.BxUserHidable = False
        Me.txtOldPassword.Location = New System.Drawing.Point(208, 56)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPassword.ReadOnly = True
        Me.txtOldPassword.Size = New System.Drawing.Size(240, 20)
        Me.txtOldPassword.TabIndex = 5
        '
        'lblOldPassword
        '
        Me.lblOldPassword.AutoEllipsis = True
        Me.lblOldPassword.BxParallelParentField = Me.txtOldPassword
        Me.lblOldPassword.BxPreviousField = Nothing
        Me.lblOldPassword.Location = New System.Drawing.Point(8, 56)
        Me.lblOldPassword.Name = "lblOldPassword"
        Me.lblOldPassword.Size = New System.Drawing.Size(200, 21)
        Me.lblOldPassword.TabIndex = 4
        Me.lblOldPassword.Text = "Old Password"
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtUserID.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserID.BxDblClickNotepad = False
        Me.txtUserID.BxFieldId = Nothing
        Me.txtUserID.BxImportant = False
        Me.txtUserID.BxLabelField = Me.lblUserID
        Me.txtUserID.BxParallelField = Nothing
        Me.txtUserID.BxParallelParentField = Nothing
        Me.txtUserID.BxPreviousField = Me.txtName
        Me.txtUserID.BxTableId = Nothing
        Me.txtUserID.BxUserHidable = False
        Me.txtUserID.Location = New System.Drawing.Point(208, 32)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.ReadOnly = True
        Me.txtUserID.Size = New System.Drawing.Size(240, 20)
        Me.txtUserID.TabIndex = 3
        '
        'lblUserID
        '
        Me.lblUserID.AutoEllipsis = True
        Me.lblUserID.BxParallelParentField = Me.txtUserID
        Me.lblUserID.BxPreviousField = Nothing
        Me.lblUserID.Location = New System.Drawing.Point(8, 32)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(200, 21)
        Me.lblUserID.TabIndex = 2
        Me.lblUserID.Text = "User ID"
        '
        'txtName
        '
        Me.txtName.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.BxDblClickNotepad = False
        Me.txtName.BxFieldId = Nothing
        Me.txtName.BxImportant = False
        Me.txtName.BxLabelField = Me.lblUserName
        Me.txtName.BxParallelField = Nothing
        Me.txtName.BxParallelParentField = Nothing
        Me.txtName.BxPreviousField = Nothing
        Me.txtName.BxTableId = Nothing
        Me.txtName.BxUserHidable = False
        Me.txtName.Location = New System.Drawing.Point(208, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(240, 20)
        Me.txtName.TabIndex = 1
        '
        'lblUserName
        '
        Me.lblUserName.AutoEllipsis = True
        Me.lblUserName.BxParallelParentField = Me.txtName
        Me.lblUserName.BxPreviousField = Nothing
        Me.lblUserName.Location = New System.Drawing.Point(8, 8)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(200, 21)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "User Name"
        '
        'PasswordView
        '
        Me.AutoScroll = True
        Me.BxDataSource = Me.PasswordViewData1
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.txtConfirm)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblOldPassword)
        Me.Controls.Add(Me.txtOldPassword)
        Me.Controls.Add(Me.txtNewPassword)
        Me.Controls.Add(Me.lblNewPassword)
        Me.Controls.Add(Me.lblConfirmPassword)
        Me.Name = "PasswordView"
        Me.Size = New System.Drawing.Size(456, 132)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
