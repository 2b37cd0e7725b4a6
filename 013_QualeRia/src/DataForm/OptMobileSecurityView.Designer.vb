Namespace DataForm
Partial Class OptMobileSecurityView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkPassword As RenmeNia.DtCheckBox
    Friend WithEvents lblPassword As JalriZo.Label
    Friend WithEvents lblPWChangePeriod As JalriZo.Label
    Friend WithEvents txtPWChangePeriod As RenmeNia.DtTextBox
    Friend WithEvents lblPWLength As JalriZo.Label
    Friend WithEvents txtPWLength As RenmeNia.DtTextBox
    Friend WithEvents lblPWChangeWarnTime As JalriZo.Label
    Friend WithEvents txtPWLifeCycle As RenmeNia.DtTextBox
    Friend WithEvents lblPWLifeCycle As JalriZo.Label
    Friend WithEvents lblPasswordComplexity As JalriZo.Label
    Friend WithEvents chkPasswordComplexity As RenmeNia.DtCheckBox
    Friend WithEvents txtIllegalLoginAttempts As RenmeNia.DtTextBox
    Friend WithEvents lblIllegalLoginAttempts As JalriZo.Label
    Friend WithEvents lblCalibration As JalriZo.Label
    Friend WithEvents cboFunctionalityRestrictions As RenmeNia.DtComboBox
    Friend WithEvents lblFunctionalityRestrictions As JalriZo.Label
    Friend WithEvents cboUserIdSelection As RenmeNia.DtComboBox
    Friend WithEvents lblUserIdSelection As JalriZo.Label
    Friend WithEvents lblPasswordCaptn As JalriZo.Label
    Friend WithEvents chkDoNotAllowResultsDeleted As RenmeNia.DtCheckBox
    Friend WithEvents lblDoNotAllowResultsDeleted As JalriZo.Label
    Friend WithEvents txtRequiredFirmwareVersions As RenmeNia.DtTextBox
    Friend WithEvents lblRequiredFirmwareVersions As JalriZo.Label
    Friend WithEvents lblDevicesNotSupportingMobileSecurity As JalriZo.Label
    Friend WithEvents lblDisableCommunicationForNotSupportingMobileSecurity As JalriZo.Label
    Friend WithEvents chkDisableCommunicationForNotSupportingMobileSecurity As RenmeNia.DtCheckBox
    Friend WithEvents lblRequireMobileSecurity As JalriZo.Label
    Friend WithEvents chkRequireMobileSecurity As RenmeNia.DtCheckBox
    Friend WithEvents txtRequiredCwsiDtoVersions As RenmeNia.DtTextBox
    Friend WithEvents lblRequiredCwsiDtoVersions As JalriZo.Label
    Friend WithEvents lblMC6Family As JalriZo.Label
    Friend WithEvents lblCWSI As JalriZo.Label
    Friend WithEvents txtRequiredCwsiApiVersions As RenmeNia.DtTextBox
    Friend WithEvents lblRequiredCwsiApiVersions As JalriZo.Label
    Friend WithEvents txtPWChangeWarnTime As RenmeNia.DtTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPWLength = New JalriZo.Label()
        Me.txtPWLength = New RenmeNia.DtTextBox()
        Me.chkPassword = New RenmeNia.DtCheckBox()
        Me.lblPassword = New JalriZo.Label()
        Me.lblPasswordCaptn = New JalriZo.Label()
        Me.lblPWChangePeriod = New JalriZo.Label()
        Me.txtPWChangePeriod = New RenmeNia.DtTextBox()
        Me.lblPWChangeWarnTime = New JalriZo.Label()
        Me.txtPWChangeWarnTime = New RenmeNia.DtTextBox()
        Me.txtPWLifeCycle = New RenmeNia.DtTextBox()
        Me.lblPWLifeCycle = New JalriZo.Label()
        Me.lblPasswordComplexity = New JalriZo.Label()
        Me.chkPasswordComplexity = New RenmeNia.DtCheckBox()
        Me.txtIllegalLoginAttempts = New RenmeNia.DtTextBox()
        Me.lblIllegalLoginAttempts = New JalriZo.Label()
        Me.lblCalibration = New JalriZo.Label()
        Me.cboFunctionalityRestrictions = New RenmeNia.DtComboBox()
        Me.lblFunctionalityRestrictions = New JalriZo.Label()
        Me.chkDoNotAllowResultsDeleted = New RenmeNia.DtCheckBox()
        Me.lblDoNotAllowResultsDeleted = New JalriZo.Label()
        Me.cboUserIdSelection = New RenmeNia.DtComboBox()
        Me.lblUserIdSelection = New JalriZo.Label()
        Me.txtRequiredFirmwareVersions = New RenmeNia.DtTextBox()
        Me.lblRequiredFirmwareVersions = New JalriZo.Label()
        Me.lblDevicesNotSupportingMobileSecurity = New JalriZo.Label()
        Me.lblDisableCommunicationForNotSupportingMobileSecurity = New JalriZo.Label()
        Me.chkDisableCommunicationForNotSupportingMobileSecurity = New RenmeNia.DtCheckBox()
        Me.lblRequireMobileSecurity = New JalriZo.Label()
        Me.chkRequireMobileSecurity = New RenmeNia.DtCheckBox()
        Me.txtRequiredCwsiDtoVersions = New RenmeNia.DtTextBox()
        Me.lblRequiredCwsiDtoVersions = New JalriZo.Label()
        Me.lblMC6Family = New JalriZo.Label()
        Me.lblCWSI = New JalriZo.Label()
        Me.txtRequiredCwsiApiVersions = New RenmeNia.DtTextBox()
        Me.lblRequiredCwsiApiVersions = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'lblPWLength
        '
        Me.lblPWLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPWLength.AutoEllipsis = True
        Me.lblPWLength.BxParallelParentField = Me.txtPWLength
        Me.lblPWLength.BxPreviousField = Nothing
        Me.lblPWLength.Location = New System.Drawing.Point(20, 49)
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
        Me.txtPWLength.Location = New System.Drawing.Point(436, 49)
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
        Me.chkPassword.BxPreviousField = Me.lblPasswordCaptn
        Me.chkPassword.BxTableId = Nothing
        Me.chkPassword.BxUserHidable = False
        Me.chkPassword.Enabled = False
        Me.chkPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPassword.Location = New System.Drawing.Point(6, 29)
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
        Me.lblPassword.Location = New System.Drawing.Point(20, 29)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(480, 16)
        Me.lblPassword.TabIndex = 1
        Me.lblPassword.Text = "Password Required"
        '
        'lblPasswordCaptn
        '
        Me.lblPasswordCaptn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPasswordCaptn.AutoEllipsis = True
        Me.lblPasswordCaptn.BxParallelParentField = Nothing
        Me.lblPasswordCaptn.BxPreviousField = Nothing
        Me.lblPasswordCaptn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPasswordCaptn.Location = New System.Drawing.Point(3, 9)
        Me.lblPasswordCaptn.Name = "lblPasswordCaptn"
        Me.lblPasswordCaptn.Size = New System.Drawing.Size(498, 16)
        Me.lblPasswordCaptn.TabIndex = 57
        Me.lblPasswordCaptn.Text = "PASSWORD"
        '
        'lblPWChangePeriod
        '
        Me.lblPWChangePeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPWChangePeriod.AutoEllipsis = True
        Me.lblPWChangePeriod.BxParallelParentField = Me.txtPWChangePeriod
        Me.lblPWChangePeriod.BxPreviousField = Nothing
        Me.lblPWChangePeriod.Location = New System.Drawing.Point(20, 73)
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
        Me.txtPWChangePeriod.Location = New System.Drawing.Point(436, 73)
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
        Me.lblPWChangeWarnTime.Location = New System.Drawing.Point(20, 97)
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
        Me.txtPWChangeWarnTime.Location = New System.Drawing.Point(436, 97)
        Me.txtPWChangeWarnTime.MaxLength = 3
        Me.txtPWChangeWarnTime.Name = "txtPWChangeWarnTime"
        Me.txtPWChangeWarnTime.ReadOnly = True
        Me.txtPWChangeWarnTime.Size = New System.Drawing.Size(68, 20)
        Me.txtPWChangeWarnTime.TabIndex = 7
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
        Me.txtPWLifeCycle.Location = New System.Drawing.Point(436, 121)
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
        Me.lblPWLifeCycle.Location = New System.Drawing.Point(20, 121)
        Me.lblPWLifeCycle.Name = "lblPWLifeCycle"
        Me.lblPWLifeCycle.Size = New System.Drawing.Size(416, 16)
        Me.lblPWLifeCycle.TabIndex = 8
        Me.lblPWLifeCycle.Text = "Number of previous passwords not accepted"
        '
        'lblPasswordComplexity
        '
        Me.lblPasswordComplexity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPasswordComplexity.AutoEllipsis = True
        Me.lblPasswordComplexity.BxParallelParentField = Me.chkPasswordComplexity
        Me.lblPasswordComplexity.BxPreviousField = Nothing
        Me.lblPasswordComplexity.Location = New System.Drawing.Point(20, 169)
        Me.lblPasswordComplexity.Name = "lblPasswordComplexity"
        Me.lblPasswordComplexity.Size = New System.Drawing.Size(480, 16)
        Me.lblPasswordComplexity.TabIndex = 13
        Me.lblPasswordComplexity.Text = "Enforce Password Complexity"
        '
        'chkPasswordComplexity
        '
        Me.chkPasswordComplexity.BxFieldId = Nothing
        Me.chkPasswordComplexity.BxImportant = False
        Me.chkPasswordComplexity.BxLabelField = Me.lblPasswordComplexity
        Me.chkPasswordComplexity.BxParallelField = Nothing
        Me.chkPasswordComplexity.BxParallelParentField = Nothing
        Me.chkPasswordComplexity.BxPreviousField = Me.txtIllegalLoginAttempts
        Me.chkPasswordComplexity.BxTableId = Nothing
        Me.chkPasswordComplexity.BxUserHidable = False
        Me.chkPasswordComplexity.Enabled = False
        Me.chkPasswordComplexity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPasswordComplexity.Location = New System.Drawing.Point(6, 169)
        Me.chkPasswordComplexity.Name = "chkPasswordComplexity"
        Me.chkPasswordComplexity.Size = New System.Drawing.Size(16, 16)
        Me.chkPasswordComplexity.TabIndex = 12
        Me.chkPasswordComplexity.Text = "chkValidation"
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
        Me.txtIllegalLoginAttempts.BxPreviousField = Me.txtPWLifeCycle
        Me.txtIllegalLoginAttempts.BxTableId = Nothing
        Me.txtIllegalLoginAttempts.BxUserHidable = False
        Me.txtIllegalLoginAttempts.Enabled = False
        Me.txtIllegalLoginAttempts.Location = New System.Drawing.Point(436, 145)
        Me.txtIllegalLoginAttempts.MaxLength = 2
        Me.txtIllegalLoginAttempts.Name = "txtIllegalLoginAttempts"
        Me.txtIllegalLoginAttempts.ReadOnly = True
        Me.txtIllegalLoginAttempts.Size = New System.Drawing.Size(68, 20)
        Me.txtIllegalLoginAttempts.TabIndex = 11
        '
        'lblIllegalLoginAttempts
        '
        Me.lblIllegalLoginAttempts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIllegalLoginAttempts.AutoEllipsis = True
        Me.lblIllegalLoginAttempts.BxParallelParentField = Me.txtIllegalLoginAttempts
        Me.lblIllegalLoginAttempts.BxPreviousField = Nothing
        Me.lblIllegalLoginAttempts.Location = New System.Drawing.Point(20, 145)
        Me.lblIllegalLoginAttempts.Name = "lblIllegalLoginAttempts"
        Me.lblIllegalLoginAttempts.Size = New System.Drawing.Size(416, 16)
        Me.lblIllegalLoginAttempts.TabIndex = 10
        Me.lblIllegalLoginAttempts.Text = "Illegal Login Attempts"
        '
        'lblCalibration
        '
        Me.lblCalibration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalibration.AutoEllipsis = True
        Me.lblCalibration.BxParallelParentField = Nothing
        Me.lblCalibration.BxPreviousField = Nothing
        Me.lblCalibration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalibration.Location = New System.Drawing.Point(3, 192)
        Me.lblCalibration.Name = "lblCalibration"
        Me.lblCalibration.Size = New System.Drawing.Size(498, 16)
        Me.lblCalibration.TabIndex = 23
        Me.lblCalibration.Text = "CALIBRATION"
        '
        'cboFunctionalityRestrictions
        '
        Me.cboFunctionalityRestrictions.BackColor = System.Drawing.SystemColors.Window
        Me.cboFunctionalityRestrictions.BxEditable = False
        Me.cboFunctionalityRestrictions.BxFieldId = Nothing
        Me.cboFunctionalityRestrictions.BxImportant = False
        Me.cboFunctionalityRestrictions.BxItemAddNew = False
        Me.cboFunctionalityRestrictions.BxItemInFilterMode = False
        Me.cboFunctionalityRestrictions.BxItemNothing = False
        Me.cboFunctionalityRestrictions.BxLabelField = Me.lblFunctionalityRestrictions
        Me.cboFunctionalityRestrictions.BxListSource = Nothing
        Me.cboFunctionalityRestrictions.BxParallelField = Nothing
        Me.cboFunctionalityRestrictions.BxParallelParentField = Nothing
        Me.cboFunctionalityRestrictions.BxPreviousField = Me.chkDoNotAllowResultsDeleted
        Me.cboFunctionalityRestrictions.BxTableId = Nothing
        Me.cboFunctionalityRestrictions.BxUserHidable = False
        Me.cboFunctionalityRestrictions.DiscardUpdate = False
        Me.cboFunctionalityRestrictions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFunctionalityRestrictions.FormattingEnabled = True
        Me.cboFunctionalityRestrictions.Location = New System.Drawing.Point(6, 234)
        Me.cboFunctionalityRestrictions.Name = "cboFunctionalityRestrictions"
        Me.cboFunctionalityRestrictions.Size = New System.Drawing.Size(174, 21)
        Me.cboFunctionalityRestrictions.TabIndex = 51
        '
        'lblFunctionalityRestrictions
        '
        Me.lblFunctionalityRestrictions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFunctionalityRestrictions.AutoEllipsis = True
        Me.lblFunctionalityRestrictions.BxParallelParentField = Me.cboFunctionalityRestrictions
        Me.lblFunctionalityRestrictions.BxPreviousField = Nothing
        Me.lblFunctionalityRestrictions.Location = New System.Drawing.Point(186, 234)
        Me.lblFunctionalityRestrictions.Name = "lblFunctionalityRestrictions"
        Me.lblFunctionalityRestrictions.Size = New System.Drawing.Size(318, 18)
        Me.lblFunctionalityRestrictions.TabIndex = 52
        Me.lblFunctionalityRestrictions.Text = "Restrictions for undo and result deletion on mobile devices"
        '
        'chkDoNotAllowResultsDeleted
        '
        Me.chkDoNotAllowResultsDeleted.BxFieldId = Nothing
        Me.chkDoNotAllowResultsDeleted.BxImportant = False
        Me.chkDoNotAllowResultsDeleted.BxLabelField = Me.lblDoNotAllowResultsDeleted
        Me.chkDoNotAllowResultsDeleted.BxParallelField = Nothing
        Me.chkDoNotAllowResultsDeleted.BxParallelParentField = Nothing
        Me.chkDoNotAllowResultsDeleted.BxPreviousField = Nothing
        Me.chkDoNotAllowResultsDeleted.BxTableId = Nothing
        Me.chkDoNotAllowResultsDeleted.BxUserHidable = False
        Me.chkDoNotAllowResultsDeleted.Enabled = False
        Me.chkDoNotAllowResultsDeleted.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDoNotAllowResultsDeleted.Location = New System.Drawing.Point(6, 214)
        Me.chkDoNotAllowResultsDeleted.Name = "chkDoNotAllowResultsDeleted"
        Me.chkDoNotAllowResultsDeleted.Size = New System.Drawing.Size(16, 16)
        Me.chkDoNotAllowResultsDeleted.TabIndex = 55
        '
        'lblDoNotAllowResultsDeleted
        '
        Me.lblDoNotAllowResultsDeleted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDoNotAllowResultsDeleted.AutoEllipsis = True
        Me.lblDoNotAllowResultsDeleted.BxParallelParentField = Me.chkDoNotAllowResultsDeleted
        Me.lblDoNotAllowResultsDeleted.BxPreviousField = Nothing
        Me.lblDoNotAllowResultsDeleted.Location = New System.Drawing.Point(20, 214)
        Me.lblDoNotAllowResultsDeleted.Name = "lblDoNotAllowResultsDeleted"
        Me.lblDoNotAllowResultsDeleted.Size = New System.Drawing.Size(484, 16)
        Me.lblDoNotAllowResultsDeleted.TabIndex = 56
        Me.lblDoNotAllowResultsDeleted.Text = "Do not allow results to be deleted until all results are received for an instrumen" &
            "t"
        '
        'cboUserIdSelection
        '
        Me.cboUserIdSelection.BackColor = System.Drawing.SystemColors.Window
        Me.cboUserIdSelection.BxEditable = False
        Me.cboUserIdSelection.BxFieldId = Nothing
        Me.cboUserIdSelection.BxImportant = False
        Me.cboUserIdSelection.BxItemAddNew = False
        Me.cboUserIdSelection.BxItemInFilterMode = False
        Me.cboUserIdSelection.BxItemNothing = False
        Me.cboUserIdSelection.BxLabelField = Me.lblUserIdSelection
        Me.cboUserIdSelection.BxListSource = Nothing
        Me.cboUserIdSelection.BxParallelField = Nothing
        Me.cboUserIdSelection.BxParallelParentField = Nothing
        Me.cboUserIdSelection.BxPreviousField = Me.cboFunctionalityRestrictions
        Me.cboUserIdSelection.BxTableId = Nothing
        Me.cboUserIdSelection.BxUserHidable = False
        Me.cboUserIdSelection.DiscardUpdate = False
        Me.cboUserIdSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserIdSelection.FormattingEnabled = True
        Me.cboUserIdSelection.Location = New System.Drawing.Point(6, 259)
        Me.cboUserIdSelection.Name = "cboUserIdSelection"
        Me.cboUserIdSelection.Size = New System.Drawing.Size(174, 21)
        Me.cboUserIdSelection.TabIndex = 53
        '
        'lblUserIdSelection
        '
        Me.lblUserIdSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserIdSelection.AutoEllipsis = True
        Me.lblUserIdSelection.BxParallelParentField = Me.cboUserIdSelection
        Me.lblUserIdSelection.BxPreviousField = Nothing
        Me.lblUserIdSelection.Location = New System.Drawing.Point(186, 259)
        Me.lblUserIdSelection.Name = "lblUserIdSelection"
        Me.lblUserIdSelection.Size = New System.Drawing.Size(318, 18)
        Me.lblUserIdSelection.TabIndex = 54
        Me.lblUserIdSelection.Text = "User ID selection"
        '
        'txtRequiredFirmwareVersions
        '
        Me.txtRequiredFirmwareVersions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRequiredFirmwareVersions.BackColor = System.Drawing.SystemColors.Window
        Me.txtRequiredFirmwareVersions.BxDblClickNotepad = False
        Me.txtRequiredFirmwareVersions.BxFieldId = Nothing
        Me.txtRequiredFirmwareVersions.BxImportant = False
        Me.txtRequiredFirmwareVersions.BxLabelField = Me.lblRequiredFirmwareVersions
        Me.txtRequiredFirmwareVersions.BxParallelField = Nothing
        Me.txtRequiredFirmwareVersions.BxParallelParentField = Nothing
        Me.txtRequiredFirmwareVersions.BxPreviousField = Nothing
        Me.txtRequiredFirmwareVersions.BxTableId = Nothing
        Me.txtRequiredFirmwareVersions.BxUserHidable = False
        Me.txtRequiredFirmwareVersions.Enabled = False
        Me.txtRequiredFirmwareVersions.Location = New System.Drawing.Point(341, 315)
        Me.txtRequiredFirmwareVersions.MaxLength = 128
        Me.txtRequiredFirmwareVersions.Name = "txtRequiredFirmwareVersions"
        Me.txtRequiredFirmwareVersions.ReadOnly = True
        Me.txtRequiredFirmwareVersions.Size = New System.Drawing.Size(163, 20)
        Me.txtRequiredFirmwareVersions.TabIndex = 61
        '
        'lblRequiredFirmwareVersions
        '
        Me.lblRequiredFirmwareVersions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRequiredFirmwareVersions.AutoEllipsis = True
        Me.lblRequiredFirmwareVersions.BxParallelParentField = Me.txtRequiredFirmwareVersions
        Me.lblRequiredFirmwareVersions.BxPreviousField = Nothing
        Me.lblRequiredFirmwareVersions.Location = New System.Drawing.Point(3, 315)
        Me.lblRequiredFirmwareVersions.Name = "lblRequiredFirmwareVersions"
        Me.lblRequiredFirmwareVersions.Size = New System.Drawing.Size(340, 20)
        Me.lblRequiredFirmwareVersions.TabIndex = 60
        Me.lblRequiredFirmwareVersions.Text = "Required firmware versions (for example 1.70; 1.80)"
        '
        'lblDevicesNotSupportingMobileSecurity
        '
        Me.lblDevicesNotSupportingMobileSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDevicesNotSupportingMobileSecurity.AutoEllipsis = True
        Me.lblDevicesNotSupportingMobileSecurity.BxParallelParentField = Nothing
        Me.lblDevicesNotSupportingMobileSecurity.BxPreviousField = Nothing
        Me.lblDevicesNotSupportingMobileSecurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevicesNotSupportingMobileSecurity.Location = New System.Drawing.Point(3, 363)
        Me.lblDevicesNotSupportingMobileSecurity.Name = "lblDevicesNotSupportingMobileSecurity"
        Me.lblDevicesNotSupportingMobileSecurity.Size = New System.Drawing.Size(498, 16)
        Me.lblDevicesNotSupportingMobileSecurity.TabIndex = 62
        Me.lblDevicesNotSupportingMobileSecurity.Text = "DEVICES NOT SUPPORTING MOBILE SECURITY"
        '
        'lblDisableCommunicationForNotSupportingMobileSecurity
        '
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.AutoEllipsis = True
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.BxParallelParentField = Me.chkDisableCommunicationForNotSupportingMobileSecurity
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.BxPreviousField = Nothing
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.Location = New System.Drawing.Point(20, 384)
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.Name = "lblDisableCommunicationForNotSupportingMobileSecurity"
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.Size = New System.Drawing.Size(480, 16)
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.TabIndex = 64
        Me.lblDisableCommunicationForNotSupportingMobileSecurity.Text = "Disable communication"
        '
        'chkDisableCommunicationForNotSupportingMobileSecurity
        '
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxFieldId = Nothing
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxImportant = False
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxLabelField = Me.lblDisableCommunicationForNotSupportingMobileSecurity
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxParallelField = Nothing
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxParallelParentField = Nothing
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxPreviousField = Nothing
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxTableId = Nothing
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.BxUserHidable = False
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.Enabled = False
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.Location = New System.Drawing.Point(6, 385)
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.Name = "chkDisableCommunicationForNotSupportingMobileSecurity"
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.Size = New System.Drawing.Size(16, 16)
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.TabIndex = 63
        Me.chkDisableCommunicationForNotSupportingMobileSecurity.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lblRequireMobileSecurity
        '
        Me.lblRequireMobileSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRequireMobileSecurity.AutoEllipsis = True
        Me.lblRequireMobileSecurity.BxParallelParentField = Me.chkRequireMobileSecurity
        Me.lblRequireMobileSecurity.BxPreviousField = Nothing
        Me.lblRequireMobileSecurity.Location = New System.Drawing.Point(20, 338)
        Me.lblRequireMobileSecurity.Name = "lblRequireMobileSecurity"
        Me.lblRequireMobileSecurity.Size = New System.Drawing.Size(480, 16)
        Me.lblRequireMobileSecurity.TabIndex = 66
        Me.lblRequireMobileSecurity.Text = "Require mobile security option"
        '
        'chkRequireMobileSecurity
        '
        Me.chkRequireMobileSecurity.BxFieldId = Nothing
        Me.chkRequireMobileSecurity.BxImportant = False
        Me.chkRequireMobileSecurity.BxLabelField = Me.lblRequireMobileSecurity
        Me.chkRequireMobileSecurity.BxParallelField = Nothing
        Me.chkRequireMobileSecurity.BxParallelParentField = Nothing
        Me.chkRequireMobileSecurity.BxPreviousField = Nothing
        Me.chkRequireMobileSecurity.BxTableId = Nothing
        Me.chkRequireMobileSecurity.BxUserHidable = False
        Me.chkRequireMobileSecurity.Enabled = False
        Me.chkRequireMobileSecurity.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRequireMobileSecurity.Location = New System.Drawing.Point(6, 338)
        Me.chkRequireMobileSecurity.Name = "chkRequireMobileSecurity"
        Me.chkRequireMobileSecurity.Size = New System.Drawing.Size(16, 16)
        Me.chkRequireMobileSecurity.TabIndex = 65
        Me.chkRequireMobileSecurity.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'txtRequiredCwsiDtoVersions
        '
        Me.txtRequiredCwsiDtoVersions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRequiredCwsiDtoVersions.BackColor = System.Drawing.SystemColors.Window
        Me.txtRequiredCwsiDtoVersions.BxDblClickNotepad = False
        Me.txtRequiredCwsiDtoVersions.BxFieldId = Nothing
        Me.txtRequiredCwsiDtoVersions.BxImportant = False
        Me.txtRequiredCwsiDtoVersions.BxLabelField = Me.lblRequiredCwsiDtoVersions
        Me.txtRequiredCwsiDtoVersions.BxParallelField = Nothing
        Me.txtRequiredCwsiDtoVersions.BxParallelParentField = Nothing
        Me.txtRequiredCwsiDtoVersions.BxPreviousField = Nothing
        Me.txtRequiredCwsiDtoVersions.BxTableId = Nothing
        Me.txtRequiredCwsiDtoVersions.BxUserHidable = False
        Me.txtRequiredCwsiDtoVersions.Enabled = False
        Me.txtRequiredCwsiDtoVersions.Location = New System.Drawing.Point(341, 440)
        Me.txtRequiredCwsiDtoVersions.MaxLength = 128
        Me.txtRequiredCwsiDtoVersions.Name = "txtRequiredCwsiDtoVersions"
        Me.txtRequiredCwsiDtoVersions.ReadOnly = True
        Me.txtRequiredCwsiDtoVersions.Size = New System.Drawing.Size(163, 20)
        Me.txtRequiredCwsiDtoVersions.TabIndex = 68
        '
        'lblRequiredCwsiDtoVersions
        '
        Me.lblRequiredCwsiDtoVersions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRequiredCwsiDtoVersions.AutoEllipsis = True
        Me.lblRequiredCwsiDtoVersions.BxParallelParentField = Me.txtRequiredCwsiDtoVersions
        Me.lblRequiredCwsiDtoVersions.BxPreviousField = Nothing
        Me.lblRequiredCwsiDtoVersions.Location = New System.Drawing.Point(3, 440)
        Me.lblRequiredCwsiDtoVersions.Name = "lblRequiredCwsiDtoVersions"
        Me.lblRequiredCwsiDtoVersions.Size = New System.Drawing.Size(340, 20)
        Me.lblRequiredCwsiDtoVersions.TabIndex = 67
        Me.lblRequiredCwsiDtoVersions.Text = "Required DTO version (for example 2.3; 2.4)"
        '
        'lblMC6Family
        '
        Me.lblMC6Family.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMC6Family.AutoEllipsis = True
        Me.lblMC6Family.BxParallelParentField = Nothing
        Me.lblMC6Family.BxPreviousField = Nothing
        Me.lblMC6Family.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMC6Family.Location = New System.Drawing.Point(3, 296)
        Me.lblMC6Family.Name = "lblMC6Family"
        Me.lblMC6Family.Size = New System.Drawing.Size(498, 16)
        Me.lblMC6Family.TabIndex = 59
        Me.lblMC6Family.Text = "MC6 FAMILY CALIBRATORS"
        '
        'lblCWSI
        '
        Me.lblCWSI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCWSI.AutoEllipsis = True
        Me.lblCWSI.BxParallelParentField = Nothing
        Me.lblCWSI.BxPreviousField = Nothing
        Me.lblCWSI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCWSI.Location = New System.Drawing.Point(2, 419)
        Me.lblCWSI.Name = "lblCWSI"
        Me.lblCWSI.Size = New System.Drawing.Size(498, 16)
        Me.lblCWSI.TabIndex = 69
        Me.lblCWSI.Text = "CWSI - Calibrator Web Service Interface"
        '
        'txtRequiredCwsiApiVersions
        '
        Me.txtRequiredCwsiApiVersions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRequiredCwsiApiVersions.BackColor = System.Drawing.SystemColors.Window
        Me.txtRequiredCwsiApiVersions.BxDblClickNotepad = False
        Me.txtRequiredCwsiApiVersions.BxFieldId = Nothing
        Me.txtRequiredCwsiApiVersions.BxImportant = False
        Me.txtRequiredCwsiApiVersions.BxLabelField = Me.lblRequiredCwsiApiVersions
        Me.txtRequiredCwsiApiVersions.BxParallelField = Nothing
        Me.txtRequiredCwsiApiVersions.BxParallelParentField = Nothing
        Me.txtRequiredCwsiApiVersions.BxPreviousField = Nothing
        Me.txtRequiredCwsiApiVersions.BxTableId = Nothing
        Me.txtRequiredCwsiApiVersions.BxUserHidable = False
        Me.txtRequiredCwsiApiVersions.Enabled = False
        Me.txtRequiredCwsiApiVersions.Location = New System.Drawing.Point(341, 465)
        Me.txtRequiredCwsiApiVersions.MaxLength = 128
        Me.txtRequiredCwsiApiVersions.Name = "txtRequiredCwsiApiVersions"
        Me.txtRequiredCwsiApiVersions.ReadOnly = True
        Me.txtRequiredCwsiApiVersions.Size = New System.Drawing.Size(163, 20)
        Me.txtRequiredCwsiApiVersions.TabIndex = 71
        '
        'lblRequiredCwsiApiVersions
        '
        Me.lblRequiredCwsiApiVersions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRequiredCwsiApiVersions.AutoEllipsis = True
        Me.lblRequiredCwsiApiVersions.BxParallelParentField = Me.txtRequiredCwsiApiVersions
        Me.lblRequiredCwsiApiVersions.BxPreviousField = Nothing
        Me.lblRequiredCwsiApiVersions.Location = New System.Drawing.Point(3, 465)
        Me.lblRequiredCwsiApiVersions.Name = "lblRequiredCwsiApiVersions"
        Me.lblRequiredCwsiApiVersions.Size = New System.Drawing.Size(340, 20)
        Me.lblRequiredCwsiApiVersions.TabIndex = 70
        Me.lblRequiredCwsiApiVersions.Text = "Required API version (for example 1; 2)"
        '
        'OptMobileSecurityView
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.txtRequiredCwsiApiVersions)
        Me.Controls.Add(Me.lblRequiredCwsiApiVersions)
        Me.Controls.Add(Me.lblCWSI)
        Me.Controls.Add(Me.txtRequiredCwsiDtoVersions)
        Me.Controls.Add(Me.lblRequiredCwsiDtoVersions)
        Me.Controls.Add(Me.lblRequireMobileSecurity)
        Me.Controls.Add(Me.chkRequireMobileSecurity)
        Me.Controls.Add(Me.lblDisableCommunicationForNotSupportingMobileSecurity)
        Me.Controls.Add(Me.chkDisableCommunicationForNotSupportingMobileSecurity)
        Me.Controls.Add(Me.lblDevicesNotSupportingMobileSecurity)
        Me.Controls.Add(Me.txtRequiredFirmwareVersions)
        Me.Controls.Add(Me.lblRequiredFirmwareVersions)
        Me.Controls.Add(Me.lblMC6Family)
        Me.Controls.Add(Me.lblPasswordCaptn)
        Me.Controls.Add(Me.lblDoNotAllowResultsDeleted)
        Me.Controls.Add(Me.chkDoNotAllowResultsDeleted)
        Me.Controls.Add(Me.cboUserIdSelection)
        Me.Controls.Add(Me.lblUserIdSelection)
        Me.Controls.Add(Me.cboFunctionalityRestrictions)
        Me.Controls.Add(Me.lblFunctionalityRestrictions)
        Me.Controls.Add(Me.lblCalibration)
        Me.Controls.Add(Me.txtIllegalLoginAttempts)
        Me.Controls.Add(Me.lblIllegalLoginAttempts)
        Me.Controls.Add(Me.lblPasswordComplexity)
        Me.Controls.Add(Me.chkPasswordComplexity)
        Me.Controls.Add(Me.txtPWLifeCycle)
        Me.Controls.Add(Me.lblPWLifeCycle)
        Me.Controls.Add(Me.txtPWChangeWarnTime)
        Me.Controls.Add(Me.lblPWChangeWarnTime)
        Me.Controls.Add(Me.txtPWChangePeriod)
        Me.Controls.Add(Me.lblPWChangePeriod)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.chkPassword)
        Me.Controls.Add(Me.lblPWLength)
        Me.Controls.Add(Me.txtPWLength)
        Me.Name = "OptMobileSecurityView"
        Me.Size = New System.Drawing.Size(516, 493)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
