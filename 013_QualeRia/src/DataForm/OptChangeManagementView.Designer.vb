Namespace DataForm
Partial Class OptChangeManagementView
    Inherits RenmeNia.DtViewBase

    'Control overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            Me.UnitList1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkEnabled = New RenmeNia.DtCheckBox
        Me.lblEnabled = New JalriZo.Label
        Me.lblReviewPeriod = New JalriZo.Label
        Me.txtReviewPeriod = New RenmeNia.DtTextBox
        Me.cboReviewPeriodUnit = New RenmeNia.DtComboBox
        Me.UnitList1 = New BrideLia.DataAware.UnitList
        Me.lblAskDescription = New JalriZo.Label
        Me.chkAskDescription = New RenmeNia.DtCheckBox
        Me.lblReviewDueDate = New JalriZo.Label
        Me.DtReviewDueDate = New AlmeTor.DateControl
        Me.lblDtLastReviewDate = New RenmeNia.DtLabel
        Me.lblLastReviewDate = New JalriZo.Label
        Me.chkReviewInform = New RenmeNia.DtCheckBox
        Me.lblReviewInform = New JalriZo.Label
        Me.lblATTimeFormat = New JalriZo.Label
        Me.lblElectronicSignature = New JalriZo.Label
        Me.chkElectronicSignature = New RenmeNia.DtCheckBox
        Me.cboAuditTrailTimeFormat = New RenmeNia.DtComboBox
        Me.lblUseElecsignAsCalBy = New JalriZo.Label
        Me.chkUseElecsigAsCalby = New RenmeNia.DtCheckBox
        Me.lblNotApprovedDeny = New JalriZo.Label
        Me.chkNotApprovedDeny = New RenmeNia.DtCheckBox
        Me.lblOwnSignApprovalDeny = New JalriZo.Label
        Me.chkOwnSignApprovalDeny = New RenmeNia.DtCheckBox
        Me.SuspendLayout()
        '
        'chkEnabled
        '
        Me.chkEnabled.BxFieldId = Nothing
        Me.chkEnabled.BxImportant = False
        Me.chkEnabled.BxLabelField = Me.lblEnabled
        Me.chkEnabled.BxParallelField = Nothing
        Me.chkEnabled.BxParallelParentField = Nothing
        Me.chkEnabled.BxPreviousField = Nothing
        Me.chkEnabled.BxTableId = Nothing
        Me.chkEnabled.BxUserHidable = False
        Me.chkEnabled.Enabled = False
        Me.chkEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEnabled.Location = New System.Drawing.Point(10, 8)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(16, 16)
        Me.chkEnabled.TabIndex = 0
        Me.chkEnabled.Text = "chkValidation"
        '
        'lblEnabled
        '
        Me.lblEnabled.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEnabled.AutoEllipsis = True
        Me.lblEnabled.BxParallelParentField = Me.chkEnabled
        Me.lblEnabled.BxPreviousField = Nothing
        Me.lblEnabled.Location = New System.Drawing.Point(24, 8)
        Me.lblEnabled.Name = "lblEnabled"
        Me.lblEnabled.Size = New System.Drawing.Size(480, 16)
        Me.lblEnabled.TabIndex = 1
        Me.lblEnabled.Text = "Audit Trail Enabled"
        '
        'lblReviewPeriod
        '
        Me.lblReviewPeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReviewPeriod.AutoEllipsis = True
        Me.lblReviewPeriod.BxParallelParentField = Me.txtReviewPeriod
        Me.lblReviewPeriod.BxPreviousField = Nothing
        Me.lblReviewPeriod.Location = New System.Drawing.Point(24, 48)
        Me.lblReviewPeriod.Name = "lblReviewPeriod"
        Me.lblReviewPeriod.Size = New System.Drawing.Size(249, 16)
        Me.lblReviewPeriod.TabIndex = 4
        Me.lblReviewPeriod.Text = "Audit Trail review interval "
        '
        'txtReviewPeriod
        '
        Me.txtReviewPeriod.BackColor = System.Drawing.SystemColors.Window
        Me.txtReviewPeriod.BxDblClickNotepad = False
        Me.txtReviewPeriod.BxFieldId = Nothing
        Me.txtReviewPeriod.BxImportant = False
        Me.txtReviewPeriod.BxLabelField = Me.lblReviewPeriod
        Me.txtReviewPeriod.BxParallelField = Nothing
        Me.txtReviewPeriod.BxParallelParentField = Me.cboReviewPeriodUnit
        Me.txtReviewPeriod.BxPreviousField = Me.chkAskDescription
        Me.txtReviewPeriod.BxTableId = Nothing
        Me.txtReviewPeriod.BxUserHidable = False
        Me.txtReviewPeriod.Enabled = False
        Me.txtReviewPeriod.Location = New System.Drawing.Point(279, 48)
        Me.txtReviewPeriod.Name = "txtReviewPeriod"
        Me.txtReviewPeriod.ReadOnly = True
        Me.txtReviewPeriod.Size = New System.Drawing.Size(80, 20)
        Me.txtReviewPeriod.TabIndex = 5
        '
        'cboReviewPeriodUnit
        '
        Me.cboReviewPeriodUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReviewPeriodUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboReviewPeriodUnit.BxEditable = False
        Me.cboReviewPeriodUnit.BxFieldId = "INTERVALUNITCODE"
        Me.cboReviewPeriodUnit.BxImportant = False
        Me.cboReviewPeriodUnit.BxItemAddNew = False
        Me.cboReviewPeriodUnit.BxItemInFilterMode = False
        Me.cboReviewPeriodUnit.BxItemNothing = False
        Me.cboReviewPeriodUnit.BxLabelField = Nothing
        Me.cboReviewPeriodUnit.BxListSource = Me.UnitList1
        Me.cboReviewPeriodUnit.BxParallelField = Me.txtReviewPeriod
        Me.cboReviewPeriodUnit.BxParallelParentField = Nothing
        Me.cboReviewPeriodUnit.BxPreviousField = Me.lblAskDescription
        Me.cboReviewPeriodUnit.BxTableId = "SETTINGS"
        Me.cboReviewPeriodUnit.BxUserHidable = False
        Me.cboReviewPeriodUnit.DiscardUpdate = False
        Me.cboReviewPeriodUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReviewPeriodUnit.Enabled = False
        Me.cboReviewPeriodUnit.ItemHeight = 13
        Me.cboReviewPeriodUnit.Location = New System.Drawing.Point(365, 48)
        Me.cboReviewPeriodUnit.Name = "cboReviewPeriodUnit"
        Me.cboReviewPeriodUnit.Size = New System.Drawing.Size(139, 21)
        Me.cboReviewPeriodUnit.TabIndex = 6
        '
        'UnitList1
        '
        Me.UnitList1.Quantity = CType(-5, ValtaRa.Constants.Quantities)
        Me.UnitList1.QuantityCode = -5
        Me.UnitList1.Session = Nothing
        Me.UnitList1.SourceDataChangedTimeStamp = New Date(2005, 4, 1, 8, 30, 15, 774)
        '
        'lblAskDescription
        '
        Me.lblAskDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAskDescription.AutoEllipsis = True
        Me.lblAskDescription.BxParallelParentField = Me.chkAskDescription
        Me.lblAskDescription.BxPreviousField = Nothing
        Me.lblAskDescription.Location = New System.Drawing.Point(24, 28)
        Me.lblAskDescription.Name = "lblAskDescription"
        Me.lblAskDescription.Size = New System.Drawing.Size(480, 16)
        Me.lblAskDescription.TabIndex = 3
        Me.lblAskDescription.Text = "Ask description for database changes"
        '
        'chkAskDescription
        '
        Me.chkAskDescription.BxFieldId = Nothing
        Me.chkAskDescription.BxImportant = False
        Me.chkAskDescription.BxLabelField = Me.lblAskDescription
        Me.chkAskDescription.BxParallelField = Nothing
        Me.chkAskDescription.BxParallelParentField = Nothing
        Me.chkAskDescription.BxPreviousField = Me.chkEnabled
        Me.chkAskDescription.BxTableId = Nothing
        Me.chkAskDescription.BxUserHidable = False
        Me.chkAskDescription.Enabled = False
        Me.chkAskDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAskDescription.Location = New System.Drawing.Point(10, 28)
        Me.chkAskDescription.Name = "chkAskDescription"
        Me.chkAskDescription.Size = New System.Drawing.Size(16, 16)
        Me.chkAskDescription.TabIndex = 2
        Me.chkAskDescription.Text = "chkAskDescription"
        '
        'lblReviewDueDate
        '
        Me.lblReviewDueDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReviewDueDate.AutoEllipsis = True
        Me.lblReviewDueDate.BxParallelParentField = Me.DtReviewDueDate
        Me.lblReviewDueDate.BxPreviousField = Nothing
        Me.lblReviewDueDate.Location = New System.Drawing.Point(24, 92)
        Me.lblReviewDueDate.Name = "lblReviewDueDate"
        Me.lblReviewDueDate.Size = New System.Drawing.Size(249, 16)
        Me.lblReviewDueDate.TabIndex = 9
        Me.lblReviewDueDate.Text = "Review Due Date"
        '
        'DtReviewDueDate
        '
        Me.DtReviewDueDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtReviewDueDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtReviewDueDate.BxLabelField = Me.lblReviewDueDate
        Me.DtReviewDueDate.BxParallelField = Nothing
        Me.DtReviewDueDate.BxParallelParentField = Nothing
        Me.DtReviewDueDate.BxPreviousField = Me.lblDtLastReviewDate
        Me.DtReviewDueDate.EditEnabled = True
        Me.DtReviewDueDate.Location = New System.Drawing.Point(279, 92)
        Me.DtReviewDueDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtReviewDueDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtReviewDueDate.Name = "DtReviewDueDate"
        Me.DtReviewDueDate.Size = New System.Drawing.Size(225, 20)
        Me.DtReviewDueDate.TabIndex = 10
        '
        'lblDtLastReviewDate
        '
        Me.lblDtLastReviewDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDtLastReviewDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblDtLastReviewDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtLastReviewDate.BxFieldId = ""
        Me.lblDtLastReviewDate.BxLabelField = Me.lblLastReviewDate
        Me.lblDtLastReviewDate.BxParallelField = Nothing
        Me.lblDtLastReviewDate.BxParallelParentField = Nothing
        Me.lblDtLastReviewDate.BxPreviousField = Me.txtReviewPeriod
        Me.lblDtLastReviewDate.BxTableId = ""
        Me.lblDtLastReviewDate.Enabled = False
        Me.lblDtLastReviewDate.Location = New System.Drawing.Point(279, 72)
        Me.lblDtLastReviewDate.Multiline = True
        Me.lblDtLastReviewDate.Name = "lblDtLastReviewDate"
        Me.lblDtLastReviewDate.ReadOnly = True
        Me.lblDtLastReviewDate.Size = New System.Drawing.Size(225, 16)
        Me.lblDtLastReviewDate.TabIndex = 8
        Me.lblDtLastReviewDate.TabStop = False
        Me.lblDtLastReviewDate.WordWrap = False
        '
        'lblLastReviewDate
        '
        Me.lblLastReviewDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastReviewDate.AutoEllipsis = True
        Me.lblLastReviewDate.BxParallelParentField = Me.lblDtLastReviewDate
        Me.lblLastReviewDate.BxPreviousField = Nothing
        Me.lblLastReviewDate.Location = New System.Drawing.Point(24, 72)
        Me.lblLastReviewDate.Name = "lblLastReviewDate"
        Me.lblLastReviewDate.Size = New System.Drawing.Size(249, 16)
        Me.lblLastReviewDate.TabIndex = 7
        Me.lblLastReviewDate.Text = "Audit Trail reviewed on"
        '
        'chkReviewInform
        '
        Me.chkReviewInform.BxFieldId = Nothing
        Me.chkReviewInform.BxImportant = False
        Me.chkReviewInform.BxLabelField = Me.lblReviewInform
        Me.chkReviewInform.BxParallelField = Nothing
        Me.chkReviewInform.BxParallelParentField = Nothing
        Me.chkReviewInform.BxPreviousField = Me.DtReviewDueDate
        Me.chkReviewInform.BxTableId = Nothing
        Me.chkReviewInform.BxUserHidable = False
        Me.chkReviewInform.Enabled = False
        Me.chkReviewInform.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkReviewInform.Location = New System.Drawing.Point(10, 116)
        Me.chkReviewInform.Name = "chkReviewInform"
        Me.chkReviewInform.Size = New System.Drawing.Size(16, 16)
        Me.chkReviewInform.TabIndex = 11
        Me.chkReviewInform.Text = "DtCheckBox1"
        '
        'lblReviewInform
        '
        Me.lblReviewInform.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReviewInform.AutoEllipsis = True
        Me.lblReviewInform.BxParallelParentField = Me.chkReviewInform
        Me.lblReviewInform.BxPreviousField = Nothing
        Me.lblReviewInform.Location = New System.Drawing.Point(24, 116)
        Me.lblReviewInform.Name = "lblReviewInform"
        Me.lblReviewInform.Size = New System.Drawing.Size(480, 16)
        Me.lblReviewInform.TabIndex = 12
        Me.lblReviewInform.Text = "Inform Audit Trail Review overdue"
        '
        'lblATTimeFormat
        '
        Me.lblATTimeFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblATTimeFormat.AutoEllipsis = True
        Me.lblATTimeFormat.BxParallelParentField = Nothing
        Me.lblATTimeFormat.BxPreviousField = Me.chkReviewInform
        Me.lblATTimeFormat.Location = New System.Drawing.Point(10, 136)
        Me.lblATTimeFormat.Name = "lblATTimeFormat"
        Me.lblATTimeFormat.Size = New System.Drawing.Size(494, 16)
        Me.lblATTimeFormat.TabIndex = 13
        Me.lblATTimeFormat.Text = "Audit Trail time format"
        '
        'lblElectronicSignature
        '
        Me.lblElectronicSignature.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblElectronicSignature.AutoEllipsis = True
        Me.lblElectronicSignature.BxParallelParentField = Me.chkElectronicSignature
        Me.lblElectronicSignature.BxPreviousField = Nothing
        Me.lblElectronicSignature.Location = New System.Drawing.Point(24, 181)
        Me.lblElectronicSignature.Name = "lblElectronicSignature"
        Me.lblElectronicSignature.Size = New System.Drawing.Size(480, 16)
        Me.lblElectronicSignature.TabIndex = 16
        Me.lblElectronicSignature.Text = "Electronic Signature"
        '
        'chkElectronicSignature
        '
        Me.chkElectronicSignature.BxFieldId = Nothing
        Me.chkElectronicSignature.BxImportant = False
        Me.chkElectronicSignature.BxLabelField = Me.lblElectronicSignature
        Me.chkElectronicSignature.BxParallelField = Nothing
        Me.chkElectronicSignature.BxParallelParentField = Nothing
        Me.chkElectronicSignature.BxPreviousField = Me.cboAuditTrailTimeFormat
        Me.chkElectronicSignature.BxTableId = Nothing
        Me.chkElectronicSignature.BxUserHidable = False
        Me.chkElectronicSignature.Enabled = False
        Me.chkElectronicSignature.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkElectronicSignature.Location = New System.Drawing.Point(10, 181)
        Me.chkElectronicSignature.Name = "chkElectronicSignature"
        Me.chkElectronicSignature.Size = New System.Drawing.Size(16, 16)
        Me.chkElectronicSignature.TabIndex = 15
        Me.chkElectronicSignature.Text = "chkValidation"
        '
        'cboAuditTrailTimeFormat
        '
        Me.cboAuditTrailTimeFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAuditTrailTimeFormat.BackColor = System.Drawing.SystemColors.Window
        Me.cboAuditTrailTimeFormat.BxEditable = False
        Me.cboAuditTrailTimeFormat.BxFieldId = Nothing
        Me.cboAuditTrailTimeFormat.BxImportant = False
        Me.cboAuditTrailTimeFormat.BxItemAddNew = False
        Me.cboAuditTrailTimeFormat.BxItemInFilterMode = False
        Me.cboAuditTrailTimeFormat.BxItemNothing = False
        Me.cboAuditTrailTimeFormat.BxLabelField = Nothing
        Me.cboAuditTrailTimeFormat.BxListSource = Nothing
        Me.cboAuditTrailTimeFormat.BxParallelField = Nothing
        Me.cboAuditTrailTimeFormat.BxParallelParentField = Nothing
        Me.cboAuditTrailTimeFormat.BxPreviousField = Me.lblATTimeFormat
        Me.cboAuditTrailTimeFormat.BxTableId = Nothing
        Me.cboAuditTrailTimeFormat.BxUserHidable = False
        Me.cboAuditTrailTimeFormat.DiscardUpdate = False
        Me.cboAuditTrailTimeFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAuditTrailTimeFormat.FormattingEnabled = True
        Me.cboAuditTrailTimeFormat.Location = New System.Drawing.Point(10, 156)
        Me.cboAuditTrailTimeFormat.Name = "cboAuditTrailTimeFormat"
        Me.cboAuditTrailTimeFormat.Size = New System.Drawing.Size(494, 21)
        Me.cboAuditTrailTimeFormat.TabIndex = 14
        '
        'lblUseElecsignAsCalBy
        '
        Me.lblUseElecsignAsCalBy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUseElecsignAsCalBy.AutoEllipsis = True
        Me.lblUseElecsignAsCalBy.BxParallelParentField = Me.chkUseElecsigAsCalby
        Me.lblUseElecsignAsCalBy.BxPreviousField = Nothing
        Me.lblUseElecsignAsCalBy.Location = New System.Drawing.Point(24, 201)
        Me.lblUseElecsignAsCalBy.Name = "lblUseElecsignAsCalBy"
        Me.lblUseElecsignAsCalBy.Size = New System.Drawing.Size(480, 16)
        Me.lblUseElecsignAsCalBy.TabIndex = 18
        Me.lblUseElecsignAsCalBy.Text = "Use Electronic Signature ID as Calibrated By ID"
        '
        'chkUseElecsigAsCalby
        '
        Me.chkUseElecsigAsCalby.BxFieldId = Nothing
        Me.chkUseElecsigAsCalby.BxImportant = False
        Me.chkUseElecsigAsCalby.BxLabelField = Me.lblUseElecsignAsCalBy
        Me.chkUseElecsigAsCalby.BxParallelField = Nothing
        Me.chkUseElecsigAsCalby.BxParallelParentField = Nothing
        Me.chkUseElecsigAsCalby.BxPreviousField = Me.chkElectronicSignature
        Me.chkUseElecsigAsCalby.BxTableId = Nothing
        Me.chkUseElecsigAsCalby.BxUserHidable = False
        Me.chkUseElecsigAsCalby.Enabled = False
        Me.chkUseElecsigAsCalby.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUseElecsigAsCalby.Location = New System.Drawing.Point(10, 201)
        Me.chkUseElecsigAsCalby.Name = "chkUseElecsigAsCalby"
        Me.chkUseElecsigAsCalby.Size = New System.Drawing.Size(16, 16)
        Me.chkUseElecsigAsCalby.TabIndex = 17
        '
        'lblNotApprovedDeny
        '
        Me.lblNotApprovedDeny.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotApprovedDeny.AutoEllipsis = True
        Me.lblNotApprovedDeny.BxParallelParentField = Me.chkNotApprovedDeny
        Me.lblNotApprovedDeny.BxPreviousField = Nothing
        Me.lblNotApprovedDeny.Location = New System.Drawing.Point(24, 221)
        Me.lblNotApprovedDeny.Name = "lblNotApprovedDeny"
        Me.lblNotApprovedDeny.Size = New System.Drawing.Size(480, 16)
        Me.lblNotApprovedDeny.TabIndex = 20
        Me.lblNotApprovedDeny.Text = "Deny calibration of not approved instruments"
        '
        'chkNotApprovedDeny
        '
        Me.chkNotApprovedDeny.BxFieldId = Nothing
        Me.chkNotApprovedDeny.BxImportant = False
        Me.chkNotApprovedDeny.BxLabelField = Me.lblNotApprovedDeny
        Me.chkNotApprovedDeny.BxParallelField = Nothing
        Me.chkNotApprovedDeny.BxParallelParentField = Nothing
        Me.chkNotApprovedDeny.BxPreviousField = Me.chkUseElecsigAsCalby
        Me.chkNotApprovedDeny.BxTableId = Nothing
        Me.chkNotApprovedDeny.BxUserHidable = False
        Me.chkNotApprovedDeny.Enabled = False
        Me.chkNotApprovedDeny.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNotApprovedDeny.Location = New System.Drawing.Point(10, 221)
        Me.chkNotApprovedDeny.Name = "chkNotApprovedDeny"
        Me.chkNotApprovedDeny.Size = New System.Drawing.Size(16, 16)
        Me.chkNotApprovedDeny.TabIndex = 19
        '
        'lblOwnSignApprovalDeny
        '
        Me.lblOwnSignApprovalDeny.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOwnSignApprovalDeny.AutoEllipsis = True
        Me.lblOwnSignApprovalDeny.BxParallelParentField = Me.chkOwnSignApprovalDeny
        Me.lblOwnSignApprovalDeny.BxPreviousField = Nothing
        Me.lblOwnSignApprovalDeny.Location = New System.Drawing.Point(24, 241)
        Me.lblOwnSignApprovalDeny.Name = "lblOwnSignApprovalDeny"
        Me.lblOwnSignApprovalDeny.Size = New System.Drawing.Size(480, 16)
        Me.lblOwnSignApprovalDeny.TabIndex = 22
        Me.lblOwnSignApprovalDeny.Text = "Deny approval of own Electronic Signature"
        '
        'chkOwnSignApprovalDeny
        '
        Me.chkOwnSignApprovalDeny.BxFieldId = Nothing
        Me.chkOwnSignApprovalDeny.BxImportant = False
        Me.chkOwnSignApprovalDeny.BxLabelField = Me.lblOwnSignApprovalDeny
        Me.chkOwnSignApprovalDeny.BxParallelField = Nothing
        Me.chkOwnSignApprovalDeny.BxParallelParentField = Nothing
        Me.chkOwnSignApprovalDeny.BxPreviousField = Me.chkNotApprovedDeny
        Me.chkOwnSignApprovalDeny.BxTableId = Nothing
        Me.chkOwnSignApprovalDeny.BxUserHidable = False
        Me.chkOwnSignApprovalDeny.Enabled = False
        Me.chkOwnSignApprovalDeny.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkOwnSignApprovalDeny.Location = New System.Drawing.Point(10, 241)
        Me.chkOwnSignApprovalDeny.Name = "chkOwnSignApprovalDeny"
        Me.chkOwnSignApprovalDeny.Size = New System.Drawing.Size(16, 16)
        Me.chkOwnSignApprovalDeny.TabIndex = 21
        '
        'OptChangeManagementView
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblOwnSignApprovalDeny)
        Me.Controls.Add(Me.chkOwnSignApprovalDeny)
        Me.Controls.Add(Me.cboAuditTrailTimeFormat)
        Me.Controls.Add(Me.lblATTimeFormat)
        Me.Controls.Add(Me.lblNotApprovedDeny)
        Me.Controls.Add(Me.chkNotApprovedDeny)
        Me.Controls.Add(Me.lblUseElecsignAsCalBy)
        Me.Controls.Add(Me.chkUseElecsigAsCalby)
        Me.Controls.Add(Me.lblDtLastReviewDate)
        Me.Controls.Add(Me.lblLastReviewDate)
        Me.Controls.Add(Me.DtReviewDueDate)
        Me.Controls.Add(Me.lblElectronicSignature)
        Me.Controls.Add(Me.chkElectronicSignature)
        Me.Controls.Add(Me.cboReviewPeriodUnit)
        Me.Controls.Add(Me.chkReviewInform)
        Me.Controls.Add(Me.lblReviewDueDate)
        Me.Controls.Add(Me.lblReviewInform)
        Me.Controls.Add(Me.chkAskDescription)
        Me.Controls.Add(Me.txtReviewPeriod)
        Me.Controls.Add(Me.lblAskDescription)
        Me.Controls.Add(Me.lblReviewPeriod)
        Me.Controls.Add(Me.lblEnabled)
        Me.Controls.Add(Me.chkEnabled)
        Me.Name = "OptChangeManagementView"
        Me.Size = New System.Drawing.Size(516, 265)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkEnabled As RenmeNia.DtCheckBox
    Friend WithEvents lblEnabled As JalriZo.Label
    Friend WithEvents lblAskDescription As JalriZo.Label
    Friend WithEvents lblReviewPeriod As JalriZo.Label
    Friend WithEvents txtReviewPeriod As RenmeNia.DtTextBox
    Friend WithEvents chkAskDescription As RenmeNia.DtCheckBox
    Friend WithEvents lblReviewDueDate As JalriZo.Label
    Friend WithEvents chkReviewInform As RenmeNia.DtCheckBox
    Friend WithEvents lblReviewInform As JalriZo.Label
    Protected WithEvents cboReviewPeriodUnit As RenmeNia.DtComboBox
    Friend WithEvents UnitList1 As BrideLia.DataAware.UnitList
    Friend WithEvents lblElectronicSignature As JalriZo.Label
    Friend WithEvents chkElectronicSignature As RenmeNia.DtCheckBox
    Friend WithEvents DtReviewDueDate As AlmeTor.DateControl
    Friend WithEvents lblLastReviewDate As JalriZo.Label
    Protected WithEvents lblDtLastReviewDate As RenmeNia.DtLabel
    Friend WithEvents lblUseElecsignAsCalBy As JalriZo.Label
    Friend WithEvents chkUseElecsigAsCalby As RenmeNia.DtCheckBox
    Friend WithEvents lblNotApprovedDeny As JalriZo.Label
    Friend WithEvents lblATTimeFormat As JalriZo.Label
    Friend WithEvents cboAuditTrailTimeFormat As RenmeNia.DtComboBox
    Friend WithEvents lblOwnSignApprovalDeny As JalriZo.Label
    Friend WithEvents chkOwnSignApprovalDeny As RenmeNia.DtCheckBox
    Friend WithEvents chkNotApprovedDeny As RenmeNia.DtCheckBox
End Class
End Namespace
