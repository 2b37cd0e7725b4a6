Namespace DataForm
Partial Class DevView
    Inherits RenmeNia.DtViewWithFilterBase

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            Me.DevViewData1.Dispose()
            Me.SignStatusList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows-Formularbereich-Designer-generierter Code "

    'Hinweis: Die folgende Prozedur ist für den Windows-Formularbereich-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows-Formularbereich-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblFree3 = New JalriZo.Label
        Me.txtFree3 = New RenmeNia.DtImprovedTextBox
        Me.txtFree2 = New RenmeNia.DtImprovedTextBox
        Me.lblFree2 = New JalriZo.Label
        Me.txtFree1 = New RenmeNia.DtImprovedTextBox
        Me.lblFree1 = New JalriZo.Label
        Me.txtAccessibility = New RenmeNia.DtImprovedTextBox
        Me.lblAccessibility = New JalriZo.Label
        Me.butAccessibility = New RenmeNia.DtButton
        Me.cboDeviceOwnerPerson = New RenmeNia.DtComboBox
        Me.lblDeviceOwnerPerson = New JalriZo.Label
        Me.cboDeviceOwnerGroup = New RenmeNia.DtComboBox
        Me.lblDeviceOwnerGroup = New JalriZo.Label
        Me.txtDevNote = New RenmeNia.DtImprovedTextBox
        Me.lblDevNote = New JalriZo.Label
        Me.txtSensorSerialNumber = New RenmeNia.DtImprovedTextBox
        Me.lblSensorSerialNumber = New JalriZo.Label
        Me.cboModel = New RenmeNia.DtComboBox
        Me.lblModel = New JalriZo.Label
        Me.DtPurchDate = New RenmeNia.DtDateControl
        Me.lblPurDate = New JalriZo.Label
        Me.chkActiveDev = New RenmeNia.DtCheckBox
        Me.lblActiveDev = New JalriZo.Label
        Me.txtSerNo = New RenmeNia.DtImprovedTextBox
        Me.lblSerNo = New JalriZo.Label
        Me.lblDevId = New JalriZo.Label
        Me.txtDevID = New RenmeNia.DtImprovedTextBox
        Me.txtFree4 = New RenmeNia.DtImprovedTextBox
        Me.lblFree4 = New JalriZo.Label
        Me.DevViewData1 = New BrideLia.DataAware.DevViewData
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView
        Me.chkCheckedOut = New RenmeNia.DtCheckBox
        Me.lblCheckedOut = New JalriZo.Label
        Me.chkApproved = New RenmeNia.DtCheckBox
        Me.lblApproved = New JalriZo.Label
        Me.cboSignStatus = New RenmeNia.DtComboBox
        Me.lblSignStatus = New JalriZo.Label
        Me.SignStatusList = New BrideLia.DataAware.GeneralListBuilder
        Me.chkFreeCheck5 = New RenmeNia.DtCheckBox
        Me.lblFreeCheck5 = New JalriZo.Label
        Me.chkFreeCheck3 = New RenmeNia.DtCheckBox
        Me.lblFreeCheck3 = New JalriZo.Label
        Me.chkFreeCheck4 = New RenmeNia.DtCheckBox
        Me.lblFreeCheck4 = New JalriZo.Label
        Me.chkFreeCheck1 = New RenmeNia.DtCheckBox
        Me.lblFreeCheck1 = New JalriZo.Label
        Me.chkFreeCheck2 = New RenmeNia.DtCheckBox
        Me.lblFreeCheck2 = New JalriZo.Label
        Me.txtFree5 = New RenmeNia.DtImprovedTextBox
        Me.lblFree5 = New JalriZo.Label
        Me.SignatureView1 = New QualeRia.DataForm.SignatureView
        Me.SuspendLayout()
        '
        'lblFree3
        '
        Me.lblFree3.AutoEllipsis = True
        Me.lblFree3.BxParallelParentField = Me.txtFree3
        Me.lblFree3.BxPreviousField = Nothing
        Me.lblFree3.Location = New System.Drawing.Point(8, 360)
        Me.lblFree3.Name = "lblFree3"
        Me.lblFree3.Size = New System.Drawing.Size(200, 21)
        Me.lblFree3.TabIndex = 25
        Me.lblFree3.Text = "Free Field 3"
        '
        'txtFree3
        '
        Me.txtFree3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree3.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree3.BxDblClickNotepad = False
        Me.txtFree3.BxFieldId = "UFTEXT3"
        Me.txtFree3.BxImportant = False
        Me.txtFree3.BxLabelField = Me.lblFree3
        Me.txtFree3.BxParallelField = Nothing
        Me.txtFree3.BxParallelParentField = Nothing
        Me.txtFree3.BxPreviousField = Me.txtFree2
        Me.txtFree3.BxTableId = "DEVICE"
        Me.txtFree3.BxUserHidable = True
        Me.txtFree3.Enabled = False
        Me.txtFree3.Location = New System.Drawing.Point(208, 360)
        Me.txtFree3.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree3.MaxLength = 254
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(392, 20)
        Me.txtFree3.TabIndex = 26
        '
        'txtFree2
        '
        Me.txtFree2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree2.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree2.BxDblClickNotepad = False
        Me.txtFree2.BxFieldId = "UFTEXT2"
        Me.txtFree2.BxImportant = False
        Me.txtFree2.BxLabelField = Me.lblFree2
        Me.txtFree2.BxParallelField = Nothing
        Me.txtFree2.BxParallelParentField = Nothing
        Me.txtFree2.BxPreviousField = Me.txtFree1
        Me.txtFree2.BxTableId = "DEVICE"
        Me.txtFree2.BxUserHidable = True
        Me.txtFree2.Enabled = False
        Me.txtFree2.Location = New System.Drawing.Point(208, 336)
        Me.txtFree2.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree2.MaxLength = 254
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(392, 20)
        Me.txtFree2.TabIndex = 24
        '
        'lblFree2
        '
        Me.lblFree2.AutoEllipsis = True
        Me.lblFree2.BxParallelParentField = Me.txtFree2
        Me.lblFree2.BxPreviousField = Nothing
        Me.lblFree2.Location = New System.Drawing.Point(8, 336)
        Me.lblFree2.Name = "lblFree2"
        Me.lblFree2.Size = New System.Drawing.Size(200, 21)
        Me.lblFree2.TabIndex = 23
        Me.lblFree2.Text = "Free Field 2"
        '
        'txtFree1
        '
        Me.txtFree1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree1.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree1.BxDblClickNotepad = False
        Me.txtFree1.BxFieldId = "UFTEXT1"
        Me.txtFree1.BxImportant = False
        Me.txtFree1.BxLabelField = Me.lblFree1
        Me.txtFree1.BxParallelField = Nothing
        Me.txtFree1.BxParallelParentField = Nothing
        Me.txtFree1.BxPreviousField = Me.txtAccessibility
        Me.txtFree1.BxTableId = "DEVICE"
        Me.txtFree1.BxUserHidable = True
        Me.txtFree1.Enabled = False
        Me.txtFree1.Location = New System.Drawing.Point(208, 312)
        Me.txtFree1.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree1.MaxLength = 254
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(392, 20)
        Me.txtFree1.TabIndex = 22
        '
        'lblFree1
        '
        Me.lblFree1.AutoEllipsis = True
        Me.lblFree1.BxParallelParentField = Me.txtFree1
        Me.lblFree1.BxPreviousField = Nothing
        Me.lblFree1.Location = New System.Drawing.Point(8, 312)
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Size = New System.Drawing.Size(200, 21)
        Me.lblFree1.TabIndex = 21
        Me.lblFree1.Text = "Free Field 1"
        '
        'txtAccessibility
        '
        Me.txtAccessibility.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccessibility.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccessibility.BxDblClickNotepad = False
        Me.txtAccessibility.BxFieldId = "ACCESSIBILITY"
        Me.txtAccessibility.BxImportant = True
        Me.txtAccessibility.BxLabelField = Me.lblAccessibility
        Me.txtAccessibility.BxParallelField = Me.butAccessibility
        Me.txtAccessibility.BxParallelParentField = Nothing
        Me.txtAccessibility.BxPreviousField = Me.cboDeviceOwnerPerson
        Me.txtAccessibility.BxTableId = "DEVICE"
        Me.txtAccessibility.BxUserHidable = True
        Me.txtAccessibility.Enabled = False
        Me.txtAccessibility.Location = New System.Drawing.Point(208, 287)
        Me.txtAccessibility.MaximumSize = New System.Drawing.Size(430, 0)
        Me.txtAccessibility.MaxLength = 100
        Me.txtAccessibility.Multiline = True
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.ReadOnly = True
        Me.txtAccessibility.Size = New System.Drawing.Size(363, 21)
        Me.txtAccessibility.TabIndex = 19
        '
        'lblAccessibility
        '
        Me.lblAccessibility.AutoEllipsis = True
        Me.lblAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.lblAccessibility.BxPreviousField = Nothing
        Me.lblAccessibility.Location = New System.Drawing.Point(8, 287)
        Me.lblAccessibility.Name = "lblAccessibility"
        Me.lblAccessibility.Size = New System.Drawing.Size(200, 21)
        Me.lblAccessibility.TabIndex = 18
        Me.lblAccessibility.Text = "Accessibility"
        '
        'butAccessibility
        '
        Me.butAccessibility.BxImportant = True
        Me.butAccessibility.BxLabelField = Nothing
        Me.butAccessibility.BxParallelField = Nothing
        Me.butAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.butAccessibility.BxPreviousField = Nothing
        Me.butAccessibility.BxUserHidable = True
        Me.butAccessibility.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butAccessibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butAccessibility.Location = New System.Drawing.Point(574, 287)
        Me.butAccessibility.Name = "butAccessibility"
        Me.butAccessibility.Size = New System.Drawing.Size(26, 21)
        Me.butAccessibility.TabIndex = 20
        Me.butAccessibility.Text = "..."
        Me.butAccessibility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cboDeviceOwnerPerson
        '
        Me.cboDeviceOwnerPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDeviceOwnerPerson.BackColor = System.Drawing.SystemColors.Window
        Me.cboDeviceOwnerPerson.BxEditable = False
        Me.cboDeviceOwnerPerson.BxFieldId = "OWNERPERSONCODE"
        Me.cboDeviceOwnerPerson.BxImportant = False
        Me.cboDeviceOwnerPerson.BxItemAddNew = False
        Me.cboDeviceOwnerPerson.BxItemInFilterMode = False
        Me.cboDeviceOwnerPerson.BxItemNothing = True
        Me.cboDeviceOwnerPerson.BxLabelField = Me.lblDeviceOwnerPerson
        Me.cboDeviceOwnerPerson.BxListSource = Nothing
        Me.cboDeviceOwnerPerson.BxParallelField = Nothing
        Me.cboDeviceOwnerPerson.BxParallelParentField = Nothing
        Me.cboDeviceOwnerPerson.BxPreviousField = Me.cboDeviceOwnerGroup
        Me.cboDeviceOwnerPerson.BxTableId = "DEVICE"
        Me.cboDeviceOwnerPerson.BxUserHidable = True
        Me.cboDeviceOwnerPerson.DiscardUpdate = False
        Me.cboDeviceOwnerPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeviceOwnerPerson.Enabled = False
        Me.cboDeviceOwnerPerson.Location = New System.Drawing.Point(208, 262)
        Me.cboDeviceOwnerPerson.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboDeviceOwnerPerson.Name = "cboDeviceOwnerPerson"
        Me.cboDeviceOwnerPerson.Size = New System.Drawing.Size(392, 21)
        Me.cboDeviceOwnerPerson.TabIndex = 17
        '
        'lblDeviceOwnerPerson
        '
        Me.lblDeviceOwnerPerson.AutoEllipsis = True
        Me.lblDeviceOwnerPerson.BxParallelParentField = Me.cboDeviceOwnerPerson
        Me.lblDeviceOwnerPerson.BxPreviousField = Nothing
        Me.lblDeviceOwnerPerson.Location = New System.Drawing.Point(8, 262)
        Me.lblDeviceOwnerPerson.Name = "lblDeviceOwnerPerson"
        Me.lblDeviceOwnerPerson.Size = New System.Drawing.Size(200, 21)
        Me.lblDeviceOwnerPerson.TabIndex = 16
        Me.lblDeviceOwnerPerson.Text = "Device Owner"
        '
        'cboDeviceOwnerGroup
        '
        Me.cboDeviceOwnerGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDeviceOwnerGroup.BackColor = System.Drawing.SystemColors.Window
        Me.cboDeviceOwnerGroup.BxEditable = False
        Me.cboDeviceOwnerGroup.BxFieldId = "OWNERGROUPCODE"
        Me.cboDeviceOwnerGroup.BxImportant = False
        Me.cboDeviceOwnerGroup.BxItemAddNew = False
        Me.cboDeviceOwnerGroup.BxItemInFilterMode = False
        Me.cboDeviceOwnerGroup.BxItemNothing = True
        Me.cboDeviceOwnerGroup.BxLabelField = Me.lblDeviceOwnerGroup
        Me.cboDeviceOwnerGroup.BxListSource = Nothing
        Me.cboDeviceOwnerGroup.BxParallelField = Nothing
        Me.cboDeviceOwnerGroup.BxParallelParentField = Nothing
        Me.cboDeviceOwnerGroup.BxPreviousField = Me.txtDevNote
        Me.cboDeviceOwnerGroup.BxTableId = "DEVICE"
        Me.cboDeviceOwnerGroup.BxUserHidable = True
        Me.cboDeviceOwnerGroup.DiscardUpdate = False
        Me.cboDeviceOwnerGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDeviceOwnerGroup.Enabled = False
        Me.cboDeviceOwnerGroup.Location = New System.Drawing.Point(208, 237)
        Me.cboDeviceOwnerGroup.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboDeviceOwnerGroup.Name = "cboDeviceOwnerGroup"
        Me.cboDeviceOwnerGroup.Size = New System.Drawing.Size(392, 21)
        Me.cboDeviceOwnerGroup.TabIndex = 15
        '
        'lblDeviceOwnerGroup
        '
        Me.lblDeviceOwnerGroup.AutoEllipsis = True
        Me.lblDeviceOwnerGroup.BxParallelParentField = Me.cboDeviceOwnerGroup
        Me.lblDeviceOwnerGroup.BxPreviousField = Nothing
        Me.lblDeviceOwnerGroup.Location = New System.Drawing.Point(8, 237)
        Me.lblDeviceOwnerGroup.Name = "lblDeviceOwnerGroup"
        Me.lblDeviceOwnerGroup.Size = New System.Drawing.Size(200, 21)
        Me.lblDeviceOwnerGroup.TabIndex = 14
        Me.lblDeviceOwnerGroup.Text = "Device Owner Group"
        '
        'txtDevNote
        '
        Me.txtDevNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDevNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtDevNote.BxDblClickNotepad = True
        Me.txtDevNote.BxFieldId = "NOTE"
        Me.txtDevNote.BxImportant = False
        Me.txtDevNote.BxLabelField = Me.lblDevNote
        Me.txtDevNote.BxParallelField = Nothing
        Me.txtDevNote.BxParallelParentField = Nothing
        Me.txtDevNote.BxPreviousField = Me.txtSensorSerialNumber
        Me.txtDevNote.BxTableId = "DEVICE"
        Me.txtDevNote.BxUserHidable = True
        Me.txtDevNote.Enabled = False
        Me.txtDevNote.Location = New System.Drawing.Point(208, 173)
        Me.txtDevNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtDevNote.Multiline = True
        Me.txtDevNote.Name = "txtDevNote"
        Me.txtDevNote.ReadOnly = True
        Me.txtDevNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDevNote.Size = New System.Drawing.Size(392, 60)
        Me.txtDevNote.TabIndex = 13
        '
        'lblDevNote
        '
        Me.lblDevNote.AutoEllipsis = True
        Me.lblDevNote.BxParallelParentField = Me.txtDevNote
        Me.lblDevNote.BxPreviousField = Nothing
        Me.lblDevNote.Location = New System.Drawing.Point(8, 173)
        Me.lblDevNote.Name = "lblDevNote"
        Me.lblDevNote.Size = New System.Drawing.Size(200, 21)
        Me.lblDevNote.TabIndex = 12
        Me.lblDevNote.Text = "Device Note"
        '
        'txtSensorSerialNumber
        '
        Me.txtSensorSerialNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSensorSerialNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtSensorSerialNumber.BxDblClickNotepad = False
        Me.txtSensorSerialNumber.BxFieldId = "SENSORSERIALNUMBER"
        Me.txtSensorSerialNumber.BxImportant = False
        Me.txtSensorSerialNumber.BxLabelField = Me.lblSensorSerialNumber
        Me.txtSensorSerialNumber.BxParallelField = Nothing
        Me.txtSensorSerialNumber.BxParallelParentField = Nothing
        Me.txtSensorSerialNumber.BxPreviousField = Me.cboModel
        Me.txtSensorSerialNumber.BxTableId = "DEVICE"
        Me.txtSensorSerialNumber.BxUserHidable = True
        Me.txtSensorSerialNumber.Enabled = False
        Me.txtSensorSerialNumber.Location = New System.Drawing.Point(208, 149)
        Me.txtSensorSerialNumber.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtSensorSerialNumber.MaxLength = 50
        Me.txtSensorSerialNumber.Name = "txtSensorSerialNumber"
        Me.txtSensorSerialNumber.ReadOnly = True
        Me.txtSensorSerialNumber.Size = New System.Drawing.Size(392, 20)
        Me.txtSensorSerialNumber.TabIndex = 11
        '
        'lblSensorSerialNumber
        '
        Me.lblSensorSerialNumber.AutoEllipsis = True
        Me.lblSensorSerialNumber.BxParallelParentField = Me.txtSensorSerialNumber
        Me.lblSensorSerialNumber.BxPreviousField = Nothing
        Me.lblSensorSerialNumber.Location = New System.Drawing.Point(8, 149)
        Me.lblSensorSerialNumber.Name = "lblSensorSerialNumber"
        Me.lblSensorSerialNumber.Size = New System.Drawing.Size(200, 19)
        Me.lblSensorSerialNumber.TabIndex = 10
        Me.lblSensorSerialNumber.Text = "Sensor Serial Number"
        '
        'cboModel
        '
        Me.cboModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModel.BackColor = System.Drawing.SystemColors.Window
        Me.cboModel.BxEditable = False
        Me.cboModel.BxFieldId = "MODELCODE"
        Me.cboModel.BxImportant = True
        Me.cboModel.BxItemAddNew = True
        Me.cboModel.BxItemInFilterMode = False
        Me.cboModel.BxItemNothing = True
        Me.cboModel.BxLabelField = Me.lblModel
        Me.cboModel.BxListSource = Nothing
        Me.cboModel.BxParallelField = Nothing
        Me.cboModel.BxParallelParentField = Nothing
        Me.cboModel.BxPreviousField = Me.DtPurchDate
        Me.cboModel.BxTableId = "DEVICE"
        Me.cboModel.BxUserHidable = True
        Me.cboModel.DiscardUpdate = False
        Me.cboModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModel.Enabled = False
        Me.cboModel.Location = New System.Drawing.Point(208, 124)
        Me.cboModel.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboModel.Name = "cboModel"
        Me.cboModel.Size = New System.Drawing.Size(392, 21)
        Me.cboModel.TabIndex = 9
        '
        'lblModel
        '
        Me.lblModel.AutoEllipsis = True
        Me.lblModel.BxParallelParentField = Me.cboModel
        Me.lblModel.BxPreviousField = Nothing
        Me.lblModel.Location = New System.Drawing.Point(8, 124)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(200, 21)
        Me.lblModel.TabIndex = 8
        Me.lblModel.Text = "Model"
        '
        'DtPurchDate
        '
        Me.DtPurchDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtPurchDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtPurchDate.BxFieldId = "PURCHDATE"
        Me.DtPurchDate.BxImportant = False
        Me.DtPurchDate.BxLabelField = Me.lblPurDate
        Me.DtPurchDate.BxParallelField = Nothing
        Me.DtPurchDate.BxParallelParentField = Nothing
        Me.DtPurchDate.BxPreviousField = Me.chkActiveDev
        Me.DtPurchDate.BxTableId = "DEVICE"
        Me.DtPurchDate.BxUserHidable = True
        Me.DtPurchDate.EditEnabled = False
        Me.DtPurchDate.Location = New System.Drawing.Point(208, 99)
        Me.DtPurchDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtPurchDate.MaximumSize = New System.Drawing.Size(220, 0)
        Me.DtPurchDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtPurchDate.Name = "DtPurchDate"
        Me.DtPurchDate.Size = New System.Drawing.Size(160, 21)
        Me.DtPurchDate.TabIndex = 7
        '
        'lblPurDate
        '
        Me.lblPurDate.AutoEllipsis = True
        Me.lblPurDate.BxParallelParentField = Me.DtPurchDate
        Me.lblPurDate.BxPreviousField = Nothing
        Me.lblPurDate.Location = New System.Drawing.Point(8, 99)
        Me.lblPurDate.Name = "lblPurDate"
        Me.lblPurDate.Size = New System.Drawing.Size(200, 21)
        Me.lblPurDate.TabIndex = 6
        Me.lblPurDate.Text = "Purchasing Date"
        '
        'chkActiveDev
        '
        Me.chkActiveDev.BxFieldId = "ISACTIVE"
        Me.chkActiveDev.BxImportant = False
        Me.chkActiveDev.BxLabelField = Me.lblActiveDev
        Me.chkActiveDev.BxParallelField = Nothing
        Me.chkActiveDev.BxParallelParentField = Nothing
        Me.chkActiveDev.BxPreviousField = Me.txtSerNo
        Me.chkActiveDev.BxTableId = "DEVICE"
        Me.chkActiveDev.BxUserHidable = True
        Me.chkActiveDev.Enabled = False
        Me.chkActiveDev.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkActiveDev.Location = New System.Drawing.Point(208, 74)
        Me.chkActiveDev.Name = "chkActiveDev"
        Me.chkActiveDev.Size = New System.Drawing.Size(24, 21)
        Me.chkActiveDev.TabIndex = 5
        '
        'lblActiveDev
        '
        Me.lblActiveDev.AutoEllipsis = True
        Me.lblActiveDev.BxParallelParentField = Me.chkActiveDev
        Me.lblActiveDev.BxPreviousField = Nothing
        Me.lblActiveDev.Location = New System.Drawing.Point(8, 74)
        Me.lblActiveDev.Name = "lblActiveDev"
        Me.lblActiveDev.Size = New System.Drawing.Size(200, 21)
        Me.lblActiveDev.TabIndex = 4
        Me.lblActiveDev.Text = "Active Device"
        '
        'txtSerNo
        '
        Me.txtSerNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSerNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerNo.BxDblClickNotepad = False
        Me.txtSerNo.BxFieldId = "SERNO"
        Me.txtSerNo.BxImportant = True
        Me.txtSerNo.BxLabelField = Me.lblSerNo
        Me.txtSerNo.BxParallelField = Nothing
        Me.txtSerNo.BxParallelParentField = Nothing
        Me.txtSerNo.BxPreviousField = Me.lblDevId
        Me.txtSerNo.BxTableId = "DEVICE"
        Me.txtSerNo.BxUserHidable = False
        Me.txtSerNo.Enabled = False
        Me.txtSerNo.Location = New System.Drawing.Point(208, 50)
        Me.txtSerNo.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtSerNo.MaxLength = 25
        Me.txtSerNo.Name = "txtSerNo"
        Me.txtSerNo.ReadOnly = True
        Me.txtSerNo.Size = New System.Drawing.Size(392, 20)
        Me.txtSerNo.TabIndex = 3
        '
        'lblSerNo
        '
        Me.lblSerNo.AutoEllipsis = True
        Me.lblSerNo.BxParallelParentField = Me.txtSerNo
        Me.lblSerNo.BxPreviousField = Nothing
        Me.lblSerNo.Location = New System.Drawing.Point(8, 50)
        Me.lblSerNo.Name = "lblSerNo"
        Me.lblSerNo.Size = New System.Drawing.Size(200, 21)
        Me.lblSerNo.TabIndex = 2
        Me.lblSerNo.Text = "Serial Number"
        '
        'lblDevId
        '
        Me.lblDevId.AutoEllipsis = True
        Me.lblDevId.BxParallelParentField = Me.txtDevID
        Me.lblDevId.BxPreviousField = Nothing
        Me.lblDevId.Location = New System.Drawing.Point(8, 25)
        Me.lblDevId.Name = "lblDevId"
        Me.lblDevId.Size = New System.Drawing.Size(200, 21)
        Me.lblDevId.TabIndex = 0
        Me.lblDevId.Text = "Device ID"
        '
        'txtDevID
        '
        Me.txtDevID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDevID.BackColor = System.Drawing.SystemColors.Window
        Me.txtDevID.BxDblClickNotepad = False
        Me.txtDevID.BxFieldId = "DEVID"
        Me.txtDevID.BxImportant = True
        Me.txtDevID.BxLabelField = Me.lblDevId
        Me.txtDevID.BxParallelField = Nothing
        Me.txtDevID.BxParallelParentField = Nothing
        Me.txtDevID.BxPreviousField = Nothing
        Me.txtDevID.BxTableId = "DEVICE"
        Me.txtDevID.BxUserHidable = False
        Me.txtDevID.Enabled = False
        Me.txtDevID.Location = New System.Drawing.Point(208, 24)
        Me.txtDevID.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtDevID.MaxLength = 65
        Me.txtDevID.Name = "txtDevID"
        Me.txtDevID.ReadOnly = True
        Me.txtDevID.Size = New System.Drawing.Size(392, 20)
        Me.txtDevID.TabIndex = 1
        '
        'txtFree4
        '
        Me.txtFree4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree4.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree4.BxDblClickNotepad = False
        Me.txtFree4.BxFieldId = "UFTEXT4"
        Me.txtFree4.BxImportant = False
        Me.txtFree4.BxLabelField = Me.lblFree4
        Me.txtFree4.BxParallelField = Nothing
        Me.txtFree4.BxParallelParentField = Nothing
        Me.txtFree4.BxPreviousField = Me.txtFree3
        Me.txtFree4.BxTableId = "DEVICE"
        Me.txtFree4.BxUserHidable = True
        Me.txtFree4.Enabled = False
        Me.txtFree4.Location = New System.Drawing.Point(208, 384)
        Me.txtFree4.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree4.MaxLength = 254
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(392, 20)
        Me.txtFree4.TabIndex = 28
        '
        'lblFree4
        '
        Me.lblFree4.AutoEllipsis = True
        Me.lblFree4.BxParallelParentField = Me.txtFree4
        Me.lblFree4.BxPreviousField = Nothing
        Me.lblFree4.Location = New System.Drawing.Point(8, 384)
        Me.lblFree4.Name = "lblFree4"
        Me.lblFree4.Size = New System.Drawing.Size(200, 21)
        Me.lblFree4.TabIndex = 27
        Me.lblFree4.Text = "Free Field 4"
        '
        'DevViewData1
        '
        Me.DevViewData1.AutoCreated = False
        Me.DevViewData1.RenleRo = Nothing
        Me.DevViewData1.DevObj = Nothing
        Me.DevViewData1.Group = Nothing
        Me.DevViewData1.Session = Nothing
        Me.DevViewData1.SourceDataChangedTimeStamp = New Date(2005, 1, 24, 10, 27, 34, 565)
        Me.DevViewData1.Wizarded = False
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.DARK_THREE_D_FACE
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Me.chkCheckedOut
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 582)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.undefined
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 47
        '
        'chkCheckedOut
        '
        Me.chkCheckedOut.BxFieldId = ""
        Me.chkCheckedOut.BxImportant = False
        Me.chkCheckedOut.BxLabelField = Me.lblCheckedOut
        Me.chkCheckedOut.BxParallelField = Nothing
        Me.chkCheckedOut.BxParallelParentField = Nothing
        Me.chkCheckedOut.BxPreviousField = Me.chkApproved
        Me.chkCheckedOut.BxTableId = "POSITION"
        Me.chkCheckedOut.BxUserHidable = False
        Me.chkCheckedOut.Enabled = False
        Me.chkCheckedOut.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCheckedOut.Location = New System.Drawing.Point(208, 557)
        Me.chkCheckedOut.Name = "chkCheckedOut"
        Me.chkCheckedOut.Size = New System.Drawing.Size(24, 21)
        Me.chkCheckedOut.TabIndex = 46
        '
        'lblCheckedOut
        '
        Me.lblCheckedOut.AutoEllipsis = True
        Me.lblCheckedOut.BxParallelParentField = Me.chkCheckedOut
        Me.lblCheckedOut.BxPreviousField = Nothing
        Me.lblCheckedOut.Location = New System.Drawing.Point(8, 557)
        Me.lblCheckedOut.Name = "lblCheckedOut"
        Me.lblCheckedOut.Size = New System.Drawing.Size(200, 21)
        Me.lblCheckedOut.TabIndex = 45
        Me.lblCheckedOut.Text = "Checked Out"
        '
        'chkApproved
        '
        Me.chkApproved.BxFieldId = ""
        Me.chkApproved.BxImportant = False
        Me.chkApproved.BxLabelField = Me.lblApproved
        Me.chkApproved.BxParallelField = Nothing
        Me.chkApproved.BxParallelParentField = Nothing
        Me.chkApproved.BxPreviousField = Me.cboSignStatus
        Me.chkApproved.BxTableId = "DEVICE"
        Me.chkApproved.BxUserHidable = False
        Me.chkApproved.Enabled = False
        Me.chkApproved.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkApproved.Location = New System.Drawing.Point(208, 532)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Size = New System.Drawing.Size(24, 21)
        Me.chkApproved.TabIndex = 44
        '
        'lblApproved
        '
        Me.lblApproved.AutoEllipsis = True
        Me.lblApproved.BxParallelParentField = Me.chkApproved
        Me.lblApproved.BxPreviousField = Nothing
        Me.lblApproved.Location = New System.Drawing.Point(8, 532)
        Me.lblApproved.Name = "lblApproved"
        Me.lblApproved.Size = New System.Drawing.Size(200, 21)
        Me.lblApproved.TabIndex = 43
        Me.lblApproved.Text = "Approved"
        '
        'cboSignStatus
        '
        Me.cboSignStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSignStatus.BackColor = System.Drawing.SystemColors.Window
        Me.cboSignStatus.BxEditable = False
        Me.cboSignStatus.BxFieldId = ""
        Me.cboSignStatus.BxImportant = False
        Me.cboSignStatus.BxItemAddNew = False
        Me.cboSignStatus.BxItemInFilterMode = False
        Me.cboSignStatus.BxItemNothing = True
        Me.cboSignStatus.BxLabelField = Me.lblSignStatus
        Me.cboSignStatus.BxListSource = Me.SignStatusList
        Me.cboSignStatus.BxParallelField = Nothing
        Me.cboSignStatus.BxParallelParentField = Nothing
        Me.cboSignStatus.BxPreviousField = Me.chkFreeCheck5
        Me.cboSignStatus.BxTableId = ""
        Me.cboSignStatus.BxUserHidable = False
        Me.cboSignStatus.DiscardUpdate = False
        Me.cboSignStatus.Enabled = False
        Me.cboSignStatus.ItemHeight = 13
        Me.cboSignStatus.Location = New System.Drawing.Point(208, 507)
        Me.cboSignStatus.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSignStatus.Name = "cboSignStatus"
        Me.cboSignStatus.Size = New System.Drawing.Size(392, 21)
        Me.cboSignStatus.TabIndex = 42
        '
        'lblSignStatus
        '
        Me.lblSignStatus.AutoEllipsis = True
        Me.lblSignStatus.BxParallelParentField = Me.cboSignStatus
        Me.lblSignStatus.BxPreviousField = Nothing
        Me.lblSignStatus.Location = New System.Drawing.Point(8, 507)
        Me.lblSignStatus.Name = "lblSignStatus"
        Me.lblSignStatus.Size = New System.Drawing.Size(200, 21)
        Me.lblSignStatus.TabIndex = 41
        Me.lblSignStatus.Text = "Status"
        '
        'SignStatusList
        '
        Me.SignStatusList.EllaLinCodeField = "CODE"
        Me.SignStatusList.BxTable = "SIGNSTATUS"
        Me.SignStatusList.BxTextField = "VALUE"
        Me.SignStatusList.ExcludeRemoved = True
        Me.SignStatusList.Filter = ""
        Me.SignStatusList.IncludeOnlyIsNewest = False
        Me.SignStatusList.Session = Nothing
        Me.SignStatusList.SourceDataChangedTimeStamp = New Date(2005, 1, 21, 14, 50, 43, 351)
        '
        'chkFreeCheck5
        '
        Me.chkFreeCheck5.BxFieldId = "UFBOOLEAN5"
        Me.chkFreeCheck5.BxImportant = False
        Me.chkFreeCheck5.BxLabelField = Me.lblFreeCheck5
        Me.chkFreeCheck5.BxParallelField = Nothing
        Me.chkFreeCheck5.BxParallelParentField = Nothing
        Me.chkFreeCheck5.BxPreviousField = Me.chkFreeCheck3
        Me.chkFreeCheck5.BxTableId = "DEVICE"
        Me.chkFreeCheck5.BxUserHidable = True
        Me.chkFreeCheck5.Enabled = False
        Me.chkFreeCheck5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck5.Location = New System.Drawing.Point(208, 482)
        Me.chkFreeCheck5.Name = "chkFreeCheck5"
        Me.chkFreeCheck5.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck5.TabIndex = 40
        '
        'lblFreeCheck5
        '
        Me.lblFreeCheck5.AutoEllipsis = True
        Me.lblFreeCheck5.BxParallelParentField = Me.chkFreeCheck5
        Me.lblFreeCheck5.BxPreviousField = Nothing
        Me.lblFreeCheck5.Location = New System.Drawing.Point(8, 482)
        Me.lblFreeCheck5.Name = "lblFreeCheck5"
        Me.lblFreeCheck5.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck5.TabIndex = 39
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
        Me.chkFreeCheck3.BxTableId = "DEVICE"
        Me.chkFreeCheck3.BxUserHidable = True
        Me.chkFreeCheck3.Enabled = False
        Me.chkFreeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck3.Location = New System.Drawing.Point(208, 457)
        Me.chkFreeCheck3.Name = "chkFreeCheck3"
        Me.chkFreeCheck3.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck3.TabIndex = 36
        '
        'lblFreeCheck3
        '
        Me.lblFreeCheck3.AutoEllipsis = True
        Me.lblFreeCheck3.BxParallelParentField = Me.chkFreeCheck3
        Me.lblFreeCheck3.BxPreviousField = Nothing
        Me.lblFreeCheck3.Location = New System.Drawing.Point(8, 457)
        Me.lblFreeCheck3.Name = "lblFreeCheck3"
        Me.lblFreeCheck3.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck3.TabIndex = 35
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
        Me.chkFreeCheck4.BxTableId = "DEVICE"
        Me.chkFreeCheck4.BxUserHidable = True
        Me.chkFreeCheck4.Enabled = False
        Me.chkFreeCheck4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck4.Location = New System.Drawing.Point(512, 457)
        Me.chkFreeCheck4.Name = "chkFreeCheck4"
        Me.chkFreeCheck4.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck4.TabIndex = 38
        '
        'lblFreeCheck4
        '
        Me.lblFreeCheck4.AutoEllipsis = True
        Me.lblFreeCheck4.BxParallelParentField = Me.chkFreeCheck4
        Me.lblFreeCheck4.BxPreviousField = Nothing
        Me.lblFreeCheck4.Location = New System.Drawing.Point(304, 457)
        Me.lblFreeCheck4.Name = "lblFreeCheck4"
        Me.lblFreeCheck4.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck4.TabIndex = 37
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
        Me.chkFreeCheck1.BxTableId = "DEVICE"
        Me.chkFreeCheck1.BxUserHidable = True
        Me.chkFreeCheck1.Enabled = False
        Me.chkFreeCheck1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck1.Location = New System.Drawing.Point(208, 432)
        Me.chkFreeCheck1.Name = "chkFreeCheck1"
        Me.chkFreeCheck1.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck1.TabIndex = 32
        '
        'lblFreeCheck1
        '
        Me.lblFreeCheck1.AutoEllipsis = True
        Me.lblFreeCheck1.BxParallelParentField = Me.chkFreeCheck1
        Me.lblFreeCheck1.BxPreviousField = Nothing
        Me.lblFreeCheck1.Location = New System.Drawing.Point(8, 432)
        Me.lblFreeCheck1.Name = "lblFreeCheck1"
        Me.lblFreeCheck1.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck1.TabIndex = 31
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
        Me.chkFreeCheck2.BxTableId = "DEVICE"
        Me.chkFreeCheck2.BxUserHidable = True
        Me.chkFreeCheck2.Enabled = False
        Me.chkFreeCheck2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck2.Location = New System.Drawing.Point(512, 432)
        Me.chkFreeCheck2.Name = "chkFreeCheck2"
        Me.chkFreeCheck2.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck2.TabIndex = 34
        '
        'lblFreeCheck2
        '
        Me.lblFreeCheck2.AutoEllipsis = True
        Me.lblFreeCheck2.BxParallelParentField = Me.chkFreeCheck2
        Me.lblFreeCheck2.BxPreviousField = Nothing
        Me.lblFreeCheck2.Location = New System.Drawing.Point(304, 432)
        Me.lblFreeCheck2.Name = "lblFreeCheck2"
        Me.lblFreeCheck2.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck2.TabIndex = 33
        Me.lblFreeCheck2.Text = "Free Check 2"
        '
        'txtFree5
        '
        Me.txtFree5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFree5.BackColor = System.Drawing.SystemColors.Window
        Me.txtFree5.BxDblClickNotepad = False
        Me.txtFree5.BxFieldId = "UFTEXT5"
        Me.txtFree5.BxImportant = False
        Me.txtFree5.BxLabelField = Me.lblFree5
        Me.txtFree5.BxParallelField = Nothing
        Me.txtFree5.BxParallelParentField = Nothing
        Me.txtFree5.BxPreviousField = Me.txtFree4
        Me.txtFree5.BxTableId = "DEVICE"
        Me.txtFree5.BxUserHidable = True
        Me.txtFree5.Enabled = False
        Me.txtFree5.Location = New System.Drawing.Point(208, 408)
        Me.txtFree5.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree5.MaxLength = 254
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(392, 20)
        Me.txtFree5.TabIndex = 30
        '
        'lblFree5
        '
        Me.lblFree5.AutoEllipsis = True
        Me.lblFree5.BxParallelParentField = Me.txtFree5
        Me.lblFree5.BxPreviousField = Nothing
        Me.lblFree5.Location = New System.Drawing.Point(8, 408)
        Me.lblFree5.Name = "lblFree5"
        Me.lblFree5.Size = New System.Drawing.Size(200, 21)
        Me.lblFree5.TabIndex = 29
        Me.lblFree5.Text = "Free Field 5"
        '
        'SignatureView1
        '
        Me.SignatureView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SignatureView1.ApproveType = ValleRo.BxConst.ApproveTypes.NOTIHING
        Me.SignatureView1.BackColor = System.Drawing.SystemColors.Window
        Me.SignatureView1.BxCaption = "Approvals"
        Me.SignatureView1.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.DARK_THREE_D_FACE
        Me.SignatureView1.BxDataSource = Nothing
        Me.SignatureView1.BxElectronicSignatureClientEmbedder = Nothing
        Me.SignatureView1.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.SignatureView1.BxExternalDataValidator = Nothing
        Me.SignatureView1.BxHelpURL = Nothing
        Me.SignatureView1.BxParallelField = Nothing
        Me.SignatureView1.BxParallelParentField = Nothing
        Me.SignatureView1.BxParentControlled = False
        Me.SignatureView1.BxPreviousField = Me.DocumentLinkView
        Me.SignatureView1.BxSeparatorLine = False
        Me.SignatureView1.BxShowCaption = True
        Me.SignatureView1.BxViewID = Nothing
        Me.SignatureView1.dbCode = 0
        Me.SignatureView1.HiddenFieldServices = Nothing
        Me.SignatureView1.Location = New System.Drawing.Point(0, 720)
        Me.SignatureView1.Name = "SignatureView1"
        Me.SignatureView1.SignatureParent = ValleRo.BxConst.QSignatureTargets.DEVCODE
        Me.SignatureView1.Size = New System.Drawing.Size(604, 120)
        Me.SignatureView1.TabIndex = 48
        '
        'DevView
        '
        Me.AutoScroll = True
        Me.BxCaption = "Device"
        Me.BxDataSource = Me.DevViewData1
        Me.BxHelpURL = "WordDocuments\devicepropertywindowfields.htm"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.txtSensorSerialNumber)
        Me.Controls.Add(Me.lblSensorSerialNumber)
        Me.Controls.Add(Me.chkCheckedOut)
        Me.Controls.Add(Me.lblCheckedOut)
        Me.Controls.Add(Me.butAccessibility)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Controls.Add(Me.lblAccessibility)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.cboModel)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.lblApproved)
        Me.Controls.Add(Me.lblSignStatus)
        Me.Controls.Add(Me.cboSignStatus)
        Me.Controls.Add(Me.DtPurchDate)
        Me.Controls.Add(Me.cboDeviceOwnerGroup)
        Me.Controls.Add(Me.lblDeviceOwnerGroup)
        Me.Controls.Add(Me.cboDeviceOwnerPerson)
        Me.Controls.Add(Me.lblDeviceOwnerPerson)
        Me.Controls.Add(Me.chkActiveDev)
        Me.Controls.Add(Me.lblActiveDev)
        Me.Controls.Add(Me.chkFreeCheck5)
        Me.Controls.Add(Me.lblFreeCheck5)
        Me.Controls.Add(Me.chkFreeCheck4)
        Me.Controls.Add(Me.lblFreeCheck4)
        Me.Controls.Add(Me.chkFreeCheck3)
        Me.Controls.Add(Me.lblFreeCheck3)
        Me.Controls.Add(Me.chkFreeCheck2)
        Me.Controls.Add(Me.lblFreeCheck2)
        Me.Controls.Add(Me.chkFreeCheck1)
        Me.Controls.Add(Me.lblFreeCheck1)
        Me.Controls.Add(Me.lblFree5)
        Me.Controls.Add(Me.txtFree5)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.txtFree3)
        Me.Controls.Add(Me.txtDevNote)
        Me.Controls.Add(Me.txtFree2)
        Me.Controls.Add(Me.txtFree1)
        Me.Controls.Add(Me.lblFree4)
        Me.Controls.Add(Me.lblFree3)
        Me.Controls.Add(Me.lblDevNote)
        Me.Controls.Add(Me.lblFree2)
        Me.Controls.Add(Me.lblFree1)
        Me.Controls.Add(Me.txtFree4)
        Me.Controls.Add(Me.txtSerNo)
        Me.Controls.Add(Me.lblPurDate)
        Me.Controls.Add(Me.lblSerNo)
        Me.Controls.Add(Me.lblDevId)
        Me.Controls.Add(Me.txtDevID)
        Me.Controls.Add(Me.SignatureView1)
        Me.Name = "DevView"
        Me.Size = New System.Drawing.Size(608, 848)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

#Region "control member variables"

    Protected WithEvents DevViewData1 As BrideLia.DataAware.DevViewData
    Protected WithEvents lblFree4 As JalriZo.Label
    Protected WithEvents txtSerNo As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtDevID As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree1 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree4 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree2 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree3 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblFree2 As JalriZo.Label
    Protected WithEvents lblFree1 As JalriZo.Label
    Protected WithEvents lblPurDate As JalriZo.Label
    Protected WithEvents lblModel As JalriZo.Label
    Protected WithEvents lblFree3 As JalriZo.Label
    Protected WithEvents lblDevId As JalriZo.Label
    Protected WithEvents lblSerNo As JalriZo.Label
    Protected WithEvents cboModel As RenmeNia.DtComboBox
    Protected WithEvents chkCheckedOut As RenmeNia.DtCheckBox
    Protected WithEvents lblCheckedOut As JalriZo.Label
    Protected WithEvents txtSensorSerialNumber As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblSensorSerialNumber As JalriZo.Label
    Private components As System.ComponentModel.Container
    Protected WithEvents txtDevNote As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblDevNote As JalriZo.Label
    Protected WithEvents lblFree5 As JalriZo.Label
    Protected WithEvents txtFree5 As RenmeNia.DtImprovedTextBox
    Protected WithEvents chkFreeCheck1 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck1 As JalriZo.Label
    Protected WithEvents chkFreeCheck2 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck2 As JalriZo.Label
    Protected WithEvents chkFreeCheck3 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck3 As JalriZo.Label
    Protected WithEvents chkFreeCheck4 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck4 As JalriZo.Label
    Protected WithEvents chkFreeCheck5 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck5 As JalriZo.Label
    Protected WithEvents chkActiveDev As RenmeNia.DtCheckBox
    Protected WithEvents lblActiveDev As JalriZo.Label
    Friend WithEvents SignatureView1 As SignatureView
    Protected WithEvents cboDeviceOwnerGroup As RenmeNia.DtComboBox
    Protected WithEvents lblDeviceOwnerGroup As JalriZo.Label
    Protected WithEvents cboDeviceOwnerPerson As RenmeNia.DtComboBox
    Protected WithEvents lblDeviceOwnerPerson As JalriZo.Label
    Protected WithEvents DocumentLinkView As DocumentLinkView
    Friend WithEvents DtPurchDate As RenmeNia.DtDateControl
    Protected WithEvents chkApproved As RenmeNia.DtCheckBox
    Protected WithEvents lblApproved As JalriZo.Label
    Protected WithEvents lblSignStatus As JalriZo.Label
    Protected WithEvents cboSignStatus As RenmeNia.DtComboBox
    Friend WithEvents SignStatusList As BrideLia.DataAware.GeneralListBuilder
    Protected WithEvents butAccessibility As RenmeNia.DtButton
    Protected WithEvents txtAccessibility As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblAccessibility As JalriZo.Label
#End Region

End Class
End Namespace
