Partial Class frmShowView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowView))
        Me.butOk = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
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
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.Ok
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(211, 240)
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
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(305, 240)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 1
        Me.butCancel.Text = "Cancel"
        '
        'frmShowView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 269)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowView"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 40)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmShowView"
        Me.ResumeLayout(False)

    End Sub
End Class
