Partial Class frmAuditTrail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDisplayRows As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents butGo As System.Windows.Forms.Button
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents lblDisplay As System.Windows.Forms.Label
    Friend WithEvents cmenuPrintAT As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDesign As System.Windows.Forms.MenuItem
    Friend WithEvents LL As combit.ListLabel20.ListLabel
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents DataGridTextBoxColumn14 As System.Windows.Forms.DataGridTextBoxColumn

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify the following procedure in the code editor. It can
    'be modified using the Windows Form Designer.
    Friend WithEvents gridTrail As MyDataGridClass
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents separator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarCancel As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents separator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarClose As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilsToolBarIcons As System.Windows.Forms.ImageList
    Friend WithEvents separator3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarEmpty As System.Windows.Forms.ToolBarButton
    Friend WithEvents separator4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarDisplay As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmenuDisplay As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDisplayNotReviewed As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisplayReviewed As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDisplayAll As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents toolBarPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolBarReviewAll As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolbarHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuditTrail))
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.toolBarNew = New System.Windows.Forms.ToolBarButton
        Me.toolBarDelete = New System.Windows.Forms.ToolBarButton
        Me.toolBarPrint = New System.Windows.Forms.ToolBarButton
        Me.cmenuPrintAT = New System.Windows.Forms.ContextMenu
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.mnuPrintPreview = New System.Windows.Forms.MenuItem
        Me.mnuDesign = New System.Windows.Forms.MenuItem
        Me.separator1 = New System.Windows.Forms.ToolBarButton
        Me.toolBarEdit = New System.Windows.Forms.ToolBarButton
        Me.toolBarCancel = New System.Windows.Forms.ToolBarButton
        Me.toolBarSave = New System.Windows.Forms.ToolBarButton
        Me.separator2 = New System.Windows.Forms.ToolBarButton
        Me.toolBarClose = New System.Windows.Forms.ToolBarButton
        Me.separator3 = New System.Windows.Forms.ToolBarButton
        Me.toolBarEmpty = New System.Windows.Forms.ToolBarButton
        Me.toolBarReviewAll = New System.Windows.Forms.ToolBarButton
        Me.separator4 = New System.Windows.Forms.ToolBarButton
        Me.toolBarDisplay = New System.Windows.Forms.ToolBarButton
        Me.cmenuDisplay = New System.Windows.Forms.ContextMenu
        Me.mnuDisplayNotReviewed = New System.Windows.Forms.MenuItem
        Me.mnuDisplayReviewed = New System.Windows.Forms.MenuItem
        Me.mnuDisplayAll = New System.Windows.Forms.MenuItem
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.toolbarHelp = New System.Windows.Forms.ToolBarButton
        Me.ilsToolBarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.lblDisplayRows = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.butGo = New System.Windows.Forms.Button
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.dtToDate = New System.Windows.Forms.DateTimePicker
        Me.lblRows = New System.Windows.Forms.Label
        Me.lblDisplay = New System.Windows.Forms.Label
        Me.LL = New combit.ListLabel20.ListLabel(Me.components)
        Me.gridTrail = New LanviDor.MyDataGridClass
        CType(Me.gridTrail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolBarNew, Me.toolBarDelete, Me.toolBarPrint, Me.separator1, Me.toolBarEdit, Me.toolBarCancel, Me.toolBarSave, Me.separator2, Me.toolBarClose, Me.separator3, Me.toolBarEmpty, Me.toolBarReviewAll, Me.separator4, Me.toolBarDisplay, Me.ToolBarButton2, Me.toolbarHelp})
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.ilsToolBarIcons
        Me.ToolBar2.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(875, 36)
        Me.ToolBar2.TabIndex = 0
        Me.ToolBar2.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'toolBarNew
        '
        Me.toolBarNew.Enabled = False
        Me.toolBarNew.ImageIndex = 0
        Me.toolBarNew.Name = "toolBarNew"
        Me.toolBarNew.Text = "New"
        '
        'toolBarDelete
        '
        Me.toolBarDelete.Enabled = False
        Me.toolBarDelete.ImageIndex = 1
        Me.toolBarDelete.Name = "toolBarDelete"
        Me.toolBarDelete.Text = "Delete"
        '
        'toolBarPrint
        '
        Me.toolBarPrint.DropDownMenu = Me.cmenuPrintAT
        Me.toolBarPrint.ImageIndex = 2
        Me.toolBarPrint.Name = "toolBarPrint"
        Me.toolBarPrint.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.toolBarPrint.Text = "Print"
        '
        'cmenuPrintAT
        '
        Me.cmenuPrintAT.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPrint, Me.mnuPrintPreview, Me.mnuDesign})
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 0
        Me.mnuPrint.RadioCheck = True
        Me.mnuPrint.Text = "Print"
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Index = 1
        Me.mnuPrintPreview.Text = "Print Preview"
        '
        'mnuDesign
        '
        Me.mnuDesign.Index = 2
        Me.mnuDesign.RadioCheck = True
        Me.mnuDesign.Text = "Design"
        '
        'separator1
        '
        Me.separator1.Enabled = False
        Me.separator1.Name = "separator1"
        Me.separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolBarEdit
        '
        Me.toolBarEdit.ImageIndex = 3
        Me.toolBarEdit.Name = "toolBarEdit"
        Me.toolBarEdit.Text = "Edit"
        '
        'toolBarCancel
        '
        Me.toolBarCancel.ImageIndex = 4
        Me.toolBarCancel.Name = "toolBarCancel"
        Me.toolBarCancel.Text = "Cancel"
        '
        'toolBarSave
        '
        Me.toolBarSave.ImageIndex = 5
        Me.toolBarSave.Name = "toolBarSave"
        Me.toolBarSave.Text = "Save"
        '
        'separator2
        '
        Me.separator2.Name = "separator2"
        Me.separator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolBarClose
        '
        Me.toolBarClose.ImageIndex = 6
        Me.toolBarClose.Name = "toolBarClose"
        Me.toolBarClose.Text = "Close"
        '
        'separator3
        '
        Me.separator3.Name = "separator3"
        Me.separator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolBarEmpty
        '
        Me.toolBarEmpty.Enabled = False
        Me.toolBarEmpty.Name = "toolBarEmpty"
        '
        'toolBarReviewAll
        '
        Me.toolBarReviewAll.ImageIndex = 7
        Me.toolBarReviewAll.Name = "toolBarReviewAll"
        Me.toolBarReviewAll.Text = "Review All"
        Me.toolBarReviewAll.ToolTipText = "Mark all as reviewed"
        '
        'separator4
        '
        Me.separator4.Enabled = False
        Me.separator4.Name = "separator4"
        Me.separator4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolBarDisplay
        '
        Me.toolBarDisplay.DropDownMenu = Me.cmenuDisplay
        Me.toolBarDisplay.Name = "toolBarDisplay"
        Me.toolBarDisplay.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.toolBarDisplay.Text = "Display"
        '
        'cmenuDisplay
        '
        Me.cmenuDisplay.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDisplayNotReviewed, Me.mnuDisplayReviewed, Me.mnuDisplayAll})
        '
        'mnuDisplayNotReviewed
        '
        Me.mnuDisplayNotReviewed.Index = 0
        Me.mnuDisplayNotReviewed.RadioCheck = True
        Me.mnuDisplayNotReviewed.Text = "Not Reviewed"
        '
        'mnuDisplayReviewed
        '
        Me.mnuDisplayReviewed.Index = 1
        Me.mnuDisplayReviewed.RadioCheck = True
        Me.mnuDisplayReviewed.Text = "Reviewed"
        '
        'mnuDisplayAll
        '
        Me.mnuDisplayAll.Index = 2
        Me.mnuDisplayAll.RadioCheck = True
        Me.mnuDisplayAll.Text = "All"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'toolbarHelp
        '
        Me.toolbarHelp.ImageIndex = 8
        Me.toolbarHelp.Name = "toolbarHelp"
        Me.toolbarHelp.Text = "Help"
        '
        'ilsToolBarIcons
        '
        Me.ilsToolBarIcons.ImageStream = CType(resources.GetObject("ilsToolBarIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsToolBarIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsToolBarIcons.Images.SetKeyName(0, "")
        Me.ilsToolBarIcons.Images.SetKeyName(1, "")
        Me.ilsToolBarIcons.Images.SetKeyName(2, "")
        Me.ilsToolBarIcons.Images.SetKeyName(3, "")
        Me.ilsToolBarIcons.Images.SetKeyName(4, "")
        Me.ilsToolBarIcons.Images.SetKeyName(5, "")
        Me.ilsToolBarIcons.Images.SetKeyName(6, "")
        Me.ilsToolBarIcons.Images.SetKeyName(7, "")
        Me.ilsToolBarIcons.Images.SetKeyName(8, "")
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Location = New System.Drawing.Point(0, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(875, 1)
        Me.Panel1.TabIndex = 1
        '
        'lblDisplayRows
        '
        Me.lblDisplayRows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisplayRows.AutoEllipsis = True
        Me.lblDisplayRows.Location = New System.Drawing.Point(4, 44)
        Me.lblDisplayRows.Name = "lblDisplayRows"
        Me.lblDisplayRows.Size = New System.Drawing.Size(250, 20)
        Me.lblDisplayRows.TabIndex = 2
        Me.lblDisplayRows.Text = "Display AT within date range"
        Me.lblDisplayRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(374, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "-"
        '
        'butGo
        '
        Me.butGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butGo.AutoEllipsis = True
        Me.butGo.Location = New System.Drawing.Point(508, 44)
        Me.butGo.Name = "butGo"
        Me.butGo.Size = New System.Drawing.Size(88, 21)
        Me.butGo.TabIndex = 6
        Me.butGo.Text = "Go"
        Me.butGo.UseVisualStyleBackColor = True
        '
        'dtFromDate
        '
        Me.dtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(262, 44)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(112, 20)
        Me.dtFromDate.TabIndex = 3
        '
        'dtToDate
        '
        Me.dtToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtToDate.Location = New System.Drawing.Point(388, 44)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(112, 20)
        Me.dtToDate.TabIndex = 5
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.AutoEllipsis = True
        Me.lblRows.Location = New System.Drawing.Point(604, 44)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(140, 20)
        Me.lblRows.TabIndex = 7
        Me.lblRows.Text = "(0/0)"
        Me.lblRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDisplay
        '
        Me.lblDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisplay.AutoEllipsis = True
        Me.lblDisplay.Location = New System.Drawing.Point(744, 43)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(124, 20)
        Me.lblDisplay.TabIndex = 8
        Me.lblDisplay.Text = "Not Reviewed"
        Me.lblDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LL
        '
        Me.LL.AutoPrinterSettingsStream = Nothing
        Me.LL.AutoProjectStream = Nothing
        Me.LL.CompressStorage = True
        Me.LL.DrilldownAvailable = True
        Me.LL.EMFResolution = 100
        Me.LL.LicensingInfo = "YOUR_LICENSING_INFO"
        Me.LL.LockNextChar = ChrW(8288)
        Me.LL.MaxRTFVersion = &HFF00
        Me.LL.NewDataBindingMode = True
        Me.LL.PhantomSpace = ChrW(8203)
        Me.LL.PreviewControl = Nothing
        Me.LL.Unit = combit.ListLabel20.LlUnits.SysDefault
        Me.LL.UseHardwareCopiesForLabels = False
        Me.LL.UseTableSchemaForDesignMode = False
        '
        'gridTrail
        '
        Me.gridTrail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridTrail.BackColor = System.Drawing.Color.White
        Me.gridTrail.BackgroundColor = System.Drawing.Color.Silver
        Me.gridTrail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridTrail.DataMember = ""
        Me.gridTrail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.gridTrail.ForeColor = System.Drawing.Color.Black
        Me.gridTrail.GridColor = System.Drawing.Color.Silver
        Me.gridTrail.Location = New System.Drawing.Point(-3, 67)
        Me.gridTrail.Name = "gridTrail"
        Me.gridTrail.Size = New System.Drawing.Size(875, 364)
        Me.gridTrail.TabIndex = 9
        Me.gridTrail.RowTemplate.Height = 20
        Me.gridTrail.AutoGenerateColumns = True
        Me.gridTrail.AllowUserToResizeRows = False
        Me.gridTrail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridTrail.GetType().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.SetProperty, Nothing, Me.gridTrail, New Object() {True})
        '
        'frmAuditTrail
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(875, 442)
        Me.Controls.Add(Me.lblDisplay)
        Me.Controls.Add(Me.lblRows)
        Me.Controls.Add(Me.dtToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me.butGo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDisplayRows)
        Me.Controls.Add(Me.gridTrail)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar2)
        Me.HelpProvider1.SetHelpKeyword(Me, "WordDocuments\theaudittrailwindow.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAuditTrail"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 16)
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Audit Trail"
        CType(Me.gridTrail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
