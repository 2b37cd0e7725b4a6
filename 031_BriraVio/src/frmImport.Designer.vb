<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblCert As System.Windows.Forms.Label
    Friend WithEvents butImpCert As System.Windows.Forms.Button
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents butImpReport As System.Windows.Forms.Button
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents butImpLabel As System.Windows.Forms.Button
    Friend WithEvents lblHistoryTrend As System.Windows.Forms.Label
    Friend WithEvents butImpHistoryTrend As System.Windows.Forms.Button
    Friend WithEvents lblAuditTrail As System.Windows.Forms.Label
    Friend WithEvents butImpAuditTrail As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCert = New System.Windows.Forms.Label()
        Me.butImpCert = New System.Windows.Forms.Button()
        Me.lblReport = New System.Windows.Forms.Label()
        Me.butImpReport = New System.Windows.Forms.Button()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.butImpLabel = New System.Windows.Forms.Button()
        Me.lblHistoryTrend = New System.Windows.Forms.Label()
        Me.butImpHistoryTrend = New System.Windows.Forms.Button()
        Me.lblAuditTrail = New System.Windows.Forms.Label()
        Me.butImpAuditTrail = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lblCert
        '
        Me.lblCert.Location = New System.Drawing.Point(8, 16)
        Me.lblCert.Name = "lblCert"
        Me.lblCert.Size = New System.Drawing.Size(120, 16)
        Me.lblCert.TabIndex = 0
        Me.lblCert.Text = "Certificates"
        '
        'butImpCert
        '
        Me.butImpCert.Location = New System.Drawing.Point(136, 12)
        Me.butImpCert.Name = "butImpCert"
        Me.butImpCert.Size = New System.Drawing.Size(88, 24)
        Me.butImpCert.TabIndex = 1
        Me.butImpCert.Text = "Import..."
        '
        'lblReport
        '
        Me.lblReport.Location = New System.Drawing.Point(8, 48)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(120, 16)
        Me.lblReport.TabIndex = 2
        Me.lblReport.Text = "Reports"
        '
        'butImpReport
        '
        Me.butImpReport.Location = New System.Drawing.Point(136, 44)
        Me.butImpReport.Name = "butImpReport"
        Me.butImpReport.Size = New System.Drawing.Size(88, 24)
        Me.butImpReport.TabIndex = 3
        Me.butImpReport.Text = "Import..."
        '
        'lblLabel
        '
        Me.lblLabel.Location = New System.Drawing.Point(8, 80)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(120, 16)
        Me.lblLabel.TabIndex = 4
        Me.lblLabel.Text = "Labels"
        '
        'butImpLabel
        '
        Me.butImpLabel.Location = New System.Drawing.Point(136, 76)
        Me.butImpLabel.Name = "butImpLabel"
        Me.butImpLabel.Size = New System.Drawing.Size(88, 24)
        Me.butImpLabel.TabIndex = 5
        Me.butImpLabel.Text = "Import..."
        '
        'lblHistoryTrend
        '
        Me.lblHistoryTrend.Location = New System.Drawing.Point(8, 112)
        Me.lblHistoryTrend.Name = "lblHistoryTrend"
        Me.lblHistoryTrend.Size = New System.Drawing.Size(120, 16)
        Me.lblHistoryTrend.TabIndex = 6
        Me.lblHistoryTrend.Text = "History Trend"
        '
        'butImpHistoryTrend
        '
        Me.butImpHistoryTrend.Location = New System.Drawing.Point(136, 108)
        Me.butImpHistoryTrend.Name = "butImpHistoryTrend"
        Me.butImpHistoryTrend.Size = New System.Drawing.Size(88, 24)
        Me.butImpHistoryTrend.TabIndex = 7
        Me.butImpHistoryTrend.Text = "Import..."
        '
        'lblAuditTrail
        '
        Me.lblAuditTrail.Location = New System.Drawing.Point(8, 144)
        Me.lblAuditTrail.Name = "lblAuditTrail"
        Me.lblAuditTrail.Size = New System.Drawing.Size(120, 16)
        Me.lblAuditTrail.TabIndex = 8
        Me.lblAuditTrail.Text = "Audit Trail"
        '
        'butImpAuditTrail
        '
        Me.butImpAuditTrail.Location = New System.Drawing.Point(136, 140)
        Me.butImpAuditTrail.Name = "butImpAuditTrail"
        Me.butImpAuditTrail.Size = New System.Drawing.Size(88, 24)
        Me.butImpAuditTrail.TabIndex = 9
        Me.butImpAuditTrail.Text = "Import..."
        '
        'butClose
        '
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Location = New System.Drawing.Point(136, 180)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(88, 24)
        Me.butClose.TabIndex = 10
        Me.butClose.Text = "Close"
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.ClientSize = New System.Drawing.Size(232, 212)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.butImpCert)
        Me.Controls.Add(Me.lblCert)
        Me.Controls.Add(Me.butImpReport)
        Me.Controls.Add(Me.lblReport)
        Me.Controls.Add(Me.butImpLabel)
        Me.Controls.Add(Me.lblLabel)
        Me.Controls.Add(Me.butImpHistoryTrend)
        Me.Controls.Add(Me.lblHistoryTrend)
        Me.Controls.Add(Me.butImpAuditTrail)
        Me.Controls.Add(Me.lblAuditTrail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Layouts"
        Me.ResumeLayout(False)

    End Sub

End Class
