Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports AlmeTor
Imports RenmeNia
Imports ValleRo.RenleRo
Imports ValleRo.Constants
Imports ValleRo.DataForm

Namespace DataForm

  Partial Public Class ResultProperties
    Inherits DtViewBase

#Region " Windows Form Designer generated code "

    <DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.lblEnvTemp = New JalriZo.Label()
      Me.txtEnvTemp = New RenmeNia.DtTextBox()
      Me.cboTempUnit = New RenmeNia.DtComboBox()
      Me.UnitList1 = New BrideLia.DataAware.UnitList()
      Me.lblDevTemp = New JalriZo.Label()
      Me.txtDevTemp = New RenmeNia.DtTextBox()
      Me.txtEnvTemp2 = New RenmeNia.DtTextBox()
      Me.lblEnvTemp2 = New JalriZo.Label()
      Me.txtTempUnit1 = New AlmeTor.Label()
      Me.lblInCalTEmp = New JalriZo.Label()
      Me.txtInCalTemp = New RenmeNia.DtTextBox()
      Me.txtTempUnit2 = New AlmeTor.Label()
      Me.lblOutCalTemp = New JalriZo.Label()
      Me.txtOutCalTemp = New RenmeNia.DtTextBox()
      Me.txtTempUnit3 = New AlmeTor.Label()
      Me.lblEnvHum = New JalriZo.Label()
      Me.txtEnvHumi = New RenmeNia.DtTextBox()
      Me.lblHumiUnit = New AlmeTor.Label()
      Me.txtCalNote = New RenmeNia.DtImprovedTextBox()
      Me.lblCalNote = New JalriZo.Label()
      Me.txtOutputUncert2 = New RenmeNia.DtTextBox()
      Me.lblOutputUncert2 = New JalriZo.Label()
      Me.txtOutputUncert4 = New RenmeNia.DtTextBox()
      Me.lblOutputUncert4 = New JalriZo.Label()
      Me.txtOutputUncert1 = New RenmeNia.DtTextBox()
      Me.lblOutputUncert1 = New JalriZo.Label()
      Me.txtOutputUncert3 = New RenmeNia.DtTextBox()
      Me.lblOutputUncert3 = New JalriZo.Label()
      Me.lblOutputUncertCaption = New JalriZo.Label()
      Me.txtInputUncert2 = New RenmeNia.DtTextBox()
      Me.lblInputUncert2 = New JalriZo.Label()
      Me.txtInputUncert4 = New RenmeNia.DtTextBox()
      Me.lblInputUncert4 = New JalriZo.Label()
      Me.txtInputUncert1 = New RenmeNia.DtTextBox()
      Me.lblInputUncert1 = New JalriZo.Label()
      Me.txtInputUncert3 = New RenmeNia.DtTextBox()
      Me.lblInputUncert3 = New JalriZo.Label()
      Me.lblInputUncertCaption = New JalriZo.Label()
      Me.txtOutputUncert2Unit = New AlmeTor.Label()
      Me.txtOutputUncert4Unit = New AlmeTor.Label()
      Me.txtOutputUncert1Unit = New AlmeTor.Label()
      Me.txtOutputUncert3Unit = New AlmeTor.Label()
      Me.txtInputUncert2Unit = New AlmeTor.Label()
      Me.txtInputUncert4Unit = New AlmeTor.Label()
      Me.txtInputUncert1Unit = New AlmeTor.Label()
      Me.txtInputUncert3Unit = New AlmeTor.Label()
      Me.lblEnvPress = New JalriZo.Label()
      Me.txtEnvPress = New RenmeNia.DtTextBox()
      Me.cboPressUnit = New RenmeNia.DtComboBox()
      Me.UnitList2 = New BrideLia.DataAware.UnitList()
      Me.ResultPropertyViewData1 = New BrideLia.DataAware.ResultPropertyViewData()
      Me.lblFree1 = New JalriZo.Label()
      Me.txtFree1 = New RenmeNia.DtImprovedTextBox()
      Me.DtCheckBox1 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck1 = New JalriZo.Label()
      Me.lblFree2 = New JalriZo.Label()
      Me.txtFree2 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree3 = New JalriZo.Label()
      Me.txtFree3 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree4 = New JalriZo.Label()
      Me.txtFree4 = New RenmeNia.DtImprovedTextBox()
      Me.lblFree5 = New JalriZo.Label()
      Me.txtFree5 = New RenmeNia.DtImprovedTextBox()
      Me.DtCheckBox5 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck5 = New JalriZo.Label()
      Me.DtCheckBox4 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck4 = New JalriZo.Label()
      Me.DtCheckBox3 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck3 = New JalriZo.Label()
      Me.DtCheckBox2 = New RenmeNia.DtCheckBox()
      Me.lblFreeCheck2 = New JalriZo.Label()
      Me.txtWorkTime = New RenmeNia.DtTextBox()
      Me.lblWorkHours = New JalriZo.Label()
      Me.txtRJTemp = New RenmeNia.DtTextBox()
      Me.lblRJTemp = New JalriZo.Label()
      Me.txtTempUnit4 = New AlmeTor.Label()
      Me.txtTempUnit5 = New AlmeTor.Label()
      Me.lblTimeSpentUnit = New JalriZo.Label()
      Me.SuspendLayout()
      '
      'lblEnvTemp
      '
      Me.lblEnvTemp.AutoEllipsis = True
      CType(Me.lblEnvTemp, AlmeTor.Label).BxParallelParentField = Me.txtEnvTemp
      CType(Me.lblEnvTemp, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblEnvTemp.Location = New System.Drawing.Point(9, 0)
      Me.lblEnvTemp.Name = "lblEnvTemp"
      Me.lblEnvTemp.Size = New System.Drawing.Size(170, 20)
      Me.lblEnvTemp.TabIndex = 0
      Me.lblEnvTemp.Text = "Environment Temperature"
      '
      'txtEnvTemp
      '
      Me.txtEnvTemp.BackColor = System.Drawing.SystemColors.Window
      Me.txtEnvTemp.BxDblClickNotepad = False
      Me.txtEnvTemp.BxFieldId = "ENVTEMP"
      Me.txtEnvTemp.BxImportant = False
      CType(Me.txtEnvTemp, AlmeTor.TextBox).BxLabelField = Me.lblEnvTemp
      CType(Me.txtEnvTemp, AlmeTor.TextBox).BxParallelField = Me.cboTempUnit
      CType(Me.txtEnvTemp, AlmeTor.TextBox).BxParallelParentField = Me.cboTempUnit
      CType(Me.txtEnvTemp, AlmeTor.TextBox).BxPreviousField = Nothing
      Me.txtEnvTemp.BxTableId = "CALREPEATHISTORY"
      Me.txtEnvTemp.BxUserHidable = True
      Me.txtEnvTemp.Enabled = False
      Me.txtEnvTemp.Location = New System.Drawing.Point(180, 0)
      Me.txtEnvTemp.Name = "txtEnvTemp"
      Me.txtEnvTemp.ReadOnly = True
      Me.txtEnvTemp.Size = New System.Drawing.Size(80, 20)
      Me.txtEnvTemp.TabIndex = 1
      '
      'cboTempUnit
      '
      Me.cboTempUnit.BackColor = System.Drawing.SystemColors.Window
      Me.cboTempUnit.BxEditable = False
      Me.cboTempUnit.BxFieldId = "TEMPUNCODE"
      Me.cboTempUnit.BxImportant = False
      Me.cboTempUnit.BxItemAddNew = False
      Me.cboTempUnit.BxItemInFilterMode = False
      Me.cboTempUnit.BxItemNothing = True
      CType(Me.cboTempUnit, AlmeTor.ComboBox).BxLabelField = Nothing
      Me.cboTempUnit.BxListSource = Me.UnitList1
      CType(Me.cboTempUnit, AlmeTor.ComboBox).BxParallelField = Me.txtEnvTemp
      CType(Me.cboTempUnit, AlmeTor.ComboBox).BxParallelParentField = Me.txtEnvTemp
      CType(Me.cboTempUnit, AlmeTor.ComboBox).BxPreviousField = Nothing
      Me.cboTempUnit.BxTableId = "CALREPEATHISTORY"
      Me.cboTempUnit.BxUserHidable = False
      Me.cboTempUnit.DiscardUpdate = False
      Me.cboTempUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboTempUnit.Enabled = False
      Me.cboTempUnit.Location = New System.Drawing.Point(266, 0)
      Me.cboTempUnit.Name = "cboTempUnit"
      Me.cboTempUnit.Size = New System.Drawing.Size(80, 21)
      Me.cboTempUnit.TabIndex = 2
      '
      'UnitList1
      '
      Me.UnitList1.Quantity = CType(-3, ValtaRa.Constants.Quantities)
      Me.UnitList1.QuantityCode = -3
      Me.UnitList1.Session = Nothing
      Me.UnitList1.SourceDataChangedTimeStamp = New Date(2004, 11, 10, 12, 52, 12, 777)
      '
      'lblDevTemp
      '
      Me.lblDevTemp.AutoEllipsis = True
      CType(Me.lblDevTemp, AlmeTor.Label).BxParallelParentField = Me.txtDevTemp
      CType(Me.lblDevTemp, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblDevTemp.Location = New System.Drawing.Point(9, 48)
      Me.lblDevTemp.Name = "lblDevTemp"
      Me.lblDevTemp.Size = New System.Drawing.Size(170, 20)
      Me.lblDevTemp.TabIndex = 6
      Me.lblDevTemp.Text = "Device Temperature"
      '
      'txtDevTemp
      '
      Me.txtDevTemp.BackColor = System.Drawing.SystemColors.Window
      Me.txtDevTemp.BxDblClickNotepad = False
      Me.txtDevTemp.BxFieldId = "DEVTEMP"
      Me.txtDevTemp.BxImportant = False
      CType(Me.txtDevTemp, AlmeTor.TextBox).BxLabelField = Me.lblDevTemp
      CType(Me.txtDevTemp, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtDevTemp, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtDevTemp, AlmeTor.TextBox).BxPreviousField = Me.txtEnvTemp2
      Me.txtDevTemp.BxTableId = "CALREPEATHISTORY"
      Me.txtDevTemp.BxUserHidable = True
      Me.txtDevTemp.Enabled = False
      Me.txtDevTemp.Location = New System.Drawing.Point(180, 48)
      Me.txtDevTemp.Name = "txtDevTemp"
      Me.txtDevTemp.ReadOnly = True
      Me.txtDevTemp.Size = New System.Drawing.Size(80, 20)
      Me.txtDevTemp.TabIndex = 7
      '
      'txtEnvTemp2
      '
      Me.txtEnvTemp2.BackColor = System.Drawing.SystemColors.Window
      Me.txtEnvTemp2.BxDblClickNotepad = False
      Me.txtEnvTemp2.BxFieldId = "ENVTEMPAFTER"
      Me.txtEnvTemp2.BxImportant = False
      CType(Me.txtEnvTemp2, AlmeTor.TextBox).BxLabelField = Me.lblEnvTemp2
      CType(Me.txtEnvTemp2, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtEnvTemp2, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtEnvTemp2, AlmeTor.TextBox).BxPreviousField = Me.txtEnvTemp
      Me.txtEnvTemp2.BxTableId = "CALREPEATHISTORY"
      Me.txtEnvTemp2.BxUserHidable = True
      Me.txtEnvTemp2.Enabled = False
      Me.txtEnvTemp2.Location = New System.Drawing.Point(180, 24)
      Me.txtEnvTemp2.Name = "txtEnvTemp2"
      Me.txtEnvTemp2.ReadOnly = True
      Me.txtEnvTemp2.Size = New System.Drawing.Size(80, 20)
      Me.txtEnvTemp2.TabIndex = 4
      '
      'lblEnvTemp2
      '
      Me.lblEnvTemp2.AutoEllipsis = True
      CType(Me.lblEnvTemp2, AlmeTor.Label).BxParallelParentField = Me.txtEnvTemp2
      CType(Me.lblEnvTemp2, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblEnvTemp2.Location = New System.Drawing.Point(9, 24)
      Me.lblEnvTemp2.Name = "lblEnvTemp2"
      Me.lblEnvTemp2.Size = New System.Drawing.Size(170, 20)
      Me.lblEnvTemp2.TabIndex = 3
      Me.lblEnvTemp2.Text = "Environment Temperature 2"
      '
      'txtTempUnit1
      '
      Me.txtTempUnit1.BackColor = System.Drawing.SystemColors.Window
      Me.txtTempUnit1.BxParallelParentField = Nothing
      Me.txtTempUnit1.BxPreviousField = Nothing
      Me.txtTempUnit1.Location = New System.Drawing.Point(266, 48)
      Me.txtTempUnit1.Name = "txtTempUnit1"
      Me.txtTempUnit1.Size = New System.Drawing.Size(80, 20)
      Me.txtTempUnit1.TabIndex = 8
      '
      'lblInCalTEmp
      '
      Me.lblInCalTEmp.AutoEllipsis = True
      CType(Me.lblInCalTEmp, AlmeTor.Label).BxParallelParentField = Me.txtInCalTemp
      CType(Me.lblInCalTEmp, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblInCalTEmp.Location = New System.Drawing.Point(9, 72)
      Me.lblInCalTEmp.Name = "lblInCalTEmp"
      Me.lblInCalTEmp.Size = New System.Drawing.Size(170, 20)
      Me.lblInCalTEmp.TabIndex = 9
      Me.lblInCalTEmp.Text = "Input Calibrator Temperature"
      '
      'txtInCalTemp
      '
      Me.txtInCalTemp.BackColor = System.Drawing.SystemColors.Window
      Me.txtInCalTemp.BxDblClickNotepad = False
      Me.txtInCalTemp.BxFieldId = "ICALIBTEMP"
      Me.txtInCalTemp.BxImportant = False
      CType(Me.txtInCalTemp, AlmeTor.TextBox).BxLabelField = Me.lblInCalTEmp
      CType(Me.txtInCalTemp, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtInCalTemp, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtInCalTemp, AlmeTor.TextBox).BxPreviousField = Me.txtDevTemp
      Me.txtInCalTemp.BxTableId = "CALREPEATHISTORY"
      Me.txtInCalTemp.BxUserHidable = True
      Me.txtInCalTemp.Enabled = False
      Me.txtInCalTemp.Location = New System.Drawing.Point(180, 72)
      Me.txtInCalTemp.Name = "txtInCalTemp"
      Me.txtInCalTemp.ReadOnly = True
      Me.txtInCalTemp.Size = New System.Drawing.Size(80, 20)
      Me.txtInCalTemp.TabIndex = 10
      '
      'txtTempUnit2
      '
      Me.txtTempUnit2.BackColor = System.Drawing.SystemColors.Window
      Me.txtTempUnit2.BxParallelParentField = Nothing
      Me.txtTempUnit2.BxPreviousField = Nothing
      Me.txtTempUnit2.Location = New System.Drawing.Point(266, 72)
      Me.txtTempUnit2.Name = "txtTempUnit2"
      Me.txtTempUnit2.Size = New System.Drawing.Size(80, 20)
      Me.txtTempUnit2.TabIndex = 11
      '
      'lblOutCalTemp
      '
      Me.lblOutCalTemp.AutoEllipsis = True
      CType(Me.lblOutCalTemp, AlmeTor.Label).BxParallelParentField = Me.txtOutCalTemp
      CType(Me.lblOutCalTemp, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblOutCalTemp.Location = New System.Drawing.Point(9, 96)
      Me.lblOutCalTemp.Name = "lblOutCalTemp"
      Me.lblOutCalTemp.Size = New System.Drawing.Size(170, 20)
      Me.lblOutCalTemp.TabIndex = 12
      Me.lblOutCalTemp.Text = "Output Calibrator Temperature"
      '
      'txtOutCalTemp
      '
      Me.txtOutCalTemp.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutCalTemp.BxDblClickNotepad = False
      Me.txtOutCalTemp.BxFieldId = "OCALIBTEMP"
      Me.txtOutCalTemp.BxImportant = False
      CType(Me.txtOutCalTemp, AlmeTor.TextBox).BxLabelField = Me.lblOutCalTemp
      CType(Me.txtOutCalTemp, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtOutCalTemp, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtOutCalTemp, AlmeTor.TextBox).BxPreviousField = Me.txtInCalTemp
      Me.txtOutCalTemp.BxTableId = "CALREPEATHISTORY"
      Me.txtOutCalTemp.BxUserHidable = True
      Me.txtOutCalTemp.Enabled = False
      Me.txtOutCalTemp.Location = New System.Drawing.Point(180, 96)
      Me.txtOutCalTemp.Name = "txtOutCalTemp"
      Me.txtOutCalTemp.ReadOnly = True
      Me.txtOutCalTemp.Size = New System.Drawing.Size(80, 20)
      Me.txtOutCalTemp.TabIndex = 13
      '
      'txtTempUnit3
      '
      Me.txtTempUnit3.BackColor = System.Drawing.SystemColors.Window
      Me.txtTempUnit3.BxParallelParentField = Nothing
      Me.txtTempUnit3.BxPreviousField = Nothing
      Me.txtTempUnit3.Location = New System.Drawing.Point(266, 96)
      Me.txtTempUnit3.Name = "txtTempUnit3"
      Me.txtTempUnit3.Size = New System.Drawing.Size(80, 20)
      Me.txtTempUnit3.TabIndex = 14
      '
      'lblEnvHum
      '
      Me.lblEnvHum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblEnvHum.AutoEllipsis = True
      CType(Me.lblEnvHum, AlmeTor.Label).BxParallelParentField = Me.txtEnvHumi
      CType(Me.lblEnvHum, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblEnvHum.Location = New System.Drawing.Point(422, 0)
      Me.lblEnvHum.Name = "lblEnvHum"
      Me.lblEnvHum.Size = New System.Drawing.Size(170, 20)
      Me.lblEnvHum.TabIndex = 15
      Me.lblEnvHum.Text = "Environment Humidity"
      '
      'txtEnvHumi
      '
      Me.txtEnvHumi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtEnvHumi.BackColor = System.Drawing.SystemColors.Window
      Me.txtEnvHumi.BxDblClickNotepad = False
      Me.txtEnvHumi.BxFieldId = "ENVHUMI"
      Me.txtEnvHumi.BxImportant = False
      CType(Me.txtEnvHumi, AlmeTor.TextBox).BxLabelField = Me.lblEnvHum
      CType(Me.txtEnvHumi, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtEnvHumi, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtEnvHumi, AlmeTor.TextBox).BxPreviousField = Nothing
      Me.txtEnvHumi.BxTableId = "CALREPEATHISTORY"
      Me.txtEnvHumi.BxUserHidable = True
      Me.txtEnvHumi.Enabled = False
      Me.txtEnvHumi.Location = New System.Drawing.Point(592, 0)
      Me.txtEnvHumi.Name = "txtEnvHumi"
      Me.txtEnvHumi.ReadOnly = True
      Me.txtEnvHumi.Size = New System.Drawing.Size(80, 20)
      Me.txtEnvHumi.TabIndex = 16
      '
      'lblHumiUnit
      '
      Me.lblHumiUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblHumiUnit.BackColor = System.Drawing.SystemColors.Window
      Me.lblHumiUnit.BxParallelParentField = Nothing
      Me.lblHumiUnit.BxPreviousField = Nothing
      Me.lblHumiUnit.Location = New System.Drawing.Point(678, 0)
      Me.lblHumiUnit.Name = "lblHumiUnit"
      Me.lblHumiUnit.Size = New System.Drawing.Size(80, 20)
      Me.lblHumiUnit.TabIndex = 17
      Me.lblHumiUnit.Text = "%"
      '
      'txtCalNote
      '
      Me.txtCalNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtCalNote.BackColor = System.Drawing.SystemColors.Window
      Me.txtCalNote.BxDblClickNotepad = True
      Me.txtCalNote.BxFieldId = "CALNOTE"
      Me.txtCalNote.BxImportant = False
      CType(Me.txtCalNote, AlmeTor.ImprovedTextBox).BxLabelField = Me.lblCalNote
      CType(Me.txtCalNote, AlmeTor.ImprovedTextBox).BxParallelField = Nothing
      CType(Me.txtCalNote, AlmeTor.ImprovedTextBox).BxParallelParentField = Nothing
      CType(Me.txtCalNote, AlmeTor.ImprovedTextBox).BxPreviousField = Me.txtOutputUncert2
      Me.txtCalNote.BxTableId = "CALREPEATHISTORY"
      Me.txtCalNote.BxUserHidable = True
      Me.txtCalNote.Enabled = False
      Me.txtCalNote.Location = New System.Drawing.Point(180, 256)
      Me.txtCalNote.MaxLength = 65536
      Me.txtCalNote.Multiline = True
      Me.txtCalNote.Name = "txtCalNote"
      Me.txtCalNote.ReadOnly = True
      Me.txtCalNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
      Me.txtCalNote.Size = New System.Drawing.Size(626, 80)
      Me.txtCalNote.TabIndex = 53
      '
      'lblCalNote
      '
      Me.lblCalNote.AutoEllipsis = True
      CType(Me.lblCalNote, AlmeTor.Label).BxParallelParentField = Me.txtCalNote
      CType(Me.lblCalNote, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblCalNote.Location = New System.Drawing.Point(9, 256)
      Me.lblCalNote.Name = "lblCalNote"
      Me.lblCalNote.Size = New System.Drawing.Size(170, 20)
      Me.lblCalNote.TabIndex = 52
      Me.lblCalNote.Text = "Calibration Note"
      '
      'txtOutputUncert2
      '
      Me.txtOutputUncert2.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert2.BxDblClickNotepad = False
      Me.txtOutputUncert2.BxFieldId = "OUTPUTUNCERTAINTYVARIABLE2"
      Me.txtOutputUncert2.BxImportant = False
      CType(Me.txtOutputUncert2, AlmeTor.TextBox).BxLabelField = Me.lblOutputUncert2
      CType(Me.txtOutputUncert2, AlmeTor.TextBox).BxParallelField = Me.txtOutputUncert4
      CType(Me.txtOutputUncert2, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtOutputUncert2, AlmeTor.TextBox).BxPreviousField = Me.txtOutputUncert1
      Me.txtOutputUncert2.BxTableId = "CALREPEATHISTORY"
      Me.txtOutputUncert2.BxUserHidable = True
      Me.txtOutputUncert2.Enabled = False
      Me.txtOutputUncert2.Location = New System.Drawing.Point(180, 232)
      Me.txtOutputUncert2.MaxLength = 254
      Me.txtOutputUncert2.Name = "txtOutputUncert2"
      Me.txtOutputUncert2.ReadOnly = True
      Me.txtOutputUncert2.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert2.TabIndex = 44
      '
      'lblOutputUncert2
      '
      Me.lblOutputUncert2.AutoEllipsis = True
      CType(Me.lblOutputUncert2, AlmeTor.Label).BxParallelParentField = Me.txtOutputUncert2
      CType(Me.lblOutputUncert2, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblOutputUncert2.Location = New System.Drawing.Point(9, 232)
      Me.lblOutputUncert2.Name = "lblOutputUncert2"
      Me.lblOutputUncert2.Size = New System.Drawing.Size(170, 20)
      Me.lblOutputUncert2.TabIndex = 43
      Me.lblOutputUncert2.Text = "Variable 2"
      '
      'txtOutputUncert4
      '
      Me.txtOutputUncert4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtOutputUncert4.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert4.BxDblClickNotepad = False
      Me.txtOutputUncert4.BxFieldId = "OUTPUTUNCERTAINTYVARIABLE4"
      Me.txtOutputUncert4.BxImportant = False
      CType(Me.txtOutputUncert4, AlmeTor.TextBox).BxLabelField = Me.lblOutputUncert4
      CType(Me.txtOutputUncert4, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtOutputUncert4, AlmeTor.TextBox).BxParallelParentField = Me.txtOutputUncert2
      CType(Me.txtOutputUncert4, AlmeTor.TextBox).BxPreviousField = Nothing
      Me.txtOutputUncert4.BxTableId = "CALREPEATHISTORY"
      Me.txtOutputUncert4.BxUserHidable = True
      Me.txtOutputUncert4.Enabled = False
      Me.txtOutputUncert4.Location = New System.Drawing.Point(592, 232)
      Me.txtOutputUncert4.MaxLength = 254
      Me.txtOutputUncert4.Name = "txtOutputUncert4"
      Me.txtOutputUncert4.ReadOnly = True
      Me.txtOutputUncert4.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert4.TabIndex = 50
      '
      'lblOutputUncert4
      '
      Me.lblOutputUncert4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblOutputUncert4.AutoEllipsis = True
      CType(Me.lblOutputUncert4, AlmeTor.Label).BxParallelParentField = Me.txtOutputUncert4
      CType(Me.lblOutputUncert4, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblOutputUncert4.Location = New System.Drawing.Point(422, 232)
      Me.lblOutputUncert4.Name = "lblOutputUncert4"
      Me.lblOutputUncert4.Size = New System.Drawing.Size(170, 20)
      Me.lblOutputUncert4.TabIndex = 49
      Me.lblOutputUncert4.Text = "Variable 4"
      '
      'txtOutputUncert1
      '
      Me.txtOutputUncert1.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert1.BxDblClickNotepad = False
      Me.txtOutputUncert1.BxFieldId = "OUTPUTUNCERTAINTYVARIABLE1"
      Me.txtOutputUncert1.BxImportant = False
      CType(Me.txtOutputUncert1, AlmeTor.TextBox).BxLabelField = Me.lblOutputUncert1
      CType(Me.txtOutputUncert1, AlmeTor.TextBox).BxParallelField = Me.txtOutputUncert3
      CType(Me.txtOutputUncert1, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtOutputUncert1, AlmeTor.TextBox).BxPreviousField = Me.lblOutputUncertCaption
      Me.txtOutputUncert1.BxTableId = "CALREPEATHISTORY"
      Me.txtOutputUncert1.BxUserHidable = True
      Me.txtOutputUncert1.Enabled = False
      Me.txtOutputUncert1.Location = New System.Drawing.Point(180, 208)
      Me.txtOutputUncert1.MaxLength = 254
      Me.txtOutputUncert1.Name = "txtOutputUncert1"
      Me.txtOutputUncert1.ReadOnly = True
      Me.txtOutputUncert1.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert1.TabIndex = 41
      '
      'lblOutputUncert1
      '
      Me.lblOutputUncert1.AutoEllipsis = True
      CType(Me.lblOutputUncert1, AlmeTor.Label).BxParallelParentField = Me.txtOutputUncert1
      CType(Me.lblOutputUncert1, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblOutputUncert1.Location = New System.Drawing.Point(9, 208)
      Me.lblOutputUncert1.Name = "lblOutputUncert1"
      Me.lblOutputUncert1.Size = New System.Drawing.Size(170, 20)
      Me.lblOutputUncert1.TabIndex = 40
      Me.lblOutputUncert1.Text = "Variable 1"
      '
      'txtOutputUncert3
      '
      Me.txtOutputUncert3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtOutputUncert3.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert3.BxDblClickNotepad = False
      Me.txtOutputUncert3.BxFieldId = "OUTPUTUNCERTAINTYVARIABLE3"
      Me.txtOutputUncert3.BxImportant = False
      CType(Me.txtOutputUncert3, AlmeTor.TextBox).BxLabelField = Me.lblOutputUncert3
      CType(Me.txtOutputUncert3, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtOutputUncert3, AlmeTor.TextBox).BxParallelParentField = Me.txtOutputUncert1
      CType(Me.txtOutputUncert3, AlmeTor.TextBox).BxPreviousField = Nothing
      Me.txtOutputUncert3.BxTableId = "CALREPEATHISTORY"
      Me.txtOutputUncert3.BxUserHidable = True
      Me.txtOutputUncert3.Enabled = False
      Me.txtOutputUncert3.Location = New System.Drawing.Point(592, 208)
      Me.txtOutputUncert3.MaxLength = 254
      Me.txtOutputUncert3.Name = "txtOutputUncert3"
      Me.txtOutputUncert3.ReadOnly = True
      Me.txtOutputUncert3.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert3.TabIndex = 47
      '
      'lblOutputUncert3
      '
      Me.lblOutputUncert3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblOutputUncert3.AutoEllipsis = True
      CType(Me.lblOutputUncert3, AlmeTor.Label).BxParallelParentField = Me.txtOutputUncert3
      CType(Me.lblOutputUncert3, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblOutputUncert3.Location = New System.Drawing.Point(422, 208)
      Me.lblOutputUncert3.Name = "lblOutputUncert3"
      Me.lblOutputUncert3.Size = New System.Drawing.Size(170, 20)
      Me.lblOutputUncert3.TabIndex = 46
      Me.lblOutputUncert3.Text = "Variable 3"
      '
      'lblOutputUncertCaption
      '
      Me.lblOutputUncertCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblOutputUncertCaption.AutoEllipsis = True
      Me.lblOutputUncertCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
      CType(Me.lblOutputUncertCaption, AlmeTor.Label).BxParallelParentField = Nothing
      CType(Me.lblOutputUncertCaption, AlmeTor.Label).BxPreviousField = Me.txtInputUncert2
      Me.lblOutputUncertCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblOutputUncertCaption.Location = New System.Drawing.Point(10, 188)
      Me.lblOutputUncertCaption.Name = "lblOutputUncertCaption"
      Me.lblOutputUncertCaption.Size = New System.Drawing.Size(814, 16)
      Me.lblOutputUncertCaption.TabIndex = 39
      Me.lblOutputUncertCaption.Text = "Output Uncertainties"
      '
      'txtInputUncert2
      '
      Me.txtInputUncert2.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert2.BxDblClickNotepad = False
      Me.txtInputUncert2.BxFieldId = "INPUTUNCERTAINTYVARIABLE2"
      Me.txtInputUncert2.BxImportant = False
      CType(Me.txtInputUncert2, AlmeTor.TextBox).BxLabelField = Me.lblInputUncert2
      CType(Me.txtInputUncert2, AlmeTor.TextBox).BxParallelField = Me.txtInputUncert4
      CType(Me.txtInputUncert2, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtInputUncert2, AlmeTor.TextBox).BxPreviousField = Me.txtInputUncert1
      Me.txtInputUncert2.BxTableId = "CALREPEATHISTORY"
      Me.txtInputUncert2.BxUserHidable = True
      Me.txtInputUncert2.Enabled = False
      Me.txtInputUncert2.Location = New System.Drawing.Point(180, 164)
      Me.txtInputUncert2.MaxLength = 254
      Me.txtInputUncert2.Name = "txtInputUncert2"
      Me.txtInputUncert2.ReadOnly = True
      Me.txtInputUncert2.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert2.TabIndex = 31
      '
      'lblInputUncert2
      '
      Me.lblInputUncert2.AutoEllipsis = True
      CType(Me.lblInputUncert2, AlmeTor.Label).BxParallelParentField = Me.txtInputUncert2
      CType(Me.lblInputUncert2, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblInputUncert2.Location = New System.Drawing.Point(9, 164)
      Me.lblInputUncert2.Name = "lblInputUncert2"
      Me.lblInputUncert2.Size = New System.Drawing.Size(170, 20)
      Me.lblInputUncert2.TabIndex = 30
      Me.lblInputUncert2.Text = "Variable 2"
      '
      'txtInputUncert4
      '
      Me.txtInputUncert4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtInputUncert4.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert4.BxDblClickNotepad = False
      Me.txtInputUncert4.BxFieldId = "INPUTUNCERTAINTYVARIABLE4"
      Me.txtInputUncert4.BxImportant = False
      CType(Me.txtInputUncert4, AlmeTor.TextBox).BxLabelField = Me.lblInputUncert4
      CType(Me.txtInputUncert4, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtInputUncert4, AlmeTor.TextBox).BxParallelParentField = Me.txtInputUncert2
      CType(Me.txtInputUncert4, AlmeTor.TextBox).BxPreviousField = Nothing
      Me.txtInputUncert4.BxTableId = "CALREPEATHISTORY"
      Me.txtInputUncert4.BxUserHidable = True
      Me.txtInputUncert4.Enabled = False
      Me.txtInputUncert4.Location = New System.Drawing.Point(592, 164)
      Me.txtInputUncert4.MaxLength = 254
      Me.txtInputUncert4.Name = "txtInputUncert4"
      Me.txtInputUncert4.ReadOnly = True
      Me.txtInputUncert4.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert4.TabIndex = 37
      '
      'lblInputUncert4
      '
      Me.lblInputUncert4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblInputUncert4.AutoEllipsis = True
      CType(Me.lblInputUncert4, AlmeTor.Label).BxParallelParentField = Me.txtInputUncert4
      CType(Me.lblInputUncert4, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblInputUncert4.Location = New System.Drawing.Point(422, 164)
      Me.lblInputUncert4.Name = "lblInputUncert4"
      Me.lblInputUncert4.Size = New System.Drawing.Size(170, 20)
      Me.lblInputUncert4.TabIndex = 36
      Me.lblInputUncert4.Text = "Variable 4"
      '
      'txtInputUncert1
      '
      Me.txtInputUncert1.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert1.BxDblClickNotepad = False
      Me.txtInputUncert1.BxFieldId = "INPUTUNCERTAINTYVARIABLE1"
      Me.txtInputUncert1.BxImportant = False
      CType(Me.txtInputUncert1, AlmeTor.TextBox).BxLabelField = Me.lblInputUncert1
      CType(Me.txtInputUncert1, AlmeTor.TextBox).BxParallelField = Me.txtInputUncert3
      CType(Me.txtInputUncert1, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtInputUncert1, AlmeTor.TextBox).BxPreviousField = Me.lblInputUncertCaption
      Me.txtInputUncert1.BxTableId = "CALREPEATHISTORY"
      Me.txtInputUncert1.BxUserHidable = True
      Me.txtInputUncert1.Enabled = False
      Me.txtInputUncert1.Location = New System.Drawing.Point(180, 140)
      Me.txtInputUncert1.MaxLength = 254
      Me.txtInputUncert1.Name = "txtInputUncert1"
      Me.txtInputUncert1.ReadOnly = True
      Me.txtInputUncert1.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert1.TabIndex = 28
      '
      'lblInputUncert1
      '
      Me.lblInputUncert1.AutoEllipsis = True
      CType(Me.lblInputUncert1, AlmeTor.Label).BxParallelParentField = Me.txtInputUncert1
      CType(Me.lblInputUncert1, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblInputUncert1.Location = New System.Drawing.Point(9, 140)
      Me.lblInputUncert1.Name = "lblInputUncert1"
      Me.lblInputUncert1.Size = New System.Drawing.Size(170, 20)
      Me.lblInputUncert1.TabIndex = 27
      Me.lblInputUncert1.Text = "Variable 1"
      '
      'txtInputUncert3
      '
      Me.txtInputUncert3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtInputUncert3.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert3.BxDblClickNotepad = False
      Me.txtInputUncert3.BxFieldId = "INPUTUNCERTAINTYVARIABLE3"
      Me.txtInputUncert3.BxImportant = False
      CType(Me.txtInputUncert3, AlmeTor.TextBox).BxLabelField = Me.lblInputUncert3
      CType(Me.txtInputUncert3, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtInputUncert3, AlmeTor.TextBox).BxParallelParentField = Me.txtInputUncert1
      CType(Me.txtInputUncert3, AlmeTor.TextBox).BxPreviousField = Nothing
      Me.txtInputUncert3.BxTableId = "CALREPEATHISTORY"
      Me.txtInputUncert3.BxUserHidable = True
      Me.txtInputUncert3.Enabled = False
      Me.txtInputUncert3.Location = New System.Drawing.Point(592, 140)
      Me.txtInputUncert3.MaxLength = 254
      Me.txtInputUncert3.Name = "txtInputUncert3"
      Me.txtInputUncert3.ReadOnly = True
      Me.txtInputUncert3.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert3.TabIndex = 34
      '
      'lblInputUncert3
      '
      Me.lblInputUncert3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblInputUncert3.AutoEllipsis = True
      CType(Me.lblInputUncert3, AlmeTor.Label).BxParallelParentField = Me.txtInputUncert3
      CType(Me.lblInputUncert3, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblInputUncert3.Location = New System.Drawing.Point(422, 140)
      Me.lblInputUncert3.Name = "lblInputUncert3"
      Me.lblInputUncert3.Size = New System.Drawing.Size(170, 20)
      Me.lblInputUncert3.TabIndex = 33
      Me.lblInputUncert3.Text = "Variable 3"
      '
      'lblInputUncertCaption
      '
      Me.lblInputUncertCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblInputUncertCaption.AutoEllipsis = True
      Me.lblInputUncertCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
      CType(Me.lblInputUncertCaption, AlmeTor.Label).BxParallelParentField = Nothing
      CType(Me.lblInputUncertCaption, AlmeTor.Label).BxPreviousField = Me.txtOutCalTemp
      Me.lblInputUncertCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblInputUncertCaption.Location = New System.Drawing.Point(10, 120)
      Me.lblInputUncertCaption.Name = "lblInputUncertCaption"
      Me.lblInputUncertCaption.Size = New System.Drawing.Size(814, 16)
      Me.lblInputUncertCaption.TabIndex = 26
      Me.lblInputUncertCaption.Text = "Input Uncertainties"
      '
      'txtOutputUncert2Unit
      '
      Me.txtOutputUncert2Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert2Unit.BxParallelParentField = Nothing
      Me.txtOutputUncert2Unit.BxPreviousField = Nothing
      Me.txtOutputUncert2Unit.Location = New System.Drawing.Point(266, 232)
      Me.txtOutputUncert2Unit.Name = "txtOutputUncert2Unit"
      Me.txtOutputUncert2Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert2Unit.TabIndex = 45
      '
      'txtOutputUncert4Unit
      '
      Me.txtOutputUncert4Unit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtOutputUncert4Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert4Unit.BxParallelParentField = Nothing
      Me.txtOutputUncert4Unit.BxPreviousField = Nothing
      Me.txtOutputUncert4Unit.Location = New System.Drawing.Point(678, 232)
      Me.txtOutputUncert4Unit.Name = "txtOutputUncert4Unit"
      Me.txtOutputUncert4Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert4Unit.TabIndex = 51
      '
      'txtOutputUncert1Unit
      '
      Me.txtOutputUncert1Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert1Unit.BxParallelParentField = Nothing
      Me.txtOutputUncert1Unit.BxPreviousField = Nothing
      Me.txtOutputUncert1Unit.Location = New System.Drawing.Point(266, 208)
      Me.txtOutputUncert1Unit.Name = "txtOutputUncert1Unit"
      Me.txtOutputUncert1Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert1Unit.TabIndex = 42
      '
      'txtOutputUncert3Unit
      '
      Me.txtOutputUncert3Unit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtOutputUncert3Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtOutputUncert3Unit.BxParallelParentField = Nothing
      Me.txtOutputUncert3Unit.BxPreviousField = Nothing
      Me.txtOutputUncert3Unit.Location = New System.Drawing.Point(678, 208)
      Me.txtOutputUncert3Unit.Name = "txtOutputUncert3Unit"
      Me.txtOutputUncert3Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtOutputUncert3Unit.TabIndex = 48
      '
      'txtInputUncert2Unit
      '
      Me.txtInputUncert2Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert2Unit.BxParallelParentField = Nothing
      Me.txtInputUncert2Unit.BxPreviousField = Nothing
      Me.txtInputUncert2Unit.Location = New System.Drawing.Point(266, 164)
      Me.txtInputUncert2Unit.Name = "txtInputUncert2Unit"
      Me.txtInputUncert2Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert2Unit.TabIndex = 32
      '
      'txtInputUncert4Unit
      '
      Me.txtInputUncert4Unit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtInputUncert4Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert4Unit.BxParallelParentField = Nothing
      Me.txtInputUncert4Unit.BxPreviousField = Nothing
      Me.txtInputUncert4Unit.Location = New System.Drawing.Point(678, 164)
      Me.txtInputUncert4Unit.Name = "txtInputUncert4Unit"
      Me.txtInputUncert4Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert4Unit.TabIndex = 38
      '
      'txtInputUncert1Unit
      '
      Me.txtInputUncert1Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert1Unit.BxParallelParentField = Nothing
      Me.txtInputUncert1Unit.BxPreviousField = Nothing
      Me.txtInputUncert1Unit.Location = New System.Drawing.Point(266, 140)
      Me.txtInputUncert1Unit.Name = "txtInputUncert1Unit"
      Me.txtInputUncert1Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert1Unit.TabIndex = 29
      '
      'txtInputUncert3Unit
      '
      Me.txtInputUncert3Unit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtInputUncert3Unit.BackColor = System.Drawing.SystemColors.Window
      Me.txtInputUncert3Unit.BxParallelParentField = Nothing
      Me.txtInputUncert3Unit.BxPreviousField = Nothing
      Me.txtInputUncert3Unit.Location = New System.Drawing.Point(678, 140)
      Me.txtInputUncert3Unit.Name = "txtInputUncert3Unit"
      Me.txtInputUncert3Unit.Size = New System.Drawing.Size(80, 20)
      Me.txtInputUncert3Unit.TabIndex = 35
      '
      'lblEnvPress
      '
      Me.lblEnvPress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblEnvPress.AutoEllipsis = True
      CType(Me.lblEnvPress, AlmeTor.Label).BxParallelParentField = Me.txtEnvPress
      CType(Me.lblEnvPress, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblEnvPress.Location = New System.Drawing.Point(422, 24)
      Me.lblEnvPress.Name = "lblEnvPress"
      Me.lblEnvPress.Size = New System.Drawing.Size(170, 20)
      Me.lblEnvPress.TabIndex = 18
      Me.lblEnvPress.Text = "Environment Pressure"
      '
      'txtEnvPress
      '
      Me.txtEnvPress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtEnvPress.BackColor = System.Drawing.SystemColors.Window
      Me.txtEnvPress.BxDblClickNotepad = False
      Me.txtEnvPress.BxFieldId = "ENVPRESSURE"
      Me.txtEnvPress.BxImportant = False
      CType(Me.txtEnvPress, AlmeTor.TextBox).BxLabelField = Me.lblEnvPress
      CType(Me.txtEnvPress, AlmeTor.TextBox).BxParallelField = Me.cboPressUnit
      CType(Me.txtEnvPress, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtEnvPress, AlmeTor.TextBox).BxPreviousField = Me.txtEnvHumi
      Me.txtEnvPress.BxTableId = "CALREPEATHISTORY"
      Me.txtEnvPress.BxUserHidable = True
      Me.txtEnvPress.Enabled = False
      Me.txtEnvPress.Location = New System.Drawing.Point(592, 24)
      Me.txtEnvPress.Name = "txtEnvPress"
      Me.txtEnvPress.ReadOnly = True
      Me.txtEnvPress.Size = New System.Drawing.Size(80, 20)
      Me.txtEnvPress.TabIndex = 19
      '
      'cboPressUnit
      '
      Me.cboPressUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cboPressUnit.BackColor = System.Drawing.SystemColors.Window
      Me.cboPressUnit.BxEditable = False
      Me.cboPressUnit.BxFieldId = "ENVPUNITCODE"
      Me.cboPressUnit.BxImportant = False
      Me.cboPressUnit.BxItemAddNew = False
      Me.cboPressUnit.BxItemInFilterMode = False
      Me.cboPressUnit.BxItemNothing = True
      CType(Me.cboPressUnit, AlmeTor.ComboBox).BxLabelField = Nothing
      Me.cboPressUnit.BxListSource = Me.UnitList2
      CType(Me.cboPressUnit, AlmeTor.ComboBox).BxParallelField = Nothing
      CType(Me.cboPressUnit, AlmeTor.ComboBox).BxParallelParentField = Me.txtEnvPress
      CType(Me.cboPressUnit, AlmeTor.ComboBox).BxPreviousField = Nothing
      Me.cboPressUnit.BxTableId = "CALREPEATHISTORY"
      Me.cboPressUnit.BxUserHidable = False
      Me.cboPressUnit.DiscardUpdate = False
      Me.cboPressUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cboPressUnit.Enabled = False
      Me.cboPressUnit.Location = New System.Drawing.Point(678, 24)
      Me.cboPressUnit.Name = "cboPressUnit"
      Me.cboPressUnit.Size = New System.Drawing.Size(80, 21)
      Me.cboPressUnit.TabIndex = 20
      '
      'UnitList2
      '
      Me.UnitList2.Quantity = CType(-2, ValtaRa.Constants.Quantities)
      Me.UnitList2.QuantityCode = -2
      Me.UnitList2.Session = Nothing
      Me.UnitList2.SourceDataChangedTimeStamp = New Date(2004, 11, 10, 12, 52, 12, 934)
      '
      'ResultPropertyViewData1
      '
      Me.ResultPropertyViewData1.RenleRo = Nothing
      Me.ResultPropertyViewData1.FuncAbbr = Nothing
      Me.ResultPropertyViewData1.RepeatCode = 0
      Me.ResultPropertyViewData1.ResultObj = Nothing
      Me.ResultPropertyViewData1.Session = Nothing
      Me.ResultPropertyViewData1.SourceDataChangedTimeStamp = New Date(2004, 11, 15, 14, 36, 34, 706)
      '
      'lblFree1
      '
      Me.lblFree1.AutoEllipsis = True
      CType(Me.lblFree1, AlmeTor.Label).BxParallelParentField = Me.txtFree1
      CType(Me.lblFree1, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFree1.Location = New System.Drawing.Point(9, 340)
      Me.lblFree1.Name = "lblFree1"
      Me.lblFree1.Size = New System.Drawing.Size(170, 20)
      Me.lblFree1.TabIndex = 54
      Me.lblFree1.Text = "Free Text 1"
      '
      'txtFree1
      '
      Me.txtFree1.BackColor = System.Drawing.SystemColors.Window
      Me.txtFree1.BxDblClickNotepad = False
      Me.txtFree1.BxFieldId = "UFTEXT1"
      Me.txtFree1.BxImportant = False
      CType(Me.txtFree1, AlmeTor.ImprovedTextBox).BxLabelField = Me.lblFree1
      CType(Me.txtFree1, AlmeTor.ImprovedTextBox).BxParallelField = Me.DtCheckBox1
      CType(Me.txtFree1, AlmeTor.ImprovedTextBox).BxParallelParentField = Nothing
      CType(Me.txtFree1, AlmeTor.ImprovedTextBox).BxPreviousField = Me.txtCalNote
      Me.txtFree1.BxTableId = "CALREPEATHISTORY"
      Me.txtFree1.BxUserHidable = True
      Me.txtFree1.Enabled = False
      Me.txtFree1.Location = New System.Drawing.Point(180, 340)
      Me.txtFree1.MaxLength = 254
      Me.txtFree1.Name = "txtFree1"
      Me.txtFree1.ReadOnly = True
      Me.txtFree1.Size = New System.Drawing.Size(164, 20)
      Me.txtFree1.TabIndex = 55
      '
      'DtCheckBox1
      '
      Me.DtCheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DtCheckBox1.BxFieldId = "UFBOOLEAN1"
      Me.DtCheckBox1.BxImportant = False
      CType(Me.DtCheckBox1, AlmeTor.CheckBox).BxLabelField = Me.lblFreeCheck1
      CType(Me.DtCheckBox1, AlmeTor.CheckBox).BxParallelField = Nothing
      CType(Me.DtCheckBox1, AlmeTor.CheckBox).BxParallelParentField = Me.txtFree1
      CType(Me.DtCheckBox1, AlmeTor.CheckBox).BxPreviousField = Nothing
      Me.DtCheckBox1.BxTableId = "CALREPEATHISTORY"
      Me.DtCheckBox1.BxUserHidable = True
      Me.DtCheckBox1.Enabled = False
      Me.DtCheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.DtCheckBox1.Location = New System.Drawing.Point(592, 340)
      Me.DtCheckBox1.Name = "DtCheckBox1"
      Me.DtCheckBox1.Size = New System.Drawing.Size(16, 20)
      Me.DtCheckBox1.TabIndex = 65
      '
      'lblFreeCheck1
      '
      Me.lblFreeCheck1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblFreeCheck1.AutoEllipsis = True
      CType(Me.lblFreeCheck1, AlmeTor.Label).BxParallelParentField = Me.DtCheckBox1
      CType(Me.lblFreeCheck1, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFreeCheck1.Location = New System.Drawing.Point(422, 340)
      Me.lblFreeCheck1.Name = "lblFreeCheck1"
      Me.lblFreeCheck1.Size = New System.Drawing.Size(170, 20)
      Me.lblFreeCheck1.TabIndex = 64
      Me.lblFreeCheck1.Text = "Free Check 1"
      '
      'lblFree2
      '
      Me.lblFree2.AutoEllipsis = True
      CType(Me.lblFree2, AlmeTor.Label).BxParallelParentField = Me.txtFree2
      CType(Me.lblFree2, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFree2.Location = New System.Drawing.Point(9, 364)
      Me.lblFree2.Name = "lblFree2"
      Me.lblFree2.Size = New System.Drawing.Size(170, 20)
      Me.lblFree2.TabIndex = 56
      Me.lblFree2.Text = "Free Text 2"
      '
      'txtFree2
      '
      Me.txtFree2.BackColor = System.Drawing.SystemColors.Window
      Me.txtFree2.BxDblClickNotepad = False
      Me.txtFree2.BxFieldId = "UFTEXT2"
      Me.txtFree2.BxImportant = False
      CType(Me.txtFree2, AlmeTor.ImprovedTextBox).BxLabelField = Me.lblFree2
      CType(Me.txtFree2, AlmeTor.ImprovedTextBox).BxParallelField = Nothing
      CType(Me.txtFree2, AlmeTor.ImprovedTextBox).BxParallelParentField = Nothing
      CType(Me.txtFree2, AlmeTor.ImprovedTextBox).BxPreviousField = Me.txtFree1
      Me.txtFree2.BxTableId = "CALREPEATHISTORY"
      Me.txtFree2.BxUserHidable = True
      Me.txtFree2.Enabled = False
      Me.txtFree2.Location = New System.Drawing.Point(180, 364)
      Me.txtFree2.MaxLength = 254
      Me.txtFree2.Name = "txtFree2"
      Me.txtFree2.ReadOnly = True
      Me.txtFree2.Size = New System.Drawing.Size(164, 20)
      Me.txtFree2.TabIndex = 57
      '
      'lblFree3
      '
      Me.lblFree3.AutoEllipsis = True
      CType(Me.lblFree3, AlmeTor.Label).BxParallelParentField = Me.txtFree3
      CType(Me.lblFree3, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFree3.Location = New System.Drawing.Point(9, 388)
      Me.lblFree3.Name = "lblFree3"
      Me.lblFree3.Size = New System.Drawing.Size(170, 20)
      Me.lblFree3.TabIndex = 58
      Me.lblFree3.Text = "Free Text 3"
      '
      'txtFree3
      '
      Me.txtFree3.BackColor = System.Drawing.SystemColors.Window
      Me.txtFree3.BxDblClickNotepad = False
      Me.txtFree3.BxFieldId = "UFTEXT3"
      Me.txtFree3.BxImportant = False
      CType(Me.txtFree3, AlmeTor.ImprovedTextBox).BxLabelField = Me.lblFree3
      CType(Me.txtFree3, AlmeTor.ImprovedTextBox).BxParallelField = Nothing
      CType(Me.txtFree3, AlmeTor.ImprovedTextBox).BxParallelParentField = Nothing
      CType(Me.txtFree3, AlmeTor.ImprovedTextBox).BxPreviousField = Me.txtFree2
      Me.txtFree3.BxTableId = "CALREPEATHISTORY"
      Me.txtFree3.BxUserHidable = True
      Me.txtFree3.Enabled = False
      Me.txtFree3.Location = New System.Drawing.Point(180, 388)
      Me.txtFree3.MaxLength = 254
      Me.txtFree3.Name = "txtFree3"
      Me.txtFree3.ReadOnly = True
      Me.txtFree3.Size = New System.Drawing.Size(164, 20)
      Me.txtFree3.TabIndex = 59
      '
      'lblFree4
      '
      Me.lblFree4.AutoEllipsis = True
      CType(Me.lblFree4, AlmeTor.Label).BxParallelParentField = Me.txtFree4
      CType(Me.lblFree4, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFree4.Location = New System.Drawing.Point(9, 412)
      Me.lblFree4.Name = "lblFree4"
      Me.lblFree4.Size = New System.Drawing.Size(170, 20)
      Me.lblFree4.TabIndex = 60
      Me.lblFree4.Text = "Free Text 4"
      '
      'txtFree4
      '
      Me.txtFree4.BackColor = System.Drawing.SystemColors.Window
      Me.txtFree4.BxDblClickNotepad = False
      Me.txtFree4.BxFieldId = "UFTEXT4"
      Me.txtFree4.BxImportant = False
      CType(Me.txtFree4, AlmeTor.ImprovedTextBox).BxLabelField = Me.lblFree4
      CType(Me.txtFree4, AlmeTor.ImprovedTextBox).BxParallelField = Nothing
      CType(Me.txtFree4, AlmeTor.ImprovedTextBox).BxParallelParentField = Nothing
      CType(Me.txtFree4, AlmeTor.ImprovedTextBox).BxPreviousField = Me.txtFree3
      Me.txtFree4.BxTableId = "CALREPEATHISTORY"
      Me.txtFree4.BxUserHidable = True
      Me.txtFree4.Enabled = False
      Me.txtFree4.Location = New System.Drawing.Point(180, 412)
      Me.txtFree4.MaxLength = 254
      Me.txtFree4.Name = "txtFree4"
      Me.txtFree4.ReadOnly = True
      Me.txtFree4.Size = New System.Drawing.Size(164, 20)
      Me.txtFree4.TabIndex = 61
      '
      'lblFree5
      '
      Me.lblFree5.AutoEllipsis = True
      CType(Me.lblFree5, AlmeTor.Label).BxParallelParentField = Me.txtFree5
      CType(Me.lblFree5, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFree5.Location = New System.Drawing.Point(9, 436)
      Me.lblFree5.Name = "lblFree5"
      Me.lblFree5.Size = New System.Drawing.Size(170, 20)
      Me.lblFree5.TabIndex = 62
      Me.lblFree5.Text = "Free Text 5"
      '
      'txtFree5
      '
      Me.txtFree5.BackColor = System.Drawing.SystemColors.Window
      Me.txtFree5.BxDblClickNotepad = False
      Me.txtFree5.BxFieldId = "UFTEXT5"
      Me.txtFree5.BxImportant = False
      CType(Me.txtFree5, AlmeTor.ImprovedTextBox).BxLabelField = Me.lblFree5
      CType(Me.txtFree5, AlmeTor.ImprovedTextBox).BxParallelField = Nothing
      CType(Me.txtFree5, AlmeTor.ImprovedTextBox).BxParallelParentField = Nothing
      CType(Me.txtFree5, AlmeTor.ImprovedTextBox).BxPreviousField = Me.txtFree4
      Me.txtFree5.BxTableId = "CALREPEATHISTORY"
      Me.txtFree5.BxUserHidable = True
      Me.txtFree5.Enabled = False
      Me.txtFree5.Location = New System.Drawing.Point(180, 436)
      Me.txtFree5.MaxLength = 254
      Me.txtFree5.Name = "txtFree5"
      Me.txtFree5.ReadOnly = True
      Me.txtFree5.Size = New System.Drawing.Size(164, 20)
      Me.txtFree5.TabIndex = 63
      '
      'DtCheckBox5
      '
      Me.DtCheckBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DtCheckBox5.BxFieldId = "UFBOOLEAN5"
      Me.DtCheckBox5.BxImportant = False
      CType(Me.DtCheckBox5, AlmeTor.CheckBox).BxLabelField = Me.lblFreeCheck5
      CType(Me.DtCheckBox5, AlmeTor.CheckBox).BxParallelField = Nothing
      CType(Me.DtCheckBox5, AlmeTor.CheckBox).BxParallelParentField = Nothing
      CType(Me.DtCheckBox5, AlmeTor.CheckBox).BxPreviousField = Me.DtCheckBox4
      Me.DtCheckBox5.BxTableId = "CALREPEATHISTORY"
      Me.DtCheckBox5.BxUserHidable = True
      Me.DtCheckBox5.Enabled = False
      Me.DtCheckBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.DtCheckBox5.Location = New System.Drawing.Point(592, 436)
      Me.DtCheckBox5.Name = "DtCheckBox5"
      Me.DtCheckBox5.Size = New System.Drawing.Size(16, 20)
      Me.DtCheckBox5.TabIndex = 73
      '
      'lblFreeCheck5
      '
      Me.lblFreeCheck5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblFreeCheck5.AutoEllipsis = True
      CType(Me.lblFreeCheck5, AlmeTor.Label).BxParallelParentField = Me.DtCheckBox5
      CType(Me.lblFreeCheck5, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFreeCheck5.Location = New System.Drawing.Point(422, 436)
      Me.lblFreeCheck5.Name = "lblFreeCheck5"
      Me.lblFreeCheck5.Size = New System.Drawing.Size(170, 20)
      Me.lblFreeCheck5.TabIndex = 72
      Me.lblFreeCheck5.Text = "Free Check 5"
      '
      'DtCheckBox4
      '
      Me.DtCheckBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DtCheckBox4.BxFieldId = "UFBOOLEAN4"
      Me.DtCheckBox4.BxImportant = False
      CType(Me.DtCheckBox4, AlmeTor.CheckBox).BxLabelField = Me.lblFreeCheck4
      CType(Me.DtCheckBox4, AlmeTor.CheckBox).BxParallelField = Nothing
      CType(Me.DtCheckBox4, AlmeTor.CheckBox).BxParallelParentField = Nothing
      CType(Me.DtCheckBox4, AlmeTor.CheckBox).BxPreviousField = Me.DtCheckBox3
      Me.DtCheckBox4.BxTableId = "CALREPEATHISTORY"
      Me.DtCheckBox4.BxUserHidable = True
      Me.DtCheckBox4.Enabled = False
      Me.DtCheckBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.DtCheckBox4.Location = New System.Drawing.Point(592, 412)
      Me.DtCheckBox4.Name = "DtCheckBox4"
      Me.DtCheckBox4.Size = New System.Drawing.Size(16, 20)
      Me.DtCheckBox4.TabIndex = 71
      '
      'lblFreeCheck4
      '
      Me.lblFreeCheck4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblFreeCheck4.AutoEllipsis = True
      CType(Me.lblFreeCheck4, AlmeTor.Label).BxParallelParentField = Me.DtCheckBox4
      CType(Me.lblFreeCheck4, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFreeCheck4.Location = New System.Drawing.Point(422, 412)
      Me.lblFreeCheck4.Name = "lblFreeCheck4"
      Me.lblFreeCheck4.Size = New System.Drawing.Size(170, 20)
      Me.lblFreeCheck4.TabIndex = 70
      Me.lblFreeCheck4.Text = "Free Check 4"
      '
      'DtCheckBox3
      '
      Me.DtCheckBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DtCheckBox3.BxFieldId = "UFBOOLEAN3"
      Me.DtCheckBox3.BxImportant = False
      CType(Me.DtCheckBox3, AlmeTor.CheckBox).BxLabelField = Me.lblFreeCheck3
      CType(Me.DtCheckBox3, AlmeTor.CheckBox).BxParallelField = Nothing
      CType(Me.DtCheckBox3, AlmeTor.CheckBox).BxParallelParentField = Nothing
      CType(Me.DtCheckBox3, AlmeTor.CheckBox).BxPreviousField = Me.DtCheckBox2
      Me.DtCheckBox3.BxTableId = "CALREPEATHISTORY"
      Me.DtCheckBox3.BxUserHidable = True
      Me.DtCheckBox3.Enabled = False
      Me.DtCheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.DtCheckBox3.Location = New System.Drawing.Point(592, 388)
      Me.DtCheckBox3.Name = "DtCheckBox3"
      Me.DtCheckBox3.Size = New System.Drawing.Size(16, 20)
      Me.DtCheckBox3.TabIndex = 69
      '
      'lblFreeCheck3
      '
      Me.lblFreeCheck3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblFreeCheck3.AutoEllipsis = True
      CType(Me.lblFreeCheck3, AlmeTor.Label).BxParallelParentField = Me.DtCheckBox3
      CType(Me.lblFreeCheck3, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFreeCheck3.Location = New System.Drawing.Point(422, 388)
      Me.lblFreeCheck3.Name = "lblFreeCheck3"
      Me.lblFreeCheck3.Size = New System.Drawing.Size(170, 20)
      Me.lblFreeCheck3.TabIndex = 68
      Me.lblFreeCheck3.Text = "Free Check 3"
      '
      'DtCheckBox2
      '
      Me.DtCheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DtCheckBox2.BxFieldId = "UFBOOLEAN2"
      Me.DtCheckBox2.BxImportant = False
      CType(Me.DtCheckBox2, AlmeTor.CheckBox).BxLabelField = Me.lblFreeCheck2
      CType(Me.DtCheckBox2, AlmeTor.CheckBox).BxParallelField = Nothing
      CType(Me.DtCheckBox2, AlmeTor.CheckBox).BxParallelParentField = Nothing
      CType(Me.DtCheckBox2, AlmeTor.CheckBox).BxPreviousField = Me.DtCheckBox1
      Me.DtCheckBox2.BxTableId = "CALREPEATHISTORY"
      Me.DtCheckBox2.BxUserHidable = True
      Me.DtCheckBox2.Enabled = False
      Me.DtCheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.DtCheckBox2.Location = New System.Drawing.Point(592, 364)
      Me.DtCheckBox2.Name = "DtCheckBox2"
      Me.DtCheckBox2.Size = New System.Drawing.Size(16, 20)
      Me.DtCheckBox2.TabIndex = 67
      '
      'lblFreeCheck2
      '
      Me.lblFreeCheck2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblFreeCheck2.AutoEllipsis = True
      CType(Me.lblFreeCheck2, AlmeTor.Label).BxParallelParentField = Me.DtCheckBox2
      CType(Me.lblFreeCheck2, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblFreeCheck2.Location = New System.Drawing.Point(422, 364)
      Me.lblFreeCheck2.Name = "lblFreeCheck2"
      Me.lblFreeCheck2.Size = New System.Drawing.Size(170, 20)
      Me.lblFreeCheck2.TabIndex = 66
      Me.lblFreeCheck2.Text = "Free Check 2"
      '
      'txtWorkTime
      '
      Me.txtWorkTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtWorkTime.BackColor = System.Drawing.SystemColors.Window
      Me.txtWorkTime.BxDblClickNotepad = False
      Me.txtWorkTime.BxFieldId = "WORKTIMEUSED"
      Me.txtWorkTime.BxImportant = False
      CType(Me.txtWorkTime, AlmeTor.TextBox).BxLabelField = Me.lblWorkHours
      CType(Me.txtWorkTime, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtWorkTime, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtWorkTime, AlmeTor.TextBox).BxPreviousField = Me.txtRJTemp
      Me.txtWorkTime.BxTableId = "CALREPEATHISTORY"
      Me.txtWorkTime.BxUserHidable = True
      Me.txtWorkTime.Enabled = False
      Me.txtWorkTime.Location = New System.Drawing.Point(592, 72)
      Me.txtWorkTime.Name = "txtWorkTime"
      Me.txtWorkTime.ReadOnly = True
      Me.txtWorkTime.Size = New System.Drawing.Size(80, 20)
      Me.txtWorkTime.TabIndex = 25
      '
      'lblWorkHours
      '
      Me.lblWorkHours.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblWorkHours.AutoEllipsis = True
      CType(Me.lblWorkHours, AlmeTor.Label).BxParallelParentField = Me.txtWorkTime
      CType(Me.lblWorkHours, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblWorkHours.Location = New System.Drawing.Point(422, 72)
      Me.lblWorkHours.Name = "lblWorkHours"
      Me.lblWorkHours.Size = New System.Drawing.Size(170, 20)
      Me.lblWorkHours.TabIndex = 24
      Me.lblWorkHours.Text = "Time Spent"
      '
      'txtRJTemp
      '
      Me.txtRJTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtRJTemp.BackColor = System.Drawing.SystemColors.Window
      Me.txtRJTemp.BxDblClickNotepad = False
      Me.txtRJTemp.BxFieldId = "RJTEMP"
      Me.txtRJTemp.BxImportant = False
      CType(Me.txtRJTemp, AlmeTor.TextBox).BxLabelField = Me.lblRJTemp
      CType(Me.txtRJTemp, AlmeTor.TextBox).BxParallelField = Nothing
      CType(Me.txtRJTemp, AlmeTor.TextBox).BxParallelParentField = Nothing
      CType(Me.txtRJTemp, AlmeTor.TextBox).BxPreviousField = Me.txtEnvPress
      Me.txtRJTemp.BxTableId = "CALREPEATHISTORY"
      Me.txtRJTemp.BxUserHidable = True
      Me.txtRJTemp.Enabled = False
      Me.txtRJTemp.Location = New System.Drawing.Point(592, 48)
      Me.txtRJTemp.Name = "txtRJTemp"
      Me.txtRJTemp.ReadOnly = True
      Me.txtRJTemp.Size = New System.Drawing.Size(80, 20)
      Me.txtRJTemp.TabIndex = 22
      '
      'lblRJTemp
      '
      Me.lblRJTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblRJTemp.AutoEllipsis = True
      CType(Me.lblRJTemp, AlmeTor.Label).BxParallelParentField = Me.txtRJTemp
      CType(Me.lblRJTemp, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblRJTemp.Location = New System.Drawing.Point(422, 48)
      Me.lblRJTemp.Name = "lblRJTemp"
      Me.lblRJTemp.Size = New System.Drawing.Size(170, 20)
      Me.lblRJTemp.TabIndex = 21
      Me.lblRJTemp.Text = "RJ Temperature"
      '
      'txtTempUnit4
      '
      Me.txtTempUnit4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtTempUnit4.BackColor = System.Drawing.SystemColors.Window
      Me.txtTempUnit4.BxParallelParentField = Nothing
      Me.txtTempUnit4.BxPreviousField = Nothing
      Me.txtTempUnit4.Location = New System.Drawing.Point(678, 48)
      Me.txtTempUnit4.Name = "txtTempUnit4"
      Me.txtTempUnit4.Size = New System.Drawing.Size(80, 20)
      Me.txtTempUnit4.TabIndex = 23
      '
      'txtTempUnit5
      '
      Me.txtTempUnit5.BackColor = System.Drawing.SystemColors.Window
      Me.txtTempUnit5.BxParallelParentField = Nothing
      Me.txtTempUnit5.BxPreviousField = Nothing
      Me.txtTempUnit5.Location = New System.Drawing.Point(266, 24)
      Me.txtTempUnit5.Name = "txtTempUnit5"
      Me.txtTempUnit5.Size = New System.Drawing.Size(80, 20)
      Me.txtTempUnit5.TabIndex = 5
      '
      'lblTimeSpentUnit
      '
      Me.lblTimeSpentUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblTimeSpentUnit.BackColor = System.Drawing.SystemColors.Window
      CType(Me.lblTimeSpentUnit, AlmeTor.Label).BxParallelParentField = Nothing
      CType(Me.lblTimeSpentUnit, AlmeTor.Label).BxPreviousField = Nothing
      Me.lblTimeSpentUnit.Location = New System.Drawing.Point(678, 72)
      Me.lblTimeSpentUnit.Name = "lblTimeSpentUnit"
      Me.lblTimeSpentUnit.Size = New System.Drawing.Size(80, 20)
      Me.lblTimeSpentUnit.TabIndex = 74
      Me.lblTimeSpentUnit.Text = "Hours"
      '
      'ResultProperties
      '
      Me.AutoScroll = True
      Me.AutoScrollMinSize = New System.Drawing.Size(740, 0)
      Me.BxDataSource = Me.ResultPropertyViewData1
      Me.Controls.Add(Me.lblTimeSpentUnit)
      Me.Controls.Add(Me.txtTempUnit5)
      Me.Controls.Add(Me.txtEnvTemp2)
      Me.Controls.Add(Me.lblEnvTemp2)
      Me.Controls.Add(Me.txtOutputUncert4Unit)
      Me.Controls.Add(Me.txtOutputUncert4)
      Me.Controls.Add(Me.lblOutputUncert4)
      Me.Controls.Add(Me.txtOutputUncert3)
      Me.Controls.Add(Me.lblOutputUncert3)
      Me.Controls.Add(Me.txtOutputUncert2)
      Me.Controls.Add(Me.lblOutputUncert2)
      Me.Controls.Add(Me.txtOutputUncert1)
      Me.Controls.Add(Me.lblOutputUncert1)
      Me.Controls.Add(Me.lblOutputUncertCaption)
      Me.Controls.Add(Me.txtOutputUncert3Unit)
      Me.Controls.Add(Me.txtOutputUncert2Unit)
      Me.Controls.Add(Me.txtOutputUncert1Unit)
      Me.Controls.Add(Me.txtInputUncert4Unit)
      Me.Controls.Add(Me.txtInputUncert4)
      Me.Controls.Add(Me.lblInputUncert4)
      Me.Controls.Add(Me.txtInputUncert3Unit)
      Me.Controls.Add(Me.txtInputUncert3)
      Me.Controls.Add(Me.lblInputUncert3)
      Me.Controls.Add(Me.txtInputUncert2Unit)
      Me.Controls.Add(Me.txtInputUncert2)
      Me.Controls.Add(Me.lblInputUncert2)
      Me.Controls.Add(Me.lblInputUncertCaption)
      Me.Controls.Add(Me.txtInputUncert1Unit)
      Me.Controls.Add(Me.txtInputUncert1)
      Me.Controls.Add(Me.lblInputUncert1)
      Me.Controls.Add(Me.lblRJTemp)
      Me.Controls.Add(Me.txtTempUnit4)
      Me.Controls.Add(Me.txtRJTemp)
      Me.Controls.Add(Me.lblWorkHours)
      Me.Controls.Add(Me.txtWorkTime)
      Me.Controls.Add(Me.txtFree5)
      Me.Controls.Add(Me.txtFree4)
      Me.Controls.Add(Me.txtFree3)
      Me.Controls.Add(Me.txtFree2)
      Me.Controls.Add(Me.txtFree1)
      Me.Controls.Add(Me.DtCheckBox4)
      Me.Controls.Add(Me.DtCheckBox3)
      Me.Controls.Add(Me.DtCheckBox2)
      Me.Controls.Add(Me.DtCheckBox1)
      Me.Controls.Add(Me.DtCheckBox5)
      Me.Controls.Add(Me.lblFreeCheck4)
      Me.Controls.Add(Me.lblFreeCheck3)
      Me.Controls.Add(Me.lblFreeCheck2)
      Me.Controls.Add(Me.lblFreeCheck1)
      Me.Controls.Add(Me.lblFreeCheck5)
      Me.Controls.Add(Me.lblFree5)
      Me.Controls.Add(Me.lblFree4)
      Me.Controls.Add(Me.lblFree3)
      Me.Controls.Add(Me.lblFree2)
      Me.Controls.Add(Me.lblFree1)
      Me.Controls.Add(Me.txtEnvPress)
      Me.Controls.Add(Me.cboPressUnit)
      Me.Controls.Add(Me.lblEnvPress)
      Me.Controls.Add(Me.txtCalNote)
      Me.Controls.Add(Me.cboTempUnit)
      Me.Controls.Add(Me.lblHumiUnit)
      Me.Controls.Add(Me.txtTempUnit3)
      Me.Controls.Add(Me.txtTempUnit2)
      Me.Controls.Add(Me.txtTempUnit1)
      Me.Controls.Add(Me.txtEnvTemp)
      Me.Controls.Add(Me.txtEnvHumi)
      Me.Controls.Add(Me.txtInCalTemp)
      Me.Controls.Add(Me.txtDevTemp)
      Me.Controls.Add(Me.txtOutCalTemp)
      Me.Controls.Add(Me.lblEnvHum)
      Me.Controls.Add(Me.lblInCalTEmp)
      Me.Controls.Add(Me.lblDevTemp)
      Me.Controls.Add(Me.lblOutCalTemp)
      Me.Controls.Add(Me.lblEnvTemp)
      Me.Controls.Add(Me.lblCalNote)
      Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Name = "ResultProperties"
      Me.Size = New System.Drawing.Size(812, 464)
      Me.ResumeLayout(False)
      Me.PerformLayout

    End Sub

#End Region

  End Class

End Namespace
