<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResultCheckListItemView
    Inherits RenmeNia.DtViewBase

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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de codes.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResultCheckListItemView))
        Me.toolbarGroup = New System.Windows.Forms.ToolStrip()
        Me.txtDescription = New RenmeNia.DtRichTextBox()
        Me.lblDescription = New JalriZo.Label()
        Me.txtID = New RenmeNia.DtTextBox()
        Me.lblID = New JalriZo.Label()
        Me.lblResultNote = New JalriZo.Label()
        Me.txtResultNote = New RenmeNia.DtRichTextBox()
        Me.lblResult = New JalriZo.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.picResultStatus = New System.Windows.Forms.PictureBox()
        Me.lblResultStatus = New System.Windows.Forms.Label()
        CType(Me.picResultStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolbarGroup
        '
        Me.toolbarGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.toolbarGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.toolbarGroup.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbarGroup.Enabled = False
        Me.toolbarGroup.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolbarGroup.Location = New System.Drawing.Point(663, 0)
        Me.toolbarGroup.Name = "toolbarGroup"
        Me.toolbarGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.toolbarGroup.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolbarGroup.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.toolbarGroup.Size = New System.Drawing.Size(102, 25)
        Me.toolbarGroup.TabIndex = 0
        Me.toolbarGroup.Text = "ToolStrip1"
        Me.toolbarGroup.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.BxDblClickNotepad = True
        Me.txtDescription.BxFieldId = ""
        Me.txtDescription.BxImportant = False
        Me.txtDescription.BxLabelField = Me.lblDescription
        Me.txtDescription.BxParallelField = Nothing
        Me.txtDescription.BxParallelParentField = Nothing
        Me.txtDescription.BxPreviousField = Nothing
        Me.txtDescription.BxTableId = ""
        Me.txtDescription.BxUserHidable = True
        Me.txtDescription.Enabled = False
        Me.txtDescription.Location = New System.Drawing.Point(211, 36)
        Me.txtDescription.MaxLength = 1000
        Me.txtDescription.MinimumSize = New System.Drawing.Size(4, 32)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(551, 32)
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
        Me.txtID.Size = New System.Drawing.Size(551, 20)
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
        'lblResultNote
        '
        Me.lblResultNote.AutoEllipsis = True
        Me.lblResultNote.BxParallelParentField = Me.txtResultNote
        Me.lblResultNote.BxPreviousField = Nothing
        Me.lblResultNote.Location = New System.Drawing.Point(3, 74)
        Me.lblResultNote.Name = "lblResultNote"
        Me.lblResultNote.Size = New System.Drawing.Size(200, 21)
        Me.lblResultNote.TabIndex = 28
        Me.lblResultNote.Text = "Result Note"
        '
        'txtResultNote
        '
        Me.txtResultNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResultNote.BackColor = System.Drawing.SystemColors.Window
        Me.txtResultNote.BxDblClickNotepad = True
        Me.txtResultNote.BxFieldId = ""
        Me.txtResultNote.BxImportant = False
        Me.txtResultNote.BxLabelField = Me.lblResultNote
        Me.txtResultNote.BxParallelField = Nothing
        Me.txtResultNote.BxParallelParentField = Nothing
        Me.txtResultNote.BxPreviousField = Nothing
        Me.txtResultNote.BxTableId = ""
        Me.txtResultNote.BxUserHidable = True
        Me.txtResultNote.Enabled = False
        Me.txtResultNote.Location = New System.Drawing.Point(211, 74)
        Me.txtResultNote.MaxLength = 1000
        Me.txtResultNote.MinimumSize = New System.Drawing.Size(4, 32)
        Me.txtResultNote.Name = "txtResultNote"
        Me.txtResultNote.ReadOnly = True
        Me.txtResultNote.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtResultNote.Size = New System.Drawing.Size(551, 32)
        Me.txtResultNote.TabIndex = 30
        Me.txtResultNote.Text = ""
        '
        'lblResult
        '
        Me.lblResult.AutoEllipsis = True
        Me.lblResult.BxParallelParentField = Nothing
        Me.lblResult.BxPreviousField = Nothing
        Me.lblResult.Location = New System.Drawing.Point(5, 109)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(200, 21)
        Me.lblResult.TabIndex = 29
        Me.lblResult.Text = "Result"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "elvilix_checklist_passed.png")
        Me.ImageList1.Images.SetKeyName(1, "elvilix_checklist_failed.png")
        Me.ImageList1.Images.SetKeyName(2, "elvilix_checklist_skipped.png")
        '
        'picResultStatus
        '
        Me.picResultStatus.Location = New System.Drawing.Point(211, 109)
        Me.picResultStatus.Name = "picResultStatus"
        Me.picResultStatus.Size = New System.Drawing.Size(16, 16)
        Me.picResultStatus.TabIndex = 31
        Me.picResultStatus.TabStop = False
        '
        'lblResultStatus
        '
        Me.lblResultStatus.AutoEllipsis = True
        Me.lblResultStatus.Location = New System.Drawing.Point(233, 109)
        Me.lblResultStatus.Name = "lblResultStatus"
        Me.lblResultStatus.Size = New System.Drawing.Size(529, 21)
        Me.lblResultStatus.TabIndex = 32
        Me.lblResultStatus.Text = "ResultStatus"
        '
        'ResultCheckListItemView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Controls.Add(Me.lblResultStatus)
        Me.Controls.Add(Me.picResultStatus)
        Me.Controls.Add(Me.txtResultNote)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.lblResultNote)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.toolbarGroup)
        Me.Name = "ResultCheckListItemView"
        Me.Size = New System.Drawing.Size(765, 130)
        CType(Me.picResultStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolbarGroup As System.Windows.Forms.ToolStrip
    Friend WithEvents txtDescription As RenmeNia.DtRichTextBox
    Friend WithEvents lblDescription As JalriZo.Label
    Friend WithEvents txtID As RenmeNia.DtTextBox
    Friend WithEvents lblID As JalriZo.Label
    Friend WithEvents lblResultNote As JalriZo.Label
    Friend WithEvents txtResultNote As RenmeNia.DtRichTextBox
    Friend WithEvents lblResult As JalriZo.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents picResultStatus As System.Windows.Forms.PictureBox
    Friend WithEvents lblResultStatus As System.Windows.Forms.Label

End Class
