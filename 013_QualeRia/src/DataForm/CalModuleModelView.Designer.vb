Option Strict Off
Option Explicit On

Namespace DataForm
Partial Class CalModuleModelView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If

            Me.CalibModuleModelViewData1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents cboExcludeUncert As RenmeNia.DtCheckBox
    Protected WithEvents lblExcludeUncert As JalriZo.Label

    Friend WithEvents CalibModuleModelViewData1 As BrideLia.DataAware.CalibModuleModelViewData
    Protected WithEvents lblManufacturer As JalriZo.Label
    Protected WithEvents txtModuleModel As RenmeNia.DtTextBox
    Protected WithEvents lblModuleModel As JalriZo.Label
    Protected WithEvents cboManufacturer As RenmeNia.DtComboBox
    Protected WithEvents lblCommName As JalriZo.Label
    Protected WithEvents txtCommName As RenmeNia.DtTextBox
    Protected WithEvents chkExternal As RenmeNia.DtCheckBox
    Protected WithEvents lblExternal As JalriZo.Label
    Friend WithEvents butAdd As JalriZo.Button
    Protected WithEvents lblCompatibleCalib As JalriZo.Label
    Friend WithEvents CompatibleCalibBxListView As FenlaTec.List.BxObjectListView
    Protected WithEvents lblAllCalibr As JalriZo.Label
    Friend WithEvents AllCalibratorsEllaLinListView As FenlaTec.List.BxObjectListView
    Friend WithEvents butRemove As JalriZo.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Protected WithEvents lblDescription As JalriZo.Label
    Protected WithEvents txtDescription As RenmeNia.DtTextBox
    Protected WithEvents lblModuleType As JalriZo.Label
    Protected WithEvents cboModuleType As RenmeNia.DtComboBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DocumentLinkView As QualeRia.DataForm.DocumentLinkView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CalibModuleModelViewData1 = New BrideLia.DataAware.CalibModuleModelViewData()
        Me.txtModuleModel = New RenmeNia.DtTextBox()
        Me.lblModuleModel = New JalriZo.Label()
        Me.cboManufacturer = New RenmeNia.DtComboBox()
        Me.lblManufacturer = New JalriZo.Label()
        Me.lblDescription = New JalriZo.Label()
        Me.txtDescription = New RenmeNia.DtTextBox()
        Me.lblCommName = New JalriZo.Label()
        Me.txtCommName = New RenmeNia.DtTextBox()
        Me.cboModuleType = New RenmeNia.DtComboBox()
        Me.lblModuleType = New JalriZo.Label()
        Me.chkExternal = New RenmeNia.DtCheckBox()
        Me.lblExternal = New JalriZo.Label()
        Me.butAdd = New JalriZo.Button()
        Me.CompatibleCalibBxListView = New FenlaTec.List.BxObjectListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.lblCompatibleCalib = New JalriZo.Label()
        Me.AllCalibratorsEllaLinListView = New FenlaTec.List.BxObjectListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.lblAllCalibr = New JalriZo.Label()
        Me.butRemove = New JalriZo.Button()
        Me.DocumentLinkView = New QualeRia.DataForm.DocumentLinkView()
        Me.cboExcludeUncert = New RenmeNia.DtCheckBox()
        Me.lblExcludeUncert = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'CalibModuleModelViewData1
        '
        Me.CalibModuleModelViewData1.RenleRo = Nothing
        Me.CalibModuleModelViewData1.Manufacturer = Nothing
        Me.CalibModuleModelViewData1.Session = Nothing
        Me.CalibModuleModelViewData1.SourceDataChangedTimeStamp = New Date(2006, 1, 3, 13, 58, 59, 322)
        '
        'txtModuleModel
        '
        Me.txtModuleModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModuleModel.BackColor = System.Drawing.SystemColors.Window
        Me.txtModuleModel.BxDblClickNotepad = False
        Me.txtModuleModel.BxFieldId = "MODEL"
        Me.txtModuleModel.BxImportant = False
        Me.txtModuleModel.BxLabelField = Me.lblModuleModel
        Me.txtModuleModel.BxParallelField = Nothing
        Me.txtModuleModel.BxParallelParentField = Nothing
        Me.txtModuleModel.BxPreviousField = Nothing
        Me.txtModuleModel.BxTableId = "MODULEMODEL"
        Me.txtModuleModel.BxUserHidable = False
        Me.txtModuleModel.Location = New System.Drawing.Point(208, 24)
        Me.txtModuleModel.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtModuleModel.MaxLength = 50
        Me.txtModuleModel.Name = "txtModuleModel"
        Me.txtModuleModel.ReadOnly = True
        Me.txtModuleModel.Size = New System.Drawing.Size(392, 20)
        Me.txtModuleModel.TabIndex = 1
        '
        'lblModuleModel
        '
        Me.lblModuleModel.AutoEllipsis = True
        Me.lblModuleModel.BxParallelParentField = Me.txtModuleModel
        Me.lblModuleModel.BxPreviousField = Nothing
        Me.lblModuleModel.Location = New System.Drawing.Point(8, 24)
        Me.lblModuleModel.Name = "lblModuleModel"
        Me.lblModuleModel.Size = New System.Drawing.Size(200, 21)
        Me.lblModuleModel.TabIndex = 0
        Me.lblModuleModel.Text = "Model"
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
        Me.cboManufacturer.BxPreviousField = Me.txtModuleModel
        Me.cboManufacturer.BxTableId = "MODULEMODEL"
        Me.cboManufacturer.BxUserHidable = False
        Me.cboManufacturer.DiscardUpdate = False
        Me.cboManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboManufacturer.Enabled = False
        Me.cboManufacturer.Location = New System.Drawing.Point(208, 48)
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
        Me.lblManufacturer.Location = New System.Drawing.Point(8, 48)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(200, 21)
        Me.lblManufacturer.TabIndex = 2
        Me.lblManufacturer.Text = "Manufacturer"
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
        Me.txtDescription.BxTableId = "MODULEMODEL"
        Me.txtDescription.BxUserHidable = True
        Me.txtDescription.Location = New System.Drawing.Point(208, 73)
        Me.txtDescription.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtDescription.MaxLength = 100
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(392, 20)
        Me.txtDescription.TabIndex = 5
        '
        'lblCommName
        '
        Me.lblCommName.AutoEllipsis = True
        Me.lblCommName.BxParallelParentField = Me.txtCommName
        Me.lblCommName.BxPreviousField = Nothing
        Me.lblCommName.Location = New System.Drawing.Point(8, 122)
        Me.lblCommName.Name = "lblCommName"
        Me.lblCommName.Size = New System.Drawing.Size(200, 21)
        Me.lblCommName.TabIndex = 8
        Me.lblCommName.Text = "Communication Name"
        '
        'txtCommName
        '
        Me.txtCommName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCommName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCommName.BxDblClickNotepad = False
        Me.txtCommName.BxFieldId = "COMMNAME"
        Me.txtCommName.BxImportant = False
        Me.txtCommName.BxLabelField = Me.lblCommName
        Me.txtCommName.BxParallelField = Nothing
        Me.txtCommName.BxParallelParentField = Nothing
        Me.txtCommName.BxPreviousField = Me.cboModuleType
        Me.txtCommName.BxTableId = "MODULEMODEL"
        Me.txtCommName.BxUserHidable = False
        Me.txtCommName.Location = New System.Drawing.Point(208, 122)
        Me.txtCommName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtCommName.MaxLength = 50
        Me.txtCommName.Name = "txtCommName"
        Me.txtCommName.ReadOnly = True
        Me.txtCommName.Size = New System.Drawing.Size(392, 20)
        Me.txtCommName.TabIndex = 9
        '
        'cboModuleType
        '
        Me.cboModuleType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModuleType.BackColor = System.Drawing.SystemColors.Window
        Me.cboModuleType.BxEditable = False
        Me.cboModuleType.BxFieldId = "TYPECODE"
        Me.cboModuleType.BxImportant = False
        Me.cboModuleType.BxItemAddNew = False
        Me.cboModuleType.BxItemInFilterMode = False
        Me.cboModuleType.BxItemNothing = True
        Me.cboModuleType.BxLabelField = Me.lblModuleType
        Me.cboModuleType.BxListSource = Nothing
        Me.cboModuleType.BxParallelField = Nothing
        Me.cboModuleType.BxParallelParentField = Nothing
        Me.cboModuleType.BxPreviousField = Me.txtDescription
        Me.cboModuleType.BxTableId = "MODULEMODEL"
        Me.cboModuleType.BxUserHidable = False
        Me.cboModuleType.DiscardUpdate = False
        Me.cboModuleType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModuleType.Enabled = False
        Me.cboModuleType.Location = New System.Drawing.Point(208, 97)
        Me.cboModuleType.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboModuleType.Name = "cboModuleType"
        Me.cboModuleType.Size = New System.Drawing.Size(392, 21)
        Me.cboModuleType.TabIndex = 7
        '
        'lblModuleType
        '
        Me.lblModuleType.AutoEllipsis = True
        Me.lblModuleType.BxParallelParentField = Me.cboModuleType
        Me.lblModuleType.BxPreviousField = Nothing
        Me.lblModuleType.Location = New System.Drawing.Point(8, 97)
        Me.lblModuleType.Name = "lblModuleType"
        Me.lblModuleType.Size = New System.Drawing.Size(200, 21)
        Me.lblModuleType.TabIndex = 6
        Me.lblModuleType.Text = "Module Type"
        '
        'chkExternal
        '
        Me.chkExternal.BxFieldId = "EXTERNALMODULE"
        Me.chkExternal.BxImportant = False
        Me.chkExternal.BxLabelField = Me.lblExternal
        Me.chkExternal.BxParallelField = Nothing
        Me.chkExternal.BxParallelParentField = Nothing
        Me.chkExternal.BxPreviousField = Me.txtCommName
        Me.chkExternal.BxTableId = "MODULEMODEL"
        Me.chkExternal.BxUserHidable = False
        Me.chkExternal.Enabled = False
        Me.chkExternal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkExternal.Location = New System.Drawing.Point(208, 146)
        Me.chkExternal.Name = "chkExternal"
        Me.chkExternal.Size = New System.Drawing.Size(24, 21)
        Me.chkExternal.TabIndex = 11
        '
        'lblExternal
        '
        Me.lblExternal.AutoEllipsis = True
        Me.lblExternal.BxParallelParentField = Me.chkExternal
        Me.lblExternal.BxPreviousField = Nothing
        Me.lblExternal.Location = New System.Drawing.Point(8, 146)
        Me.lblExternal.Name = "lblExternal"
        Me.lblExternal.Size = New System.Drawing.Size(200, 21)
        Me.lblExternal.TabIndex = 10
        Me.lblExternal.Text = "External"
        '
        'butAdd
        '
        Me.butAdd.AutoEllipsis = True
        Me.butAdd.BxLabelField = Nothing
        Me.butAdd.BxParallelField = Nothing
        Me.butAdd.BxParallelParentField = Nothing
        Me.butAdd.BxPreviousField = Nothing
        Me.butAdd.BxTextSel = JalriZo.GeneralTexts.NONE
        Me.butAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butAdd.Location = New System.Drawing.Point(174, 229)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(80, 24)
        Me.butAdd.TabIndex = 14
        Me.butAdd.Text = "Add ->"
        '
        'CompatibleCalibBxListView
        '
        Me.CompatibleCalibBxListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CompatibleCalibBxListView.BxShowPopUpMenu = False
        Me.CompatibleCalibBxListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.CompatibleCalibBxListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CompatibleCalibBxListView.Location = New System.Drawing.Point(263, 229)
        Me.CompatibleCalibBxListView.Name = "CompatibleCalibBxListView"
        Me.CompatibleCalibBxListView.Size = New System.Drawing.Size(156, 369)
        Me.CompatibleCalibBxListView.TabIndex = 17
        Me.CompatibleCalibBxListView.UseCompatibleStateImageBehavior = False
        Me.CompatibleCalibBxListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        '
        'lblCompatibleCalib
        '
        Me.lblCompatibleCalib.AutoEllipsis = True
        Me.lblCompatibleCalib.BxParallelParentField = Nothing
        Me.lblCompatibleCalib.BxPreviousField = Nothing
        Me.lblCompatibleCalib.Location = New System.Drawing.Point(263, 199)
        Me.lblCompatibleCalib.Name = "lblCompatibleCalib"
        Me.lblCompatibleCalib.Size = New System.Drawing.Size(156, 28)
        Me.lblCompatibleCalib.TabIndex = 16
        Me.lblCompatibleCalib.Text = "Compatible Calibrator Models"
        Me.lblCompatibleCalib.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AllCalibratorsEllaLinListView
        '
        Me.AllCalibratorsEllaLinListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AllCalibratorsEllaLinListView.BxShowPopUpMenu = False
        Me.AllCalibratorsEllaLinListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.AllCalibratorsEllaLinListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.AllCalibratorsEllaLinListView.Location = New System.Drawing.Point(8, 229)
        Me.AllCalibratorsEllaLinListView.Name = "AllCalibratorsEllaLinListView"
        Me.AllCalibratorsEllaLinListView.Size = New System.Drawing.Size(156, 369)
        Me.AllCalibratorsEllaLinListView.TabIndex = 13
        Me.AllCalibratorsEllaLinListView.UseCompatibleStateImageBehavior = False
        Me.AllCalibratorsEllaLinListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        '
        'lblAllCalibr
        '
        Me.lblAllCalibr.AutoEllipsis = True
        Me.lblAllCalibr.BxParallelParentField = Nothing
        Me.lblAllCalibr.BxPreviousField = Nothing
        Me.lblAllCalibr.Location = New System.Drawing.Point(8, 199)
        Me.lblAllCalibr.Name = "lblAllCalibr"
        Me.lblAllCalibr.Size = New System.Drawing.Size(156, 28)
        Me.lblAllCalibr.TabIndex = 12
        Me.lblAllCalibr.Text = "All Calibrator Models"
        Me.lblAllCalibr.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'butRemove
        '
        Me.butRemove.AutoEllipsis = True
        Me.butRemove.BxLabelField = Nothing
        Me.butRemove.BxParallelField = Nothing
        Me.butRemove.BxParallelParentField = Nothing
        Me.butRemove.BxPreviousField = Nothing
        Me.butRemove.BxTextSel = JalriZo.GeneralTexts.NONE
        Me.butRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRemove.Location = New System.Drawing.Point(174, 261)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(80, 24)
        Me.butRemove.TabIndex = 15
        Me.butRemove.Text = "<- Remove"
        '
        'DocumentLinkView
        '
        Me.DocumentLinkView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentLinkView.BackColor = System.Drawing.SystemColors.Window
        Me.DocumentLinkView.BxCaption = "Document Links"
        Me.DocumentLinkView.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.NORMAL
        Me.DocumentLinkView.BxDataSource = Nothing
        Me.DocumentLinkView.BxElectronicSignatureClientEmbedder = Nothing
        Me.DocumentLinkView.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
        Me.DocumentLinkView.BxExternalDataValidator = Nothing
        Me.DocumentLinkView.BxHelpURL = Nothing
        Me.DocumentLinkView.BxParallelField = Nothing
        Me.DocumentLinkView.BxParallelParentField = Nothing
        Me.DocumentLinkView.BxParentControlled = True
        Me.DocumentLinkView.BxPreviousField = Nothing
        Me.DocumentLinkView.BxSeparatorLine = False
        Me.DocumentLinkView.BxShowCaption = True
        Me.DocumentLinkView.BxViewID = Nothing
        Me.DocumentLinkView.forceUpdateFromSource = False
        Me.DocumentLinkView.HiddenFieldServices = Nothing
        Me.DocumentLinkView.Location = New System.Drawing.Point(0, 604)
        Me.DocumentLinkView.Name = "DocumentLinkView"
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.parentTypeCode = CType(0, ValtaRa.Constants.ParentTypes)
        Me.DocumentLinkView.Size = New System.Drawing.Size(604, 134)
        Me.DocumentLinkView.TabIndex = 27
        '
        'cboExcludeUncert
        '
        Me.cboExcludeUncert.BxFieldId = "EXCLUDEUNCERTAINTY"
        Me.cboExcludeUncert.BxImportant = False
        Me.cboExcludeUncert.BxLabelField = Me.lblExcludeUncert
        Me.cboExcludeUncert.BxParallelField = Nothing
        Me.cboExcludeUncert.BxParallelParentField = Nothing
        Me.cboExcludeUncert.BxPreviousField = Me.chkExternal
        Me.cboExcludeUncert.BxTableId = "MODULEMODEL"
        Me.cboExcludeUncert.BxUserHidable = False
        Me.cboExcludeUncert.Enabled = False
        Me.cboExcludeUncert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboExcludeUncert.Location = New System.Drawing.Point(208, 171)
        Me.cboExcludeUncert.Name = "cboExcludeUncert"
        Me.cboExcludeUncert.Size = New System.Drawing.Size(24, 21)
        Me.cboExcludeUncert.TabIndex = 29
        '
        'lblExcludeUncert
        '
        Me.lblExcludeUncert.AutoEllipsis = True
        Me.lblExcludeUncert.BxParallelParentField = Me.cboExcludeUncert
        Me.lblExcludeUncert.BxPreviousField = Nothing
        Me.lblExcludeUncert.Location = New System.Drawing.Point(8, 171)
        Me.lblExcludeUncert.Name = "lblExcludeUncert"
        Me.lblExcludeUncert.Size = New System.Drawing.Size(200, 29)
        Me.lblExcludeUncert.TabIndex = 28
        Me.lblExcludeUncert.Text = "Exclude uncertainty when combined with other modules"
        '
        'CalModuleModelView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(300, 260)
        Me.BxCaption = "Calibrator module model"
        Me.BxDataSource = Me.CalibModuleModelViewData1
        Me.BxShowCaption = True
        Me.Controls.Add(Me.cboExcludeUncert)
        Me.Controls.Add(Me.lblExcludeUncert)
        Me.Controls.Add(Me.DocumentLinkView)
        Me.Controls.Add(Me.lblModuleType)
        Me.Controls.Add(Me.cboModuleType)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.lblAllCalibr)
        Me.Controls.Add(Me.AllCalibratorsEllaLinListView)
        Me.Controls.Add(Me.lblCompatibleCalib)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.CompatibleCalibBxListView)
        Me.Controls.Add(Me.chkExternal)
        Me.Controls.Add(Me.lblExternal)
        Me.Controls.Add(Me.lblCommName)
        Me.Controls.Add(Me.txtCommName)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtModuleModel)
        Me.Controls.Add(Me.lblManufacturer)
        Me.Controls.Add(Me.lblModuleModel)
        Me.Controls.Add(Me.cboManufacturer)
        Me.Name = "CalModuleModelView"
        Me.Size = New System.Drawing.Size(608, 740)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
