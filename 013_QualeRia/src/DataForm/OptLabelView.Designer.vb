Namespace DataForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptLabelView
    Inherits RenmeNia.DtViewBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtPrefix As RenmeNia.DtTextBox
    Friend WithEvents lblPrefix As JalriZo.Label
    Friend WithEvents txtNumber As RenmeNia.DtTextBox
    Friend WithEvents lblNumber As JalriZo.Label
    Friend WithEvents txtSuffix As RenmeNia.DtTextBox
    Friend WithEvents lblSuffix As JalriZo.Label
    Friend WithEvents lblSampleText As JalriZo.Label
    Friend WithEvents lblSample As JalriZo.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPrefix = New RenmeNia.DtTextBox
        Me.lblPrefix = New JalriZo.Label
        Me.txtNumber = New RenmeNia.DtTextBox
        Me.lblNumber = New JalriZo.Label
        Me.txtSuffix = New RenmeNia.DtTextBox
        Me.lblSuffix = New JalriZo.Label
        Me.lblSampleText = New JalriZo.Label
        Me.lblSample = New JalriZo.Label
        Me.SuspendLayout()
        '
        'txtPrefix
        '
        Me.txtPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.txtPrefix.BxDblClickNotepad = False
        Me.txtPrefix.BxFieldId = Nothing
        Me.txtPrefix.BxImportant = False
        Me.txtPrefix.BxLabelField = Me.lblPrefix
        Me.txtPrefix.BxParallelField = Nothing
        Me.txtPrefix.BxParallelParentField = Nothing
        Me.txtPrefix.BxPreviousField = Nothing
        Me.txtPrefix.BxTableId = Nothing
        Me.txtPrefix.BxUserHidable = False
        Me.txtPrefix.Enabled = False
        Me.txtPrefix.Location = New System.Drawing.Point(212, 8)
        Me.txtPrefix.MaxLength = 30
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.ReadOnly = True
        Me.txtPrefix.Size = New System.Drawing.Size(296, 20)
        Me.txtPrefix.TabIndex = 1
        '
        'lblPrefix
        '
        Me.lblPrefix.AutoEllipsis = True
        Me.lblPrefix.BxParallelParentField = Me.txtPrefix
        Me.lblPrefix.BxPreviousField = Nothing
        Me.lblPrefix.Location = New System.Drawing.Point(10, 8)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(200, 20)
        Me.lblPrefix.TabIndex = 0
        Me.lblPrefix.Text = "Prefix"
        '
        'txtNumber
        '
        Me.txtNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtNumber.BxDblClickNotepad = False
        Me.txtNumber.BxFieldId = Nothing
        Me.txtNumber.BxImportant = False
        Me.txtNumber.BxLabelField = Me.lblNumber
        Me.txtNumber.BxParallelField = Nothing
        Me.txtNumber.BxParallelParentField = Nothing
        Me.txtNumber.BxPreviousField = Me.txtPrefix
        Me.txtNumber.BxTableId = Nothing
        Me.txtNumber.BxUserHidable = False
        Me.txtNumber.Enabled = False
        Me.txtNumber.Location = New System.Drawing.Point(212, 32)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.ReadOnly = True
        Me.txtNumber.Size = New System.Drawing.Size(296, 20)
        Me.txtNumber.TabIndex = 3
        '
        'lblNumber
        '
        Me.lblNumber.AutoEllipsis = True
        Me.lblNumber.BxParallelParentField = Me.txtNumber
        Me.lblNumber.BxPreviousField = Nothing
        Me.lblNumber.Location = New System.Drawing.Point(10, 32)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(200, 20)
        Me.lblNumber.TabIndex = 2
        Me.lblNumber.Text = "Number"
        '
        'txtSuffix
        '
        Me.txtSuffix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuffix.BackColor = System.Drawing.SystemColors.Window
        Me.txtSuffix.BxDblClickNotepad = False
        Me.txtSuffix.BxFieldId = Nothing
        Me.txtSuffix.BxImportant = False
        Me.txtSuffix.BxLabelField = Me.lblSuffix
        Me.txtSuffix.BxParallelField = Nothing
        Me.txtSuffix.BxParallelParentField = Nothing
        Me.txtSuffix.BxPreviousField = Me.txtNumber
        Me.txtSuffix.BxTableId = Nothing
        Me.txtSuffix.BxUserHidable = False
        Me.txtSuffix.Enabled = False
        Me.txtSuffix.Location = New System.Drawing.Point(212, 56)
        Me.txtSuffix.MaxLength = 30
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.ReadOnly = True
        Me.txtSuffix.Size = New System.Drawing.Size(296, 20)
        Me.txtSuffix.TabIndex = 5
        '
        'lblSuffix
        '
        Me.lblSuffix.AutoEllipsis = True
        Me.lblSuffix.BxParallelParentField = Me.txtSuffix
        Me.lblSuffix.BxPreviousField = Nothing
        Me.lblSuffix.Location = New System.Drawing.Point(10, 56)
        Me.lblSuffix.Name = "lblSuffix"
        Me.lblSuffix.Size = New System.Drawing.Size(200, 20)
        Me.lblSuffix.TabIndex = 4
        Me.lblSuffix.Text = "Suffix"
        '
        'lblSampleText
        '
        Me.lblSampleText.AutoEllipsis = True
        Me.lblSampleText.BxParallelParentField = Nothing
        Me.lblSampleText.BxPreviousField = Nothing
        Me.lblSampleText.Location = New System.Drawing.Point(10, 80)
        Me.lblSampleText.Name = "lblSampleText"
        Me.lblSampleText.Size = New System.Drawing.Size(200, 20)
        Me.lblSampleText.TabIndex = 6
        Me.lblSampleText.Text = "Sample Text"
        '
        'lblSample
        '
        Me.lblSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSample.AutoEllipsis = True
        Me.lblSample.BxParallelParentField = Nothing
        Me.lblSample.BxPreviousField = Me.txtSuffix
        Me.lblSample.Location = New System.Drawing.Point(212, 80)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(296, 20)
        Me.lblSample.TabIndex = 7
        '
        'OptLabelView
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblSample)
        Me.Controls.Add(Me.lblSampleText)
        Me.Controls.Add(Me.txtSuffix)
        Me.Controls.Add(Me.lblSuffix)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.lblNumber)
        Me.Controls.Add(Me.txtPrefix)
        Me.Controls.Add(Me.lblPrefix)
        Me.Name = "OptLabelView"
        Me.Size = New System.Drawing.Size(516, 109)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
