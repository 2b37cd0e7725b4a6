Namespace DataForm
Partial Class OptUserSecurityView
    Inherits RenmeNia.DtViewBase

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents chkPassword As RenmeNia.DtCheckBox
    Friend WithEvents lblPassword As JalriZo.Label
    Friend WithEvents lblPWChangePeriod As JalriZo.Label
    Friend WithEvents txtPWChangePeriod As RenmeNia.DtTextBox
    Friend WithEvents lblPWLength As JalriZo.Label
    Friend WithEvents txtPWLength As RenmeNia.DtTextBox
    Friend WithEvents lblPWChangeWarnTime As JalriZo.Label
    Friend WithEvents lblUserExpiration As JalriZo.Label
    Friend WithEvents chkUserExpiration As RenmeNia.DtCheckBox
    Friend WithEvents txtUEWarnTime As RenmeNia.DtTextBox
    Friend WithEvents lblUEWarnTime As JalriZo.Label
    Friend WithEvents chkUserLockOut As RenmeNia.DtCheckBox
    Friend WithEvents lblUserLockOut As JalriZo.Label
    Friend WithEvents txtIllegalLoginAttempts As RenmeNia.DtTextBox
    Friend WithEvents lblIllegalLoginAttempts As JalriZo.Label
    Friend WithEvents txtPWLifeCycle As RenmeNia.DtTextBox
    Friend WithEvents lblPWLifeCycle As JalriZo.Label
    Friend WithEvents lblSiteUserMaintenance As JalriZo.Label
    Friend WithEvents chkSiteUserMaintenance As RenmeNia.DtCheckBox
    Friend WithEvents txtPWChangeWarnTime As RenmeNia.DtTextBox

#Region " Bx Component Designer generated code "

    'Šis visas kodas turi būti modifikuojamas tik per VS.

    'Kitur uždėkit BxUpdateFromSource() ir BxReCreateLayout()
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblPWLength = New JalriZo.Label()
        Me.txtPWLength = New RenmeNia.DtTextBox()
        Me.chkPassword = New RenmeNia.DtCheckBox()
        Me.lblPassword = New JalriZo.Label()
        Me.lblPWChangePeriod = New JalriZo.Label()
        Me.txtPWChangePeriod = New RenmeNia.DtTextBox()
        Me.lblPWChangeWarnTime = New JalriZo.Label()
        Me.txtPWChangeWarnTime = New RenmeNia.DtTextBox()
        Me.lblUserExpiration = New JalriZo.Label()
        Me.chkUserExpiration = New RenmeNia.DtCheckBox()
        Me.txtIllegalLoginAttempts = New RenmeNia.DtTextBox()
        Me.lblIllegalLoginAttempts = New JalriZo.Label()
        Me.chkUserLockOut = New RenmeNia.DtCheckBox()
        Me.lblUserLockOut = New JalriZo.Label()
        Me.txtPWLifeCycle = New RenmeNia.DtTextBox()
        Me.lblPWLifeCycle = New JalriZo.Label()
        Me.txtUEWarnTime = New RenmeNia.DtTextBox()
        Me.lblUEWarnTime = New JalriZo.Label()
        Me.lblSiteUserMaintenance = New JalriZo.Label()
        Me.chkSiteUserMaintenance = New RenmeNia.DtCheckBox()
        Me.SuspendLayout()
        '
        'lblPWLength
        '
        Me.lblPWLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPWLength.AutoEllipsis = True
        Me.lblPWLength.BxParallelParentField = Me.txtPWLength
        Me.lblPWLength.BxPreviousField = Nothing
        Me.lblPWLength.Location = New System.Drawing.Point(20, 28)
        Me.lblPWLength.Name = "lblPWLength"
        Me.lblPWLength.Size = New System.Drawing.Size(416, 16)
        Me.lblPWLength.TabIndex = 2
        Me.lblPWLength.Text = "Minimum Password Length"
        '
        'txtPWLength
        '
        Me.txtPWLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPWLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtPWLength.BxDblClickNotepad = False
        Me.txtPWLength.BxFieldId = Nothing
        Me.txtPWLength.BxImportant = False
        Me.txtPWLength.BxLabelField = Me.lblPWLength
        Me.txtPWLength.BxParallelField = Nothing
        Me.txtPWLength.BxParallelParentField = Nothing
        Me.txtPWLength.BxPreviousField = Me.chkPassword
        Me.txtPWLength.BxTableId = Nothing
        Me.txtPWLength.BxUserHidable = False
        Me.txtPWLength.Enabled = False
        Me.txtPWLength.Location = New System.Drawing.Point(436, 28)
        Me.txtPWLength.MaxLength = 2
        Me.txtPWLength.Name = "txtPWLength"
        Me.txtPWLength.ReadOnly = True
        Me.txtPWLength.Size = New System.Drawing.Size(68, 20)
        Me.txtPWLength.TabIndex = 3
        '
        'chkPassword
        '
        Me.chkPassword.BxFieldId = Nothing
        Me.chkPassword.BxImportant = False
        Me.chkPassword.BxLabelField = Me.lblPassword
        Me.chkPassword.BxParallelField = Nothing
        Me.chkPassword.BxParallelParentField = Nothing
        Me.chkPassword.BxPreviousField = Nothing
        Me.chkPassword.BxTableId = Nothing
        Me.chkPassword.BxUserHidable = False
        Me.chkPassword.Enabled = False
        Me.chkPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPassword.Location = New System.Drawing.Point(10, 8)
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Size = New System.Drawing.Size(16, 16)
        Me.chkPassword.TabIndex = 0
        Me.chkPassword.Text = "chkValidation"
        '
        'lblPassword
        '
        Me.lblPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPassword.AutoEllipsis = True
        Me.lblPassword.BxParallelParentField = Me.chkPassword
        Me.lblPassword.BxPreviousField = Nothing
        Me.lblPassword.Location = New System.Drawing.Point(24, 8)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(480, 16)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Text = "Password Required"
        '
        'lblPWChangePeriod
        '
        Me.lblPWChangePeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPWChangePeriod.AutoEllipsis = True
        Me.lblPWChangePeriod.BxParallelParentField = Me.txtPWChangePeriod
        Me.lblPWChangePeriod.BxPreviousField = Nothing
        Me.lblPWChangePeriod.Location = New System.Drawing.Point(20, 52)
        Me.lblPWChangePeriod.Name = "lblPWChangePeriod"
        Me.lblPWChangePeriod.Size = New System.Drawing.Size(416, 16)
        Me.lblPWChangePeriod.TabIndex = 4
        Me.lblPWChangePeriod.Text = "Password Change interval (days)"
        '
        'txtPWChangePeriod
        '
        Me.txtPWChangePeriod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPWChangePeriod.BackColor = System.Drawing.SystemColors.Window
        Me.txtPWChangePeriod.BxDblClickNotepad = False
        Me.txtPWChangePeriod.BxFieldId = Nothing
        Me.txtPWChangePeriod.BxImportant = False
        Me.txtPWChangePeriod.BxLabelField = Me.lblPWChangePeriod
        Me.txtPWChangePeriod.BxParallelField = Nothing
        Me.txtPWChangePeriod.BxParallelParentField = Nothing
        Me.txtPWChangePeriod.BxPreviousField = Me.txtPWLength
        Me.txtPWChangePeriod.BxTableId = Nothing
        Me.txtPWChangePeriod.BxUserHidable = False
        Me.txtPWChangePeriod.Enabled = False
        Me.txtPWChangePeriod.Location = New System.Drawing.Point(436, 52)
        Me.txtPWChangePeriod.MaxLength = 3
        Me.txtPWChangePeriod.Name = "txtPWChangePeriod"
        Me.txtPWChangePeriod.ReadOnly = True
        Me.txtPWChangePeriod.Size = New System.Drawing.Size(68, 20)
        Me.txtPWChangePeriod.TabIndex = 5
        '
        'lblPWChangeWarnTime
        '
        Me.lblPWChangeWarnTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPWChangeWarnTime.AutoEllipsis = True
        Me.lblPWChangeWarnTime.BxParallelParentField = Me.txtPWChangeWarnTime
        Me.lblPWChangeWarnTime.BxPreviousField = Nothing
        Me.lblPWChangeWarnTime.Location = New System.Drawing.Point(20, 76)
        Me.lblPWChangeWarnTime.Name = "lblPWChangeWarnTime"
        Me.lblPWChangeWarnTime.Size = New System.Drawing.Size(416, 16)
        Me.lblPWChangeWarnTime.TabIndex = 6
        Me.lblPWChangeWarnTime.Text = "Warn before password expires  (days)"
        '
        'txtPWChangeWarnTime
        '
        Me.txtPWChangeWarnTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPWChangeWarnTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtPWChangeWarnTime.BxDblClickNotepad = False
        Me.txtPWChangeWarnTime.BxFieldId = Nothing
        Me.txtPWChangeWarnTime.BxImportant = False
        Me.txtPWChangeWarnTime.BxLabelField = Me.lblPWChangeWarnTime
        Me.txtPWChangeWarnTime.BxParallelField = Nothing
        Me.txtPWChangeWarnTime.BxParallelParentField = Nothing
        Me.txtPWChangeWarnTime.BxPreviousField = Me.txtPWChangePeriod
        Me.txtPWChangeWarnTime.BxTableId = Nothing
        Me.txtPWChangeWarnTime.BxUserHidable = False
        Me.txtPWChangeWarnTime.Enabled = False
        Me.txtPWChangeWarnTime.Location = New System.Drawing.Point(436, 76)
        Me.txtPWChangeWarnTime.MaxLength = 3
        Me.txtPWChangeWarnTime.Name = "txtPWChangeWarnTime"
        Me.txtPWChangeWarnTime.ReadOnly = True
        Me.txtPWChangeWarnTime.Size = New System.Drawing.Size(68, 20)
        Me.txtPWChangeWarnTime.TabIndex = 7
        '
        'lblUserExpiration
        '
        Me.lblUserExpiration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserExpiration.AutoEllipsis = True
        Me.lblUserExpiration.BxParallelParentField = Me.chkUserExpiration
        Me.lblUserExpiration.BxPreviousField = Nothing
        Me.lblUserExpiration.Location = New System.Drawing.Point(24, 168)
        Me.lblUserExpiration.Name = "lblUserExpiration"
        Me.lblUserExpiration.Size = New System.Drawing.Size(480, 16)
        Me.lblUserExpiration.TabIndex = 15
        Me.lblUserExpiration.Text = "Check for user's expiration"
        '
        'chkUserExpiration
        '
        Me.chkUserExpiration.BxFieldId = Nothing
        Me.chkUserExpiration.BxImportant = False
        Me.chkUserExpiration.BxLabelField = Me.lblUserExpiration
        Me.chkUserExpiration.BxParallelField = Nothing
        Me.chkUserExpiration.BxParallelParentField = Nothing
        Me.chkUserExpiration.BxPreviousField = Me.txtIllegalLoginAttempts
        Me.chkUserExpiration.BxTableId = Nothing
        Me.chkUserExpiration.BxUserHidable = False
        Me.chkUserExpiration.Enabled = False
        Me.chkUserExpiration.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUserExpiration.Location = New System.Drawing.Point(10, 168)
        Me.chkUserExpiration.Name = "chkUserExpiration"
        Me.chkUserExpiration.Size = New System.Drawing.Size(16, 16)
        Me.chkUserExpiration.TabIndex = 14
        Me.chkUserExpiration.Text = "chkValidation"
        '
        'txtIllegalLoginAttempts
        '
        Me.txtIllegalLoginAttempts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIllegalLoginAttempts.BackColor = System.Drawing.SystemColors.Window
        Me.txtIllegalLoginAttempts.BxDblClickNotepad = False
        Me.txtIllegalLoginAttempts.BxFieldId = Nothing
        Me.txtIllegalLoginAttempts.BxImportant = False
        Me.txtIllegalLoginAttempts.BxLabelField = Me.lblIllegalLoginAttempts
        Me.txtIllegalLoginAttempts.BxParallelField = Nothing
        Me.txtIllegalLoginAttempts.BxParallelParentField = Nothing
        Me.txtIllegalLoginAttempts.BxPreviousField = Me.chkUserLockOut
        Me.txtIllegalLoginAttempts.BxTableId = Nothing
        Me.txtIllegalLoginAttempts.BxUserHidable = False
        Me.txtIllegalLoginAttempts.Enabled = False
        Me.txtIllegalLoginAttempts.Location = New System.Drawing.Point(436, 144)
        Me.txtIllegalLoginAttempts.MaxLength = 2
        Me.txtIllegalLoginAttempts.Name = "txtIllegalLoginAttempts"
        Me.txtIllegalLoginAttempts.ReadOnly = True
        Me.txtIllegalLoginAttempts.Size = New System.Drawing.Size(68, 20)
        Me.txtIllegalLoginAttempts.TabIndex = 13
        '
        'lblIllegalLoginAttempts
        '
        Me.lblIllegalLoginAttempts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIllegalLoginAttempts.AutoEllipsis = True
        Me.lblIllegalLoginAttempts.BxParallelParentField = Me.txtIllegalLoginAttempts
        Me.lblIllegalLoginAttempts.BxPreviousField = Nothing
        Me.lblIllegalLoginAttempts.Location = New System.Drawing.Point(20, 144)
        Me.lblIllegalLoginAttempts.Name = "lblIllegalLoginAttempts"
        Me.lblIllegalLoginAttempts.Size = New System.Drawing.Size(416, 16)
        Me.lblIllegalLoginAttempts.TabIndex = 12
        Me.lblIllegalLoginAttempts.Text = "Illegal Login Attempts"
        '
        'chkUserLockOut
        '
        Me.chkUserLockOut.BxFieldId = Nothing
        Me.chkUserLockOut.BxImportant = False
        Me.chkUserLockOut.BxLabelField = Me.lblUserLockOut
        Me.chkUserLockOut.BxParallelField = Nothing
        Me.chkUserLockOut.BxParallelParentField = Nothing
        Me.chkUserLockOut.BxPreviousField = Me.txtPWLifeCycle
        Me.chkUserLockOut.BxTableId = Nothing
        Me.chkUserLockOut.BxUserHidable = False
        Me.chkUserLockOut.Enabled = False
        Me.chkUserLockOut.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUserLockOut.Location = New System.Drawing.Point(10, 124)
        Me.chkUserLockOut.Name = "chkUserLockOut"
        Me.chkUserLockOut.Size = New System.Drawing.Size(16, 16)
        Me.chkUserLockOut.TabIndex = 10
        Me.chkUserLockOut.Text = "chkValidation"
        '
        'lblUserLockOut
        '
        Me.lblUserLockOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserLockOut.AutoEllipsis = True
        Me.lblUserLockOut.BxParallelParentField = Me.chkUserLockOut
        Me.lblUserLockOut.BxPreviousField = Nothing
        Me.lblUserLockOut.Location = New System.Drawing.Point(24, 124)
        Me.lblUserLockOut.Name = "lblUserLockOut"
        Me.lblUserLockOut.Size = New System.Drawing.Size(480, 16)
        Me.lblUserLockOut.TabIndex = 11
        Me.lblUserLockOut.Text = "Enable User Lock Out"
        '
        'txtPWLifeCycle
        '
        Me.txtPWLifeCycle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPWLifeCycle.BackColor = System.Drawing.SystemColors.Window
        Me.txtPWLifeCycle.BxDblClickNotepad = False
        Me.txtPWLifeCycle.BxFieldId = Nothing
        Me.txtPWLifeCycle.BxImportant = False
        Me.txtPWLifeCycle.BxLabelField = Me.lblPWLifeCycle
        Me.txtPWLifeCycle.BxParallelField = Nothing
        Me.txtPWLifeCycle.BxParallelParentField = Nothing
        Me.txtPWLifeCycle.BxPreviousField = Me.txtPWChangeWarnTime
        Me.txtPWLifeCycle.BxTableId = Nothing
        Me.txtPWLifeCycle.BxUserHidable = False
        Me.txtPWLifeCycle.Enabled = False
        Me.txtPWLifeCycle.Location = New System.Drawing.Point(436, 100)
        Me.txtPWLifeCycle.MaxLength = 2
        Me.txtPWLifeCycle.Name = "txtPWLifeCycle"
        Me.txtPWLifeCycle.ReadOnly = True
        Me.txtPWLifeCycle.Size = New System.Drawing.Size(68, 20)
        Me.txtPWLifeCycle.TabIndex = 9
        '
        'lblPWLifeCycle
        '
        Me.lblPWLifeCycle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPWLifeCycle.AutoEllipsis = True
        Me.lblPWLifeCycle.BxParallelParentField = Me.txtPWLifeCycle
        Me.lblPWLifeCycle.BxPreviousField = Nothing
        Me.lblPWLifeCycle.Location = New System.Drawing.Point(20, 100)
        Me.lblPWLifeCycle.Name = "lblPWLifeCycle"
        Me.lblPWLifeCycle.Size = New System.Drawing.Size(416, 16)
        Me.lblPWLifeCycle.TabIndex = 8
        Me.lblPWLifeCycle.Text = "Number of previous passwords not accepted"
        '
        'txtUEWarnTime
        '
        Me.txtUEWarnTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUEWarnTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtUEWarnTime.BxDblClickNotepad = False
        Me.txtUEWarnTime.BxFieldId = Nothing
        Me.txtUEWarnTime.BxImportant = False
        Me.txtUEWarnTime.BxLabelField = Me.lblUEWarnTime
        Me.txtUEWarnTime.BxParallelField = Nothing
        Me.txtUEWarnTime.BxParallelParentField = Nothing
        Me.txtUEWarnTime.BxPreviousField = Me.chkUserExpiration
        Me.txtUEWarnTime.BxTableId = Nothing
        Me.txtUEWarnTime.BxUserHidable = False
        Me.txtUEWarnTime.Enabled = False
        Me.txtUEWarnTime.Location = New System.Drawing.Point(436, 188)
        Me.txtUEWarnTime.MaxLength = 2
        Me.txtUEWarnTime.Name = "txtUEWarnTime"
        Me.txtUEWarnTime.ReadOnly = True
        Me.txtUEWarnTime.Size = New System.Drawing.Size(68, 20)
        Me.txtUEWarnTime.TabIndex = 17
        '
        'lblUEWarnTime
        '
        Me.lblUEWarnTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUEWarnTime.AutoEllipsis = True
        Me.lblUEWarnTime.BxParallelParentField = Me.txtUEWarnTime
        Me.lblUEWarnTime.BxPreviousField = Nothing
        Me.lblUEWarnTime.Location = New System.Drawing.Point(20, 188)
        Me.lblUEWarnTime.Name = "lblUEWarnTime"
        Me.lblUEWarnTime.Size = New System.Drawing.Size(416, 16)
        Me.lblUEWarnTime.TabIndex = 16
        Me.lblUEWarnTime.Text = "Warn before user account expires (days)"
        '
        'lblSiteUserMaintenance
        '
        Me.lblSiteUserMaintenance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSiteUserMaintenance.AutoEllipsis = True
        Me.lblSiteUserMaintenance.BxParallelParentField = Me.chkSiteUserMaintenance
        Me.lblSiteUserMaintenance.BxPreviousField = Nothing
        Me.lblSiteUserMaintenance.Location = New System.Drawing.Point(24, 212)
        Me.lblSiteUserMaintenance.Name = "lblSiteUserMaintenance"
        Me.lblSiteUserMaintenance.Size = New System.Drawing.Size(480, 16)
        Me.lblSiteUserMaintenance.TabIndex = 19
        Me.lblSiteUserMaintenance.Text = "Enable Site User Maintenance"
        '
        'chkSiteUserMaintenance
        '
        Me.chkSiteUserMaintenance.BxFieldId = Nothing
        Me.chkSiteUserMaintenance.BxImportant = False
        Me.chkSiteUserMaintenance.BxLabelField = Me.lblSiteUserMaintenance
        Me.chkSiteUserMaintenance.BxParallelField = Nothing
        Me.chkSiteUserMaintenance.BxParallelParentField = Nothing
        Me.chkSiteUserMaintenance.BxPreviousField = Me.txtUEWarnTime
        Me.chkSiteUserMaintenance.BxTableId = Nothing
        Me.chkSiteUserMaintenance.BxUserHidable = False
        Me.chkSiteUserMaintenance.Enabled = False
        Me.chkSiteUserMaintenance.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSiteUserMaintenance.Location = New System.Drawing.Point(10, 212)
        Me.chkSiteUserMaintenance.Name = "chkSiteUserMaintenance"
        Me.chkSiteUserMaintenance.Size = New System.Drawing.Size(16, 16)
        Me.chkSiteUserMaintenance.TabIndex = 18
        Me.chkSiteUserMaintenance.Text = "chkValidation"
        '
        'OptUserSecurityView
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblSiteUserMaintenance)
        Me.Controls.Add(Me.chkSiteUserMaintenance)
        Me.Controls.Add(Me.txtPWLifeCycle)
        Me.Controls.Add(Me.lblPWLifeCycle)
        Me.Controls.Add(Me.txtIllegalLoginAttempts)
        Me.Controls.Add(Me.lblIllegalLoginAttempts)
        Me.Controls.Add(Me.chkUserLockOut)
        Me.Controls.Add(Me.lblUserLockOut)
        Me.Controls.Add(Me.txtUEWarnTime)
        Me.Controls.Add(Me.lblUEWarnTime)
        Me.Controls.Add(Me.lblUserExpiration)
        Me.Controls.Add(Me.chkUserExpiration)
        Me.Controls.Add(Me.txtPWChangeWarnTime)
        Me.Controls.Add(Me.lblPWChangeWarnTime)
        Me.Controls.Add(Me.txtPWChangePeriod)
        Me.Controls.Add(Me.lblPWChangePeriod)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.chkPassword)
        Me.Controls.Add(Me.lblPWLength)
        Me.Controls.Add(Me.txtPWLength)
        Me.Name = "OptUserSecurityView"
        Me.Size = New System.Drawing.Size(516, 244)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
