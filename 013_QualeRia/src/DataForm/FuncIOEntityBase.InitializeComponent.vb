Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports QualeRia.App.Def
Imports QualeRia.DataForm
Imports QualeRia.DataForm.Col
Imports QualeRia.Grid
Imports QualeRia.App
Imports QualeRia.Ext.DataForm

Imports QualeRia.App.DataDef
Imports QualeRia.App.DataDef.Col
Imports QualeRia.Lang
Imports QualeRia.App.Logic
Imports FenlaTec
Imports FenlaTec.WinCtrl
Imports RenmeNia
Imports RenmeNia.WinCtrl
Imports RenmeNia.Col
Imports System.Windows.Forms
Imports AlmeTor
Imports JalriZo
Imports FenlaTec.Enum
Imports QualeRia.Class
Imports TalbedexCtrlGridLibLang

Namespace DataForm
Partial Public Class FuncIOEntityBase
    Inherits DtViewWithFilterBase
    Implements PriroVio.IWizardCtrl

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cboSensorType = New RenmeNia.DtComboBox()
        Me.lblSensorType = New JalriZo.Label()
        Me.cboPressureType = New RenmeNia.DtComboBox()
        Me.lblPressureType = New JalriZo.Label()
        Me.cboDIOMethod = New RenmeNia.DtComboBox()
        Me.lblMethod = New JalriZo.Label()
        Me.txtRequiredResolution = New RenmeNia.DtTextBox()
        Me.lblRequiredResolution = New JalriZo.Label()
        Me.txtspan0 = New RenmeNia.DtTextBox()
        Me.lblRange = New JalriZo.Label()
        Me.txtSpan100 = New RenmeNia.DtTextBox()
        Me.lblSeparator = New JalriZo.Label()
        Me.cboUnit = New RenmeNia.DtComboBox()
        Me.cboQuantity = New RenmeNia.DtComboBox()
        Me.lblQuantity = New JalriZo.Label()
        Me.cboCategory = New RenmeNia.DtComboBox()
        Me.lblCategory = New JalriZo.Label()
        Me.lblRJMode = New JalriZo.Label()
        Me.cboRJMode = New RenmeNia.DtComboBox()
        Me.cboTempScale = New RenmeNia.DtComboBox()
        Me.lblTempScale = New JalriZo.Label()
        Me.txtRJValue = New RenmeNia.DtTextBox()
        Me.lblRJValue = New JalriZo.Label()
        Me.lblDtRJUnit = New RenmeNia.DtLabel()
        Me.lblWIRE = New JalriZo.Label()
        Me.cboWire = New RenmeNia.DtComboBox()
        Me.lblEXTSensorType = New JalriZo.Label()
        Me.cboEXTSensorType = New RenmeNia.DtComboBox()
        Me.cboContactType = New RenmeNia.DtComboBox()
        Me.lblContactType = New JalriZo.Label()
        Me.cboEXTWire = New RenmeNia.DtComboBox()
        Me.lblEXTWire = New JalriZo.Label()
        Me.cboTrigAmplUnit = New RenmeNia.DtComboBox()
        Me.txtFreqTrigLevel = New RenmeNia.DtTextBox()
        Me.lblFreqTrigLevel = New JalriZo.Label()
        Me.txtFreqAmplitude = New RenmeNia.DtTextBox()
        Me.lblFreqAmplitude = New JalriZo.Label()
        Me.lblWaveForm = New JalriZo.Label()
        Me.cboWaveForm = New RenmeNia.DtComboBox()
        Me.lblInvertOpenClose = New JalriZo.Label()
        Me.chkInvertOpenClose = New RenmeNia.DtCheckBox()
        Me.txtDutyCycle = New RenmeNia.DtTextBox()
        Me.lblDutyCycle = New JalriZo.Label()
        Me.lblDutyCycleUnit = New RenmeNia.DtLabel()
        Me.lblSwTrigLevel = New JalriZo.Label()
        Me.lblPort = New JalriZo.Label()
        Me.cboPort = New RenmeNia.DtComboBox()
        Me.tempcboPort = New RenmeNia.DtComboBox()
        Me.mnuPopup = New System.Windows.Forms.ContextMenu()
        Me.mnuEditUnit = New System.Windows.Forms.MenuItem()
        Me.mnuDeleteUnit = New System.Windows.Forms.MenuItem()
        Me.mnuSensorPopup = New System.Windows.Forms.ContextMenu()
        Me.mnuSensorEdit = New System.Windows.Forms.MenuItem()
        Me.mnuSensorDelete = New System.Windows.Forms.MenuItem()
        Me.mnuExtSensorPopup = New System.Windows.Forms.ContextMenu()
        Me.mnuExtSensorEdit = New System.Windows.Forms.MenuItem()
        Me.mnuExtSensorDelete = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'cboSensorType
        '
        Me.cboSensorType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSensorType.BackColor = System.Drawing.SystemColors.Window
        Me.cboSensorType.BxEditable = False
        Me.cboSensorType.BxFieldId = "STYPECODE"
        Me.cboSensorType.BxImportant = True
        Me.cboSensorType.BxItemAddNew = False
        Me.cboSensorType.BxItemInFilterMode = False
        Me.cboSensorType.BxItemNothing = True
        Me.cboSensorType.BxLabelField = Me.lblSensorType
        Me.cboSensorType.BxListSource = Nothing
        Me.cboSensorType.BxParallelField = Nothing
        Me.cboSensorType.BxParallelParentField = Nothing
        Me.cboSensorType.BxPreviousField = Me.cboPressureType
        Me.cboSensorType.BxTableId = "ENTITY"
        Me.cboSensorType.BxUserHidable = False
        Me.cboSensorType.DiscardUpdate = False
        Me.cboSensorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSensorType.Enabled = False
        Me.cboSensorType.Location = New System.Drawing.Point(208, 168)
        Me.cboSensorType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSensorType.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboSensorType.Name = "cboSensorType"
        Me.cboSensorType.Size = New System.Drawing.Size(460, 21)
        Me.cboSensorType.TabIndex = 16
        '
        'lblSensorType
        '
        Me.lblSensorType.AutoEllipsis = True
        Me.lblSensorType.BxParallelParentField = Me.cboSensorType
        Me.lblSensorType.BxPreviousField = Nothing
        Me.lblSensorType.Location = New System.Drawing.Point(8, 168)
        Me.lblSensorType.Name = "lblSensorType"
        Me.lblSensorType.Size = New System.Drawing.Size(200, 21)
        Me.lblSensorType.TabIndex = 15
        Me.lblSensorType.Text = "Sensor Type"
        '
        'cboPressureType
        '
        Me.cboPressureType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPressureType.BackColor = System.Drawing.SystemColors.Window
        Me.cboPressureType.BxEditable = False
        Me.cboPressureType.BxFieldId = "PTYPECODE"
        Me.cboPressureType.BxImportant = True
        Me.cboPressureType.BxItemAddNew = False
        Me.cboPressureType.BxItemInFilterMode = False
        Me.cboPressureType.BxItemNothing = True
        Me.cboPressureType.BxLabelField = Me.lblPressureType
        Me.cboPressureType.BxListSource = Nothing
        Me.cboPressureType.BxParallelField = Nothing
        Me.cboPressureType.BxParallelParentField = Nothing
        Me.cboPressureType.BxPreviousField = Me.cboDIOMethod
        Me.cboPressureType.BxTableId = "ENTITY"
        Me.cboPressureType.BxUserHidable = False
        Me.cboPressureType.DiscardUpdate = False
        Me.cboPressureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPressureType.Enabled = False
        Me.cboPressureType.Location = New System.Drawing.Point(208, 143)
        Me.cboPressureType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPressureType.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboPressureType.Name = "cboPressureType"
        Me.cboPressureType.Size = New System.Drawing.Size(460, 21)
        Me.cboPressureType.TabIndex = 14
        '
        'lblPressureType
        '
        Me.lblPressureType.AutoEllipsis = True
        Me.lblPressureType.BxParallelParentField = Me.cboPressureType
        Me.lblPressureType.BxPreviousField = Nothing
        Me.lblPressureType.Location = New System.Drawing.Point(8, 143)
        Me.lblPressureType.Name = "lblPressureType"
        Me.lblPressureType.Size = New System.Drawing.Size(200, 21)
        Me.lblPressureType.TabIndex = 13
        Me.lblPressureType.Text = "Pressure Type"
        '
        'cboDIOMethod
        '
        Me.cboDIOMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDIOMethod.BackColor = System.Drawing.SystemColors.Window
        Me.cboDIOMethod.BxEditable = False
        Me.cboDIOMethod.BxFieldId = "DIOMCODE"
        Me.cboDIOMethod.BxImportant = False
        Me.cboDIOMethod.BxItemAddNew = False
        Me.cboDIOMethod.BxItemInFilterMode = False
        Me.cboDIOMethod.BxItemNothing = False
        Me.cboDIOMethod.BxLabelField = Me.lblMethod
        Me.cboDIOMethod.BxListSource = Nothing
        Me.cboDIOMethod.BxParallelField = Nothing
        Me.cboDIOMethod.BxParallelParentField = Nothing
        Me.cboDIOMethod.BxPreviousField = Me.txtRequiredResolution
        Me.cboDIOMethod.BxTableId = "ENTITY"
        Me.cboDIOMethod.BxUserHidable = False
        Me.cboDIOMethod.DiscardUpdate = False
        Me.cboDIOMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDIOMethod.Enabled = False
        Me.cboDIOMethod.Location = New System.Drawing.Point(208, 118)
        Me.cboDIOMethod.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboDIOMethod.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboDIOMethod.Name = "cboDIOMethod"
        Me.cboDIOMethod.Size = New System.Drawing.Size(460, 21)
        Me.cboDIOMethod.TabIndex = 12
        '
        'lblMethod
        '
        Me.lblMethod.AutoEllipsis = True
        Me.lblMethod.BxParallelParentField = Me.cboDIOMethod
        Me.lblMethod.BxPreviousField = Nothing
        Me.lblMethod.Location = New System.Drawing.Point(8, 118)
        Me.lblMethod.Name = "lblMethod"
        Me.lblMethod.Size = New System.Drawing.Size(200, 21)
        Me.lblMethod.TabIndex = 11
        Me.lblMethod.Text = "Method"
        '
        'txtRequiredResolution
        '
        Me.txtRequiredResolution.BackColor = System.Drawing.SystemColors.Window
        Me.txtRequiredResolution.BxDblClickNotepad = False
        Me.txtRequiredResolution.BxFieldId = "REQUIREDRESOLUTION"
        Me.txtRequiredResolution.BxImportant = False
        Me.txtRequiredResolution.BxLabelField = Me.lblRequiredResolution
        Me.txtRequiredResolution.BxParallelField = Nothing
        Me.txtRequiredResolution.BxParallelParentField = Nothing
        Me.txtRequiredResolution.BxPreviousField = Me.txtspan0
        Me.txtRequiredResolution.BxTableId = "ENTITY"
        Me.txtRequiredResolution.BxUserHidable = False
        Me.txtRequiredResolution.Enabled = False
        Me.txtRequiredResolution.Location = New System.Drawing.Point(208, 94)
        Me.txtRequiredResolution.MinimumSize = New System.Drawing.Size(88, 20)
        Me.txtRequiredResolution.Name = "txtRequiredResolution"
        Me.txtRequiredResolution.ReadOnly = True
        Me.txtRequiredResolution.Size = New System.Drawing.Size(88, 20)
        Me.txtRequiredResolution.TabIndex = 10
        '
        'lblRequiredResolution
        '
        Me.lblRequiredResolution.AutoEllipsis = True
        Me.lblRequiredResolution.BxParallelParentField = Me.txtRequiredResolution
        Me.lblRequiredResolution.BxPreviousField = Nothing
        Me.lblRequiredResolution.Location = New System.Drawing.Point(8, 94)
        Me.lblRequiredResolution.Name = "lblRequiredResolution"
        Me.lblRequiredResolution.Size = New System.Drawing.Size(200, 21)
        Me.lblRequiredResolution.TabIndex = 9
        Me.lblRequiredResolution.Text = "Required Resolution"
        '
        'txtspan0
        '
        Me.txtspan0.BackColor = System.Drawing.SystemColors.Window
        Me.txtspan0.BxDblClickNotepad = False
        Me.txtspan0.BxFieldId = "RANGE0"
        Me.txtspan0.BxImportant = True
        Me.txtspan0.BxLabelField = Me.lblRange
        Me.txtspan0.BxParallelField = Me.txtSpan100
        Me.txtspan0.BxParallelParentField = Nothing
        Me.txtspan0.BxPreviousField = Me.cboQuantity
        Me.txtspan0.BxTableId = "ENTITY"
        Me.txtspan0.BxUserHidable = False
        Me.txtspan0.Enabled = False
        Me.txtspan0.Location = New System.Drawing.Point(208, 70)
        Me.txtspan0.Name = "txtspan0"
        Me.txtspan0.ReadOnly = True
        Me.txtspan0.Size = New System.Drawing.Size(88, 20)
        Me.txtspan0.TabIndex = 5
        '
        'lblRange
        '
        Me.lblRange.AutoEllipsis = True
        Me.lblRange.BxParallelParentField = Me.txtspan0
        Me.lblRange.BxPreviousField = Nothing
        Me.lblRange.Location = New System.Drawing.Point(8, 70)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(200, 21)
        Me.lblRange.TabIndex = 4
        Me.lblRange.Text = "Range"
        '
        'txtSpan100
        '
        Me.txtSpan100.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpan100.BxDblClickNotepad = False
        Me.txtSpan100.BxFieldId = "RANGE100"
        Me.txtSpan100.BxImportant = True
        Me.txtSpan100.BxLabelField = Me.lblSeparator
        Me.txtSpan100.BxParallelField = Me.cboUnit
        Me.txtSpan100.BxParallelParentField = Me.txtspan0
        Me.txtSpan100.BxPreviousField = Nothing
        Me.txtSpan100.BxTableId = "ENTITY"
        Me.txtSpan100.BxUserHidable = False
        Me.txtSpan100.Enabled = False
        Me.txtSpan100.Location = New System.Drawing.Point(312, 70)
        Me.txtSpan100.Name = "txtSpan100"
        Me.txtSpan100.ReadOnly = True
        Me.txtSpan100.Size = New System.Drawing.Size(88, 20)
        Me.txtSpan100.TabIndex = 7
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoEllipsis = True
        Me.lblSeparator.BxParallelParentField = Me.txtSpan100
        Me.lblSeparator.BxPreviousField = Nothing
        Me.lblSeparator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeparator.Location = New System.Drawing.Point(296, 70)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(16, 21)
        Me.lblSeparator.TabIndex = 6
        Me.lblSeparator.Text = "-"
        Me.lblSeparator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboUnit
        '
        Me.cboUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboUnit.BxEditable = False
        Me.cboUnit.BxFieldId = ""
        Me.cboUnit.BxImportant = True
        Me.cboUnit.BxItemAddNew = False
        Me.cboUnit.BxItemInFilterMode = False
        Me.cboUnit.BxItemNothing = False
        Me.cboUnit.BxLabelField = Nothing
        Me.cboUnit.BxListSource = Nothing
        Me.cboUnit.BxParallelField = Nothing
        Me.cboUnit.BxParallelParentField = Me.txtSpan100
        Me.cboUnit.BxPreviousField = Nothing
        Me.cboUnit.BxTableId = "ENTITY"
        Me.cboUnit.BxUserHidable = False
        Me.cboUnit.DiscardUpdate = False
        Me.cboUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnit.Enabled = False
        Me.cboUnit.ItemHeight = 13
        Me.cboUnit.Location = New System.Drawing.Point(408, 70)
        Me.cboUnit.MaximumSize = New System.Drawing.Size(260, 0)
        Me.cboUnit.MaxLength = 16
        Me.cboUnit.MinimumSize = New System.Drawing.Size(260, 0)
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(260, 21)
        Me.cboUnit.TabIndex = 8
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
        Me.cboQuantity.BxPreviousField = Me.cboCategory
        Me.cboQuantity.BxTableId = "ENTITY"
        Me.cboQuantity.BxUserHidable = False
        Me.cboQuantity.DiscardUpdate = False
        Me.cboQuantity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQuantity.Enabled = False
        Me.cboQuantity.Location = New System.Drawing.Point(208, 45)
        Me.cboQuantity.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboQuantity.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboQuantity.Name = "cboQuantity"
        Me.cboQuantity.Size = New System.Drawing.Size(460, 21)
        Me.cboQuantity.TabIndex = 3
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoEllipsis = True
        Me.lblQuantity.BxParallelParentField = Me.cboQuantity
        Me.lblQuantity.BxPreviousField = Nothing
        Me.lblQuantity.Location = New System.Drawing.Point(8, 45)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(200, 21)
        Me.lblQuantity.TabIndex = 2
        Me.lblQuantity.Text = "Quantity"
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.BackColor = System.Drawing.SystemColors.Window
        Me.cboCategory.BxEditable = False
        Me.cboCategory.BxFieldId = "CATEGORYCODE"
        Me.cboCategory.BxImportant = False
        Me.cboCategory.BxItemAddNew = False
        Me.cboCategory.BxItemInFilterMode = False
        Me.cboCategory.BxItemNothing = False
        Me.cboCategory.BxLabelField = Me.lblCategory
        Me.cboCategory.BxListSource = Nothing
        Me.cboCategory.BxParallelField = Nothing
        Me.cboCategory.BxParallelParentField = Nothing
        Me.cboCategory.BxPreviousField = Nothing
        Me.cboCategory.BxTableId = "ENTITY"
        Me.cboCategory.BxUserHidable = False
        Me.cboCategory.DiscardUpdate = False
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.Enabled = False
        Me.cboCategory.Location = New System.Drawing.Point(208, 20)
        Me.cboCategory.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboCategory.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(460, 21)
        Me.cboCategory.TabIndex = 1
        '
        'lblCategory
        '
        Me.lblCategory.AutoEllipsis = True
        Me.lblCategory.BxParallelParentField = Me.cboCategory
        Me.lblCategory.BxPreviousField = Nothing
        Me.lblCategory.Location = New System.Drawing.Point(8, 20)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(200, 21)
        Me.lblCategory.TabIndex = 0
        Me.lblCategory.Text = "Category"
        '
        'lblRJMode
        '
        Me.lblRJMode.AutoEllipsis = True
        Me.lblRJMode.BxParallelParentField = Me.cboRJMode
        Me.lblRJMode.BxPreviousField = Nothing
        Me.lblRJMode.Location = New System.Drawing.Point(8, 218)
        Me.lblRJMode.Name = "lblRJMode"
        Me.lblRJMode.Size = New System.Drawing.Size(200, 21)
        Me.lblRJMode.TabIndex = 19
        Me.lblRJMode.Text = "RJ Mode"
        '
        'cboRJMode
        '
        Me.cboRJMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRJMode.BackColor = System.Drawing.SystemColors.Window
        Me.cboRJMode.BxEditable = False
        Me.cboRJMode.BxFieldId = "RJMODECODE"
        Me.cboRJMode.BxImportant = False
        Me.cboRJMode.BxItemAddNew = False
        Me.cboRJMode.BxItemInFilterMode = False
        Me.cboRJMode.BxItemNothing = True
        Me.cboRJMode.BxLabelField = Me.lblRJMode
        Me.cboRJMode.BxListSource = Nothing
        Me.cboRJMode.BxParallelField = Nothing
        Me.cboRJMode.BxParallelParentField = Nothing
        Me.cboRJMode.BxPreviousField = Me.cboTempScale
        Me.cboRJMode.BxTableId = "ENTITY"
        Me.cboRJMode.BxUserHidable = False
        Me.cboRJMode.DiscardUpdate = False
        Me.cboRJMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRJMode.Enabled = False
        Me.cboRJMode.Location = New System.Drawing.Point(208, 218)
        Me.cboRJMode.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboRJMode.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboRJMode.Name = "cboRJMode"
        Me.cboRJMode.Size = New System.Drawing.Size(460, 21)
        Me.cboRJMode.TabIndex = 20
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
        Me.cboTempScale.BxItemNothing = True
        Me.cboTempScale.BxLabelField = Me.lblTempScale
        Me.cboTempScale.BxListSource = Nothing
        Me.cboTempScale.BxParallelField = Nothing
        Me.cboTempScale.BxParallelParentField = Nothing
        Me.cboTempScale.BxPreviousField = Me.cboSensorType
        Me.cboTempScale.BxTableId = "ENTITY"
        Me.cboTempScale.BxUserHidable = False
        Me.cboTempScale.DiscardUpdate = False
        Me.cboTempScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTempScale.Enabled = False
        Me.cboTempScale.Location = New System.Drawing.Point(208, 193)
        Me.cboTempScale.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboTempScale.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboTempScale.Name = "cboTempScale"
        Me.cboTempScale.Size = New System.Drawing.Size(460, 21)
        Me.cboTempScale.TabIndex = 18
        '
        'lblTempScale
        '
        Me.lblTempScale.AutoEllipsis = True
        Me.lblTempScale.BxParallelParentField = Me.cboTempScale
        Me.lblTempScale.BxPreviousField = Nothing
        Me.lblTempScale.Location = New System.Drawing.Point(8, 193)
        Me.lblTempScale.Name = "lblTempScale"
        Me.lblTempScale.Size = New System.Drawing.Size(200, 21)
        Me.lblTempScale.TabIndex = 17
        Me.lblTempScale.Text = "Temperature Scale"
        '
        'txtRJValue
        '
        Me.txtRJValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtRJValue.BxDblClickNotepad = False
        Me.txtRJValue.BxFieldId = "RJVALUE"
        Me.txtRJValue.BxImportant = False
        Me.txtRJValue.BxLabelField = Me.lblRJValue
        Me.txtRJValue.BxParallelField = Me.lblDtRJUnit
        Me.txtRJValue.BxParallelParentField = Nothing
        Me.txtRJValue.BxPreviousField = Me.cboRJMode
        Me.txtRJValue.BxTableId = "ENTITY"
        Me.txtRJValue.BxUserHidable = False
        Me.txtRJValue.Enabled = False
        Me.txtRJValue.Location = New System.Drawing.Point(208, 243)
        Me.txtRJValue.MinimumSize = New System.Drawing.Size(88, 20)
        Me.txtRJValue.Name = "txtRJValue"
        Me.txtRJValue.ReadOnly = True
        Me.txtRJValue.Size = New System.Drawing.Size(88, 20)
        Me.txtRJValue.TabIndex = 22
        '
        'lblRJValue
        '
        Me.lblRJValue.AutoEllipsis = True
        Me.lblRJValue.BxParallelParentField = Me.txtRJValue
        Me.lblRJValue.BxPreviousField = Nothing
        Me.lblRJValue.Location = New System.Drawing.Point(8, 243)
        Me.lblRJValue.Name = "lblRJValue"
        Me.lblRJValue.Size = New System.Drawing.Size(200, 21)
        Me.lblRJValue.TabIndex = 21
        Me.lblRJValue.Text = "RJ Value"
        '
        'lblDtRJUnit
        '
        Me.lblDtRJUnit.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtRJUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtRJUnit.BxFieldId = ""
        Me.lblDtRJUnit.BxLabelField = Nothing
        Me.lblDtRJUnit.BxParallelField = Nothing
        Me.lblDtRJUnit.BxParallelParentField = Me.txtRJValue
        Me.lblDtRJUnit.BxPreviousField = Nothing
        Me.lblDtRJUnit.BxTableId = ""
        Me.lblDtRJUnit.Enabled = False
        Me.lblDtRJUnit.Location = New System.Drawing.Point(312, 243)
        Me.lblDtRJUnit.Multiline = True
        Me.lblDtRJUnit.Name = "lblDtRJUnit"
        Me.lblDtRJUnit.ReadOnly = True
        Me.lblDtRJUnit.Size = New System.Drawing.Size(200, 20)
        Me.lblDtRJUnit.TabIndex = 23
        Me.lblDtRJUnit.WordWrap = False
        '
        'lblWIRE
        '
        Me.lblWIRE.AutoEllipsis = True
        Me.lblWIRE.BxParallelParentField = Me.cboWire
        Me.lblWIRE.BxPreviousField = Nothing
        Me.lblWIRE.Location = New System.Drawing.Point(8, 267)
        Me.lblWIRE.Name = "lblWIRE"
        Me.lblWIRE.Size = New System.Drawing.Size(200, 21)
        Me.lblWIRE.TabIndex = 24
        Me.lblWIRE.Text = "Wire"
        '
        'cboWire
        '
        Me.cboWire.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboWire.BackColor = System.Drawing.SystemColors.Window
        Me.cboWire.BxEditable = False
        Me.cboWire.BxFieldId = "WIRECOUNTCODE"
        Me.cboWire.BxImportant = False
        Me.cboWire.BxItemAddNew = False
        Me.cboWire.BxItemInFilterMode = False
        Me.cboWire.BxItemNothing = True
        Me.cboWire.BxLabelField = Me.lblWIRE
        Me.cboWire.BxListSource = Nothing
        Me.cboWire.BxParallelField = Nothing
        Me.cboWire.BxParallelParentField = Nothing
        Me.cboWire.BxPreviousField = Me.txtRJValue
        Me.cboWire.BxTableId = "ENTITY"
        Me.cboWire.BxUserHidable = False
        Me.cboWire.DiscardUpdate = False
        Me.cboWire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWire.Enabled = False
        Me.cboWire.Location = New System.Drawing.Point(208, 267)
        Me.cboWire.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboWire.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboWire.Name = "cboWire"
        Me.cboWire.Size = New System.Drawing.Size(460, 21)
        Me.cboWire.TabIndex = 25
        '
        'lblEXTSensorType
        '
        Me.lblEXTSensorType.AutoEllipsis = True
        Me.lblEXTSensorType.BxParallelParentField = Me.cboEXTSensorType
        Me.lblEXTSensorType.BxPreviousField = Nothing
        Me.lblEXTSensorType.Location = New System.Drawing.Point(8, 292)
        Me.lblEXTSensorType.Name = "lblEXTSensorType"
        Me.lblEXTSensorType.Size = New System.Drawing.Size(200, 21)
        Me.lblEXTSensorType.TabIndex = 26
        Me.lblEXTSensorType.Text = "External Sensor Type"
        '
        'cboEXTSensorType
        '
        Me.cboEXTSensorType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEXTSensorType.BackColor = System.Drawing.SystemColors.Window
        Me.cboEXTSensorType.BxEditable = False
        Me.cboEXTSensorType.BxFieldId = "EXTSTYPECODE"
        Me.cboEXTSensorType.BxImportant = False
        Me.cboEXTSensorType.BxItemAddNew = False
        Me.cboEXTSensorType.BxItemInFilterMode = False
        Me.cboEXTSensorType.BxItemNothing = True
        Me.cboEXTSensorType.BxLabelField = Me.lblEXTSensorType
        Me.cboEXTSensorType.BxListSource = Nothing
        Me.cboEXTSensorType.BxParallelField = Nothing
        Me.cboEXTSensorType.BxParallelParentField = Nothing
        Me.cboEXTSensorType.BxPreviousField = Me.cboWire
        Me.cboEXTSensorType.BxTableId = "ENTITY"
        Me.cboEXTSensorType.BxUserHidable = False
        Me.cboEXTSensorType.DiscardUpdate = False
        Me.cboEXTSensorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEXTSensorType.Enabled = False
        Me.cboEXTSensorType.Location = New System.Drawing.Point(208, 292)
        Me.cboEXTSensorType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboEXTSensorType.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboEXTSensorType.Name = "cboEXTSensorType"
        Me.cboEXTSensorType.Size = New System.Drawing.Size(460, 21)
        Me.cboEXTSensorType.TabIndex = 27
        '
        'cboContactType
        '
        Me.cboContactType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboContactType.BackColor = System.Drawing.SystemColors.Window
        Me.cboContactType.BxEditable = False
        Me.cboContactType.BxFieldId = "CONTACTTYPECODE"
        Me.cboContactType.BxImportant = False
        Me.cboContactType.BxItemAddNew = False
        Me.cboContactType.BxItemInFilterMode = False
        Me.cboContactType.BxItemNothing = True
        Me.cboContactType.BxLabelField = Me.lblContactType
        Me.cboContactType.BxListSource = Nothing
        Me.cboContactType.BxParallelField = Nothing
        Me.cboContactType.BxParallelParentField = Nothing
        Me.cboContactType.BxPreviousField = Me.cboEXTWire
        Me.cboContactType.BxTableId = "ENTITY"
        Me.cboContactType.BxUserHidable = False
        Me.cboContactType.DiscardUpdate = False
        Me.cboContactType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactType.Enabled = False
        Me.cboContactType.Location = New System.Drawing.Point(208, 342)
        Me.cboContactType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboContactType.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboContactType.Name = "cboContactType"
        Me.cboContactType.Size = New System.Drawing.Size(460, 21)
        Me.cboContactType.TabIndex = 29
        '
        'lblContactType
        '
        Me.lblContactType.AutoEllipsis = True
        Me.lblContactType.BxParallelParentField = Me.cboContactType
        Me.lblContactType.BxPreviousField = Nothing
        Me.lblContactType.Location = New System.Drawing.Point(8, 342)
        Me.lblContactType.Name = "lblContactType"
        Me.lblContactType.Size = New System.Drawing.Size(200, 21)
        Me.lblContactType.TabIndex = 28
        Me.lblContactType.Text = "Contact Type"
        '
        'cboEXTWire
        '
        Me.cboEXTWire.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEXTWire.BackColor = System.Drawing.SystemColors.Window
        Me.cboEXTWire.BxEditable = False
        Me.cboEXTWire.BxFieldId = "EXTWIRECOUNTCODE"
        Me.cboEXTWire.BxImportant = False
        Me.cboEXTWire.BxItemAddNew = False
        Me.cboEXTWire.BxItemInFilterMode = False
        Me.cboEXTWire.BxItemNothing = True
        Me.cboEXTWire.BxLabelField = Me.lblEXTWire
        Me.cboEXTWire.BxListSource = Nothing
        Me.cboEXTWire.BxParallelField = Nothing
        Me.cboEXTWire.BxParallelParentField = Nothing
        Me.cboEXTWire.BxPreviousField = Me.cboEXTSensorType
        Me.cboEXTWire.BxTableId = "ENTITY"
        Me.cboEXTWire.BxUserHidable = False
        Me.cboEXTWire.DiscardUpdate = False
        Me.cboEXTWire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEXTWire.Enabled = False
        Me.cboEXTWire.Location = New System.Drawing.Point(208, 317)
        Me.cboEXTWire.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboEXTWire.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboEXTWire.Name = "cboEXTWire"
        Me.cboEXTWire.Size = New System.Drawing.Size(460, 21)
        Me.cboEXTWire.TabIndex = 29
        '
        'lblEXTWire
        '
        Me.lblEXTWire.AutoEllipsis = True
        Me.lblEXTWire.BxParallelParentField = Me.cboEXTWire
        Me.lblEXTWire.BxPreviousField = Nothing
        Me.lblEXTWire.Location = New System.Drawing.Point(8, 317)
        Me.lblEXTWire.Name = "lblEXTWire"
        Me.lblEXTWire.Size = New System.Drawing.Size(200, 21)
        Me.lblEXTWire.TabIndex = 28
        Me.lblEXTWire.Text = "External Wire"
        '
        'cboTrigAmplUnit
        '
        Me.cboTrigAmplUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTrigAmplUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboTrigAmplUnit.BxEditable = False
        Me.cboTrigAmplUnit.BxFieldId = "TRIGAMPLUNITCODE"
        Me.cboTrigAmplUnit.BxImportant = False
        Me.cboTrigAmplUnit.BxItemAddNew = False
        Me.cboTrigAmplUnit.BxItemInFilterMode = False
        Me.cboTrigAmplUnit.BxItemNothing = True
        Me.cboTrigAmplUnit.BxLabelField = Nothing
        Me.cboTrigAmplUnit.BxListSource = Nothing
        Me.cboTrigAmplUnit.BxParallelField = Nothing
        Me.cboTrigAmplUnit.BxParallelParentField = Me.txtFreqTrigLevel
        Me.cboTrigAmplUnit.BxPreviousField = Nothing
        Me.cboTrigAmplUnit.BxTableId = "ENTITY"
        Me.cboTrigAmplUnit.BxUserHidable = False
        Me.cboTrigAmplUnit.DiscardUpdate = False
        Me.cboTrigAmplUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTrigAmplUnit.Enabled = False
        Me.cboTrigAmplUnit.ItemHeight = 13
        Me.cboTrigAmplUnit.Location = New System.Drawing.Point(304, 367)
        Me.cboTrigAmplUnit.MaximumSize = New System.Drawing.Size(364, 0)
        Me.cboTrigAmplUnit.MinimumSize = New System.Drawing.Size(364, 0)
        Me.cboTrigAmplUnit.Name = "cboTrigAmplUnit"
        Me.cboTrigAmplUnit.Size = New System.Drawing.Size(364, 21)
        Me.cboTrigAmplUnit.TabIndex = 34
        '
        'txtFreqTrigLevel
        '
        Me.txtFreqTrigLevel.BackColor = System.Drawing.SystemColors.Window
        Me.txtFreqTrigLevel.BxDblClickNotepad = False
        Me.txtFreqTrigLevel.BxFieldId = "FREQTRIG"
        Me.txtFreqTrigLevel.BxImportant = False
        Me.txtFreqTrigLevel.BxLabelField = Me.lblFreqTrigLevel
        Me.txtFreqTrigLevel.BxParallelField = Me.cboTrigAmplUnit
        Me.txtFreqTrigLevel.BxParallelParentField = Nothing
        Me.txtFreqTrigLevel.BxPreviousField = Me.cboContactType
        Me.txtFreqTrigLevel.BxTableId = "ENTITY"
        Me.txtFreqTrigLevel.BxUserHidable = False
        Me.txtFreqTrigLevel.Enabled = False
        Me.txtFreqTrigLevel.Location = New System.Drawing.Point(208, 367)
        Me.txtFreqTrigLevel.Name = "txtFreqTrigLevel"
        Me.txtFreqTrigLevel.ReadOnly = True
        Me.txtFreqTrigLevel.Size = New System.Drawing.Size(88, 20)
        Me.txtFreqTrigLevel.TabIndex = 31
        '
        'lblFreqTrigLevel
        '
        Me.lblFreqTrigLevel.AutoEllipsis = True
        Me.lblFreqTrigLevel.BxParallelParentField = Me.txtFreqTrigLevel
        Me.lblFreqTrigLevel.BxPreviousField = Nothing
        Me.lblFreqTrigLevel.Location = New System.Drawing.Point(8, 367)
        Me.lblFreqTrigLevel.Name = "lblFreqTrigLevel"
        Me.lblFreqTrigLevel.Size = New System.Drawing.Size(200, 21)
        Me.lblFreqTrigLevel.TabIndex = 30
        Me.lblFreqTrigLevel.Text = "Frequency Trigger Level"
        '
        'txtFreqAmplitude
        '
        Me.txtFreqAmplitude.BackColor = System.Drawing.SystemColors.Window
        Me.txtFreqAmplitude.BxDblClickNotepad = False
        Me.txtFreqAmplitude.BxFieldId = "FREQAMPLITUDE"
        Me.txtFreqAmplitude.BxImportant = False
        Me.txtFreqAmplitude.BxLabelField = Me.lblFreqAmplitude
        Me.txtFreqAmplitude.BxParallelField = Nothing
        Me.txtFreqAmplitude.BxParallelParentField = Nothing
        Me.txtFreqAmplitude.BxPreviousField = Me.txtFreqTrigLevel
        Me.txtFreqAmplitude.BxTableId = "ENTITY"
        Me.txtFreqAmplitude.BxUserHidable = False
        Me.txtFreqAmplitude.Enabled = False
        Me.txtFreqAmplitude.Location = New System.Drawing.Point(208, 391)
        Me.txtFreqAmplitude.MinimumSize = New System.Drawing.Size(88, 20)
        Me.txtFreqAmplitude.Name = "txtFreqAmplitude"
        Me.txtFreqAmplitude.ReadOnly = True
        Me.txtFreqAmplitude.Size = New System.Drawing.Size(88, 20)
        Me.txtFreqAmplitude.TabIndex = 33
        '
        'lblFreqAmplitude
        '
        Me.lblFreqAmplitude.AutoEllipsis = True
        Me.lblFreqAmplitude.BxParallelParentField = Me.txtFreqAmplitude
        Me.lblFreqAmplitude.BxPreviousField = Nothing
        Me.lblFreqAmplitude.Location = New System.Drawing.Point(8, 391)
        Me.lblFreqAmplitude.Name = "lblFreqAmplitude"
        Me.lblFreqAmplitude.Size = New System.Drawing.Size(200, 21)
        Me.lblFreqAmplitude.TabIndex = 32
        Me.lblFreqAmplitude.Text = "Frequency Amplitude"
        '
        'lblWaveForm
        '
        Me.lblWaveForm.AutoEllipsis = True
        Me.lblWaveForm.BxParallelParentField = Me.cboWaveForm
        Me.lblWaveForm.BxPreviousField = Nothing
        Me.lblWaveForm.Location = New System.Drawing.Point(8, 415)
        Me.lblWaveForm.Name = "lblWaveForm"
        Me.lblWaveForm.Size = New System.Drawing.Size(200, 21)
        Me.lblWaveForm.TabIndex = 35
        Me.lblWaveForm.Text = "Wave Form"
        '
        'cboWaveForm
        '
        Me.cboWaveForm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboWaveForm.BackColor = System.Drawing.SystemColors.Window
        Me.cboWaveForm.BxEditable = False
        Me.cboWaveForm.BxFieldId = "WAVEFORMCODE"
        Me.cboWaveForm.BxImportant = False
        Me.cboWaveForm.BxItemAddNew = False
        Me.cboWaveForm.BxItemInFilterMode = False
        Me.cboWaveForm.BxItemNothing = True
        Me.cboWaveForm.BxLabelField = Me.lblWaveForm
        Me.cboWaveForm.BxListSource = Nothing
        Me.cboWaveForm.BxParallelField = Nothing
        Me.cboWaveForm.BxParallelParentField = Nothing
        Me.cboWaveForm.BxPreviousField = Me.txtFreqAmplitude
        Me.cboWaveForm.BxTableId = "ENTITY"
        Me.cboWaveForm.BxUserHidable = False
        Me.cboWaveForm.DiscardUpdate = False
        Me.cboWaveForm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWaveForm.Enabled = False
        Me.cboWaveForm.Location = New System.Drawing.Point(208, 415)
        Me.cboWaveForm.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboWaveForm.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboWaveForm.Name = "cboWaveForm"
        Me.cboWaveForm.Size = New System.Drawing.Size(460, 21)
        Me.cboWaveForm.TabIndex = 36
        '
        'lblInvertOpenClose
        '
        Me.lblInvertOpenClose.AutoEllipsis = True
        Me.lblInvertOpenClose.BxParallelParentField = Me.chkInvertOpenClose
        Me.lblInvertOpenClose.BxPreviousField = Nothing
        Me.lblInvertOpenClose.Location = New System.Drawing.Point(8, 464)
        Me.lblInvertOpenClose.Name = "lblInvertOpenClose"
        Me.lblInvertOpenClose.Size = New System.Drawing.Size(200, 21)
        Me.lblInvertOpenClose.TabIndex = 37
        Me.lblInvertOpenClose.Text = "Invert Open/Close"
        '
        'chkInvertOpenClose
        '
        Me.chkInvertOpenClose.BxFieldId = "SWITCHINVERTOPENCLOSE"
        Me.chkInvertOpenClose.BxImportant = False
        Me.chkInvertOpenClose.BxLabelField = Me.lblInvertOpenClose
        Me.chkInvertOpenClose.BxParallelField = Nothing
        Me.chkInvertOpenClose.BxParallelParentField = Nothing
        Me.chkInvertOpenClose.BxPreviousField = Me.txtDutyCycle
        Me.chkInvertOpenClose.BxTableId = "ENTITY"
        Me.chkInvertOpenClose.BxUserHidable = False
        Me.chkInvertOpenClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkInvertOpenClose.Location = New System.Drawing.Point(208, 464)
        Me.chkInvertOpenClose.Name = "chkInvertOpenClose"
        Me.chkInvertOpenClose.Size = New System.Drawing.Size(25, 20)
        Me.chkInvertOpenClose.TabIndex = 38
        Me.chkInvertOpenClose.UseVisualStyleBackColor = True
        '
        'txtDutyCycle
        '
        Me.txtDutyCycle.BackColor = System.Drawing.SystemColors.Window
        Me.txtDutyCycle.BxDblClickNotepad = False
        Me.txtDutyCycle.BxFieldId = "FREQUENCYDUTYCYCLE"
        Me.txtDutyCycle.BxImportant = True
        Me.txtDutyCycle.BxLabelField = Me.lblDutyCycle
        Me.txtDutyCycle.BxParallelField = Me.lblDutyCycleUnit
        Me.txtDutyCycle.BxParallelParentField = Nothing
        Me.txtDutyCycle.BxPreviousField = Me.cboWaveForm
        Me.txtDutyCycle.BxTableId = "ENTITY"
        Me.txtDutyCycle.BxUserHidable = False
        Me.txtDutyCycle.Enabled = False
        Me.txtDutyCycle.Location = New System.Drawing.Point(208, 440)
        Me.txtDutyCycle.MaxLength = 2
        Me.txtDutyCycle.MinimumSize = New System.Drawing.Size(88, 20)
        Me.txtDutyCycle.Name = "txtDutyCycle"
        Me.txtDutyCycle.ReadOnly = True
        Me.txtDutyCycle.Size = New System.Drawing.Size(88, 20)
        Me.txtDutyCycle.TabIndex = 40
        '
        'lblDutyCycle
        '
        Me.lblDutyCycle.AutoEllipsis = True
        Me.lblDutyCycle.BxParallelParentField = Me.txtDutyCycle
        Me.lblDutyCycle.BxPreviousField = Nothing
        Me.lblDutyCycle.Location = New System.Drawing.Point(8, 440)
        Me.lblDutyCycle.Name = "lblDutyCycle"
        Me.lblDutyCycle.Size = New System.Drawing.Size(200, 21)
        Me.lblDutyCycle.TabIndex = 39
        Me.lblDutyCycle.Text = "Frequency Duty Cycle"
        '
        'lblDutyCycleUnit
        '
        Me.lblDutyCycleUnit.BackColor = System.Drawing.SystemColors.Window
        Me.lblDutyCycleUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDutyCycleUnit.BxFieldId = Nothing
        Me.lblDutyCycleUnit.BxLabelField = Nothing
        Me.lblDutyCycleUnit.BxParallelField = Nothing
        Me.lblDutyCycleUnit.BxParallelParentField = Me.txtDutyCycle
        Me.lblDutyCycleUnit.BxPreviousField = Nothing
        Me.lblDutyCycleUnit.BxTableId = Nothing
        Me.lblDutyCycleUnit.Location = New System.Drawing.Point(304, 440)
        Me.lblDutyCycleUnit.Name = "lblDutyCycleUnit"
        Me.lblDutyCycleUnit.ReadOnly = True
        Me.lblDutyCycleUnit.Size = New System.Drawing.Size(200, 13)
        Me.lblDutyCycleUnit.TabIndex = 41
        Me.lblDutyCycleUnit.Text = "%"
        '
        'lblSwTrigLevel
        '
        Me.lblSwTrigLevel.AutoEllipsis = True
        Me.lblSwTrigLevel.BxParallelParentField = Nothing
        Me.lblSwTrigLevel.BxPreviousField = Me.lblEXTWire
        Me.lblSwTrigLevel.Location = New System.Drawing.Point(8, 342)
        Me.lblSwTrigLevel.Name = "lblSwTrigLevel"
        Me.lblSwTrigLevel.Size = New System.Drawing.Size(200, 21)
        Me.lblSwTrigLevel.TabIndex = 42
        Me.lblSwTrigLevel.Text = "Trigger Level"
        '
        'lblPort
        '
        Me.lblPort.AutoEllipsis = True
        Me.lblPort.BxParallelParentField = Me.cboPort
        Me.lblPort.BxPreviousField = Nothing
        Me.lblPort.Location = New System.Drawing.Point(8, 488)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(200, 21)
        Me.lblPort.TabIndex = 43
        Me.lblPort.Text = "Port"
        '
        'cboPort
        '
        Me.cboPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPort.BackColor = System.Drawing.SystemColors.Window
        Me.cboPort.BxEditable = False
        Me.cboPort.BxFieldId = "MEASUREMENTCHANNEL"
        Me.cboPort.BxImportant = False
        Me.cboPort.BxItemAddNew = False
        Me.cboPort.BxItemInFilterMode = False
        Me.cboPort.BxItemNothing = True
        Me.cboPort.BxLabelField = Me.lblPort
        Me.cboPort.BxListSource = Nothing
        Me.cboPort.BxParallelField = Nothing
        Me.cboPort.BxParallelParentField = Nothing
        Me.cboPort.BxPreviousField = Me.chkInvertOpenClose
        Me.cboPort.BxTableId = "ENTITY"
        Me.cboPort.BxUserHidable = False
        Me.cboPort.DiscardUpdate = False
        Me.cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPort.Enabled = False
        Me.cboPort.Location = New System.Drawing.Point(208, 488)
        Me.cboPort.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPort.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.Size = New System.Drawing.Size(460, 21)
        Me.cboPort.TabIndex = 44
        '
        'tempcboPort
        '
        '
        'mnuPopup
        '
        Me.mnuPopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditUnit, Me.mnuDeleteUnit})
        '
        'mnuEditUnit
        '
        Me.mnuEditUnit.Index = 0
        Me.mnuEditUnit.Text = "Edit"
        '
        'mnuDeleteUnit
        '
        Me.mnuDeleteUnit.Index = 1
        Me.mnuDeleteUnit.Text = "Delete"
        '
        'mnuSensorPopup
        '
        Me.mnuSensorPopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSensorEdit, Me.mnuSensorDelete})
        '
        'mnuSensorEdit
        '
        Me.mnuSensorEdit.Index = 0
        Me.mnuSensorEdit.Text = "Edit"
        '
        'mnuSensorDelete
        '
        Me.mnuSensorDelete.Index = 1
        Me.mnuSensorDelete.Text = "Delete"
        '
        'mnuExtSensorPopup
        '
        Me.mnuExtSensorPopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExtSensorEdit, Me.mnuExtSensorDelete})
        '
        'mnuExtSensorEdit
        '
        Me.mnuExtSensorEdit.Index = 0
        Me.mnuExtSensorEdit.Text = "Edit"
        '
        'mnuExtSensorDelete
        '
        Me.mnuExtSensorDelete.Index = 1
        Me.mnuExtSensorDelete.Text = "Delete"
        '
        'FuncIOEntityBase
        '
        Me.AutoScroll = True
        Me.BxShowCaption = True
        Me.Controls.Add(Me.cboPort)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.lblDutyCycleUnit)
        Me.Controls.Add(Me.txtDutyCycle)
        Me.Controls.Add(Me.lblDutyCycle)
        Me.Controls.Add(Me.chkInvertOpenClose)
        Me.Controls.Add(Me.lblInvertOpenClose)
        Me.Controls.Add(Me.txtRequiredResolution)
        Me.Controls.Add(Me.lblRequiredResolution)
        Me.Controls.Add(Me.lblWaveForm)
        Me.Controls.Add(Me.cboWaveForm)
        Me.Controls.Add(Me.txtFreqAmplitude)
        Me.Controls.Add(Me.lblFreqAmplitude)
        Me.Controls.Add(Me.cboTrigAmplUnit)
        Me.Controls.Add(Me.txtFreqTrigLevel)
        Me.Controls.Add(Me.lblFreqTrigLevel)
        Me.Controls.Add(Me.lblContactType)
        Me.Controls.Add(Me.lblEXTWire)
        Me.Controls.Add(Me.cboContactType)
        Me.Controls.Add(Me.cboEXTWire)
        Me.Controls.Add(Me.lblEXTSensorType)
        Me.Controls.Add(Me.cboEXTSensorType)
        Me.Controls.Add(Me.lblWIRE)
        Me.Controls.Add(Me.cboWire)
        Me.Controls.Add(Me.lblDtRJUnit)
        Me.Controls.Add(Me.txtRJValue)
        Me.Controls.Add(Me.lblRJValue)
        Me.Controls.Add(Me.lblTempScale)
        Me.Controls.Add(Me.cboTempScale)
        Me.Controls.Add(Me.lblRJMode)
        Me.Controls.Add(Me.cboRJMode)
        Me.Controls.Add(Me.lblMethod)
        Me.Controls.Add(Me.cboDIOMethod)
        Me.Controls.Add(Me.lblSensorType)
        Me.Controls.Add(Me.cboSensorType)
        Me.Controls.Add(Me.cboPressureType)
        Me.Controls.Add(Me.txtspan0)
        Me.Controls.Add(Me.lblPressureType)
        Me.Controls.Add(Me.lblRange)
        Me.Controls.Add(Me.txtSpan100)
        Me.Controls.Add(Me.lblSeparator)
        Me.Controls.Add(Me.cboUnit)
        Me.Controls.Add(Me.cboQuantity)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblSwTrigLevel)
        Me.Name = "FuncIOEntityBase"
        Me.Size = New System.Drawing.Size(608, 517)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
