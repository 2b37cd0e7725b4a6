Partial Class frmOptions

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents ilsOptions As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BxListViewOptions As System.Windows.Forms.ListView
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents panContainer As System.Windows.Forms.Panel
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"General Settings"}, 7, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Function Due List"}, 5, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Calibrator Due List"}, 3, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"ID Generation"}, 1, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Certificate"}, 2, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Calibration"}, 6, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Security"}, 0, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Mobile Security"}, 9, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("LDAP", 8)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Change Management"}, 4, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Me.panContainer = New System.Windows.Forms.Panel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.butOk = New JalriZo.Button
        Me.butCancel = New JalriZo.Button
        Me.ilsOptions = New System.Windows.Forms.ImageList(Me.components)
        Me.BxListViewOptions = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'panContainer
        '
        Me.panContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panContainer.Location = New System.Drawing.Point(120, 0)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(538, 525)
        Me.panContainer.TabIndex = 1
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuClose})
        Me.mnuFile.Text = "&File"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 0
        Me.mnuClose.Text = "&Close"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 1
        Me.mnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelp.Text = "&Help"
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Nothing
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.OK
        Me.butOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(466, 531)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 24)
        Me.butOk.TabIndex = 2
        Me.butOk.Text = "Ok"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(562, 531)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 3
        Me.butCancel.Text = "Cancel"
        '
        'ilsOptions
        '
        Me.ilsOptions.ImageStream = CType(resources.GetObject("ilsOptions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsOptions.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsOptions.Images.SetKeyName(0, "")
        Me.ilsOptions.Images.SetKeyName(1, "")
        Me.ilsOptions.Images.SetKeyName(2, "")
        Me.ilsOptions.Images.SetKeyName(3, "")
        Me.ilsOptions.Images.SetKeyName(4, "")
        Me.ilsOptions.Images.SetKeyName(5, "")
        Me.ilsOptions.Images.SetKeyName(6, "")
        Me.ilsOptions.Images.SetKeyName(7, "")
        Me.ilsOptions.Images.SetKeyName(8, "LDAP_2_24x24_TrueColor.ico")
        Me.ilsOptions.Images.SetKeyName(9, "Mobile_Security_24x24_XP_16c.ico")
        '
        'BxListViewOptions
        '
        Me.BxListViewOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BxListViewOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BxListViewOptions.HideSelection = False
        Me.BxListViewOptions.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10})
        Me.BxListViewOptions.LargeImageList = Me.ilsOptions
        Me.BxListViewOptions.Location = New System.Drawing.Point(10, 0)
        Me.BxListViewOptions.Name = "BxListViewOptions"
        Me.BxListViewOptions.Size = New System.Drawing.Size(110, 530)
        Me.BxListViewOptions.TabIndex = 0
        Me.BxListViewOptions.UseCompatibleStateImageBehavior = False
        '
        'frmOptions
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(658, 560)
        Me.Controls.Add(Me.BxListViewOptions)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.panContainer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmOptions"
        Me.Text = "Options"
        Me.ResumeLayout(False)

    End Sub

End Class
