Namespace DataForm
Partial Class frmAddNew
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents panEditTarget As System.Windows.Forms.Panel
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents panButtons As System.Windows.Forms.Panel
    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.Container

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle doit être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddNew))
        Me.panButtons = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.butCancel = New JalriZo.Button
        Me.butOk = New JalriZo.Button
        Me.panEditTarget = New System.Windows.Forms.Panel
        Me.panButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'panButtons
        '
        Me.panButtons.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.panButtons.Controls.Add(Me.GroupBox1)
        Me.panButtons.Controls.Add(Me.butCancel)
        Me.panButtons.Controls.Add(Me.butOk)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panButtons.Location = New System.Drawing.Point(0, 425)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(694, 45)
        Me.panButtons.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(0, -4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(706, 8)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(594, 12)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 23)
        Me.butCancel.TabIndex = 3
        Me.butCancel.Text = "Cancel"
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Nothing
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.OK
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(498, 12)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 23)
        Me.butOk.TabIndex = 2
        Me.butOk.Text = "Ok"
        '
        'panEditTarget
        '
        Me.panEditTarget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panEditTarget.Location = New System.Drawing.Point(0, 0)
        Me.panEditTarget.Name = "panEditTarget"
        Me.panEditTarget.Size = New System.Drawing.Size(440, 425)
        Me.panEditTarget.TabIndex = 0
        '
        'frmAddNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(694, 470)
        Me.Controls.Add(Me.panEditTarget)
        Me.Controls.Add(Me.panButtons)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddNew"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.panButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
