<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPassword
    Inherits JalriZo.Form

    Friend WithEvents PasswordView1 As QualeRia.DataForm.PasswordView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents butOK As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPassword))
        Me.butOK = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.PasswordView1 = New QualeRia.DataForm.PasswordView()
        Me.SuspendLayout()
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.AutoEllipsis = True
        Me.butOK.BxLabelField = Nothing
        Me.butOK.BxParallelField = Nothing
        Me.butOK.BxParallelParentField = Nothing
        Me.butOK.BxPreviousField = Nothing
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.ok
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Location = New System.Drawing.Point(358, 136)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 1
        Me.butOK.Text = "Ok"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(452, 136)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'PasswordView1
        '
        Me.PasswordView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PasswordView1.AutoScroll = True
        Me.PasswordView1.BackColor = System.Drawing.SystemColors.Window
        Me.PasswordView1.BxCaption = ""
        Me.PasswordView1.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.normal
        Me.PasswordView1.BxElectronicSignatureClientEmbedder = Nothing
        Me.PasswordView1.BxElectronicSignatureTarget = CType(-1, ValleRo.BxConst.QSignatureTargets)
        Me.PasswordView1.BxExternalDataValidator = Nothing
        Me.PasswordView1.BxHelpURL = Nothing
        Me.PasswordView1.BxParallelField = Nothing
        Me.PasswordView1.BxParallelParentField = Nothing
        Me.PasswordView1.BxParentControlled = False
        Me.PasswordView1.BxPreviousField = Nothing
        Me.PasswordView1.BxSeparatorLine = False
        Me.PasswordView1.BxShowCaption = False
        Me.PasswordView1.BxViewID = Nothing
        Me.PasswordView1.HiddenFieldServices = Nothing
        Me.PasswordView1.Location = New System.Drawing.Point(0, 0)
        Me.PasswordView1.Name = "PasswordView1"
        Me.PasswordView1.Size = New System.Drawing.Size(551, 133)
        Me.PasswordView1.TabIndex = 0
        Me.PasswordView1.UserID = Nothing
        Me.PasswordView1.UserName = Nothing
        '
        'frmPassword
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(551, 165)
        Me.Controls.Add(Me.PasswordView1)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPassword"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmPassword"
        Me.Text = "Change Password"
        Me.ResumeLayout(False)

    End Sub

End Class
