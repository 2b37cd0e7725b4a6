Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents panButtons As System.Windows.Forms.Panel
    Friend WithEvents butPrevious As JalriZo.Button
    Friend WithEvents butNext As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents butFinish As JalriZo.Button
    Friend WithEvents panSpace As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents panDesc As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents panContainer As System.Windows.Forms.Panel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizard))
        Me.panButtons = New System.Windows.Forms.Panel()
        Me.butPrevious = New JalriZo.Button()
        Me.butNext = New JalriZo.Button()
        Me.butFinish = New JalriZo.Button()
        Me.panSpace = New System.Windows.Forms.Panel()
        Me.butCancel = New JalriZo.Button()
        Me.panDesc = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.panContainer = New System.Windows.Forms.Panel()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.panButtons.SuspendLayout()
        Me.panDesc.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'panButtons
        '
        Me.panButtons.BackColor = System.Drawing.SystemColors.Control
        Me.panButtons.Controls.Add(Me.butPrevious)
        Me.panButtons.Controls.Add(Me.butNext)
        Me.panButtons.Controls.Add(Me.butFinish)
        Me.panButtons.Controls.Add(Me.panSpace)
        Me.panButtons.Controls.Add(Me.butCancel)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panButtons.Location = New System.Drawing.Point(4, 393)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.panButtons.Size = New System.Drawing.Size(763, 32)
        Me.panButtons.TabIndex = 2
        '
        'butPrevious
        '
        Me.butPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPrevious.AutoEllipsis = True
        Me.butPrevious.BxLabelField = Nothing
        Me.butPrevious.BxParallelField = Nothing
        Me.butPrevious.BxParallelParentField = Nothing
        Me.butPrevious.BxPreviousField = Nothing
        Me.butPrevious.BxTextSel = JalriZo.GeneralTexts.rsBack
        Me.butPrevious.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butPrevious.Location = New System.Drawing.Point(385, 8)
        Me.butPrevious.Name = "butPrevious"
        Me.butPrevious.Size = New System.Drawing.Size(88, 24)
        Me.butPrevious.TabIndex = 0
        Me.butPrevious.Text = "< Back"
        '
        'butNext
        '
        Me.butNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butNext.AutoEllipsis = True
        Me.butNext.BxLabelField = Nothing
        Me.butNext.BxParallelField = Nothing
        Me.butNext.BxParallelParentField = Nothing
        Me.butNext.BxPreviousField = Nothing
        Me.butNext.BxTextSel = JalriZo.GeneralTexts.rsNext
        Me.butNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butNext.Location = New System.Drawing.Point(477, 8)
        Me.butNext.Name = "butNext"
        Me.butNext.Size = New System.Drawing.Size(88, 24)
        Me.butNext.TabIndex = 1
        Me.butNext.Text = "Next >"
        '
        'butFinish
        '
        Me.butFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butFinish.AutoEllipsis = True
        Me.butFinish.BxLabelField = Nothing
        Me.butFinish.BxParallelField = Nothing
        Me.butFinish.BxParallelParentField = Nothing
        Me.butFinish.BxPreviousField = Nothing
        Me.butFinish.BxTextSel = JalriZo.GeneralTexts.rsFinish
        Me.butFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butFinish.Location = New System.Drawing.Point(569, 8)
        Me.butFinish.Name = "butFinish"
        Me.butFinish.Size = New System.Drawing.Size(88, 24)
        Me.butFinish.TabIndex = 2
        Me.butFinish.Text = "&Finish"
        '
        'panSpace
        '
        Me.panSpace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panSpace.Location = New System.Drawing.Point(658, 8)
        Me.panSpace.Name = "panSpace"
        Me.panSpace.Size = New System.Drawing.Size(8, 24)
        Me.panSpace.TabIndex = 3
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.rsCancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(667, 8)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 4
        Me.butCancel.Text = "Cancel"
        '
        'panDesc
        '
        Me.panDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panDesc.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.panDesc.Controls.Add(Me.PictureBox1)
        Me.panDesc.Controls.Add(Me.lblDescription)
        Me.panDesc.Location = New System.Drawing.Point(0, 0)
        Me.panDesc.Name = "panDesc"
        Me.panDesc.Size = New System.Drawing.Size(771, 56)
        Me.panDesc.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(715, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(32, 4)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(683, 48)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "[Test text]"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(-1, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(773, 333)
        Me.Panel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.panContainer)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(33, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(700, 297)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'panContainer
        '
        Me.panContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panContainer.BackColor = System.Drawing.SystemColors.Window
        Me.panContainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panContainer.Location = New System.Drawing.Point(2, 8)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(696, 285)
        Me.panContainer.TabIndex = 0
        '
        'frmWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(771, 437)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.panDesc)
        Me.Controls.Add(Me.panButtons)
        Me.HelpProvider1.SetHelpKeyword(Me, "WordDocuments\usingthewizard.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 445)
        Me.Name = "frmWizard"
        Me.Padding = New System.Windows.Forms.Padding(4, 8, 4, 12)
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Position Wizard"
        Me.panButtons.ResumeLayout(False)
        Me.panDesc.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
