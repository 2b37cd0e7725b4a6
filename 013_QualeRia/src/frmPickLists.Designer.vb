Partial Class frmPickLists

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        PicListsList1.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ObjectListView1 As FenlaTec.List.BxObjectListView
    Friend WithEvents PicListsList1 As BrideLia.DataAware.PicListsList
    Friend WithEvents EditButtonBar1 As EditButtonBar
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPickLists))
        Me.ObjectListView1 = New FenlaTec.List.BxObjectListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuItemNew = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuItemEdit = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuItemDelete = New System.Windows.Forms.MenuItem
        Me.cboPickList = New NorleRen.Combo.EllaLinCombo
        Me.PicListsList1 = New BrideLia.DataAware.PicListsList
        Me.EditButtonBar1 = New EditButtonBar
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'ObjectListView1
        '
        Me.ObjectListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ObjectListView1.BxShowPopUpMenu = True
        Me.ObjectListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ObjectListView1.ContextMenu = Me.ContextMenu1
        Me.ObjectListView1.Location = New System.Drawing.Point(8, 60)
        Me.ObjectListView1.MultiSelect = False
        Me.ObjectListView1.Name = "ObjectListView1"
        Me.ObjectListView1.Size = New System.Drawing.Size(440, 184)
        Me.ObjectListView1.TabIndex = 0
        Me.ObjectListView1.UseCompatibleStateImageBehavior = False
        Me.ObjectListView1.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 312
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemNew, Me.MenuItem3, Me.mnuItemEdit, Me.MenuItem4, Me.mnuItemDelete})
        '
        'mnuItemNew
        '
        Me.mnuItemNew.Index = 0
        Me.mnuItemNew.Text = "New"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuItemEdit
        '
        Me.mnuItemEdit.Index = 2
        Me.mnuItemEdit.Text = "Edit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnuItemDelete
        '
        Me.mnuItemDelete.Index = 4
        Me.mnuItemDelete.Text = "Delete"
        '
        'cboPickList
        '
        Me.cboPickList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPickList.BxItemAddNew = False
        Me.cboPickList.BxItemNothing = False
        Me.cboPickList.BxListSource = Me.PicListsList1
        Me.cboPickList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboPickList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPickList.ImageList = Nothing
        Me.cboPickList.ItemHeight = 16
        Me.cboPickList.Location = New System.Drawing.Point(8, 34)
        Me.cboPickList.Name = "cboPickList"
        Me.cboPickList.Size = New System.Drawing.Size(352, 22)
        Me.cboPickList.TabIndex = 1
        '
        'PicListsList1
        '
        Me.PicListsList1.ELVILIXLight = False
        Me.PicListsList1.Session = Nothing
        Me.PicListsList1.SourceDataChangedTimeStamp = New Date(2010, 1, 21, 13, 28, 20, 89)
        '
        'EditButtonBar1
        '
        Me.EditButtonBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditButtonBar1.BxCancelEnabled = True
        Me.EditButtonBar1.BxEditableObject = Nothing
        Me.EditButtonBar1.BxEditEnabled = True
        Me.EditButtonBar1.BxNewEnabled = True
        Me.EditButtonBar1.BxSaveEnabled = True
        Me.EditButtonBar1.HelpURL = Nothing
        Me.EditButtonBar1.Location = New System.Drawing.Point(-5, 0)
        Me.EditButtonBar1.Name = "EditButtonBar1"
        Me.EditButtonBar1.Padding = New System.Windows.Forms.Padding(4, 4, 1, 2)
        Me.EditButtonBar1.Size = New System.Drawing.Size(461, 32)
        Me.EditButtonBar1.TabIndex = 2
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.MenuItem1, Me.mnuEdit, Me.MenuItem2, Me.mnuDelete, Me.MenuItem8, Me.mnuClose})
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.Text = "&New"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 2
        Me.mnuEdit.Text = "&Edit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 4
        Me.mnuDelete.Text = "&Delete"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 5
        Me.MenuItem8.Text = "-"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 6
        Me.mnuClose.Text = "&Close"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 1
        Me.mnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelp.Text = "&Help"
        '
        'frmPickLists
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BxHelpURL = "WordDocuments\lists.htm"
        Me.ClientSize = New System.Drawing.Size(452, 253)
        Me.Controls.Add(Me.EditButtonBar1)
        Me.Controls.Add(Me.cboPickList)
        Me.Controls.Add(Me.ObjectListView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "frmPickLists"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmPickLists"
        Me.Tag = ""
        Me.Text = "Lists"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents cboPickList As NorleRen.Combo.EllaLinCombo

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuItemNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItemDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem

End Class
