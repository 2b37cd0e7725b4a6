<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckListView
    Inherits RenmeNia.DtViewBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.CheckListGroupLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.tsLabelStatus = New System.Windows.Forms.ToolStripLabel()
        Me.toolStripResultView = New System.Windows.Forms.ToolStrip()
        Me.tsLabelEventTime = New System.Windows.Forms.ToolStripLabel()
        Me.tsLabelTechnican = New System.Windows.Forms.ToolStripLabel()
        Me.tsLabelPassed = New System.Windows.Forms.ToolStripLabel()
        Me.tsLabelFailed = New System.Windows.Forms.ToolStripLabel()
        Me.tsLabelSkipped = New System.Windows.Forms.ToolStripLabel()
        Me.ToolLabelCheckList = New System.Windows.Forms.ToolStripLabel()
        Me.toolStripCheckListView = New System.Windows.Forms.ToolStrip()
        Me.butAddGroup = New System.Windows.Forms.ToolStripButton()
        Me.toolStripResultView.SuspendLayout()
        Me.toolStripCheckListView.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckListGroupLayoutPanel
        '
        Me.CheckListGroupLayoutPanel.AllowDrop = True
        Me.CheckListGroupLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CheckListGroupLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckListGroupLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.CheckListGroupLayoutPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.CheckListGroupLayoutPanel.Location = New System.Drawing.Point(0, 26)
        Me.CheckListGroupLayoutPanel.Name = "CheckListGroupLayoutPanel"
        Me.CheckListGroupLayoutPanel.Padding = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.CheckListGroupLayoutPanel.Size = New System.Drawing.Size(787, 490)
        Me.CheckListGroupLayoutPanel.TabIndex = 1
        '
        'tsLabelStatus
        '
        Me.tsLabelStatus.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsLabelStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.tsLabelStatus.ForeColor = System.Drawing.Color.ForestGreen
        Me.tsLabelStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsLabelStatus.LinkColor = System.Drawing.SystemColors.ControlText
        Me.tsLabelStatus.Name = "tsLabelStatus"
        Me.tsLabelStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tsLabelStatus.Size = New System.Drawing.Size(52, 21)
        Me.tsLabelStatus.Text = "STATUS"
        '
        'toolStripResultView
        '
        Me.toolStripResultView.AutoSize = False
        Me.toolStripResultView.BackColor = System.Drawing.SystemColors.Control
        Me.toolStripResultView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.toolStripResultView.Dock = System.Windows.Forms.DockStyle.None
        Me.toolStripResultView.Enabled = False
        Me.toolStripResultView.GripMargin = New System.Windows.Forms.Padding(0)
        Me.toolStripResultView.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripResultView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLabelEventTime, Me.tsLabelTechnican, Me.tsLabelPassed, Me.tsLabelFailed, Me.tsLabelSkipped, Me.tsLabelStatus})
        Me.toolStripResultView.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolStripResultView.Location = New System.Drawing.Point(0, 25)
        Me.toolStripResultView.Name = "toolStripResultView"
        Me.toolStripResultView.Padding = New System.Windows.Forms.Padding(0, 1, 5, 1)
        Me.toolStripResultView.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStripResultView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.toolStripResultView.Size = New System.Drawing.Size(787, 26)
        Me.toolStripResultView.TabIndex = 2
        Me.toolStripResultView.Text = "toolstripCheckListView"
        '
        'tsLabelEventTime
        '
        Me.tsLabelEventTime.Name = "tsLabelEventTime"
        Me.tsLabelEventTime.Size = New System.Drawing.Size(49, 21)
        Me.tsLabelEventTime.Text = "1.1.2015"
        '
        'tsLabelTechnican
        '
        Me.tsLabelTechnican.Name = "tsLabelTechnican"
        Me.tsLabelTechnican.Size = New System.Drawing.Size(46, 21)
        Me.tsLabelTechnican.Text = "ADMIN"
        '
        'tsLabelPassed
        '
        Me.tsLabelPassed.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_passed
        Me.tsLabelPassed.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.tsLabelPassed.Name = "tsLabelPassed"
        Me.tsLabelPassed.Size = New System.Drawing.Size(59, 21)
        Me.tsLabelPassed.Text = "Passed"
        '
        'tsLabelFailed
        '
        Me.tsLabelFailed.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_failed
        Me.tsLabelFailed.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.tsLabelFailed.Name = "tsLabelFailed"
        Me.tsLabelFailed.Size = New System.Drawing.Size(54, 21)
        Me.tsLabelFailed.Text = "Failed"
        '
        'tsLabelSkipped
        '
        Me.tsLabelSkipped.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_skipped
        Me.tsLabelSkipped.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.tsLabelSkipped.Name = "tsLabelSkipped"
        Me.tsLabelSkipped.Size = New System.Drawing.Size(65, 21)
        Me.tsLabelSkipped.Text = "Skipped"
        '
        'ToolLabelCheckList
        '
        Me.ToolLabelCheckList.Name = "ToolLabelCheckList"
        Me.ToolLabelCheckList.Size = New System.Drawing.Size(122, 21)
        Me.ToolLabelCheckList.Text = "Add Check List Group"
        '
        'toolStripCheckListView
        '
        Me.toolStripCheckListView.AutoSize = False
        Me.toolStripCheckListView.BackColor = System.Drawing.SystemColors.Control
        Me.toolStripCheckListView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.toolStripCheckListView.Enabled = False
        Me.toolStripCheckListView.GripMargin = New System.Windows.Forms.Padding(0)
        Me.toolStripCheckListView.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripCheckListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butAddGroup, Me.ToolLabelCheckList})
        Me.toolStripCheckListView.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolStripCheckListView.Location = New System.Drawing.Point(0, 0)
        Me.toolStripCheckListView.Name = "toolStripCheckListView"
        Me.toolStripCheckListView.Padding = New System.Windows.Forms.Padding(0, 1, 5, 1)
        Me.toolStripCheckListView.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStripCheckListView.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolStripCheckListView.Size = New System.Drawing.Size(787, 26)
        Me.toolStripCheckListView.TabIndex = 0
        Me.toolStripCheckListView.Text = "toolstripCheckListView"
        '
        'butAddGroup
        '
        Me.butAddGroup.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.butAddGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.butAddGroup.Image = Global.QualeRia.My.Resources.Resources.elvilix_checklist_add
        Me.butAddGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.butAddGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butAddGroup.Margin = New System.Windows.Forms.Padding(0)
        Me.butAddGroup.Name = "butAddGroup"
        Me.butAddGroup.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.butAddGroup.Size = New System.Drawing.Size(23, 24)
        Me.butAddGroup.Text = "Add Group"
        '
        'CheckListView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.toolStripResultView)
        Me.Controls.Add(Me.CheckListGroupLayoutPanel)
        Me.Controls.Add(Me.toolStripCheckListView)
        Me.MinimumSize = New System.Drawing.Size(787, 20)
        Me.Name = "CheckListView"
        Me.Size = New System.Drawing.Size(787, 516)
        Me.toolStripResultView.ResumeLayout(False)
        Me.toolStripResultView.PerformLayout()
        Me.toolStripCheckListView.ResumeLayout(False)
        Me.toolStripCheckListView.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckListGroupLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents toolStripResultView As System.Windows.Forms.ToolStrip
    Friend WithEvents tsLabelPassed As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsLabelFailed As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsLabelSkipped As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsLabelStatus As System.Windows.Forms.ToolStripLabel
    Friend WithEvents butAddGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolLabelCheckList As System.Windows.Forms.ToolStripLabel
    Friend WithEvents toolStripCheckListView As System.Windows.Forms.ToolStrip
    Friend WithEvents tsLabelEventTime As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsLabelTechnican As System.Windows.Forms.ToolStripLabel

End Class
