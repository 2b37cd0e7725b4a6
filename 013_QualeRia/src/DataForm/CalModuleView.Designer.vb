Namespace DataForm
Partial Public Class CalModuleView
    Inherits RenmeNia.DtViewBase

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If

            Me.CalibModuleViewData1.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected WithEvents txtCalPeriod As RenmeNia.DtTextBox
    Protected WithEvents txtAssetNr As RenmeNia.DtTextBox
    Protected WithEvents cboCalPeriod As RenmeNia.DtComboBox
    Protected WithEvents lblDueDate As JalriZo.Label
    Protected WithEvents lblCalibrated As JalriZo.Label
    Protected WithEvents lblCalPeriod As JalriZo.Label
    Protected WithEvents lblAssetNr As JalriZo.Label
    Protected WithEvents lblTrace As JalriZo.Label
    Protected WithEvents txtTrace As RenmeNia.DtTextBox
    Protected WithEvents lblModuleModel As JalriZo.Label
    Protected WithEvents lblModuleSN As JalriZo.Label
    Protected WithEvents cboModuleModel As RenmeNia.DtComboBox
    Protected WithEvents txtNote As RenmeNia.DtTextBox
    Protected WithEvents lblNote As JalriZo.Label
    Protected WithEvents lblPurchDate As JalriZo.Label
    Protected WithEvents txtModuleSN As RenmeNia.DtTextBox
    Friend WithEvents CalibModuleViewData1 As BrideLia.DataAware.CalibModuleViewData
    Protected WithEvents lblManufacturer As JalriZo.Label
    Protected WithEvents cboManufacturer As RenmeNia.DtComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtCalPeriod = New RenmeNia.DtTextBox
        Me.lblCalPeriod = New JalriZo.Label
        Me.cboCalPeriod = New RenmeNia.DtComboBox
        Me.DtCalibrationDate = New RenmeNia.DtDateControl
        Me.lblCalibrated = New JalriZo.Label
        Me.DtPurchDate = New RenmeNia.DtDateControl
        Me.lblPurchDate = New JalriZo.Label
        Me.chkAutomaticSpecs = New RenmeNia.DtCheckBox
        Me.lblAutomaticSpecs = New JalriZo.Label
        Me.chkActiveMod = New RenmeNia.DtCheckBox
        Me.lblActiveMod = New JalriZo.Label
        Me.txtAssetNr = New RenmeNia.DtTextBox
        Me.lblAssetNr = New JalriZo.Label
        Me.txtModuleSN = New RenmeNia.DtTextBox
        Me.lblModuleSN = New JalriZo.Label
        Me.cboModuleModel = New RenmeNia.DtComboBox
        Me.lblModuleModel = New JalriZo.Label
        Me.cboManufacturer = New RenmeNia.DtComboBox
        Me.lblManufacturer = New JalriZo.Label
        Me.lblDueDate = New JalriZo.Label
        Me.DtDueDate = New RenmeNia.DtDateControl
        Me.lblTrace = New JalriZo.Label
        Me.txtTrace = New RenmeNia.DtTextBox
        Me.txtNote = New RenmeNia.DtTextBox
        Me.lblNote = New JalriZo.Label
        Me.txtConnString = New RenmeNia.DtTextBox
        Me.lblConnString = New JalriZo.Label
        Me.cboCommProtocol = New RenmeNia.DtComboBox
        Me.lblCommProtocol = New JalriZo.Label
        Me.txtCalLaboratory = New RenmeNia.DtTextBox
        Me.lblCalLabor = New JalriZo.Label
        Me.CalibModuleViewData1 = New BrideLia.DataAware.CalibModuleViewData
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView
        Me.txtAccessibility = New RenmeNia.DtTextBox
        Me.lblAccessibility = New JalriZo.Label
        Me.butAccessibility = New RenmeNia.DtButton
        Me.SuspendLayout()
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
        Me.txtCalPeriod.BxTableId = "CALMODULE"
        Me.txtCalPeriod.BxUserHidable = False
        Me.txtCalPeriod.Enabled = False
        Me.txtCalPeriod.Location = New System.Drawing.Point(208, 206)
        Me.txtCalPeriod.Name = "txtCalPeriod"
        Me.txtCalPeriod.ReadOnly = True
        Me.txtCalPeriod.Size = New System.Drawing.Size(120, 20)
        Me.txtCalPeriod.TabIndex = 17
        '
        'lblCalPeriod
        '
        Me.lblCalPeriod.AutoEllipsis = True
        Me.lblCalPeriod.BxParallelParentField = Me.txtCalPeriod
        Me.lblCalPeriod.BxPreviousField = Nothing
        Me.lblCalPeriod.Location = New System.Drawing.Point(8, 206)
        Me.lblCalPeriod.Name = "lblCalPeriod"
        Me.lblCalPeriod.Size = New System.Drawing.Size(200, 21)
        Me.lblCalPeriod.TabIndex = 16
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
        Me.cboCalPeriod.BxTableId = "CALMODULE"
        Me.cboCalPeriod.BxUserHidable = False
        Me.cboCalPeriod.DiscardUpdate = False
        Me.cboCalPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalPeriod.Enabled = False
        Me.cboCalPeriod.Location = New System.Drawing.Point(336, 206)
        Me.cboCalPeriod.MaximumSize = New System.Drawing.Size(332, 0)
        Me.cboCalPeriod.Name = "cboCalPeriod"
        Me.cboCalPeriod.Size = New System.Drawing.Size(264, 21)
        Me.cboCalPeriod.TabIndex = 18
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
        Me.DtCalibrationDate.BxTableId = "CALMODULE"
        Me.DtCalibrationDate.BxUserHidable = False
        Me.DtCalibrationDate.EditEnabled = False
        Me.DtCalibrationDate.Location = New System.Drawing.Point(208, 181)
        Me.DtCalibrationDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtCalibrationDate.MaximumSize = New System.Drawing.Size(460, 0)
        Me.DtCalibrationDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtCalibrationDate.Name = "DtCalibrationDate"
        Me.DtCalibrationDate.Size = New System.Drawing.Size(392, 21)
        Me.DtCalibrationDate.TabIndex = 15
        '
        'lblCalibrated
        '
        Me.lblCalibrated.AutoEllipsis = True
        Me.lblCalibrated.BxParallelParentField = Me.DtCalibrationDate
        Me.lblCalibrated.BxPreviousField = Nothing
        Me.lblCalibrated.Location = New System.Drawing.Point(8, 181)
        Me.lblCalibrated.Name = "lblCalibrated"
        Me.lblCalibrated.Size = New System.Drawing.Size(200, 21)
        Me.lblCalibrated.TabIndex = 14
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
        Me.DtPurchDate.BxPreviousField = Me.chkAutomaticSpecs
        Me.DtPurchDate.BxTableId = "CALMODULE"
        Me.DtPurchDate.BxUserHidable = True
        Me.DtPurchDate.EditEnabled = False
        Me.DtPurchDate.Location = New System.Drawing.Point(208, 156)
        Me.DtPurchDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtPurchDate.MaximumSize = New System.Drawing.Size(460, 0)
        Me.DtPurchDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtPurchDate.Name = "DtPurchDate"
        Me.DtPurchDate.Size = New System.Drawing.Size(392, 21)
        Me.DtPurchDate.TabIndex = 13
        '
        'lblPurchDate
        '
        Me.lblPurchDate.AutoEllipsis = True
        Me.lblPurchDate.BxParallelParentField = Me.DtPurchDate
        Me.lblPurchDate.BxPreviousField = Nothing
        Me.lblPurchDate.Location = New System.Drawing.Point(8, 156)
        Me.lblPurchDate.Name = "lblPurchDate"
        Me.lblPurchDate.Size = New System.Drawing.Size(200, 21)
        Me.lblPurchDate.TabIndex = 12
        Me.lblPurchDate.Text = "Purchase Date"
        '
        'chkAutomaticSpecs
        '
        Me.chkAutomaticSpecs.BxFieldId = "AUTOMATICSPECS"
        Me.chkAutomaticSpecs.BxImportant = False
        Me.chkAutomaticSpecs.BxLabelField = Me.lblAutomaticSpecs
        Me.chkAutomaticSpecs.BxParallelField = Nothing
        Me.chkAutomaticSpecs.BxParallelParentField = Nothing
        Me.chkAutomaticSpecs.BxPreviousField = Me.chkActiveMod
        Me.chkAutomaticSpecs.BxTableId = "CALMODULE"
        Me.chkAutomaticSpecs.BxUserHidable = True
        Me.chkAutomaticSpecs.Enabled = False
        Me.chkAutomaticSpecs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAutomaticSpecs.Location = New System.Drawing.Point(208, 131)
        Me.chkAutomaticSpecs.Name = "chkAutomaticSpecs"
        Me.chkAutomaticSpecs.Size = New System.Drawing.Size(24, 21)
        Me.chkAutomaticSpecs.TabIndex = 11
        '
        'lblAutomaticSpecs
        '
        Me.lblAutomaticSpecs.AutoEllipsis = True
        Me.lblAutomaticSpecs.BxParallelParentField = Me.chkAutomaticSpecs
        Me.lblAutomaticSpecs.BxPreviousField = Nothing
        Me.lblAutomaticSpecs.Location = New System.Drawing.Point(8, 131)
        Me.lblAutomaticSpecs.Name = "lblAutomaticSpecs"
        Me.lblAutomaticSpecs.Size = New System.Drawing.Size(200, 21)
        Me.lblAutomaticSpecs.TabIndex = 10
        Me.lblAutomaticSpecs.Text = "Automatic specs update"
        '
        'chkActiveMod
        '
        Me.chkActiveMod.BxFieldId = "ISACTIVE"
        Me.chkActiveMod.BxImportant = False
        Me.chkActiveMod.BxLabelField = Me.lblActiveMod
        Me.chkActiveMod.BxParallelField = Nothing
        Me.chkActiveMod.BxParallelParentField = Nothing
        Me.chkActiveMod.BxPreviousField = Me.txtAssetNr
        Me.chkActiveMod.BxTableId = "CALMODULE"
        Me.chkActiveMod.BxUserHidable = True
        Me.chkActiveMod.Enabled = False
        Me.chkActiveMod.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkActiveMod.Location = New System.Drawing.Point(208, 106)
        Me.chkActiveMod.Name = "chkActiveMod"
        Me.chkActiveMod.Size = New System.Drawing.Size(24, 21)
        Me.chkActiveMod.TabIndex = 9
        '
        'lblActiveMod
        '
        Me.lblActiveMod.AutoEllipsis = True
        Me.lblActiveMod.BxParallelParentField = Me.chkActiveMod
        Me.lblActiveMod.BxPreviousField = Nothing
        Me.lblActiveMod.Location = New System.Drawing.Point(8, 106)
        Me.lblActiveMod.Name = "lblActiveMod"
        Me.lblActiveMod.Size = New System.Drawing.Size(200, 21)
        Me.lblActiveMod.TabIndex = 8
        Me.lblActiveMod.Text = "Active Module"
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
        Me.txtAssetNr.BxPreviousField = Me.txtModuleSN
        Me.txtAssetNr.BxTableId = "CALMODULE"
        Me.txtAssetNr.BxUserHidable = True
        Me.txtAssetNr.Enabled = False
        Me.txtAssetNr.Location = New System.Drawing.Point(208, 82)
        Me.txtAssetNr.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtAssetNr.MaxLength = 50
        Me.txtAssetNr.Name = "txtAssetNr"
        Me.txtAssetNr.ReadOnly = True
        Me.txtAssetNr.Size = New System.Drawing.Size(392, 20)
        Me.txtAssetNr.TabIndex = 7
        '
        'lblAssetNr
        '
        Me.lblAssetNr.AutoEllipsis = True
        Me.lblAssetNr.BxParallelParentField = Me.txtAssetNr
        Me.lblAssetNr.BxPreviousField = Nothing
        Me.lblAssetNr.Location = New System.Drawing.Point(8, 82)
        Me.lblAssetNr.Name = "lblAssetNr"
        Me.lblAssetNr.Size = New System.Drawing.Size(200, 21)
        Me.lblAssetNr.TabIndex = 6
        Me.lblAssetNr.Text = "Asset Number"
        '
        'txtModuleSN
        '
        Me.txtModuleSN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModuleSN.BackColor = System.Drawing.SystemColors.Window
        Me.txtModuleSN.BxDblClickNotepad = False
        Me.txtModuleSN.BxFieldId = "SERNO"
        Me.txtModuleSN.BxImportant = False
        Me.txtModuleSN.BxLabelField = Me.lblModuleSN
        Me.txtModuleSN.BxParallelField = Nothing
        Me.txtModuleSN.BxParallelParentField = Nothing
        Me.txtModuleSN.BxPreviousField = Me.cboModuleModel
        Me.txtModuleSN.BxTableId = "CALMODULE"
        Me.txtModuleSN.BxUserHidable = False
        Me.txtModuleSN.Enabled = False
        Me.txtModuleSN.Location = New System.Drawing.Point(208, 58)
        Me.txtModuleSN.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtModuleSN.MaxLength = 25
        Me.txtModuleSN.Name = "txtModuleSN"
        Me.txtModuleSN.ReadOnly = True
        Me.txtModuleSN.Size = New System.Drawing.Size(392, 20)
        Me.txtModuleSN.TabIndex = 5
        '
        'lblModuleSN
        '
        Me.lblModuleSN.AutoEllipsis = True
        Me.lblModuleSN.BxParallelParentField = Me.txtModuleSN
        Me.lblModuleSN.BxPreviousField = Nothing
        Me.lblModuleSN.Location = New System.Drawing.Point(8, 58)
        Me.lblModuleSN.Name = "lblModuleSN"
        Me.lblModuleSN.Size = New System.Drawing.Size(200, 21)
        Me.lblModuleSN.TabIndex = 4
        Me.lblModuleSN.Text = "Module S/N"
        '
        'cboModuleModel
        '
        Me.cboModuleModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModuleModel.BackColor = System.Drawing.SystemColors.Window
        Me.cboModuleModel.BxEditable = False
        Me.cboModuleModel.BxFieldId = "MODMODELCODE"
        Me.cboModuleModel.BxImportant = False
        Me.cboModuleModel.BxItemAddNew = True
        Me.cboModuleModel.BxItemInFilterMode = False
        Me.cboModuleModel.BxItemNothing = False
        Me.cboModuleModel.BxLabelField = Me.lblModuleModel
        Me.cboModuleModel.BxListSource = Nothing
        Me.cboModuleModel.BxParallelField = Nothing
        Me.cboModuleModel.BxParallelParentField = Nothing
        Me.cboModuleModel.BxPreviousField = Me.cboManufacturer
        Me.cboModuleModel.BxTableId = "CALMODULE"
        Me.cboModuleModel.BxUserHidable = False
        Me.cboModuleModel.DiscardUpdate = False
        Me.cboModuleModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModuleModel.Enabled = False
        Me.cboModuleModel.Location = New System.Drawing.Point(208, 33)
        Me.cboModuleModel.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboModuleModel.Name = "cboModuleModel"
        Me.cboModuleModel.Size = New System.Drawing.Size(392, 21)
        Me.cboModuleModel.TabIndex = 3
        '
        'lblModuleModel
        '
        Me.lblModuleModel.AutoEllipsis = True
        Me.lblModuleModel.BxParallelParentField = Me.cboModuleModel
        Me.lblModuleModel.BxPreviousField = Nothing
        Me.lblModuleModel.Location = New System.Drawing.Point(8, 33)
        Me.lblModuleModel.Name = "lblModuleModel"
        Me.lblModuleModel.Size = New System.Drawing.Size(200, 21)
        Me.lblModuleModel.TabIndex = 2
        Me.lblModuleModel.Text = "Module Model"
        '
        'cboManufacturer
        '
        Me.cboManufacturer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboManufacturer.BackColor = System.Drawing.SystemColors.Window
        Me.cboManufacturer.BxEditable = False
        Me.cboManufacturer.BxFieldId = "CODE"
        Me.cboManufacturer.BxImportant = False
        Me.cboManufacturer.BxItemAddNew = False
        Me.cboManufacturer.BxItemInFilterMode = False
        Me.cboManufacturer.BxItemNothing = False
        Me.cboManufacturer.BxLabelField = Me.lblManufacturer
        Me.cboManufacturer.BxListSource = Nothing
        Me.cboManufacturer.BxParallelField = Nothing
        Me.cboManufacturer.BxParallelParentField = Nothing
        Me.cboManufacturer.BxPreviousField = Nothing
        Me.cboManufacturer.BxTableId = "CALMODULEMANUF"
        Me.cboManufacturer.BxUserHidable = False
        Me.cboManufacturer.DiscardUpdate = False
        Me.cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManufacturer.Enabled = False
        Me.cboManufacturer.Location = New System.Drawing.Point(208, 8)
        Me.cboManufacturer.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboManufacturer.Name = "cboManufacturer"
        Me.cboManufacturer.Size = New System.Drawing.Size(392, 21)
        Me.cboManufacturer.TabIndex = 1
        '
        'lblManufacturer
        '
        Me.lblManufacturer.AutoEllipsis = True
        Me.lblManufacturer.BxParallelParentField = Me.cboManufacturer
        Me.lblManufacturer.BxPreviousField = Nothing
        Me.lblManufacturer.Location = New System.Drawing.Point(8, 8)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(200, 21)
        Me.lblManufacturer.TabIndex = 0
        Me.lblManufacturer.Text = "Manufacturer"
        '
        'lblDueDate
        '
        Me.lblDueDate.AutoEllipsis = True
        Me.lblDueDate.BxParallelParentField = Me.DtDueDate
        Me.lblDueDate.BxPreviousField = Nothing
        Me.lblDueDate.Location = New System.Drawing.Point(8, 230)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(200, 21)
        Me.lblDueDate.TabIndex = 19
        Me.lblDueDate.Text = "Due Date"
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
        Me.DtDueDate.BxTableId = "CALMODULE"
        Me.DtDueDate.BxUserHidable = False
        Me.DtDueDate.EditEnabled = False
        Me.DtDueDate.Location = New System.Drawing.Point(208, 230)
        Me.DtDueDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtDueDate.MaximumSize = New System.Drawing.Size(460, 0)
        Me.DtDueDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtDueDate.Name = "DtDueDate"
        Me.DtDueDate.Size = New System.Drawing.Size(392, 21)
        Me.DtDueDate.TabIndex = 20
        '
        'lblTrace
        '
        Me.lblTrace.AutoEllipsis = True
        Me.lblTrace.BxParallelParentField = Me.txtTrace
        Me.lblTrace.BxPreviousField = Nothing
        Me.lblTrace.Location = New System.Drawing.Point(8, 255)
        Me.lblTrace.Name = "lblTrace"
        Me.lblTrace.Size = New System.Drawing.Size(200, 21)
        Me.lblTrace.TabIndex = 21
        Me.lblTrace.Text = "Traceability Document"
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
        Me.txtTrace.BxTableId = "CALMODULE"
        Me.txtTrace.BxUserHidable = False
        Me.txtTrace.Enabled = False
        Me.txtTrace.Location = New System.Drawing.Point(208, 255)
        Me.txtTrace.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtTrace.MaxLength = 64
        Me.txtTrace.Name = "txtTrace"
        Me.txtTrace.ReadOnly = True
        Me.txtTrace.Size = New System.Drawing.Size(392, 20)
        Me.txtTrace.TabIndex = 22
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
        Me.txtNote.BxPreviousField = Me.txtConnString
        Me.txtNote.BxTableId = "CALMODULE"
        Me.txtNote.BxUserHidable = True
        Me.txtNote.Enabled = False
        Me.txtNote.Location = New System.Drawing.Point(208, 352)
        Me.txtNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(392, 60)
        Me.txtNote.TabIndex = 30
        '
        'lblNote
        '
        Me.lblNote.AutoEllipsis = True
        Me.lblNote.BxParallelParentField = Me.txtNote
        Me.lblNote.BxPreviousField = Nothing
        Me.lblNote.Location = New System.Drawing.Point(8, 352)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(200, 21)
        Me.lblNote.TabIndex = 29
        Me.lblNote.Text = "Note"
        '
        'txtConnString
        '
        Me.txtConnString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnString.BackColor = System.Drawing.SystemColors.Window
        Me.txtConnString.BxDblClickNotepad = False
        Me.txtConnString.BxFieldId = "CONNECTIONSTRING"
        Me.txtConnString.BxImportant = False
        Me.txtConnString.BxLabelField = Me.lblConnString
        Me.txtConnString.BxParallelField = Nothing
        Me.txtConnString.BxParallelParentField = Nothing
        Me.txtConnString.BxPreviousField = Me.cboCommProtocol
        Me.txtConnString.BxTableId = "CALMODULE"
        Me.txtConnString.BxUserHidable = True
        Me.txtConnString.Enabled = False
        Me.txtConnString.Location = New System.Drawing.Point(208, 328)
        Me.txtConnString.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtConnString.MaxLength = 255
        Me.txtConnString.Name = "txtConnString"
        Me.txtConnString.ReadOnly = True
        Me.txtConnString.Size = New System.Drawing.Size(392, 20)
        Me.txtConnString.TabIndex = 28
        Me.txtConnString.Visible = False
        '
        'lblConnString
        '
        Me.lblConnString.AutoEllipsis = True
        Me.lblConnString.BxParallelParentField = Me.txtConnString
        Me.lblConnString.BxPreviousField = Nothing
        Me.lblConnString.Location = New System.Drawing.Point(8, 328)
        Me.lblConnString.Name = "lblConnString"
        Me.lblConnString.Size = New System.Drawing.Size(200, 21)
        Me.lblConnString.TabIndex = 27
        Me.lblConnString.Text = "Connection String"
        '
        'cboCommProtocol
        '
        Me.cboCommProtocol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCommProtocol.BackColor = System.Drawing.SystemColors.Window
        Me.cboCommProtocol.BxEditable = False
        Me.cboCommProtocol.BxFieldId = "PROTOCOLCODE"
        Me.cboCommProtocol.BxImportant = False
        Me.cboCommProtocol.BxItemAddNew = False
        Me.cboCommProtocol.BxItemInFilterMode = False
        Me.cboCommProtocol.BxItemNothing = True
        Me.cboCommProtocol.BxLabelField = Me.lblCommProtocol
        Me.cboCommProtocol.BxListSource = Nothing
        Me.cboCommProtocol.BxParallelField = Nothing
        Me.cboCommProtocol.BxParallelParentField = Nothing
        Me.cboCommProtocol.BxPreviousField = Me.txtCalLaboratory
        Me.cboCommProtocol.BxTableId = "CALMODULE"
        Me.cboCommProtocol.BxUserHidable = True
        Me.cboCommProtocol.DiscardUpdate = False
        Me.cboCommProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommProtocol.Enabled = False
        Me.cboCommProtocol.Location = New System.Drawing.Point(208, 303)
        Me.cboCommProtocol.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboCommProtocol.Name = "cboCommProtocol"
        Me.cboCommProtocol.Size = New System.Drawing.Size(392, 21)
        Me.cboCommProtocol.TabIndex = 26
        '
        'lblCommProtocol
        '
        Me.lblCommProtocol.AutoEllipsis = True
        Me.lblCommProtocol.BxParallelParentField = Me.cboCommProtocol
        Me.lblCommProtocol.BxPreviousField = Nothing
        Me.lblCommProtocol.Location = New System.Drawing.Point(8, 303)
        Me.lblCommProtocol.Name = "lblCommProtocol"
        Me.lblCommProtocol.Size = New System.Drawing.Size(200, 21)
        Me.lblCommProtocol.TabIndex = 25
        Me.lblCommProtocol.Text = "Communication Protocol"
        '
        'txtCalLaboratory
        '
        Me.txtCalLaboratory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalLaboratory.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalLaboratory.BxDblClickNotepad = False
        Me.txtCalLaboratory.BxFieldId = "CALLABORATORY"
        Me.txtCalLaboratory.BxImportant = False
        Me.txtCalLaboratory.BxLabelField = Me.lblCalLabor
        Me.txtCalLaboratory.BxParallelField = Nothing
        Me.txtCalLaboratory.BxParallelParentField = Nothing
        Me.txtCalLaboratory.BxPreviousField = Me.txtTrace
        Me.txtCalLaboratory.BxTableId = "CALMODULE"
        Me.txtCalLaboratory.BxUserHidable = True
        Me.txtCalLaboratory.Enabled = False
        Me.txtCalLaboratory.Location = New System.Drawing.Point(208, 279)
        Me.txtCalLaboratory.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtCalLaboratory.MaxLength = 64
        Me.txtCalLaboratory.Name = "txtCalLaboratory"
        Me.txtCalLaboratory.ReadOnly = True
        Me.txtCalLaboratory.Size = New System.Drawing.Size(392, 20)
        Me.txtCalLaboratory.TabIndex = 24
        '
        'lblCalLabor
        '
        Me.lblCalLabor.AutoEllipsis = True
        Me.lblCalLabor.BxParallelParentField = Me.txtCalLaboratory
        Me.lblCalLabor.BxPreviousField = Nothing
        Me.lblCalLabor.Location = New System.Drawing.Point(8, 279)
        Me.lblCalLabor.Name = "lblCalLabor"
        Me.lblCalLabor.Size = New System.Drawing.Size(200, 21)
        Me.lblCalLabor.TabIndex = 23
        Me.lblCalLabor.Text = "Calibration Laboratory"
        '
        'CalibModuleViewData1
        '
        Me.CalibModuleViewData1.RenleRo = Nothing
        Me.CalibModuleViewData1.Calibrator = Nothing
        Me.CalibModuleViewData1.CalModuleObj = Nothing
        Me.CalibModuleViewData1.Session = Nothing
        Me.CalibModuleViewData1.SourceDataChangedTimeStamp = New Date(2005, 3, 17, 12, 26, 16, 985)
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = 1
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = CType(- 1, Global.ValleRo.BxConst.QSignatureTargets)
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
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 441)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = 0
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 34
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
        Me.txtAccessibility.BxTableId = "CALMODULE"
        Me.txtAccessibility.BxUserHidable = True
        Me.txtAccessibility.Enabled = False
        Me.txtAccessibility.Location = New System.Drawing.Point(208, 416)
        Me.txtAccessibility.MaximumSize = New System.Drawing.Size(430, 0)
        Me.txtAccessibility.MaxLength = 100
        Me.txtAccessibility.Multiline = True
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.ReadOnly = True
        Me.txtAccessibility.Size = New System.Drawing.Size(363, 21)
        Me.txtAccessibility.TabIndex = 32
        '
        'lblAccessibility
        '
        Me.lblAccessibility.AutoEllipsis = True
        Me.lblAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.lblAccessibility.BxPreviousField = Nothing
        Me.lblAccessibility.Location = New System.Drawing.Point(8, 416)
        Me.lblAccessibility.Name = "lblAccessibility"
        Me.lblAccessibility.Size = New System.Drawing.Size(200, 21)
        Me.lblAccessibility.TabIndex = 31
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
        Me.butAccessibility.Location = New System.Drawing.Point(574, 416)
        Me.butAccessibility.Name = "butAccessibility"
        Me.butAccessibility.Size = New System.Drawing.Size(26, 21)
        Me.butAccessibility.TabIndex = 33
        Me.butAccessibility.Text = "..."
        Me.butAccessibility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'CalModuleView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 388)
        Me.BxCaption = "Calibrator Module"
        Me.BxDataSource = Me.CalibModuleViewData1
        Me.Controls.Add(Me.chkAutomaticSpecs)
        Me.Controls.Add(Me.lblAutomaticSpecs)
        Me.Controls.Add(Me.butAccessibility)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Controls.Add(Me.lblAccessibility)
        Me.Controls.Add(Me.DtDueDate)
        Me.Controls.Add(Me.DtCalibrationDate)
        Me.Controls.Add(Me.DtPurchDate)
        Me.Controls.Add(Me.chkActiveMod)
        Me.Controls.Add(Me.lblActiveMod)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.lblCommProtocol)
        Me.Controls.Add(Me.cboCommProtocol)
        Me.Controls.Add(Me.lblConnString)
        Me.Controls.Add(Me.txtConnString)
        Me.Controls.Add(Me.lblCalLabor)
        Me.Controls.Add(Me.txtCalLaboratory)
        Me.Controls.Add(Me.lblManufacturer)
        Me.Controls.Add(Me.cboManufacturer)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblPurchDate)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtModuleSN)
        Me.Controls.Add(Me.txtCalPeriod)
        Me.Controls.Add(Me.txtAssetNr)
        Me.Controls.Add(Me.cboCalPeriod)
        Me.Controls.Add(Me.lblDueDate)
        Me.Controls.Add(Me.lblCalibrated)
        Me.Controls.Add(Me.lblCalPeriod)
        Me.Controls.Add(Me.lblAssetNr)
        Me.Controls.Add(Me.lblTrace)
        Me.Controls.Add(Me.txtTrace)
        Me.Controls.Add(Me.lblModuleModel)
        Me.Controls.Add(Me.lblModuleSN)
        Me.Controls.Add(Me.cboModuleModel)
        Me.Name = "CalModuleView"
        Me.Size = New System.Drawing.Size(608, 583)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Friend WithEvents DtCalibrationDate As RenmeNia.DtDateControl
    Friend WithEvents DtPurchDate As RenmeNia.DtDateControl
    Protected WithEvents lblCommProtocol As JalriZo.Label
    Protected WithEvents cboCommProtocol As RenmeNia.DtComboBox
    Friend WithEvents DtDueDate As RenmeNia.DtDateControl
    Protected WithEvents lblConnString As JalriZo.Label
    Protected WithEvents lblCalLabor As JalriZo.Label
    Protected WithEvents txtCalLaboratory As RenmeNia.DtTextBox
    Protected WithEvents txtConnString As RenmeNia.DtTextBox
    Friend WithEvents DocumentLinkView As DocumentLinkView
    Protected WithEvents chkActiveMod As RenmeNia.DtCheckBox
    Protected WithEvents lblActiveMod As JalriZo.Label
    Protected WithEvents butAccessibility As RenmeNia.DtButton
    Protected WithEvents txtAccessibility As RenmeNia.DtTextBox
    Protected WithEvents chkAutomaticSpecs As RenmeNia.DtCheckBox
    Protected WithEvents lblAutomaticSpecs As JalriZo.Label
    Protected WithEvents lblAccessibility As JalriZo.Label
End Class
End Namespace
