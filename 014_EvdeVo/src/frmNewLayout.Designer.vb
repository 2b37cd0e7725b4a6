Partial Class frmNewLayout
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
    Friend WithEvents Label1 As JalriZo.Label
    Friend WithEvents txtNewLayout As System.Windows.Forms.TextBox
    Friend WithEvents lblNewDesc As JalriZo.Label
    Friend WithEvents txtNewDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblCopyFrom As JalriZo.Label
    Friend WithEvents CboLayout As System.Windows.Forms.ComboBox
    Friend WithEvents butOK As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New JalriZo.Label()
        Me.txtNewLayout = New System.Windows.Forms.TextBox()
        Me.lblNewDesc = New JalriZo.Label()
        Me.txtNewDesc = New System.Windows.Forms.TextBox()
        Me.lblCopyFrom = New JalriZo.Label()
        Me.CboLayout = New System.Windows.Forms.ComboBox()
        Me.butOK = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(284, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Layout name"
        '
        'txtNewLayout
        '
        Me.txtNewLayout.Location = New System.Drawing.Point(8, 26)
        Me.txtNewLayout.MaxLength = 64
        Me.txtNewLayout.Name = "txtNewLayout"
        Me.txtNewLayout.Size = New System.Drawing.Size(284, 20)
        Me.txtNewLayout.TabIndex = 1
        '
        'lblNewDesc
        '
        Me.lblNewDesc.Location = New System.Drawing.Point(8, 52)
        Me.lblNewDesc.Name = "lblNewDesc"
        Me.lblNewDesc.Size = New System.Drawing.Size(284, 16)
        Me.lblNewDesc.TabIndex = 2
        Me.lblNewDesc.Text = "Description"
        '
        'txtNewDesc
        '
        Me.txtNewDesc.Location = New System.Drawing.Point(8, 70)
        Me.txtNewDesc.MaxLength = 256
        Me.txtNewDesc.Name = "txtNewDesc"
        Me.txtNewDesc.Size = New System.Drawing.Size(284, 20)
        Me.txtNewDesc.TabIndex = 3
        '
        'lblCopyFrom
        '
        Me.lblCopyFrom.Location = New System.Drawing.Point(8, 96)
        Me.lblCopyFrom.Name = "lblCopyFrom"
        Me.lblCopyFrom.Size = New System.Drawing.Size(284, 16)
        Me.lblCopyFrom.TabIndex = 4
        Me.lblCopyFrom.Text = "Copy of layout"
        '
        'CboLayout
        '
        Me.CboLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboLayout.Location = New System.Drawing.Point(8, 114)
        Me.CboLayout.Name = "CboLayout"
        Me.CboLayout.Size = New System.Drawing.Size(284, 21)
        Me.CboLayout.TabIndex = 5
        '
        'butOK
        '
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.Ok
        Me.butOK.Location = New System.Drawing.Point(300, 26)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 23)
        Me.butOK.TabIndex = 6
        '
        'butCancel
        '
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(300, 55)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 23)
        Me.butCancel.TabIndex = 7
        '
        'frmNewLayout
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(398, 146)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNewLayout)
        Me.Controls.Add(Me.lblNewDesc)
        Me.Controls.Add(Me.txtNewDesc)
        Me.Controls.Add(Me.lblCopyFrom)
        Me.Controls.Add(Me.CboLayout)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewLayout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Layout"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
