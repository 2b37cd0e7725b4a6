Namespace DataForm
Partial Public Class CalProcedure
    Inherits RenmeNia.DtViewWithFilterBase


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()

        'cboErrorType
        '
        Me.cboErrorType.MaximumSize = New System.Drawing.Size(232, 0)
        Me.cboErrorType.Name = "cboErrorType"
        Me.cboErrorType.Size = New System.Drawing.Size(120, 21)
        Me.cboErrorType.TabIndex = 13
        '
        'lblErrCalcMethod
        '
        Me.lblErrCalcMethod.AutoEllipsis = True
        Me.lblErrCalcMethod.BxParallelParentField = Me.cboErrorType
        Me.lblErrCalcMethod.BxPreviousField = Nothing
        Me.lblErrCalcMethod.Location = New System.Drawing.Point(8, 260)
        Me.lblErrCalcMethod.Name = "lblErrCalcMethod"
        Me.lblErrCalcMethod.Size = New System.Drawing.Size(200, 21)
        Me.lblErrCalcMethod.TabIndex = 12
        Me.lblErrCalcMethod.Text = "Error Calculation Method"
        '
        'DtDueDate
        '
        Me.DtDueDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtDueDate.BxFieldId = "DUEDATE"
        Me.DtDueDate.BxImportant = True
        Me.DtDueDate.BxLabelField = Me.lblDuedate
        Me.DtDueDate.BxParallelField = Nothing
        Me.DtDueDate.BxParallelParentField = Nothing
        Me.DtDueDate.BxPreviousField = Me.txtInterval
        Me.DtDueDate.BxTableId = "CALPROCEDURE"
        Me.DtDueDate.BxUserHidable = False
        Me.DtDueDate.EditEnabled = False
        Me.DtDueDate.Location = New System.Drawing.Point(208, 236)
        Me.DtDueDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtDueDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtDueDate.Name = "DtDueDate"
        Me.DtDueDate.Size = New System.Drawing.Size(150, 20)
        Me.DtDueDate.TabIndex = 11
        '
        'lblDuedate
        '
        Me.lblDuedate.AutoEllipsis = True
        Me.lblDuedate.BxParallelParentField = Me.DtDueDate
        Me.lblDuedate.BxPreviousField = Nothing
        Me.lblDuedate.Location = New System.Drawing.Point(8, 236)
        Me.lblDuedate.Name = "lblDuedate"
        Me.lblDuedate.Size = New System.Drawing.Size(200, 21)
        Me.lblDuedate.TabIndex = 10
        Me.lblDuedate.Text = "Due Date"
        '
        'txtInterval
        '
        Me.txtInterval.BackColor = System.Drawing.SystemColors.Window
        Me.txtInterval.BxDblClickNotepad = False
        Me.txtInterval.BxFieldId = "INTERVAL"
        Me.txtInterval.BxImportant = True
        Me.txtInterval.BxLabelField = Me.lblInterval
        Me.txtInterval.BxParallelField = Me.cboInterval
        Me.txtInterval.BxParallelParentField = Nothing
        Me.txtInterval.BxPreviousField = Me.DtInitCalDate
        Me.txtInterval.BxTableId = "CALPROCEDURE"
        Me.txtInterval.BxUserHidable = False
        Me.txtInterval.Enabled = False
        Me.txtInterval.Location = New System.Drawing.Point(208, 212)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.ReadOnly = True
        Me.txtInterval.Size = New System.Drawing.Size(120, 20)
        Me.txtInterval.TabIndex = 8
        '
        'lblInterval
        '
        Me.lblInterval.AutoEllipsis = True
        Me.lblInterval.BxParallelParentField = Me.txtInterval
        Me.lblInterval.BxPreviousField = Nothing
        Me.lblInterval.Location = New System.Drawing.Point(8, 212)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(200, 21)
        Me.lblInterval.TabIndex = 7
        Me.lblInterval.Text = "Interval"
        '
        'cboInterval
        '
        Me.cboInterval.BackColor = System.Drawing.SystemColors.Window
        Me.cboInterval.BxEditable = False
        Me.cboInterval.BxFieldId = "INTERVALUNITCODE"
        Me.cboInterval.BxImportant = True
        Me.cboInterval.BxItemAddNew = False
        Me.cboInterval.BxItemInFilterMode = False
        Me.cboInterval.BxItemNothing = False
        Me.cboInterval.BxLabelField = Nothing
        Me.cboInterval.BxListSource = Nothing
        Me.cboInterval.BxParallelField = Nothing
        Me.cboInterval.BxParallelParentField = Me.txtInterval
        Me.cboInterval.BxPreviousField = Nothing
        Me.cboInterval.BxTableId = "CALPROCEDURE"
        Me.cboInterval.BxUserHidable = False
        Me.cboInterval.DiscardUpdate = False
        Me.cboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInterval.Enabled = False
        Me.cboInterval.Location = New System.Drawing.Point(334, 212)
        Me.cboInterval.MaximumSize = New System.Drawing.Size(232, 0)
        Me.cboInterval.Name = "cboInterval"
        Me.cboInterval.Size = New System.Drawing.Size(232, 21)
        Me.cboInterval.TabIndex = 9
        '
        'DtInitCalDate
        '
        Me.DtInitCalDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtInitCalDate.BxFieldId = "INITCALDATE"
        Me.DtInitCalDate.BxImportant = False
        Me.DtInitCalDate.BxLabelField = Me.lblInitCalDate
        Me.DtInitCalDate.BxParallelField = Nothing
        Me.DtInitCalDate.BxParallelParentField = Nothing
        Me.DtInitCalDate.BxPreviousField = Me.chkActiveProc
        Me.DtInitCalDate.BxTableId = "CALPROCEDURE"
        Me.DtInitCalDate.BxUserHidable = False
        Me.DtInitCalDate.EditEnabled = False
        Me.DtInitCalDate.Location = New System.Drawing.Point(208, 188)
        Me.DtInitCalDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtInitCalDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtInitCalDate.Name = "DtInitCalDate"
        Me.DtInitCalDate.Size = New System.Drawing.Size(150, 20)
        Me.DtInitCalDate.TabIndex = 6
        '
        'lblInitCalDate
        '
        Me.lblInitCalDate.AutoEllipsis = True
        Me.lblInitCalDate.BxParallelParentField = Me.DtInitCalDate
        Me.lblInitCalDate.BxPreviousField = Nothing
        Me.lblInitCalDate.Location = New System.Drawing.Point(8, 188)
        Me.lblInitCalDate.Name = "lblInitCalDate"
        Me.lblInitCalDate.Size = New System.Drawing.Size(200, 21)
        Me.lblInitCalDate.TabIndex = 5
        Me.lblInitCalDate.Text = "Initial Calibration Date"
        '
        'chkActiveProc
        '
        Me.chkActiveProc.BxFieldId = "ISACTIVE"
        Me.chkActiveProc.BxImportant = False
        Me.chkActiveProc.BxLabelField = Me.lblActiveProc
        Me.chkActiveProc.BxParallelField = Nothing
        Me.chkActiveProc.BxParallelParentField = Nothing
        Me.chkActiveProc.BxPreviousField = Me.CalProcWOView
        Me.chkActiveProc.BxTableId = "CALPROCEDURE"
        Me.chkActiveProc.BxUserHidable = True
        Me.chkActiveProc.Enabled = False
        Me.chkActiveProc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkActiveProc.Location = New System.Drawing.Point(208, 163)
        Me.chkActiveProc.Name = "chkActiveProc"
        Me.chkActiveProc.Size = New System.Drawing.Size(24, 21)
        Me.chkActiveProc.TabIndex = 4
        '
        'lblActiveProc
        '
        Me.lblActiveProc.AutoEllipsis = True
        Me.lblActiveProc.BxParallelParentField = Me.chkActiveProc
        Me.lblActiveProc.BxPreviousField = Nothing
        Me.lblActiveProc.Location = New System.Drawing.Point(8, 163)
        Me.lblActiveProc.Name = "lblActiveProc"
        Me.lblActiveProc.Size = New System.Drawing.Size(200, 21)
        Me.lblActiveProc.TabIndex = 3
        Me.lblActiveProc.Text = "Active Procedure"
        '
        'CalProcWOView
        '
        Me.CalProcWOView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalProcWOView.BackColor = System.Drawing.SystemColors.Window
        Me.CalProcWOView.BxCaption = "Work Order"
        Me.CalProcWOView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.TopMid
        Me.CalProcWOView.BxDataSource = Nothing
        Me.CalProcWOView.BxElectronicSignatureClientEmbedder = Nothing
        Me.CalProcWOView.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
        Me.CalProcWOView.BxExternalDataValidator = Nothing
        Me.CalProcWOView.BxHelpURL = Nothing
        Me.CalProcWOView.BxParallelField = Nothing
        Me.CalProcWOView.BxParallelParentField = Nothing
        Me.CalProcWOView.BxParentControlled = False
        Me.CalProcWOView.BxPreviousField = Me.txtCalProcName
        Me.CalProcWOView.BxSeparatorLine = False
        Me.CalProcWOView.BxShowCaption = False
        Me.CalProcWOView.BxViewID = Nothing
        Me.CalProcWOView.HiddenFieldServices = Nothing
        Me.CalProcWOView.Location = New System.Drawing.Point(0, 48)
        Me.CalProcWOView.Name = "CalProcWOView"
        Me.CalProcWOView.Size = New System.Drawing.Size(909, 111)
        Me.CalProcWOView.TabIndex = 2
        Me.CalProcWOView.WOEndDate = ""
        Me.CalProcWOView.WONumber = ""
        Me.CalProcWOView.WOStartDate = ""
        Me.CalProcWOView.WOStatus = ValtaRa.Constants.WorkOrderStatuses.Undefined
        '
        'txtCalProcName
        '
        Me.txtCalProcName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalProcName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalProcName.BxDblClickNotepad = False
        Me.txtCalProcName.BxFieldId = "NAME"
        Me.txtCalProcName.BxImportant = True
        Me.txtCalProcName.BxLabelField = Me.lblCalProcName
        Me.txtCalProcName.BxParallelField = Nothing
        Me.txtCalProcName.BxParallelParentField = Nothing
        Me.txtCalProcName.BxPreviousField = Nothing
        Me.txtCalProcName.BxTableId = "CALPROCEDURE"
        Me.txtCalProcName.BxUserHidable = False
        Me.txtCalProcName.Enabled = False
        Me.txtCalProcName.Location = New System.Drawing.Point(208, 24)
        Me.txtCalProcName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtCalProcName.MaxLength = 64
        Me.txtCalProcName.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtCalProcName.Name = "txtCalProcName"
        Me.txtCalProcName.ReadOnly = True
        Me.txtCalProcName.Size = New System.Drawing.Size(460, 20)
        Me.txtCalProcName.TabIndex = 1
        '
        'lblCalProcName
        '
        Me.lblCalProcName.AutoEllipsis = True
        Me.lblCalProcName.BxParallelParentField = Me.txtCalProcName
        Me.lblCalProcName.BxPreviousField = Nothing
        Me.lblCalProcName.Location = New System.Drawing.Point(8, 24)
        Me.lblCalProcName.Name = "lblCalProcName"
        Me.lblCalProcName.Size = New System.Drawing.Size(200, 21)
        Me.lblCalProcName.TabIndex = 0
        Me.lblCalProcName.Text = "Name"
        '
        'lblResultNotePassed
        '
        Me.lblResultNotePassed.AutoEllipsis = True
        Me.lblResultNotePassed.BxParallelParentField = Nothing
        Me.lblResultNotePassed.BxPreviousField = Nothing
        Me.lblResultNotePassed.Location = New System.Drawing.Point(223, 2137)
        Me.lblResultNotePassed.Name = "lblResultNotePassed"
        Me.lblResultNotePassed.Size = New System.Drawing.Size(130, 21)
        Me.lblResultNotePassed.TabIndex = 153
        Me.lblResultNotePassed.Text = "Passed"
        Me.lblResultNotePassed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResultNotePassed.Visible = False
        '
        'tempcboLoopSupplyOut
        '
        Me.tempcboLoopSupplyOut.BackColor = System.Drawing.SystemColors.Window
        Me.tempcboLoopSupplyOut.BxEditable = False
        Me.tempcboLoopSupplyOut.BxFieldId = Nothing
        Me.tempcboLoopSupplyOut.BxImportant = False
        Me.tempcboLoopSupplyOut.BxItemAddNew = False
        Me.tempcboLoopSupplyOut.BxItemInFilterMode = False
        Me.tempcboLoopSupplyOut.BxItemNothing = False
        Me.tempcboLoopSupplyOut.BxLabelField = Nothing
        Me.tempcboLoopSupplyOut.BxListSource = Nothing
        Me.tempcboLoopSupplyOut.BxParallelField = Nothing
        Me.tempcboLoopSupplyOut.BxParallelParentField = Nothing
        Me.tempcboLoopSupplyOut.BxPreviousField = Nothing
        Me.tempcboLoopSupplyOut.BxTableId = Nothing
        Me.tempcboLoopSupplyOut.BxUserHidable = False
        Me.tempcboLoopSupplyOut.DiscardUpdate = False
        Me.tempcboLoopSupplyOut.Location = New System.Drawing.Point(0, 0)
        Me.tempcboLoopSupplyOut.Name = "tempcboLoopSupplyOut"
        Me.tempcboLoopSupplyOut.Size = New System.Drawing.Size(121, 21)
        Me.tempcboLoopSupplyOut.TabIndex = 136
        '
        'tempcboLoopSupplyIn
        '
        Me.tempcboLoopSupplyIn.BackColor = System.Drawing.SystemColors.Window
        Me.tempcboLoopSupplyIn.BxEditable = False
        Me.tempcboLoopSupplyIn.BxFieldId = Nothing
        Me.tempcboLoopSupplyIn.BxImportant = False
        Me.tempcboLoopSupplyIn.BxItemAddNew = False
        Me.tempcboLoopSupplyIn.BxItemInFilterMode = False
        Me.tempcboLoopSupplyIn.BxItemNothing = False
        Me.tempcboLoopSupplyIn.BxLabelField = Nothing
        Me.tempcboLoopSupplyIn.BxListSource = Nothing
        Me.tempcboLoopSupplyIn.BxParallelField = Nothing
        Me.tempcboLoopSupplyIn.BxParallelParentField = Nothing
        Me.tempcboLoopSupplyIn.BxPreviousField = Nothing
        Me.tempcboLoopSupplyIn.BxTableId = Nothing
        Me.tempcboLoopSupplyIn.BxUserHidable = False
        Me.tempcboLoopSupplyIn.DiscardUpdate = False
        Me.tempcboLoopSupplyIn.Location = New System.Drawing.Point(0, 0)
        Me.tempcboLoopSupplyIn.Name = "tempcboLoopSupplyIn"
        Me.tempcboLoopSupplyIn.Size = New System.Drawing.Size(121, 21)
        Me.tempcboLoopSupplyIn.TabIndex = 134
        '
        'lblMPE1
        '
        Me.lblMPE1.AutoEllipsis = True
        Me.lblMPE1.BxParallelParentField = Nothing
        Me.lblMPE1.BxPreviousField = Nothing
        Me.lblMPE1.Location = New System.Drawing.Point(430, 493)
        Me.lblMPE1.MaximumSize = New System.Drawing.Size(238, 0)
        Me.lblMPE1.Name = "lblMPE1"
        Me.lblMPE1.Size = New System.Drawing.Size(238, 21)
        Me.lblMPE1.TabIndex = 37
        Me.lblMPE1.Text = "MPE"
        Me.lblMPE1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'cboScaleErrorType
        '
        Me.cboScaleErrorType.BackColor = System.Drawing.SystemColors.Window
        Me.cboScaleErrorType.BxEditable = False
        Me.cboScaleErrorType.BxFieldId = "ERRORTYPECODE"
        Me.cboScaleErrorType.BxImportant = False
        Me.cboScaleErrorType.BxItemAddNew = False
        Me.cboScaleErrorType.BxItemInFilterMode = False
        Me.cboScaleErrorType.BxItemNothing = False
        Me.cboScaleErrorType.BxLabelField = Nothing
        Me.cboScaleErrorType.BxListSource = Nothing
        Me.cboScaleErrorType.BxParallelField = Nothing
        Me.cboScaleErrorType.BxParallelParentField = Nothing
        Me.cboScaleErrorType.BxPreviousField = Nothing
        Me.cboScaleErrorType.BxTableId = "CALPROCEDURE"
        Me.cboScaleErrorType.BxUserHidable = False
        Me.cboScaleErrorType.DiscardUpdate = False
        Me.cboScaleErrorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScaleErrorType.Enabled = False
        Me.cboScaleErrorType.Location = New System.Drawing.Point(606, 517)
        Me.cboScaleErrorType.Name = "cboScaleErrorType"
        Me.cboScaleErrorType.Size = New System.Drawing.Size(152, 21)
        Me.cboScaleErrorType.TabIndex = 44
        '
        'txtAfterCalNote
        '
        Me.txtAfterCalNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtAfterCalNote.BxDblClickNotepad = True
        Me.txtAfterCalNote.BxFieldId = "AFTERNOTE"
        Me.txtAfterCalNote.BxImportant = False
        Me.txtAfterCalNote.BxLabelField = Me.lblAfterCalNote
        Me.txtAfterCalNote.BxParallelField = Nothing
        Me.txtAfterCalNote.BxParallelParentField = Nothing
        Me.txtAfterCalNote.BxPreviousField = Me.txtAdjustNote
        Me.txtAfterCalNote.BxTableId = "CALPROCEDURE"
        Me.txtAfterCalNote.BxUserHidable = True
        Me.txtAfterCalNote.ContentByteLimiter = Nothing
        Me.txtAfterCalNote.Enabled = False
        Me.txtAfterCalNote.Location = New System.Drawing.Point(208, 3100)
        Me.txtAfterCalNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtAfterCalNote.Multiline = True
        Me.txtAfterCalNote.Name = "txtAfterCalNote"
        Me.txtAfterCalNote.ReadOnly = True
        Me.txtAfterCalNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAfterCalNote.Size = New System.Drawing.Size(460, 32)
        Me.txtAfterCalNote.TabIndex = 221
        '
        'lblAfterCalNote
        '
        Me.lblAfterCalNote.AutoEllipsis = True
        Me.lblAfterCalNote.BxParallelParentField = Me.txtAfterCalNote
        Me.lblAfterCalNote.BxPreviousField = Nothing
        Me.lblAfterCalNote.Location = New System.Drawing.Point(8, 3100)
        Me.lblAfterCalNote.Name = "lblAfterCalNote"
        Me.lblAfterCalNote.Size = New System.Drawing.Size(200, 21)
        Me.lblAfterCalNote.TabIndex = 220
        Me.lblAfterCalNote.Text = "After Calibration Note"
        '
        'txtAdjustNote
        '
        Me.txtAdjustNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdjustNote.BxDblClickNotepad = True
        Me.txtAdjustNote.BxFieldId = "ADJUSTNOTE"
        Me.txtAdjustNote.BxImportant = False
        Me.txtAdjustNote.BxLabelField = Me.lblAdjustNote
        Me.txtAdjustNote.BxParallelField = Nothing
        Me.txtAdjustNote.BxParallelParentField = Nothing
        Me.txtAdjustNote.BxPreviousField = Me.txtBeforeCalNote
        Me.txtAdjustNote.BxTableId = "CALPROCEDURE"
        Me.txtAdjustNote.BxUserHidable = True
        Me.txtAdjustNote.ContentByteLimiter = Nothing
        Me.txtAdjustNote.Enabled = False
        Me.txtAdjustNote.Location = New System.Drawing.Point(208, 3064)
        Me.txtAdjustNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtAdjustNote.Multiline = True
        Me.txtAdjustNote.Name = "txtAdjustNote"
        Me.txtAdjustNote.ReadOnly = True
        Me.txtAdjustNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAdjustNote.Size = New System.Drawing.Size(460, 32)
        Me.txtAdjustNote.TabIndex = 219
        '
        'lblAdjustNote
        '
        Me.lblAdjustNote.AutoEllipsis = True
        Me.lblAdjustNote.BxParallelParentField = Me.txtAdjustNote
        Me.lblAdjustNote.BxPreviousField = Nothing
        Me.lblAdjustNote.Location = New System.Drawing.Point(8, 3064)
        Me.lblAdjustNote.Name = "lblAdjustNote"
        Me.lblAdjustNote.Size = New System.Drawing.Size(200, 21)
        Me.lblAdjustNote.TabIndex = 218
        Me.lblAdjustNote.Text = "Adjust Note"
        '
        'txtBeforeCalNote
        '
        Me.txtBeforeCalNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtBeforeCalNote.BxDblClickNotepad = True
        Me.txtBeforeCalNote.BxFieldId = "BEFORENOTE"
        Me.txtBeforeCalNote.BxImportant = False
        Me.txtBeforeCalNote.BxLabelField = Me.lblBeforeCalNote
        Me.txtBeforeCalNote.BxParallelField = Nothing
        Me.txtBeforeCalNote.BxParallelParentField = Nothing
        Me.txtBeforeCalNote.BxPreviousField = Me.cboAssignedTo
        Me.txtBeforeCalNote.BxTableId = "CALPROCEDURE"
        Me.txtBeforeCalNote.BxUserHidable = True
        Me.txtBeforeCalNote.ContentByteLimiter = Nothing
        Me.txtBeforeCalNote.Enabled = False
        Me.txtBeforeCalNote.Location = New System.Drawing.Point(208, 3028)
        Me.txtBeforeCalNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtBeforeCalNote.Multiline = True
        Me.txtBeforeCalNote.Name = "txtBeforeCalNote"
        Me.txtBeforeCalNote.ReadOnly = True
        Me.txtBeforeCalNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBeforeCalNote.Size = New System.Drawing.Size(460, 32)
        Me.txtBeforeCalNote.TabIndex = 217
        '
        'lblBeforeCalNote
        '
        Me.lblBeforeCalNote.AutoEllipsis = True
        Me.lblBeforeCalNote.BxParallelParentField = Me.txtBeforeCalNote
        Me.lblBeforeCalNote.BxPreviousField = Nothing
        Me.lblBeforeCalNote.Location = New System.Drawing.Point(8, 3028)
        Me.lblBeforeCalNote.Name = "lblBeforeCalNote"
        Me.lblBeforeCalNote.Size = New System.Drawing.Size(200, 21)
        Me.lblBeforeCalNote.TabIndex = 216
        Me.lblBeforeCalNote.Text = "Before Calibration Note"
        '
        'cboAssignedTo
        '
        Me.cboAssignedTo.BackColor = System.Drawing.SystemColors.Window
        Me.cboAssignedTo.BxEditable = False
        Me.cboAssignedTo.BxFieldId = "ASSIGNEDTOCODE"
        Me.cboAssignedTo.BxImportant = False
        Me.cboAssignedTo.BxItemAddNew = False
        Me.cboAssignedTo.BxItemInFilterMode = False
        Me.cboAssignedTo.BxItemNothing = True
        Me.cboAssignedTo.BxLabelField = Me.lblAssignedTo
        Me.cboAssignedTo.BxListSource = Nothing
        Me.cboAssignedTo.BxParallelField = Nothing
        Me.cboAssignedTo.BxParallelParentField = Nothing
        Me.cboAssignedTo.BxPreviousField = Me.txtWorkTime
        Me.cboAssignedTo.BxTableId = "CALPROCEDURE"
        Me.cboAssignedTo.BxUserHidable = True
        Me.cboAssignedTo.DiscardUpdate = False
        Me.cboAssignedTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAssignedTo.Enabled = False
        Me.cboAssignedTo.Location = New System.Drawing.Point(208, 3003)
        Me.cboAssignedTo.MaximumSize = New System.Drawing.Size(360, 0)
        Me.cboAssignedTo.Name = "cboAssignedTo"
        Me.cboAssignedTo.Size = New System.Drawing.Size(360, 21)
        Me.cboAssignedTo.TabIndex = 215
        '
        'lblAssignedTo
        '
        Me.lblAssignedTo.AutoEllipsis = True
        Me.lblAssignedTo.BxParallelParentField = Me.cboAssignedTo
        Me.lblAssignedTo.BxPreviousField = Nothing
        Me.lblAssignedTo.Location = New System.Drawing.Point(8, 3003)
        Me.lblAssignedTo.Name = "lblAssignedTo"
        Me.lblAssignedTo.Size = New System.Drawing.Size(200, 21)
        Me.lblAssignedTo.TabIndex = 214
        Me.lblAssignedTo.Text = "Assigned To"
        '
        'txtWorkTime
        '
        Me.txtWorkTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtWorkTime.BxDblClickNotepad = False
        Me.txtWorkTime.BxFieldId = "WORKTIMENEEDED"
        Me.txtWorkTime.BxImportant = False
        Me.txtWorkTime.BxLabelField = Me.lblWorkTime
        Me.txtWorkTime.BxParallelField = Nothing
        Me.txtWorkTime.BxParallelParentField = Nothing
        Me.txtWorkTime.BxPreviousField = Me.txtSWResetErrorMultiplier
        Me.txtWorkTime.BxTableId = "CALPROCEDURE"
        Me.txtWorkTime.BxUserHidable = True
        Me.txtWorkTime.Enabled = False
        Me.txtWorkTime.Location = New System.Drawing.Point(208, 2979)
        Me.txtWorkTime.Name = "txtWorkTime"
        Me.txtWorkTime.ReadOnly = True
        Me.txtWorkTime.Size = New System.Drawing.Size(120, 20)
        Me.txtWorkTime.TabIndex = 213
        '
        'lblWorkTime
        '
        Me.lblWorkTime.AutoEllipsis = True
        Me.lblWorkTime.BxParallelParentField = Me.txtWorkTime
        Me.lblWorkTime.BxPreviousField = Nothing
        Me.lblWorkTime.Location = New System.Drawing.Point(8, 2979)
        Me.lblWorkTime.Name = "lblWorkTime"
        Me.lblWorkTime.Size = New System.Drawing.Size(200, 21)
        Me.lblWorkTime.TabIndex = 212
        Me.lblWorkTime.Text = "Time estimation (h)"
        '
        'CalProcedureData1
        '
        Me.CalProcedureData1.RenleRo = Nothing
        Me.CalProcedureData1.CalProcedureObj = Nothing
        Me.CalProcedureData1.IsCheckList = False
        Me.CalProcedureData1.IsScale = False
        Me.CalProcedureData1.IsSwitch = False
        Me.CalProcedureData1.OwnerFuncCode = Nothing
        Me.CalProcedureData1.Session = Nothing
        Me.CalProcedureData1.SourceDataChangedTimeStamp = New Date(2004, 8, 20, 12, 55, 27, 984)
        Me.CalProcedureData1.TemplateFuncCode = 0
        Me.CalProcedureData1.Wizarded = False
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.TopMid
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Me.chkCalibratorOverdue
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.forceUpdateFromSource = False
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 3381)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
        Me.DocumentLinkView.Size = New System.Drawing.Size(909, 134)
        Me.DocumentLinkView.TabIndex = 247
        '
        'chkCalibratorOverdue
        '
        Me.chkCalibratorOverdue.BxFieldId = "REJECTIFCALIBRATOROVERDUE"
        Me.chkCalibratorOverdue.BxImportant = False
        Me.chkCalibratorOverdue.BxLabelField = Me.lblCalibratorOverdue
        Me.chkCalibratorOverdue.BxParallelField = Nothing
        Me.chkCalibratorOverdue.BxParallelParentField = Nothing
        Me.chkCalibratorOverdue.BxPreviousField = Me.butRecommendedCalibrators
        Me.chkCalibratorOverdue.BxTableId = "CALPROCEDURE"
        Me.chkCalibratorOverdue.BxUserHidable = True
        Me.chkCalibratorOverdue.Enabled = False
        Me.chkCalibratorOverdue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCalibratorOverdue.Location = New System.Drawing.Point(208, 3356)
        Me.chkCalibratorOverdue.Name = "chkCalibratorOverdue"
        Me.chkCalibratorOverdue.Size = New System.Drawing.Size(24, 21)
        Me.chkCalibratorOverdue.TabIndex = 246
        '
        'lblCalibratorOverdue
        '
        Me.lblCalibratorOverdue.AutoEllipsis = True
        Me.lblCalibratorOverdue.BxParallelParentField = Me.chkCalibratorOverdue
        Me.lblCalibratorOverdue.BxPreviousField = Nothing
        Me.lblCalibratorOverdue.Location = New System.Drawing.Point(8, 3356)
        Me.lblCalibratorOverdue.Name = "lblCalibratorOverdue"
        Me.lblCalibratorOverdue.Size = New System.Drawing.Size(189, 21)
        Me.lblCalibratorOverdue.TabIndex = 245
        Me.lblCalibratorOverdue.Text = "Reject If Calibrator Is Overdue"
        '
        'butRecommendedCalibrators
        '
        Me.butRecommendedCalibrators.BxImportant = True
        Me.butRecommendedCalibrators.BxLabelField = Nothing
        Me.butRecommendedCalibrators.BxParallelField = Nothing
        Me.butRecommendedCalibrators.BxParallelParentField = Me.txtRecommendedCalibrators
        Me.butRecommendedCalibrators.BxPreviousField = Nothing
        Me.butRecommendedCalibrators.BxUserHidable = True
        Me.butRecommendedCalibrators.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRecommendedCalibrators.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butRecommendedCalibrators.Location = New System.Drawing.Point(643, 3331)
        Me.butRecommendedCalibrators.Name = "butRecommendedCalibrators"
        Me.butRecommendedCalibrators.Size = New System.Drawing.Size(26, 21)
        Me.butRecommendedCalibrators.TabIndex = 244
        Me.butRecommendedCalibrators.Text = "..."
        Me.butRecommendedCalibrators.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtRecommendedCalibrators
        '
        Me.txtRecommendedCalibrators.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecommendedCalibrators.BxDblClickNotepad = False
        Me.txtRecommendedCalibrators.BxFieldId = "RECOMMENDEDCALIBRATORS"
        Me.txtRecommendedCalibrators.BxImportant = True
        Me.txtRecommendedCalibrators.BxLabelField = Me.lblRecommendedCalibrators
        Me.txtRecommendedCalibrators.BxParallelField = Me.butRecommendedCalibrators
        Me.txtRecommendedCalibrators.BxParallelParentField = Nothing
        Me.txtRecommendedCalibrators.BxPreviousField = Me.chkFreeCheck5
        Me.txtRecommendedCalibrators.BxTableId = "CALPROCEDURE"
        Me.txtRecommendedCalibrators.BxUserHidable = True
        Me.txtRecommendedCalibrators.Enabled = False
        Me.txtRecommendedCalibrators.Location = New System.Drawing.Point(208, 3331)
        Me.txtRecommendedCalibrators.MaxLength = 100
        Me.txtRecommendedCalibrators.Multiline = True
        Me.txtRecommendedCalibrators.Name = "txtRecommendedCalibrators"
        Me.txtRecommendedCalibrators.ReadOnly = True
        Me.txtRecommendedCalibrators.Size = New System.Drawing.Size(430, 20)
        Me.txtRecommendedCalibrators.TabIndex = 243
        '
        'lblRecommendedCalibrators
        '
        Me.lblRecommendedCalibrators.AutoEllipsis = True
        Me.lblRecommendedCalibrators.BxParallelParentField = Me.txtRecommendedCalibrators
        Me.lblRecommendedCalibrators.BxPreviousField = Nothing
        Me.lblRecommendedCalibrators.Location = New System.Drawing.Point(8, 3331)
        Me.lblRecommendedCalibrators.Name = "lblRecommendedCalibrators"
        Me.lblRecommendedCalibrators.Size = New System.Drawing.Size(200, 21)
        Me.lblRecommendedCalibrators.TabIndex = 242
        Me.lblRecommendedCalibrators.Text = "Calibrators To Use"
        '
        'chkFreeCheck5
        '
        Me.chkFreeCheck5.BxFieldId = "UFBOOLEAN5"
        Me.chkFreeCheck5.BxImportant = False
        Me.chkFreeCheck5.BxLabelField = Me.lblFreeCheck5
        Me.chkFreeCheck5.BxParallelField = Nothing
        Me.chkFreeCheck5.BxParallelParentField = Nothing
        Me.chkFreeCheck5.BxPreviousField = Me.chkFreeCheck3
        Me.chkFreeCheck5.BxTableId = "CALPROCEDURE"
        Me.chkFreeCheck5.BxUserHidable = True
        Me.chkFreeCheck5.Enabled = False
        Me.chkFreeCheck5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck5.Location = New System.Drawing.Point(208, 3306)
        Me.chkFreeCheck5.Name = "chkFreeCheck5"
        Me.chkFreeCheck5.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck5.TabIndex = 241
        '
        'lblFreeCheck5
        '
        Me.lblFreeCheck5.AutoEllipsis = True
        Me.lblFreeCheck5.BxParallelParentField = Me.chkFreeCheck5
        Me.lblFreeCheck5.BxPreviousField = Nothing
        Me.lblFreeCheck5.Location = New System.Drawing.Point(8, 3306)
        Me.lblFreeCheck5.Name = "lblFreeCheck5"
        Me.lblFreeCheck5.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck5.TabIndex = 240
        Me.lblFreeCheck5.Text = "Free Check 5"
        '
        'chkFreeCheck3
        '
        Me.chkFreeCheck3.BxFieldId = "UFBOOLEAN3"
        Me.chkFreeCheck3.BxImportant = False
        Me.chkFreeCheck3.BxLabelField = Me.lblFreeCheck3
        Me.chkFreeCheck3.BxParallelField = Me.chkFreeCheck4
        Me.chkFreeCheck3.BxParallelParentField = Nothing
        Me.chkFreeCheck3.BxPreviousField = Me.chkFreeCheck1
        Me.chkFreeCheck3.BxTableId = "CALPROCEDURE"
        Me.chkFreeCheck3.BxUserHidable = True
        Me.chkFreeCheck3.Enabled = False
        Me.chkFreeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck3.Location = New System.Drawing.Point(208, 3281)
        Me.chkFreeCheck3.Name = "chkFreeCheck3"
        Me.chkFreeCheck3.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck3.TabIndex = 237
        '
        'lblFreeCheck3
        '
        Me.lblFreeCheck3.AutoEllipsis = True
        Me.lblFreeCheck3.BxParallelParentField = Me.chkFreeCheck3
        Me.lblFreeCheck3.BxPreviousField = Nothing
        Me.lblFreeCheck3.Location = New System.Drawing.Point(8, 3281)
        Me.lblFreeCheck3.Name = "lblFreeCheck3"
        Me.lblFreeCheck3.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck3.TabIndex = 236
        Me.lblFreeCheck3.Text = "Free Check 3"
        '
        'chkFreeCheck4
        '
        Me.chkFreeCheck4.BxFieldId = "UFBOOLEAN4"
        Me.chkFreeCheck4.BxImportant = False
        Me.chkFreeCheck4.BxLabelField = Me.lblFreeCheck4
        Me.chkFreeCheck4.BxParallelField = Nothing
        Me.chkFreeCheck4.BxParallelParentField = Me.chkFreeCheck3
        Me.chkFreeCheck4.BxPreviousField = Nothing
        Me.chkFreeCheck4.BxTableId = "CALPROCEDURE"
        Me.chkFreeCheck4.BxUserHidable = True
        Me.chkFreeCheck4.Enabled = False
        Me.chkFreeCheck4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck4.Location = New System.Drawing.Point(517, 3281)
        Me.chkFreeCheck4.Name = "chkFreeCheck4"
        Me.chkFreeCheck4.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck4.TabIndex = 239
        '
        'lblFreeCheck4
        '
        Me.lblFreeCheck4.AutoEllipsis = True
        Me.lblFreeCheck4.BxParallelParentField = Me.chkFreeCheck4
        Me.lblFreeCheck4.BxPreviousField = Nothing
        Me.lblFreeCheck4.Location = New System.Drawing.Point(309, 3281)
        Me.lblFreeCheck4.Name = "lblFreeCheck4"
        Me.lblFreeCheck4.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck4.TabIndex = 238
        Me.lblFreeCheck4.Text = "Free Check 4"
        '
        'chkFreeCheck1
        '
        Me.chkFreeCheck1.BxFieldId = "UFBOOLEAN1"
        Me.chkFreeCheck1.BxImportant = False
        Me.chkFreeCheck1.BxLabelField = Me.lblFreeCheck1
        Me.chkFreeCheck1.BxParallelField = Me.chkFreeCheck2
        Me.chkFreeCheck1.BxParallelParentField = Nothing
        Me.chkFreeCheck1.BxPreviousField = Me.txtFree5
        Me.chkFreeCheck1.BxTableId = "CALPROCEDURE"
        Me.chkFreeCheck1.BxUserHidable = True
        Me.chkFreeCheck1.Enabled = False
        Me.chkFreeCheck1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck1.Location = New System.Drawing.Point(208, 3256)
        Me.chkFreeCheck1.Name = "chkFreeCheck1"
        Me.chkFreeCheck1.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck1.TabIndex = 233
        '
        'lblFreeCheck1
        '
        Me.lblFreeCheck1.AutoEllipsis = True
        Me.lblFreeCheck1.BxParallelParentField = Me.chkFreeCheck1
        Me.lblFreeCheck1.BxPreviousField = Nothing
        Me.lblFreeCheck1.Location = New System.Drawing.Point(8, 3256)
        Me.lblFreeCheck1.Name = "lblFreeCheck1"
        Me.lblFreeCheck1.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck1.TabIndex = 232
        Me.lblFreeCheck1.Text = "Free Check 1"
        '
        'chkFreeCheck2
        '
        Me.chkFreeCheck2.BxFieldId = "UFBOOLEAN2"
        Me.chkFreeCheck2.BxImportant = False
        Me.chkFreeCheck2.BxLabelField = Me.lblFreeCheck2
        Me.chkFreeCheck2.BxParallelField = Nothing
        Me.chkFreeCheck2.BxParallelParentField = Me.chkFreeCheck1
        Me.chkFreeCheck2.BxPreviousField = Nothing
        Me.chkFreeCheck2.BxTableId = "CALPROCEDURE"
        Me.chkFreeCheck2.BxUserHidable = True
        Me.chkFreeCheck2.Enabled = False
        Me.chkFreeCheck2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck2.Location = New System.Drawing.Point(517, 3256)
        Me.chkFreeCheck2.Name = "chkFreeCheck2"
        Me.chkFreeCheck2.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck2.TabIndex = 235
        '
        'lblFreeCheck2
        '
        Me.lblFreeCheck2.AutoEllipsis = True
        Me.lblFreeCheck2.BxParallelParentField = Me.chkFreeCheck2
        Me.lblFreeCheck2.BxPreviousField = Nothing
        Me.lblFreeCheck2.Location = New System.Drawing.Point(309, 3256)
        Me.lblFreeCheck2.Name = "lblFreeCheck2"
        Me.lblFreeCheck2.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck2.TabIndex = 234
        Me.lblFreeCheck2.Text = "Free Check 2"
        '
        'txtFree5
        '
        Me.txtFree5.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree5.BxDblClickNotepad = False
        Me.txtFree5.BxFieldId = "UFTEXT5"
        Me.txtFree5.BxImportant = False
        Me.txtFree5.BxLabelField = Me.lblFree5
        Me.txtFree5.BxParallelField = Nothing
        Me.txtFree5.BxParallelParentField = Nothing
        Me.txtFree5.BxPreviousField = Me.txtFree4
        Me.txtFree5.BxTableId = "CALPROCEDURE"
        Me.txtFree5.BxUserHidable = True
        Me.txtFree5.Enabled = False
        Me.txtFree5.Location = New System.Drawing.Point(208, 3232)
        Me.txtFree5.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree5.MaxLength = 254
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(460, 20)
        Me.txtFree5.TabIndex = 231
        '
        'lblFree5
        '
        Me.lblFree5.AutoEllipsis = True
        Me.lblFree5.BxParallelParentField = Me.txtFree5
        Me.lblFree5.BxPreviousField = Nothing
    End Sub

End Class
End Namespace
