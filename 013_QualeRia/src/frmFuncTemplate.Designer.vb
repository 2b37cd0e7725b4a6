<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFuncTemplate
    Inherits Global.JalriZo.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (functionDataView Is Nothing) Then
                functionDataView.Dispose()
            End If
            If Not (procedureDataView Is Nothing) Then
                procedureDataView.Dispose()
            End If
            FuncTemplateTreeView1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected WithEvents panTree As System.Windows.Forms.Panel

    Protected WithEvents EditButtonBar1 As QualeRia.EditButtonBar
    Protected WithEvents Splitter1 As System.Windows.Forms.Splitter
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Protected WithEvents mnuPopTree As System.Windows.Forms.ContextMenu
    Protected WithEvents MenuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Protected WithEvents panContainer As System.Windows.Forms.Panel
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents lblErrorMessage As JalriZo.Label
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsRefresh As System.Windows.Forms.MenuItem
    Protected WithEvents treeFuncTemplate As NorleRen.Tree.EllaLinTreeView
    Friend WithEvents FuncTemplateTreeView1 As BrideLia.DataAware.FuncTemplateTreeView
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewFunction As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewProcedure As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemNewFunction As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemNewProcedure As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemNew As System.Windows.Forms.MenuItem
    Protected WithEvents MenuItemCopy As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFuncTemplate))
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.panTree = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.treeFuncTemplate = New NorleRen.Tree.EllaLinTreeView()
        Me.FuncTemplateTreeView1 = New BrideLia.DataAware.FuncTemplateTreeView()
        Me.mnuPopTree = New System.Windows.Forms.ContextMenu()
        Me.mnuItemNew = New System.Windows.Forms.MenuItem()
        Me.mnuItemNewFunction = New System.Windows.Forms.MenuItem()
        Me.mnuItemNewProcedure = New System.Windows.Forms.MenuItem()
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItemDelete = New System.Windows.Forms.MenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuNew = New System.Windows.Forms.MenuItem()
        Me.mnuNewFunction = New System.Windows.Forms.MenuItem()
        Me.mnuNewProcedure = New System.Windows.Forms.MenuItem()
        Me.mnuCopy = New System.Windows.Forms.MenuItem()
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblErrorMessage = New JalriZo.Label()
        Me.panContainer = New System.Windows.Forms.Panel()
        Me.EditButtonBar1 = New QualeRia.EditButtonBar()
        Me.panTree.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(220, 28)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 413)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'panTree
        '
        Me.panTree.Controls.Add(Me.GroupBox1)
        Me.panTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.panTree.Location = New System.Drawing.Point(0, 28)
        Me.panTree.Name = "panTree"
        Me.panTree.Size = New System.Drawing.Size(220, 413)
        Me.panTree.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.treeFuncTemplate)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(215, 408)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'treeFuncTemplate
        '
        Me.treeFuncTemplate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeFuncTemplate.BxInitialLevels = 2
        Me.treeFuncTemplate.BxMaxLevels = 2
        Me.treeFuncTemplate.BxSelectedCarrierNode = Nothing
        Me.treeFuncTemplate.BxSelectedObject = Nothing
        Me.treeFuncTemplate.BxSelectEnabled = True
        Me.treeFuncTemplate.BxShowTreeViewItemCount = False
        Me.treeFuncTemplate.BxTreeHandler = Nothing
        Me.treeFuncTemplate.BxTreeSource = Me.FuncTemplateTreeView1
        Me.treeFuncTemplate.ContextMenu = Me.mnuPopTree
        Me.treeFuncTemplate.HideSelection = False
        Me.treeFuncTemplate.Location = New System.Drawing.Point(3, 8)
        Me.treeFuncTemplate.Name = "treeFuncTemplate"
        Me.treeFuncTemplate.ShowLines = False
        Me.treeFuncTemplate.ShowNodeToolTips = True
        Me.treeFuncTemplate.Size = New System.Drawing.Size(208, 395)
        Me.treeFuncTemplate.TabIndex = 1
        '
        'FuncTemplateTreeView1
        '
        Me.FuncTemplateTreeView1.Session = Nothing
        Me.FuncTemplateTreeView1.SourceDataChangedTimeStamp = New Date(2004, 11, 23, 16, 4, 3, 257)
        '
        'mnuPopTree
        '
        Me.mnuPopTree.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemNew, Me.MenuItemCopy, Me.MenuItem3, Me.MenuItemDelete})
        '
        'mnuItemNew
        '
        Me.mnuItemNew.Index = 0
        Me.mnuItemNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemNewFunction, Me.mnuItemNewProcedure})
        Me.mnuItemNew.Text = "&New"
        '
        'mnuItemNewFunction
        '
        Me.mnuItemNewFunction.Index = 0
        Me.mnuItemNewFunction.Text = "&Function..."
        '
        'mnuItemNewProcedure
        '
        Me.mnuItemNewProcedure.Index = 1
        Me.mnuItemNewProcedure.Text = "Calibration &Procedure..."
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 1
        Me.MenuItemCopy.Text = "&Copy"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'MenuItemDelete
        '
        Me.MenuItemDelete.Index = 3
        Me.MenuItemDelete.Text = "&Delete"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuCopy, Me.MenuItem1, Me.mnuDelete, Me.MenuItem2, Me.mnuEdit, Me.mnuCancel, Me.mnuSave, Me.MenuItem7, Me.mnuClose})
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewFunction, Me.mnuNewProcedure})
        Me.mnuNew.Text = "&New"
        '
        'mnuNewFunction
        '
        Me.mnuNewFunction.Index = 0
        Me.mnuNewFunction.Text = "&Function Template..."
        '
        'mnuNewProcedure
        '
        Me.mnuNewProcedure.Index = 1
        Me.mnuNewProcedure.Text = "Calibration &Procedure Template..."
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 1
        Me.mnuCopy.Text = "&Copy"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 3
        Me.mnuDelete.Text = "&Delete"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "-"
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
        'MenuItem7
        '
        Me.MenuItem7.Index = 8
        Me.MenuItem7.Text = "-"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 9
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
        Me.Panel1.Size = New System.Drawing.Size(924, 28)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(224, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(700, 413)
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
        Me.GroupBox2.Size = New System.Drawing.Size(696, 408)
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
        Me.lblErrorMessage.Size = New System.Drawing.Size(690, 396)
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
        Me.panContainer.Size = New System.Drawing.Size(690, 396)
        Me.panContainer.TabIndex = 2
        '
        'EditButtonBar1
        '
        Me.EditButtonBar1.BxCancelEnabled = True
        Me.EditButtonBar1.BxEditableObject = Nothing
        Me.EditButtonBar1.BxEditEnabled = True
        Me.EditButtonBar1.BxNewEnabled = True
        Me.EditButtonBar1.BxSaveEnabled = True
        Me.EditButtonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditButtonBar1.HelpURL = "WordDocuments\functiontemplates1.htm"
        Me.EditButtonBar1.Location = New System.Drawing.Point(0, 0)
        Me.EditButtonBar1.Name = "EditButtonBar1"
        Me.EditButtonBar1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.EditButtonBar1.Size = New System.Drawing.Size(924, 28)
        Me.EditButtonBar1.TabIndex = 6
        '
        'frmFuncTemplate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BxHelpURL = "WordDocuments\functiontemplates1.htm"
        Me.ClientSize = New System.Drawing.Size(924, 441)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.panTree)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmFuncTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmFuncTemplate"
        Me.Text = "Function Template"
        Me.panTree.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
