Partial Class frmChangeReason
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblFieldDescription As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butOkForAll As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cboDescription As System.Windows.Forms.ComboBox
    Friend WithEvents chkSaveAsTemplate As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeReason))
        Me.cboDescription = New System.Windows.Forms.ComboBox()
        Me.lblFieldDescription = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butOkForAll = New System.Windows.Forms.Button()
        Me.chkSaveAsTemplate = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cboDescription
        '
        Me.cboDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDescription.Location = New System.Drawing.Point(186, 56)
        Me.cboDescription.Name = "cboDescription"
        Me.cboDescription.Size = New System.Drawing.Size(304, 21)
        Me.cboDescription.TabIndex = 2
        '
        'lblFieldDescription
        '
        Me.lblFieldDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFieldDescription.AutoEllipsis = True
        Me.lblFieldDescription.Location = New System.Drawing.Point(8, 8)
        Me.lblFieldDescription.Name = "lblFieldDescription"
        Me.lblFieldDescription.Size = New System.Drawing.Size(481, 40)
        Me.lblFieldDescription.TabIndex = 0
        Me.lblFieldDescription.Text = "Label1"
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.Location = New System.Drawing.Point(8, 56)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(178, 23)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Description"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.AutoEllipsis = True
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Location = New System.Drawing.Point(401, 108)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 5
        Me.butOK.Text = "Ok"
        '
        'butOkForAll
        '
        Me.butOkForAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOkForAll.AutoEllipsis = True
        Me.butOkForAll.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOkForAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOkForAll.Location = New System.Drawing.Point(305, 108)
        Me.butOkForAll.Name = "butOkForAll"
        Me.butOkForAll.Size = New System.Drawing.Size(88, 24)
        Me.butOkForAll.TabIndex = 4
        Me.butOkForAll.Text = "Ok For All"
        '
        'chkSaveAsTemplate
        '
        Me.chkSaveAsTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSaveAsTemplate.AutoEllipsis = True
        Me.chkSaveAsTemplate.Location = New System.Drawing.Point(186, 83)
        Me.chkSaveAsTemplate.Name = "chkSaveAsTemplate"
        Me.chkSaveAsTemplate.Size = New System.Drawing.Size(304, 20)
        Me.chkSaveAsTemplate.TabIndex = 3
        Me.chkSaveAsTemplate.Text = "Save Description"
        '
        'frmChangeReason
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(497, 137)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkSaveAsTemplate)
        Me.Controls.Add(Me.butOkForAll)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblFieldDescription)
        Me.Controls.Add(Me.cboDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeReason"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Audit Trail"
        Me.ResumeLayout(False)

    End Sub

End Class
