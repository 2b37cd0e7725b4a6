Imports RenmeNia
Imports BrideLia.DataAware

Namespace DataForm
Partial Class PosView
    Inherits DtViewWithFilterBase

    Protected WithEvents PosViewData1 As PosViewData
    Protected WithEvents txtPosId As DtImprovedTextBox
    Protected WithEvents txtName As DtImprovedTextBox
    Protected WithEvents txtLocation As DtImprovedTextBox
    Protected WithEvents lblWorkNo As JalriZo.Label
    Protected WithEvents lblProConn As JalriZo.Label
    Protected WithEvents lblProMed As JalriZo.Label
    Protected WithEvents lblLocation As JalriZo.Label
    Protected WithEvents txtWorkNo As DtImprovedTextBox
    Protected WithEvents cboProConn As DtComboBox
    Protected WithEvents cboProMed As DtComboBox
    Protected WithEvents lblPosID As JalriZo.Label
    Protected WithEvents cboRecMod3 As DtComboBox
    Protected WithEvents cboRecMod2 As DtComboBox
    Protected WithEvents cboRecMod1 As DtComboBox
    Protected WithEvents lblName As JalriZo.Label
    Protected WithEvents lblRecMod As JalriZo.Label

    Protected WithEvents txtPlant As DtImprovedTextBox
    Protected WithEvents lblPlant As JalriZo.Label
    Protected WithEvents butPlant As DtButton
    Protected WithEvents chkCheckedOut As DtCheckBox
    Protected WithEvents lblCheckedOut As JalriZo.Label

    Friend WithEvents DocumentLinkView As DocumentLinkView
    Protected WithEvents txtPosNote As DtImprovedTextBox
    Protected WithEvents lblPosNote As JalriZo.Label
    Protected WithEvents chkFreeCheck5 As DtCheckBox
    Protected WithEvents lblFreeCheck5 As JalriZo.Label
    Protected WithEvents chkFreeCheck4 As DtCheckBox
    Protected WithEvents lblFreeCheck4 As JalriZo.Label
    Protected WithEvents chkFreeCheck3 As DtCheckBox
    Protected WithEvents lblFreeCheck3 As JalriZo.Label
    Protected WithEvents chkFreeCheck2 As DtCheckBox
    Protected WithEvents lblFreeCheck2 As JalriZo.Label
    Protected WithEvents chkFreeCheck1 As DtCheckBox
    Protected WithEvents lblFreeCheck1 As JalriZo.Label
    Protected WithEvents txtFree5 As DtImprovedTextBox
    Protected WithEvents lblFree5 As JalriZo.Label
    Protected WithEvents lblFree3 As JalriZo.Label
    Protected WithEvents lblFree2 As JalriZo.Label
    Protected WithEvents lblFree1 As JalriZo.Label
    Protected WithEvents txtFree4 As DtImprovedTextBox
    Protected WithEvents lblFree4 As JalriZo.Label
    Protected WithEvents txtFree3 As DtImprovedTextBox
    Protected WithEvents txtFree2 As DtImprovedTextBox
    Protected WithEvents txtFree1 As DtImprovedTextBox

    Protected WithEvents chkActivePos As DtCheckBox
    Protected WithEvents lblActivePos As JalriZo.Label
    Friend WithEvents SignatureView1 As SignatureView
    Protected WithEvents cboPositionOwnerGroup As DtComboBox
    Protected WithEvents lblPositionOwnerGroup As JalriZo.Label
    Protected WithEvents cboPositionOwnerPerson As DtComboBox
    Protected WithEvents lblPositionOwnerPerson As JalriZo.Label

    Protected WithEvents chkApproved As DtCheckBox
    Protected WithEvents lblApproved As JalriZo.Label
    Friend WithEvents SignStatusList As GeneralListBuilder
    Protected WithEvents lblSignStatus As JalriZo.Label
    Protected WithEvents cboSignStatus As DtComboBox

    Protected WithEvents txtAccessibility As DtImprovedTextBox
    Protected WithEvents lblAccessibility As JalriZo.Label
    Protected WithEvents butAccessibility As DtButton

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            PosViewData1.Dispose()
            frmPlantSelect.Dispose()
            SignStatusList.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblWorkNo = New JalriZo.Label
        Me.txtWorkNo = New DtImprovedTextBox
        Me.cboProConn = New DtComboBox
        Me.lblProConn = New JalriZo.Label
        Me.cboProMed = New DtComboBox
        Me.lblProMed = New JalriZo.Label
        Me.txtLocation = New DtImprovedTextBox
        Me.lblLocation = New JalriZo.Label
        Me.txtPlant = New DtImprovedTextBox
        Me.lblPlant = New JalriZo.Label
        Me.butPlant = New DtButton
        Me.chkActivePos = New DtCheckBox
        Me.lblActivePos = New JalriZo.Label
        Me.txtName = New DtImprovedTextBox
        Me.lblName = New JalriZo.Label
        Me.txtPosId = New DtImprovedTextBox
        Me.lblPosID = New JalriZo.Label
        Me.txtPosNote = New DtImprovedTextBox
        Me.lblPosNote = New JalriZo.Label
        Me.cboRecMod3 = New DtComboBox
        Me.cboRecMod2 = New DtComboBox
        Me.cboRecMod1 = New DtComboBox
        Me.lblRecMod = New JalriZo.Label
        Me.PosViewData1 = New PosViewData
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView
        Me.chkCheckedOut = New DtCheckBox
        Me.lblCheckedOut = New JalriZo.Label
        Me.chkApproved = New DtCheckBox
        Me.lblApproved = New JalriZo.Label
        Me.cboSignStatus = New DtComboBox
        Me.lblSignStatus = New JalriZo.Label
        Me.SignStatusList = New BrideLia.DataAware.GeneralListBuilder
        Me.chkFreeCheck5 = New DtCheckBox
        Me.lblFreeCheck5 = New JalriZo.Label
        Me.chkFreeCheck3 = New DtCheckBox
        Me.lblFreeCheck3 = New JalriZo.Label
        Me.chkFreeCheck4 = New DtCheckBox
        Me.lblFreeCheck4 = New JalriZo.Label
        Me.chkFreeCheck1 = New DtCheckBox
        Me.lblFreeCheck1 = New JalriZo.Label
        Me.chkFreeCheck2 = New DtCheckBox
        Me.lblFreeCheck2 = New JalriZo.Label
        Me.txtFree5 = New DtImprovedTextBox
        Me.lblFree5 = New JalriZo.Label
        Me.txtFree4 = New DtImprovedTextBox
        Me.lblFree4 = New JalriZo.Label
        Me.txtFree3 = New DtImprovedTextBox
        Me.lblFree3 = New JalriZo.Label
        Me.txtFree2 = New DtImprovedTextBox
        Me.lblFree2 = New JalriZo.Label
        Me.txtFree1 = New DtImprovedTextBox
        Me.lblFree1 = New JalriZo.Label
        Me.txtAccessibility = New DtImprovedTextBox
        Me.lblAccessibility = New JalriZo.Label
        Me.butAccessibility = New DtButton
        Me.cboPositionOwnerPerson = New DtComboBox
        Me.lblPositionOwnerPerson = New JalriZo.Label
        Me.cboPositionOwnerGroup = New DtComboBox
        Me.lblPositionOwnerGroup = New JalriZo.Label
        Me.SignatureView1 = New QualeRia.DataForm.SignatureView
        Me.SuspendLayout()
        '
        'lblWorkNo
        '
        Me.lblWorkNo.AutoEllipsis = True
        Me.lblWorkNo.BxParallelParentField = Me.txtWorkNo
        Me.lblWorkNo.BxPreviousField = Nothing
        Me.lblWorkNo.Location = New System.Drawing.Point(8, 195)
        Me.lblWorkNo.Name = "lblWorkNo"
        Me.lblWorkNo.Size = New System.Drawing.Size(200, 21)
        Me.lblWorkNo.TabIndex = 15
        Me.lblWorkNo.Text = "Work Order Number"
        '
        'txtWorkNo
        '
        Me.txtWorkNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWorkNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtWorkNo.BxDblClickNotepad = False
        Me.txtWorkNo.BxFieldId = "WORKORDER"
        Me.txtWorkNo.BxImportant = False
        Me.txtWorkNo.BxLabelField = Me.lblWorkNo
        Me.txtWorkNo.BxParallelField = Nothing
        Me.txtWorkNo.BxParallelParentField = Nothing
        Me.txtWorkNo.BxPreviousField = Me.cboProConn
        Me.txtWorkNo.BxTableId = "POSITION"
        Me.txtWorkNo.BxUserHidable = True
        Me.txtWorkNo.Location = New System.Drawing.Point(208, 195)
        Me.txtWorkNo.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtWorkNo.MaxLength = 50
        Me.txtWorkNo.Name = "txtWorkNo"
        Me.txtWorkNo.ReadOnly = True
        Me.txtWorkNo.Size = New System.Drawing.Size(392, 20)
        Me.txtWorkNo.TabIndex = 16
        '
        'cboProConn
        '
        Me.cboProConn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboProConn.BackColor = System.Drawing.SystemColors.Window
        Me.cboProConn.BxEditable = False
        Me.cboProConn.BxFieldId = "PCONCODE"
        Me.cboProConn.BxImportant = False
        Me.cboProConn.BxItemAddNew = False
        Me.cboProConn.BxItemInFilterMode = False
        Me.cboProConn.BxItemNothing = True
        Me.cboProConn.BxLabelField = Me.lblProConn
        Me.cboProConn.BxListSource = Nothing
        Me.cboProConn.BxParallelField = Nothing
        Me.cboProConn.BxParallelParentField = Nothing
        Me.cboProConn.BxPreviousField = Me.cboProMed
        Me.cboProConn.BxTableId = "POSITION"
        Me.cboProConn.BxUserHidable = True
        Me.cboProConn.DiscardUpdate = False
        Me.cboProConn.Enabled = False
        Me.cboProConn.ItemHeight = 13
        Me.cboProConn.Location = New System.Drawing.Point(208, 170)
        Me.cboProConn.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboProConn.MaxLength = 64
        Me.cboProConn.Name = "cboProConn"
        Me.cboProConn.Size = New System.Drawing.Size(392, 21)
        Me.cboProConn.TabIndex = 14
        '
        'lblProConn
        '
        Me.lblProConn.AutoEllipsis = True
        Me.lblProConn.BxParallelParentField = Me.cboProConn
        Me.lblProConn.BxPreviousField = Nothing
        Me.lblProConn.Location = New System.Drawing.Point(8, 170)
        Me.lblProConn.Name = "lblProConn"
        Me.lblProConn.Size = New System.Drawing.Size(200, 21)
        Me.lblProConn.TabIndex = 13
        Me.lblProConn.Text = "Process Connection"
        '
        'cboProMed
        '
        Me.cboProMed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboProMed.BackColor = System.Drawing.SystemColors.Window
        Me.cboProMed.BxEditable = False
        Me.cboProMed.BxFieldId = "PMEDCODE"
        Me.cboProMed.BxImportant = False
        Me.cboProMed.BxItemAddNew = False
        Me.cboProMed.BxItemInFilterMode = False
        Me.cboProMed.BxItemNothing = True
        Me.cboProMed.BxLabelField = Me.lblProMed
        Me.cboProMed.BxListSource = Nothing
        Me.cboProMed.BxParallelField = Nothing
        Me.cboProMed.BxParallelParentField = Nothing
        Me.cboProMed.BxPreviousField = Me.txtLocation
        Me.cboProMed.BxTableId = "POSITION"
        Me.cboProMed.BxUserHidable = True
        Me.cboProMed.DiscardUpdate = False
        Me.cboProMed.Enabled = False
        Me.cboProMed.ItemHeight = 13
        Me.cboProMed.Location = New System.Drawing.Point(208, 145)
        Me.cboProMed.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboProMed.MaxLength = 64
        Me.cboProMed.Name = "cboProMed"
        Me.cboProMed.Size = New System.Drawing.Size(392, 21)
        Me.cboProMed.TabIndex = 12
        '
        'lblProMed
        '
        Me.lblProMed.AutoEllipsis = True
        Me.lblProMed.BxParallelParentField = Me.cboProMed
        Me.lblProMed.BxPreviousField = Nothing
        Me.lblProMed.Location = New System.Drawing.Point(8, 145)
        Me.lblProMed.Name = "lblProMed"
        Me.lblProMed.Size = New System.Drawing.Size(200, 21)
        Me.lblProMed.TabIndex = 11
        Me.lblProMed.Text = "Process Medium"
        '
        'txtLocation
        '
        Me.txtLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtLocation.BxDblClickNotepad = False
        Me.txtLocation.BxFieldId = "LOCATION"
        Me.txtLocation.BxImportant = False
        Me.txtLocation.BxLabelField = Me.lblLocation
        Me.txtLocation.BxParallelField = Nothing
        Me.txtLocation.BxParallelParentField = Nothing
        Me.txtLocation.BxPreviousField = Me.txtPlant
        Me.txtLocation.BxTableId = "POSITION"
        Me.txtLocation.BxUserHidable = True
        Me.txtLocation.Location = New System.Drawing.Point(208, 121)
        Me.txtLocation.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtLocation.MaxLength = 50
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(392, 20)
        Me.txtLocation.TabIndex = 10
        '
        'lblLocation
        '
        Me.lblLocation.AutoEllipsis = True
        Me.lblLocation.BxParallelParentField = Me.txtLocation
        Me.lblLocation.BxPreviousField = Nothing
        Me.lblLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLocation.Location = New System.Drawing.Point(8, 121)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(200, 21)
        Me.lblLocation.TabIndex = 9
        Me.lblLocation.Text = "Location"
        '
        'txtPlant
        '
        Me.txtPlant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlant.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlant.BxDblClickNotepad = False
        Me.txtPlant.BxFieldId = ""
        Me.txtPlant.BxImportant = True
        Me.txtPlant.BxLabelField = Me.lblPlant
        Me.txtPlant.BxParallelField = Me.butPlant
        Me.txtPlant.BxParallelParentField = Nothing
        Me.txtPlant.BxPreviousField = Me.chkActivePos
        Me.txtPlant.BxTableId = "POSITION"
        Me.txtPlant.BxUserHidable = False
        Me.txtPlant.Location = New System.Drawing.Point(208, 97)
        Me.txtPlant.MaximumSize = New System.Drawing.Size(430, 0)
        Me.txtPlant.Name = "txtPlant"
        Me.txtPlant.ReadOnly = True
        Me.txtPlant.Size = New System.Drawing.Size(363, 20)
        Me.txtPlant.TabIndex = 7
        '
        'lblPlant
        '
        Me.lblPlant.AutoEllipsis = True
        Me.lblPlant.BxParallelParentField = Me.txtPlant
        Me.lblPlant.BxPreviousField = Nothing
        Me.lblPlant.Location = New System.Drawing.Point(8, 97)
        Me.lblPlant.Name = "lblPlant"
        Me.lblPlant.Size = New System.Drawing.Size(200, 21)
        Me.lblPlant.TabIndex = 6
        Me.lblPlant.Text = "Plant"
        '
        'butPlant
        '
        Me.butPlant.BxImportant = True
        Me.butPlant.BxLabelField = Nothing
        Me.butPlant.BxParallelField = Nothing
        Me.butPlant.BxParallelParentField = Me.txtPlant
        Me.butPlant.BxPreviousField = Nothing
        Me.butPlant.BxUserHidable = False
        Me.butPlant.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butPlant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butPlant.Location = New System.Drawing.Point(574, 97)
        Me.butPlant.Name = "butPlant"
        Me.butPlant.Size = New System.Drawing.Size(26, 21)
        Me.butPlant.TabIndex = 8
        Me.butPlant.Text = "..."
        Me.butPlant.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'chkActivePos
        '
        Me.chkActivePos.BxFieldId = "ISACTIVE"
        Me.chkActivePos.BxImportant = False
        Me.chkActivePos.BxLabelField = Me.lblActivePos
        Me.chkActivePos.BxParallelField = Nothing
        Me.chkActivePos.BxParallelParentField = Nothing
        Me.chkActivePos.BxPreviousField = Me.txtName
        Me.chkActivePos.BxTableId = "POSITION"
        Me.chkActivePos.BxUserHidable = True
        Me.chkActivePos.Enabled = False
        Me.chkActivePos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkActivePos.Location = New System.Drawing.Point(208, 72)
        Me.chkActivePos.Name = "chkActivePos"
        Me.chkActivePos.Size = New System.Drawing.Size(24, 21)
        Me.chkActivePos.TabIndex = 5
        '
        'lblActivePos
        '
        Me.lblActivePos.AutoEllipsis = True
        Me.lblActivePos.BxParallelParentField = Me.chkActivePos
        Me.lblActivePos.BxPreviousField = Nothing
        Me.lblActivePos.Location = New System.Drawing.Point(8, 72)
        Me.lblActivePos.Name = "lblActivePos"
        Me.lblActivePos.Size = New System.Drawing.Size(200, 21)
        Me.lblActivePos.TabIndex = 4
        Me.lblActivePos.Text = "Active Position"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.BxDblClickNotepad = False
        Me.txtName.BxFieldId = "NAME"
        Me.txtName.BxImportant = True
        Me.txtName.BxLabelField = Me.lblName
        Me.txtName.BxParallelField = Nothing
        Me.txtName.BxParallelParentField = Nothing
        Me.txtName.BxPreviousField = Me.txtPosId
        Me.txtName.BxTableId = "POSITION"
        Me.txtName.BxUserHidable = True
        Me.txtName.Location = New System.Drawing.Point(208, 48)
        Me.txtName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(392, 20)
        Me.txtName.TabIndex = 3
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.BxParallelParentField = Me.txtName
        Me.lblName.BxPreviousField = Nothing
        Me.lblName.Location = New System.Drawing.Point(8, 48)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(200, 21)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "Name"
        '
        'txtPosId
        '
        Me.txtPosId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPosId.BackColor = System.Drawing.SystemColors.Window
        Me.txtPosId.BxDblClickNotepad = False
        Me.txtPosId.BxFieldId = "POSID"
        Me.txtPosId.BxImportant = True
        Me.txtPosId.BxLabelField = Me.lblPosID
        Me.txtPosId.BxParallelField = Nothing
        Me.txtPosId.BxParallelParentField = Nothing
        Me.txtPosId.BxPreviousField = Nothing
        Me.txtPosId.BxTableId = "POSITION"
        Me.txtPosId.BxUserHidable = False
        Me.txtPosId.Location = New System.Drawing.Point(208, 24)
        Me.txtPosId.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtPosId.MaxLength = 65
        Me.txtPosId.Name = "txtPosId"
        Me.txtPosId.ReadOnly = True
        Me.txtPosId.Size = New System.Drawing.Size(392, 20)
        Me.txtPosId.TabIndex = 1
        '
        'lblPosID
        '
        Me.lblPosID.AutoEllipsis = True
        Me.lblPosID.BxParallelParentField = Me.txtPosId
        Me.lblPosID.BxPreviousField = Nothing
        Me.lblPosID.Location = New System.Drawing.Point(8, 24)
        Me.lblPosID.Name = "lblPosID"
        Me.lblPosID.Size = New System.Drawing.Size(200, 21)
        Me.lblPosID.TabIndex = 0
        Me.lblPosID.Text = "Position ID"
        '
        'txtPosNote
        '
        Me.txtPosNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPosNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtPosNote.BxDblClickNotepad = True
        Me.txtPosNote.BxFieldId = "NOTE"
        Me.txtPosNote.BxImportant = False
        Me.txtPosNote.BxLabelField = Me.lblPosNote
        Me.txtPosNote.BxParallelField = Nothing
        Me.txtPosNote.BxParallelParentField = Nothing
        Me.txtPosNote.BxPreviousField = Me.cboRecMod3
        Me.txtPosNote.BxTableId = "POSITION"
        Me.txtPosNote.BxUserHidable = True
        Me.txtPosNote.Location = New System.Drawing.Point(208, 294)
        Me.txtPosNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtPosNote.Multiline = True
        Me.txtPosNote.Name = "txtPosNote"
        Me.txtPosNote.ReadOnly = True
        Me.txtPosNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPosNote.Size = New System.Drawing.Size(392, 60)
        Me.txtPosNote.TabIndex = 22
        '
        'lblPosNote
        '
        Me.lblPosNote.AutoEllipsis = True
        Me.lblPosNote.BxParallelParentField = Me.txtPosNote
        Me.lblPosNote.BxPreviousField = Nothing
        Me.lblPosNote.Location = New System.Drawing.Point(8, 294)
        Me.lblPosNote.Name = "lblPosNote"
        Me.lblPosNote.Size = New System.Drawing.Size(200, 21)
        Me.lblPosNote.TabIndex = 21
        Me.lblPosNote.Text = "Position Note"
        '
        'cboRecMod3
        '
        Me.cboRecMod3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRecMod3.BackColor = System.Drawing.SystemColors.Window
        Me.cboRecMod3.BxEditable = False
        Me.cboRecMod3.BxFieldId = "TERTMODELCODE"
        Me.cboRecMod3.BxImportant = False
        Me.cboRecMod3.BxItemAddNew = True
        Me.cboRecMod3.BxItemInFilterMode = False
        Me.cboRecMod3.BxItemNothing = True
        Me.cboRecMod3.BxLabelField = Nothing
        Me.cboRecMod3.BxListSource = Nothing
        Me.cboRecMod3.BxParallelField = Nothing
        Me.cboRecMod3.BxParallelParentField = Nothing
        Me.cboRecMod3.BxPreviousField = Me.cboRecMod2
        Me.cboRecMod3.BxTableId = "POSITION"
        Me.cboRecMod3.BxUserHidable = True
        Me.cboRecMod3.DiscardUpdate = False
        Me.cboRecMod3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecMod3.Enabled = False
        Me.cboRecMod3.ItemHeight = 13
        Me.cboRecMod3.Location = New System.Drawing.Point(208, 269)
        Me.cboRecMod3.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboRecMod3.Name = "cboRecMod3"
        Me.cboRecMod3.Size = New System.Drawing.Size(392, 21)
        Me.cboRecMod3.TabIndex = 20
        '
        'cboRecMod2
        '
        Me.cboRecMod2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRecMod2.BackColor = System.Drawing.SystemColors.Window
        Me.cboRecMod2.BxEditable = False
        Me.cboRecMod2.BxFieldId = "SECNDMODELCODE"
        Me.cboRecMod2.BxImportant = False
        Me.cboRecMod2.BxItemAddNew = True
        Me.cboRecMod2.BxItemInFilterMode = False
        Me.cboRecMod2.BxItemNothing = True
        Me.cboRecMod2.BxLabelField = Nothing
        Me.cboRecMod2.BxListSource = Nothing
        Me.cboRecMod2.BxParallelField = Nothing
        Me.cboRecMod2.BxParallelParentField = Nothing
        Me.cboRecMod2.BxPreviousField = Me.cboRecMod1
        Me.cboRecMod2.BxTableId = "POSITION"
        Me.cboRecMod2.BxUserHidable = True
        Me.cboRecMod2.DiscardUpdate = False
        Me.cboRecMod2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecMod2.Enabled = False
        Me.cboRecMod2.ItemHeight = 13
        Me.cboRecMod2.Location = New System.Drawing.Point(208, 244)
        Me.cboRecMod2.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboRecMod2.Name = "cboRecMod2"
        Me.cboRecMod2.Size = New System.Drawing.Size(392, 21)
        Me.cboRecMod2.TabIndex = 19
        '
        'cboRecMod1
        '
        Me.cboRecMod1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRecMod1.BackColor = System.Drawing.SystemColors.Window
        Me.cboRecMod1.BxEditable = False
        Me.cboRecMod1.BxFieldId = "PRIMMODELCODE"
        Me.cboRecMod1.BxImportant = False
        Me.cboRecMod1.BxItemAddNew = True
        Me.cboRecMod1.BxItemInFilterMode = False
        Me.cboRecMod1.BxItemNothing = True
        Me.cboRecMod1.BxLabelField = Me.lblRecMod
        Me.cboRecMod1.BxListSource = Nothing
        Me.cboRecMod1.BxParallelField = Nothing
        Me.cboRecMod1.BxParallelParentField = Nothing
        Me.cboRecMod1.BxPreviousField = Me.txtWorkNo
        Me.cboRecMod1.BxTableId = "POSITION"
        Me.cboRecMod1.BxUserHidable = True
        Me.cboRecMod1.DiscardUpdate = False
        Me.cboRecMod1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRecMod1.Enabled = False
        Me.cboRecMod1.ItemHeight = 13
        Me.cboRecMod1.Location = New System.Drawing.Point(208, 219)
        Me.cboRecMod1.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboRecMod1.Name = "cboRecMod1"
        Me.cboRecMod1.Size = New System.Drawing.Size(392, 21)
        Me.cboRecMod1.TabIndex = 18
        '
        'lblRecMod
        '
        Me.lblRecMod.AutoEllipsis = True
        Me.lblRecMod.BxParallelParentField = Me.cboRecMod1
        Me.lblRecMod.BxPreviousField = Nothing
        Me.lblRecMod.Location = New System.Drawing.Point(8, 219)
        Me.lblRecMod.Name = "lblRecMod"
        Me.lblRecMod.Size = New System.Drawing.Size(200, 40)
        Me.lblRecMod.TabIndex = 17
        Me.lblRecMod.Text = "Recommended Models"
        '
        'PosViewData1
        '
        Me.PosViewData1.RenleRo = Nothing
        Me.PosViewData1.DeleteDevice = False
        Me.PosViewData1.Group = Nothing
        Me.PosViewData1.ImageIndex = ValleRo.RenleRo.ImageIndexes.POS
        Me.PosViewData1.PosObj = Nothing
        Me.PosViewData1.Session = Nothing
        Me.PosViewData1.SourceDataChangedTimeStamp = New Date(2004, 12, 20, 16, 22, 23, 795)
        Me.PosViewData1.Wizarded = False
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Normal
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = CType((-1), ValleRo.BxConst.QSignatureTargets)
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
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 703)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = CType(0, Short)
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 56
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
        Me.chkCheckedOut.Location = New System.Drawing.Point(208, 678)
        Me.chkCheckedOut.Name = "chkCheckedOut"
        Me.chkCheckedOut.Size = New System.Drawing.Size(24, 21)
        Me.chkCheckedOut.TabIndex = 55
        '
        'lblCheckedOut
        '
        Me.lblCheckedOut.AutoEllipsis = True
        Me.lblCheckedOut.BxParallelParentField = Me.chkCheckedOut
        Me.lblCheckedOut.BxPreviousField = Nothing
        Me.lblCheckedOut.Location = New System.Drawing.Point(8, 678)
        Me.lblCheckedOut.Name = "lblCheckedOut"
        Me.lblCheckedOut.Size = New System.Drawing.Size(200, 21)
        Me.lblCheckedOut.TabIndex = 54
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
        Me.chkApproved.BxTableId = "POSITION"
        Me.chkApproved.BxUserHidable = False
        Me.chkApproved.Enabled = False
        Me.chkApproved.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkApproved.Location = New System.Drawing.Point(208, 653)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Size = New System.Drawing.Size(24, 21)
        Me.chkApproved.TabIndex = 53
        '
        'lblApproved
        '
        Me.lblApproved.AutoEllipsis = True
        Me.lblApproved.BxParallelParentField = Me.chkApproved
        Me.lblApproved.BxPreviousField = Nothing
        Me.lblApproved.Location = New System.Drawing.Point(8, 653)
        Me.lblApproved.Name = "lblApproved"
        Me.lblApproved.Size = New System.Drawing.Size(200, 21)
        Me.lblApproved.TabIndex = 52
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
        Me.cboSignStatus.Location = New System.Drawing.Point(208, 628)
        Me.cboSignStatus.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSignStatus.Name = "cboSignStatus"
        Me.cboSignStatus.Size = New System.Drawing.Size(392, 21)
        Me.cboSignStatus.TabIndex = 51
        '
        'lblSignStatus
        '
        Me.lblSignStatus.AutoEllipsis = True
        Me.lblSignStatus.BxParallelParentField = Me.cboSignStatus
        Me.lblSignStatus.BxPreviousField = Nothing
        Me.lblSignStatus.Location = New System.Drawing.Point(8, 628)
        Me.lblSignStatus.Name = "lblSignStatus"
        Me.lblSignStatus.Size = New System.Drawing.Size(200, 21)
        Me.lblSignStatus.TabIndex = 50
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
        Me.chkFreeCheck5.BxTableId = "POSITION"
        Me.chkFreeCheck5.BxUserHidable = True
        Me.chkFreeCheck5.Enabled = False
        Me.chkFreeCheck5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck5.Location = New System.Drawing.Point(208, 603)
        Me.chkFreeCheck5.Name = "chkFreeCheck5"
        Me.chkFreeCheck5.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck5.TabIndex = 49
        '
        'lblFreeCheck5
        '
        Me.lblFreeCheck5.AutoEllipsis = True
        Me.lblFreeCheck5.BxParallelParentField = Me.chkFreeCheck5
        Me.lblFreeCheck5.BxPreviousField = Nothing
        Me.lblFreeCheck5.Location = New System.Drawing.Point(8, 603)
        Me.lblFreeCheck5.Name = "lblFreeCheck5"
        Me.lblFreeCheck5.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck5.TabIndex = 48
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
        Me.chkFreeCheck3.BxTableId = "POSITION"
        Me.chkFreeCheck3.BxUserHidable = True
        Me.chkFreeCheck3.Enabled = False
        Me.chkFreeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck3.Location = New System.Drawing.Point(208, 578)
        Me.chkFreeCheck3.Name = "chkFreeCheck3"
        Me.chkFreeCheck3.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck3.TabIndex = 45
        '
        'lblFreeCheck3
        '
        Me.lblFreeCheck3.AutoEllipsis = True
        Me.lblFreeCheck3.BxParallelParentField = Me.chkFreeCheck3
        Me.lblFreeCheck3.BxPreviousField = Nothing
        Me.lblFreeCheck3.Location = New System.Drawing.Point(8, 578)
        Me.lblFreeCheck3.Name = "lblFreeCheck3"
        Me.lblFreeCheck3.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck3.TabIndex = 44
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
        Me.chkFreeCheck4.BxTableId = "POSITION"
        Me.chkFreeCheck4.BxUserHidable = True
        Me.chkFreeCheck4.Enabled = False
        Me.chkFreeCheck4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck4.Location = New System.Drawing.Point(512, 578)
        Me.chkFreeCheck4.Name = "chkFreeCheck4"
        Me.chkFreeCheck4.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck4.TabIndex = 47
        '
        'lblFreeCheck4
        '
        Me.lblFreeCheck4.AutoEllipsis = True
        Me.lblFreeCheck4.BxParallelParentField = Me.chkFreeCheck4
        Me.lblFreeCheck4.BxPreviousField = Nothing
        Me.lblFreeCheck4.Location = New System.Drawing.Point(304, 578)
        Me.lblFreeCheck4.Name = "lblFreeCheck4"
        Me.lblFreeCheck4.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck4.TabIndex = 46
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
        Me.chkFreeCheck1.BxTableId = "POSITION"
        Me.chkFreeCheck1.BxUserHidable = True
        Me.chkFreeCheck1.Enabled = False
        Me.chkFreeCheck1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck1.Location = New System.Drawing.Point(208, 553)
        Me.chkFreeCheck1.Name = "chkFreeCheck1"
        Me.chkFreeCheck1.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck1.TabIndex = 41
        '
        'lblFreeCheck1
        '
        Me.lblFreeCheck1.AutoEllipsis = True
        Me.lblFreeCheck1.BxParallelParentField = Me.chkFreeCheck1
        Me.lblFreeCheck1.BxPreviousField = Nothing
        Me.lblFreeCheck1.Location = New System.Drawing.Point(8, 553)
        Me.lblFreeCheck1.Name = "lblFreeCheck1"
        Me.lblFreeCheck1.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck1.TabIndex = 40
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
        Me.chkFreeCheck2.BxTableId = "POSITION"
        Me.chkFreeCheck2.BxUserHidable = True
        Me.chkFreeCheck2.Enabled = False
        Me.chkFreeCheck2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck2.Location = New System.Drawing.Point(512, 553)
        Me.chkFreeCheck2.Name = "chkFreeCheck2"
        Me.chkFreeCheck2.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck2.TabIndex = 43
        '
        'lblFreeCheck2
        '
        Me.lblFreeCheck2.AutoEllipsis = True
        Me.lblFreeCheck2.BxParallelParentField = Me.chkFreeCheck2
        Me.lblFreeCheck2.BxPreviousField = Nothing
        Me.lblFreeCheck2.Location = New System.Drawing.Point(304, 553)
        Me.lblFreeCheck2.Name = "lblFreeCheck2"
        Me.lblFreeCheck2.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck2.TabIndex = 42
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
        Me.txtFree5.BxTableId = "POSITION"
        Me.txtFree5.BxUserHidable = True
        Me.txtFree5.Location = New System.Drawing.Point(208, 529)
        Me.txtFree5.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree5.MaxLength = 254
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(392, 20)
        Me.txtFree5.TabIndex = 39
        '
        'lblFree5
        '
        Me.lblFree5.AutoEllipsis = True
        Me.lblFree5.BxParallelParentField = Me.txtFree5
        Me.lblFree5.BxPreviousField = Nothing
        Me.lblFree5.Location = New System.Drawing.Point(8, 529)
        Me.lblFree5.Name = "lblFree5"
        Me.lblFree5.Size = New System.Drawing.Size(200, 21)
        Me.lblFree5.TabIndex = 38
        Me.lblFree5.Text = "Free Field 5"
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
        Me.txtFree4.BxTableId = "POSITION"
        Me.txtFree4.BxUserHidable = True
        Me.txtFree4.Location = New System.Drawing.Point(208, 505)
        Me.txtFree4.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree4.MaxLength = 254
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(392, 20)
        Me.txtFree4.TabIndex = 37
        '
        'lblFree4
        '
        Me.lblFree4.AutoEllipsis = True
        Me.lblFree4.BxParallelParentField = Me.txtFree4
        Me.lblFree4.BxPreviousField = Nothing
        Me.lblFree4.Location = New System.Drawing.Point(8, 505)
        Me.lblFree4.Name = "lblFree4"
        Me.lblFree4.Size = New System.Drawing.Size(200, 21)
        Me.lblFree4.TabIndex = 36
        Me.lblFree4.Text = "Free Field 4"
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
        Me.txtFree3.BxTableId = "POSITION"
        Me.txtFree3.BxUserHidable = True
        Me.txtFree3.Location = New System.Drawing.Point(208, 481)
        Me.txtFree3.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree3.MaxLength = 254
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(392, 20)
        Me.txtFree3.TabIndex = 35
        '
        'lblFree3
        '
        Me.lblFree3.AutoEllipsis = True
        Me.lblFree3.BxParallelParentField = Me.txtFree3
        Me.lblFree3.BxPreviousField = Nothing
        Me.lblFree3.Location = New System.Drawing.Point(8, 481)
        Me.lblFree3.Name = "lblFree3"
        Me.lblFree3.Size = New System.Drawing.Size(200, 21)
        Me.lblFree3.TabIndex = 34
        Me.lblFree3.Text = "Free Field 3"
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
        Me.txtFree2.BxTableId = "POSITION"
        Me.txtFree2.BxUserHidable = True
        Me.txtFree2.Location = New System.Drawing.Point(208, 457)
        Me.txtFree2.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree2.MaxLength = 254
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(392, 20)
        Me.txtFree2.TabIndex = 33
        '
        'lblFree2
        '
        Me.lblFree2.AutoEllipsis = True
        Me.lblFree2.BxParallelParentField = Me.txtFree2
        Me.lblFree2.BxPreviousField = Nothing
        Me.lblFree2.Location = New System.Drawing.Point(8, 457)
        Me.lblFree2.Name = "lblFree2"
        Me.lblFree2.Size = New System.Drawing.Size(200, 21)
        Me.lblFree2.TabIndex = 32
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
        Me.txtFree1.BxTableId = "POSITION"
        Me.txtFree1.BxUserHidable = True
        Me.txtFree1.Location = New System.Drawing.Point(208, 433)
        Me.txtFree1.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree1.MaxLength = 254
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(392, 20)
        Me.txtFree1.TabIndex = 31
        '
        'lblFree1
        '
        Me.lblFree1.AutoEllipsis = True
        Me.lblFree1.BxParallelParentField = Me.txtFree1
        Me.lblFree1.BxPreviousField = Nothing
        Me.lblFree1.Location = New System.Drawing.Point(8, 433)
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Size = New System.Drawing.Size(200, 21)
        Me.lblFree1.TabIndex = 30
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
        Me.txtAccessibility.BxPreviousField = Me.cboPositionOwnerPerson
        Me.txtAccessibility.BxTableId = "POSITION"
        Me.txtAccessibility.BxUserHidable = True
        Me.txtAccessibility.Enabled = False
        Me.txtAccessibility.Location = New System.Drawing.Point(208, 408)
        Me.txtAccessibility.MaximumSize = New System.Drawing.Size(430, 0)
        Me.txtAccessibility.MaxLength = 100
        Me.txtAccessibility.Multiline = True
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.ReadOnly = True
        Me.txtAccessibility.Size = New System.Drawing.Size(363, 21)
        Me.txtAccessibility.TabIndex = 28
        '
        'lblAccessibility
        '
        Me.lblAccessibility.AutoEllipsis = True
        Me.lblAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.lblAccessibility.BxPreviousField = Nothing
        Me.lblAccessibility.Location = New System.Drawing.Point(8, 408)
        Me.lblAccessibility.Name = "lblAccessibility"
        Me.lblAccessibility.Size = New System.Drawing.Size(200, 21)
        Me.lblAccessibility.TabIndex = 27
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
        Me.butAccessibility.Location = New System.Drawing.Point(574, 408)
        Me.butAccessibility.Name = "butAccessibility"
        Me.butAccessibility.Size = New System.Drawing.Size(26, 21)
        Me.butAccessibility.TabIndex = 29
        Me.butAccessibility.Text = "..."
        Me.butAccessibility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cboPositionOwnerPerson
        '
        Me.cboPositionOwnerPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPositionOwnerPerson.BackColor = System.Drawing.SystemColors.Window
        Me.cboPositionOwnerPerson.BxEditable = False
        Me.cboPositionOwnerPerson.BxFieldId = "OWNERPERSONCODE"
        Me.cboPositionOwnerPerson.BxImportant = False
        Me.cboPositionOwnerPerson.BxItemAddNew = False
        Me.cboPositionOwnerPerson.BxItemInFilterMode = False
        Me.cboPositionOwnerPerson.BxItemNothing = True
        Me.cboPositionOwnerPerson.BxLabelField = Me.lblPositionOwnerPerson
        Me.cboPositionOwnerPerson.BxListSource = Nothing
        Me.cboPositionOwnerPerson.BxParallelField = Nothing
        Me.cboPositionOwnerPerson.BxParallelParentField = Nothing
        Me.cboPositionOwnerPerson.BxPreviousField = Me.cboPositionOwnerGroup
        Me.cboPositionOwnerPerson.BxTableId = "POSITION"
        Me.cboPositionOwnerPerson.BxUserHidable = True
        Me.cboPositionOwnerPerson.DiscardUpdate = False
        Me.cboPositionOwnerPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPositionOwnerPerson.Enabled = False
        Me.cboPositionOwnerPerson.Location = New System.Drawing.Point(208, 383)
        Me.cboPositionOwnerPerson.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPositionOwnerPerson.Name = "cboPositionOwnerPerson"
        Me.cboPositionOwnerPerson.Size = New System.Drawing.Size(392, 21)
        Me.cboPositionOwnerPerson.TabIndex = 26
        '
        'lblPositionOwnerPerson
        '
        Me.lblPositionOwnerPerson.AutoEllipsis = True
        Me.lblPositionOwnerPerson.BxParallelParentField = Me.cboPositionOwnerPerson
        Me.lblPositionOwnerPerson.BxPreviousField = Nothing
        Me.lblPositionOwnerPerson.Location = New System.Drawing.Point(8, 383)
        Me.lblPositionOwnerPerson.Name = "lblPositionOwnerPerson"
        Me.lblPositionOwnerPerson.Size = New System.Drawing.Size(200, 21)
        Me.lblPositionOwnerPerson.TabIndex = 25
        Me.lblPositionOwnerPerson.Text = "Position Owner"
        '
        'cboPositionOwnerGroup
        '
        Me.cboPositionOwnerGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPositionOwnerGroup.BackColor = System.Drawing.SystemColors.Window
        Me.cboPositionOwnerGroup.BxEditable = False
        Me.cboPositionOwnerGroup.BxFieldId = "OWNERGROUPCODE"
        Me.cboPositionOwnerGroup.BxImportant = False
        Me.cboPositionOwnerGroup.BxItemAddNew = False
        Me.cboPositionOwnerGroup.BxItemInFilterMode = False
        Me.cboPositionOwnerGroup.BxItemNothing = True
        Me.cboPositionOwnerGroup.BxLabelField = Me.lblPositionOwnerGroup
        Me.cboPositionOwnerGroup.BxListSource = Nothing
        Me.cboPositionOwnerGroup.BxParallelField = Nothing
        Me.cboPositionOwnerGroup.BxParallelParentField = Nothing
        Me.cboPositionOwnerGroup.BxPreviousField = Me.txtPosNote
        Me.cboPositionOwnerGroup.BxTableId = "POSITION"
        Me.cboPositionOwnerGroup.BxUserHidable = True
        Me.cboPositionOwnerGroup.DiscardUpdate = False
        Me.cboPositionOwnerGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPositionOwnerGroup.Enabled = False
        Me.cboPositionOwnerGroup.Location = New System.Drawing.Point(208, 358)
        Me.cboPositionOwnerGroup.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPositionOwnerGroup.Name = "cboPositionOwnerGroup"
        Me.cboPositionOwnerGroup.Size = New System.Drawing.Size(392, 21)
        Me.cboPositionOwnerGroup.TabIndex = 24
        '
        'lblPositionOwnerGroup
        '
        Me.lblPositionOwnerGroup.AutoEllipsis = True
        Me.lblPositionOwnerGroup.BxParallelParentField = Me.cboPositionOwnerGroup
        Me.lblPositionOwnerGroup.BxPreviousField = Nothing
        Me.lblPositionOwnerGroup.Location = New System.Drawing.Point(8, 358)
        Me.lblPositionOwnerGroup.Name = "lblPositionOwnerGroup"
        Me.lblPositionOwnerGroup.Size = New System.Drawing.Size(200, 21)
        Me.lblPositionOwnerGroup.TabIndex = 23
        Me.lblPositionOwnerGroup.Text = "Position Owner Group"
        '
        'SignatureView1
        '
        Me.SignatureView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SignatureView1.ApproveType = ValleRo.BxConst.ApproveTypes.VERIFICATION
        Me.SignatureView1.BackColor = System.Drawing.SystemColors.Window
        Me.SignatureView1.BxCaption = "Approvals"
        Me.SignatureView1.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Normal
        Me.SignatureView1.BxDataSource = Nothing
        Me.SignatureView1.BxElectronicSignatureClientEmbedder = Nothing
        Me.SignatureView1.BxElectronicSignatureTarget = CType((-1), ValleRo.BxConst.QSignatureTargets)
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
        Me.SignatureView1.Location = New System.Drawing.Point(0, 841)
        Me.SignatureView1.Name = "SignatureView1"
        Me.SignatureView1.SignatureParent = ValleRo.BxConst.QSignatureTargets.POSCODE
        Me.SignatureView1.Size = New System.Drawing.Size(604, 120)
        Me.SignatureView1.TabIndex = 57
        '
        'PosView
        '
        Me.AutoScroll = True
        Me.BxCaption = "Position"
        Me.BxDataSource = Me.PosViewData1
        Me.BxHelpURL = "WordDocuments\positionpropertywindowfields.htm"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.chkCheckedOut)
        Me.Controls.Add(Me.lblCheckedOut)
        Me.Controls.Add(Me.butAccessibility)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Controls.Add(Me.lblAccessibility)
        Me.Controls.Add(Me.cboPositionOwnerGroup)
        Me.Controls.Add(Me.lblPositionOwnerGroup)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.lblApproved)
        Me.Controls.Add(Me.lblSignStatus)
        Me.Controls.Add(Me.cboSignStatus)
        Me.Controls.Add(Me.cboPositionOwnerPerson)
        Me.Controls.Add(Me.lblPositionOwnerPerson)
        Me.Controls.Add(Me.SignatureView1)
        Me.Controls.Add(Me.chkActivePos)
        Me.Controls.Add(Me.lblActivePos)
        Me.Controls.Add(Me.chkFreeCheck5)
        Me.Controls.Add(Me.lblFreeCheck5)
        Me.Controls.Add(Me.chkFreeCheck4)
        Me.Controls.Add(Me.lblFreeCheck4)
        Me.Controls.Add(Me.chkFreeCheck3)
        Me.Controls.Add(Me.lblFreeCheck3)
        Me.Controls.Add(Me.chkFreeCheck2)
        Me.Controls.Add(Me.lblFreeCheck2)
        Me.Controls.Add(Me.chkFreeCheck1)
        Me.Controls.Add(Me.txtFree5)
        Me.Controls.Add(Me.lblFreeCheck1)
        Me.Controls.Add(Me.lblFree5)
        Me.Controls.Add(Me.txtFree4)
        Me.Controls.Add(Me.lblFree3)
        Me.Controls.Add(Me.lblFree2)
        Me.Controls.Add(Me.lblFree1)
        Me.Controls.Add(Me.lblFree4)
        Me.Controls.Add(Me.txtFree3)
        Me.Controls.Add(Me.txtFree2)
        Me.Controls.Add(Me.txtFree1)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.butPlant)
        Me.Controls.Add(Me.lblPlant)
        Me.Controls.Add(Me.txtPlant)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblWorkNo)
        Me.Controls.Add(Me.lblProConn)
        Me.Controls.Add(Me.lblProMed)
        Me.Controls.Add(Me.cboProConn)
        Me.Controls.Add(Me.cboProMed)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.txtPosNote)
        Me.Controls.Add(Me.cboRecMod1)
        Me.Controls.Add(Me.cboRecMod2)
        Me.Controls.Add(Me.cboRecMod3)
        Me.Controls.Add(Me.txtWorkNo)
        Me.Controls.Add(Me.lblPosNote)
        Me.Controls.Add(Me.txtPosId)
        Me.Controls.Add(Me.lblPosID)
        Me.Controls.Add(Me.lblRecMod)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Name = "PosView"
        Me.Size = New System.Drawing.Size(608, 969)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
