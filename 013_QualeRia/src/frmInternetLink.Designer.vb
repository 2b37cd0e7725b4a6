<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInternetLink
    Inherits JalriZo.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents lblDescription As JalriZo.Label
    Friend WithEvents lblInternetLink As JalriZo.Label
    Friend WithEvents txtInternetLink As System.Windows.Forms.TextBox

    'Richiesto da Progettazione Windows Form.
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInternetLink))
        Me.txtInternetLink = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.butCancel = New JalriZo.Button
        Me.butOk = New JalriZo.Button
        Me.lblDescription = New JalriZo.Label
        Me.lblInternetLink = New JalriZo.Label
        Me.SuspendLayout()
        '
        'txtInternetLink
        '
        Me.txtInternetLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInternetLink.Location = New System.Drawing.Point(208, 40)
        Me.txtInternetLink.Name = "txtInternetLink"
        Me.txtInternetLink.Size = New System.Drawing.Size(337, 20)
        Me.txtInternetLink.TabIndex = 3
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(208, 8)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(337, 20)
        Me.txtDescription.TabIndex = 1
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
        Me.butCancel.Location = New System.Drawing.Point(457, 72)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 5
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
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.Ok
        Me.butOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOk.Enabled = False
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(363, 72)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 24)
        Me.butOk.TabIndex = 4
        Me.butOk.Text = "Ok"
        '
        'lblDescription
        '
        Me.lblDescription.AutoEllipsis = True
        Me.lblDescription.BxParallelParentField = Nothing
        Me.lblDescription.BxPreviousField = Nothing
        Me.lblDescription.Location = New System.Drawing.Point(8, 8)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(200, 20)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Description"
        '
        'lblInternetLink
        '
        Me.lblInternetLink.AutoEllipsis = True
        Me.lblInternetLink.BxParallelParentField = Nothing
        Me.lblInternetLink.BxPreviousField = Nothing
        Me.lblInternetLink.Location = New System.Drawing.Point(8, 40)
        Me.lblInternetLink.Name = "lblInternetLink"
        Me.lblInternetLink.Size = New System.Drawing.Size(200, 20)
        Me.lblInternetLink.TabIndex = 2
        Me.lblInternetLink.Text = "Internet Link"
        '
        'frmInternetLink
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(557, 102)
        Me.Controls.Add(Me.txtInternetLink)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblInternetLink)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInternetLink"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmInternetLink"
        Me.Text = "Document Link"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
