Namespace DataForm
Partial Class PlantView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            PlantNodeViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Protected WithEvents txtName As RenmeNia.DtTextBox
    Protected WithEvents lblName As JalriZo.Label
    Protected WithEvents txtDescription As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblDescription As JalriZo.Label
    Protected WithEvents PlantNodeViewData1 As BrideLia.DataAware.PlantNodeViewData
    Friend WithEvents DocumentLinkView As DocumentLinkView
    Protected WithEvents cboNodeOwnerGroup As RenmeNia.DtComboBox
    Protected WithEvents lblNodeOwnerGroup As JalriZo.Label
    Protected WithEvents cboNodeOwnerPerson As RenmeNia.DtComboBox
    Protected WithEvents lblNodeOwnerPerson As JalriZo.Label
    Protected WithEvents chkActiveNode As RenmeNia.DtCheckBox
    Protected WithEvents lblActiveNode As JalriZo.Label
    Protected WithEvents txtAccessibility As RenmeNia.DtTextBox
    Protected WithEvents lblAccessibility As JalriZo.Label
    Protected WithEvents butAccessibility As RenmeNia.DtButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtDescription = New RenmeNia.DtImprovedTextBox()
        Me.lblDescription = New JalriZo.Label()
        Me.chkActiveNode = New RenmeNia.DtCheckBox()
        Me.lblActiveNode = New JalriZo.Label()
        Me.txtName = New RenmeNia.DtTextBox()
        Me.lblName = New JalriZo.Label()
        Me.txtAccessibility = New RenmeNia.DtTextBox()
        Me.lblAccessibility = New JalriZo.Label()
        Me.butAccessibility = New RenmeNia.DtButton()
        Me.cboNodeOwnerPerson = New RenmeNia.DtComboBox()
        Me.lblNodeOwnerPerson = New JalriZo.Label()
        Me.cboNodeOwnerGroup = New RenmeNia.DtComboBox()
        Me.lblNodeOwnerGroup = New JalriZo.Label()
        Me.PlantNodeViewData1 = New BrideLia.DataAware.PlantNodeViewData()
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView()
        Me.SuspendLayout()
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.BxDblClickNotepad = True
        Me.txtDescription.BxFieldId = "DESCRIPTION"
        Me.txtDescription.BxImportant = False
        Me.txtDescription.BxLabelField = Me.lblDescription
        Me.txtDescription.BxParallelField = Nothing
        Me.txtDescription.BxParallelParentField = Nothing
        Me.txtDescription.BxPreviousField = Me.chkActiveNode
        Me.txtDescription.BxTableId = "PLANTSTRUCTURE"
        Me.txtDescription.BxUserHidable = True
        Me.txtDescription.Enabled = False
        Me.txtDescription.Location = New System.Drawing.Point(208, 73)
        Me.txtDescription.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(392, 60)
        Me.txtDescription.TabIndex = 5
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.BxParallelParentField = Me.txtDescription
        Me.lblDescription.BxPreviousField = Nothing
        Me.lblDescription.Location = New System.Drawing.Point(8, 73)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(200, 21)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "Description"
        '
        'chkActiveNode
        '
        Me.chkActiveNode.BxFieldId = "ISACTIVE"
        Me.chkActiveNode.BxImportant = False
        Me.chkActiveNode.BxLabelField = Me.lblActiveNode
        Me.chkActiveNode.BxParallelField = Nothing
        Me.chkActiveNode.BxParallelParentField = Nothing
        Me.chkActiveNode.BxPreviousField = Me.txtName
        Me.chkActiveNode.BxTableId = "PLANTSTRUCTURE"
        Me.chkActiveNode.BxUserHidable = True
        Me.chkActiveNode.Enabled = False
        Me.chkActiveNode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkActiveNode.Location = New System.Drawing.Point(208, 48)
        Me.chkActiveNode.Name = "chkActiveNode"
        Me.chkActiveNode.Size = New System.Drawing.Size(24, 21)
        Me.chkActiveNode.TabIndex = 3
        '
        'lblActiveNode
        '
        Me.lblActiveNode.AutoEllipsis = True
        Me.lblActiveNode.BxParallelParentField = Me.chkActiveNode
        Me.lblActiveNode.BxPreviousField = Nothing
        Me.lblActiveNode.Location = New System.Drawing.Point(8, 48)
        Me.lblActiveNode.Name = "lblActiveNode"
        Me.lblActiveNode.Size = New System.Drawing.Size(200, 21)
        Me.lblActiveNode.TabIndex = 2
        Me.lblActiveNode.Text = "Active Plant Node"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.BxDblClickNotepad = False
        Me.txtName.BxFieldId = "TAG"
        Me.txtName.BxImportant = False
        Me.txtName.BxLabelField = Me.lblName
        Me.txtName.BxParallelField = Nothing
        Me.txtName.BxParallelParentField = Nothing
        Me.txtName.BxPreviousField = Nothing
        Me.txtName.BxTableId = "PLANTSTRUCTURE"
        Me.txtName.BxUserHidable = False
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(208, 24)
        Me.txtName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(392, 20)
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
        Me.txtAccessibility.BxPreviousField = Me.cboNodeOwnerPerson
        Me.txtAccessibility.BxTableId = "PLANTSTRUCTURE"
        Me.txtAccessibility.BxUserHidable = True
        Me.txtAccessibility.Enabled = False
        Me.txtAccessibility.Location = New System.Drawing.Point(208, 187)
        Me.txtAccessibility.MaximumSize = New System.Drawing.Size(430, 0)
        Me.txtAccessibility.MaxLength = 100
        Me.txtAccessibility.Multiline = True
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.ReadOnly = True
        Me.txtAccessibility.Size = New System.Drawing.Size(363, 21)
        Me.txtAccessibility.TabIndex = 11
        '
        'lblAccessibility
        '
        Me.lblAccessibility.AutoEllipsis = True
        Me.lblAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.lblAccessibility.BxPreviousField = Nothing
        Me.lblAccessibility.Location = New System.Drawing.Point(8, 187)
        Me.lblAccessibility.Name = "lblAccessibility"
        Me.lblAccessibility.Size = New System.Drawing.Size(200, 21)
        Me.lblAccessibility.TabIndex = 10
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
        Me.butAccessibility.Location = New System.Drawing.Point(574, 187)
        Me.butAccessibility.Name = "butAccessibility"
        Me.butAccessibility.Size = New System.Drawing.Size(26, 21)
        Me.butAccessibility.TabIndex = 12
        Me.butAccessibility.Text = "..."
        Me.butAccessibility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cboNodeOwnerPerson
        '
        Me.cboNodeOwnerPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNodeOwnerPerson.BackColor = System.Drawing.SystemColors.Window
        Me.cboNodeOwnerPerson.BxEditable = False
        Me.cboNodeOwnerPerson.BxFieldId = "OWNERPERSONCODE"
        Me.cboNodeOwnerPerson.BxImportant = False
        Me.cboNodeOwnerPerson.BxItemAddNew = False
        Me.cboNodeOwnerPerson.BxItemInFilterMode = False
        Me.cboNodeOwnerPerson.BxItemNothing = True
        Me.cboNodeOwnerPerson.BxLabelField = Me.lblNodeOwnerPerson
        Me.cboNodeOwnerPerson.BxListSource = Nothing
        Me.cboNodeOwnerPerson.BxParallelField = Nothing
        Me.cboNodeOwnerPerson.BxParallelParentField = Nothing
        Me.cboNodeOwnerPerson.BxPreviousField = Me.cboNodeOwnerGroup
        Me.cboNodeOwnerPerson.BxTableId = "PLANTSTRUCTURE"
        Me.cboNodeOwnerPerson.BxUserHidable = True
        Me.cboNodeOwnerPerson.DiscardUpdate = False
        Me.cboNodeOwnerPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNodeOwnerPerson.Enabled = False
        Me.cboNodeOwnerPerson.Location = New System.Drawing.Point(208, 162)
        Me.cboNodeOwnerPerson.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboNodeOwnerPerson.Name = "cboNodeOwnerPerson"
        Me.cboNodeOwnerPerson.Size = New System.Drawing.Size(392, 21)
        Me.cboNodeOwnerPerson.TabIndex = 9
        '
        'lblNodeOwnerPerson
        '
        Me.lblNodeOwnerPerson.AutoEllipsis = True
        Me.lblNodeOwnerPerson.BxParallelParentField = Me.cboNodeOwnerPerson
        Me.lblNodeOwnerPerson.BxPreviousField = Nothing
        Me.lblNodeOwnerPerson.Location = New System.Drawing.Point(8, 162)
        Me.lblNodeOwnerPerson.Name = "lblNodeOwnerPerson"
        Me.lblNodeOwnerPerson.Size = New System.Drawing.Size(200, 21)
        Me.lblNodeOwnerPerson.TabIndex = 8
        Me.lblNodeOwnerPerson.Text = "Node Owner"
        '
        'cboNodeOwnerGroup
        '
        Me.cboNodeOwnerGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNodeOwnerGroup.BackColor = System.Drawing.SystemColors.Window
        Me.cboNodeOwnerGroup.BxEditable = False
        Me.cboNodeOwnerGroup.BxFieldId = "OWNERGROUPCODE"
        Me.cboNodeOwnerGroup.BxImportant = False
        Me.cboNodeOwnerGroup.BxItemAddNew = False
        Me.cboNodeOwnerGroup.BxItemInFilterMode = False
        Me.cboNodeOwnerGroup.BxItemNothing = True
        Me.cboNodeOwnerGroup.BxLabelField = Me.lblNodeOwnerGroup
        Me.cboNodeOwnerGroup.BxListSource = Nothing
        Me.cboNodeOwnerGroup.BxParallelField = Nothing
        Me.cboNodeOwnerGroup.BxParallelParentField = Nothing
        Me.cboNodeOwnerGroup.BxPreviousField = Me.txtDescription
        Me.cboNodeOwnerGroup.BxTableId = "PLANTSTRUCTURE"
        Me.cboNodeOwnerGroup.BxUserHidable = True
        Me.cboNodeOwnerGroup.DiscardUpdate = False
        Me.cboNodeOwnerGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNodeOwnerGroup.Enabled = False
        Me.cboNodeOwnerGroup.Location = New System.Drawing.Point(208, 137)
        Me.cboNodeOwnerGroup.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboNodeOwnerGroup.Name = "cboNodeOwnerGroup"
        Me.cboNodeOwnerGroup.Size = New System.Drawing.Size(392, 21)
        Me.cboNodeOwnerGroup.TabIndex = 7
        '
        'lblNodeOwnerGroup
        '
        Me.lblNodeOwnerGroup.AutoEllipsis = True
        Me.lblNodeOwnerGroup.BxParallelParentField = Me.cboNodeOwnerGroup
        Me.lblNodeOwnerGroup.BxPreviousField = Nothing
        Me.lblNodeOwnerGroup.Location = New System.Drawing.Point(8, 137)
        Me.lblNodeOwnerGroup.Name = "lblNodeOwnerGroup"
        Me.lblNodeOwnerGroup.Size = New System.Drawing.Size(200, 21)
        Me.lblNodeOwnerGroup.TabIndex = 6
        Me.lblNodeOwnerGroup.Text = "Node Owner Group"
        '
        'PlantNodeViewData1
        '
        Me.PlantNodeViewData1.RenleRo = Nothing
        Me.PlantNodeViewData1.DeleteDevice = False
        Me.PlantNodeViewData1.Group = Nothing
        Me.PlantNodeViewData1.ParentCode = 0
        Me.PlantNodeViewData1.PlantItem = Nothing
        Me.PlantNodeViewData1.Session = Nothing
        Me.PlantNodeViewData1.SourceDataChangedTimeStamp = New Date(2005, 2, 18, 14, 50, 38, 961)
        Me.PlantNodeViewData1.sParentPath = Nothing
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.ShowLines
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
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 212)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = CType(0, ValtaRa.Constants.ParentTypes)
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 13
        '
        'PlantView
        '
        Me.AutoScroll = True
        Me.BxCaption = "Plant Node"
        Me.BxDataSource = Me.PlantNodeViewData1
        Me.BxHelpURL = "WordDocuments\plantnodefields.htm"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.butAccessibility)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Controls.Add(Me.lblAccessibility)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.cboNodeOwnerGroup)
        Me.Controls.Add(Me.lblNodeOwnerGroup)
        Me.Controls.Add(Me.cboNodeOwnerPerson)
        Me.Controls.Add(Me.chkActiveNode)
        Me.Controls.Add(Me.lblNodeOwnerPerson)
        Me.Controls.Add(Me.lblActiveNode)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Name = "PlantView"
        Me.Size = New System.Drawing.Size(608, 354)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
