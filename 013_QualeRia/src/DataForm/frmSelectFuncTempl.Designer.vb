Namespace DataForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFuncTempl
    Inherits JalriZo.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            FuncTemplSelect.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FuncTemplSelect As QualeRia.DataForm.FuncTemplSelect

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectFuncTempl))
        Me.butOk = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FuncTemplSelect = New QualeRia.DataForm.FuncTemplSelect()
        Me.SuspendLayout()
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Nothing
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.cOk
        Me.butOk.Enabled = False
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(34, 170)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 24)
        Me.butOk.TabIndex = 0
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
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.cCancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(130, 170)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 1
        Me.butCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(226, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "infotext"
        '
        'FuncTemplSelect
        '
        Me.FuncTemplSelect.BackColor = System.Drawing.SystemColors.Window
        Me.FuncTemplSelect.BxCaption = Nothing
        Me.FuncTemplSelect.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.clStyle_Default
        Me.FuncTemplSelect.BxDataSource = Nothing
        Me.FuncTemplSelect.BxElectronicSignatureClientEmbedder = Nothing
        Me.FuncTemplSelect.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.FuncTemplSelect.BxExternalDataValidator = Nothing
        Me.FuncTemplSelect.BxHelpURL = Nothing
        Me.FuncTemplSelect.BxParallelField = Nothing
        Me.FuncTemplSelect.BxParallelParentField = Nothing
        Me.FuncTemplSelect.BxParentControlled = False
        Me.FuncTemplSelect.BxPreviousField = Nothing
        Me.FuncTemplSelect.BxSeparatorLine = False
        Me.FuncTemplSelect.BxShowCaption = False
        Me.FuncTemplSelect.BxViewID = Nothing
        Me.FuncTemplSelect.BxWizardFuncView = Nothing
        Me.FuncTemplSelect.BxWizardProcedureView = Nothing
        Me.FuncTemplSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FuncTemplSelect.HiddenFieldServices = Nothing
        Me.FuncTemplSelect.Location = New System.Drawing.Point(0, 32)
        Me.FuncTemplSelect.Name = "FuncTemplSelect"
        Me.FuncTemplSelect.Size = New System.Drawing.Size(226, 135)
        Me.FuncTemplSelect.TabIndex = 4
        Me.FuncTemplSelect.TemplFunc = Nothing
        '
        'frmSelectFuncTempl
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(226, 199)
        Me.Controls.Add(Me.FuncTemplSelect)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectFuncTempl"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 32)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmSelectFuncTempl"
        Me.Text = "Function type"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
