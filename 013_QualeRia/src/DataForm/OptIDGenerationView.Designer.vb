Option Explicit On 
Option Strict On
Namespace DataForm
Partial Class OptIDGenerationView
    Inherits RenmeNia.DtViewBase

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing) 'Required
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblCopyPosID As JalriZo.Label
    Friend WithEvents chkCopyPosID As RenmeNia.DtCheckBox
    Friend WithEvents lblDevIDGen As JalriZo.Label
    Friend WithEvents chkDevIDGen As RenmeNia.DtCheckBox
    Friend WithEvents OptLabelDevID As OptLabelView
    Friend WithEvents OptLabelPosID As OptLabelView
    Friend WithEvents lblPosIDGen As JalriZo.Label
    Friend WithEvents chkPosIDGen As RenmeNia.DtCheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkDevIDGen = New RenmeNia.DtCheckBox
        Me.lblDevIDGen = New JalriZo.Label
        Me.chkCopyPosID = New RenmeNia.DtCheckBox
        Me.lblCopyPosID = New JalriZo.Label
        Me.OptLabelPosID = New QualeRia.DataForm.OptLabelView
        Me.chkPosIDGen = New RenmeNia.DtCheckBox
        Me.lblPosIDGen = New JalriZo.Label
        Me.OptLabelDevID = New QualeRia.DataForm.OptLabelView
        Me.SuspendLayout()
        '
        'chkDevIDGen
        '
        Me.chkDevIDGen.BxFieldId = Nothing
        Me.chkDevIDGen.BxImportant = False
        Me.chkDevIDGen.BxLabelField = Me.lblDevIDGen
        Me.chkDevIDGen.BxParallelField = Nothing
        Me.chkDevIDGen.BxParallelParentField = Nothing
        Me.chkDevIDGen.BxPreviousField = CType(Me.chkCopyPosID, AlmeTor.IAutoPos)
        Me.chkDevIDGen.BxTableId = Nothing
        Me.chkDevIDGen.BxUserHidable = False
        Me.chkDevIDGen.Enabled = False
        Me.chkDevIDGen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDevIDGen.Location = New System.Drawing.Point(10, 156)
        Me.chkDevIDGen.Name = "chkDevIDGen"
        Me.chkDevIDGen.Size = New System.Drawing.Size(16, 16)
        Me.chkDevIDGen.TabIndex = 5
        '
        'lblDevIDGen
        '
        Me.lblDevIDGen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDevIDGen.AutoEllipsis = True
        Me.lblDevIDGen.BxParallelParentField = Me.chkDevIDGen
        Me.lblDevIDGen.BxPreviousField = Nothing
        Me.lblDevIDGen.Location = New System.Drawing.Point(24, 156)
        Me.lblDevIDGen.Name = "lblDevIDGen"
        Me.lblDevIDGen.Size = New System.Drawing.Size(484, 16)
        Me.lblDevIDGen.TabIndex = 6
        Me.lblDevIDGen.Text = "Device ID generation"
        '
        'chkCopyPosID
        '
        Me.chkCopyPosID.BxFieldId = Nothing
        Me.chkCopyPosID.BxImportant = False
        Me.chkCopyPosID.BxLabelField = Me.lblCopyPosID
        Me.chkCopyPosID.BxParallelField = Nothing
        Me.chkCopyPosID.BxParallelParentField = Nothing
        Me.chkCopyPosID.BxPreviousField = Me.OptLabelPosID
        Me.chkCopyPosID.BxTableId = Nothing
        Me.chkCopyPosID.BxUserHidable = False
        Me.chkCopyPosID.Enabled = False
        Me.chkCopyPosID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCopyPosID.Location = New System.Drawing.Point(10, 136)
        Me.chkCopyPosID.Name = "chkCopyPosID"
        Me.chkCopyPosID.Size = New System.Drawing.Size(16, 16)
        Me.chkCopyPosID.TabIndex = 3
        '
        'lblCopyPosID
        '
        Me.lblCopyPosID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCopyPosID.AutoEllipsis = True
        Me.lblCopyPosID.BxParallelParentField = Me.chkCopyPosID
        Me.lblCopyPosID.BxPreviousField = Nothing
        Me.lblCopyPosID.Location = New System.Drawing.Point(24, 136)
        Me.lblCopyPosID.Name = "lblCopyPosID"
        Me.lblCopyPosID.Size = New System.Drawing.Size(484, 16)
        Me.lblCopyPosID.TabIndex = 4
        Me.lblCopyPosID.Text = "Copy Position ID to Device ID"
        '
        'OptLabelPosID
        '
        Me.OptLabelPosID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptLabelPosID.AutoScroll = True
        Me.OptLabelPosID.BackColor = System.Drawing.SystemColors.Control
        Me.OptLabelPosID.BxCaption = Nothing
        Me.OptLabelPosID.BxCaptionStyle = CType(0, JalriZo.DtViewBase.CaptionStyles)
        Me.OptLabelPosID.BxDataSource = Nothing
        Me.OptLabelPosID.BxElectronicSignatureClientEmbedder = Nothing
        Me.OptLabelPosID.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.OptLabelPosID.BxExternalDataValidator = Nothing
        Me.OptLabelPosID.BxHelpURL = Nothing
        Me.OptLabelPosID.BxParallelField = Nothing
        Me.OptLabelPosID.BxParallelParentField = Nothing
        Me.OptLabelPosID.BxParentControlled = False
        Me.OptLabelPosID.BxPreviousField = Me.chkPosIDGen
        Me.OptLabelPosID.BxSeparatorLine = False
        Me.OptLabelPosID.BxShowCaption = False
        Me.OptLabelPosID.BxViewID = Nothing
        Me.OptLabelPosID.HiddenFieldServices = Nothing
        Me.OptLabelPosID.Location = New System.Drawing.Point(0, 28)
        Me.OptLabelPosID.MaxItemLength = 65
        Me.OptLabelPosID.Name = "OptLabelPosID"
        Me.OptLabelPosID.Size = New System.Drawing.Size(516, 104)
        Me.OptLabelPosID.TabIndex = 2
        Me.OptLabelPosID.TagType = CType(3, ValleRo.ObjectTag.Types)
        '
        'chkPosIDGen
        '
        Me.chkPosIDGen.BxFieldId = Nothing
        Me.chkPosIDGen.BxImportant = False
        Me.chkPosIDGen.BxLabelField = Me.lblPosIDGen
        Me.chkPosIDGen.BxParallelField = Nothing
        Me.chkPosIDGen.BxParallelParentField = Nothing
        Me.chkPosIDGen.BxPreviousField = Nothing
        Me.chkPosIDGen.BxTableId = Nothing
        Me.chkPosIDGen.BxUserHidable = False
        Me.chkPosIDGen.Enabled = False
        Me.chkPosIDGen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPosIDGen.Location = New System.Drawing.Point(10, 8)
        Me.chkPosIDGen.Name = "chkPosIDGen"
        Me.chkPosIDGen.Size = New System.Drawing.Size(16, 16)
        Me.chkPosIDGen.TabIndex = 0
        '
        'lblPosIDGen
        '
        Me.lblPosIDGen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPosIDGen.AutoEllipsis = True
        Me.lblPosIDGen.BxParallelParentField = Me.chkPosIDGen
        Me.lblPosIDGen.BxPreviousField = Nothing
        Me.lblPosIDGen.Location = New System.Drawing.Point(24, 8)
        Me.lblPosIDGen.Name = "lblPosIDGen"
        Me.lblPosIDGen.Size = New System.Drawing.Size(484, 16)
        Me.lblPosIDGen.TabIndex = 1
        Me.lblPosIDGen.Text = "Position ID Generation"
        '
        'OptLabelDevID
        '
        Me.OptLabelDevID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptLabelDevID.AutoScroll = True
        Me.OptLabelDevID.BackColor = System.Drawing.SystemColors.Control
        Me.OptLabelDevID.BxCaption = Nothing
        Me.OptLabelDevID.BxCaptionStyle = CType(0, JalriZo.DtViewBase.CaptionStyles)
        Me.OptLabelDevID.BxDataSource = Nothing
        Me.OptLabelDevID.BxElectronicSignatureClientEmbedder = Nothing
        Me.OptLabelDevID.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.OptLabelDevID.BxExternalDataValidator = Nothing
        Me.OptLabelDevID.BxHelpURL = Nothing
        Me.OptLabelDevID.BxParallelField = Nothing
        Me.OptLabelDevID.BxParallelParentField = Nothing
        Me.OptLabelDevID.BxParentControlled = False
        Me.OptLabelDevID.BxPreviousField = Me.chkDevIDGen
        Me.OptLabelDevID.BxSeparatorLine = False
        Me.OptLabelDevID.BxShowCaption = False
        Me.OptLabelDevID.BxViewID = Nothing
        Me.OptLabelDevID.HiddenFieldServices = Nothing
        Me.OptLabelDevID.Location = New System.Drawing.Point(0, 176)
        Me.OptLabelDevID.MaxItemLength = 65
        Me.OptLabelDevID.Name = "OptLabelDevID"
        Me.OptLabelDevID.Size = New System.Drawing.Size(516, 104)
        Me.OptLabelDevID.TabIndex = 7
        Me.OptLabelDevID.TagType = CType(2, ValleRo.ObjectTag.Types)
        '
        'OptIDGenerationView
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblPosIDGen)
        Me.Controls.Add(Me.chkPosIDGen)
        Me.Controls.Add(Me.OptLabelPosID)
        Me.Controls.Add(Me.OptLabelDevID)
        Me.Controls.Add(Me.lblDevIDGen)
        Me.Controls.Add(Me.chkDevIDGen)
        Me.Controls.Add(Me.lblCopyPosID)
        Me.Controls.Add(Me.chkCopyPosID)
        Me.Name = "OptIDGenerationView"
        Me.Size = New System.Drawing.Size(516, 288)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
