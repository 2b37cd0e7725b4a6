Namespace DataForm

    Partial Class CalibView
        Inherits RenmeNia.DtViewBase

        Friend WithEvents cboCalPeriod As RenmeNia.DtComboBox
        Friend WithEvents lblTrace As JalriZo.Label
        Friend WithEvents txtAssetNr As RenmeNia.DtTextBox
        Friend WithEvents txtTrace As RenmeNia.DtTextBox
        Friend WithEvents lblCalibrated As JalriZo.Label
        Friend WithEvents lblAssetNr As JalriZo.Label
        Friend WithEvents txtCalPeriod As RenmeNia.DtTextBox
        Friend WithEvents lblCalPeriod As JalriZo.Label
        Friend WithEvents lblCalmodel As JalriZo.Label
        Friend WithEvents cboCalModel As RenmeNia.DtComboBox
        Friend WithEvents lblCalSN As JalriZo.Label
        Friend WithEvents lblDueDate As JalriZo.Label
        Friend WithEvents txtCoverFact As RenmeNia.DtTextBox
        Friend WithEvents lblCoverFact As JalriZo.Label
        Friend WithEvents lblHierarchy As JalriZo.Label
        Friend WithEvents cboHierarchy As RenmeNia.DtComboBox
        Friend WithEvents txtCalSN As RenmeNia.DtTextBox
        Friend WithEvents CalibViewData1 As BrideLia.DataAware.CalibViewData
        Friend WithEvents lblPurchDate As JalriZo.Label
        Friend WithEvents txtNote As RenmeNia.DtTextBox
        Friend WithEvents lblNote As JalriZo.Label
        Friend WithEvents DocumentLinkView As DocumentLinkView

        'Required by the Windows Form Designer 
        Private components As System.ComponentModel.Container

        'UserControl overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                CalibViewData1.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.txtAssetNr = New RenmeNia.DtTextBox()
            Me.lblAssetNr = New JalriZo.Label()
            Me.txtCalSN = New RenmeNia.DtTextBox()
            Me.lblCalSN = New JalriZo.Label()
            Me.cboCalModel = New RenmeNia.DtComboBox()
            Me.lblCalmodel = New JalriZo.Label()
            Me.txtCalPeriod = New RenmeNia.DtTextBox()
            Me.lblCalPeriod = New JalriZo.Label()
            Me.cboCalPeriod = New RenmeNia.DtComboBox()
            Me.DtCalibrationDate = New RenmeNia.DtDateControl()
            Me.lblCalibrated = New JalriZo.Label()
            Me.DtPurchDate = New RenmeNia.DtDateControl()
            Me.lblPurchDate = New JalriZo.Label()
            Me.chkActiveCal = New RenmeNia.DtCheckBox()
            Me.lblActiveCal = New JalriZo.Label()
            Me.lblHierarchy = New JalriZo.Label()
            Me.cboHierarchy = New RenmeNia.DtComboBox()
            Me.txtTrace = New RenmeNia.DtTextBox()
            Me.lblTrace = New JalriZo.Label()
            Me.DtDueDate = New RenmeNia.DtDateControl()
            Me.lblDueDate = New JalriZo.Label()
            Me.txtCoverFact = New RenmeNia.DtTextBox()
            Me.lblCoverFact = New JalriZo.Label()
            Me.CalibViewData1 = New BrideLia.DataAware.CalibViewData()
            Me.txtNote = New RenmeNia.DtTextBox()
            Me.lblNote = New JalriZo.Label()
            Me.DocumentLinkView = New DocumentLinkView()
            Me.txtAccessibility = New RenmeNia.DtTextBox()
            Me.lblAccessibility = New JalriZo.Label()
            Me.butAccessibility = New RenmeNia.DtButton()
            Me.SuspendLayout()
            '
            'txtAssetNr
            '
            Me.txtAssetNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAssetNr.BackColor = System.Drawing.SystemColors.Window
            Me.txtAssetNr.BxDblClickNotepad = False
            Me.txtAssetNr.BxFieldId = "ASSETNUMBER"
            Me.txtAssetNr.BxImportant = False
            Me.txtAssetNr.BxLabelField = Me.lblAssetNr
            Me.txtAssetNr.BxParallelField = Nothing
            Me.txtAssetNr.BxParallelParentField = Nothing
            Me.txtAssetNr.BxPreviousField = Me.txtCalSN
            Me.txtAssetNr.BxTableId = "CALIBRATOR"
            Me.txtAssetNr.BxUserHidable = True
            Me.txtAssetNr.Enabled = False
            Me.txtAssetNr.Location = New System.Drawing.Point(208, 57)
            Me.txtAssetNr.MaximumSize = New System.Drawing.Size(460, 0)
            Me.txtAssetNr.MaxLength = 50
            Me.txtAssetNr.Name = "txtAssetNr"
            Me.txtAssetNr.ReadOnly = True
            Me.txtAssetNr.Size = New System.Drawing.Size(460, 20)
            Me.txtAssetNr.TabIndex = 5
            '
            'lblAssetNr
            '
            Me.lblAssetNr.AutoEllipsis = True
            Me.lblAssetNr.BxParallelParentField = Me.txtAssetNr
            Me.lblAssetNr.BxPreviousField = Nothing
            Me.lblAssetNr.Location = New System.Drawing.Point(8, 57)
            Me.lblAssetNr.Name = "lblAssetNr"
            Me.lblAssetNr.Size = New System.Drawing.Size(200, 21)
            Me.lblAssetNr.TabIndex = 4
            Me.lblAssetNr.Text = "Asset Number"
            '
            'txtCalSN
            '
            Me.txtCalSN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtCalSN.BackColor = System.Drawing.SystemColors.Window
            Me.txtCalSN.BxDblClickNotepad = False
            Me.txtCalSN.BxFieldId = "SERNO"
            Me.txtCalSN.BxImportant = False
            Me.txtCalSN.BxLabelField = Me.lblCalSN
            Me.txtCalSN.BxParallelField = Nothing
            Me.txtCalSN.BxParallelParentField = Nothing
            Me.txtCalSN.BxPreviousField = Me.cboCalModel
            Me.txtCalSN.BxTableId = "CALIBRATOR"
            Me.txtCalSN.BxUserHidable = False
            Me.txtCalSN.Enabled = False
            Me.txtCalSN.Location = New System.Drawing.Point(208, 33)
            Me.txtCalSN.MaximumSize = New System.Drawing.Size(460, 0)
            Me.txtCalSN.MaxLength = 25
            Me.txtCalSN.Name = "txtCalSN"
            Me.txtCalSN.ReadOnly = True
            Me.txtCalSN.Size = New System.Drawing.Size(460, 20)
            Me.txtCalSN.TabIndex = 3
            '
            'lblCalSN
            '
            Me.lblCalSN.AutoEllipsis = True
            Me.lblCalSN.BxParallelParentField = Me.txtCalSN
            Me.lblCalSN.BxPreviousField = Nothing
            Me.lblCalSN.Location = New System.Drawing.Point(8, 33)
            Me.lblCalSN.Name = "lblCalSN"
            Me.lblCalSN.Size = New System.Drawing.Size(200, 21)
            Me.lblCalSN.TabIndex = 2
            Me.lblCalSN.Text = "Calibrator S/N"
            '
            'cboCalModel
            '
            Me.cboCalModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cboCalModel.BackColor = System.Drawing.SystemColors.Window
            Me.cboCalModel.BxEditable = False
            Me.cboCalModel.BxFieldId = "CALMODELCODE"
            Me.cboCalModel.BxImportant = False
            Me.cboCalModel.BxItemAddNew = True
            Me.cboCalModel.BxItemInFilterMode = False
            Me.cboCalModel.BxItemNothing = False
            Me.cboCalModel.BxLabelField = Me.lblCalmodel
            Me.cboCalModel.BxListSource = Nothing
            Me.cboCalModel.BxParallelField = Nothing
            Me.cboCalModel.BxParallelParentField = Nothing
            Me.cboCalModel.BxPreviousField = Nothing
            Me.cboCalModel.BxTableId = "CALIBRATOR"
            Me.cboCalModel.BxUserHidable = False
            Me.cboCalModel.DiscardUpdate = False
            Me.cboCalModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboCalModel.Enabled = False
            Me.cboCalModel.Location = New System.Drawing.Point(208, 8)
            Me.cboCalModel.MaximumSize = New System.Drawing.Size(460, 0)
            Me.cboCalModel.Name = "cboCalModel"
            Me.cboCalModel.Size = New System.Drawing.Size(460, 21)
            Me.cboCalModel.TabIndex = 1
            '
            'lblCalmodel
            '
            Me.lblCalmodel.AutoEllipsis = True
            Me.lblCalmodel.BxParallelParentField = Me.cboCalModel
            Me.lblCalmodel.BxPreviousField = Nothing
            Me.lblCalmodel.Location = New System.Drawing.Point(8, 8)
            Me.lblCalmodel.Name = "lblCalmodel"
            Me.lblCalmodel.Size = New System.Drawing.Size(200, 21)
            Me.lblCalmodel.TabIndex = 0
            Me.lblCalmodel.Text = "Calibrator Model"
            '
            'txtCalPeriod
            '
            Me.txtCalPeriod.BackColor = System.Drawing.SystemColors.Window
            Me.txtCalPeriod.BxDblClickNotepad = False
            Me.txtCalPeriod.BxFieldId = "INTERVAL"
            Me.txtCalPeriod.BxImportant = False
            Me.txtCalPeriod.BxLabelField = Me.lblCalPeriod
            Me.txtCalPeriod.BxParallelField = Me.cboCalPeriod
            Me.txtCalPeriod.BxParallelParentField = Nothing
            Me.txtCalPeriod.BxPreviousField = Me.DtCalibrationDate
            Me.txtCalPeriod.BxTableId = "CALIBRATOR"
            Me.txtCalPeriod.BxUserHidable = False
            Me.txtCalPeriod.Enabled = False
            Me.txtCalPeriod.Location = New System.Drawing.Point(208, 154)
            Me.txtCalPeriod.Name = "txtCalPeriod"
            Me.txtCalPeriod.ReadOnly = True
            Me.txtCalPeriod.Size = New System.Drawing.Size(120, 20)
            Me.txtCalPeriod.TabIndex = 13
            '
            'lblCalPeriod
            '
            Me.lblCalPeriod.AutoEllipsis = True
            Me.lblCalPeriod.BxParallelParentField = Me.txtCalPeriod
            Me.lblCalPeriod.BxPreviousField = Nothing
            Me.lblCalPeriod.Location = New System.Drawing.Point(8, 154)
            Me.lblCalPeriod.Name = "lblCalPeriod"
            Me.lblCalPeriod.Size = New System.Drawing.Size(200, 21)
            Me.lblCalPeriod.TabIndex = 12
            Me.lblCalPeriod.Text = "Calibration Interval"
            '
            'cboCalPeriod
            '
            Me.cboCalPeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cboCalPeriod.BackColor = System.Drawing.SystemColors.Window
            Me.cboCalPeriod.BxEditable = False
            Me.cboCalPeriod.BxFieldId = "INTERVALUNITCODE"
            Me.cboCalPeriod.BxImportant = False
            Me.cboCalPeriod.BxItemAddNew = False
            Me.cboCalPeriod.BxItemInFilterMode = False
            Me.cboCalPeriod.BxItemNothing = False
            Me.cboCalPeriod.BxLabelField = Nothing
            Me.cboCalPeriod.BxListSource = Nothing
            Me.cboCalPeriod.BxParallelField = Nothing
            Me.cboCalPeriod.BxParallelParentField = Me.txtCalPeriod
            Me.cboCalPeriod.BxPreviousField = Nothing
            Me.cboCalPeriod.BxTableId = "CALIBRATOR"
            Me.cboCalPeriod.BxUserHidable = False
            Me.cboCalPeriod.DiscardUpdate = False
            Me.cboCalPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboCalPeriod.Enabled = False
            Me.cboCalPeriod.Location = New System.Drawing.Point(336, 154)
            Me.cboCalPeriod.MaximumSize = New System.Drawing.Size(332, 0)
            Me.cboCalPeriod.Name = "cboCalPeriod"
            Me.cboCalPeriod.Size = New System.Drawing.Size(332, 21)
            Me.cboCalPeriod.TabIndex = 14
            '
            'DtCalibrationDate
            '
            Me.DtCalibrationDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.DtCalibrationDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.DtCalibrationDate.BxFieldId = "CALDATE"
            Me.DtCalibrationDate.BxImportant = False
            Me.DtCalibrationDate.BxLabelField = Me.lblCalibrated
            Me.DtCalibrationDate.BxParallelField = Nothing
            Me.DtCalibrationDate.BxParallelParentField = Nothing
            Me.DtCalibrationDate.BxPreviousField = Me.DtPurchDate
            Me.DtCalibrationDate.BxTableId = "CALIBRATOR"
            Me.DtCalibrationDate.BxUserHidable = False
            Me.DtCalibrationDate.EditEnabled = False
            Me.DtCalibrationDate.Location = New System.Drawing.Point(208, 130)
            Me.DtCalibrationDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
            Me.DtCalibrationDate.MaximumSize = New System.Drawing.Size(460, 0)
            Me.DtCalibrationDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
            Me.DtCalibrationDate.Name = "DtCalibrationDate"
            Me.DtCalibrationDate.Size = New System.Drawing.Size(460, 20)
            Me.DtCalibrationDate.TabIndex = 11
            '
            'lblCalibrated
            '
            Me.lblCalibrated.AutoEllipsis = True
            Me.lblCalibrated.BxParallelParentField = Me.DtCalibrationDate
            Me.lblCalibrated.BxPreviousField = Nothing
            Me.lblCalibrated.Location = New System.Drawing.Point(8, 130)
            Me.lblCalibrated.Name = "lblCalibrated"
            Me.lblCalibrated.Size = New System.Drawing.Size(200, 21)
            Me.lblCalibrated.TabIndex = 10
            Me.lblCalibrated.Text = "Calibrated"
            '
            'DtPurchDate
            '
            Me.DtPurchDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.DtPurchDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.DtPurchDate.BxFieldId = "PURCHDATE"
            Me.DtPurchDate.BxImportant = False
            Me.DtPurchDate.BxLabelField = Me.lblPurchDate
            Me.DtPurchDate.BxParallelField = Nothing
            Me.DtPurchDate.BxParallelParentField = Nothing
            Me.DtPurchDate.BxPreviousField = Me.chkActiveCal
            Me.DtPurchDate.BxTableId = "CALIBRATOR"
            Me.DtPurchDate.BxUserHidable = True
            Me.DtPurchDate.EditEnabled = False
            Me.DtPurchDate.Location = New System.Drawing.Point(208, 106)
            Me.DtPurchDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
            Me.DtPurchDate.MaximumSize = New System.Drawing.Size(460, 0)
            Me.DtPurchDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
            Me.DtPurchDate.Name = "DtPurchDate"
            Me.DtPurchDate.Size = New System.Drawing.Size(460, 20)
            Me.DtPurchDate.TabIndex = 9
            '
            'lblPurchDate
            '
            Me.lblPurchDate.AutoEllipsis = True
            Me.lblPurchDate.BxParallelParentField = Me.DtPurchDate
            Me.lblPurchDate.BxPreviousField = Nothing
            Me.lblPurchDate.Location = New System.Drawing.Point(8, 106)
            Me.lblPurchDate.Name = "lblPurchDate"
            Me.lblPurchDate.Size = New System.Drawing.Size(200, 21)
            Me.lblPurchDate.TabIndex = 8
            Me.lblPurchDate.Text = "Purchase Date"
            '
            'chkActiveCal
            '
            Me.chkActiveCal.BxFieldId = "ISACTIVE"
            Me.chkActiveCal.BxImportant = False
            Me.chkActiveCal.BxLabelField = Me.lblActiveCal
            Me.chkActiveCal.BxParallelField = Nothing
            Me.chkActiveCal.BxParallelParentField = Nothing
            Me.chkActiveCal.BxPreviousField = Me.txtAssetNr
            Me.chkActiveCal.BxTableId = "CALIBRATOR"
            Me.chkActiveCal.BxUserHidable = True
            Me.chkActiveCal.Enabled = False
            Me.chkActiveCal.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.chkActiveCal.Location = New System.Drawing.Point(208, 81)
            Me.chkActiveCal.Name = "chkActiveCal"
            Me.chkActiveCal.Size = New System.Drawing.Size(24, 21)
            Me.chkActiveCal.TabIndex = 7
            '
            'lblActiveCal
            '
            Me.lblActiveCal.AutoEllipsis = True
            Me.lblActiveCal.BxParallelParentField = Me.chkActiveCal
            Me.lblActiveCal.BxPreviousField = Nothing
            Me.lblActiveCal.Location = New System.Drawing.Point(8, 81)
            Me.lblActiveCal.Name = "lblActiveCal"
            Me.lblActiveCal.Size = New System.Drawing.Size(200, 21)
            Me.lblActiveCal.TabIndex = 6
            Me.lblActiveCal.Text = "Active Calibrator"
            '
            'lblHierarchy
            '
            Me.lblHierarchy.AutoEllipsis = True
            Me.lblHierarchy.BxParallelParentField = Me.cboHierarchy
            Me.lblHierarchy.BxPreviousField = Nothing
            Me.lblHierarchy.Location = New System.Drawing.Point(8, 226)
            Me.lblHierarchy.Name = "lblHierarchy"
            Me.lblHierarchy.Size = New System.Drawing.Size(200, 21)
            Me.lblHierarchy.TabIndex = 19
            Me.lblHierarchy.Text = "Hierarchy"
            '
            'cboHierarchy
            '
            Me.cboHierarchy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cboHierarchy.BackColor = System.Drawing.SystemColors.Window
            Me.cboHierarchy.BxEditable = False
            Me.cboHierarchy.BxFieldId = "CALIBHIERCODE"
            Me.cboHierarchy.BxImportant = False
            Me.cboHierarchy.BxItemAddNew = False
            Me.cboHierarchy.BxItemInFilterMode = False
            Me.cboHierarchy.BxItemNothing = True
            Me.cboHierarchy.BxLabelField = Me.lblHierarchy
            Me.cboHierarchy.BxListSource = Nothing
            Me.cboHierarchy.BxParallelField = Nothing
            Me.cboHierarchy.BxParallelParentField = Nothing
            Me.cboHierarchy.BxPreviousField = Me.txtTrace
            Me.cboHierarchy.BxTableId = "CALIBRATOR"
            Me.cboHierarchy.BxUserHidable = False
            Me.cboHierarchy.DiscardUpdate = False
            Me.cboHierarchy.Enabled = False
            Me.cboHierarchy.Location = New System.Drawing.Point(208, 226)
            Me.cboHierarchy.MaximumSize = New System.Drawing.Size(460, 0)
            Me.cboHierarchy.MaxLength = 64
            Me.cboHierarchy.Name = "cboHierarchy"
            Me.cboHierarchy.Size = New System.Drawing.Size(460, 21)
            Me.cboHierarchy.TabIndex = 20
            '
            'txtTrace
            '
            Me.txtTrace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtTrace.BackColor = System.Drawing.SystemColors.Window
            Me.txtTrace.BxDblClickNotepad = False
            Me.txtTrace.BxFieldId = "TRACEDOC"
            Me.txtTrace.BxImportant = False
            Me.txtTrace.BxLabelField = Me.lblTrace
            Me.txtTrace.BxParallelField = Nothing
            Me.txtTrace.BxParallelParentField = Nothing
            Me.txtTrace.BxPreviousField = Me.DtDueDate
            Me.txtTrace.BxTableId = "CALIBRATOR"
            Me.txtTrace.BxUserHidable = False
            Me.txtTrace.Enabled = False
            Me.txtTrace.Location = New System.Drawing.Point(208, 202)
            Me.txtTrace.MaximumSize = New System.Drawing.Size(460, 0)
            Me.txtTrace.MaxLength = 64
            Me.txtTrace.Name = "txtTrace"
            Me.txtTrace.ReadOnly = True
            Me.txtTrace.Size = New System.Drawing.Size(460, 20)
            Me.txtTrace.TabIndex = 18
            '
            'lblTrace
            '
            Me.lblTrace.AutoEllipsis = True
            Me.lblTrace.BxParallelParentField = Me.txtTrace
            Me.lblTrace.BxPreviousField = Nothing
            Me.lblTrace.Location = New System.Drawing.Point(8, 202)
            Me.lblTrace.Name = "lblTrace"
            Me.lblTrace.Size = New System.Drawing.Size(200, 21)
            Me.lblTrace.TabIndex = 17
            Me.lblTrace.Text = "Traceability Document"
            '
            'DtDueDate
            '
            Me.DtDueDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.DtDueDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.DtDueDate.BxFieldId = "DUEDATE"
            Me.DtDueDate.BxImportant = False
            Me.DtDueDate.BxLabelField = Me.lblDueDate
            Me.DtDueDate.BxParallelField = Nothing
            Me.DtDueDate.BxParallelParentField = Nothing
            Me.DtDueDate.BxPreviousField = Me.txtCalPeriod
            Me.DtDueDate.BxTableId = "CALIBRATOR"
            Me.DtDueDate.BxUserHidable = False
            Me.DtDueDate.EditEnabled = False
            Me.DtDueDate.Location = New System.Drawing.Point(208, 178)
            Me.DtDueDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
            Me.DtDueDate.MaximumSize = New System.Drawing.Size(460, 0)
            Me.DtDueDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
            Me.DtDueDate.Name = "DtDueDate"
            Me.DtDueDate.Size = New System.Drawing.Size(460, 20)
            Me.DtDueDate.TabIndex = 16
            '
            'lblDueDate
            '
            Me.lblDueDate.AutoEllipsis = True
            Me.lblDueDate.BxParallelParentField = Me.DtDueDate
            Me.lblDueDate.BxPreviousField = Nothing
            Me.lblDueDate.Location = New System.Drawing.Point(8, 178)
            Me.lblDueDate.Name = "lblDueDate"
            Me.lblDueDate.Size = New System.Drawing.Size(200, 21)
            Me.lblDueDate.TabIndex = 15
            Me.lblDueDate.Text = "Due Date"
            '
            'txtCoverFact
            '
            Me.txtCoverFact.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtCoverFact.BackColor = System.Drawing.SystemColors.Window
            Me.txtCoverFact.BxDblClickNotepad = False
            Me.txtCoverFact.BxFieldId = "COVERFACT"
            Me.txtCoverFact.BxImportant = False
            Me.txtCoverFact.BxLabelField = Me.lblCoverFact
            Me.txtCoverFact.BxParallelField = Nothing
            Me.txtCoverFact.BxParallelParentField = Nothing
            Me.txtCoverFact.BxPreviousField = Me.cboHierarchy
            Me.txtCoverFact.BxTableId = "CALIBRATOR"
            Me.txtCoverFact.BxUserHidable = False
            Me.txtCoverFact.Enabled = False
            Me.txtCoverFact.Location = New System.Drawing.Point(208, 251)
            Me.txtCoverFact.MaximumSize = New System.Drawing.Size(460, 0)
            Me.txtCoverFact.Name = "txtCoverFact"
            Me.txtCoverFact.ReadOnly = True
            Me.txtCoverFact.Size = New System.Drawing.Size(460, 20)
            Me.txtCoverFact.TabIndex = 22
            Me.txtCoverFact.Visible = False
            '
            'lblCoverFact
            '
            Me.lblCoverFact.AutoEllipsis = True
            Me.lblCoverFact.BxParallelParentField = Me.txtCoverFact
            Me.lblCoverFact.BxPreviousField = Nothing
            Me.lblCoverFact.Location = New System.Drawing.Point(8, 251)
            Me.lblCoverFact.Name = "lblCoverFact"
            Me.lblCoverFact.Size = New System.Drawing.Size(200, 21)
            Me.lblCoverFact.TabIndex = 21
            Me.lblCoverFact.Text = "Coverage Factor"
            '
            'CalibViewData1
            '
            Me.CalibViewData1.RenleRo = Nothing
            Me.CalibViewData1.CalibObj = Nothing
            Me.CalibViewData1.Session = Nothing
            Me.CalibViewData1.SourceDataChangedTimeStamp = New Date(2005, 3, 17, 8, 50, 6, 773)
            '
            'txtNote
            '
            Me.txtNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtNote.BackColor = System.Drawing.SystemColors.Window
            Me.txtNote.BxDblClickNotepad = True
            Me.txtNote.BxFieldId = "NOTE"
            Me.txtNote.BxImportant = False
            Me.txtNote.BxLabelField = Me.lblNote
            Me.txtNote.BxParallelField = Nothing
            Me.txtNote.BxParallelParentField = Nothing
            Me.txtNote.BxPreviousField = Me.txtCoverFact
            Me.txtNote.BxTableId = "CALIBRATOR"
            Me.txtNote.BxUserHidable = True
            Me.txtNote.Enabled = False
            Me.txtNote.Location = New System.Drawing.Point(208, 275)
            Me.txtNote.MaximumSize = New System.Drawing.Size(460, 0)
            Me.txtNote.Multiline = True
            Me.txtNote.Name = "txtNote"
            Me.txtNote.ReadOnly = True
            Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.txtNote.Size = New System.Drawing.Size(460, 60)
            Me.txtNote.TabIndex = 24
            '
            'lblNote
            '
            Me.lblNote.AutoEllipsis = True
            Me.lblNote.BxParallelParentField = Me.txtNote
            Me.lblNote.BxPreviousField = Nothing
            Me.lblNote.Location = New System.Drawing.Point(8, 275)
            Me.lblNote.Name = "lblNote"
            Me.lblNote.Size = New System.Drawing.Size(200, 21)
            Me.lblNote.TabIndex = 23
            Me.lblNote.Text = "Note"
            '
            'DocumentLinkView
            '
            Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
            Me.DocumentLinkView.BxCaption = "Document Links"
            Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Novell
            Me.DocumentLinkView.BxDataSource = Nothing
            Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
            Me.DocumentLinkView.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
            Me.DocumentLinkView.BxExternalDataValidator = Nothing
            Me.DocumentLinkView.BxHelpURL = Nothing
            Me.DocumentLinkView.BxParallelField = Nothing
            Me.DocumentLinkView.BxParallelParentField = Nothing
            Me.DocumentLinkView.BxParentControlled = True
            Me.DocumentLinkView.BxPreviousField = Me.txtAccessibility
            Me.DocumentLinkView.BxSeparatorLine = False
            Me.DocumentLinkView.BxShowCaption = True
            Me.DocumentLinkView.BxViewID = Nothing
            Me.DocumentLinkView.HiddenFieldServices = Nothing
            Me.DocumentLinkView.Location = New System.Drawing.Point(0, 364)
            Me.DocumentLinkView.Name = "DocumentLinkView"
            Me.DocumentLinkView.parentCode = 0
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
            Me.DocumentLinkView.Size = New System.Drawing.Size(677, 134)
            Me.DocumentLinkView.TabIndex = 28
            '
            'txtAccessibility
            '
            Me.txtAccessibility.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtAccessibility.BackColor = System.Drawing.SystemColors.Window
            Me.txtAccessibility.BxDblClickNotepad = False
            Me.txtAccessibility.BxFieldId = "ACCESSIBILITY"
            Me.txtAccessibility.BxImportant = False
            Me.txtAccessibility.BxLabelField = Me.lblAccessibility
            Me.txtAccessibility.BxParallelField = Me.butAccessibility
            Me.txtAccessibility.BxParallelParentField = Nothing
            Me.txtAccessibility.BxPreviousField = Me.txtNote
            Me.txtAccessibility.BxTableId = "CALIBRATOR"
            Me.txtAccessibility.BxUserHidable = True
            Me.txtAccessibility.Enabled = False
            Me.txtAccessibility.Location = New System.Drawing.Point(208, 339)
            Me.txtAccessibility.MaximumSize = New System.Drawing.Size(430, 0)
            Me.txtAccessibility.MaxLength = 100
            Me.txtAccessibility.Multiline = True
            Me.txtAccessibility.Name = "txtAccessibility"
            Me.txtAccessibility.ReadOnly = True
            Me.txtAccessibility.Size = New System.Drawing.Size(430, 20)
            Me.txtAccessibility.TabIndex = 26
            '
            'lblAccessibility
            '
            Me.lblAccessibility.AutoEllipsis = True
            Me.lblAccessibility.BxParallelParentField = Me.txtAccessibility
            Me.lblAccessibility.BxPreviousField = Nothing
            Me.lblAccessibility.Location = New System.Drawing.Point(8, 339)
            Me.lblAccessibility.Name = "lblAccessibility"
            Me.lblAccessibility.Size = New System.Drawing.Size(200, 21)
            Me.lblAccessibility.TabIndex = 25
            Me.lblAccessibility.Text = "Accessibility"
            '
            'butAccessibility
            '
            Me.butAccessibility.BxImportant = False
            Me.butAccessibility.BxLabelField = Nothing
            Me.butAccessibility.BxParallelField = Nothing
            Me.butAccessibility.BxParallelParentField = Me.txtAccessibility
            Me.butAccessibility.BxPreviousField = Nothing
            Me.butAccessibility.BxUserHidable = True
            Me.butAccessibility.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.butAccessibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.butAccessibility.Location = New System.Drawing.Point(644, 339)
            Me.butAccessibility.Name = "butAccessibility"
            Me.butAccessibility.Size = New System.Drawing.Size(24, 20)
            Me.butAccessibility.TabIndex = 27
            Me.butAccessibility.Text = "..."
            Me.butAccessibility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
            '
            'CalibView
            '
            Me.AutoScroll = True
            Me.AutoScrollMinSize = New System.Drawing.Size(300, 350)
            Me.BxCaption = "Calibrator"
            Me.BxDataSource = Me.CalibViewData1
            Me.Controls.Add(Me.butAccessibility)
            Me.Controls.Add(Me.txtAccessibility)
            Me.Controls.Add(Me.lblAccessibility)
            Me.Controls.Add(Me.DtDueDate)
            Me.Controls.Add(Me.DtCalibrationDate)
            Me.Controls.Add(Me.DtPurchDate)
            Me.Controls.Add(Me.chkActiveCal)
            Me.Controls.Add(Me.lblActiveCal)
            Me.Controls.Add(Me.DocumentLinkView)
            Me.Controls.Add(Me.txtNote)
            Me.Controls.Add(Me.lblPurchDate)
            Me.Controls.Add(Me.lblNote)
            Me.Controls.Add(Me.txtCalSN)
            Me.Controls.Add(Me.cboHierarchy)
            Me.Controls.Add(Me.txtCoverFact)
            Me.Controls.Add(Me.lblDueDate)
            Me.Controls.Add(Me.lblHierarchy)
            Me.Controls.Add(Me.lblCoverFact)
            Me.Controls.Add(Me.cboCalPeriod)
            Me.Controls.Add(Me.txtAssetNr)
            Me.Controls.Add(Me.lblTrace)
            Me.Controls.Add(Me.txtTrace)
            Me.Controls.Add(Me.cboCalModel)
            Me.Controls.Add(Me.lblCalibrated)
            Me.Controls.Add(Me.lblCalmodel)
            Me.Controls.Add(Me.lblAssetNr)
            Me.Controls.Add(Me.txtCalPeriod)
            Me.Controls.Add(Me.lblCalSN)
            Me.Controls.Add(Me.lblCalPeriod)
            Me.Name = "CalibView"
            Me.Size = New System.Drawing.Size(782, 506)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents DtCalibrationDate As RenmeNia.DtDateControl
        Friend WithEvents DtDueDate As RenmeNia.DtDateControl
        Protected WithEvents chkActiveCal As RenmeNia.DtCheckBox
        Protected WithEvents lblActiveCal As JalriZo.Label
        Friend WithEvents DtPurchDate As RenmeNia.DtDateControl
        Protected WithEvents butAccessibility As RenmeNia.DtButton
        Protected WithEvents txtAccessibility As RenmeNia.DtTextBox
        Protected WithEvents lblAccessibility As JalriZo.Label

    End Class

End Namespace
