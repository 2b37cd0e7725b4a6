<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckListGroupView
    Inherits RenmeNia.DtViewBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.toolbarGroup = New System.Windows.Forms.ToolStrip()
        Me.butDeleteGroup = New System.Windows.Forms.ToolStripButton()
        Me.butAddCheckItem = New System.Windows.Forms.ToolStripButton()
        Me.butMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.butMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.lblGroup = New System.Windows.Forms.ToolStripLabel()
        Me.CheckListItemLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.toolbarGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolbarGroup
        '
        Me.toolbarGroup.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.toolbarGroup.Enabled = False
        Me.toolbarGroup.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolbarGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butDeleteGroup, Me.butAddCheckItem, Me.butMoveUp, Me.butMoveDown, Me.lblGroup})
        Me.toolbarGroup.Location = New System.Drawing.Point(0, 0)
        Me.toolbarGroup.Name = "toolbarGroup"
        Me.toolbarGroup.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolbarGroup.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolbarGroup.Size = New System.Drawing.Size(765, 25)
        Me.toolbarGroup.TabIndex = 0
        Me.toolbarGroup.Text = "ToolStrip1"
        '
        'butDeleteGroup
        '
        Me.butDeleteGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butDeleteGroup.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_delete
        Me.butDeleteGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butDeleteGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butDeleteGroup.Name = "butDeleteGroup"
        Me.butDeleteGroup.Size = New System.Drawing.Size(23, 22)
        Me.butDeleteGroup.Text = "Delete Group"
        '
        'butAddCheckItem
        '
        Me.butAddCheckItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butAddCheckItem.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_add
        Me.butAddCheckItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butAddCheckItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butAddCheckItem.Name = "butAddCheckItem"
        Me.butAddCheckItem.Size = New System.Drawing.Size(23, 22)
        Me.butAddCheckItem.Text = "Add Check Item"
        '
        'butMoveUp
        '
        Me.butMoveUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butMoveUp.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_move_up
        Me.butMoveUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butMoveUp.Name = "butMoveUp"
        Me.butMoveUp.Size = New System.Drawing.Size(23, 22)
        Me.butMoveUp.Text = "Move Up"
        '
        'butMoveDown
        '
        Me.butMoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butMoveDown.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_move_down
        Me.butMoveDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butMoveDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butMoveDown.Name = "butMoveDown"
        Me.butMoveDown.Size = New System.Drawing.Size(23, 22)
        Me.butMoveDown.Text = "Move Down"
        '
        'lblGroup
        '
        Me.lblGroup.DoubleClickEnabled = True
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGroup.Size = New System.Drawing.Size(46, 22)
        Me.lblGroup.Text = "GROUP"
        '
        'CheckListItemLayoutPanel
        '
        Me.CheckListItemLayoutPanel.AutoSize = True
        Me.CheckListItemLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CheckListItemLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckListItemLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.CheckListItemLayoutPanel.Location = New System.Drawing.Point(0, 25)
        Me.CheckListItemLayoutPanel.Name = "CheckListItemLayoutPanel"
        Me.CheckListItemLayoutPanel.Size = New System.Drawing.Size(765, 516)
        Me.CheckListItemLayoutPanel.TabIndex = 1
        '
        'CheckListGroupView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.CheckListItemLayoutPanel)
        Me.Controls.Add(Me.toolbarGroup)
        Me.MinimumSize = New System.Drawing.Size(765, 100)
        Me.Name = "CheckListGroupView"
        Me.Size = New System.Drawing.Size(765, 541)
        Me.toolbarGroup.ResumeLayout(False)
        Me.toolbarGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolbarGroup As System.Windows.Forms.ToolStrip
    Friend WithEvents butDeleteGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents butAddCheckItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents butMoveUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents butMoveDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblGroup As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CheckListItemLayoutPanel As System.Windows.Forms.FlowLayoutPanel

End Class
