Namespace DataForm
    Partial Public Class CalProcedure
        Inherits RenmeNia.DtViewWithFilterBase

#Region "InitializeComponent"

#Region "Generated in InitializeComponentPart # "

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponentPart4()
            '
            'txtScaleErrorRange6
            '
            Me.txtScaleErrorRange6.BxLabelField = Me.lblRejectIfScaleError6
            Me.txtScaleErrorRange6.BxParallelField = Me.txtRejectIfScaleError6
            Me.txtScaleErrorRange6.BxParallelParentField = Nothing
            Me.txtScaleErrorRange6.BxPreviousField = Me.txtScaleErrorRange5
            Me.txtScaleErrorRange6.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange6.BxUserHidable = False
            Me.txtScaleErrorRange6.Enabled = False
            Me.txtScaleErrorRange6.Location = New System.Drawing.Point(208, 624)
            Me.txtScaleErrorRange6.Name = "txtScaleErrorRange6"
            Me.txtScaleErrorRange6.ReadOnly = True
            Me.txtScaleErrorRange6.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange6.TabIndex = 74
            '
            'lblRejectIfScaleError6
            '
            Me.lblRejectIfScaleError6.AutoEllipsis = True
            Me.lblRejectIfScaleError6.BxParallelParentField = Me.txtScaleErrorRange6
            Me.lblRejectIfScaleError6.BxPreviousField = Nothing
            Me.lblRejectIfScaleError6.Location = New System.Drawing.Point(8, 624)
            Me.lblRejectIfScaleError6.Name = "lblRejectIfScaleError6"
            Me.lblRejectIfScaleError6.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError6.TabIndex = 73
            Me.lblRejectIfScaleError6.Text = "MPE Range 6"
            '
            'txtRejectIfScaleError6
            '
            Me.txtRejectIfScaleError6.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError6.BxDblClickNotepad = False
            Me.txtRejectIfScaleError6.BxFieldId = "SCALEREJECTIFERROR6"
            Me.txtRejectIfScaleError6.BxImportant = False
            Me.txtRejectIfScaleError6.BxLabelField = Nothing
            Me.txtRejectIfScaleError6.BxParallelField = Nothing
            Me.txtRejectIfScaleError6.BxParallelParentField = Me.txtScaleErrorRange6
            Me.txtRejectIfScaleError6.BxPreviousField = Me.txtRejectIfScaleError5
            Me.txtRejectIfScaleError6.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError6.BxUserHidable = True
            Me.txtRejectIfScaleError6.Enabled = False
            Me.txtRejectIfScaleError6.Location = New System.Drawing.Point(430, 624)
            Me.txtRejectIfScaleError6.Name = "txtRejectIfScaleError6"
            Me.txtRejectIfScaleError6.ReadOnly = True
            Me.txtRejectIfScaleError6.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError6.TabIndex = 77
            '
            'txtRejectIfScaleError5
            '
            Me.txtRejectIfScaleError5.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError5.BxDblClickNotepad = False
            Me.txtRejectIfScaleError5.BxFieldId = "SCALEREJECTIFERROR5"
            Me.txtRejectIfScaleError5.BxImportant = False
            Me.txtRejectIfScaleError5.BxLabelField = Nothing
            Me.txtRejectIfScaleError5.BxParallelField = Nothing
            Me.txtRejectIfScaleError5.BxParallelParentField = Me.txtScaleErrorRange5
            Me.txtRejectIfScaleError5.BxPreviousField = Me.txtRejectIfScaleError4
            Me.txtRejectIfScaleError5.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError5.BxUserHidable = True
            Me.txtRejectIfScaleError5.Enabled = False
            Me.txtRejectIfScaleError5.Location = New System.Drawing.Point(430, 600)
            Me.txtRejectIfScaleError5.Name = "txtRejectIfScaleError5"
            Me.txtRejectIfScaleError5.ReadOnly = True
            Me.txtRejectIfScaleError5.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError5.TabIndex = 70
            '
            'txtScaleErrorRange5
            '
            Me.txtScaleErrorRange5.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange5.BxDblClickNotepad = False
            Me.txtScaleErrorRange5.BxFieldId = "SCALEERRORRANGE5"
            Me.txtScaleErrorRange5.BxImportant = False
            Me.txtScaleErrorRange5.BxLabelField = Me.lblRejectIfScaleError5
            Me.txtScaleErrorRange5.BxParallelField = Me.txtRejectIfScaleError5
            Me.txtScaleErrorRange5.BxParallelParentField = Nothing
            Me.txtScaleErrorRange5.BxPreviousField = Me.txtScaleErrorRange4
            Me.txtScaleErrorRange5.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange5.BxUserHidable = False
            Me.txtScaleErrorRange5.Enabled = False
            Me.txtScaleErrorRange5.Location = New System.Drawing.Point(208, 600)
            Me.txtScaleErrorRange5.Name = "txtScaleErrorRange5"
            Me.txtScaleErrorRange5.ReadOnly = True
            Me.txtScaleErrorRange5.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange5.TabIndex = 67
            '
            'lblRejectIfScaleError5
            '
            Me.lblRejectIfScaleError5.AutoEllipsis = True
            Me.lblRejectIfScaleError5.BxParallelParentField = Me.txtScaleErrorRange5
            Me.lblRejectIfScaleError5.BxPreviousField = Nothing
            Me.lblRejectIfScaleError5.Location = New System.Drawing.Point(8, 600)
            Me.lblRejectIfScaleError5.Name = "lblRejectIfScaleError5"
            Me.lblRejectIfScaleError5.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError5.TabIndex = 66
            Me.lblRejectIfScaleError5.Text = "MPE Range 5"
            '
            'txtScaleErrorRange4
            '
            Me.txtScaleErrorRange4.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange4.BxDblClickNotepad = False
            Me.txtScaleErrorRange4.BxFieldId = "SCALEERRORRANGE4"
            Me.txtScaleErrorRange4.BxImportant = False
            Me.txtScaleErrorRange4.BxLabelField = Me.lblRejectIfScaleError4
            Me.txtScaleErrorRange4.BxParallelField = Me.txtRejectIfScaleError4
            Me.txtScaleErrorRange4.BxParallelParentField = Nothing
            Me.txtScaleErrorRange4.BxPreviousField = Me.txtScaleErrorRange3
            Me.txtScaleErrorRange4.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange4.BxUserHidable = False
            Me.txtScaleErrorRange4.Enabled = False
            Me.txtScaleErrorRange4.Location = New System.Drawing.Point(208, 576)
            Me.txtScaleErrorRange4.Name = "txtScaleErrorRange4"
            Me.txtScaleErrorRange4.ReadOnly = True
            Me.txtScaleErrorRange4.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange4.TabIndex = 60
            '
            'lblRejectIfScaleError4
            '
            Me.lblRejectIfScaleError4.AutoEllipsis = True
            Me.lblRejectIfScaleError4.BxParallelParentField = Me.txtScaleErrorRange4
            Me.lblRejectIfScaleError4.BxPreviousField = Nothing
            Me.lblRejectIfScaleError4.Location = New System.Drawing.Point(8, 576)
            Me.lblRejectIfScaleError4.Name = "lblRejectIfScaleError4"
            Me.lblRejectIfScaleError4.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError4.TabIndex = 59
            Me.lblRejectIfScaleError4.Text = "MPE Range 4"
            '
            'txtRejectIfScaleError4
            '
            Me.txtRejectIfScaleError4.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError4.BxDblClickNotepad = False
            Me.txtRejectIfScaleError4.BxFieldId = "SCALEREJECTIFERROR4"
            Me.txtRejectIfScaleError4.BxImportant = False
            Me.txtRejectIfScaleError4.BxLabelField = Nothing
            Me.txtRejectIfScaleError4.BxParallelField = Nothing
            Me.txtRejectIfScaleError4.BxParallelParentField = Me.txtScaleErrorRange4
            Me.txtRejectIfScaleError4.BxPreviousField = Me.txtRejectIfScaleError3
            Me.txtRejectIfScaleError4.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError4.BxUserHidable = True
            Me.txtRejectIfScaleError4.Enabled = False
            Me.txtRejectIfScaleError4.Location = New System.Drawing.Point(430, 576)
            Me.txtRejectIfScaleError4.Name = "txtRejectIfScaleError4"
            Me.txtRejectIfScaleError4.ReadOnly = True
            Me.txtRejectIfScaleError4.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError4.TabIndex = 63
            '
            'txtRejectIfScaleError3
            '
            Me.txtRejectIfScaleError3.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError3.BxDblClickNotepad = False
            Me.txtRejectIfScaleError3.BxFieldId = "SCALEREJECTIFERROR3"
            Me.txtRejectIfScaleError3.BxImportant = False
            Me.txtRejectIfScaleError3.BxLabelField = Nothing
            Me.txtRejectIfScaleError3.BxParallelField = Nothing
            Me.txtRejectIfScaleError3.BxParallelParentField = Me.txtScaleErrorRange3
            Me.txtRejectIfScaleError3.BxPreviousField = Me.txtRejectIfScaleError2
            Me.txtRejectIfScaleError3.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError3.BxUserHidable = True
            Me.txtRejectIfScaleError3.Enabled = False
            Me.txtRejectIfScaleError3.Location = New System.Drawing.Point(430, 552)
            Me.txtRejectIfScaleError3.Name = "txtRejectIfScaleError3"
            Me.txtRejectIfScaleError3.ReadOnly = True
            Me.txtRejectIfScaleError3.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError3.TabIndex = 56
            '
            'txtScaleErrorRange3
            '
            Me.txtScaleErrorRange3.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange3.BxDblClickNotepad = False
            Me.txtScaleErrorRange3.BxFieldId = "SCALEERRORRANGE3"
            Me.txtScaleErrorRange3.BxImportant = False
            Me.txtScaleErrorRange3.BxLabelField = Me.lblRejectIfScaleError3
            Me.txtScaleErrorRange3.BxParallelField = Me.txtRejectIfScaleError3
            Me.txtScaleErrorRange3.BxParallelParentField = Nothing
            Me.txtScaleErrorRange3.BxPreviousField = Me.txtScaleErrorRange2
            Me.txtScaleErrorRange3.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange3.BxUserHidable = False
            Me.txtScaleErrorRange3.Enabled = False
            Me.txtScaleErrorRange3.Location = New System.Drawing.Point(208, 552)
            Me.txtScaleErrorRange3.Name = "txtScaleErrorRange3"
            Me.txtScaleErrorRange3.ReadOnly = True
            Me.txtScaleErrorRange3.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange3.TabIndex = 53
            '
            'lblRejectIfScaleError3
            '
            Me.lblRejectIfScaleError3.AutoEllipsis = True
            Me.lblRejectIfScaleError3.BxParallelParentField = Me.txtScaleErrorRange3
            Me.lblRejectIfScaleError3.BxPreviousField = Nothing
            Me.lblRejectIfScaleError3.Location = New System.Drawing.Point(8, 552)
            Me.lblRejectIfScaleError3.Name = "lblRejectIfScaleError3"
            Me.lblRejectIfScaleError3.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError3.TabIndex = 52
            Me.lblRejectIfScaleError3.Text = "MPE Range 3"
            '
            'txtScaleErrorRange2
            '
            Me.txtScaleErrorRange2.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange2.BxDblClickNotepad = False
            Me.txtScaleErrorRange2.BxFieldId = "SCALEERRORRANGE2"
            Me.txtScaleErrorRange2.BxImportant = False
            Me.txtScaleErrorRange2.BxLabelField = Me.lblRejectIfScaleError2
            Me.txtScaleErrorRange2.BxParallelField = Me.txtRejectIfScaleError2
            Me.txtScaleErrorRange2.BxParallelParentField = Nothing
            Me.txtScaleErrorRange2.BxPreviousField = Me.txtScaleErrorRange1
            Me.txtScaleErrorRange2.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange2.BxUserHidable = False
            Me.txtScaleErrorRange2.Enabled = False
            Me.txtScaleErrorRange2.Location = New System.Drawing.Point(208, 528)
            Me.txtScaleErrorRange2.Name = "txtScaleErrorRange2"
            Me.txtScaleErrorRange2.ReadOnly = True
            Me.txtScaleErrorRange2.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange2.TabIndex = 46
            '
            'lblRejectIfScaleError2
            '
            Me.lblRejectIfScaleError2.AutoEllipsis = True
            Me.lblRejectIfScaleError2.BxParallelParentField = Me.txtScaleErrorRange2
            Me.lblRejectIfScaleError2.BxPreviousField = Nothing
            Me.lblRejectIfScaleError2.Location = New System.Drawing.Point(8, 528)
            Me.lblRejectIfScaleError2.Name = "lblRejectIfScaleError2"
            Me.lblRejectIfScaleError2.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError2.TabIndex = 45
            Me.lblRejectIfScaleError2.Text = "MPE Range 2"
            '
            'txtRejectIfScaleError2
            '
            Me.txtRejectIfScaleError2.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError2.BxDblClickNotepad = False
            Me.txtRejectIfScaleError2.BxFieldId = "SCALEREJECTIFERROR2"
            Me.txtRejectIfScaleError2.BxImportant = False
            Me.txtRejectIfScaleError2.BxLabelField = Nothing
            Me.txtRejectIfScaleError2.BxParallelField = Nothing
            Me.txtRejectIfScaleError2.BxParallelParentField = Me.txtScaleErrorRange2
            Me.txtRejectIfScaleError2.BxPreviousField = Me.txtRejectIfScaleError1
            Me.txtRejectIfScaleError2.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError2.BxUserHidable = True
            Me.txtRejectIfScaleError2.Enabled = False
            Me.txtRejectIfScaleError2.Location = New System.Drawing.Point(430, 528)
            Me.txtRejectIfScaleError2.Name = "txtRejectIfScaleError2"
            Me.txtRejectIfScaleError2.ReadOnly = True
            Me.txtRejectIfScaleError2.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError2.TabIndex = 49
            '
            'txtRejectIfScaleError1
            '
            Me.txtRejectIfScaleError1.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError1.BxDblClickNotepad = False
            Me.txtRejectIfScaleError1.BxFieldId = "SCALEREJECTIFERROR1"
            Me.txtRejectIfScaleError1.BxImportant = False
            Me.txtRejectIfScaleError1.BxLabelField = Nothing
            Me.txtRejectIfScaleError1.BxParallelField = Nothing
            Me.txtRejectIfScaleError1.BxParallelParentField = Me.txtScaleErrorRange1
            Me.txtRejectIfScaleError1.BxPreviousField = Nothing
            Me.txtRejectIfScaleError1.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError1.BxUserHidable = True
            Me.txtRejectIfScaleError1.Enabled = False
            Me.txtRejectIfScaleError1.Location = New System.Drawing.Point(430, 504)
            Me.txtRejectIfScaleError1.Name = "txtRejectIfScaleError1"
            Me.txtRejectIfScaleError1.ReadOnly = True
            Me.txtRejectIfScaleError1.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError1.TabIndex = 42
            '
            'txtScaleErrorRange1
            '
            Me.txtScaleErrorRange1.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange1.BxDblClickNotepad = False
            Me.txtScaleErrorRange1.BxFieldId = "SCALEERRORRANGE1"
            Me.txtScaleErrorRange1.BxImportant = False
            Me.txtScaleErrorRange1.BxLabelField = Me.lblRejectIfScaleError1
            Me.txtScaleErrorRange1.BxParallelField = Me.txtRejectIfScaleError1
            Me.txtScaleErrorRange1.BxParallelParentField = Nothing
            Me.txtScaleErrorRange1.BxPreviousField = Me.cboAccuracyClass
            Me.txtScaleErrorRange1.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange1.BxUserHidable = False
            Me.txtScaleErrorRange1.Enabled = False
            Me.txtScaleErrorRange1.Location = New System.Drawing.Point(208, 504)
            Me.txtScaleErrorRange1.Name = "txtScaleErrorRange1"
            Me.txtScaleErrorRange1.ReadOnly = True
            Me.txtScaleErrorRange1.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange1.TabIndex = 39
            '
            'lblRejectIfScaleError1
            '
            Me.lblRejectIfScaleError1.AutoEllipsis = True
            Me.lblRejectIfScaleError1.BxParallelParentField = Me.txtScaleErrorRange1
            Me.lblRejectIfScaleError1.BxPreviousField = Nothing
            Me.lblRejectIfScaleError1.Location = New System.Drawing.Point(8, 504)
            Me.lblRejectIfScaleError1.Name = "lblRejectIfScaleError1"
            Me.lblRejectIfScaleError1.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError1.TabIndex = 38
            Me.lblRejectIfScaleError1.Text = "MPE Range 1"
            '
            'cboAccuracyClass
            '
            Me.cboAccuracyClass.BackColor = System.Drawing.SystemColors.Window
            Me.cboAccuracyClass.BxEditable = False
            Me.cboAccuracyClass.BxFieldId = "SCALEACCURACYCLASSCODE"
            Me.cboAccuracyClass.BxImportant = False
            Me.cboAccuracyClass.BxItemAddNew = False
            Me.cboAccuracyClass.BxItemInFilterMode = False
            Me.cboAccuracyClass.BxItemNothing = False
            Me.cboAccuracyClass.BxLabelField = Me.lblAccuracyClass
            Me.cboAccuracyClass.BxListSource = Nothing
            Me.cboAccuracyClass.BxParallelField = Nothing
            Me.cboAccuracyClass.BxParallelParentField = Nothing
            Me.cboAccuracyClass.BxPreviousField = Me.txtExceptionTriggerError
            Me.cboAccuracyClass.BxTableId = "CALPROCEDURE"
            Me.cboAccuracyClass.BxUserHidable = False
            Me.cboAccuracyClass.DiscardUpdate = False
            Me.cboAccuracyClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboAccuracyClass.Enabled = False
            Me.cboAccuracyClass.Location = New System.Drawing.Point(208, 479)
            Me.cboAccuracyClass.Name = "cboAccuracyClass"
            Me.cboAccuracyClass.Size = New System.Drawing.Size(120, 21)
            Me.cboAccuracyClass.TabIndex = 36
            '
            'lblAccuracyClass
            '
            Me.lblAccuracyClass.AutoEllipsis = True
            Me.lblAccuracyClass.BxParallelParentField = Me.cboAccuracyClass
            Me.lblAccuracyClass.BxPreviousField = Nothing
            Me.lblAccuracyClass.Location = New System.Drawing.Point(8, 479)
            Me.lblAccuracyClass.Name = "lblAccuracyClass"
            Me.lblAccuracyClass.Size = New System.Drawing.Size(200, 21)
            Me.lblAccuracyClass.TabIndex = 35
            Me.lblAccuracyClass.Text = "Accuracy Class"
            '
            'txtExceptionTriggerError
            '
            Me.txtExceptionTriggerError.BackColor = System.Drawing.SystemColors.Window
            Me.txtExceptionTriggerError.BxDblClickNotepad = False
            Me.txtExceptionTriggerError.BxFieldId = "EXCEPTIONTRIGGERERROR"
            Me.txtExceptionTriggerError.BxImportant = False
            Me.txtExceptionTriggerError.BxLabelField = Me.lblExceptionTrigError
            Me.txtExceptionTriggerError.BxParallelField = Me.lblDtExceptionTrigErrorUnit
            Me.txtExceptionTriggerError.BxParallelParentField = Nothing
            Me.txtExceptionTriggerError.BxPreviousField = Me.cboErrorResolution
            Me.txtExceptionTriggerError.BxTableId = "CALPROCEDURE"
            Me.txtExceptionTriggerError.BxUserHidable = True
            Me.txtExceptionTriggerError.Enabled = False
            Me.txtExceptionTriggerError.Location = New System.Drawing.Point(208, 455)
            Me.txtExceptionTriggerError.Name = "txtExceptionTriggerError"
            Me.txtExceptionTriggerError.ReadOnly = True
            Me.txtExceptionTriggerError.Size = New System.Drawing.Size(120, 20)
            Me.txtExceptionTriggerError.TabIndex = 33
            Me.txtExceptionTriggerError.Visible = False
            '
            'lblExceptionTrigError
            '
            Me.lblExceptionTrigError.AutoEllipsis = True
            Me.lblExceptionTrigError.BxParallelParentField = Me.txtExceptionTriggerError
            Me.lblExceptionTrigError.BxPreviousField = Nothing
            Me.lblExceptionTrigError.Location = New System.Drawing.Point(8, 455)
            Me.lblExceptionTrigError.Name = "lblExceptionTrigError"
            Me.lblExceptionTrigError.Size = New System.Drawing.Size(200, 21)
            Me.lblExceptionTrigError.TabIndex = 32
            Me.lblExceptionTrigError.Text = "Exception Trigger Error"
            Me.lblExceptionTrigError.Visible = False
            '
            'lblDtExceptionTrigErrorUnit
            '
            Me.lblDtExceptionTrigErrorUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblDtExceptionTrigErrorUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblDtExceptionTrigErrorUnit.BxFieldId = ""
            Me.lblDtExceptionTrigErrorUnit.BxLabelField = Nothing
            Me.lblDtExceptionTrigErrorUnit.BxParallelField = Nothing
            Me.lblDtExceptionTrigErrorUnit.BxParallelParentField = Me.txtExceptionTriggerError
            Me.lblDtExceptionTrigErrorUnit.BxPreviousField = Nothing
            Me.lblDtExceptionTrigErrorUnit.BxTableId = ""
            Me.lblDtExceptionTrigErrorUnit.Enabled = False
            Me.lblDtExceptionTrigErrorUnit.Location = New System.Drawing.Point(341, 455)
            Me.lblDtExceptionTrigErrorUnit.MaximumSize = New System.Drawing.Size(232, 0)
            Me.lblDtExceptionTrigErrorUnit.Multiline = True
            Me.lblDtExceptionTrigErrorUnit.Name = "lblDtExceptionTrigErrorUnit"
            Me.lblDtExceptionTrigErrorUnit.ReadOnly = True
            Me.lblDtExceptionTrigErrorUnit.Size = New System.Drawing.Size(164, 21)
            Me.lblDtExceptionTrigErrorUnit.TabIndex = 34
            Me.lblDtExceptionTrigErrorUnit.TabStop = False
            Me.lblDtExceptionTrigErrorUnit.Visible = False
            Me.lblDtExceptionTrigErrorUnit.WordWrap = False
            '
            'cboErrorResolution
            '
            Me.cboErrorResolution.BackColor = System.Drawing.SystemColors.Window
            Me.cboErrorResolution.BxEditable = False
            Me.cboErrorResolution.BxFieldId = "ERRORRESOLUTION"
            Me.cboErrorResolution.BxImportant = True
            Me.cboErrorResolution.BxItemAddNew = False
            Me.cboErrorResolution.BxItemInFilterMode = False
            Me.cboErrorResolution.BxItemNothing = False
            Me.cboErrorResolution.BxLabelField = Me.lblErrorResolution
            Me.cboErrorResolution.BxListSource = Nothing
            Me.cboErrorResolution.BxParallelField = Nothing
            Me.cboErrorResolution.BxParallelParentField = Nothing
            Me.cboErrorResolution.BxPreviousField = Me.txtAdjustToError
            Me.cboErrorResolution.BxTableId = "CALPROCEDURE"
            Me.cboErrorResolution.BxUserHidable = False
            Me.cboErrorResolution.DiscardUpdate = False
            Me.cboErrorResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboErrorResolution.Enabled = False
            Me.cboErrorResolution.Location = New System.Drawing.Point(208, 430)
            Me.cboErrorResolution.MaximumSize = New System.Drawing.Size(232, 0)
            Me.cboErrorResolution.Name = "cboErrorResolution"
            Me.cboErrorResolution.Size = New System.Drawing.Size(120, 21)
            Me.cboErrorResolution.TabIndex = 31
            '
            'lblErrorResolution
            '
            Me.lblErrorResolution.AutoEllipsis = True
            Me.lblErrorResolution.BxParallelParentField = Me.cboErrorResolution
            Me.lblErrorResolution.BxPreviousField = Nothing
            Me.lblErrorResolution.Location = New System.Drawing.Point(8, 430)
            Me.lblErrorResolution.Name = "lblErrorResolution"
            Me.lblErrorResolution.Size = New System.Drawing.Size(200, 21)
            Me.lblErrorResolution.TabIndex = 30
            Me.lblErrorResolution.Text = "Error Resolution"
            '
            'txtAdjustToError
            '
            Me.txtAdjustToError.BackColor = System.Drawing.SystemColors.Window
            Me.txtAdjustToError.BxDblClickNotepad = False
            Me.txtAdjustToError.BxFieldId = "ADJUSTTOERROR"
            Me.txtAdjustToError.BxImportant = False
            Me.txtAdjustToError.BxLabelField = Me.lblAdjustToError
            Me.txtAdjustToError.BxParallelField = Me.lblDtAdjustToErrorUnit
            Me.txtAdjustToError.BxParallelParentField = Nothing
            Me.txtAdjustToError.BxPreviousField = Me.txtDontAdjustIfErr
            Me.txtAdjustToError.BxTableId = "CALPROCEDURE"
            Me.txtAdjustToError.BxUserHidable = True
            Me.txtAdjustToError.Enabled = False
            Me.txtAdjustToError.Location = New System.Drawing.Point(208, 406)
            Me.txtAdjustToError.Name = "txtAdjustToError"
            Me.txtAdjustToError.ReadOnly = True
            Me.txtAdjustToError.Size = New System.Drawing.Size(120, 20)
            Me.txtAdjustToError.TabIndex = 28
            '
            'lblAdjustToError
            '
            Me.lblAdjustToError.AutoEllipsis = True
            Me.lblAdjustToError.BxParallelParentField = Me.txtAdjustToError
            Me.lblAdjustToError.BxPreviousField = Nothing
            Me.lblAdjustToError.Location = New System.Drawing.Point(8, 406)
            Me.lblAdjustToError.Name = "lblAdjustToError"
            Me.lblAdjustToError.Size = New System.Drawing.Size(200, 21)
            Me.lblAdjustToError.TabIndex = 27
            Me.lblAdjustToError.Text = "Adjust To Error <"
            '
            'lblDtAdjustToErrorUnit
            '
            Me.lblDtAdjustToErrorUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblDtAdjustToErrorUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblDtAdjustToErrorUnit.BxFieldId = ""
            Me.lblDtAdjustToErrorUnit.BxLabelField = Nothing
            Me.lblDtAdjustToErrorUnit.BxParallelField = Nothing
            Me.lblDtAdjustToErrorUnit.BxParallelParentField = Me.txtAdjustToError
            Me.lblDtAdjustToErrorUnit.BxPreviousField = Nothing
            Me.lblDtAdjustToErrorUnit.BxTableId = ""
            Me.lblDtAdjustToErrorUnit.Enabled = False
            Me.lblDtAdjustToErrorUnit.Location = New System.Drawing.Point(341, 406)
            Me.lblDtAdjustToErrorUnit.MaximumSize = New System.Drawing.Size(232, 0)
            Me.lblDtAdjustToErrorUnit.Multiline = True
            Me.lblDtAdjustToErrorUnit.Name = "lblDtAdjustToErrorUnit"
            Me.lblDtAdjustToErrorUnit.ReadOnly = True
            Me.lblDtAdjustToErrorUnit.Size = New System.Drawing.Size(164, 21)
            Me.lblDtAdjustToErrorUnit.TabIndex = 29
            Me.lblDtAdjustToErrorUnit.TabStop = False
            Me.lblDtAdjustToErrorUnit.WordWrap = False
            '
            'txtDontAdjustIfErr
            '
            Me.txtDontAdjustIfErr.BackColor = System.Drawing.SystemColors.Window
            Me.txtDontAdjustIfErr.BxDblClickNotepad = False
            Me.txtDontAdjustIfErr.BxFieldId = "DONTADJUSTIFERROR"
            Me.txtDontAdjustIfErr.BxImportant = False
            Me.txtDontAdjustIfErr.BxLabelField = Me.lblDontAdjustIfErr
            Me.txtDontAdjustIfErr.BxParallelField = Me.lblDtDontAdjustIfErrUnit
            Me.txtDontAdjustIfErr.BxParallelParentField = Nothing
            Me.txtDontAdjustIfErr.BxPreviousField = Me.txtAdjustIfErr
            Me.txtDontAdjustIfErr.BxTableId = "CALPROCEDURE"
            Me.txtDontAdjustIfErr.BxUserHidable = True
            Me.txtDontAdjustIfErr.Enabled = False
            Me.txtDontAdjustIfErr.Location = New System.Drawing.Point(208, 382)
            Me.txtDontAdjustIfErr.Name = "txtDontAdjustIfErr"
            Me.txtDontAdjustIfErr.ReadOnly = True
            Me.txtDontAdjustIfErr.Size = New System.Drawing.Size(120, 20)
            Me.txtDontAdjustIfErr.TabIndex = 25
            '
            'lblDontAdjustIfErr
            '
            Me.lblDontAdjustIfErr.AutoEllipsis = True
            Me.lblDontAdjustIfErr.BxParallelParentField = Me.txtDontAdjustIfErr
            Me.lblDontAdjustIfErr.BxPreviousField = Nothing
            Me.lblDontAdjustIfErr.Location = New System.Drawing.Point(8, 382)
            Me.lblDontAdjustIfErr.Name = "lblDontAdjustIfErr"
            Me.lblDontAdjustIfErr.Size = New System.Drawing.Size(200, 21)
            Me.lblDontAdjustIfErr.TabIndex = 24
            Me.lblDontAdjustIfErr.Text = "Don't Adjust If Error <"
            '
            'lblDtDontAdjustIfErrUnit
            '
            Me.lblDtDontAdjustIfErrUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblDtDontAdjustIfErrUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblDtDontAdjustIfErrUnit.BxFieldId = ""
            Me.lblDtDontAdjustIfErrUnit.BxLabelField = Nothing
            Me.lblDtDontAdjustIfErrUnit.BxParallelField = Nothing
            Me.lblDtDontAdjustIfErrUnit.BxParallelParentField = Me.txtDontAdjustIfErr
            Me.lblDtDontAdjustIfErrUnit.BxPreviousField = Nothing
            Me.lblDtDontAdjustIfErrUnit.BxTableId = ""
            Me.lblDtDontAdjustIfErrUnit.Enabled = False
            Me.lblDtDontAdjustIfErrUnit.Location = New System.Drawing.Point(341, 382)
            Me.lblDtDontAdjustIfErrUnit.MaximumSize = New System.Drawing.Size(232, 0)
            Me.lblDtDontAdjustIfErrUnit.Multiline = True
            Me.lblDtDontAdjustIfErrUnit.Name = "lblDtDontAdjustIfErrUnit"
            Me.lblDtDontAdjustIfErrUnit.ReadOnly = True
            Me.lblDtDontAdjustIfErrUnit.Size = New System.Drawing.Size(164, 21)
            Me.lblDtDontAdjustIfErrUnit.TabIndex = 26
            Me.lblDtDontAdjustIfErrUnit.TabStop = False
            Me.lblDtDontAdjustIfErrUnit.WordWrap = False
            '
            'txtAdjustIfErr
            '
            Me.txtAdjustIfErr.BackColor = System.Drawing.SystemColors.Window
            Me.txtAdjustIfErr.BxDblClickNotepad = False
            Me.txtAdjustIfErr.BxFieldId = "ADJUSTIFERROR"
            Me.txtAdjustIfErr.BxImportant = False
            Me.txtAdjustIfErr.BxLabelField = Me.lblAdjustIfErr
            Me.txtAdjustIfErr.BxParallelField = Me.lblDtAdjustIfErrorUnit
            Me.txtAdjustIfErr.BxParallelParentField = Nothing
            Me.txtAdjustIfErr.BxPreviousField = Me.txtRejectIfErrRelative
            Me.txtAdjustIfErr.BxTableId = "CALPROCEDURE"
            Me.txtAdjustIfErr.BxUserHidable = True
            Me.txtAdjustIfErr.Enabled = False
            Me.txtAdjustIfErr.Location = New System.Drawing.Point(208, 358)
            Me.txtAdjustIfErr.Name = "txtAdjustIfErr"
            Me.txtAdjustIfErr.ReadOnly = True
            Me.txtAdjustIfErr.Size = New System.Drawing.Size(120, 20)
            Me.txtAdjustIfErr.TabIndex = 22
            '
            'lblAdjustIfErr
            '
            Me.lblAdjustIfErr.AutoEllipsis = True
            Me.lblAdjustIfErr.BxParallelParentField = Me.txtAdjustIfErr
            Me.lblAdjustIfErr.BxPreviousField = Nothing
            Me.lblAdjustIfErr.Location = New System.Drawing.Point(8, 358)
            Me.lblAdjustIfErr.Name = "lblAdjustIfErr"
            Me.lblAdjustIfErr.Size = New System.Drawing.Size(200, 21)
            Me.lblAdjustIfErr.TabIndex = 21
            Me.lblAdjustIfErr.Text = "Adjust If Error >"
            '
            'lblDtAdjustIfErrorUnit
            '
            Me.lblDtAdjustIfErrorUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblDtAdjustIfErrorUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblDtAdjustIfErrorUnit.BxFieldId = ""
            Me.lblDtAdjustIfErrorUnit.BxLabelField = Nothing
            Me.lblDtAdjustIfErrorUnit.BxParallelField = Nothing
            Me.lblDtAdjustIfErrorUnit.BxParallelParentField = Me.txtAdjustIfErr
            Me.lblDtAdjustIfErrorUnit.BxPreviousField = Nothing
            Me.lblDtAdjustIfErrorUnit.BxTableId = ""
            Me.lblDtAdjustIfErrorUnit.Enabled = False
            Me.lblDtAdjustIfErrorUnit.Location = New System.Drawing.Point(341, 358)
            Me.lblDtAdjustIfErrorUnit.MaximumSize = New System.Drawing.Size(232, 0)
            Me.lblDtAdjustIfErrorUnit.Multiline = True
            Me.lblDtAdjustIfErrorUnit.Name = "lblDtAdjustIfErrorUnit"
            Me.lblDtAdjustIfErrorUnit.ReadOnly = True
            Me.lblDtAdjustIfErrorUnit.Size = New System.Drawing.Size(164, 21)
            Me.lblDtAdjustIfErrorUnit.TabIndex = 23
            Me.lblDtAdjustIfErrorUnit.TabStop = False
            Me.lblDtAdjustIfErrorUnit.WordWrap = False
            '
            'txtRejectIfErrRelative
            '
            Me.txtRejectIfErrRelative.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfErrRelative.BxDblClickNotepad = False
            Me.txtRejectIfErrRelative.BxFieldId = "REJECTIFRELATIVEERROR"
            Me.txtRejectIfErrRelative.BxImportant = True
            Me.txtRejectIfErrRelative.BxLabelField = Me.lblRelativeError
            Me.txtRejectIfErrRelative.BxParallelField = Me.lblRelativeErrorType
            Me.txtRejectIfErrRelative.BxParallelParentField = Nothing
            Me.txtRejectIfErrRelative.BxPreviousField = Me.txtRejectIfErrConstant
            Me.txtRejectIfErrRelative.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfErrRelative.BxUserHidable = False
            Me.txtRejectIfErrRelative.Enabled = False
            Me.txtRejectIfErrRelative.Location = New System.Drawing.Point(208, 334)
            Me.txtRejectIfErrRelative.Name = "txtRejectIfErrRelative"
            Me.txtRejectIfErrRelative.ReadOnly = True
            Me.txtRejectIfErrRelative.Size = New System.Drawing.Size(120, 20)
            Me.txtRejectIfErrRelative.TabIndex = 19
            '
            'lblRelativeError
            '
            Me.lblRelativeError.AutoEllipsis = True
            Me.lblRelativeError.BxParallelParentField = Me.txtRejectIfErrRelative
            Me.lblRelativeError.BxPreviousField = Nothing
            Me.lblRelativeError.Location = New System.Drawing.Point(8, 334)
            Me.lblRelativeError.Name = "lblRelativeError"
            Me.lblRelativeError.Size = New System.Drawing.Size(200, 21)
            Me.lblRelativeError.TabIndex = 18
            Me.lblRelativeError.Text = "Reject If Error (Relative) >"
            '
            'lblRelativeErrorType
            '
            Me.lblRelativeErrorType.BackColor = System.Drawing.SystemColors.Window
            Me.lblRelativeErrorType.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblRelativeErrorType.BxFieldId = ""
            Me.lblRelativeErrorType.BxLabelField = Nothing
            Me.lblRelativeErrorType.BxParallelField = Nothing
            Me.lblRelativeErrorType.BxParallelParentField = Me.txtRejectIfErrRelative
            Me.lblRelativeErrorType.BxPreviousField = Nothing
            Me.lblRelativeErrorType.BxTableId = ""
            Me.lblRelativeErrorType.Enabled = False
            Me.lblRelativeErrorType.Location = New System.Drawing.Point(341, 334)
            Me.lblRelativeErrorType.MaximumSize = New System.Drawing.Size(232, 0)
            Me.lblRelativeErrorType.Multiline = True
            Me.lblRelativeErrorType.Name = "lblRelativeErrorType"
            Me.lblRelativeErrorType.ReadOnly = True
            Me.lblRelativeErrorType.Size = New System.Drawing.Size(164, 21)
            Me.lblRelativeErrorType.TabIndex = 20
            Me.lblRelativeErrorType.TabStop = False
            Me.lblRelativeErrorType.WordWrap = False
            '
            'txtRejectIfErrConstant
            '
            Me.txtRejectIfErrConstant.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfErrConstant.BxDblClickNotepad = False
            Me.txtRejectIfErrConstant.BxFieldId = "REJECTIFBASEERROR"
            Me.txtRejectIfErrConstant.BxImportant = True
            Me.txtRejectIfErrConstant.BxLabelField = Me.lblRejectIfError
            Me.txtRejectIfErrConstant.BxParallelField = Me.lblRejectIfErrorUnit
            Me.txtRejectIfErrConstant.BxParallelParentField = Nothing
            Me.txtRejectIfErrConstant.BxPreviousField = Me.cboSwErrorType
            Me.txtRejectIfErrConstant.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfErrConstant.BxUserHidable = False
            Me.txtRejectIfErrConstant.Enabled = False
            Me.txtRejectIfErrConstant.Location = New System.Drawing.Point(208, 310)
            Me.txtRejectIfErrConstant.Name = "txtRejectIfErrConstant"
            Me.txtRejectIfErrConstant.ReadOnly = True
            Me.txtRejectIfErrConstant.Size = New System.Drawing.Size(120, 20)
            Me.txtRejectIfErrConstant.TabIndex = 16
            '
            'lblRejectIfError
            '
            Me.lblRejectIfError.AutoEllipsis = True
            Me.lblRejectIfError.BxParallelParentField = Me.txtRejectIfErrConstant
            Me.lblRejectIfError.BxPreviousField = Nothing
            Me.lblRejectIfError.Location = New System.Drawing.Point(8, 310)
            Me.lblRejectIfError.Name = "lblRejectIfError"
            Me.lblRejectIfError.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfError.TabIndex = 15
            Me.lblRejectIfError.Text = "Reject If Error (Constant) >"
            '
            'lblRejectIfErrorUnit
            '
            Me.lblRejectIfErrorUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblRejectIfErrorUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblRejectIfErrorUnit.BxFieldId = ""
            Me.lblRejectIfErrorUnit.BxLabelField = Nothing
            Me.lblRejectIfErrorUnit.BxParallelField = Nothing
            Me.lblRejectIfErrorUnit.BxParallelParentField = Me.txtRejectIfErrConstant
            Me.lblRejectIfErrorUnit.BxPreviousField = Nothing
            Me.lblRejectIfErrorUnit.BxTableId = ""
            Me.lblRejectIfErrorUnit.Enabled = False
            Me.lblRejectIfErrorUnit.Location = New System.Drawing.Point(342, 310)
            Me.lblRejectIfErrorUnit.MaximumSize = New System.Drawing.Size(232, 0)
            Me.lblRejectIfErrorUnit.Multiline = True
            Me.lblRejectIfErrorUnit.Name = "lblRejectIfErrorUnit"
            Me.lblRejectIfErrorUnit.ReadOnly = True
            Me.lblRejectIfErrorUnit.Size = New System.Drawing.Size(164, 21)
            Me.lblRejectIfErrorUnit.TabIndex = 17
            Me.lblRejectIfErrorUnit.TabStop = False
            Me.lblRejectIfErrorUnit.WordWrap = False
            '
            'cboSwErrorType
            '
            Me.cboSwErrorType.BackColor = System.Drawing.SystemColors.Window
            Me.cboSwErrorType.BxEditable = False
            Me.cboSwErrorType.BxFieldId = "ERRORTYPECODE"
            Me.cboSwErrorType.BxImportant = True
            Me.cboSwErrorType.BxItemAddNew = False
            Me.cboSwErrorType.BxItemInFilterMode = False
            Me.cboSwErrorType.BxItemNothing = False
            Me.cboSwErrorType.BxLabelField = Me.lblErrCalcMethodSw
            Me.cboSwErrorType.BxListSource = Nothing
            Me.cboSwErrorType.BxParallelField = Nothing
            Me.cboSwErrorType.BxParallelParentField = Nothing
            Me.cboSwErrorType.BxPreviousField = Me.cboErrorType
            Me.cboSwErrorType.BxTableId = "CALPROCEDURE"
            Me.cboSwErrorType.BxUserHidable = False
            Me.cboSwErrorType.DiscardUpdate = False
            Me.cboSwErrorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboSwErrorType.Enabled = False
            Me.cboSwErrorType.Location = New System.Drawing.Point(208, 285)
            Me.cboSwErrorType.MaximumSize = New System.Drawing.Size(232, 0)
            Me.cboSwErrorType.Name = "cboSwErrorType"
            Me.cboSwErrorType.Size = New System.Drawing.Size(120, 21)
            Me.cboSwErrorType.TabIndex = 13
            Me.cboSwErrorType.Visible = False
            '
            'lblErrCalcMethodSw
            '
            Me.lblErrCalcMethodSw.AutoEllipsis = True
            Me.lblErrCalcMethodSw.BxParallelParentField = Me.cboSwErrorType
            Me.lblErrCalcMethodSw.BxPreviousField = Nothing
            Me.lblErrCalcMethodSw.Location = New System.Drawing.Point(8, 285)
            Me.lblErrCalcMethodSw.Name = "lblErrCalcMethodSw"
            Me.lblErrCalcMethodSw.Size = New System.Drawing.Size(200, 21)
            Me.lblErrCalcMethodSw.TabIndex = 248
            Me.lblErrCalcMethodSw.Text = "Error Calculation Method"
            '
            'cboErrorType
            '
            Me.cboErrorType.BackColor = System.Drawing.SystemColors.Window
            Me.cboErrorType.BxEditable = False
            Me.cboErrorType.BxFieldId = "ERRORTYPECODE"
            Me.cboErrorType.BxImportant = True
            Me.cboErrorType.BxItemAddNew = False
            Me.cboErrorType.BxItemInFilterMode = False
            Me.cboErrorType.BxItemNothing = False
            Me.cboErrorType.BxLabelField = Me.lblErrCalcMethod
            Me.cboErrorType.BxListSource = Nothing
            Me.cboErrorType.BxParallelField = Nothing
            Me.cboErrorType.BxParallelParentField = Nothing
            Me.cboErrorType.BxPreviousField = Me.DtDueDate
            Me.cboErrorType.BxTableId = "CALPROCEDURE"
            Me.cboErrorType.BxUserHidable = False
            Me.cboErrorType.DiscardUpdate = False
            Me.cboErrorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboErrorType.Enabled = False
            Me.cboErrorType.Location = New System.Drawing.Point(208, 260)
            Me.cboErrorType.Name = "cboErrorType"
            Me.cboErrorType.Size = New System.Drawing.Size(120, 21)
            Me.cboErrorType.TabIndex = 212
        End Sub

#End Region
#End Region

    End Class
End Namespace
