<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckListItemView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.toolbarGroup = New System.Windows.Forms.ToolStrip()
        Me.butDeleteCheckItem = New System.Windows.Forms.ToolStripButton()
        Me.butMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.butMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.txtDescription = New RenmeNia.DtImprovedRichTextBox()
        Me.lblDescription = New JalriZo.Label()
        Me.txtID = New RenmeNia.DtTextBox()
        Me.lblID = New JalriZo.Label()
        Me.toolbarGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolbarGroup
        '
        Me.toolbarGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.toolbarGroup.BackColor = System.Drawing.SystemColors.Control
        Me.toolbarGroup.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbarGroup.Enabled = False
        Me.toolbarGroup.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolbarGroup.ImageScalingSize = New System.Drawing.Size(18, 18)
        Me.toolbarGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butDeleteCheckItem, Me.butMoveDown, Me.butMoveUp})
        Me.toolbarGroup.Location = New System.Drawing.Point(695, 0)
        Me.toolbarGroup.Name = "toolbarGroup"
        Me.toolbarGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.toolbarGroup.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.toolbarGroup.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolbarGroup.Size = New System.Drawing.Size(73, 25)
        Me.toolbarGroup.TabIndex = 0
        Me.toolbarGroup.Text = "ToolStrip1"
        '
        'butDeleteCheckItem
        '
        Me.butDeleteCheckItem.BackColor = System.Drawing.SystemColors.Control
        Me.butDeleteCheckItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butDeleteCheckItem.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_delete
        Me.butDeleteCheckItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butDeleteCheckItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butDeleteCheckItem.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.butDeleteCheckItem.Name = "butDeleteCheckItem"
        Me.butDeleteCheckItem.Size = New System.Drawing.Size(23, 22)
        Me.butDeleteCheckItem.Text = "Delete Check Item"
        '
        'butMoveDown
        '
        Me.butMoveDown.BackColor = System.Drawing.SystemColors.Control
        Me.butMoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butMoveDown.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_move_down
        Me.butMoveDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butMoveDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butMoveDown.Name = "butMoveDown"
        Me.butMoveDown.Size = New System.Drawing.Size(23, 22)
        Me.butMoveDown.Text = "Move Down"
        '
        'butMoveUp
        '
        Me.butMoveUp.BackColor = System.Drawing.SystemColors.Control
        Me.butMoveUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butMoveUp.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_move_up
        Me.butMoveUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butMoveUp.Name = "butMoveUp"
        Me.butMoveUp.Size = New System.Drawing.Size(23, 22)
        Me.butMoveUp.Text = "Move Up"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.BxDblClickNotepad = False
        Me.txtDescription.BxFieldId = Nothing
        Me.txtDescription.BxImportant = False
        Me.txtDescription.BxLabelField = Me.lblDescription
        Me.txtDescription.BxParallelField = Nothing
        Me.txtDescription.BxParallelParentField = Nothing
        Me.txtDescription.BxPreviousField = Nothing
        Me.txtDescription.BxTableId = Nothing
        Me.txtDescription.BxUserHidable = False
        Me.txtDescription.Location = New System.Drawing.Point(211, 36)
        Me.txtDescription.MaxLength = 1000
        Me.txtDescription.MinimumSize = New System.Drawing.Size(4, 32)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(480, 32)
        Me.txtDescription.TabIndex = 2
        Me.txtDescription.Text = ""
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.BxParallelParentField = Me.txtDescription
        Me.lblDescription.BxPreviousField = Nothing
        Me.lblDescription.Location = New System.Drawing.Point(5, 36)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(200, 21)
        Me.lblDescription.TabIndex = 25
        Me.lblDescription.Text = "Description"
        '
        'txtID
        '
        Me.txtID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.BxDblClickNotepad = True
        Me.txtID.BxFieldId = ""
        Me.txtID.BxImportant = False
        Me.txtID.BxLabelField = Me.lblID
        Me.txtID.BxParallelField = Nothing
        Me.txtID.BxParallelParentField = Nothing
        Me.txtID.BxPreviousField = Nothing
        Me.txtID.BxTableId = ""
        Me.txtID.BxUserHidable = True
        Me.txtID.Enabled = False
        Me.txtID.Location = New System.Drawing.Point(211, 10)
        Me.txtID.MaxLength = 50
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtID.Size = New System.Drawing.Size(480, 20)
        Me.txtID.TabIndex = 1
        '
        'lblID
        '
        Me.lblID.AutoEllipsis = True
        Me.lblID.BxParallelParentField = Me.txtID
        Me.lblID.BxPreviousField = Nothing
        Me.lblID.Location = New System.Drawing.Point(5, 10)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(200, 21)
        Me.lblID.TabIndex = 27
        Me.lblID.Text = "ID"
        '
        'CheckListItemView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.toolbarGroup)
        Me.Name = "CheckListItemView"
        Me.Size = New System.Drawing.Size(767, 70)
        Me.toolbarGroup.ResumeLayout(False)
        Me.toolbarGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolbarGroup As System.Windows.Forms.ToolStrip
    Friend WithEvents butDeleteCheckItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents butMoveUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents butMoveDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtDescription As RenmeNia.DtImprovedRichTextBox
    Friend WithEvents lblDescription As JalriZo.Label
    Friend WithEvents txtID As RenmeNia.DtTextBox
    Friend WithEvents lblID As JalriZo.Label

End Class
