<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManufModels
    Inherits JalriZo.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (manufacturDataView Is Nothing) Then
                manufacturDataView.Dispose()
            End If
            If Not (modelDataView Is Nothing) Then
                modelDataView.Dispose()
            End If
            If Not (calibratorModelDataView Is Nothing) Then
                calibratorModelDataView.Dispose()
            End If
            If Not (calModuleModelDataView Is Nothing) Then
                calModuleModelDataView.Dispose()
            End If
            Me.ManufModelTreeView1.Dispose()
        End If
        MyBase.Dispose(disposing)


    End Sub

    Protected WithEvents ManufModelTreeView1 As BrideLia.DataAware.ManufModelTreeView
    Protected WithEvents panTree As System.Windows.Forms.Panel
    Protected WithEvents EditButtonBar1 As QualeRia.EditButtonBar
    Protected WithEvents Splitter1 As System.Windows.Forms.Splitter
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManufModels))
        Me.ManufModelTreeView1 = New BrideLia.DataAware.ManufModelTreeView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.panTree = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.treeManufModel = New NorleRen.Tree.EllaLinTreeView()
        Me.mnuPopTree = New System.Windows.Forms.ContextMenu()
        Me.MenuItemNew = New System.Windows.Forms.MenuItem()
        Me.mnuNewItemManufacturer = New System.Windows.Forms.MenuItem()
        Me.mnuNewItemDeviceModel = New System.Windows.Forms.MenuItem()
        Me.mnuNewItemCalibratorModel = New System.Windows.Forms.MenuItem()
        Me.mnuNewItemCalibratorModuleModel = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItemDelete = New System.Windows.Forms.MenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuNew = New System.Windows.Forms.MenuItem()
        Me.mnuNewManufacturer = New System.Windows.Forms.MenuItem()
        Me.mnuNewDeviceModel = New System.Windows.Forms.MenuItem()
        Me.mnuNewCalibratorModel = New System.Windows.Forms.MenuItem()
        Me.mnuNewCalibratorModuleModel = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuEdit = New System.Windows.Forms.MenuItem()
        Me.mnuCancel = New System.Windows.Forms.MenuItem()
        Me.mnuSave = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.mnuClose = New System.Windows.Forms.MenuItem()
        Me.mnuTools = New System.Windows.Forms.MenuItem()
        Me.mnuToolsRefresh = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.EditButtonBar1 = New QualeRia.EditButtonBar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblErrorMessage = New JalriZo.Label()
        Me.panContainer = New System.Windows.Forms.Panel()
        Me.panTree.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ManufModelTreeView1
        '
        Me.ManufModelTreeView1.Session = Nothing
        Me.ManufModelTreeView1.SourceDataChangedTimeStamp = New Date(2009, 9, 4, 15, 5, 57, 43)
        Me.ManufModelTreeView1.State = BrideLia.DataAware.ManufModelTreeView.States.DEV_CAL_MOD
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(200, 28)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 500)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'panTree
        '
        Me.panTree.Controls.Add(Me.GroupBox1)
        Me.panTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTree.Location = New System.Drawing.Point(0, 28)
        Me.panTree.Name = "panTree"
        Me.panTree.Size = New System.Drawing.Size(200, 500)
        Me.panTree.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.treeManufModel)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(195, 495)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'treeManufModel
        '
        Me.treeManufModel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeManufModel.BxInitialLevels = 2
        Me.treeManufModel.BxMaxLevels = 2
        Me.treeManufModel.BxSelectedCarrierNode = Nothing
        Me.treeManufModel.BxSelectedObject = Nothing
        Me.treeManufModel.BxSelectEnabled = True
        Me.treeManufModel.BxShowTreeViewItemCount = False
        Me.treeManufModel.BxTreeHandler = Nothing
        Me.treeManufModel.BxTreeSource = Me.ManufModelTreeView1
        Me.treeManufModel.ContextMenu = Me.mnuPopTree
        Me.treeManufModel.HideSelection = False
        Me.treeManufModel.Location = New System.Drawing.Point(3, 8)
        Me.treeManufModel.Name = "treeManufModel"
        Me.treeManufModel.ShowLines = False
        Me.treeManufModel.ShowNodeToolTips = True
        Me.treeManufModel.Size = New System.Drawing.Size(188, 482)
        Me.treeManufModel.TabIndex = 1
        '
        'mnuPopTree
        '
        Me.mnuPopTree.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemNew, Me.MenuItem3, Me.MenuItemDelete})
        '
        'MenuItemNew
        '
        Me.MenuItemNew.Index = 0
        Me.MenuItemNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewItemManufacturer, Me.mnuNewItemDeviceModel, Me.mnuNewItemCalibratorModel, Me.mnuNewItemCalibratorModuleModel})
        Me.MenuItemNew.Text = "&New"
        '
        'mnuNewItemManufacturer
        '
        Me.mnuNewItemManufacturer.Index = 0
        Me.mnuNewItemManufacturer.Text = "Manufacturer..."
        '
        'mnuNewItemDeviceModel
        '
        Me.mnuNewItemDeviceModel.Index = 1
        Me.mnuNewItemDeviceModel.Text = "&Device Model..."
        '
        'mnuNewItemCalibratorModel
        '
        Me.mnuNewItemCalibratorModel.Index = 2
        Me.mnuNewItemCalibratorModel.Text = "&Calibrator Model..."
        '
        'mnuNewItemCalibratorModuleModel
        '
        Me.mnuNewItemCalibratorModuleModel.Index = 3
        Me.mnuNewItemCalibratorModuleModel.Text = "Calibrator &Module Model..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'MenuItemDelete
        '
        Me.MenuItemDelete.Index = 2
        Me.MenuItemDelete.Text = "&Delete"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.MenuItem1, Me.mnuDelete, Me.MenuItem2, Me.mnuEdit, Me.mnuCancel, Me.mnuSave, Me.MenuItem7, Me.mnuClose})
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewManufacturer, Me.mnuNewDeviceModel, Me.mnuNewCalibratorModel, Me.mnuNewCalibratorModuleModel})
        Me.mnuNew.Text = "&New"
        '
        'mnuNewManufacturer
        '
        Me.mnuNewManufacturer.Index = 0
        Me.mnuNewManufacturer.Text = "Manufacturer..."
        '
        'mnuNewDeviceModel
        '
        Me.mnuNewDeviceModel.Index = 1
        Me.mnuNewDeviceModel.Text = "&Device Model..."
        '
        'mnuNewCalibratorModel
        '
        Me.mnuNewCalibratorModel.Index = 2
        Me.mnuNewCalibratorModel.Text = "&Calibrator Model..."
        '
        'mnuNewCalibratorModuleModel
        '
        Me.mnuNewCalibratorModuleModel.Index = 3
        Me.mnuNewCalibratorModuleModel.Text = "Calibrator &Module Model..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 2
        Me.mnuDelete.Text = "&Delete"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 4
        Me.mnuEdit.Text = "&Edit Record"
        '
        'mnuCancel
        '
        Me.mnuCancel.Index = 5
        Me.mnuCancel.Text = "C&ancel Changes"
        '
        'mnuSave
        '
        Me.mnuSave.Index = 6
        Me.mnuSave.Text = "&Save Record"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 7
        Me.MenuItem7.Text = "-"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 8
        Me.mnuClose.Text = "&Close"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 1
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsRefresh})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsRefresh
        '
        Me.mnuToolsRefresh.Index = 0
        Me.mnuToolsRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuToolsRefresh.Text = "&Refresh"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelp.Text = "&Help"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.EditButtonBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(766, 28)
        Me.Panel1.TabIndex = 0
        '
        'EditButtonBar1
        '
        Me.EditButtonBar1.BxCancelEnabled = True
        Me.EditButtonBar1.BxEditableObject = Nothing
        Me.EditButtonBar1.BxEditEnabled = True
        Me.EditButtonBar1.BxNewEnabled = True
        Me.EditButtonBar1.BxSaveEnabled = True
        Me.EditButtonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditButtonBar1.HelpURL = Nothing
        Me.EditButtonBar1.Location = New System.Drawing.Point(0, 0)
        Me.EditButtonBar1.Name = "EditButtonBar1"
        Me.EditButtonBar1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.EditButtonBar1.Size = New System.Drawing.Size(766, 28)
        Me.EditButtonBar1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(204, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(562, 500)
        Me.Panel2.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lblErrorMessage)
        Me.GroupBox2.Controls.Add(Me.panContainer)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(558, 495)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErrorMessage.AutoEllipsis = True
        Me.lblErrorMessage.BxParallelParentField = Nothing
        Me.lblErrorMessage.BxPreviousField = Nothing
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMessage.Location = New System.Drawing.Point(3, 8)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(552, 483)
        Me.lblErrorMessage.TabIndex = 13
        Me.lblErrorMessage.Text = "Pick from the list an Item to be viewed"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panContainer
        '
        Me.panContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panContainer.Location = New System.Drawing.Point(3, 8)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(552, 483)
        Me.panContainer.TabIndex = 2
        '
        'frmManufModels
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BxHelpURL = "WordDocuments\devicemanufacturers.htm"
        Me.ClientSize = New System.Drawing.Size(766, 528)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panTree)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmManufModels"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = ""
        Me.Text = "Manufacturers and Models"
        Me.panTree.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuNewManufacturer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewDeviceModel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewCalibratorModel As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPopTree As System.Windows.Forms.ContextMenu
    Protected WithEvents MenuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Protected WithEvents treeManufModel As NorleRen.Tree.EllaLinTreeView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Protected WithEvents panContainer As System.Windows.Forms.Panel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Protected WithEvents MenuItemNew As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemManufacturer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemDeviceModel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemCalibratorModel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemCalibratorModuleModel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewCalibratorModuleModel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents lblErrorMessage As JalriZo.Label
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsRefresh As System.Windows.Forms.MenuItem
End Class
