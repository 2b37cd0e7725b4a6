Partial Public Class frmSerialNumber
    Inherits JalriZo.Form

    Friend WithEvents txtCalibrator As RenmeNia.DtLabel
    Protected WithEvents lblCalibrator As JalriZo.Label
    Protected WithEvents lblModule As JalriZo.Label
    Protected WithEvents butOK As JalriZo.Button
    Protected WithEvents lblSerialNumber As JalriZo.Label
    Friend WithEvents txtSerialNumber As RenmeNia.DtTextBox
    Protected WithEvents btnCancel As JalriZo.Button
    Protected WithEvents btnSkip As JalriZo.Button

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSerialNumber))
        Me.txtCalibrator = New RenmeNia.DtLabel
        Me.lblModule = New JalriZo.Label
        Me.lblCalibrator = New JalriZo.Label
        Me.lblSerialNumber = New JalriZo.Label
        Me.txtSerialNumber = New RenmeNia.DtTextBox
        Me.butOK = New JalriZo.Button
        Me.btnCancel = New JalriZo.Button
        Me.btnSkip = New JalriZo.Button
        Me.SuspendLayout()
        '
        'txtCalibrator
        '
        Me.txtCalibrator.BackColor = System.Drawing.SystemColors.Window
        Me.txtCalibrator.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCalibrator.BxFieldId = ""
        Me.txtCalibrator.BxLabelField = Me.lblModule
        Me.txtCalibrator.BxParallelField = Nothing
        Me.txtCalibrator.BxParallelParentField = Nothing
        Me.txtCalibrator.BxPreviousField = Nothing
        Me.txtCalibrator.BxTableId = ""
        Me.txtCalibrator.Enabled = False
        Me.txtCalibrator.Location = New System.Drawing.Point(212, 8)
        Me.txtCalibrator.MaxLength = 64
        Me.txtCalibrator.Name = "txtCalibrator"
        Me.txtCalibrator.ReadOnly = True
        Me.txtCalibrator.Size = New System.Drawing.Size(353, 13)
        Me.txtCalibrator.TabIndex = 2
        '
        'lblModule
        '
        Me.lblModule.AutoEllipsis = True
        Me.lblModule.BxParallelParentField = Me.txtCalibrator
        Me.lblModule.BxPreviousField = Nothing
        Me.lblModule.Location = New System.Drawing.Point(8, 8)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(200, 20)
        Me.lblModule.TabIndex = 0
        Me.lblModule.Text = "Module"
        '
        'lblCalibrator
        '
        Me.lblCalibrator.AutoEllipsis = True
        Me.lblCalibrator.BxParallelParentField = Nothing
        Me.lblCalibrator.BxPreviousField = Nothing
        Me.lblCalibrator.Location = New System.Drawing.Point(8, 8)
        Me.lblCalibrator.Name = "lblCalibrator"
        Me.lblCalibrator.Size = New System.Drawing.Size(200, 20)
        Me.lblCalibrator.TabIndex = 1
        Me.lblCalibrator.Text = "Calibrator"
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.AutoEllipsis = True
        Me.lblSerialNumber.BxParallelParentField = Me.txtSerialNumber
        Me.lblSerialNumber.BxPreviousField = Nothing
        Me.lblSerialNumber.Location = New System.Drawing.Point(8, 34)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(200, 20)
        Me.lblSerialNumber.TabIndex = 3
        Me.lblSerialNumber.Text = "Serial Number"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtSerialNumber.BxDblClickNotepad = False
        Me.txtSerialNumber.BxFieldId = ""
        Me.txtSerialNumber.BxImportant = True
        Me.txtSerialNumber.BxLabelField = Me.lblSerialNumber
        Me.txtSerialNumber.BxParallelField = Nothing
        Me.txtSerialNumber.BxParallelParentField = Nothing
        Me.txtSerialNumber.BxPreviousField = Me.txtCalibrator
        Me.txtSerialNumber.BxTableId = ""
        Me.txtSerialNumber.BxUserHidable = False
        Me.txtSerialNumber.Location = New System.Drawing.Point(212, 34)
        Me.txtSerialNumber.MaxLength = 16
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(353, 20)
        Me.txtSerialNumber.TabIndex = 4
        '
        'butOK
        '
        Me.butOK.AutoEllipsis = True
        Me.butOK.BxLabelField = Nothing
        Me.butOK.BxParallelField = Nothing
        Me.butOK.BxParallelParentField = Nothing
        Me.butOK.BxPreviousField = Nothing
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.Ok
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Location = New System.Drawing.Point(284, 60)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 5
        Me.butOK.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.AutoEllipsis = True
        Me.btnCancel.BxLabelField = Nothing
        Me.btnCancel.BxParallelField = Nothing
        Me.btnCancel.BxParallelParentField = Nothing
        Me.btnCancel.BxPreviousField = Nothing
        Me.btnCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(472, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'btnSkip
        '
        Me.btnSkip.AutoEllipsis = True
        Me.btnSkip.BxLabelField = Nothing
        Me.btnSkip.BxParallelField = Nothing
        Me.btnSkip.BxParallelParentField = Nothing
        Me.btnSkip.BxPreviousField = Nothing
        Me.btnSkip.BxTextSel = JalriZo.GeneralTexts.Skip
        Me.btnSkip.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnSkip.Enabled = False
        Me.btnSkip.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSkip.Location = New System.Drawing.Point(378, 60)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(88, 24)
        Me.btnSkip.TabIndex = 6
        Me.btnSkip.Text = "Skip"
        '
        'frmSerialNumber
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(572, 92)
        Me.Controls.Add(Me.btnSkip)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblSerialNumber)
        Me.Controls.Add(Me.txtSerialNumber)
        Me.Controls.Add(Me.lblCalibrator)
        Me.Controls.Add(Me.lblModule)
        Me.Controls.Add(Me.txtCalibrator)
        Me.Controls.Add(Me.butOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSerialNumber"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmSerialNumber"
        Me.Text = "Copy"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
