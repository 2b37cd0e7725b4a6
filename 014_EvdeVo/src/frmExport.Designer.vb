Partial Class frmExport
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
    Friend WithEvents cboLabel As System.Windows.Forms.ComboBox
    Friend WithEvents cboReport As System.Windows.Forms.ComboBox
    Friend WithEvents cboCert As System.Windows.Forms.ComboBox
    Friend WithEvents butExpCert As JalriZo.Button
    Friend WithEvents butClose As JalriZo.Button
    Friend WithEvents butExpLabel As JalriZo.Button
    Friend WithEvents butExpReport As JalriZo.Button
    Friend WithEvents lblLabel As JalriZo.Label
    Friend WithEvents lblReport As JalriZo.Label
    Friend WithEvents lblCert As JalriZo.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents butDelCert As JalriZo.Button
    Friend WithEvents butDelReport As JalriZo.Button
    Friend WithEvents butDelLabel As JalriZo.Button
    Friend WithEvents butDelHistoryTrend As JalriZo.Button
    Friend WithEvents lblHistoryTrend As JalriZo.Label
    Friend WithEvents butExpHistoryTrend As JalriZo.Button
    Friend WithEvents butDelAuditTrail As JalriZo.Button
    Friend WithEvents lblAuditTrail As JalriZo.Label
    Friend WithEvents butExpAuditTrail As JalriZo.Button
    Friend WithEvents cboAuditTrail As System.Windows.Forms.ComboBox
    Friend WithEvents cboHistoryTrend As System.Windows.Forms.ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExport))
        Me.butExpCert = New JalriZo.Button()
        Me.butClose = New JalriZo.Button()
        Me.cboLabel = New System.Windows.Forms.ComboBox()
        Me.cboReport = New System.Windows.Forms.ComboBox()
        Me.cboCert = New System.Windows.Forms.ComboBox()
        Me.butExpLabel = New JalriZo.Button()
        Me.butExpReport = New JalriZo.Button()
        Me.lblLabel = New JalriZo.Label()
        Me.lblReport = New JalriZo.Label()
        Me.lblCert = New JalriZo.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.butDelCert = New JalriZo.Button()
        Me.butDelReport = New JalriZo.Button()
        Me.butDelLabel = New JalriZo.Button()
        Me.butDelHistoryTrend = New JalriZo.Button()
        Me.lblHistoryTrend = New JalriZo.Label()
        Me.butExpHistoryTrend = New JalriZo.Button()
        Me.cboHistoryTrend = New System.Windows.Forms.ComboBox()
        Me.butDelAuditTrail = New JalriZo.Button()
        Me.lblAuditTrail = New JalriZo.Label()
        Me.butExpAuditTrail = New JalriZo.Button()
        Me.cboAuditTrail = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'butExpCert
        '
        Me.butExpCert.AutoEllipsis = True
        Me.butExpCert.BxLabelField = Nothing
        Me.butExpCert.BxParallelField = Nothing
        Me.butExpCert.BxParallelParentField = Nothing
        Me.butExpCert.BxPreviousField = Nothing
        Me.butExpCert.BxTextSel = JalriZo.GeneralTexts.g_button_export
        Me.butExpCert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butExpCert.Location = New System.Drawing.Point(300, 24)
        Me.butExpCert.Name = "butExpCert"
        Me.butExpCert.Size = New System.Drawing.Size(88, 23)
        Me.butExpCert.TabIndex = 2
        Me.butExpCert.Text = "Export"
        '
        'butClose
        '
        Me.butClose.AutoEllipsis = True
        Me.butClose.BxLabelField = Nothing
        Me.butClose.BxParallelField = Nothing
        Me.butClose.BxParallelParentField = Nothing
        Me.butClose.BxPreviousField = Nothing
        Me.butClose.BxTextSel = JalriZo.GeneralTexts.g_button_close
        Me.butClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butClose.Location = New System.Drawing.Point(396, 244)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(88, 23)
        Me.butClose.TabIndex = 20
        Me.butClose.Text = "Close"
        '
        'cboLabel
        '
        Me.cboLabel.Location = New System.Drawing.Point(8, 112)
        Me.cboLabel.Name = "cboLabel"
        Me.cboLabel.Size = New System.Drawing.Size(284, 21)
        Me.cboLabel.Sorted = True
        Me.cboLabel.TabIndex = 9
        '
        'cboReport
        '
        Me.cboReport.Location = New System.Drawing.Point(8, 68)
        Me.cboReport.Name = "cboReport"
        Me.cboReport.Size = New System.Drawing.Size(284, 21)
        Me.cboReport.Sorted = True
        Me.cboReport.TabIndex = 5
        '
        'cboCert
        '
        Me.cboCert.Location = New System.Drawing.Point(8, 24)
        Me.cboCert.Name = "cboCert"
        Me.cboCert.Size = New System.Drawing.Size(284, 21)
        Me.cboCert.Sorted = True
        Me.cboCert.TabIndex = 1
        '
        'butExpLabel
        '
        Me.butExpLabel.AutoEllipsis = True
        Me.butExpLabel.BxLabelField = Nothing
        Me.butExpLabel.BxParallelField = Nothing
        Me.butExpLabel.BxParallelParentField = Nothing
        Me.butExpLabel.BxPreviousField = Nothing
        Me.butExpLabel.BxTextSel = JalriZo.GeneralTexts.g_button_export
        Me.butExpLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butExpLabel.Location = New System.Drawing.Point(300, 112)
        Me.butExpLabel.Name = "butExpLabel"
        Me.butExpLabel.Size = New System.Drawing.Size(88, 23)
        Me.butExpLabel.TabIndex = 10
        Me.butExpLabel.Text = "Export"
        '
        'butExpReport
        '
        Me.butExpReport.AutoEllipsis = True
        Me.butExpReport.BxLabelField = Nothing
        Me.butExpReport.BxParallelField = Nothing
        Me.butExpReport.BxParallelParentField = Nothing
        Me.butExpReport.BxPreviousField = Nothing
        Me.butExpReport.BxTextSel = JalriZo.GeneralTexts.g_button_export
        Me.butExpReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butExpReport.Location = New System.Drawing.Point(300, 68)
        Me.butExpReport.Name = "butExpReport"
        Me.butExpReport.Size = New System.Drawing.Size(88, 23)
        Me.butExpReport.TabIndex = 6
        Me.butExpReport.Text = "Export"
        '
        'lblLabel
        '
        Me.lblLabel.AutoEllipsis = True
        Me.lblLabel.BxParallelParentField = Nothing
        Me.lblLabel.BxPreviousField = Nothing
        Me.lblLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblLabel.Location = New System.Drawing.Point(8, 93)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(284, 16)
        Me.lblLabel.TabIndex = 8
        Me.lblLabel.Text = "Labels"
        '
        'lblReport
        '
        Me.lblReport.AutoEllipsis = True
        Me.lblReport.BxParallelParentField = Nothing
        Me.lblReport.BxPreviousField = Nothing
        Me.lblReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblReport.Location = New System.Drawing.Point(8, 49)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(284, 16)
        Me.lblReport.TabIndex = 4
        Me.lblReport.Text = "Reports"
        '
        'lblCert
        '
        Me.lblCert.AutoEllipsis = True
        Me.lblCert.BxParallelParentField = Nothing
        Me.lblCert.BxPreviousField = Nothing
        Me.lblCert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblCert.Location = New System.Drawing.Point(8, 5)
        Me.lblCert.Name = "lblCert"
        Me.lblCert.Size = New System.Drawing.Size(284, 16)
        Me.lblCert.TabIndex = 0
        Me.lblCert.Text = "Certificates"
        '
        'butDelCert
        '
        Me.butDelCert.AutoEllipsis = True
        Me.butDelCert.BxLabelField = Nothing
        Me.butDelCert.BxParallelField = Nothing
        Me.butDelCert.BxParallelParentField = Nothing
        Me.butDelCert.BxPreviousField = Nothing
        Me.butDelCert.BxTextSel = JalriZo.GeneralTexts.g_button_delete
        Me.butDelCert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelCert.Location = New System.Drawing.Point(396, 24)
        Me.butDelCert.Name = "butDelCert"
        Me.butDelCert.Size = New System.Drawing.Size(88, 23)
        Me.butDelCert.TabIndex = 3
        Me.butDelCert.Text = "Delete"
        '
        'butDelReport
        '
        Me.butDelReport.AutoEllipsis = True
        Me.butDelReport.BxLabelField = Nothing
        Me.butDelReport.BxParallelField = Nothing
        Me.butDelReport.BxParallelParentField = Nothing
        Me.butDelReport.BxPreviousField = Nothing
        Me.butDelReport.BxTextSel = JalriZo.GeneralTexts.g_button_delete
        Me.butDelReport.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelReport.Location = New System.Drawing.Point(396, 68)
        Me.butDelReport.Name = "butDelReport"
        Me.butDelReport.Size = New System.Drawing.Size(88, 23)
        Me.butDelReport.TabIndex = 7
        Me.butDelReport.Text = "Delete"
        '
        'butDelLabel
        '
        Me.butDelLabel.AutoEllipsis = True
        Me.butDelLabel.BxLabelField = Nothing
        Me.butDelLabel.BxParallelField = Nothing
        Me.butDelLabel.BxParallelParentField = Nothing
        Me.butDelLabel.BxPreviousField = Nothing
        Me.butDelLabel.BxTextSel = JalriZo.GeneralTexts.g_button_delete
        Me.butDelLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelLabel.Location = New System.Drawing.Point(396, 112)
        Me.butDelLabel.Name = "butDelLabel"
        Me.butDelLabel.Size = New System.Drawing.Size(88, 23)
        Me.butDelLabel.TabIndex = 11
        Me.butDelLabel.Text = "Delete"
        '
        'butDelHistoryTrend
        '
        Me.butDelHistoryTrend.AutoEllipsis = True
        Me.butDelHistoryTrend.BxLabelField = Nothing
        Me.butDelHistoryTrend.BxParallelField = Nothing
        Me.butDelHistoryTrend.BxParallelParentField = Nothing
        Me.butDelHistoryTrend.BxPreviousField = Nothing
        Me.butDelHistoryTrend.BxTextSel = JalriZo.GeneralTexts.g_button_delete
        Me.butDelHistoryTrend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelHistoryTrend.Location = New System.Drawing.Point(396, 156)
        Me.butDelHistoryTrend.Name = "butDelHistoryTrend"
        Me.butDelHistoryTrend.Size = New System.Drawing.Size(88, 23)
        Me.butDelHistoryTrend.TabIndex = 15
        Me.butDelHistoryTrend.Text = "Delete"
        '
        'lblHistoryTrend
        '
        Me.lblHistoryTrend.AutoEllipsis = True
        Me.lblHistoryTrend.BxParallelParentField = Nothing
        Me.lblHistoryTrend.BxPreviousField = Nothing
        Me.lblHistoryTrend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHistoryTrend.Location = New System.Drawing.Point(8, 137)
        Me.lblHistoryTrend.Name = "lblHistoryTrend"
        Me.lblHistoryTrend.Size = New System.Drawing.Size(284, 16)
        Me.lblHistoryTrend.TabIndex = 12
        Me.lblHistoryTrend.Text = "History Trend"
        '
        'butExpHistoryTrend
        '
        Me.butExpHistoryTrend.AutoEllipsis = True
        Me.butExpHistoryTrend.BxLabelField = Nothing
        Me.butExpHistoryTrend.BxParallelField = Nothing
        Me.butExpHistoryTrend.BxParallelParentField = Nothing
        Me.butExpHistoryTrend.BxPreviousField = Nothing
        Me.butExpHistoryTrend.BxTextSel = JalriZo.GeneralTexts.g_button_export
        Me.butExpHistoryTrend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butExpHistoryTrend.Location = New System.Drawing.Point(300, 156)
        Me.butExpHistoryTrend.Name = "butExpHistoryTrend"
        Me.butExpHistoryTrend.Size = New System.Drawing.Size(88, 23)
        Me.butExpHistoryTrend.TabIndex = 14
        Me.butExpHistoryTrend.Text = "Export"
        '
        'cboHistoryTrend
        '
        Me.cboHistoryTrend.Location = New System.Drawing.Point(8, 156)
        Me.cboHistoryTrend.Name = "cboHistoryTrend"
        Me.cboHistoryTrend.Size = New System.Drawing.Size(284, 21)
        Me.cboHistoryTrend.Sorted = True
        Me.cboHistoryTrend.TabIndex = 13
        '
        'butDelAuditTrail
        '
        Me.butDelAuditTrail.AutoEllipsis = True
        Me.butDelAuditTrail.BxLabelField = Nothing
        Me.butDelAuditTrail.BxParallelField = Nothing
        Me.butDelAuditTrail.BxParallelParentField = Nothing
        Me.butDelAuditTrail.BxPreviousField = Nothing
        Me.butDelAuditTrail.BxTextSel = JalriZo.GeneralTexts.g_button_delete
        Me.butDelAuditTrail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelAuditTrail.Location = New System.Drawing.Point(396, 200)
        Me.butDelAuditTrail.Name = "butDelAuditTrail"
        Me.butDelAuditTrail.Size = New System.Drawing.Size(88, 23)
        Me.butDelAuditTrail.TabIndex = 19
        Me.butDelAuditTrail.Text = "Delete"
        '
        'lblAuditTrail
        '
        Me.lblAuditTrail.AutoEllipsis = True
        Me.lblAuditTrail.BxParallelParentField = Nothing
        Me.lblAuditTrail.BxPreviousField = Nothing
        Me.lblAuditTrail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblAuditTrail.Location = New System.Drawing.Point(8, 181)
        Me.lblAuditTrail.Name = "lblAuditTrail"
        Me.lblAuditTrail.Size = New System.Drawing.Size(284, 16)
        Me.lblAuditTrail.TabIndex = 16
        Me.lblAuditTrail.Text = "Audit Trail"
        '
        'butExpAuditTrail
        '
        Me.butExpAuditTrail.AutoEllipsis = True
        Me.butExpAuditTrail.BxLabelField = Nothing
        Me.butExpAuditTrail.BxParallelField = Nothing
        Me.butExpAuditTrail.BxParallelParentField = Nothing
        Me.butExpAuditTrail.BxPreviousField = Nothing
        Me.butExpAuditTrail.BxTextSel = JalriZo.GeneralTexts.g_button_export
        Me.butExpAuditTrail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butExpAuditTrail.Location = New System.Drawing.Point(300, 200)
        Me.butExpAuditTrail.Name = "butExpAuditTrail"
        Me.butExpAuditTrail.Size = New System.Drawing.Size(88, 23)
        Me.butExpAuditTrail.TabIndex = 18
        Me.butExpAuditTrail.Text = "Export"
        '
        'cboAuditTrail
        '
        Me.cboAuditTrail.Location = New System.Drawing.Point(8, 200)
        Me.cboAuditTrail.Name = "cboAuditTrail"
        Me.cboAuditTrail.Size = New System.Drawing.Size(284, 21)
        Me.cboAuditTrail.Sorted = True
        Me.cboAuditTrail.TabIndex = 17
        '
        'frmExport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(494, 278)
        Me.Controls.Add(Me.butDelAuditTrail)
        Me.Controls.Add(Me.lblAuditTrail)
        Me.Controls.Add(Me.butExpAuditTrail)
        Me.Controls.Add(Me.cboAuditTrail)
        Me.Controls.Add(Me.butDelHistoryTrend)
        Me.Controls.Add(Me.lblHistoryTrend)
        Me.Controls.Add(Me.butExpHistoryTrend)
        Me.Controls.Add(Me.cboHistoryTrend)
        Me.Controls.Add(Me.butDelLabel)
        Me.Controls.Add(Me.butDelReport)
        Me.Controls.Add(Me.butDelCert)
        Me.Controls.Add(Me.lblCert)
        Me.Controls.Add(Me.lblReport)
        Me.Controls.Add(Me.lblLabel)
        Me.Controls.Add(Me.butExpReport)
        Me.Controls.Add(Me.butExpLabel)
        Me.Controls.Add(Me.cboCert)
        Me.Controls.Add(Me.cboReport)
        Me.Controls.Add(Me.cboLabel)
        Me.Controls.Add(Me.butExpCert)
        Me.Controls.Add(Me.butClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmExport"
        Me.Text = "Export Layouts"
        Me.ResumeLayout(False)

    End Sub

End Class
