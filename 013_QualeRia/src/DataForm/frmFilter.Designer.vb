Namespace DataForm
Partial Class frmFilter

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents EditButtonBar1 As QualeRia.EditButtonBar
    Friend WithEvents FilterView1 As QualeRia.FilterView
    Friend WithEvents txtSQLQuery As System.Windows.Forms.TextBox
    Friend WithEvents butCloseEditor As JalriZo.Button
    Friend WithEvents butSQLEditor As JalriZo.Button
    Friend WithEvents panContainer As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents butApply As JalriZo.Button
    Friend WithEvents butClear As JalriZo.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.panContainer = New System.Windows.Forms.Panel
        Me.txtSQLQuery = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.butSQLEditor = New JalriZo.Button
        Me.butClear = New JalriZo.Button
        Me.butCancel = New JalriZo.Button
        Me.butApply = New JalriZo.Button
        Me.butCloseEditor = New JalriZo.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.FilterView1 = New QualeRia.FilterView
        Me.EditButtonBar1 = New QualeRia.EditButtonBar
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panContainer
        '
        Me.panContainer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panContainer.AutoScroll = True
        Me.panContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panContainer.Location = New System.Drawing.Point(0, 146)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(692, 342)
        Me.panContainer.TabIndex = 0
        '
        'txtSQLQuery
        '
        Me.txtSQLQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtSQLQuery.Location = New System.Drawing.Point(0, 146)
        Me.txtSQLQuery.Multiline = True
        Me.txtSQLQuery.Name = "txtSQLQuery"
        Me.txtSQLQuery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQLQuery.Size = New System.Drawing.Size(692, 342)
        Me.txtSQLQuery.TabIndex = 0
        Me.txtSQLQuery.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.butSQLEditor)
        Me.Panel1.Controls.Add(Me.butClear)
        Me.Panel1.Controls.Add(Me.butCancel)
        Me.Panel1.Controls.Add(Me.butApply)
        Me.Panel1.Controls.Add(Me.butCloseEditor)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 490)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(692, 32)
        Me.Panel1.TabIndex = 3
        '
        'butSQLEditor
        '
        Me.butSQLEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSQLEditor.AutoEllipsis = True
        Me.butSQLEditor.BxLabelField = Nothing
        Me.butSQLEditor.BxParallelField = Nothing
        Me.butSQLEditor.BxParallelParentField = Nothing
        Me.butSQLEditor.BxPreviousField = Nothing
        Me.butSQLEditor.BxTextSel = JalriZo.GeneralTexts.None
        Me.butSQLEditor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butSQLEditor.Location = New System.Drawing.Point(305, 3)
        Me.butSQLEditor.Name = "butSQLEditor"
        Me.butSQLEditor.Size = New System.Drawing.Size(88, 24)
        Me.butSQLEditor.TabIndex = 6
        Me.butSQLEditor.Text = "SQL Editor"
        '
        'butClear
        '
        Me.butClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClear.AutoEllipsis = True
        Me.butClear.BxLabelField = Nothing
        Me.butClear.BxParallelField = Nothing
        Me.butClear.BxParallelParentField = Nothing
        Me.butClear.BxPreviousField = Nothing
        Me.butClear.BxTextSel = JalriZo.GeneralTexts.None
        Me.butClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butClear.Location = New System.Drawing.Point(401, 3)
        Me.butClear.Name = "butClear"
        Me.butClear.Size = New System.Drawing.Size(88, 24)
        Me.butClear.TabIndex = 5
        Me.butClear.Text = "Clear Fields"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Close
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(593, 3)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 4
        Me.butCancel.Text = "Close"
        '
        'butApply
        '
        Me.butApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butApply.AutoEllipsis = True
        Me.butApply.BxLabelField = Nothing
        Me.butApply.BxParallelField = Nothing
        Me.butApply.BxParallelParentField = Nothing
        Me.butApply.BxPreviousField = Nothing
        Me.butApply.BxTextSel = JalriZo.GeneralTexts.Apply
        Me.butApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butApply.Location = New System.Drawing.Point(497, 3)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(88, 24)
        Me.butApply.TabIndex = 3
        Me.butApply.Text = "Apply"
        '
        'butCloseEditor
        '
        Me.butCloseEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCloseEditor.AutoEllipsis = True
        Me.butCloseEditor.BxLabelField = Nothing
        Me.butCloseEditor.BxParallelField = Nothing
        Me.butCloseEditor.BxParallelParentField = Nothing
        Me.butCloseEditor.BxPreviousField = Nothing
        Me.butCloseEditor.BxTextSel = JalriZo.GeneralTexts.None
        Me.butCloseEditor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCloseEditor.Location = New System.Drawing.Point(305, 4)
        Me.butCloseEditor.Name = "butCloseEditor"
        Me.butCloseEditor.Size = New System.Drawing.Size(88, 24)
        Me.butCloseEditor.TabIndex = 7
        Me.butCloseEditor.Text = "Close Editor"
        '
        'FilterView1
        '
        Me.FilterView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterView1.BackColor = System.Drawing.SystemColors.Window
        Me.FilterView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FilterView1.ImageList = Nothing
        Me.FilterView1.Location = New System.Drawing.Point(0, 28)
        Me.FilterView1.Name = "FilterView1"
        Me.FilterView1.Size = New System.Drawing.Size(692, 118)
        Me.FilterView1.TabIndex = 5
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
        Me.EditButtonBar1.Location = New System.Drawing.Point(0, -2)
        Me.EditButtonBar1.Name = "EditButtonBar1"
        Me.EditButtonBar1.Padding = New System.Windows.Forms.Padding(4, 4, 1, 2)
        Me.EditButtonBar1.Size = New System.Drawing.Size(692, 32)
        Me.EditButtonBar1.TabIndex = 4
        '
        'frmFilter
        '
        Me.AcceptButton = Me.butApply
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BxHelpURL = "WordDocuments\howtofilterdata.htm"
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(692, 522)
        Me.Controls.Add(Me.txtSQLQuery)
        Me.Controls.Add(Me.FilterView1)
        Me.Controls.Add(Me.EditButtonBar1)
        Me.Controls.Add(Me.panContainer)
        Me.Controls.Add(Me.Panel1)
        Me.HelpProvider1.SetHelpKeyword(Me, "WordDocuments\howtofilterdata.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmFilter"
        Me.Text = "Filter Conditions"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
