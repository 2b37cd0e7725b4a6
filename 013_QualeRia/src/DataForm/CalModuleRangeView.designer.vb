Namespace DataForm
Partial Class CalModuleRangeView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            Me.CalibModuleRangeViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CalibModuleRangeViewData1 = New BrideLia.DataAware.CalibModuleRangeViewData()
        Me.txtRangeName = New RenmeNia.DtTextBox()
        Me.lblRangeName = New JalriZo.Label()
        Me.lblQuantity = New JalriZo.Label()
        Me.cboQuantity = New RenmeNia.DtComboBox()
        Me.chkManufSpec = New RenmeNia.DtCheckBox()
        Me.lblManufSpec = New JalriZo.Label()
        Me.lblMethod = New JalriZo.Label()
        Me.cboMethod = New RenmeNia.DtComboBox()
        Me.txtLoLimit = New RenmeNia.DtTextBox()
        Me.lblLoLimit = New JalriZo.Label()
        Me.cboLoLimitUnit = New RenmeNia.DtComboBox()
        Me.txtHiLimit = New RenmeNia.DtTextBox()
        Me.lblHighLimit = New JalriZo.Label()
        Me.txtHiLimitUnit = New RenmeNia.DtLabel()
        Me.lblSensorType = New JalriZo.Label()
        Me.cboSType = New RenmeNia.DtComboBox()
        Me.cboTempScale = New RenmeNia.DtComboBox()
        Me.lblTempScale = New JalriZo.Label()
        Me.cboPType = New RenmeNia.DtComboBox()
        Me.lblPressureType = New JalriZo.Label()
        Me.lblWire = New JalriZo.Label()
        Me.cboOhmWireCount = New RenmeNia.DtComboBox()
        Me.lblRJMode = New JalriZo.Label()
        Me.cboRefJunction = New RenmeNia.DtComboBox()
        Me.txtMinOperTemp = New RenmeNia.DtTextBox()
        Me.lblMinOperTemp = New JalriZo.Label()
        Me.cboTempunit = New RenmeNia.DtComboBox()
        Me.cboExtOhmWireCount = New RenmeNia.DtComboBox()
        Me.lblExtWire = New JalriZo.Label()
        Me.cboExtStype = New RenmeNia.DtComboBox()
        Me.lblExtSensorType = New JalriZo.Label()
        Me.txtRJValue = New RenmeNia.DtTextBox()
        Me.lblRJValue = New JalriZo.Label()
        Me.cboRJUnit = New RenmeNia.DtComboBox()
        Me.txtMaxOperTemp = New RenmeNia.DtTextBox()
        Me.lblMaxOperTemp = New JalriZo.Label()
        Me.txtMaxOpTempUnit = New RenmeNia.DtLabel()
        Me.txtSpecMinTemp = New RenmeNia.DtTextBox()
        Me.lblSpecMinTemp = New JalriZo.Label()
        Me.txtSpecMinTempUnit = New RenmeNia.DtLabel()
        Me.txtSpecMaxTemp = New RenmeNia.DtTextBox()
        Me.lblSpecMaxTemp = New JalriZo.Label()
        Me.txtSpecMaxTempUnit = New RenmeNia.DtLabel()
        Me.txtTempCoefficient = New RenmeNia.DtTextBox()
        Me.lblTempCoefficient = New JalriZo.Label()
        Me.txtTempCoeffUnit = New RenmeNia.DtLabel()
        Me.txtConstErr = New RenmeNia.DtTextBox()
        Me.lblConstErr = New JalriZo.Label()
        Me.txtConstErrorUnit = New RenmeNia.DtLabel()
        Me.txtRelErr = New RenmeNia.DtTextBox()
        Me.lblRelErr = New JalriZo.Label()
        Me.lblErrCalcMethod = New JalriZo.Label()
        Me.cboErrCalcMethod = New RenmeNia.DtComboBox()
        Me.cboSpecCalc = New RenmeNia.DtComboBox()
        Me.lblSpecCalc = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'CalibModuleRangeViewData1
        '
        Me.CalibModuleRangeViewData1.RenleRo = Nothing
        Me.CalibModuleRangeViewData1.RangeObj = Nothing
        Me.CalibModuleRangeViewData1.Session = Nothing
        Me.CalibModuleRangeViewData1.SourceDataChangedTimeStamp = New Date(2009, 9, 7, 8, 53, 59, 608)
        '
        'txtRangeName
        '
        Me.txtRangeName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRangeName.BackColor = System.Drawing.SystemColors.Window
        Me.txtRangeName.BxDblClickNotepad = False
        Me.txtRangeName.BxFieldId = "RANGENAME"
        Me.txtRangeName.BxImportant = False
        Me.txtRangeName.BxLabelField = Me.lblRangeName
        Me.txtRangeName.BxParallelField = Nothing
        Me.txtRangeName.BxParallelParentField = Nothing
        Me.txtRangeName.BxPreviousField = Nothing
        Me.txtRangeName.BxTableId = "MODRANGE"
        Me.txtRangeName.BxUserHidable = False
        Me.txtRangeName.Enabled = False
        Me.txtRangeName.Location = New System.Drawing.Point(208, 8)
        Me.txtRangeName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtRangeName.MaxLength = 50
        Me.txtRangeName.Name = "txtRangeName"
        Me.txtRangeName.ReadOnly = True
        Me.txtRangeName.Size = New System.Drawing.Size(392, 20)
        Me.txtRangeName.TabIndex = 1
        '
        'lblRangeName
        '
        Me.lblRangeName.AutoEllipsis = True
        Me.lblRangeName.BxParallelParentField = Me.txtRangeName
        Me.lblRangeName.BxPreviousField = Nothing
        Me.lblRangeName.Location = New System.Drawing.Point(8, 8)
        Me.lblRangeName.Name = "lblRangeName"
        Me.lblRangeName.Size = New System.Drawing.Size(200, 21)
        Me.lblRangeName.TabIndex = 0
        Me.lblRangeName.Text = "Range Name"
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoEllipsis = True
        Me.lblQuantity.BxParallelParentField = Me.cboQuantity
        Me.lblQuantity.BxPreviousField = Nothing
        Me.lblQuantity.Location = New System.Drawing.Point(8, 57)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(200, 21)
        Me.lblQuantity.TabIndex = 4
        Me.lblQuantity.Text = "Quantity"
        '
        'cboQuantity
        '
        Me.cboQuantity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboQuantity.BackColor = System.Drawing.SystemColors.Window
        Me.cboQuantity.BxEditable = False
        Me.cboQuantity.BxFieldId = "QUANTITYCODE"
        Me.cboQuantity.BxImportant = False
        Me.cboQuantity.BxItemAddNew = False
        Me.cboQuantity.BxItemInFilterMode = False
        Me.cboQuantity.BxItemNothing = False
        Me.cboQuantity.BxLabelField = Me.lblQuantity
        Me.cboQuantity.BxListSource = Nothing
        Me.cboQuantity.BxParallelField = Nothing
        Me.cboQuantity.BxParallelParentField = Nothing
        Me.cboQuantity.BxPreviousField = Me.chkManufSpec
        Me.cboQuantity.BxTableId = "MODRANGE"
        Me.cboQuantity.BxUserHidable = False
        Me.cboQuantity.DiscardUpdate = False
        Me.cboQuantity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQuantity.Enabled = False
        Me.cboQuantity.Location = New System.Drawing.Point(208, 57)
        Me.cboQuantity.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboQuantity.Name = "cboQuantity"
        Me.cboQuantity.Size = New System.Drawing.Size(392, 21)
        Me.cboQuantity.TabIndex = 5
        '
        'chkManufSpec
        '
        Me.chkManufSpec.BxFieldId = "ISMANUFSPEC"
        Me.chkManufSpec.BxImportant = False
        Me.chkManufSpec.BxLabelField = Me.lblManufSpec
        Me.chkManufSpec.BxParallelField = Nothing
        Me.chkManufSpec.BxParallelParentField = Nothing
        Me.chkManufSpec.BxPreviousField = Me.txtRangeName
        Me.chkManufSpec.BxTableId = "MODRANGE"
        Me.chkManufSpec.BxUserHidable = False
        Me.chkManufSpec.Enabled = False
        Me.chkManufSpec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkManufSpec.Location = New System.Drawing.Point(208, 32)
        Me.chkManufSpec.Name = "chkManufSpec"
        Me.chkManufSpec.Size = New System.Drawing.Size(24, 21)
        Me.chkManufSpec.TabIndex = 3
        '
        'lblManufSpec
        '
        Me.lblManufSpec.AutoEllipsis = True
        Me.lblManufSpec.BxParallelParentField = Me.chkManufSpec
        Me.lblManufSpec.BxPreviousField = Nothing
        Me.lblManufSpec.Location = New System.Drawing.Point(8, 32)
        Me.lblManufSpec.Name = "lblManufSpec"
        Me.lblManufSpec.Size = New System.Drawing.Size(200, 21)
        Me.lblManufSpec.TabIndex = 2
        Me.lblManufSpec.Text = "Manuf. Specifications"
        '
        'lblMethod
        '
        Me.lblMethod.AutoEllipsis = True
        Me.lblMethod.BxParallelParentField = Me.cboMethod
        Me.lblMethod.BxPreviousField = Nothing
        Me.lblMethod.Location = New System.Drawing.Point(8, 82)
        Me.lblMethod.Name = "lblMethod"
        Me.lblMethod.Size = New System.Drawing.Size(200, 21)
        Me.lblMethod.TabIndex = 6
        Me.lblMethod.Text = "Method"
        '
        'cboMethod
        '
        Me.cboMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMethod.BackColor = System.Drawing.SystemColors.Window
        Me.cboMethod.BxEditable = False
        Me.cboMethod.BxFieldId = "DIOMCODE"
        Me.cboMethod.BxImportant = False
        Me.cboMethod.BxItemAddNew = False
        Me.cboMethod.BxItemInFilterMode = False
        Me.cboMethod.BxItemNothing = False
        Me.cboMethod.BxLabelField = Me.lblMethod
        Me.cboMethod.BxListSource = Nothing
        Me.cboMethod.BxParallelField = Nothing
        Me.cboMethod.BxParallelParentField = Nothing
        Me.cboMethod.BxPreviousField = Me.cboQuantity
        Me.cboMethod.BxTableId = "MODRANGE"
        Me.cboMethod.BxUserHidable = False
        Me.cboMethod.DiscardUpdate = False
        Me.cboMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMethod.Enabled = False
        Me.cboMethod.Location = New System.Drawing.Point(208, 82)
        Me.cboMethod.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(392, 21)
        Me.cboMethod.TabIndex = 7
        '
        'txtLoLimit
        '
        Me.txtLoLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtLoLimit.BxDblClickNotepad = False
        Me.txtLoLimit.BxFieldId = ""
        Me.txtLoLimit.BxImportant = False
        Me.txtLoLimit.BxLabelField = Me.lblLoLimit
        Me.txtLoLimit.BxParallelField = Me.cboLoLimitUnit
        Me.txtLoLimit.BxParallelParentField = Nothing
        Me.txtLoLimit.BxPreviousField = Me.cboMethod
        Me.txtLoLimit.BxTableId = "MODRANGE"
        Me.txtLoLimit.BxUserHidable = False
        Me.txtLoLimit.Enabled = False
        Me.txtLoLimit.Location = New System.Drawing.Point(208, 107)
        Me.txtLoLimit.Name = "txtLoLimit"
        Me.txtLoLimit.ReadOnly = True
        Me.txtLoLimit.Size = New System.Drawing.Size(120, 20)
        Me.txtLoLimit.TabIndex = 9
        '
        'lblLoLimit
        '
        Me.lblLoLimit.AutoEllipsis = True
        Me.lblLoLimit.BxParallelParentField = Me.txtLoLimit
        Me.lblLoLimit.BxPreviousField = Nothing
        Me.lblLoLimit.Location = New System.Drawing.Point(8, 107)
        Me.lblLoLimit.Name = "lblLoLimit"
        Me.lblLoLimit.Size = New System.Drawing.Size(200, 21)
        Me.lblLoLimit.TabIndex = 8
        Me.lblLoLimit.Text = "Low Limit"
        '
        'cboLoLimitUnit
        '
        Me.cboLoLimitUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLoLimitUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboLoLimitUnit.BxEditable = False
        Me.cboLoLimitUnit.BxFieldId = ""
        Me.cboLoLimitUnit.BxImportant = False
        Me.cboLoLimitUnit.BxItemAddNew = False
        Me.cboLoLimitUnit.BxItemInFilterMode = False
        Me.cboLoLimitUnit.BxItemNothing = False
        Me.cboLoLimitUnit.BxLabelField = Nothing
        Me.cboLoLimitUnit.BxListSource = Nothing
        Me.cboLoLimitUnit.BxParallelField = Nothing
        Me.cboLoLimitUnit.BxParallelParentField = Me.txtLoLimit
        Me.cboLoLimitUnit.BxPreviousField = Nothing
        Me.cboLoLimitUnit.BxTableId = "MODRANGE"
        Me.cboLoLimitUnit.BxUserHidable = False
        Me.cboLoLimitUnit.DiscardUpdate = False
        Me.cboLoLimitUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoLimitUnit.Enabled = False
        Me.cboLoLimitUnit.Location = New System.Drawing.Point(336, 107)
        Me.cboLoLimitUnit.MaximumSize = New System.Drawing.Size(332, 0)
        Me.cboLoLimitUnit.Name = "cboLoLimitUnit"
        Me.cboLoLimitUnit.Size = New System.Drawing.Size(264, 21)
        Me.cboLoLimitUnit.TabIndex = 10
        '
        'txtHiLimit
        '
        Me.txtHiLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtHiLimit.BxDblClickNotepad = False
        Me.txtHiLimit.BxFieldId = ""
        Me.txtHiLimit.BxImportant = False
        Me.txtHiLimit.BxLabelField = Me.lblHighLimit
        Me.txtHiLimit.BxParallelField = Me.txtHiLimitUnit
        Me.txtHiLimit.BxParallelParentField = Nothing
        Me.txtHiLimit.BxPreviousField = Me.txtLoLimit
        Me.txtHiLimit.BxTableId = "MODRANGE"
        Me.txtHiLimit.BxUserHidable = False
        Me.txtHiLimit.Enabled = False
        Me.txtHiLimit.Location = New System.Drawing.Point(208, 131)
        Me.txtHiLimit.Name = "txtHiLimit"
        Me.txtHiLimit.ReadOnly = True
        Me.txtHiLimit.Size = New System.Drawing.Size(120, 20)
        Me.txtHiLimit.TabIndex = 12
        '
        'lblHighLimit
        '
        Me.lblHighLimit.AutoEllipsis = True
        Me.lblHighLimit.BxParallelParentField = Me.txtHiLimit
        Me.lblHighLimit.BxPreviousField = Nothing
        Me.lblHighLimit.Location = New System.Drawing.Point(8, 131)
        Me.lblHighLimit.Name = "lblHighLimit"
        Me.lblHighLimit.Size = New System.Drawing.Size(200, 21)
        Me.lblHighLimit.TabIndex = 11
        Me.lblHighLimit.Text = "High Limit"
        '
        'txtHiLimitUnit
        '
        Me.txtHiLimitUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHiLimitUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtHiLimitUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtHiLimitUnit.BxFieldId = ""
        Me.txtHiLimitUnit.BxLabelField = Nothing
        Me.txtHiLimitUnit.BxParallelField = Nothing
        Me.txtHiLimitUnit.BxParallelParentField = Me.txtHiLimit
        Me.txtHiLimitUnit.BxPreviousField = Nothing
        Me.txtHiLimitUnit.BxTableId = ""
        Me.txtHiLimitUnit.Location = New System.Drawing.Point(336, 131)
        Me.txtHiLimitUnit.MaximumSize = New System.Drawing.Size(268, 0)
        Me.txtHiLimitUnit.Name = "txtHiLimitUnit"
        Me.txtHiLimitUnit.ReadOnly = True
        Me.txtHiLimitUnit.Size = New System.Drawing.Size(264, 13)
        Me.txtHiLimitUnit.TabIndex = 13
        Me.txtHiLimitUnit.TabStop = False
        '
        'lblSensorType
        '
        Me.lblSensorType.AutoEllipsis = True
        Me.lblSensorType.BxParallelParentField = Me.cboSType
        Me.lblSensorType.BxPreviousField = Nothing
        Me.lblSensorType.Location = New System.Drawing.Point(8, 205)
        Me.lblSensorType.Name = "lblSensorType"
        Me.lblSensorType.Size = New System.Drawing.Size(200, 21)
        Me.lblSensorType.TabIndex = 20
        Me.lblSensorType.Text = "Sensor Type"
        '
        'cboSType
        '
        Me.cboSType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSType.BackColor = System.Drawing.SystemColors.Window
        Me.cboSType.BxEditable = False
        Me.cboSType.BxFieldId = "STYPECODE"
        Me.cboSType.BxImportant = False
        Me.cboSType.BxItemAddNew = False
        Me.cboSType.BxItemInFilterMode = False
        Me.cboSType.BxItemNothing = True
        Me.cboSType.BxLabelField = Me.lblSensorType
        Me.cboSType.BxListSource = Nothing
        Me.cboSType.BxParallelField = Nothing
        Me.cboSType.BxParallelParentField = Nothing
        Me.cboSType.BxPreviousField = Me.cboTempScale
        Me.cboSType.BxTableId = "MODRANGE"
        Me.cboSType.BxUserHidable = False
        Me.cboSType.DiscardUpdate = False
        Me.cboSType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSType.Enabled = False
        Me.cboSType.Location = New System.Drawing.Point(208, 205)
        Me.cboSType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSType.Name = "cboSType"
        Me.cboSType.Size = New System.Drawing.Size(392, 21)
        Me.cboSType.TabIndex = 21
        '
        'cboTempScale
        '
        Me.cboTempScale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTempScale.BackColor = System.Drawing.SystemColors.Window
        Me.cboTempScale.BxEditable = False
        Me.cboTempScale.BxFieldId = "TEMPSCALECODE"
        Me.cboTempScale.BxImportant = False
        Me.cboTempScale.BxItemAddNew = False
        Me.cboTempScale.BxItemInFilterMode = False
        Me.cboTempScale.BxItemNothing = False
        Me.cboTempScale.BxLabelField = Me.lblTempScale
        Me.cboTempScale.BxListSource = Nothing
        Me.cboTempScale.BxParallelField = Nothing
        Me.cboTempScale.BxParallelParentField = Nothing
        Me.cboTempScale.BxPreviousField = Me.cboPType
        Me.cboTempScale.BxTableId = "MODRANGE"
        Me.cboTempScale.BxUserHidable = False
        Me.cboTempScale.DiscardUpdate = False
        Me.cboTempScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTempScale.Enabled = False
        Me.cboTempScale.Location = New System.Drawing.Point(208, 180)
        Me.cboTempScale.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboTempScale.Name = "cboTempScale"
        Me.cboTempScale.Size = New System.Drawing.Size(392, 21)
        Me.cboTempScale.TabIndex = 19
        '
        'lblTempScale
        '
        Me.lblTempScale.AutoEllipsis = True
        Me.lblTempScale.BxParallelParentField = Me.cboTempScale
        Me.lblTempScale.BxPreviousField = Nothing
        Me.lblTempScale.Location = New System.Drawing.Point(8, 180)
        Me.lblTempScale.Name = "lblTempScale"
        Me.lblTempScale.Size = New System.Drawing.Size(200, 21)
        Me.lblTempScale.TabIndex = 18
        Me.lblTempScale.Text = "Temperature Scale"
        '
        'cboPType
        '
        Me.cboPType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPType.BackColor = System.Drawing.SystemColors.Window
        Me.cboPType.BxEditable = False
        Me.cboPType.BxFieldId = "PTYPECODE"
        Me.cboPType.BxImportant = False
        Me.cboPType.BxItemAddNew = False
        Me.cboPType.BxItemInFilterMode = False
        Me.cboPType.BxItemNothing = False
        Me.cboPType.BxLabelField = Me.lblPressureType
        Me.cboPType.BxListSource = Nothing
        Me.cboPType.BxParallelField = Nothing
        Me.cboPType.BxParallelParentField = Nothing
        Me.cboPType.BxPreviousField = Me.txtHiLimit
        Me.cboPType.BxTableId = "MODRANGE"
        Me.cboPType.BxUserHidable = False
        Me.cboPType.DiscardUpdate = False
        Me.cboPType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPType.Enabled = False
        Me.cboPType.Location = New System.Drawing.Point(208, 155)
        Me.cboPType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPType.Name = "cboPType"
        Me.cboPType.Size = New System.Drawing.Size(392, 21)
        Me.cboPType.TabIndex = 17
        '
        'lblPressureType
        '
        Me.lblPressureType.AutoEllipsis = True
        Me.lblPressureType.BxParallelParentField = Me.cboPType
        Me.lblPressureType.BxPreviousField = Nothing
        Me.lblPressureType.Location = New System.Drawing.Point(8, 155)
        Me.lblPressureType.Name = "lblPressureType"
        Me.lblPressureType.Size = New System.Drawing.Size(200, 21)
        Me.lblPressureType.TabIndex = 16
        Me.lblPressureType.Text = "Pressure Type"
        '
        'lblWire
        '
        Me.lblWire.AutoEllipsis = True
        Me.lblWire.BxParallelParentField = Me.cboOhmWireCount
        Me.lblWire.BxPreviousField = Nothing
        Me.lblWire.Location = New System.Drawing.Point(8, 230)
        Me.lblWire.Name = "lblWire"
        Me.lblWire.Size = New System.Drawing.Size(200, 21)
        Me.lblWire.TabIndex = 22
        Me.lblWire.Text = "Wire"
        '
        'cboOhmWireCount
        '
        Me.cboOhmWireCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOhmWireCount.BackColor = System.Drawing.SystemColors.Window
        Me.cboOhmWireCount.BxEditable = False
        Me.cboOhmWireCount.BxFieldId = "WIRECOUNTCODE"
        Me.cboOhmWireCount.BxImportant = False
        Me.cboOhmWireCount.BxItemAddNew = False
        Me.cboOhmWireCount.BxItemInFilterMode = False
        Me.cboOhmWireCount.BxItemNothing = True
        Me.cboOhmWireCount.BxLabelField = Me.lblWire
        Me.cboOhmWireCount.BxListSource = Nothing
        Me.cboOhmWireCount.BxParallelField = Nothing
        Me.cboOhmWireCount.BxParallelParentField = Nothing
        Me.cboOhmWireCount.BxPreviousField = Me.cboSType
        Me.cboOhmWireCount.BxTableId = "MODRANGE"
        Me.cboOhmWireCount.BxUserHidable = False
        Me.cboOhmWireCount.DiscardUpdate = False
        Me.cboOhmWireCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOhmWireCount.Enabled = False
        Me.cboOhmWireCount.Location = New System.Drawing.Point(208, 230)
        Me.cboOhmWireCount.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboOhmWireCount.Name = "cboOhmWireCount"
        Me.cboOhmWireCount.Size = New System.Drawing.Size(392, 21)
        Me.cboOhmWireCount.TabIndex = 23
        '
        'lblRJMode
        '
        Me.lblRJMode.AutoEllipsis = True
        Me.lblRJMode.BxParallelParentField = Me.cboRefJunction
        Me.lblRJMode.BxPreviousField = Nothing
        Me.lblRJMode.Location = New System.Drawing.Point(8, 255)
        Me.lblRJMode.Name = "lblRJMode"
        Me.lblRJMode.Size = New System.Drawing.Size(200, 21)
        Me.lblRJMode.TabIndex = 24
        Me.lblRJMode.Text = "RJ Mode"
        '
        'cboRefJunction
        '
        Me.cboRefJunction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRefJunction.BackColor = System.Drawing.SystemColors.Window
        Me.cboRefJunction.BxEditable = False
        Me.cboRefJunction.BxFieldId = "RJMODECODE"
        Me.cboRefJunction.BxImportant = False
        Me.cboRefJunction.BxItemAddNew = False
        Me.cboRefJunction.BxItemInFilterMode = False
        Me.cboRefJunction.BxItemNothing = True
        Me.cboRefJunction.BxLabelField = Me.lblRJMode
        Me.cboRefJunction.BxListSource = Nothing
        Me.cboRefJunction.BxParallelField = Nothing
        Me.cboRefJunction.BxParallelParentField = Nothing
        Me.cboRefJunction.BxPreviousField = Me.cboOhmWireCount
        Me.cboRefJunction.BxTableId = "MODRANGE"
        Me.cboRefJunction.BxUserHidable = False
        Me.cboRefJunction.DiscardUpdate = False
        Me.cboRefJunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRefJunction.Enabled = False
        Me.cboRefJunction.Location = New System.Drawing.Point(208, 255)
        Me.cboRefJunction.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboRefJunction.Name = "cboRefJunction"
        Me.cboRefJunction.Size = New System.Drawing.Size(392, 21)
        Me.cboRefJunction.TabIndex = 25
        '
        'txtMinOperTemp
        '
        Me.txtMinOperTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinOperTemp.BxDblClickNotepad = False
        Me.txtMinOperTemp.BxFieldId = "MINOPTEMP"
        Me.txtMinOperTemp.BxImportant = False
        Me.txtMinOperTemp.BxLabelField = Me.lblMinOperTemp
        Me.txtMinOperTemp.BxParallelField = Me.cboTempunit
        Me.txtMinOperTemp.BxParallelParentField = Nothing
        Me.txtMinOperTemp.BxPreviousField = Me.cboExtOhmWireCount
        Me.txtMinOperTemp.BxTableId = "MODRANGE"
        Me.txtMinOperTemp.BxUserHidable = False
        Me.txtMinOperTemp.Enabled = False
        Me.txtMinOperTemp.Location = New System.Drawing.Point(208, 354)
        Me.txtMinOperTemp.Name = "txtMinOperTemp"
        Me.txtMinOperTemp.ReadOnly = True
        Me.txtMinOperTemp.Size = New System.Drawing.Size(120, 20)
        Me.txtMinOperTemp.TabIndex = 34
        '
        'lblMinOperTemp
        '
        Me.lblMinOperTemp.AutoEllipsis = True
        Me.lblMinOperTemp.BxParallelParentField = Me.txtMinOperTemp
        Me.lblMinOperTemp.BxPreviousField = Nothing
        Me.lblMinOperTemp.Location = New System.Drawing.Point(8, 354)
        Me.lblMinOperTemp.Name = "lblMinOperTemp"
        Me.lblMinOperTemp.Size = New System.Drawing.Size(200, 21)
        Me.lblMinOperTemp.TabIndex = 33
        Me.lblMinOperTemp.Text = "Min. Operating Temp."
        '
        'cboTempunit
        '
        Me.cboTempunit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTempunit.BackColor = System.Drawing.SystemColors.Window
        Me.cboTempunit.BxEditable = False
        Me.cboTempunit.BxFieldId = "TEMPUNITCODE"
        Me.cboTempunit.BxImportant = False
        Me.cboTempunit.BxItemAddNew = False
        Me.cboTempunit.BxItemInFilterMode = False
        Me.cboTempunit.BxItemNothing = True
        Me.cboTempunit.BxLabelField = Nothing
        Me.cboTempunit.BxListSource = Nothing
        Me.cboTempunit.BxParallelField = Nothing
        Me.cboTempunit.BxParallelParentField = Me.txtMinOperTemp
        Me.cboTempunit.BxPreviousField = Nothing
        Me.cboTempunit.BxTableId = "MODRANGE"
        Me.cboTempunit.BxUserHidable = False
        Me.cboTempunit.DiscardUpdate = False
        Me.cboTempunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTempunit.Enabled = False
        Me.cboTempunit.Location = New System.Drawing.Point(336, 354)
        Me.cboTempunit.MaximumSize = New System.Drawing.Size(332, 0)
        Me.cboTempunit.Name = "cboTempunit"
        Me.cboTempunit.Size = New System.Drawing.Size(264, 21)
        Me.cboTempunit.TabIndex = 35
        '
        'cboExtOhmWireCount
        '
        Me.cboExtOhmWireCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboExtOhmWireCount.BackColor = System.Drawing.SystemColors.Window
        Me.cboExtOhmWireCount.BxEditable = False
        Me.cboExtOhmWireCount.BxFieldId = "EXTWIRECOUNTCODE"
        Me.cboExtOhmWireCount.BxImportant = False
        Me.cboExtOhmWireCount.BxItemAddNew = False
        Me.cboExtOhmWireCount.BxItemInFilterMode = False
        Me.cboExtOhmWireCount.BxItemNothing = True
        Me.cboExtOhmWireCount.BxLabelField = Me.lblExtWire
        Me.cboExtOhmWireCount.BxListSource = Nothing
        Me.cboExtOhmWireCount.BxParallelField = Nothing
        Me.cboExtOhmWireCount.BxParallelParentField = Nothing
        Me.cboExtOhmWireCount.BxPreviousField = Me.cboExtStype
        Me.cboExtOhmWireCount.BxTableId = "MODRANGE"
        Me.cboExtOhmWireCount.BxUserHidable = False
        Me.cboExtOhmWireCount.DiscardUpdate = False
        Me.cboExtOhmWireCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExtOhmWireCount.Enabled = False
        Me.cboExtOhmWireCount.Location = New System.Drawing.Point(208, 329)
        Me.cboExtOhmWireCount.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboExtOhmWireCount.Name = "cboExtOhmWireCount"
        Me.cboExtOhmWireCount.Size = New System.Drawing.Size(392, 21)
        Me.cboExtOhmWireCount.TabIndex = 32
        '
        'lblExtWire
        '
        Me.lblExtWire.AutoEllipsis = True
        Me.lblExtWire.BxParallelParentField = Me.cboExtOhmWireCount
        Me.lblExtWire.BxPreviousField = Nothing
        Me.lblExtWire.Location = New System.Drawing.Point(8, 329)
        Me.lblExtWire.Name = "lblExtWire"
        Me.lblExtWire.Size = New System.Drawing.Size(200, 21)
        Me.lblExtWire.TabIndex = 31
        Me.lblExtWire.Text = "External Wire"
        '
        'cboExtStype
        '
        Me.cboExtStype.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboExtStype.BackColor = System.Drawing.SystemColors.Window
        Me.cboExtStype.BxEditable = False
        Me.cboExtStype.BxFieldId = "EXTSTYPECODE"
        Me.cboExtStype.BxImportant = False
        Me.cboExtStype.BxItemAddNew = False
        Me.cboExtStype.BxItemInFilterMode = False
        Me.cboExtStype.BxItemNothing = True
        Me.cboExtStype.BxLabelField = Me.lblExtSensorType
        Me.cboExtStype.BxListSource = Nothing
        Me.cboExtStype.BxParallelField = Nothing
        Me.cboExtStype.BxParallelParentField = Nothing
        Me.cboExtStype.BxPreviousField = Me.txtRJValue
        Me.cboExtStype.BxTableId = "MODRANGE"
        Me.cboExtStype.BxUserHidable = False
        Me.cboExtStype.DiscardUpdate = False
        Me.cboExtStype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExtStype.Enabled = False
        Me.cboExtStype.Location = New System.Drawing.Point(208, 304)
        Me.cboExtStype.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboExtStype.Name = "cboExtStype"
        Me.cboExtStype.Size = New System.Drawing.Size(392, 21)
        Me.cboExtStype.TabIndex = 30
        '
        'lblExtSensorType
        '
        Me.lblExtSensorType.AutoEllipsis = True
        Me.lblExtSensorType.BxParallelParentField = Me.cboExtStype
        Me.lblExtSensorType.BxPreviousField = Nothing
        Me.lblExtSensorType.Location = New System.Drawing.Point(8, 304)
        Me.lblExtSensorType.Name = "lblExtSensorType"
        Me.lblExtSensorType.Size = New System.Drawing.Size(200, 21)
        Me.lblExtSensorType.TabIndex = 29
        Me.lblExtSensorType.Text = "External Sensor Type"
        '
        'txtRJValue
        '
        Me.txtRJValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtRJValue.BxDblClickNotepad = False
        Me.txtRJValue.BxFieldId = "RJVALUE"
        Me.txtRJValue.BxImportant = False
        Me.txtRJValue.BxLabelField = Me.lblRJValue
        Me.txtRJValue.BxParallelField = Me.cboRJUnit
        Me.txtRJValue.BxParallelParentField = Nothing
        Me.txtRJValue.BxPreviousField = Me.cboRefJunction
        Me.txtRJValue.BxTableId = "MODRANGE"
        Me.txtRJValue.BxUserHidable = False
        Me.txtRJValue.Enabled = False
        Me.txtRJValue.Location = New System.Drawing.Point(208, 280)
        Me.txtRJValue.Name = "txtRJValue"
        Me.txtRJValue.ReadOnly = True
        Me.txtRJValue.Size = New System.Drawing.Size(120, 20)
        Me.txtRJValue.TabIndex = 27
        '
        'lblRJValue
        '
        Me.lblRJValue.AutoEllipsis = True
        Me.lblRJValue.BxParallelParentField = Me.txtRJValue
        Me.lblRJValue.BxPreviousField = Nothing
        Me.lblRJValue.Location = New System.Drawing.Point(8, 280)
        Me.lblRJValue.Name = "lblRJValue"
        Me.lblRJValue.Size = New System.Drawing.Size(200, 21)
        Me.lblRJValue.TabIndex = 26
        Me.lblRJValue.Text = "RJ Value"
        '
        'cboRJUnit
        '
        Me.cboRJUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRJUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboRJUnit.BxEditable = False
        Me.cboRJUnit.BxFieldId = "RJUNITCODE"
        Me.cboRJUnit.BxImportant = False
        Me.cboRJUnit.BxItemAddNew = False
        Me.cboRJUnit.BxItemInFilterMode = False
        Me.cboRJUnit.BxItemNothing = True
        Me.cboRJUnit.BxLabelField = Nothing
        Me.cboRJUnit.BxListSource = Nothing
        Me.cboRJUnit.BxParallelField = Nothing
        Me.cboRJUnit.BxParallelParentField = Me.txtRJValue
        Me.cboRJUnit.BxPreviousField = Nothing
        Me.cboRJUnit.BxTableId = "MODRANGE"
        Me.cboRJUnit.BxUserHidable = False
        Me.cboRJUnit.DiscardUpdate = False
        Me.cboRJUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRJUnit.Enabled = False
        Me.cboRJUnit.Location = New System.Drawing.Point(336, 280)
        Me.cboRJUnit.MaximumSize = New System.Drawing.Size(332, 0)
        Me.cboRJUnit.Name = "cboRJUnit"
        Me.cboRJUnit.Size = New System.Drawing.Size(264, 21)
        Me.cboRJUnit.TabIndex = 28
        '
        'txtMaxOperTemp
        '
        Me.txtMaxOperTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxOperTemp.BxDblClickNotepad = False
        Me.txtMaxOperTemp.BxFieldId = "MAXOPTEMP"
        Me.txtMaxOperTemp.BxImportant = False
        Me.txtMaxOperTemp.BxLabelField = Me.lblMaxOperTemp
        Me.txtMaxOperTemp.BxParallelField = Me.txtMaxOpTempUnit
        Me.txtMaxOperTemp.BxParallelParentField = Nothing
        Me.txtMaxOperTemp.BxPreviousField = Me.txtMinOperTemp
        Me.txtMaxOperTemp.BxTableId = "MODRANGE"
        Me.txtMaxOperTemp.BxUserHidable = False
        Me.txtMaxOperTemp.Enabled = False
        Me.txtMaxOperTemp.Location = New System.Drawing.Point(208, 378)
        Me.txtMaxOperTemp.Name = "txtMaxOperTemp"
        Me.txtMaxOperTemp.ReadOnly = True
        Me.txtMaxOperTemp.Size = New System.Drawing.Size(120, 20)
        Me.txtMaxOperTemp.TabIndex = 37
        '
        'lblMaxOperTemp
        '
        Me.lblMaxOperTemp.AutoEllipsis = True
        Me.lblMaxOperTemp.BxParallelParentField = Me.txtMaxOperTemp
        Me.lblMaxOperTemp.BxPreviousField = Nothing
        Me.lblMaxOperTemp.Location = New System.Drawing.Point(8, 378)
        Me.lblMaxOperTemp.Name = "lblMaxOperTemp"
        Me.lblMaxOperTemp.Size = New System.Drawing.Size(200, 21)
        Me.lblMaxOperTemp.TabIndex = 36
        Me.lblMaxOperTemp.Text = "Max. Operating Temp."
        '
        'txtMaxOpTempUnit
        '
        Me.txtMaxOpTempUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMaxOpTempUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxOpTempUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMaxOpTempUnit.BxFieldId = ""
        Me.txtMaxOpTempUnit.BxLabelField = Nothing
        Me.txtMaxOpTempUnit.BxParallelField = Nothing
        Me.txtMaxOpTempUnit.BxParallelParentField = Me.txtMaxOperTemp
        Me.txtMaxOpTempUnit.BxPreviousField = Nothing
        Me.txtMaxOpTempUnit.BxTableId = ""
        Me.txtMaxOpTempUnit.Location = New System.Drawing.Point(336, 378)
        Me.txtMaxOpTempUnit.MaximumSize = New System.Drawing.Size(268, 0)
        Me.txtMaxOpTempUnit.Name = "txtMaxOpTempUnit"
        Me.txtMaxOpTempUnit.ReadOnly = True
        Me.txtMaxOpTempUnit.Size = New System.Drawing.Size(264, 13)
        Me.txtMaxOpTempUnit.TabIndex = 38
        Me.txtMaxOpTempUnit.TabStop = False
        '
        'txtSpecMinTemp
        '
        Me.txtSpecMinTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecMinTemp.BxDblClickNotepad = False
        Me.txtSpecMinTemp.BxFieldId = "MINREFTEMP"
        Me.txtSpecMinTemp.BxImportant = False
        Me.txtSpecMinTemp.BxLabelField = Me.lblSpecMinTemp
        Me.txtSpecMinTemp.BxParallelField = Me.txtSpecMinTempUnit
        Me.txtSpecMinTemp.BxParallelParentField = Nothing
        Me.txtSpecMinTemp.BxPreviousField = Me.txtMaxOperTemp
        Me.txtSpecMinTemp.BxTableId = "MODRANGE"
        Me.txtSpecMinTemp.BxUserHidable = False
        Me.txtSpecMinTemp.Enabled = False
        Me.txtSpecMinTemp.Location = New System.Drawing.Point(208, 402)
        Me.txtSpecMinTemp.Name = "txtSpecMinTemp"
        Me.txtSpecMinTemp.ReadOnly = True
        Me.txtSpecMinTemp.Size = New System.Drawing.Size(120, 20)
        Me.txtSpecMinTemp.TabIndex = 40
        '
        'lblSpecMinTemp
        '
        Me.lblSpecMinTemp.AutoEllipsis = True
        Me.lblSpecMinTemp.BxParallelParentField = Me.txtSpecMinTemp
        Me.lblSpecMinTemp.BxPreviousField = Nothing
        Me.lblSpecMinTemp.Location = New System.Drawing.Point(8, 402)
        Me.lblSpecMinTemp.Name = "lblSpecMinTemp"
        Me.lblSpecMinTemp.Size = New System.Drawing.Size(200, 21)
        Me.lblSpecMinTemp.TabIndex = 39
        Me.lblSpecMinTemp.Text = "Spec. Min. Temp."
        '
        'txtSpecMinTempUnit
        '
        Me.txtSpecMinTempUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSpecMinTempUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecMinTempUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSpecMinTempUnit.BxFieldId = ""
        Me.txtSpecMinTempUnit.BxLabelField = Nothing
        Me.txtSpecMinTempUnit.BxParallelField = Nothing
        Me.txtSpecMinTempUnit.BxParallelParentField = Me.txtSpecMinTemp
        Me.txtSpecMinTempUnit.BxPreviousField = Nothing
        Me.txtSpecMinTempUnit.BxTableId = ""
        Me.txtSpecMinTempUnit.Location = New System.Drawing.Point(336, 402)
        Me.txtSpecMinTempUnit.MaximumSize = New System.Drawing.Size(268, 0)
        Me.txtSpecMinTempUnit.Name = "txtSpecMinTempUnit"
        Me.txtSpecMinTempUnit.ReadOnly = True
        Me.txtSpecMinTempUnit.Size = New System.Drawing.Size(264, 13)
        Me.txtSpecMinTempUnit.TabIndex = 41
        Me.txtSpecMinTempUnit.TabStop = False
        '
        'txtSpecMaxTemp
        '
        Me.txtSpecMaxTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecMaxTemp.BxDblClickNotepad = False
        Me.txtSpecMaxTemp.BxFieldId = "MAXREFTEMP"
        Me.txtSpecMaxTemp.BxImportant = False
        Me.txtSpecMaxTemp.BxLabelField = Me.lblSpecMaxTemp
        Me.txtSpecMaxTemp.BxParallelField = Me.txtSpecMaxTempUnit
        Me.txtSpecMaxTemp.BxParallelParentField = Nothing
        Me.txtSpecMaxTemp.BxPreviousField = Me.txtSpecMinTemp
        Me.txtSpecMaxTemp.BxTableId = "MODRANGE"
        Me.txtSpecMaxTemp.BxUserHidable = False
        Me.txtSpecMaxTemp.Enabled = False
        Me.txtSpecMaxTemp.Location = New System.Drawing.Point(208, 426)
        Me.txtSpecMaxTemp.Name = "txtSpecMaxTemp"
        Me.txtSpecMaxTemp.ReadOnly = True
        Me.txtSpecMaxTemp.Size = New System.Drawing.Size(120, 20)
        Me.txtSpecMaxTemp.TabIndex = 43
        '
        'lblSpecMaxTemp
        '
        Me.lblSpecMaxTemp.AutoEllipsis = True
        Me.lblSpecMaxTemp.BxParallelParentField = Me.txtSpecMaxTemp
        Me.lblSpecMaxTemp.BxPreviousField = Nothing
        Me.lblSpecMaxTemp.Location = New System.Drawing.Point(8, 426)
        Me.lblSpecMaxTemp.Name = "lblSpecMaxTemp"
        Me.lblSpecMaxTemp.Size = New System.Drawing.Size(200, 21)
        Me.lblSpecMaxTemp.TabIndex = 42
        Me.lblSpecMaxTemp.Text = "Spec. Max. Temp."
        '
        'txtSpecMaxTempUnit
        '
        Me.txtSpecMaxTempUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSpecMaxTempUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpecMaxTempUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSpecMaxTempUnit.BxFieldId = ""
        Me.txtSpecMaxTempUnit.BxLabelField = Nothing
        Me.txtSpecMaxTempUnit.BxParallelField = Nothing
        Me.txtSpecMaxTempUnit.BxParallelParentField = Me.txtSpecMaxTemp
        Me.txtSpecMaxTempUnit.BxPreviousField = Nothing
        Me.txtSpecMaxTempUnit.BxTableId = ""
        Me.txtSpecMaxTempUnit.Location = New System.Drawing.Point(336, 426)
        Me.txtSpecMaxTempUnit.MaximumSize = New System.Drawing.Size(268, 0)
        Me.txtSpecMaxTempUnit.Name = "txtSpecMaxTempUnit"
        Me.txtSpecMaxTempUnit.ReadOnly = True
        Me.txtSpecMaxTempUnit.Size = New System.Drawing.Size(264, 13)
        Me.txtSpecMaxTempUnit.TabIndex = 44
        Me.txtSpecMaxTempUnit.TabStop = False
        '
        'txtTempCoefficient
        '
        Me.txtTempCoefficient.BackColor = System.Drawing.SystemColors.Window
        Me.txtTempCoefficient.BxDblClickNotepad = False
        Me.txtTempCoefficient.BxFieldId = ""
        Me.txtTempCoefficient.BxImportant = False
        Me.txtTempCoefficient.BxLabelField = Me.lblTempCoefficient
        Me.txtTempCoefficient.BxParallelField = Me.txtTempCoeffUnit
        Me.txtTempCoefficient.BxParallelParentField = Nothing
        Me.txtTempCoefficient.BxPreviousField = Me.txtSpecMaxTemp
        Me.txtTempCoefficient.BxTableId = "MODRANGE"
        Me.txtTempCoefficient.BxUserHidable = False
        Me.txtTempCoefficient.Enabled = False
        Me.txtTempCoefficient.Location = New System.Drawing.Point(208, 450)
        Me.txtTempCoefficient.Name = "txtTempCoefficient"
        Me.txtTempCoefficient.ReadOnly = True
        Me.txtTempCoefficient.Size = New System.Drawing.Size(120, 20)
        Me.txtTempCoefficient.TabIndex = 46
        '
        'lblTempCoefficient
        '
        Me.lblTempCoefficient.AutoEllipsis = True
        Me.lblTempCoefficient.BxParallelParentField = Me.txtTempCoefficient
        Me.lblTempCoefficient.BxPreviousField = Nothing
        Me.lblTempCoefficient.Location = New System.Drawing.Point(8, 450)
        Me.lblTempCoefficient.Name = "lblTempCoefficient"
        Me.lblTempCoefficient.Size = New System.Drawing.Size(200, 21)
        Me.lblTempCoefficient.TabIndex = 45
        Me.lblTempCoefficient.Text = "Temp. Coefficient"
        '
        'txtTempCoeffUnit
        '
        Me.txtTempCoeffUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTempCoeffUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTempCoeffUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTempCoeffUnit.BxFieldId = ""
        Me.txtTempCoeffUnit.BxLabelField = Nothing
        Me.txtTempCoeffUnit.BxParallelField = Nothing
        Me.txtTempCoeffUnit.BxParallelParentField = Me.txtTempCoefficient
        Me.txtTempCoeffUnit.BxPreviousField = Nothing
        Me.txtTempCoeffUnit.BxTableId = ""
        Me.txtTempCoeffUnit.Location = New System.Drawing.Point(336, 450)
        Me.txtTempCoeffUnit.MaximumSize = New System.Drawing.Size(268, 0)
        Me.txtTempCoeffUnit.Name = "txtTempCoeffUnit"
        Me.txtTempCoeffUnit.ReadOnly = True
        Me.txtTempCoeffUnit.Size = New System.Drawing.Size(264, 13)
        Me.txtTempCoeffUnit.TabIndex = 47
        Me.txtTempCoeffUnit.TabStop = False
        Me.txtTempCoeffUnit.Text = "% RDG / °C"
        '
        'txtConstErr
        '
        Me.txtConstErr.BackColor = System.Drawing.SystemColors.Window
        Me.txtConstErr.BxDblClickNotepad = False
        Me.txtConstErr.BxFieldId = ""
        Me.txtConstErr.BxImportant = False
        Me.txtConstErr.BxLabelField = Me.lblConstErr
        Me.txtConstErr.BxParallelField = Me.txtConstErrorUnit
        Me.txtConstErr.BxParallelParentField = Nothing
        Me.txtConstErr.BxPreviousField = Me.txtTempCoefficient
        Me.txtConstErr.BxTableId = "MODRANGE"
        Me.txtConstErr.BxUserHidable = False
        Me.txtConstErr.Enabled = False
        Me.txtConstErr.Location = New System.Drawing.Point(208, 474)
        Me.txtConstErr.Name = "txtConstErr"
        Me.txtConstErr.ReadOnly = True
        Me.txtConstErr.Size = New System.Drawing.Size(120, 20)
        Me.txtConstErr.TabIndex = 49
        '
        'lblConstErr
        '
        Me.lblConstErr.AutoEllipsis = True
        Me.lblConstErr.BxParallelParentField = Me.txtConstErr
        Me.lblConstErr.BxPreviousField = Nothing
        Me.lblConstErr.Location = New System.Drawing.Point(8, 474)
        Me.lblConstErr.Name = "lblConstErr"
        Me.lblConstErr.Size = New System.Drawing.Size(200, 21)
        Me.lblConstErr.TabIndex = 48
        Me.lblConstErr.Text = "Constant Error"
        '
        'txtConstErrorUnit
        '
        Me.txtConstErrorUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConstErrorUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtConstErrorUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtConstErrorUnit.BxFieldId = ""
        Me.txtConstErrorUnit.BxLabelField = Nothing
        Me.txtConstErrorUnit.BxParallelField = Nothing
        Me.txtConstErrorUnit.BxParallelParentField = Me.txtConstErr
        Me.txtConstErrorUnit.BxPreviousField = Nothing
        Me.txtConstErrorUnit.BxTableId = ""
        Me.txtConstErrorUnit.Location = New System.Drawing.Point(336, 474)
        Me.txtConstErrorUnit.MaximumSize = New System.Drawing.Size(268, 0)
        Me.txtConstErrorUnit.Name = "txtConstErrorUnit"
        Me.txtConstErrorUnit.ReadOnly = True
        Me.txtConstErrorUnit.Size = New System.Drawing.Size(264, 13)
        Me.txtConstErrorUnit.TabIndex = 50
        Me.txtConstErrorUnit.TabStop = False
        '
        'txtRelErr
        '
        Me.txtRelErr.BackColor = System.Drawing.SystemColors.Window
        Me.txtRelErr.BxDblClickNotepad = False
        Me.txtRelErr.BxFieldId = ""
        Me.txtRelErr.BxImportant = False
        Me.txtRelErr.BxLabelField = Me.lblRelErr
        Me.txtRelErr.BxParallelField = Nothing
        Me.txtRelErr.BxParallelParentField = Nothing
        Me.txtRelErr.BxPreviousField = Me.txtConstErr
        Me.txtRelErr.BxTableId = "MODRANGE"
        Me.txtRelErr.BxUserHidable = False
        Me.txtRelErr.Enabled = False
        Me.txtRelErr.Location = New System.Drawing.Point(208, 498)
        Me.txtRelErr.Name = "txtRelErr"
        Me.txtRelErr.ReadOnly = True
        Me.txtRelErr.Size = New System.Drawing.Size(120, 20)
        Me.txtRelErr.TabIndex = 52
        '
        'lblRelErr
        '
        Me.lblRelErr.AutoEllipsis = True
        Me.lblRelErr.BxParallelParentField = Me.txtRelErr
        Me.lblRelErr.BxPreviousField = Nothing
        Me.lblRelErr.Location = New System.Drawing.Point(8, 498)
        Me.lblRelErr.Name = "lblRelErr"
        Me.lblRelErr.Size = New System.Drawing.Size(200, 21)
        Me.lblRelErr.TabIndex = 51
        Me.lblRelErr.Text = "Rel. Error (% of RDG)"
        '
        'lblErrCalcMethod
        '
        Me.lblErrCalcMethod.AutoEllipsis = True
        Me.lblErrCalcMethod.BxParallelParentField = Me.cboErrCalcMethod
        Me.lblErrCalcMethod.BxPreviousField = Nothing
        Me.lblErrCalcMethod.Location = New System.Drawing.Point(8, 522)
        Me.lblErrCalcMethod.Name = "lblErrCalcMethod"
        Me.lblErrCalcMethod.Size = New System.Drawing.Size(200, 21)
        Me.lblErrCalcMethod.TabIndex = 53
        Me.lblErrCalcMethod.Text = "Error Calc. Method"
        '
        'cboErrCalcMethod
        '
        Me.cboErrCalcMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboErrCalcMethod.BackColor = System.Drawing.SystemColors.Window
        Me.cboErrCalcMethod.BxEditable = False
        Me.cboErrCalcMethod.BxFieldId = "SUPERPOSMETHODCODE"
        Me.cboErrCalcMethod.BxImportant = False
        Me.cboErrCalcMethod.BxItemAddNew = False
        Me.cboErrCalcMethod.BxItemInFilterMode = False
        Me.cboErrCalcMethod.BxItemNothing = False
        Me.cboErrCalcMethod.BxLabelField = Me.lblErrCalcMethod
        Me.cboErrCalcMethod.BxListSource = Nothing
        Me.cboErrCalcMethod.BxParallelField = Nothing
        Me.cboErrCalcMethod.BxParallelParentField = Nothing
        Me.cboErrCalcMethod.BxPreviousField = Me.txtRelErr
        Me.cboErrCalcMethod.BxTableId = "MODRANGE"
        Me.cboErrCalcMethod.BxUserHidable = False
        Me.cboErrCalcMethod.DiscardUpdate = False
        Me.cboErrCalcMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboErrCalcMethod.Enabled = False
        Me.cboErrCalcMethod.Location = New System.Drawing.Point(208, 522)
        Me.cboErrCalcMethod.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboErrCalcMethod.Name = "cboErrCalcMethod"
        Me.cboErrCalcMethod.Size = New System.Drawing.Size(392, 21)
        Me.cboErrCalcMethod.TabIndex = 54
        '
        'cboSpecCalc
        '
        Me.cboSpecCalc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSpecCalc.BackColor = System.Drawing.SystemColors.Window
        Me.cboSpecCalc.BxEditable = False
        Me.cboSpecCalc.BxFieldId = "SPECFORMCODE"
        Me.cboSpecCalc.BxImportant = False
        Me.cboSpecCalc.BxItemAddNew = False
        Me.cboSpecCalc.BxItemInFilterMode = False
        Me.cboSpecCalc.BxItemNothing = False
        Me.cboSpecCalc.BxLabelField = Me.lblSpecCalc
        Me.cboSpecCalc.BxListSource = Nothing
        Me.cboSpecCalc.BxParallelField = Nothing
        Me.cboSpecCalc.BxParallelParentField = Nothing
        Me.cboSpecCalc.BxPreviousField = Me.cboErrCalcMethod
        Me.cboSpecCalc.BxTableId = "MODRANGE"
        Me.cboSpecCalc.BxUserHidable = False
        Me.cboSpecCalc.DiscardUpdate = False
        Me.cboSpecCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecCalc.Enabled = False
        Me.cboSpecCalc.Location = New System.Drawing.Point(208, 547)
        Me.cboSpecCalc.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSpecCalc.Name = "cboSpecCalc"
        Me.cboSpecCalc.Size = New System.Drawing.Size(392, 21)
        Me.cboSpecCalc.TabIndex = 56
        Me.cboSpecCalc.Visible = False
        '
        'lblSpecCalc
        '
        Me.lblSpecCalc.AutoEllipsis = True
        Me.lblSpecCalc.BxParallelParentField = Me.cboSpecCalc
        Me.lblSpecCalc.BxPreviousField = Nothing
        Me.lblSpecCalc.Location = New System.Drawing.Point(8, 547)
        Me.lblSpecCalc.Name = "lblSpecCalc"
        Me.lblSpecCalc.Size = New System.Drawing.Size(200, 21)
        Me.lblSpecCalc.TabIndex = 55
        Me.lblSpecCalc.Text = "Specs Calculation"
        Me.lblSpecCalc.Visible = False
        '
        'CalModuleRangeView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 350)
        Me.BxCaption = "Module Range"
        Me.BxDataSource = Me.CalibModuleRangeViewData1
        Me.Controls.Add(Me.txtTempCoeffUnit)
        Me.Controls.Add(Me.cboSpecCalc)
        Me.Controls.Add(Me.txtConstErrorUnit)
        Me.Controls.Add(Me.lblSpecCalc)
        Me.Controls.Add(Me.cboTempScale)
        Me.Controls.Add(Me.lblTempScale)
        Me.Controls.Add(Me.lblExtWire)
        Me.Controls.Add(Me.cboExtOhmWireCount)
        Me.Controls.Add(Me.lblExtSensorType)
        Me.Controls.Add(Me.cboExtStype)
        Me.Controls.Add(Me.txtRJValue)
        Me.Controls.Add(Me.cboRJUnit)
        Me.Controls.Add(Me.lblRJValue)
        Me.Controls.Add(Me.lblErrCalcMethod)
        Me.Controls.Add(Me.cboErrCalcMethod)
        Me.Controls.Add(Me.txtRelErr)
        Me.Controls.Add(Me.lblRelErr)
        Me.Controls.Add(Me.txtConstErr)
        Me.Controls.Add(Me.lblConstErr)
        Me.Controls.Add(Me.txtSpecMaxTempUnit)
        Me.Controls.Add(Me.txtSpecMinTempUnit)
        Me.Controls.Add(Me.txtMaxOpTempUnit)
        Me.Controls.Add(Me.txtHiLimitUnit)
        Me.Controls.Add(Me.cboTempunit)
        Me.Controls.Add(Me.txtTempCoefficient)
        Me.Controls.Add(Me.lblTempCoefficient)
        Me.Controls.Add(Me.txtSpecMaxTemp)
        Me.Controls.Add(Me.lblSpecMaxTemp)
        Me.Controls.Add(Me.txtSpecMinTemp)
        Me.Controls.Add(Me.lblSpecMinTemp)
        Me.Controls.Add(Me.txtMaxOperTemp)
        Me.Controls.Add(Me.lblMaxOperTemp)
        Me.Controls.Add(Me.txtMinOperTemp)
        Me.Controls.Add(Me.lblMinOperTemp)
        Me.Controls.Add(Me.lblRJMode)
        Me.Controls.Add(Me.cboRefJunction)
        Me.Controls.Add(Me.lblWire)
        Me.Controls.Add(Me.cboOhmWireCount)
        Me.Controls.Add(Me.lblSensorType)
        Me.Controls.Add(Me.cboSType)
        Me.Controls.Add(Me.cboPType)
        Me.Controls.Add(Me.lblPressureType)
        Me.Controls.Add(Me.cboLoLimitUnit)
        Me.Controls.Add(Me.txtHiLimit)
        Me.Controls.Add(Me.lblHighLimit)
        Me.Controls.Add(Me.txtLoLimit)
        Me.Controls.Add(Me.lblLoLimit)
        Me.Controls.Add(Me.cboMethod)
        Me.Controls.Add(Me.lblMethod)
        Me.Controls.Add(Me.lblManufSpec)
        Me.Controls.Add(Me.chkManufSpec)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.cboQuantity)
        Me.Controls.Add(Me.txtRangeName)
        Me.Controls.Add(Me.lblRangeName)
        Me.Name = "CalModuleRangeView"
        Me.Size = New System.Drawing.Size(608, 576)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CalibModuleRangeViewData1 As BrideLia.DataAware.CalibModuleRangeViewData
    Protected WithEvents lblRangeName As JalriZo.Label
    Protected WithEvents lblQuantity As JalriZo.Label
    Friend WithEvents chkManufSpec As RenmeNia.DtCheckBox
    Protected WithEvents lblManufSpec As JalriZo.Label
    Protected WithEvents lblMethod As JalriZo.Label
    Protected WithEvents txtLoLimit As RenmeNia.DtTextBox
    Protected WithEvents lblLoLimit As JalriZo.Label
    Protected WithEvents txtHiLimit As RenmeNia.DtTextBox
    Protected WithEvents txtMinOperTemp As RenmeNia.DtTextBox
    Protected WithEvents lblMinOperTemp As JalriZo.Label
    Protected WithEvents txtMaxOperTemp As RenmeNia.DtTextBox
    Protected WithEvents lblMaxOperTemp As JalriZo.Label
    Protected WithEvents txtSpecMinTemp As RenmeNia.DtTextBox
    Protected WithEvents lblSpecMinTemp As JalriZo.Label
    Protected WithEvents txtSpecMaxTemp As RenmeNia.DtTextBox
    Protected WithEvents lblSpecMaxTemp As JalriZo.Label
    Protected WithEvents txtTempCoefficient As RenmeNia.DtTextBox
    Protected WithEvents lblTempCoefficient As JalriZo.Label
    Protected WithEvents txtHiLimitUnit As RenmeNia.DtLabel
    Protected WithEvents txtMaxOpTempUnit As RenmeNia.DtLabel
    Protected WithEvents txtSpecMinTempUnit As RenmeNia.DtLabel
    Protected WithEvents txtSpecMaxTempUnit As RenmeNia.DtLabel
    Protected WithEvents txtConstErr As RenmeNia.DtTextBox
    Protected WithEvents lblConstErr As JalriZo.Label
    Protected WithEvents txtRelErr As RenmeNia.DtTextBox
    Protected WithEvents lblRelErr As JalriZo.Label
    Protected WithEvents lblErrCalcMethod As JalriZo.Label
    Protected WithEvents txtRangeName As RenmeNia.DtTextBox
    Protected WithEvents lblRJValue As JalriZo.Label
    Protected WithEvents txtRJValue As RenmeNia.DtTextBox
    Protected WithEvents lblTempScale As JalriZo.Label
    Protected WithEvents txtConstErrorUnit As RenmeNia.DtLabel
    Friend WithEvents cboMethod As RenmeNia.DtComboBox
    Friend WithEvents cboQuantity As RenmeNia.DtComboBox
    Friend WithEvents cboLoLimitUnit As RenmeNia.DtComboBox
    Friend WithEvents cboSType As RenmeNia.DtComboBox
    Friend WithEvents cboPType As RenmeNia.DtComboBox
    Friend WithEvents cboOhmWireCount As RenmeNia.DtComboBox
    Friend WithEvents cboTempunit As RenmeNia.DtComboBox
    Friend WithEvents cboRefJunction As RenmeNia.DtComboBox
    Friend WithEvents cboErrCalcMethod As RenmeNia.DtComboBox
    Friend WithEvents cboRJUnit As RenmeNia.DtComboBox
    Friend WithEvents cboExtStype As RenmeNia.DtComboBox
    Friend WithEvents cboExtOhmWireCount As RenmeNia.DtComboBox
    Friend WithEvents cboTempScale As RenmeNia.DtComboBox
    Friend WithEvents cboSpecCalc As RenmeNia.DtComboBox
    Protected WithEvents lblSpecCalc As JalriZo.Label
    Protected WithEvents lblWire As JalriZo.Label
    Protected WithEvents lblRJMode As JalriZo.Label
    Protected WithEvents lblExtWire As JalriZo.Label
    Protected WithEvents lblSensorType As JalriZo.Label
    Protected WithEvents lblPressureType As JalriZo.Label
    Protected WithEvents lblExtSensorType As JalriZo.Label
    Protected WithEvents lblHighLimit As JalriZo.Label
    Protected WithEvents txtTempCoeffUnit As RenmeNia.DtLabel
End Class
End Namespace
