Partial Public Class frmConfig
    Inherits JalriZo.Form
    Private components As System.ComponentModel.Container

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents butOK As JalriZo.Button
    Friend WithEvents cboHosts As System.Windows.Forms.ComboBox
    Protected WithEvents butCancel As JalriZo.Button

    Friend WithEvents lblChannel As JalriZo.Label

    Friend WithEvents lblHost As JalriZo.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.lblChannel = New JalriZo.Label()
        Me.txtChannel = New System.Windows.Forms.TextBox()
        Me.lblHost = New JalriZo.Label()
        Me.cboHosts = New System.Windows.Forms.ComboBox()
        Me.butOK = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.SuspendLayout()
        '
        'lblChannel
        '
        Me.lblChannel.AutoEllipsis = True
        Me.lblChannel.BxParallelParentField = Nothing
        Me.lblChannel.BxPreviousField = Nothing
        Me.lblChannel.Location = New System.Drawing.Point(8, 40)
        Me.lblChannel.Name = "lblChannel"
        Me.lblChannel.Size = New System.Drawing.Size(200, 21)
        Me.lblChannel.TabIndex = 3
        Me.lblChannel.Text = "Channel"
        '
        'txtChannel
        '
        Me.txtChannel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChannel.Location = New System.Drawing.Point(208, 40)
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New System.Drawing.Size(272, 20)
        Me.txtChannel.TabIndex = 4
        '
        'lblHost
        '
        Me.lblHost.AutoEllipsis = True
        Me.lblHost.BxParallelParentField = Nothing
        Me.lblHost.BxPreviousField = Nothing
        Me.lblHost.Location = New System.Drawing.Point(8, 10)
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Size = New System.Drawing.Size(200, 21)
        Me.lblHost.TabIndex = 1
        Me.lblHost.Text = "Host"
        '
        'cboHosts
        '
        Me.cboHosts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboHosts.Location = New System.Drawing.Point(208, 10)
        Me.cboHosts.Name = "cboHosts"
        Me.cboHosts.Size = New System.Drawing.Size(272, 21)
        Me.cboHosts.TabIndex = 2
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.AutoEllipsis = True
        Me.butOK.BxLabelField = Nothing
        Me.butOK.BxParallelField = Nothing
        Me.butOK.BxParallelParentField = Nothing
        Me.butOK.BxPreviousField = Nothing
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.OK
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Location = New System.Drawing.Point(296, 72)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 5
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
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Abort
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(392, 72)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 0
        Me.butCancel.Text = "Cancel"
        '
        'frmConfig
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(488, 101)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.cboHosts)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.txtChannel)
        Me.Controls.Add(Me.lblChannel)
        Me.Controls.Add(Me.lblHost)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmConfig"
        Me.Text = "Host Setting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
