Namespace DataForm
Partial Class DocumentLinkView
    Inherits RenmeNia.DtViewBase

    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents DocumentGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DocumentLinkList As BrideLia.DataAware.DocumentLinkList
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FileInDatabase As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DbCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ftDbCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        'Don't use disposeComponents if not required
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Protected WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Protected WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Protected WithEvents butAdd As JalriZo.Button
    Protected WithEvents butOpen As JalriZo.Button
    Protected WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Protected WithEvents butRemove As JalriZo.Button
    Friend WithEvents addMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFileLink As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInternetLink As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.butRemove = New JalriZo.Button()
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.butAdd = New JalriZo.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.butOpen = New JalriZo.Button()
        Me.addMenu = New System.Windows.Forms.ContextMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuFileLink = New System.Windows.Forms.MenuItem()
        Me.mnuInternetLink = New System.Windows.Forms.MenuItem()
        Me.DocumentGridView = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FileInDatabase = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DbCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ftDbCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DocumentLinkList = New BrideLia.DataAware.DocumentLinkList()
        CType(Me.DocumentGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butRemove
        '
        Me.butRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butRemove.AutoEllipsis = True
        Me.butRemove.BxLabelField = Nothing
        Me.butRemove.BxParallelField = Nothing
        Me.butRemove.BxParallelParentField = Nothing
        Me.butRemove.BxPreviousField = Nothing
        Me.butRemove.BxTextSel = JalriZo.GeneralTexts.None
        Me.butRemove.Enabled = False
        Me.butRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butRemove.Location = New System.Drawing.Point(512, 82)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(88, 24)
        Me.butRemove.TabIndex = 3
        Me.butRemove.Text = "&Remove"
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.Width = 75
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.Width = 75
        '
        'butAdd
        '
        Me.butAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butAdd.AutoEllipsis = True
        Me.butAdd.BxLabelField = Nothing
        Me.butAdd.BxParallelField = Nothing
        Me.butAdd.BxParallelParentField = Nothing
        Me.butAdd.BxPreviousField = Nothing
        Me.butAdd.BxTextSel = JalriZo.GeneralTexts.None
        Me.butAdd.Enabled = False
        Me.butAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butAdd.Location = New System.Drawing.Point(512, 50)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(88, 24)
        Me.butAdd.TabIndex = 2
        Me.butAdd.Text = "&Add..."
        '
        'butOpen
        '
        Me.butOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOpen.AutoEllipsis = True
        Me.butOpen.BxLabelField = Nothing
        Me.butOpen.BxParallelField = Nothing
        Me.butOpen.BxParallelParentField = Nothing
        Me.butOpen.BxPreviousField = Nothing
        Me.butOpen.BxTextSel = JalriZo.GeneralTexts.None
        Me.butOpen.Enabled = False
        Me.butOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOpen.Location = New System.Drawing.Point(512, 18)
        Me.butOpen.Name = "butOpen"
        Me.butOpen.Size = New System.Drawing.Size(88, 24)
        Me.butOpen.TabIndex = 1
        Me.butOpen.Text = "&Open"
        '
        'addMenu
        '
        Me.addMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuFileLink, Me.mnuInternetLink})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.Text = "File"
        '
        'mnuFileLink
        '
        Me.mnuFileLink.Index = 1
        Me.mnuFileLink.Text = "File link"
        '
        'mnuInternetLink
        '
        Me.mnuInternetLink.Index = 2
        Me.mnuInternetLink.Text = "Internet link"
        '
        'DocumentGridView
        '
        Me.DocumentGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentGridView.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DocumentGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DocumentGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.FileInDatabase, Me.DbCode, Me.ftDbCode})
        Me.DocumentGridView.Location = New System.Drawing.Point(8, 18)
        Me.DocumentGridView.Name = "DocumentGridView"
        Me.DocumentGridView.RowHeadersVisible = False
        Me.DocumentGridView.Size = New System.Drawing.Size(500, 108)
        Me.DocumentGridView.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Document Description"
        Me.Column1.MaxInputLength = 512
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Blue
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column2.HeaderText = "Name"
        Me.Column2.MaxInputLength = 512
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Send to calibrator"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 60
        '
        'FileInDatabase
        '
        Me.FileInDatabase.HeaderText = "File In Database"
        Me.FileInDatabase.Name = "FileInDatabase"
        Me.FileInDatabase.ReadOnly = True
        Me.FileInDatabase.Width = 140
        '
        'DbCode
        '
        Me.DbCode.HeaderText = "DbCode"
        Me.DbCode.Name = "DbCode"
        Me.DbCode.ReadOnly = True
        Me.DbCode.Visible = False
        '
        'ftDbCode
        '
        Me.ftDbCode.HeaderText = "ftDbCode"
        Me.ftDbCode.Name = "ftDbCode"
        Me.ftDbCode.ReadOnly = True
        Me.ftDbCode.Visible = False
        '
        'DocumentLinkList
        '
        Me.DocumentLinkList.parentCode = 0
        Me.DocumentLinkList.ParentTypeCode = ValtaRa.Constants.ParentTypes.DEVICE
        Me.DocumentLinkList.Session = Nothing
        Me.DocumentLinkList.SourceDataChangedTimeStamp = New Date(2009, 3, 16, 17, 12, 32, 449)
        '
        'DocumentLinkView
        '
        Me.BxCaption = "Document Links"
        Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Indented
        Me.BxParentControlled = True
        Me.BxShowCaption = True
        Me.Controls.Add(Me.butOpen)
        Me.Controls.Add(Me.butAdd)
        Me.Controls.Add(Me.DocumentGridView)
        Me.Controls.Add(Me.butRemove)
        Me.Name = "DocumentLinkView"
        Me.Size = New System.Drawing.Size(608, 134)
        CType(Me.DocumentGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
