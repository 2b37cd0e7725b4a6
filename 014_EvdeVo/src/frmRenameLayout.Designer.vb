Partial Class frmRenameLayout
    Inherits JalriZo.Form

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
    Friend WithEvents LblLayoutName As JalriZo.Label
    Friend WithEvents txtRenameLayout As System.Windows.Forms.TextBox
    Friend WithEvents LblLayoutDesc As JalriZo.Label
    Friend WithEvents txtRenameDesc As System.Windows.Forms.TextBox
    Friend WithEvents butOK As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LblLayoutName = New JalriZo.Label()
        Me.txtRenameLayout = New System.Windows.Forms.TextBox()
        Me.LblLayoutDesc = New JalriZo.Label()
        Me.txtRenameDesc = New System.Windows.Forms.TextBox()
        Me.butOK = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.SuspendLayout()
        '
        'LblLayoutName
        '
        Me.LblLayoutName.Location = New System.Drawing.Point(8, 8)
        Me.LblLayoutName.Name = "LblLayoutName"
        Me.LblLayoutName.Size = New System.Drawing.Size(284, 16)
        Me.LblLayoutName.TabIndex = 0
        Me.LblLayoutName.Text = "Layout name"
        '
        'txtRenameLayout
        '
        Me.txtRenameLayout.Location = New System.Drawing.Point(8, 26)
        Me.txtRenameLayout.MaxLength = 64
        Me.txtRenameLayout.Name = "txtRenameLayout"
        Me.txtRenameLayout.Size = New System.Drawing.Size(284, 20)
        Me.txtRenameLayout.TabIndex = 1
        '
        'LblLayoutDesc
        '
        Me.LblLayoutDesc.Location = New System.Drawing.Point(8, 52)
        Me.LblLayoutDesc.Name = "LblLayoutDesc"
        Me.LblLayoutDesc.Size = New System.Drawing.Size(284, 16)
        Me.LblLayoutDesc.TabIndex = 2
        Me.LblLayoutDesc.Text = "Description"
        '
        'txtRenameDesc
        '
        Me.txtRenameDesc.Location = New System.Drawing.Point(8, 70)
        Me.txtRenameDesc.MaxLength = 256
        Me.txtRenameDesc.Name = "txtRenameDesc"
        Me.txtRenameDesc.Size = New System.Drawing.Size(284, 20)
        Me.txtRenameDesc.TabIndex = 3
        '
        'butOK
        '
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.Ok
        Me.butOK.Location = New System.Drawing.Point(300, 26)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 23)
        Me.butOK.TabIndex = 4
        '
        'butCancel
        '
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(300, 55)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 23)
        Me.butCancel.TabIndex = 5
        '
        'frmRenameLayout
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(398, 100)
        Me.Controls.Add(Me.LblLayoutName)
        Me.Controls.Add(Me.txtRenameLayout)
        Me.Controls.Add(Me.LblLayoutDesc)
        Me.Controls.Add(Me.txtRenameDesc)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRenameLayout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename Layout"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
