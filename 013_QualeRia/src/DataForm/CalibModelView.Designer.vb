Namespace DataForm
Partial Public Class CalibModelView
    Inherits RenmeNia.DtViewBase

	Protected WithEvents chkWeightSet As RenmeNia.DtCheckBox
	Protected WithEvents lblWeightSet As JalriZo.Label
	Protected WithEvents lblManufacturer As JalriZo.Label
	Protected WithEvents cboManufacturer As RenmeNia.DtComboBox
	Protected WithEvents lblModel As JalriZo.Label
	Friend WithEvents CalibModelViewData1 As BrideLia.DataAware.CalibModelViewData
	Protected WithEvents txtModel As RenmeNia.DtTextBox
	Friend WithEvents butRemove As JalriZo.Button
	Protected WithEvents lblAllModules As JalriZo.Label
	Friend WithEvents AllModulesEllaLinListView As FenlaTec.List.BxObjectListView
	Protected WithEvents lblCompatibleModules As JalriZo.Label
	Friend WithEvents butAdd As JalriZo.Button
	Friend WithEvents CompatibleModulesBxListView As FenlaTec.List.BxObjectListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Protected WithEvents txtDescription As RenmeNia.DtTextBox
	Protected WithEvents lblDescription As JalriZo.Label
	Protected WithEvents lblBatchComm As JalriZo.Label
	Protected WithEvents lblOnlineComm As JalriZo.Label
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents DocumentLinkView As QualeRia.DataForm.DocumentLinkView

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            CalibModelViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtDescription = New RenmeNia.DtTextBox()
        Me.lblDescription = New JalriZo.Label()
        Me.cboManufacturer = New RenmeNia.DtComboBox()
        Me.lblManufacturer = New JalriZo.Label()
        Me.txtModel = New RenmeNia.DtTextBox()
        Me.lblModel = New JalriZo.Label()
        Me.CalibModelViewData1 = New BrideLia.DataAware.CalibModelViewData()
        Me.butRemove = New JalriZo.Button()
        Me.lblAllModules = New JalriZo.Label()
        Me.AllModulesEllaLinListView = New FenlaTec.List.BxObjectListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.lblCompatibleModules = New JalriZo.Label()
        Me.butAdd = New JalriZo.Button()
        Me.CompatibleModulesBxListView = New FenlaTec.List.BxObjectListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.lblBatchComm = New JalriZo.Label()
        Me.chkWeightSet = New RenmeNia.DtCheckBox()
        Me.lblWeightSet = New JalriZo.Label()
        Me.lblOnlineComm = New JalriZo.Label()
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView()
        Me.SuspendLayout()
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.BxDblClickNotepad = False
        Me.txtDescription.BxFieldId = "DESCRIPTION"
        Me.txtDescription.BxImportant = False
        Me.txtDescription.BxLabelField = Me.lblDescription
        Me.txtDescription.BxParallelField = Nothing
        Me.txtDescription.BxParallelParentField = Nothing
        Me.txtDescription.BxPreviousField = Me.cboManufacturer
        Me.txtDescription.BxTableId = "CALMODEL"
        Me.txtDescription.BxUserHidable = True
        Me.txtDescription.Location = New System.Drawing.Point(208, 69)
        Me.txtDescription.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(392, 20)
        Me.txtDescription.TabIndex = 5
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.BxParallelParentField = Me.txtDescription
        Me.lblDescription.BxPreviousField = Nothing
        Me.lblDescription.Location = New System.Drawing.Point(8, 69)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(200, 21)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "Description"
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
        Me.cboManufacturer.BxPreviousField = Me.txtModel
        Me.cboManufacturer.BxTableId = "CALMODEL"
        Me.cboManufacturer.BxUserHidable = False
        Me.cboManufacturer.DiscardUpdate = False
        Me.cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManufacturer.Enabled = False
        Me.cboManufacturer.Location = New System.Drawing.Point(208, 44)
        Me.cboManufacturer.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboManufacturer.Name = "cboManufacturer"
        Me.cboManufacturer.Size = New System.Drawing.Size(392, 21)
        Me.cboManufacturer.TabIndex = 3
        '
        'lblManufacturer
        '
        Me.lblManufacturer.AutoEllipsis = True
        Me.lblManufacturer.BxParallelParentField = Me.cboManufacturer
        Me.lblManufacturer.BxPreviousField = Nothing
        Me.lblManufacturer.Location = New System.Drawing.Point(8, 44)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(200, 21)
        Me.lblManufacturer.TabIndex = 2
        Me.lblManufacturer.Text = "Manufacturer"
        '
        'txtModel
        '
        Me.txtModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModel.BackColor = System.Drawing.SystemColors.Window
        Me.txtModel.BxDblClickNotepad = False
        Me.txtModel.BxFieldId = "MODEL"
        Me.txtModel.BxImportant = False
        Me.txtModel.BxLabelField = Me.lblModel
        Me.txtModel.BxParallelField = Nothing
        Me.txtModel.BxParallelParentField = Nothing
        Me.txtModel.BxPreviousField = Nothing
        Me.txtModel.BxTableId = "CALMODEL"
        Me.txtModel.BxUserHidable = False
        Me.txtModel.Location = New System.Drawing.Point(208, 20)
        Me.txtModel.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtModel.MaxLength = 50
        Me.txtModel.Name = "txtModel"
        Me.txtModel.ReadOnly = True
        Me.txtModel.Size = New System.Drawing.Size(392, 20)
        Me.txtModel.TabIndex = 1
        '
        'lblModel
        '
        Me.lblModel.AutoEllipsis = True
        Me.lblModel.BxParallelParentField = Me.txtModel
        Me.lblModel.BxPreviousField = Nothing
        Me.lblModel.Location = New System.Drawing.Point(8, 20)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(200, 21)
        Me.lblModel.TabIndex = 0
        Me.lblModel.Text = "Model"
        '
        'CalibModelViewData1
        '
        Me.CalibModelViewData1.RenleRo = Nothing
        Me.CalibModelViewData1.Manufacturer = Nothing
        Me.CalibModelViewData1.Session = Nothing
        Me.CalibModelViewData1.SourceDataChangedTimeStamp = New Date(2006, 1, 3, 12, 55, 24, 355)
        '
        'butRemove
        '
        Me.butRemove.AutoEllipsis = True
        Me.butRemove.BxLabelField = Nothing
        Me.butRemove.BxParallelField = Nothing
        Me.butRemove.BxParallelParentField = Nothing
        Me.butRemove.BxPreviousField = Nothing
        Me.butRemove.BxTextSel = JalriZo.GeneralTexts.NUL
        Me.butRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRemove.Location = New System.Drawing.Point(172, 219)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(80, 24)
        Me.butRemove.TabIndex = 13
        Me.butRemove.Text = "<- Remove"
        '
        'lblAllModules
        '
        Me.lblAllModules.AutoEllipsis = True
        Me.lblAllModules.BxParallelParentField = Nothing
        Me.lblAllModules.BxPreviousField = Nothing
        Me.lblAllModules.Location = New System.Drawing.Point(8, 136)
        Me.lblAllModules.Name = "lblAllModules"
        Me.lblAllModules.Size = New System.Drawing.Size(156, 28)
        Me.lblAllModules.TabIndex = 10
        Me.lblAllModules.Text = "All Module Models"
        Me.lblAllModules.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AllModulesEllaLinListView
        '
        Me.AllModulesEllaLinListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AllModulesEllaLinListView.BxShowPopUpMenu = False
        Me.AllModulesEllaLinListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.AllModulesEllaLinListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.AllModulesEllaLinListView.Location = New System.Drawing.Point(8, 164)
        Me.AllModulesEllaLinListView.Name = "AllModulesEllaLinListView"
        Me.AllModulesEllaLinListView.Size = New System.Drawing.Size(156, 274)
        Me.AllModulesEllaLinListView.TabIndex = 11
        Me.AllModulesEllaLinListView.UseCompatibleStateImageBehavior = False
        Me.AllModulesEllaLinListView.View = System.Windows.Forms.View.Details
        '
        'lblCompatibleModules
        '
        Me.lblCompatibleModules.AutoEllipsis = True
        Me.lblCompatibleModules.BxParallelParentField = Nothing
        Me.lblCompatibleModules.BxPreviousField = Nothing
        Me.lblCompatibleModules.Location = New System.Drawing.Point(260, 136)
        Me.lblCompatibleModules.Name = "lblCompatibleModules"
        Me.lblCompatibleModules.Size = New System.Drawing.Size(156, 28)
        Me.lblCompatibleModules.TabIndex = 14
        Me.lblCompatibleModules.Text = "Compatible Module Models"
        Me.lblCompatibleModules.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'butAdd
        '
        Me.butAdd.AutoEllipsis = True
        Me.butAdd.BxLabelField = Nothing
        Me.butAdd.BxParallelField = Nothing
        Me.butAdd.BxParallelParentField = Nothing
        Me.butAdd.BxPreviousField = Nothing
        Me.butAdd.BxTextSel = JalriZo.GeneralTexts.NUL
        Me.butAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butAdd.Location = New System.Drawing.Point(172, 185)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(80, 24)
        Me.butAdd.TabIndex = 12
        Me.butAdd.Text = "Add ->"
        '
        'CompatibleModulesBxListView
        '
        Me.CompatibleModulesBxListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CompatibleModulesBxListView.BxShowPopUpMenu = False
        Me.CompatibleModulesBxListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.CompatibleModulesBxListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CompatibleModulesBxListView.Location = New System.Drawing.Point(260, 164)
        Me.CompatibleModulesBxListView.Name = "CompatibleModulesBxListView"
        Me.CompatibleModulesBxListView.Size = New System.Drawing.Size(156, 274)
        Me.CompatibleModulesBxListView.TabIndex = 15
        Me.CompatibleModulesBxListView.UseCompatibleStateImageBehavior = False
        Me.CompatibleModulesBxListView.View = System.Windows.Forms.View.Details
        '
        'lblBatchComm
        '
        Me.lblBatchComm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBatchComm.AutoEllipsis = True
        Me.lblBatchComm.BxParallelParentField = Nothing
        Me.lblBatchComm.BxPreviousField = Me.chkWeightSet
        Me.lblBatchComm.Location = New System.Drawing.Point(8, 118)
        Me.lblBatchComm.MaximumSize = New System.Drawing.Size(460, 0)
        Me.lblBatchComm.Name = "lblBatchComm"
        Me.lblBatchComm.Size = New System.Drawing.Size(392, 16)
        Me.lblBatchComm.TabIndex = 8
        Me.lblBatchComm.Text = "Supports Batch Communication "
        Me.lblBatchComm.Visible = False
        '
        'chkWeightSet
        '
        Me.chkWeightSet.BxFieldId = "ISWEIGHTSET"
        Me.chkWeightSet.BxImportant = False
        Me.chkWeightSet.BxLabelField = Me.lblWeightSet
        Me.chkWeightSet.BxParallelField = Nothing
        Me.chkWeightSet.BxParallelParentField = Nothing
        Me.chkWeightSet.BxPreviousField = Me.txtDescription
        Me.chkWeightSet.BxTableId = "CALMODEL"
        Me.chkWeightSet.BxUserHidable = False
        Me.chkWeightSet.Enabled = False
        Me.chkWeightSet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkWeightSet.Location = New System.Drawing.Point(208, 93)
        Me.chkWeightSet.Name = "chkWeightSet"
        Me.chkWeightSet.Size = New System.Drawing.Size(24, 21)
        Me.chkWeightSet.TabIndex = 7
        '
        'lblWeightSet
        '
        Me.lblWeightSet.AutoEllipsis = True
        Me.lblWeightSet.BxParallelParentField = Me.chkWeightSet
        Me.lblWeightSet.BxPreviousField = Nothing
        Me.lblWeightSet.Location = New System.Drawing.Point(8, 93)
        Me.lblWeightSet.Name = "lblWeightSet"
        Me.lblWeightSet.Size = New System.Drawing.Size(200, 21)
        Me.lblWeightSet.TabIndex = 6
        Me.lblWeightSet.Text = "Weight Set"
        '
        'lblOnlineComm
        '
        Me.lblOnlineComm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOnlineComm.AutoEllipsis = True
        Me.lblOnlineComm.BxParallelParentField = Nothing
        Me.lblOnlineComm.BxPreviousField = Me.lblBatchComm
        Me.lblOnlineComm.Location = New System.Drawing.Point(8, 138)
        Me.lblOnlineComm.MaximumSize = New System.Drawing.Size(460, 0)
        Me.lblOnlineComm.Name = "lblOnlineComm"
        Me.lblOnlineComm.Size = New System.Drawing.Size(392, 16)
        Me.lblOnlineComm.TabIndex = 9
        Me.lblOnlineComm.Text = "Supports Online Communication "
        Me.lblOnlineComm.Visible = False
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.BOLD
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Nothing
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 446)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = CType(0, ValtaRa.Constants.ParentTypes)
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 16
        '
        'CalibModelView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 260)
        Me.BxCaption = "Calibrator model"
        Me.BxDataSource = Me.CalibModelViewData1
        Me.BxShowCaption = True
        Me.Controls.Add(Me.chkWeightSet)
        Me.Controls.Add(Me.lblWeightSet)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.lblOnlineComm)
        Me.Controls.Add(Me.lblBatchComm)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.lblAllModules)
        Me.Controls.Add(Me.AllModulesEllaLinListView)
        Me.Controls.Add(Me.lblCompatibleModules)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.CompatibleModulesBxListView)
        Me.Controls.Add(Me.txtModel)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.cboManufacturer)
        Me.Controls.Add(Me.lblManufacturer)
        Me.Name = "CalibModelView"
        Me.Size = New System.Drawing.Size(608, 582)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
