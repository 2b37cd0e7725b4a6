Namespace DataForm

Partial Public Class ModelView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            ModelViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Riquired by the windows Forms Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ModelViewData1 As BrideLia.DataAware.ModelViewData
    Protected WithEvents lblManufacturer As JalriZo.Label
    Protected WithEvents lblModelId As JalriZo.Label
    Protected WithEvents lblOpTemp As JalriZo.Label
    Protected WithEvents lblProcessTemp As JalriZo.Label
    Protected WithEvents lblWeight As JalriZo.Label
    Protected WithEvents lblOpHum As JalriZo.Label
    Protected WithEvents lblWettedParts As JalriZo.Label
    Protected WithEvents lblRangeability As JalriZo.Label
    Protected WithEvents lblModelName As JalriZo.Label
    Protected WithEvents lblProcessConn As JalriZo.Label
    Protected WithEvents txtNote As RenmeNia.DtTextBox
    Protected WithEvents lblModelNote As JalriZo.Label
    Friend WithEvents cboManufacturer As RenmeNia.DtComboBox
    Friend WithEvents txtOpTemp As RenmeNia.DtTextBox
    Friend WithEvents txtProcessTemp As RenmeNia.DtTextBox
    Friend WithEvents cboProcessConn As RenmeNia.DtComboBox
    Friend WithEvents txtWettedParts As RenmeNia.DtTextBox
    Friend WithEvents txtRangeabilit As RenmeNia.DtTextBox
    Friend WithEvents txtModelName As RenmeNia.DtTextBox
    Friend WithEvents txtModelId As RenmeNia.DtTextBox
    Friend WithEvents txtWeight As RenmeNia.DtTextBox
    Friend WithEvents txtOpHum As RenmeNia.DtTextBox
    Friend WithEvents DocumentLinkView As DocumentLinkView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblManufacturer = New JalriZo.Label
        Me.cboManufacturer = New RenmeNia.DtComboBox
        Me.txtModelName = New RenmeNia.DtTextBox
        Me.lblModelName = New JalriZo.Label
        Me.txtModelId = New RenmeNia.DtTextBox
        Me.lblModelId = New JalriZo.Label
        Me.txtProcessTemp = New RenmeNia.DtTextBox
        Me.lblProcessTemp = New JalriZo.Label
        Me.cboProcessConn = New RenmeNia.DtComboBox
        Me.lblProcessConn = New JalriZo.Label
        Me.txtWettedParts = New RenmeNia.DtTextBox
        Me.lblWettedParts = New JalriZo.Label
        Me.txtRangeabilit = New RenmeNia.DtTextBox
        Me.lblRangeability = New JalriZo.Label
        Me.txtOpTemp = New RenmeNia.DtTextBox
        Me.lblOpTemp = New JalriZo.Label
        Me.lblWeight = New JalriZo.Label
        Me.txtWeight = New RenmeNia.DtTextBox
        Me.txtOpHum = New RenmeNia.DtTextBox
        Me.lblOpHum = New JalriZo.Label
        Me.ModelViewData1 = New BrideLia.DataAware.ModelViewData
        Me.txtNote = New RenmeNia.DtTextBox
        Me.lblModelNote = New JalriZo.Label
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView
        Me.SuspendLayout()
        '
        'lblManufacturer
        '
        Me.lblManufacturer.AutoEllipsis = True
        Me.lblManufacturer.BxParallelParentField = Me.cboManufacturer
        Me.lblManufacturer.BxPreviousField = Nothing
        Me.lblManufacturer.Location = New System.Drawing.Point(8, 68)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(200, 21)
        Me.lblManufacturer.TabIndex = 4
        Me.lblManufacturer.Text = "Manufacturer"
        '
        'cboManufacturer
        '
        Me.cboManufacturer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboManufacturer.BackColor = System.Drawing.SystemColors.Window
        Me.cboManufacturer.BxEditable = False
        Me.cboManufacturer.BxFieldId = "MANUFCODE"
        Me.cboManufacturer.BxImportant = False
        Me.cboManufacturer.BxItemAddNew = True
        Me.cboManufacturer.BxItemInFilterMode = False
        Me.cboManufacturer.BxItemNothing = False
        Me.cboManufacturer.BxLabelField = Me.lblManufacturer
        Me.cboManufacturer.BxListSource = Nothing
        Me.cboManufacturer.BxParallelField = Nothing
        Me.cboManufacturer.BxParallelParentField = Nothing
        Me.cboManufacturer.BxPreviousField = Me.txtModelName
        Me.cboManufacturer.BxTableId = "MODEL"
        Me.cboManufacturer.BxUserHidable = False
        Me.cboManufacturer.DiscardUpdate = False
        Me.cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManufacturer.Enabled = False
        Me.cboManufacturer.Location = New System.Drawing.Point(208, 68)
        Me.cboManufacturer.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboManufacturer.Name = "cboManufacturer"
        Me.cboManufacturer.Size = New System.Drawing.Size(392, 21)
        Me.cboManufacturer.TabIndex = 5
        '
        'txtModelName
        '
        Me.txtModelName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModelName.BackColor = System.Drawing.SystemColors.Window
        Me.txtModelName.BxDblClickNotepad = False
        Me.txtModelName.BxFieldId = "NAME"
        Me.txtModelName.BxImportant = False
        Me.txtModelName.BxLabelField = Me.lblModelName
        Me.txtModelName.BxParallelField = Nothing
        Me.txtModelName.BxParallelParentField = Nothing
        Me.txtModelName.BxPreviousField = Me.txtModelId
        Me.txtModelName.BxTableId = "MODEL"
        Me.txtModelName.BxUserHidable = True
        Me.txtModelName.Enabled = False
        Me.txtModelName.Location = New System.Drawing.Point(208, 44)
        Me.txtModelName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtModelName.MaxLength = 80
        Me.txtModelName.Name = "txtModelName"
        Me.txtModelName.ReadOnly = True
        Me.txtModelName.Size = New System.Drawing.Size(392, 20)
        Me.txtModelName.TabIndex = 3
        '
        'lblModelName
        '
        Me.lblModelName.AutoEllipsis = True
        Me.lblModelName.BxParallelParentField = Me.txtModelName
        Me.lblModelName.BxPreviousField = Nothing
        Me.lblModelName.Location = New System.Drawing.Point(8, 44)
        Me.lblModelName.Name = "lblModelName"
        Me.lblModelName.Size = New System.Drawing.Size(200, 21)
        Me.lblModelName.TabIndex = 2
        Me.lblModelName.Text = "Description"
        '
        'txtModelId
        '
        Me.txtModelId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModelId.BackColor = System.Drawing.SystemColors.Window
        Me.txtModelId.BxDblClickNotepad = False
        Me.txtModelId.BxFieldId = "ID"
        Me.txtModelId.BxImportant = False
        Me.txtModelId.BxLabelField = Me.lblModelId
        Me.txtModelId.BxParallelField = Nothing
        Me.txtModelId.BxParallelParentField = Nothing
        Me.txtModelId.BxPreviousField = Nothing
        Me.txtModelId.BxTableId = "MODEL"
        Me.txtModelId.BxUserHidable = False
        Me.txtModelId.Enabled = False
        Me.txtModelId.Location = New System.Drawing.Point(208, 20)
        Me.txtModelId.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtModelId.MaxLength = 80
        Me.txtModelId.Name = "txtModelId"
        Me.txtModelId.ReadOnly = True
        Me.txtModelId.Size = New System.Drawing.Size(392, 20)
        Me.txtModelId.TabIndex = 1
        '
        'lblModelId
        '
        Me.lblModelId.AutoEllipsis = True
        Me.lblModelId.BxParallelParentField = Me.txtModelId
        Me.lblModelId.BxPreviousField = Nothing
        Me.lblModelId.Location = New System.Drawing.Point(8, 20)
        Me.lblModelId.Name = "lblModelId"
        Me.lblModelId.Size = New System.Drawing.Size(200, 21)
        Me.lblModelId.TabIndex = 0
        Me.lblModelId.Text = "Model"
        '
        'txtProcessTemp
        '
        Me.txtProcessTemp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcessTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtProcessTemp.BxDblClickNotepad = False
        Me.txtProcessTemp.BxFieldId = "PROTEMPRANGE"
        Me.txtProcessTemp.BxImportant = False
        Me.txtProcessTemp.BxLabelField = Me.lblProcessTemp
        Me.txtProcessTemp.BxParallelField = Nothing
        Me.txtProcessTemp.BxParallelParentField = Nothing
        Me.txtProcessTemp.BxPreviousField = Me.cboProcessConn
        Me.txtProcessTemp.BxTableId = "MODEL"
        Me.txtProcessTemp.BxUserHidable = True
        Me.txtProcessTemp.Enabled = False
        Me.txtProcessTemp.Location = New System.Drawing.Point(208, 166)
        Me.txtProcessTemp.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtProcessTemp.MaxLength = 50
        Me.txtProcessTemp.Name = "txtProcessTemp"
        Me.txtProcessTemp.ReadOnly = True
        Me.txtProcessTemp.Size = New System.Drawing.Size(392, 20)
        Me.txtProcessTemp.TabIndex = 13
        '
        'lblProcessTemp
        '
        Me.lblProcessTemp.AutoEllipsis = True
        Me.lblProcessTemp.BxParallelParentField = Me.txtProcessTemp
        Me.lblProcessTemp.BxPreviousField = Nothing
        Me.lblProcessTemp.Location = New System.Drawing.Point(8, 166)
        Me.lblProcessTemp.Name = "lblProcessTemp"
        Me.lblProcessTemp.Size = New System.Drawing.Size(200, 21)
        Me.lblProcessTemp.TabIndex = 12
        Me.lblProcessTemp.Text = "Process Temperature"
        '
        'cboProcessConn
        '
        Me.cboProcessConn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboProcessConn.BackColor = System.Drawing.SystemColors.Window
        Me.cboProcessConn.BxEditable = False
        Me.cboProcessConn.BxFieldId = "PCONCODE"
        Me.cboProcessConn.BxImportant = False
        Me.cboProcessConn.BxItemAddNew = False
        Me.cboProcessConn.BxItemInFilterMode = False
        Me.cboProcessConn.BxItemNothing = True
        Me.cboProcessConn.BxLabelField = Me.lblProcessConn
        Me.cboProcessConn.BxListSource = Nothing
        Me.cboProcessConn.BxParallelField = Nothing
        Me.cboProcessConn.BxParallelParentField = Nothing
        Me.cboProcessConn.BxPreviousField = Me.txtWettedParts
        Me.cboProcessConn.BxTableId = "MODEL"
        Me.cboProcessConn.BxUserHidable = True
        Me.cboProcessConn.DiscardUpdate = False
        Me.cboProcessConn.Enabled = False
        Me.cboProcessConn.Location = New System.Drawing.Point(208, 141)
        Me.cboProcessConn.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboProcessConn.MaxLength = 64
        Me.cboProcessConn.Name = "cboProcessConn"
        Me.cboProcessConn.Size = New System.Drawing.Size(392, 21)
        Me.cboProcessConn.TabIndex = 11
        '
        'lblProcessConn
        '
        Me.lblProcessConn.AutoEllipsis = True
        Me.lblProcessConn.BxParallelParentField = Me.cboProcessConn
        Me.lblProcessConn.BxPreviousField = Nothing
        Me.lblProcessConn.Location = New System.Drawing.Point(8, 141)
        Me.lblProcessConn.Name = "lblProcessConn"
        Me.lblProcessConn.Size = New System.Drawing.Size(200, 21)
        Me.lblProcessConn.TabIndex = 10
        Me.lblProcessConn.Text = "Process Connection"
        '
        'txtWettedParts
        '
        Me.txtWettedParts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWettedParts.BackColor = System.Drawing.SystemColors.Window
        Me.txtWettedParts.BxDblClickNotepad = False
        Me.txtWettedParts.BxFieldId = "WETPMATER"
        Me.txtWettedParts.BxImportant = False
        Me.txtWettedParts.BxLabelField = Me.lblWettedParts
        Me.txtWettedParts.BxParallelField = Nothing
        Me.txtWettedParts.BxParallelParentField = Nothing
        Me.txtWettedParts.BxPreviousField = Me.txtRangeabilit
        Me.txtWettedParts.BxTableId = "MODEL"
        Me.txtWettedParts.BxUserHidable = True
        Me.txtWettedParts.Enabled = False
        Me.txtWettedParts.Location = New System.Drawing.Point(208, 117)
        Me.txtWettedParts.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtWettedParts.MaxLength = 50
        Me.txtWettedParts.Name = "txtWettedParts"
        Me.txtWettedParts.ReadOnly = True
        Me.txtWettedParts.Size = New System.Drawing.Size(392, 20)
        Me.txtWettedParts.TabIndex = 9
        '
        'lblWettedParts
        '
        Me.lblWettedParts.AutoEllipsis = True
        Me.lblWettedParts.BxParallelParentField = Me.txtWettedParts
        Me.lblWettedParts.BxPreviousField = Nothing
        Me.lblWettedParts.Location = New System.Drawing.Point(8, 117)
        Me.lblWettedParts.Name = "lblWettedParts"
        Me.lblWettedParts.Size = New System.Drawing.Size(200, 21)
        Me.lblWettedParts.TabIndex = 8
        Me.lblWettedParts.Text = "Wetted Parts Material"
        '
        'txtRangeabilit
        '
        Me.txtRangeabilit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRangeabilit.BackColor = System.Drawing.SystemColors.Window
        Me.txtRangeabilit.BxDblClickNotepad = False
        Me.txtRangeabilit.BxFieldId = "RANGE"
        Me.txtRangeabilit.BxImportant = False
        Me.txtRangeabilit.BxLabelField = Me.lblRangeability
        Me.txtRangeabilit.BxParallelField = Nothing
        Me.txtRangeabilit.BxParallelParentField = Nothing
        Me.txtRangeabilit.BxPreviousField = Me.cboManufacturer
        Me.txtRangeabilit.BxTableId = "MODEL"
        Me.txtRangeabilit.BxUserHidable = True
        Me.txtRangeabilit.Enabled = False
        Me.txtRangeabilit.Location = New System.Drawing.Point(208, 93)
        Me.txtRangeabilit.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtRangeabilit.MaxLength = 50
        Me.txtRangeabilit.Name = "txtRangeabilit"
        Me.txtRangeabilit.ReadOnly = True
        Me.txtRangeabilit.Size = New System.Drawing.Size(392, 20)
        Me.txtRangeabilit.TabIndex = 7
        '
        'lblRangeability
        '
        Me.lblRangeability.AutoEllipsis = True
        Me.lblRangeability.BxParallelParentField = Me.txtRangeabilit
        Me.lblRangeability.BxPreviousField = Nothing
        Me.lblRangeability.Location = New System.Drawing.Point(8, 93)
        Me.lblRangeability.Name = "lblRangeability"
        Me.lblRangeability.Size = New System.Drawing.Size(200, 21)
        Me.lblRangeability.TabIndex = 6
        Me.lblRangeability.Text = "Rangeability"
        '
        'txtOpTemp
        '
        Me.txtOpTemp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtOpTemp.BxDblClickNotepad = False
        Me.txtOpTemp.BxFieldId = "ENVTEMPRANGE"
        Me.txtOpTemp.BxImportant = False
        Me.txtOpTemp.BxLabelField = Me.lblOpTemp
        Me.txtOpTemp.BxParallelField = Nothing
        Me.txtOpTemp.BxParallelParentField = Nothing
        Me.txtOpTemp.BxPreviousField = Me.txtProcessTemp
        Me.txtOpTemp.BxTableId = "MODEL"
        Me.txtOpTemp.BxUserHidable = True
        Me.txtOpTemp.Enabled = False
        Me.txtOpTemp.Location = New System.Drawing.Point(208, 190)
        Me.txtOpTemp.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtOpTemp.MaxLength = 50
        Me.txtOpTemp.Name = "txtOpTemp"
        Me.txtOpTemp.ReadOnly = True
        Me.txtOpTemp.Size = New System.Drawing.Size(392, 20)
        Me.txtOpTemp.TabIndex = 15
        '
        'lblOpTemp
        '
        Me.lblOpTemp.AutoEllipsis = True
        Me.lblOpTemp.BxParallelParentField = Me.txtOpTemp
        Me.lblOpTemp.BxPreviousField = Nothing
        Me.lblOpTemp.Location = New System.Drawing.Point(8, 190)
        Me.lblOpTemp.Name = "lblOpTemp"
        Me.lblOpTemp.Size = New System.Drawing.Size(200, 21)
        Me.lblOpTemp.TabIndex = 14
        Me.lblOpTemp.Text = "Operating Temperature"
        '
        'lblWeight
        '
        Me.lblWeight.AutoEllipsis = True
        Me.lblWeight.BxParallelParentField = Me.txtWeight
        Me.lblWeight.BxPreviousField = Nothing
        Me.lblWeight.Location = New System.Drawing.Point(8, 238)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(200, 21)
        Me.lblWeight.TabIndex = 18
        Me.lblWeight.Text = "Weight"
        '
        'txtWeight
        '
        Me.txtWeight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeight.BxDblClickNotepad = False
        Me.txtWeight.BxFieldId = "WEIGHT"
        Me.txtWeight.BxImportant = False
        Me.txtWeight.BxLabelField = Me.lblWeight
        Me.txtWeight.BxParallelField = Nothing
        Me.txtWeight.BxParallelParentField = Nothing
        Me.txtWeight.BxPreviousField = Me.txtOpHum
        Me.txtWeight.BxTableId = "MODEL"
        Me.txtWeight.BxUserHidable = True
        Me.txtWeight.Enabled = False
        Me.txtWeight.Location = New System.Drawing.Point(208, 238)
        Me.txtWeight.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtWeight.MaxLength = 50
        Me.txtWeight.Name = "txtWeight"
        Me.txtWeight.ReadOnly = True
        Me.txtWeight.Size = New System.Drawing.Size(392, 20)
        Me.txtWeight.TabIndex = 19
        '
        'txtOpHum
        '
        Me.txtOpHum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpHum.BackColor = System.Drawing.SystemColors.Window
        Me.txtOpHum.BxDblClickNotepad = False
        Me.txtOpHum.BxFieldId = "ENVHUMIRANGE"
        Me.txtOpHum.BxImportant = False
        Me.txtOpHum.BxLabelField = Me.lblOpHum
        Me.txtOpHum.BxParallelField = Nothing
        Me.txtOpHum.BxParallelParentField = Nothing
        Me.txtOpHum.BxPreviousField = Me.txtOpTemp
        Me.txtOpHum.BxTableId = "MODEL"
        Me.txtOpHum.BxUserHidable = True
        Me.txtOpHum.Enabled = False
        Me.txtOpHum.Location = New System.Drawing.Point(208, 214)
        Me.txtOpHum.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtOpHum.MaxLength = 50
        Me.txtOpHum.Name = "txtOpHum"
        Me.txtOpHum.ReadOnly = True
        Me.txtOpHum.Size = New System.Drawing.Size(392, 20)
        Me.txtOpHum.TabIndex = 17
        '
        'lblOpHum
        '
        Me.lblOpHum.AutoEllipsis = True
        Me.lblOpHum.BxParallelParentField = Me.txtOpHum
        Me.lblOpHum.BxPreviousField = Nothing
        Me.lblOpHum.Location = New System.Drawing.Point(8, 214)
        Me.lblOpHum.Name = "lblOpHum"
        Me.lblOpHum.Size = New System.Drawing.Size(200, 21)
        Me.lblOpHum.TabIndex = 16
        Me.lblOpHum.Text = "Operating Humidity"
        '
        'ModelViewData1
        '
        Me.ModelViewData1.RenleRo = Nothing
        Me.ModelViewData1.Manufacturer = Nothing
        Me.ModelViewData1.Session = Nothing
        Me.ModelViewData1.SourceDataChangedTimeStamp = New Date(2009, 9, 4, 13, 53, 39, 557)
        '
        'txtNote
        '
        Me.txtNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtNote.BxDblClickNotepad = True
        Me.txtNote.BxFieldId = "NOTE"
        Me.txtNote.BxImportant = False
        Me.txtNote.BxLabelField = Me.lblModelNote
        Me.txtNote.BxParallelField = Nothing
        Me.txtNote.BxParallelParentField = Nothing
        Me.txtNote.BxPreviousField = Me.txtWeight
        Me.txtNote.BxTableId = "MODEL"
        Me.txtNote.BxUserHidable = True
        Me.txtNote.Enabled = False
        Me.txtNote.Location = New System.Drawing.Point(208, 262)
        Me.txtNote.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ReadOnly = True
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(392, 60)
        Me.txtNote.TabIndex = 21
        '
        'lblModelNote
        '
        Me.lblModelNote.AutoEllipsis = True
        Me.lblModelNote.BxParallelParentField = Me.txtNote
        Me.lblModelNote.BxPreviousField = Nothing
        Me.lblModelNote.Location = New System.Drawing.Point(8, 262)
        Me.lblModelNote.Name = "lblModelNote"
        Me.lblModelNote.Size = New System.Drawing.Size(200, 21)
        Me.lblModelNote.TabIndex = 20
        Me.lblModelNote.Text = "Model Note"
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.VS_LINE
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = -1
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Me.txtNote
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 326)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.UNDEFINED
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 24
        '
        'ModelView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 430)
        Me.BxCaption = "Device model"
        Me.BxDataSource = Me.ModelViewData1
        Me.BxShowCaption = True
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.cboManufacturer)
        Me.Controls.Add(Me.lblManufacturer)
        Me.Controls.Add(Me.lblModelId)
        Me.Controls.Add(Me.txtModelId)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblModelNote)
        Me.Controls.Add(Me.cboProcessConn)
        Me.Controls.Add(Me.txtWeight)
        Me.Controls.Add(Me.txtOpHum)
        Me.Controls.Add(Me.txtOpTemp)
        Me.Controls.Add(Me.txtProcessTemp)
        Me.Controls.Add(Me.txtWettedParts)
        Me.Controls.Add(Me.txtRangeabilit)
        Me.Controls.Add(Me.txtModelName)
        Me.Controls.Add(Me.lblProcessConn)
        Me.Controls.Add(Me.lblProcessTemp)
        Me.Controls.Add(Me.lblWettedParts)
        Me.Controls.Add(Me.lblWeight)
        Me.Controls.Add(Me.lblOpHum)
        Me.Controls.Add(Me.lblOpTemp)
        Me.Controls.Add(Me.lblRangeability)
        Me.Controls.Add(Me.lblModelName)
        Me.Name = "ModelView"
        Me.Size = New System.Drawing.Size(608, 468)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
