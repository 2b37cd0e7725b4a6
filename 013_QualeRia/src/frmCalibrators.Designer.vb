Partial Class frmCalibrators
    Inherits JalriZo.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not CalModuleDataView Is Nothing Then CalModuleDataView.Dispose()
            If Not CalRangeDataView Is Nothing Then CalRangeDataView.Dispose()
            If Not CalibratorDataView Is Nothing Then CalibratorDataView.Dispose()

            Me.CompatibleModulesList1.Dispose()

            Me.ModuleByCalibratorList1.Dispose()

            Me.CalibratorsTreeView1.Dispose()

            Me.CalibratorModulesTreeView1.Dispose()

        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents CompatibleModulesList1 As BrideLia.DataAware.CompatibleModulesList
    Protected WithEvents ModuleByCalibratorList1 As BrideLia.DataAware.CompatibleModulesList
    Protected WithEvents butDetectCal As JalriZo.Button
    Protected WithEvents panContainer As System.Windows.Forms.Panel
    Protected WithEvents Panel2 As System.Windows.Forms.Panel
    Protected WithEvents butAdd As JalriZo.Button
    Protected WithEvents lblModules As JalriZo.Label
    Protected WithEvents FreeModulesBxListView As NorleRen.List.EllaLinListView
    Protected WithEvents butRemove As JalriZo.Button
    Protected WithEvents InstalledModBxListView As NorleRen.List.EllaLinListView
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuNewCalibrator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewModule As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents lblFreeModules As JalriZo.Label
    Protected WithEvents CalibratorsTreeView1 As BrideLia.DataAware.CalibratorsTreeView
    Protected WithEvents Splitter1 As System.Windows.Forms.Splitter
    Private components As System.ComponentModel.IContainer
    Protected WithEvents EditButtonBar1 As EditButtonBar
    Protected WithEvents panTree As System.Windows.Forms.Panel
    Protected WithEvents TabControl2 As System.Windows.Forms.TabControl
    Protected WithEvents TabControl1 As System.Windows.Forms.TabControl
    Protected WithEvents tabCalibrator As JalriZo.TabPage
    Protected WithEvents tabModule As JalriZo.TabPage
    Protected WithEvents treeCalibrator As NorleRen.Tree.EllaLinTreeView
    Protected WithEvents treeCalModule As NorleRen.Tree.EllaLinTreeView
    Protected WithEvents CalibratorModulesTreeView1 As BrideLia.DataAware.CalibratorModulesTreeView
    Protected WithEvents TabData As JalriZo.TabPage
    Protected WithEvents TabInstallModules As JalriZo.TabPage
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewModuleRange As System.Windows.Forms.MenuItem
    Friend WithEvents panTabs As System.Windows.Forms.Panel
    Protected WithEvents cboCalibratorQuery As NorleRen.Combo.EllaLinCombo
    Protected WithEvents cboModuleQuery As NorleRen.Combo.EllaLinCombo
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDBCalibratorManufacturers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDetectCalibrator As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemCalibrator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemModule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewItemModuleRange As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopTree As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents lblErrorMessage As JalriZo.Label
    Friend WithEvents mnuToolsRefresh As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalibrators))
        Me.CalibratorsTreeView1 = New BrideLia.DataAware.CalibratorsTreeView
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.panTree = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabCalibrator = New JalriZo.TabPage
        Me.cboCalibratorQuery = New NorleRen.Combo.EllaLinCombo
        Me.treeCalibrator = New NorleRen.Tree.EllaLinTreeView
        Me.mnuPopTree = New System.Windows.Forms.ContextMenu
        Me.MenuItemNew = New System.Windows.Forms.MenuItem
        Me.mnuNewItemCalibrator = New System.Windows.Forms.MenuItem
        Me.mnuNewItemModule = New System.Windows.Forms.MenuItem
        Me.mnuNewItemModuleRange = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem
        Me.MenuItemDelete = New System.Windows.Forms.MenuItem
        Me.tabModule = New JalriZo.TabPage
        Me.cboModuleQuery = New NorleRen.Combo.EllaLinCombo
        Me.treeCalModule = New NorleRen.Tree.EllaLinTreeView
        Me.CalibratorModulesTreeView1 = New BrideLia.DataAware.CalibratorModulesTreeView
        Me.butDetectCal = New JalriZo.Button
        Me.ModuleByCalibratorList1 = New BrideLia.DataAware.CompatibleModulesList
        Me.CompatibleModulesList1 = New BrideLia.DataAware.CompatibleModulesList
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabData = New JalriZo.TabPage
        Me.lblErrorMessage = New JalriZo.Label
        Me.panContainer = New System.Windows.Forms.Panel
        Me.TabInstallModules = New JalriZo.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.butAdd = New JalriZo.Button
        Me.lblModules = New JalriZo.Label
        Me.lblFreeModules = New JalriZo.Label
        Me.FreeModulesBxListView = New NorleRen.List.EllaLinListView
        Me.butRemove = New JalriZo.Button
        Me.InstalledModBxListView = New NorleRen.List.EllaLinListView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.EditButtonBar1 = New EditButtonBar
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuNewCalibrator = New System.Windows.Forms.MenuItem
        Me.mnuNewModule = New System.Windows.Forms.MenuItem
        Me.mnuNewModuleRange = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.mnuDatabase = New System.Windows.Forms.MenuItem
        Me.mnuDBCalibratorManufacturers = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuToolsDetectCalibrator = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuToolsOptions = New System.Windows.Forms.MenuItem
        Me.mnuToolsRefresh = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.panTabs = New System.Windows.Forms.Panel
        Me.panTree.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabCalibrator.SuspendLayout()
        Me.tabModule.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabData.SuspendLayout()
        Me.TabInstallModules.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.panTabs.SuspendLayout()
        Me.SuspendLayout()
        '
        'CalibratorsTreeView1
        '
        Me.CalibratorsTreeView1.Query = Nothing
        Me.CalibratorsTreeView1.Session = Nothing
        Me.CalibratorsTreeView1.SourceDataChangedTimeStamp = New Date(2005, 3, 18, 10, 57, 9, 716)
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(208, 28)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 474)
        Me.Splitter1.TabIndex = 8
        Me.Splitter1.TabStop = False
        '
        'panTree
        '
        Me.panTree.Controls.Add(Me.TabControl1)
        Me.panTree.Controls.Add(Me.butDetectCal)
        Me.panTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTree.Location = New System.Drawing.Point(0, 28)
        Me.panTree.Name = "panTree"
        Me.panTree.Padding = New System.Windows.Forms.Padding(4, 4, 0, 0)
        Me.panTree.Size = New System.Drawing.Size(208, 474)
        Me.panTree.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabCalibrator)
        Me.TabControl1.Controls.Add(Me.tabModule)
        Me.TabControl1.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(204, 440)
        Me.TabControl1.TabIndex = 1
        '
        'tabCalibrator
        '
        Me.tabCalibrator.Controls.Add(Me.cboCalibratorQuery)
        Me.tabCalibrator.Controls.Add(Me.treeCalibrator)
        Me.tabCalibrator.Location = New System.Drawing.Point(4, 22)
        Me.tabCalibrator.Name = "tabCalibrator"
        Me.tabCalibrator.Padding = New System.Windows.Forms.Padding(0, 32, 0, 0)
        Me.tabCalibrator.Size = New System.Drawing.Size(196, 414)
        Me.tabCalibrator.TabIndex = 1
        Me.tabCalibrator.Text = "Calibrators"
        '
        'cboCalibratorQuery
        '
        Me.cboCalibratorQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCalibratorQuery.BxItemAddNew = False
        Me.cboCalibratorQuery.BxItemNothing = False
        Me.cboCalibratorQuery.BxListSource = Nothing
        Me.cboCalibratorQuery.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCalibratorQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalibratorQuery.ImageList = Nothing
        Me.cboCalibratorQuery.ItemHeight = 16
        Me.cboCalibratorQuery.Location = New System.Drawing.Point(4, 4)
        Me.cboCalibratorQuery.Name = "cboCalibratorQuery"
        Me.cboCalibratorQuery.Size = New System.Drawing.Size(192, 22)
        Me.cboCalibratorQuery.TabIndex = 3
        '
        'treeCalibrator
        '
        Me.treeCalibrator.BxInitialLevels = 2
        Me.treeCalibrator.BxMaxLevels = 4
        Me.treeCalibrator.BxSelectedCarrierNode = Nothing
        Me.treeCalibrator.BxSelectedObject = Nothing
        Me.treeCalibrator.BxSelectEnabled = True
        Me.treeCalibrator.BxShowTreeViewItemCount = False
        Me.treeCalibrator.BxTreeHandler = Nothing
        Me.treeCalibrator.BxTreeSource = Me.CalibratorsTreeView1
        Me.treeCalibrator.ContextMenu = Me.mnuPopTree
        Me.treeCalibrator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeCalibrator.HideSelection = False
        Me.treeCalibrator.Location = New System.Drawing.Point(0, 32)
        Me.treeCalibrator.Name = "treeCalibrator"
        Me.treeCalibrator.ShowNodeToolTips = True
        Me.treeCalibrator.ShowRootLines = False
        Me.treeCalibrator.Size = New System.Drawing.Size(196, 382)
        Me.treeCalibrator.TabIndex = 4
        '
        'mnuPopTree
        '
        Me.mnuPopTree.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemNew, Me.MenuItem5, Me.MenuItemCopy, Me.MenuItemDelete})
        '
        'MenuItemNew
        '
        Me.MenuItemNew.Index = 0
        Me.MenuItemNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewItemCalibrator, Me.mnuNewItemModule, Me.mnuNewItemModuleRange})
        Me.MenuItemNew.Text = "New"
        '
        'mnuNewItemCalibrator
        '
        Me.mnuNewItemCalibrator.Index = 0
        Me.mnuNewItemCalibrator.Text = "&Calibrator..."
        '
        'mnuNewItemModule
        '
        Me.mnuNewItemModule.Index = 1
        Me.mnuNewItemModule.Text = "&Module..."
        '
        'mnuNewItemModuleRange
        '
        Me.mnuNewItemModuleRange.Index = 2
        Me.mnuNewItemModuleRange.Text = "Module &Range..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 2
        Me.MenuItemCopy.Text = "&Copy"
        '
        'MenuItemDelete
        '
        Me.MenuItemDelete.Index = 3
        Me.MenuItemDelete.Text = "&Delete"
        '
        'tabModule
        '
        Me.tabModule.Controls.Add(Me.cboModuleQuery)
        Me.tabModule.Controls.Add(Me.treeCalModule)
        Me.tabModule.Location = New System.Drawing.Point(4, 22)
        Me.tabModule.Name = "tabModule"
        Me.tabModule.Padding = New System.Windows.Forms.Padding(0, 32, 0, 0)
        Me.tabModule.Size = New System.Drawing.Size(196, 414)
        Me.tabModule.TabIndex = 0
        Me.tabModule.Text = "Modules"
        Me.tabModule.Visible = False
        '
        'cboModuleQuery
        '
        Me.cboModuleQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModuleQuery.BxItemAddNew = False
        Me.cboModuleQuery.BxItemNothing = False
        Me.cboModuleQuery.BxListSource = Nothing
        Me.cboModuleQuery.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboModuleQuery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModuleQuery.ImageList = Nothing
        Me.cboModuleQuery.ItemHeight = 16
        Me.cboModuleQuery.Location = New System.Drawing.Point(4, 4)
        Me.cboModuleQuery.Name = "cboModuleQuery"
        Me.cboModuleQuery.Size = New System.Drawing.Size(192, 22)
        Me.cboModuleQuery.TabIndex = 6
        '
        'treeCalModule
        '
        Me.treeCalModule.BxInitialLevels = 2
        Me.treeCalModule.BxMaxLevels = 3
        Me.treeCalModule.BxSelectedCarrierNode = Nothing
        Me.treeCalModule.BxSelectedObject = Nothing
        Me.treeCalModule.BxSelectEnabled = True
        Me.treeCalModule.BxShowTreeViewItemCount = False
        Me.treeCalModule.BxTreeHandler = Nothing
        Me.treeCalModule.BxTreeSource = Me.CalibratorModulesTreeView1
        Me.treeCalModule.ContextMenu = Me.mnuPopTree
        Me.treeCalModule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeCalModule.HideSelection = False
        Me.treeCalModule.Location = New System.Drawing.Point(0, 32)
        Me.treeCalModule.Name = "treeCalModule"
        Me.treeCalModule.ShowNodeToolTips = True
        Me.treeCalModule.ShowRootLines = False
        Me.treeCalModule.Size = New System.Drawing.Size(196, 382)
        Me.treeCalModule.TabIndex = 7
        '
        'CalibratorModulesTreeView1
        '
        Me.CalibratorModulesTreeView1.Query = Nothing
        Me.CalibratorModulesTreeView1.Session = Nothing
        Me.CalibratorModulesTreeView1.SourceDataChangedTimeStamp = New Date(2005, 3, 18, 10, 57, 10, 106)
        '
        'butDetectCal
        '
        Me.butDetectCal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDetectCal.AutoEllipsis = True
        Me.butDetectCal.BxLabelField = Nothing
        Me.butDetectCal.BxParallelField = Nothing
        Me.butDetectCal.BxParallelParentField = Nothing
        Me.butDetectCal.BxPreviousField = Nothing
        Me.butDetectCal.BxTextSel = JalriZo.GeneralTexts.NOTSPECIFIED
        Me.butDetectCal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDetectCal.Location = New System.Drawing.Point(12, 446)
        Me.butDetectCal.Name = "butDetectCal"
        Me.butDetectCal.Size = New System.Drawing.Size(188, 23)
        Me.butDetectCal.TabIndex = 5
        Me.butDetectCal.Text = "D&etect Calibrator"
        '
        'ModuleByCalibratorList1
        '
        Me.ModuleByCalibratorList1.Calibrator = Nothing
        Me.ModuleByCalibratorList1.InCalibrator = True
        Me.ModuleByCalibratorList1.Session = Nothing
        Me.ModuleByCalibratorList1.SourceDataChangedTimeStamp = New Date(2005, 3, 18, 10, 57, 10, 138)
        '
        'CompatibleModulesList1
        '
        Me.CompatibleModulesList1.Calibrator = Nothing
        Me.CompatibleModulesList1.InCalibrator = False
        Me.CompatibleModulesList1.Session = Nothing
        Me.CompatibleModulesList1.SourceDataChangedTimeStamp = New Date(2005, 3, 18, 10, 57, 10, 138)
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabData)
        Me.TabControl2.Controls.Add(Me.TabInstallModules)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(620, 474)
        Me.TabControl2.TabIndex = 10
        '
        'TabData
        '
        Me.TabData.Controls.Add(Me.lblErrorMessage)
        Me.TabData.Controls.Add(Me.panContainer)
        Me.TabData.Location = New System.Drawing.Point(4, 22)
        Me.TabData.Name = "TabData"
        Me.TabData.Size = New System.Drawing.Size(612, 448)
        Me.TabData.TabIndex = 0
        Me.TabData.Text = "Properties"
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.AutoEllipsis = True
        Me.lblErrorMessage.BxParallelParentField = Nothing
        Me.lblErrorMessage.BxPreviousField = Nothing
        Me.lblErrorMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(612, 448)
        Me.lblErrorMessage.TabIndex = 12
        Me.lblErrorMessage.Text = "Pick from the list an Item to be viewed"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panContainer
        '
        Me.panContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panContainer.Location = New System.Drawing.Point(0, 0)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(612, 448)
        Me.panContainer.TabIndex = 11
        '
        'TabInstallModules
        '
        Me.TabInstallModules.Controls.Add(Me.Panel2)
        Me.TabInstallModules.Location = New System.Drawing.Point(4, 22)
        Me.TabInstallModules.Name = "TabInstallModules"
        Me.TabInstallModules.Size = New System.Drawing.Size(612, 448)
        Me.TabInstallModules.TabIndex = 1
        Me.TabInstallModules.Text = "Installed Modules"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.butAdd)
        Me.Panel2.Controls.Add(Me.lblModules)
        Me.Panel2.Controls.Add(Me.lblFreeModules)
        Me.Panel2.Controls.Add(Me.FreeModulesBxListView)
        Me.Panel2.Controls.Add(Me.butRemove)
        Me.Panel2.Controls.Add(Me.InstalledModBxListView)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(612, 448)
        Me.Panel2.TabIndex = 12
        '
        'butAdd
        '
        Me.butAdd.AutoEllipsis = True
        Me.butAdd.BackColor = System.Drawing.SystemColors.Control
        Me.butAdd.BxLabelField = Nothing
        Me.butAdd.BxParallelField = Nothing
        Me.butAdd.BxParallelParentField = Nothing
        Me.butAdd.BxPreviousField = Nothing
        Me.butAdd.BxTextSel = JalriZo.GeneralTexts.NOTSPECIFIED
        Me.butAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butAdd.Location = New System.Drawing.Point(230, 54)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(102, 23)
        Me.butAdd.TabIndex = 15
        Me.butAdd.Text = "Add ->"
        Me.butAdd.UseVisualStyleBackColor = False
        '
        'lblModules
        '
        Me.lblModules.AutoEllipsis = True
        Me.lblModules.BxParallelParentField = Nothing
        Me.lblModules.BxPreviousField = Nothing
        Me.lblModules.Location = New System.Drawing.Point(356, 4)
        Me.lblModules.Name = "lblModules"
        Me.lblModules.Size = New System.Drawing.Size(202, 16)
        Me.lblModules.TabIndex = 17
        Me.lblModules.Text = "Installed Modules"
        '
        'lblFreeModules
        '
        Me.lblFreeModules.AutoEllipsis = True
        Me.lblFreeModules.BxParallelParentField = Nothing
        Me.lblFreeModules.BxPreviousField = Nothing
        Me.lblFreeModules.Location = New System.Drawing.Point(6, 4)
        Me.lblFreeModules.Name = "lblFreeModules"
        Me.lblFreeModules.Size = New System.Drawing.Size(202, 16)
        Me.lblFreeModules.TabIndex = 13
        Me.lblFreeModules.Text = "Free Modules"
        '
        'FreeModulesBxListView
        '
        Me.FreeModulesBxListView.AllowDrop = True
        Me.FreeModulesBxListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FreeModulesBxListView.AutoArrange = False
        Me.FreeModulesBxListView.BxListSource = Me.CompatibleModulesList1
        Me.FreeModulesBxListView.Location = New System.Drawing.Point(6, 24)
        Me.FreeModulesBxListView.Name = "FreeModulesBxListView"
        Me.FreeModulesBxListView.Size = New System.Drawing.Size(202, 403)
        Me.FreeModulesBxListView.TabIndex = 14
        Me.FreeModulesBxListView.UseCompatibleStateImageBehavior = False
        Me.FreeModulesBxListView.View = System.Windows.Forms.View.List
        '
        'butRemove
        '
        Me.butRemove.AutoEllipsis = True
        Me.butRemove.BackColor = System.Drawing.SystemColors.Control
        Me.butRemove.BxLabelField = Nothing
        Me.butRemove.BxParallelField = Nothing
        Me.butRemove.BxParallelParentField = Nothing
        Me.butRemove.BxPreviousField = Nothing
        Me.butRemove.BxTextSel = JalriZo.GeneralTexts.NOTSPECIFIED
        Me.butRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRemove.Location = New System.Drawing.Point(230, 82)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(102, 23)
        Me.butRemove.TabIndex = 16
        Me.butRemove.Text = "<- Remove"
        Me.butRemove.UseVisualStyleBackColor = False
        '
        'InstalledModBxListView
        '
        Me.InstalledModBxListView.AllowDrop = True
        Me.InstalledModBxListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InstalledModBxListView.AutoArrange = False
        Me.InstalledModBxListView.BxListSource = Me.ModuleByCalibratorList1
        Me.InstalledModBxListView.Location = New System.Drawing.Point(356, 24)
        Me.InstalledModBxListView.Name = "InstalledModBxListView"
        Me.InstalledModBxListView.Size = New System.Drawing.Size(202, 403)
        Me.InstalledModBxListView.TabIndex = 18
        Me.InstalledModBxListView.UseCompatibleStateImageBehavior = False
        Me.InstalledModBxListView.View = System.Windows.Forms.View.List
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.EditButtonBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(832, 28)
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
        Me.EditButtonBar1.Size = New System.Drawing.Size(832, 28)
        Me.EditButtonBar1.TabIndex = 9
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuDatabase, Me.mnuTools, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.MenuItem3, Me.mnuCopy, Me.mnuDelete, Me.MenuItem8, Me.mnuEdit, Me.mnuCancel, Me.mnuSave, Me.MenuItem4, Me.mnuClose})
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewCalibrator, Me.mnuNewModule, Me.mnuNewModuleRange})
        Me.mnuNew.Text = "&New"
        '
        'mnuNewCalibrator
        '
        Me.mnuNewCalibrator.Index = 0
        Me.mnuNewCalibrator.Text = "&Calibrator..."
        '
        'mnuNewModule
        '
        Me.mnuNewModule.Index = 1
        Me.mnuNewModule.Text = "&Module..."
        '
        'mnuNewModuleRange
        '
        Me.mnuNewModuleRange.Index = 2
        Me.mnuNewModuleRange.Text = "Module &Range..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 2
        Me.mnuCopy.Text = "&Copy"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 3
        Me.mnuDelete.Text = "&Delete"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.Text = "-"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 5
        Me.mnuEdit.Text = "&Edit Record"
        '
        'mnuCancel
        '
        Me.mnuCancel.Index = 6
        Me.mnuCancel.Text = "C&ancel Changes"
        '
        'mnuSave
        '
        Me.mnuSave.Index = 7
        Me.mnuSave.Text = "&Save Record"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 8
        Me.MenuItem4.Text = "-"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 9
        Me.mnuClose.Text = "&Close"
        '
        'mnuDatabase
        '
        Me.mnuDatabase.Index = 1
        Me.mnuDatabase.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDBCalibratorManufacturers})
        Me.mnuDatabase.Text = "&Database"
        '
        'mnuDBCalibratorManufacturers
        '
        Me.mnuDBCalibratorManufacturers.Index = 0
        Me.mnuDBCalibratorManufacturers.Text = "Calibrator &Manufacturers..."
        '
        'mnuTools
        '
        Me.mnuTools.Index = 2
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsDetectCalibrator, Me.MenuItem2, Me.mnuToolsOptions, Me.mnuToolsRefresh})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsDetectCalibrator
        '
        Me.mnuToolsDetectCalibrator.Index = 0
        Me.mnuToolsDetectCalibrator.Text = "&Detect Calibrator..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Index = 2
        Me.mnuToolsOptions.Text = "&Options..."
        '
        'mnuToolsRefresh
        '
        Me.mnuToolsRefresh.Index = 3
        Me.mnuToolsRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuToolsRefresh.Text = "&Refresh"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelp.Text = "&Help"
        '
        'panTabs
        '
        Me.panTabs.Controls.Add(Me.TabControl2)
        Me.panTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTabs.Location = New System.Drawing.Point(212, 28)
        Me.panTabs.Name = "panTabs"
        Me.panTabs.Size = New System.Drawing.Size(620, 474)
        Me.panTabs.TabIndex = 0
        '
        'frmCalibrators
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BxHelpURL = "WordDocuments\calibrators.htm"
        Me.ClientSize = New System.Drawing.Size(832, 502)
        Me.Controls.Add(Me.panTabs)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panTree)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmCalibrators"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmCalibrators"
        Me.Text = "Calibrators"
        Me.panTree.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabCalibrator.ResumeLayout(False)
        Me.tabModule.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabData.ResumeLayout(False)
        Me.TabInstallModules.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.panTabs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
