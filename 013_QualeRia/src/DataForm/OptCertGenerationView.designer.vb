Namespace DataForm
Partial Class OptCertGenerationView
    Inherits RenmeNia.DtViewBase

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents OptLabelView1 As QualeRia.DataForm.OptLabelView
    Friend WithEvents chkCertGen As RenmeNia.DtCheckBox
    Friend WithEvents lblCertGen As JalriZo.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkCertGen = New RenmeNia.DtCheckBox()
        Me.lblCertGen = New JalriZo.Label()
        Me.OptLabelView1 = New QualeRia.DataForm.OptLabelView()
        Me.SuspendLayout()
        '
        'chkCertGen
        '
        Me.chkCertGen.BxFieldId = Nothing
        Me.chkCertGen.BxImportant = False
        Me.chkCertGen.BxLabelField = Me.lblCertGen
        Me.chkCertGen.BxParallelField = Nothing
        Me.chkCertGen.BxParallelParentField = Nothing
        Me.chkCertGen.BxPreviousField = Nothing
        Me.chkCertGen.BxTableId = Nothing
        Me.chkCertGen.BxUserHidable = False
        Me.chkCertGen.Enabled = False
        Me.chkCertGen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCertGen.Location = New System.Drawing.Point(10, 8)
        Me.chkCertGen.Name = "chkCertGen"
        Me.chkCertGen.Size = New System.Drawing.Size(16, 16)
        Me.chkCertGen.TabIndex = 0
        '
        'lblCertGen
        '
        Me.lblCertGen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCertGen.AutoEllipsis = True
        Me.lblCertGen.BxParallelParentField = Me.chkCertGen
        Me.lblCertGen.BxPreviousField = Nothing
        Me.lblCertGen.Location = New System.Drawing.Point(24, 8)
        Me.lblCertGen.Name = "lblCertGen"
        Me.lblCertGen.Size = New System.Drawing.Size(484, 16)
        Me.lblCertGen.TabIndex = 1
        Me.lblCertGen.Text = "Certificate number generation"
        '
        'OptLabelView1
        '
        Me.OptLabelView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptLabelView1.AutoScroll = True
        Me.OptLabelView1.BackColor = System.Drawing.SystemColors.Control
        Me.OptLabelView1.BxCaption = Nothing
        Me.OptLabelView1.BxCaptionStyle = CType(0, JalriZo.DtViewBase.CaptionStyles)
        Me.OptLabelView1.BxDataSource = Nothing
        Me.OptLabelView1.BxElectronicSignatureClientEmbedder = Nothing
        Me.OptLabelView1.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.OptLabelView1.BxExternalDataValidator = Nothing
        Me.OptLabelView1.BxHelpURL = Nothing
        Me.OptLabelView1.BxParallelField = Nothing
        Me.OptLabelView1.BxParallelParentField = Nothing
        Me.OptLabelView1.BxParentControlled = False
        Me.OptLabelView1.BxPreviousField = Me.chkCertGen
        Me.OptLabelView1.BxSeparatorLine = False
        Me.OptLabelView1.BxShowCaption = False
        Me.OptLabelView1.BxViewID = Nothing
        Me.OptLabelView1.HiddenFieldServices = Nothing
        Me.OptLabelView1.Location = New System.Drawing.Point(0, 28)
        Me.OptLabelView1.MaxItemLength = 64
        Me.OptLabelView1.Name = "OptLabelView1"
        Me.OptLabelView1.Size = New System.Drawing.Size(516, 104)
        Me.OptLabelView1.TabIndex = 2
        Me.OptLabelView1.TagType = ValleRo.ObjectTag.Types.NoTag
        '
        'OptCertGenerationView
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.OptLabelView1)
        Me.Controls.Add(Me.lblCertGen)
        Me.Controls.Add(Me.chkCertGen)
        Me.Name = "OptCertGenerationView"
        Me.Size = New System.Drawing.Size(516, 140)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
