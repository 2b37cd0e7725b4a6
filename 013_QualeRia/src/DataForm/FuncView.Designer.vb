Namespace DataForm
Partial Class FuncView
    Inherits RenmeNia.DtViewWithFilterBase

    Friend WithEvents UdTransferFunctionView1 As UDTransferFunctionView
    Private components As System.ComponentModel.IContainer

    ' Die AutoDispose-Komponentenschablone bereinigt die Komponentenliste.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            FuncViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Hinweis: Für die folgende Prozedur ist der Windows Forms-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Forms-Designer möglich.
    ' Das Bearbeiten mit dem Code-Editor kann zu Fehlern führen.
    <DebuggerStepThrough()> Private Sub InitializeComponent()

        Me.InputEntity = New FuncInputEntity
        Me.txtAbbreviation = New RenmeNia.DtImprovedTextBox
        Me.lblAbbreviation = New JalriZo.Label
        Me.txtName = New RenmeNia.DtImprovedTextBox
        Me.lblName = New JalriZo.Label
        Me.OutputEntity = New FuncOutputEntity
        Me.txtNote = New RenmeNia.DtImprovedTextBox
        Me.lblNote = New JalriZo.Label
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
        Me.txtFree4 = New RenmeNia.DtImprovedTextBox
        Me.lblFree4 = New JalriZo.Label
        Me.txtFree3 = New RenmeNia.DtImprovedTextBox
        Me.lblFree3 = New JalriZo.Label
        Me.txtFree2 = New RenmeNia.DtImprovedTextBox
        Me.lblFree2 = New JalriZo.Label
        Me.txtFree1 = New RenmeNia.DtImprovedTextBox
        Me.lblFree1 = New JalriZo.Label
        Me.txtInCalCount = New RenmeNia.DtTextBox
        Me.lblInCalCount = New JalriZo.Label
        Me.lblDtTotalCalCount = New RenmeNia.DtLabel
        Me.lblTotalCal = New JalriZo.Label
        Me.cboRepeatabilityFormula = New RenmeNia.DtComboBox
        Me.lblRepeatabilityFormula = New JalriZo.Label
        Me.FuncScaleView = New FuncScaleView
        Me.txtResetPoint = New RenmeNia.DtTextBox
        Me.lblSWResetPoint = New JalriZo.Label
        Me.lblDtDeadBand = New RenmeNia.DtLabel
        Me.lblSWDeadBand = New JalriZo.Label
        Me.txtSetPoint = New RenmeNia.DtTextBox
        Me.lblSWSetPoint = New JalriZo.Label
        Me.cboSetAction = New RenmeNia.DtComboBox
        Me.lblSetAction = New JalriZo.Label
        Me.cboPolyDegree = New RenmeNia.DtComboBox
        Me.lblPolyDegree = New JalriZo.Label
        Me.UdTransferFunctionView1 = New UDTransferFunctionView
        Me.cboTransFunc = New RenmeNia.DtComboBox
        Me.lblTransFunc = New JalriZo.Label
        Me.SupplyEntity = New FuncSupplyEntity
        Me.FuncViewData1 = New BrideLia.DataAware.FuncViewData
        Me.DocumentLinkView = New DocumentLinkView
        Me.SuspendLayout()
        '
        'InputEntity
        '
        Me.InputEntity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InputEntity.AutoScroll = True
        Me.InputEntity.BackColor = System.Drawing.SystemColors.Window
        Me.InputEntity.BxCaption = "Input"
        Me.InputEntity.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Style3D
        Me.InputEntity.BxElectronicSignatureClientEmbedder = Nothing
        Me.InputEntity.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.InputEntity.BxExternalDataValidator = Nothing
        Me.InputEntity.BxHelpURL = Nothing
        Me.InputEntity.BxParallelField = Nothing
        Me.InputEntity.BxParallelParentField = Nothing
        Me.InputEntity.BxParentControlled = False
        Me.InputEntity.BxPreviousField = Me.txtAbbreviation
        Me.InputEntity.BxSeparatorLine = False
        Me.InputEntity.BxShowCaption = True
        Me.InputEntity.BxViewID = Nothing
        Me.InputEntity.EntityRole = CType(1, ValtaRa.Constants.EntityRoles)
        Me.InputEntity.HiddenFieldServices = Nothing
        Me.InputEntity.Location = New System.Drawing.Point(0, 72)
        Me.InputEntity.Name = "InputEntity"
        Me.InputEntity.OutputCategoryEntity = CType(0, ValtaRa.Constants.Categories)
        Me.InputEntity.Quantity = CType(0, ValtaRa.Constants.Quantities)
        Me.InputEntity.ScaleInterval = 0
        Me.InputEntity.Size = New System.Drawing.Size(676, 492)
        Me.InputEntity.TabIndex = 4
        Me.InputEntity.TemplateEntityCode = 0
        '
        'txtAbbreviation
        '
        Me.txtAbbreviation.BackColor = System.Drawing.SystemColors.Window
        Me.txtAbbreviation.BxDblClickNotepad = False
        Me.txtAbbreviation.BxFieldId = "ABBREVIATION"
        Me.txtAbbreviation.BxImportant = True
        Me.txtAbbreviation.BxLabelField = Me.lblAbbreviation
        Me.txtAbbreviation.BxParallelField = Nothing
        Me.txtAbbreviation.BxParallelParentField = Nothing
        Me.txtAbbreviation.BxPreviousField = Me.txtName
        Me.txtAbbreviation.BxTableId = "FUNC"
        Me.txtAbbreviation.BxUserHidable = True
        Me.txtAbbreviation.Enabled = False
        Me.txtAbbreviation.Location = New System.Drawing.Point(208, 48)
        Me.txtAbbreviation.MaxLength = 10
        Me.txtAbbreviation.Name = "txtAbbreviation"
        Me.txtAbbreviation.ReadOnly = True
        Me.txtAbbreviation.Size = New System.Drawing.Size(88, 20)
        Me.txtAbbreviation.TabIndex = 3
        '
        'lblAbbreviation
        '
        Me.lblAbbreviation.AutoEllipsis = True
        Me.lblAbbreviation.BxParallelParentField = Me.txtAbbreviation
        Me.lblAbbreviation.BxPreviousField = Nothing
        Me.lblAbbreviation.Location = New System.Drawing.Point(8, 48)
        Me.lblAbbreviation.Name = "lblAbbreviation"
        Me.lblAbbreviation.Size = New System.Drawing.Size(200, 21)
        Me.lblAbbreviation.TabIndex = 2
        Me.lblAbbreviation.Text = "Abbreviation"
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
        Me.txtName.BxPreviousField = Nothing
        Me.txtName.BxTableId = "FUNC"
        Me.txtName.BxUserHidable = False
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(208, 24)
        Me.txtName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtName.MaxLength = 50
        Me.txtName.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(460, 20)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.BxParallelParentField = Me.txtName
        Me.lblName.BxPreviousField = Nothing
        Me.lblName.Location = New System.Drawing.Point(8, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(200, 21)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name"
        '
        'OutputEntity
        '
        Me.OutputEntity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputEntity.AutoScroll = True
        Me.OutputEntity.BackColor = System.Drawing.SystemColors.Window
        Me.OutputEntity.BxCaption = "Output"
        Me.OutputEntity.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Style3D
        Me.OutputEntity.BxElectronicSignatureClientEmbedder = Nothing
        Me.OutputEntity.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.OutputEntity.BxExternalDataValidator = Nothing
        Me.OutputEntity.BxHelpURL = Nothing
        Me.OutputEntity.BxParallelField = Nothing
        Me.OutputEntity.BxParallelParentField = Nothing
        Me.OutputEntity.BxParentControlled = False
        Me.OutputEntity.BxPreviousField = Me.InputEntity
        Me.OutputEntity.BxSeparatorLine = False
        Me.OutputEntity.BxShowCaption = True
        Me.OutputEntity.BxViewID = Nothing
        Me.OutputEntity.EntityRole = CType(2, ValtaRa.Constants.EntityRoles)
        Me.OutputEntity.HiddenFieldServices = Nothing
        Me.OutputEntity.Location = New System.Drawing.Point(0, 568)
        Me.OutputEntity.Name = "OutputEntity"
        Me.OutputEntity.OutputCategoryEntity = CType(0, ValtaRa.Constants.Categories)
        Me.OutputEntity.Quantity = CType(0, ValtaRa.Constants.Quantities)
        Me.OutputEntity.ScaleInterval = 0
        Me.OutputEntity.Size = New System.Drawing.Size(676, 492)
        Me.OutputEntity.TabIndex = 5
        Me.OutputEntity.TemplateEntityCode = 0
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
        Me.txtNote.BxPreviousField = Me.chkFreeCheck5
        Me.txtNote.BxTableId = "FUNC"
        Me.txtNote.BxUserHidable = True
        Me.txtNote.Enabled = False
        Me.txtNote.Location = New System.Drawing.Point(208, 2124)
        Me.txtNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtNote.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(460, 56)
        Me.txtNote.TabIndex = 49
        '
        'lblNote
        '
        Me.lblNote.AutoEllipsis = True
        Me.lblNote.BxParallelParentField = Me.txtNote
        Me.lblNote.BxPreviousField = Nothing
        Me.lblNote.Location = New System.Drawing.Point(8, 2124)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(200, 21)
        Me.lblNote.TabIndex = 48
        Me.lblNote.Text = "Note"
        '
        'chkFreeCheck5
        '
        Me.chkFreeCheck5.BxFieldId = "UFBOOLEAN5"
        Me.chkFreeCheck5.BxImportant = False
        Me.chkFreeCheck5.BxLabelField = Me.lblFreeCheck5
        Me.chkFreeCheck5.BxParallelField = Nothing
        Me.chkFreeCheck5.BxParallelParentField = Nothing
        Me.chkFreeCheck5.BxPreviousField = Me.chkFreeCheck3
        Me.chkFreeCheck5.BxTableId = "FUNC"
        Me.chkFreeCheck5.BxUserHidable = True
        Me.chkFreeCheck5.Enabled = False
        Me.chkFreeCheck5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck5.Location = New System.Drawing.Point(208, 2099)
        Me.chkFreeCheck5.Name = "chkFreeCheck5"
        Me.chkFreeCheck5.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck5.TabIndex = 47
        '
        'lblFreeCheck5
        '
        Me.lblFreeCheck5.AutoEllipsis = True
        Me.lblFreeCheck5.BxParallelParentField = Me.chkFreeCheck5
        Me.lblFreeCheck5.BxPreviousField = Nothing
        Me.lblFreeCheck5.Location = New System.Drawing.Point(8, 2099)
        Me.lblFreeCheck5.Name = "lblFreeCheck5"
        Me.lblFreeCheck5.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck5.TabIndex = 46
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
        Me.chkFreeCheck3.BxTableId = "FUNC"
        Me.chkFreeCheck3.BxUserHidable = True
        Me.chkFreeCheck3.Enabled = False
        Me.chkFreeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck3.Location = New System.Drawing.Point(208, 2074)
        Me.chkFreeCheck3.Name = "chkFreeCheck3"
        Me.chkFreeCheck3.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck3.TabIndex = 43
        '
        'lblFreeCheck3
        '
        Me.lblFreeCheck3.AutoEllipsis = True
        Me.lblFreeCheck3.BxParallelParentField = Me.chkFreeCheck3
        Me.lblFreeCheck3.BxPreviousField = Nothing
        Me.lblFreeCheck3.Location = New System.Drawing.Point(8, 2074)
        Me.lblFreeCheck3.Name = "lblFreeCheck3"
        Me.lblFreeCheck3.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck3.TabIndex = 42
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
        Me.chkFreeCheck4.BxTableId = "FUNC"
        Me.chkFreeCheck4.BxUserHidable = True
        Me.chkFreeCheck4.Enabled = False
        Me.chkFreeCheck4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck4.Location = New System.Drawing.Point(512, 2074)
        Me.chkFreeCheck4.Name = "chkFreeCheck4"
        Me.chkFreeCheck4.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck4.TabIndex = 45
        '
        'lblFreeCheck4
        '
        Me.lblFreeCheck4.AutoEllipsis = True
        Me.lblFreeCheck4.BxParallelParentField = Me.chkFreeCheck4
        Me.lblFreeCheck4.BxPreviousField = Nothing
        Me.lblFreeCheck4.Location = New System.Drawing.Point(304, 2074)
        Me.lblFreeCheck4.Name = "lblFreeCheck4"
        Me.lblFreeCheck4.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck4.TabIndex = 44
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
        Me.chkFreeCheck1.BxTableId = "FUNC"
        Me.chkFreeCheck1.BxUserHidable = True
        Me.chkFreeCheck1.Enabled = False
        Me.chkFreeCheck1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck1.Location = New System.Drawing.Point(208, 2049)
        Me.chkFreeCheck1.Name = "chkFreeCheck1"
        Me.chkFreeCheck1.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck1.TabIndex = 39
        '
        'lblFreeCheck1
        '
        Me.lblFreeCheck1.AutoEllipsis = True
        Me.lblFreeCheck1.BxParallelParentField = Me.chkFreeCheck1
        Me.lblFreeCheck1.BxPreviousField = Nothing
        Me.lblFreeCheck1.Location = New System.Drawing.Point(8, 2049)
        Me.lblFreeCheck1.Name = "lblFreeCheck1"
        Me.lblFreeCheck1.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck1.TabIndex = 38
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
        Me.chkFreeCheck2.BxTableId = "FUNC"
        Me.chkFreeCheck2.BxUserHidable = True
        Me.chkFreeCheck2.Enabled = False
        Me.chkFreeCheck2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFreeCheck2.Location = New System.Drawing.Point(512, 2049)
        Me.chkFreeCheck2.Name = "chkFreeCheck2"
        Me.chkFreeCheck2.Size = New System.Drawing.Size(24, 21)
        Me.chkFreeCheck2.TabIndex = 41
        '
        'lblFreeCheck2
        '
        Me.lblFreeCheck2.AutoEllipsis = True
        Me.lblFreeCheck2.BxParallelParentField = Me.chkFreeCheck2
        Me.lblFreeCheck2.BxPreviousField = Nothing
        Me.lblFreeCheck2.Location = New System.Drawing.Point(304, 2049)
        Me.lblFreeCheck2.Name = "lblFreeCheck2"
        Me.lblFreeCheck2.Size = New System.Drawing.Size(200, 21)
        Me.lblFreeCheck2.TabIndex = 40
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
        Me.txtFree5.BxTableId = "FUNC"
        Me.txtFree5.BxUserHidable = True
        Me.txtFree5.Enabled = False
        Me.txtFree5.Location = New System.Drawing.Point(208, 2025)
        Me.txtFree5.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree5.MaxLength = 254
        Me.txtFree5.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(460, 20)
        Me.txtFree5.TabIndex = 37
        '
        'lblFree5
        '
        Me.lblFree5.AutoEllipsis = True
        Me.lblFree5.BxParallelParentField = Me.txtFree5
        Me.lblFree5.BxPreviousField = Nothing
        Me.lblFree5.Location = New System.Drawing.Point(8, 2025)
        Me.lblFree5.Name = "lblFree5"
        Me.lblFree5.Size = New System.Drawing.Size(200, 21)
        Me.lblFree5.TabIndex = 36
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
        Me.txtFree4.BxTableId = "FUNC"
        Me.txtFree4.BxUserHidable = True
        Me.txtFree4.Enabled = False
        Me.txtFree4.Location = New System.Drawing.Point(208, 2001)
        Me.txtFree4.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree4.MaxLength = 254
        Me.txtFree4.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(460, 20)
        Me.txtFree4.TabIndex = 35
        '
        'lblFree4
        '
        Me.lblFree4.AutoEllipsis = True
        Me.lblFree4.BxParallelParentField = Me.txtFree4
        Me.lblFree4.BxPreviousField = Nothing
        Me.lblFree4.Location = New System.Drawing.Point(8, 2001)
        Me.lblFree4.Name = "lblFree4"
        Me.lblFree4.Size = New System.Drawing.Size(200, 21)
        Me.lblFree4.TabIndex = 34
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
        Me.txtFree3.BxTableId = "FUNC"
        Me.txtFree3.BxUserHidable = True
        Me.txtFree3.Enabled = False
        Me.txtFree3.Location = New System.Drawing.Point(208, 1977)
        Me.txtFree3.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree3.MaxLength = 254
        Me.txtFree3.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(460, 20)
        Me.txtFree3.TabIndex = 33
        '
        'lblFree3
        '
        Me.lblFree3.AutoEllipsis = True
        Me.lblFree3.BxParallelParentField = Me.txtFree3
        Me.lblFree3.BxPreviousField = Nothing
        Me.lblFree3.Location = New System.Drawing.Point(8, 1977)
        Me.lblFree3.Name = "lblFree3"
        Me.lblFree3.Size = New System.Drawing.Size(200, 21)
        Me.lblFree3.TabIndex = 32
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
        Me.txtFree2.BxTableId = "FUNC"
        Me.txtFree2.BxUserHidable = True
        Me.txtFree2.Enabled = False
        Me.txtFree2.Location = New System.Drawing.Point(208, 1953)
        Me.txtFree2.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree2.MaxLength = 254
        Me.txtFree2.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(460, 20)
        Me.txtFree2.TabIndex = 31
        '
        'lblFree2
        '
        Me.lblFree2.AutoEllipsis = True
        Me.lblFree2.BxParallelParentField = Me.txtFree2
        Me.lblFree2.BxPreviousField = Nothing
        Me.lblFree2.Location = New System.Drawing.Point(8, 1953)
        Me.lblFree2.Name = "lblFree2"
        Me.lblFree2.Size = New System.Drawing.Size(200, 21)
        Me.lblFree2.TabIndex = 30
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
        Me.txtFree1.BxPreviousField = Me.txtInCalCount
        Me.txtFree1.BxTableId = "FUNC"
        Me.txtFree1.BxUserHidable = True
        Me.txtFree1.Enabled = False
        Me.txtFree1.Location = New System.Drawing.Point(208, 1929)
        Me.txtFree1.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFree1.MaxLength = 254
        Me.txtFree1.MinimumSize = New System.Drawing.Size(460, 0)
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(460, 20)
        Me.txtFree1.TabIndex = 29
        '
        'lblFree1
        '
        Me.lblFree1.AutoEllipsis = True
        Me.lblFree1.BxParallelParentField = Me.txtFree1
        Me.lblFree1.BxPreviousField = Nothing
        Me.lblFree1.Location = New System.Drawing.Point(8, 1929)
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Size = New System.Drawing.Size(200, 21)
        Me.lblFree1.TabIndex = 28
        Me.lblFree1.Text = "Free Field 1"
        '
        'txtInCalCount
        '
        Me.txtInCalCount.BackColor = System.Drawing.SystemColors.Window
        Me.txtInCalCount.BxDblClickNotepad = False
        Me.txtInCalCount.BxFieldId = "INITCCNT"
        Me.txtInCalCount.BxImportant = False
        Me.txtInCalCount.BxLabelField = Me.lblInCalCount
        Me.txtInCalCount.BxParallelField = Me.lblDtTotalCalCount
        Me.txtInCalCount.BxParallelParentField = Nothing
        Me.txtInCalCount.BxPreviousField = Me.cboRepeatabilityFormula
        Me.txtInCalCount.BxTableId = "FUNC"
        Me.txtInCalCount.BxUserHidable = False
        Me.txtInCalCount.Enabled = False
        Me.txtInCalCount.Location = New System.Drawing.Point(208, 1905)
        Me.txtInCalCount.Name = "txtInCalCount"
        Me.txtInCalCount.ReadOnly = True
        Me.txtInCalCount.Size = New System.Drawing.Size(88, 20)
        Me.txtInCalCount.TabIndex = 25
        '
        'lblInCalCount
        '
        Me.lblInCalCount.AutoEllipsis = True
        Me.lblInCalCount.BxParallelParentField = Me.txtInCalCount
        Me.lblInCalCount.BxPreviousField = Nothing
        Me.lblInCalCount.Location = New System.Drawing.Point(8, 1905)
        Me.lblInCalCount.Name = "lblInCalCount"
        Me.lblInCalCount.Size = New System.Drawing.Size(200, 21)
        Me.lblInCalCount.TabIndex = 24
        Me.lblInCalCount.Text = "Initial Calibration Count"
        '
        'lblDtTotalCalCount
        '
        Me.lblDtTotalCalCount.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtTotalCalCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtTotalCalCount.BxFieldId = "CALCNT"
        Me.lblDtTotalCalCount.BxLabelField = Me.lblTotalCal
        Me.lblDtTotalCalCount.BxParallelField = Nothing
        Me.lblDtTotalCalCount.BxParallelParentField = Me.txtInCalCount
        Me.lblDtTotalCalCount.BxPreviousField = Nothing
        Me.lblDtTotalCalCount.BxTableId = "FUNC"
        Me.lblDtTotalCalCount.Enabled = False
        Me.lblDtTotalCalCount.Location = New System.Drawing.Point(512, 1905)
        Me.lblDtTotalCalCount.Multiline = True
        Me.lblDtTotalCalCount.Name = "lblDtTotalCalCount"
        Me.lblDtTotalCalCount.ReadOnly = True
        Me.lblDtTotalCalCount.Size = New System.Drawing.Size(156, 21)
        Me.lblDtTotalCalCount.TabIndex = 27
        Me.lblDtTotalCalCount.WordWrap = False
        '
        'lblTotalCal
        '
        Me.lblTotalCal.AutoEllipsis = True
        Me.lblTotalCal.BxParallelParentField = Me.lblDtTotalCalCount
        Me.lblTotalCal.BxPreviousField = Nothing
        Me.lblTotalCal.Location = New System.Drawing.Point(304, 1905)
        Me.lblTotalCal.Name = "lblTotalCal"
        Me.lblTotalCal.Size = New System.Drawing.Size(200, 21)
        Me.lblTotalCal.TabIndex = 26
        Me.lblTotalCal.Text = "Total Calibrations"
        '
        'cboRepeatabilityFormula
        '
        Me.cboRepeatabilityFormula.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRepeatabilityFormula.BackColor = System.Drawing.SystemColors.Window
        Me.cboRepeatabilityFormula.BxEditable = False
        Me.cboRepeatabilityFormula.BxFieldId = "REPEATABILITYFORMULACODE"
        Me.cboRepeatabilityFormula.BxImportant = False
        Me.cboRepeatabilityFormula.BxItemAddNew = False
        Me.cboRepeatabilityFormula.BxItemInFilterMode = False
        Me.cboRepeatabilityFormula.BxItemNothing = False
        Me.cboRepeatabilityFormula.BxLabelField = Me.lblRepeatabilityFormula
        Me.cboRepeatabilityFormula.BxListSource = Nothing
        Me.cboRepeatabilityFormula.BxParallelField = Nothing
        Me.cboRepeatabilityFormula.BxParallelParentField = Nothing
        Me.cboRepeatabilityFormula.BxPreviousField = Me.FuncScaleView
        Me.cboRepeatabilityFormula.BxTableId = "FUNC"
        Me.cboRepeatabilityFormula.BxUserHidable = True
        Me.cboRepeatabilityFormula.DiscardUpdate = False
        Me.cboRepeatabilityFormula.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRepeatabilityFormula.Enabled = False
        Me.cboRepeatabilityFormula.Location = New System.Drawing.Point(208, 1880)
        Me.cboRepeatabilityFormula.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboRepeatabilityFormula.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboRepeatabilityFormula.Name = "cboRepeatabilityFormula"
        Me.cboRepeatabilityFormula.Size = New System.Drawing.Size(460, 21)
        Me.cboRepeatabilityFormula.TabIndex = 23
        '
        'lblRepeatabilityFormula
        '
        Me.lblRepeatabilityFormula.AutoEllipsis = True
        Me.lblRepeatabilityFormula.BxParallelParentField = Me.cboRepeatabilityFormula
        Me.lblRepeatabilityFormula.BxPreviousField = Nothing
        Me.lblRepeatabilityFormula.Location = New System.Drawing.Point(8, 1880)
        Me.lblRepeatabilityFormula.Name = "lblRepeatabilityFormula"
        Me.lblRepeatabilityFormula.Size = New System.Drawing.Size(200, 21)
        Me.lblRepeatabilityFormula.TabIndex = 22
        Me.lblRepeatabilityFormula.Text = "Repeatability Formula"
        '
        'FuncScaleView
        '
        Me.FuncScaleView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FuncScaleView.AutoScroll = True
        Me.FuncScaleView.BackColor = System.Drawing.SystemColors.Window
        Me.FuncScaleView.BxCaption = "Partial Weighing Ranges"
        Me.FuncScaleView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Style3D
        Me.FuncScaleView.BxDataSource = Nothing
        Me.FuncScaleView.BxElectronicSignatureClientEmbedder = Nothing
        Me.FuncScaleView.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.FuncScaleView.BxExternalDataValidator = Nothing
        Me.FuncScaleView.BxHelpURL = Nothing
        Me.FuncScaleView.BxParallelField = Nothing
        Me.FuncScaleView.BxParallelParentField = Nothing
        Me.FuncScaleView.BxParentControlled = False
        Me.FuncScaleView.BxPreviousField = Me.txtResetPoint
        Me.FuncScaleView.BxSeparatorLine = False
        Me.FuncScaleView.BxShowCaption = True
        Me.FuncScaleView.BxViewID = Nothing
        Me.FuncScaleView.HiddenFieldServices = Nothing
        Me.FuncScaleView.Location = New System.Drawing.Point(0, 1534)
        Me.FuncScaleView.Name = "FuncScaleView"
        Me.FuncScaleView.Size = New System.Drawing.Size(676, 342)
        Me.FuncScaleView.TabIndex = 21
        Me.FuncScaleView.TemplateFuncScaleCode = 0
        Me.FuncScaleView.ViewVisible = False
        '
        'txtResetPoint
        '
        Me.txtResetPoint.BackColor = System.Drawing.SystemColors.Window
        Me.txtResetPoint.BxDblClickNotepad = False
        Me.txtResetPoint.BxFieldId = "SWRESETPOINT"
        Me.txtResetPoint.BxImportant = True
        Me.txtResetPoint.BxLabelField = Me.lblSWResetPoint
        Me.txtResetPoint.BxParallelField = Me.lblDtDeadBand
        Me.txtResetPoint.BxParallelParentField = Nothing
        Me.txtResetPoint.BxPreviousField = Me.txtSetPoint
        Me.txtResetPoint.BxTableId = "FUNC"
        Me.txtResetPoint.BxUserHidable = False
        Me.txtResetPoint.Enabled = False
        Me.txtResetPoint.Location = New System.Drawing.Point(208, 1510)
        Me.txtResetPoint.Name = "txtResetPoint"
        Me.txtResetPoint.ReadOnly = True
        Me.txtResetPoint.Size = New System.Drawing.Size(88, 20)
        Me.txtResetPoint.TabIndex = 18
        '
        'lblSWResetPoint
        '
        Me.lblSWResetPoint.AutoEllipsis = True
        Me.lblSWResetPoint.BxParallelParentField = Me.txtResetPoint
        Me.lblSWResetPoint.BxPreviousField = Nothing
        Me.lblSWResetPoint.Location = New System.Drawing.Point(8, 1510)
        Me.lblSWResetPoint.Name = "lblSWResetPoint"
        Me.lblSWResetPoint.Size = New System.Drawing.Size(200, 21)
        Me.lblSWResetPoint.TabIndex = 17
        Me.lblSWResetPoint.Text = "Reset Point"
        '
        'lblDtDeadBand
        '
        Me.lblDtDeadBand.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtDeadBand.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtDeadBand.BxFieldId = "SWDEADBAND"
        Me.lblDtDeadBand.BxLabelField = Me.lblSWDeadBand
        Me.lblDtDeadBand.BxParallelField = Nothing
        Me.lblDtDeadBand.BxParallelParentField = Me.txtResetPoint
        Me.lblDtDeadBand.BxPreviousField = Nothing
        Me.lblDtDeadBand.BxTableId = "FUNC"
        Me.lblDtDeadBand.Enabled = False
        Me.lblDtDeadBand.Location = New System.Drawing.Point(512, 1510)
        Me.lblDtDeadBand.Multiline = True
        Me.lblDtDeadBand.Name = "lblDtDeadBand"
        Me.lblDtDeadBand.ReadOnly = True
        Me.lblDtDeadBand.Size = New System.Drawing.Size(88, 21)
        Me.lblDtDeadBand.TabIndex = 20
        Me.lblDtDeadBand.WordWrap = False
        '
        'lblSWDeadBand
        '
        Me.lblSWDeadBand.AutoEllipsis = True
        Me.lblSWDeadBand.BxParallelParentField = Me.lblDtDeadBand
        Me.lblSWDeadBand.BxPreviousField = Nothing
        Me.lblSWDeadBand.Location = New System.Drawing.Point(304, 1510)
        Me.lblSWDeadBand.Name = "lblSWDeadBand"
        Me.lblSWDeadBand.Size = New System.Drawing.Size(200, 21)
        Me.lblSWDeadBand.TabIndex = 19
        Me.lblSWDeadBand.Text = "Dead Band"
        '
        'txtSetPoint
        '
        Me.txtSetPoint.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetPoint.BxDblClickNotepad = False
        Me.txtSetPoint.BxFieldId = "SWSETPOINT"
        Me.txtSetPoint.BxImportant = True
        Me.txtSetPoint.BxLabelField = Me.lblSWSetPoint
        Me.txtSetPoint.BxParallelField = Nothing
        Me.txtSetPoint.BxParallelParentField = Nothing
        Me.txtSetPoint.BxPreviousField = Me.cboSetAction
        Me.txtSetPoint.BxTableId = "FUNC"
        Me.txtSetPoint.BxUserHidable = False
        Me.txtSetPoint.Enabled = False
        Me.txtSetPoint.Location = New System.Drawing.Point(208, 1486)
        Me.txtSetPoint.Name = "txtSetPoint"
        Me.txtSetPoint.ReadOnly = True
        Me.txtSetPoint.Size = New System.Drawing.Size(88, 20)
        Me.txtSetPoint.TabIndex = 16
        '
        'lblSWSetPoint
        '
        Me.lblSWSetPoint.AutoEllipsis = True
        Me.lblSWSetPoint.BxParallelParentField = Me.txtSetPoint
        Me.lblSWSetPoint.BxPreviousField = Nothing
        Me.lblSWSetPoint.Location = New System.Drawing.Point(8, 1486)
        Me.lblSWSetPoint.Name = "lblSWSetPoint"
        Me.lblSWSetPoint.Size = New System.Drawing.Size(200, 21)
        Me.lblSWSetPoint.TabIndex = 15
        Me.lblSWSetPoint.Text = "Set Point"
        '
        'cboSetAction
        '
        Me.cboSetAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSetAction.BackColor = System.Drawing.SystemColors.Window
        Me.cboSetAction.BxEditable = False
        Me.cboSetAction.BxFieldId = "SWSETACTION"
        Me.cboSetAction.BxImportant = True
        Me.cboSetAction.BxItemAddNew = False
        Me.cboSetAction.BxItemInFilterMode = False
        Me.cboSetAction.BxItemNothing = False
        Me.cboSetAction.BxLabelField = Me.lblSetAction
        Me.cboSetAction.BxListSource = Nothing
        Me.cboSetAction.BxParallelField = Nothing
        Me.cboSetAction.BxParallelParentField = Nothing
        Me.cboSetAction.BxPreviousField = Me.cboPolyDegree
        Me.cboSetAction.BxTableId = "FUNC"
        Me.cboSetAction.BxUserHidable = False
        Me.cboSetAction.DiscardUpdate = False
        Me.cboSetAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSetAction.Enabled = False
        Me.cboSetAction.Location = New System.Drawing.Point(208, 1436)
        Me.cboSetAction.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboSetAction.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboSetAction.Name = "cboSetAction"
        Me.cboSetAction.Size = New System.Drawing.Size(460, 21)
        Me.cboSetAction.TabIndex = 14
        '
        'lblSetAction
        '
        Me.lblSetAction.AutoEllipsis = True
        Me.lblSetAction.BxParallelParentField = Me.cboSetAction
        Me.lblSetAction.BxPreviousField = Nothing
        Me.lblSetAction.Location = New System.Drawing.Point(8, 1436)
        Me.lblSetAction.Name = "lblSetAction"
        Me.lblSetAction.Size = New System.Drawing.Size(200, 21)
        Me.lblSetAction.TabIndex = 13
        Me.lblSetAction.Text = "Set Action"
        '
        'cboPolyDegree
        '
        Me.cboPolyDegree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPolyDegree.BackColor = System.Drawing.SystemColors.Window
        Me.cboPolyDegree.BxEditable = False
        Me.cboPolyDegree.BxFieldId = "POLYDEGREECODE"
        Me.cboPolyDegree.BxImportant = False
        Me.cboPolyDegree.BxItemAddNew = False
        Me.cboPolyDegree.BxItemInFilterMode = False
        Me.cboPolyDegree.BxItemNothing = False
        Me.cboPolyDegree.BxLabelField = Me.lblPolyDegree
        Me.cboPolyDegree.BxListSource = Nothing
        Me.cboPolyDegree.BxParallelField = Nothing
        Me.cboPolyDegree.BxParallelParentField = Nothing
        Me.cboPolyDegree.BxPreviousField = Me.UdTransferFunctionView1
        Me.cboPolyDegree.BxTableId = "FUNC"
        Me.cboPolyDegree.BxUserHidable = False
        Me.cboPolyDegree.DiscardUpdate = False
        Me.cboPolyDegree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPolyDegree.Enabled = False
        Me.cboPolyDegree.Location = New System.Drawing.Point(208, 1411)
        Me.cboPolyDegree.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboPolyDegree.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboPolyDegree.Name = "cboPolyDegree"
        Me.cboPolyDegree.Size = New System.Drawing.Size(460, 21)
        Me.cboPolyDegree.TabIndex = 10
        Me.cboPolyDegree.Visible = False
        '
        'lblPolyDegree
        '
        Me.lblPolyDegree.AutoEllipsis = True
        Me.lblPolyDegree.BxParallelParentField = Me.cboPolyDegree
        Me.lblPolyDegree.BxPreviousField = Nothing
        Me.lblPolyDegree.Location = New System.Drawing.Point(8, 1411)
        Me.lblPolyDegree.Name = "lblPolyDegree"
        Me.lblPolyDegree.Size = New System.Drawing.Size(200, 21)
        Me.lblPolyDegree.TabIndex = 9
        Me.lblPolyDegree.Text = "Poly Degree"
        Me.lblPolyDegree.Visible = False
        '
        'UdTransferFunctionView1
        '
        Me.UdTransferFunctionView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UdTransferFunctionView1.AutoScroll = True
        Me.UdTransferFunctionView1.BackColor = System.Drawing.SystemColors.Window
        Me.UdTransferFunctionView1.BxCaption = "User Defined Transfer Function"
        Me.UdTransferFunctionView1.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Style3D
        Me.UdTransferFunctionView1.BxDataSource = Nothing
        Me.UdTransferFunctionView1.BxElectronicSignatureClientEmbedder = Nothing
        Me.UdTransferFunctionView1.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.UdTransferFunctionView1.BxExternalDataValidator = Nothing
        Me.UdTransferFunctionView1.BxHelpURL = Nothing
        Me.UdTransferFunctionView1.BxParallelField = Nothing
        Me.UdTransferFunctionView1.BxParallelParentField = Nothing
        Me.UdTransferFunctionView1.BxParentControlled = False
        Me.UdTransferFunctionView1.BxPreviousField = Me.cboTransFunc
        Me.UdTransferFunctionView1.BxSeparatorLine = False
        Me.UdTransferFunctionView1.BxShowCaption = True
        Me.UdTransferFunctionView1.BxViewID = Nothing
        Me.UdTransferFunctionView1.FunctionCore = Nothing
        Me.UdTransferFunctionView1.HiddenFieldServices = Nothing
        Me.UdTransferFunctionView1.Location = New System.Drawing.Point(0, 1167)
        Me.UdTransferFunctionView1.MaximumSize = New System.Drawing.Size(676, 0)
        Me.UdTransferFunctionView1.MinimumSize = New System.Drawing.Size(676, 0)
        Me.UdTransferFunctionView1.Name = "UdTransferFunctionView1"
        Me.UdTransferFunctionView1.Padding = New System.Windows.Forms.Padding(12, 48, 4, 32)
        Me.UdTransferFunctionView1.Size = New System.Drawing.Size(676, 240)
        Me.UdTransferFunctionView1.spanUnitInput = Nothing
        Me.UdTransferFunctionView1.spanUnitOutput = Nothing
        Me.UdTransferFunctionView1.TabIndex = 9
        '
        'cboTransFunc
        '
        Me.cboTransFunc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTransFunc.BackColor = System.Drawing.SystemColors.Window
        Me.cboTransFunc.BxEditable = False
        Me.cboTransFunc.BxFieldId = "TRANSFCODE"
        Me.cboTransFunc.BxImportant = True
        Me.cboTransFunc.BxItemAddNew = False
        Me.cboTransFunc.BxItemInFilterMode = False
        Me.cboTransFunc.BxItemNothing = False
        Me.cboTransFunc.BxLabelField = Me.lblTransFunc
        Me.cboTransFunc.BxListSource = Nothing
        Me.cboTransFunc.BxParallelField = Nothing
        Me.cboTransFunc.BxParallelParentField = Nothing
        Me.cboTransFunc.BxPreviousField = Me.SupplyEntity
        Me.cboTransFunc.BxTableId = "FUNC"
        Me.cboTransFunc.BxUserHidable = False
        Me.cboTransFunc.DiscardUpdate = False
        Me.cboTransFunc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTransFunc.Enabled = False
        Me.cboTransFunc.Location = New System.Drawing.Point(208, 1142)
        Me.cboTransFunc.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboTransFunc.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboTransFunc.Name = "cboTransFunc"
        Me.cboTransFunc.Size = New System.Drawing.Size(460, 21)
        Me.cboTransFunc.TabIndex = 8
        '
        'lblTransFunc
        '
        Me.lblTransFunc.AutoEllipsis = True
        Me.lblTransFunc.BxParallelParentField = Me.cboTransFunc
        Me.lblTransFunc.BxPreviousField = Nothing
        Me.lblTransFunc.Location = New System.Drawing.Point(8, 1142)
        Me.lblTransFunc.Name = "lblTransFunc"
        Me.lblTransFunc.Size = New System.Drawing.Size(200, 21)
        Me.lblTransFunc.TabIndex = 7
        Me.lblTransFunc.Text = "Transfer Function"
        '
        'SupplyEntity
        '
        Me.SupplyEntity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SupplyEntity.AutoScroll = True
        Me.SupplyEntity.BackColor = System.Drawing.SystemColors.Window
        Me.SupplyEntity.BxCaption = "Sensor Supply"
        Me.SupplyEntity.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Style3D
        Me.SupplyEntity.BxDataSource = Nothing
        Me.SupplyEntity.BxElectronicSignatureClientEmbedder = Nothing
        Me.SupplyEntity.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.SupplyEntity.BxExternalDataValidator = Nothing
        Me.SupplyEntity.BxHelpURL = Nothing
        Me.SupplyEntity.BxParallelField = Nothing
        Me.SupplyEntity.BxParallelParentField = Nothing
        Me.SupplyEntity.BxParentControlled = False
        Me.SupplyEntity.BxPreviousField = Me.OutputEntity
        Me.SupplyEntity.BxSeparatorLine = False
        Me.SupplyEntity.BxShowCaption = True
        Me.SupplyEntity.BxViewID = Nothing
        Me.SupplyEntity.EntityRole = CType(10, ValtaRa.Constants.EntityRoles)
        Me.SupplyEntity.HiddenFieldServices = Nothing
        Me.SupplyEntity.Location = New System.Drawing.Point(0, 1064)
        Me.SupplyEntity.Name = "SupplyEntity"
        Me.SupplyEntity.Quantity = CType(0, ValtaRa.Constants.Quantities)
        Me.SupplyEntity.Size = New System.Drawing.Size(676, 74)
        Me.SupplyEntity.TabIndex = 6
        Me.SupplyEntity.TemplateEntityCode = 0
        '
        'FuncViewData1
        '
        Me.FuncViewData1.RenleRo = Nothing
        Me.FuncViewData1.FuncObj = Nothing
        Me.FuncViewData1.FuncTemplate = False
        Me.FuncViewData1.FuncTemplateCode = -20
        Me.FuncViewData1.IsScale = False
        Me.FuncViewData1.OwnerObj = Nothing
        Me.FuncViewData1.Session = Nothing
        Me.FuncViewData1.SourceDataChangedTimeStamp = New Date(2005, 1, 5, 10, 40, 17, 305)
        Me.FuncViewData1.Wizarded = False
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Style3D
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Me.txtNote
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.forceUpdateFromSource = False
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 2184)
        Me.DocumentLinkView.MinimumSize = New System.Drawing.Size(676, 0)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = CType(0, ValtaRa.Constants.ParentTypes)
        Me.DocumentLinkView.Size = New System.Drawing.Size(676, 134)
        Me.DocumentLinkView.TabIndex = 50
        '
        'FuncView
        '
        Me.AutoScroll = True
        Me.BxCaption = "Function"
        Me.BxDataSource = Me.FuncViewData1
        Me.BxHelpURL = "WordDocuments\functionpropertywindowfields.htm"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.UdTransferFunctionView1)
        Me.Controls.Add(Me.cboRepeatabilityFormula)
        Me.Controls.Add(Me.lblDtDeadBand)
        Me.Controls.Add(Me.chkFreeCheck5)
        Me.Controls.Add(Me.chkFreeCheck4)
        Me.Controls.Add(Me.chkFreeCheck3)
        Me.Controls.Add(Me.chkFreeCheck2)
        Me.Controls.Add(Me.chkFreeCheck1)
        Me.Controls.Add(Me.txtFree5)
        Me.Controls.Add(Me.lblRepeatabilityFormula)
        Me.Controls.Add(Me.lblFreeCheck5)
        Me.Controls.Add(Me.lblFreeCheck4)
        Me.Controls.Add(Me.lblFreeCheck3)
        Me.Controls.Add(Me.lblFreeCheck2)
        Me.Controls.Add(Me.lblFreeCheck1)
        Me.Controls.Add(Me.lblFree5)
        Me.Controls.Add(Me.txtFree4)
        Me.Controls.Add(Me.lblFree4)
        Me.Controls.Add(Me.txtFree3)
        Me.Controls.Add(Me.lblFree3)
        Me.Controls.Add(Me.txtFree2)
        Me.Controls.Add(Me.lblFree2)
        Me.Controls.Add(Me.txtFree1)
        Me.Controls.Add(Me.lblFree1)
        Me.Controls.Add(Me.cboPolyDegree)
        Me.Controls.Add(Me.lblDtTotalCalCount)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.cboSetAction)
        Me.Controls.Add(Me.txtAbbreviation)
        Me.Controls.Add(Me.lblPolyDegree)
        Me.Controls.Add(Me.lblSetAction)
        Me.Controls.Add(Me.lblAbbreviation)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblSWDeadBand)
        Me.Controls.Add(Me.lblSWResetPoint)
        Me.Controls.Add(Me.txtResetPoint)
        Me.Controls.Add(Me.lblSWSetPoint)
        Me.Controls.Add(Me.txtSetPoint)
        Me.Controls.Add(Me.cboTransFunc)
        Me.Controls.Add(Me.FuncScaleView)
        Me.Controls.Add(Me.SupplyEntity)
        Me.Controls.Add(Me.OutputEntity)
        Me.Controls.Add(Me.InputEntity)
        Me.Controls.Add(Me.lblTransFunc)
        Me.Controls.Add(Me.lblTotalCal)
        Me.Controls.Add(Me.txtInCalCount)
        Me.Controls.Add(Me.lblInCalCount)
        Me.Name = "FuncView"
        Me.Padding = New System.Windows.Forms.Padding(0, 16, 0, 0)
        Me.Size = New System.Drawing.Size(676, 2326)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents lblTotalCal As JalriZo.Label
    Protected WithEvents txtInCalCount As RenmeNia.DtTextBox
    Protected WithEvents lblInCalCount As JalriZo.Label
    Friend WithEvents FuncViewData1 As BrideLia.DataAware.FuncViewData
    Friend WithEvents InputEntity As FuncInputEntity
    Friend WithEvents OutputEntity As FuncOutputEntity
    Friend WithEvents SupplyEntity As FuncSupplyEntity
    Protected WithEvents cboTransFunc As RenmeNia.DtComboBox
    Protected WithEvents lblTransFunc As JalriZo.Label
    Protected WithEvents lblSWSetPoint As JalriZo.Label
    Protected WithEvents txtSetPoint As RenmeNia.DtTextBox
    Protected WithEvents lblSWResetPoint As JalriZo.Label
    Protected WithEvents txtResetPoint As RenmeNia.DtTextBox
    Protected WithEvents lblSWDeadBand As JalriZo.Label
    Protected WithEvents txtAbbreviation As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblAbbreviation As JalriZo.Label
    Protected WithEvents txtName As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblName As JalriZo.Label
    Protected WithEvents cboSetAction As RenmeNia.DtComboBox
    Protected WithEvents lblSetAction As JalriZo.Label
    Protected WithEvents txtNote As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblNote As JalriZo.Label
    Protected WithEvents DocumentLinkView As DocumentLinkView
    Protected WithEvents lblDtTotalCalCount As RenmeNia.DtLabel
    Protected WithEvents cboPolyDegree As RenmeNia.DtComboBox
    Protected WithEvents lblPolyDegree As JalriZo.Label
    Protected WithEvents chkFreeCheck5 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck5 As JalriZo.Label
    Protected WithEvents chkFreeCheck4 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck4 As JalriZo.Label
    Protected WithEvents chkFreeCheck3 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck3 As JalriZo.Label
    Protected WithEvents chkFreeCheck2 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck2 As JalriZo.Label
    Protected WithEvents chkFreeCheck1 As RenmeNia.DtCheckBox
    Protected WithEvents lblFreeCheck1 As JalriZo.Label
    Protected WithEvents txtFree5 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblFree5 As JalriZo.Label
    Protected WithEvents txtFree4 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblFree4 As JalriZo.Label
    Protected WithEvents txtFree3 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblFree3 As JalriZo.Label
    Protected WithEvents txtFree2 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblFree2 As JalriZo.Label
    Protected WithEvents txtFree1 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblFree1 As JalriZo.Label
    Protected WithEvents lblDtDeadBand As RenmeNia.DtLabel
    Protected WithEvents lblRepeatabilityFormula As JalriZo.Label
    Protected WithEvents cboRepeatabilityFormula As RenmeNia.DtComboBox
    Friend WithEvents FuncScaleView As FuncScaleView
End Class
End Namespace
