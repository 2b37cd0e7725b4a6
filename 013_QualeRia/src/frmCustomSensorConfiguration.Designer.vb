Partial Class frmCustomSensorConfiguration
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected WithEvents butCancel As JalriZo.Button
    Protected WithEvents butOK As JalriZo.Button
    Friend WithEvents txtName As RenmeNia.DtTextBox
    Friend WithEvents txtA As RenmeNia.DtTextBox
    Protected WithEvents lblName As JalriZo.Label
    Protected WithEvents lblR0 As JalriZo.Label
    Protected WithEvents lblB As JalriZo.Label
    Protected WithEvents lblC As JalriZo.Label
    Protected WithEvents lblLowLimit As JalriZo.Label
    Protected WithEvents lblHighLimit As JalriZo.Label
    Friend WithEvents txtHighLimit As RenmeNia.DtTextBox
    Friend WithEvents txtR0 As RenmeNia.DtTextBox
    Friend WithEvents txtC As RenmeNia.DtTextBox
    Friend WithEvents txtLowLimit As RenmeNia.DtTextBox
    Friend WithEvents txtB As RenmeNia.DtTextBox
    Protected WithEvents ButSetDefaultValues As JalriZo.Button
    Protected WithEvents butClearFields As JalriZo.Button
    Protected WithEvents lblR0Unit As JalriZo.Label
    Protected WithEvents cboAUnit As AlmeTor.ComboBox
    Protected WithEvents cboBUnit As AlmeTor.ComboBox
    Protected WithEvents cboCUnit As AlmeTor.ComboBox
    Protected WithEvents txtLowLimitUnit As RenmeNia.DtLabel
    Protected WithEvents txtHighLimitUnit As RenmeNia.DtLabel
    Protected WithEvents lblA As JalriZo.Label
    Protected WithEvents lblResolution As JalriZo.Label
    Protected WithEvents cboResolution As AlmeTor.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomSensorConfiguration))
        Me.butCancel = New JalriZo.Button()
        Me.butOK = New JalriZo.Button()
        Me.lblR0 = New JalriZo.Label()
        Me.txtR0 = New RenmeNia.DtTextBox()
        Me.txtName = New RenmeNia.DtTextBox()
        Me.lblName = New JalriZo.Label()
        Me.txtA = New RenmeNia.DtTextBox()
        Me.lblA = New JalriZo.Label()
        Me.lblB = New JalriZo.Label()
        Me.txtB = New RenmeNia.DtTextBox()
        Me.lblC = New JalriZo.Label()
        Me.txtC = New RenmeNia.DtTextBox()
        Me.lblLowLimit = New JalriZo.Label()
        Me.txtLowLimit = New RenmeNia.DtTextBox()
        Me.txtLowLimitUnit = New RenmeNia.DtLabel()
        Me.lblHighLimit = New JalriZo.Label()
        Me.txtHighLimit = New RenmeNia.DtTextBox()
        Me.txtHighLimitUnit = New RenmeNia.DtLabel()
        Me.ButSetDefaultValues = New JalriZo.Button()
        Me.butClearFields = New JalriZo.Button()
        Me.lblR0Unit = New JalriZo.Label()
        Me.cboAUnit = New AlmeTor.ComboBox()
        Me.cboBUnit = New AlmeTor.ComboBox()
        Me.cboCUnit = New AlmeTor.ComboBox()
        Me.lblResolution = New JalriZo.Label()
        Me.cboResolution = New AlmeTor.ComboBox()
        Me.SuspendLayout()
        '
        'butCancel
        '
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(555, 38)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 25
        Me.butCancel.Text = "Cancel"
        '
        'butOK
        '
        Me.butOK.AutoEllipsis = True
        Me.butOK.BxLabelField = Nothing
        Me.butOK.BxParallelField = Nothing
        Me.butOK.BxParallelParentField = Nothing
        Me.butOK.BxPreviousField = Nothing
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.OK
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Location = New System.Drawing.Point(555, 8)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 24
        Me.butOK.Text = "Ok"
        '
        'lblR0
        '
        Me.lblR0.AutoEllipsis = True
        Me.lblR0.BxParallelParentField = Me.txtR0
        Me.lblR0.BxPreviousField = Nothing
        Me.lblR0.Location = New System.Drawing.Point(8, 80)
        Me.lblR0.Name = "lblR0"
        Me.lblR0.Size = New System.Drawing.Size(200, 20)
        Me.lblR0.TabIndex = 3
        Me.lblR0.Text = "R0 (1 ... 2000)"
        '
        'txtR0
        '
        Me.txtR0.BackColor = System.Drawing.SystemColors.Window
        Me.txtR0.BxDblClickNotepad = False
        Me.txtR0.BxFieldId = ""
        Me.txtR0.BxImportant = True
        Me.txtR0.BxLabelField = Me.lblR0
        Me.txtR0.BxParallelField = Nothing
        Me.txtR0.BxParallelParentField = Nothing
        Me.txtR0.BxPreviousField = Me.txtName
        Me.txtR0.BxTableId = ""
        Me.txtR0.BxUserHidable = False
        Me.txtR0.Location = New System.Drawing.Point(212, 80)
        Me.txtR0.MaxLength = 16
        Me.txtR0.Name = "txtR0"
        Me.txtR0.ReadOnly = True
        Me.txtR0.Size = New System.Drawing.Size(184, 20)
        Me.txtR0.TabIndex = 4
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.BxDblClickNotepad = False
        Me.txtName.BxFieldId = ""
        Me.txtName.BxImportant = True
        Me.txtName.BxLabelField = Me.lblName
        Me.txtName.BxParallelField = Nothing
        Me.txtName.BxParallelParentField = Nothing
        Me.txtName.BxPreviousField = Nothing
        Me.txtName.BxTableId = ""
        Me.txtName.BxUserHidable = False
        Me.txtName.Location = New System.Drawing.Point(212, 8)
        Me.txtName.MaxLength = 64
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(184, 20)
        Me.txtName.TabIndex = 2
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.BxParallelParentField = Me.txtName
        Me.lblName.BxPreviousField = Nothing
        Me.lblName.Location = New System.Drawing.Point(8, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(200, 20)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Sensor Name"
        '
        'txtA
        '
        Me.txtA.BackColor = System.Drawing.SystemColors.Window
        Me.txtA.BxDblClickNotepad = False
        Me.txtA.BxFieldId = ""
        Me.txtA.BxImportant = True
        Me.txtA.BxLabelField = Me.lblA
        Me.txtA.BxParallelField = Nothing
        Me.txtA.BxParallelParentField = Nothing
        Me.txtA.BxPreviousField = Me.txtR0
        Me.txtA.BxTableId = ""
        Me.txtA.BxUserHidable = False
        Me.txtA.Location = New System.Drawing.Point(212, 104)
        Me.txtA.MaxLength = 16
        Me.txtA.Name = "txtA"
        Me.txtA.ReadOnly = True
        Me.txtA.Size = New System.Drawing.Size(184, 20)
        Me.txtA.TabIndex = 7
        '
        'lblA
        '
        Me.lblA.AutoEllipsis = True
        Me.lblA.BxParallelParentField = Me.txtA
        Me.lblA.BxPreviousField = Nothing
        Me.lblA.Location = New System.Drawing.Point(8, 104)
        Me.lblA.Name = "lblA"
        Me.lblA.Size = New System.Drawing.Size(200, 20)
        Me.lblA.TabIndex = 6
        Me.lblA.Text = "A (1 ... 9)"
        '
        'lblB
        '
        Me.lblB.AutoEllipsis = True
        Me.lblB.BxParallelParentField = Me.txtB
        Me.lblB.BxPreviousField = Nothing
        Me.lblB.Location = New System.Drawing.Point(8, 128)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(200, 20)
        Me.lblB.TabIndex = 9
        Me.lblB.Text = "B (-1 ... -9)"
        '
        'txtB
        '
        Me.txtB.BackColor = System.Drawing.SystemColors.Window
        Me.txtB.BxDblClickNotepad = False
        Me.txtB.BxFieldId = ""
        Me.txtB.BxImportant = True
        Me.txtB.BxLabelField = Me.lblB
        Me.txtB.BxParallelField = Nothing
        Me.txtB.BxParallelParentField = Nothing
        Me.txtB.BxPreviousField = Me.txtA
        Me.txtB.BxTableId = ""
        Me.txtB.BxUserHidable = False
        Me.txtB.Location = New System.Drawing.Point(212, 128)
        Me.txtB.MaxLength = 16
        Me.txtB.Name = "txtB"
        Me.txtB.ReadOnly = True
        Me.txtB.Size = New System.Drawing.Size(184, 20)
        Me.txtB.TabIndex = 10
        '
        'lblC
        '
        Me.lblC.AutoEllipsis = True
        Me.lblC.BxParallelParentField = Me.txtC
        Me.lblC.BxPreviousField = Nothing
        Me.lblC.Location = New System.Drawing.Point(8, 152)
        Me.lblC.Name = "lblC"
        Me.lblC.Size = New System.Drawing.Size(200, 19)
        Me.lblC.TabIndex = 14
        Me.lblC.Text = "C (0 ... -9)"
        '
        'txtC
        '
        Me.txtC.BackColor = System.Drawing.SystemColors.Window
        Me.txtC.BxDblClickNotepad = False
        Me.txtC.BxFieldId = ""
        Me.txtC.BxImportant = True
        Me.txtC.BxLabelField = Me.lblC
        Me.txtC.BxParallelField = Nothing
        Me.txtC.BxParallelParentField = Nothing
        Me.txtC.BxPreviousField = Nothing
        Me.txtC.BxTableId = ""
        Me.txtC.BxUserHidable = False
        Me.txtC.Location = New System.Drawing.Point(212, 152)
        Me.txtC.MaxLength = 16
        Me.txtC.Name = "txtC"
        Me.txtC.ReadOnly = True
        Me.txtC.Size = New System.Drawing.Size(184, 20)
        Me.txtC.TabIndex = 15
        '
        'lblLowLimit
        '
        Me.lblLowLimit.AutoEllipsis = True
        Me.lblLowLimit.BxParallelParentField = Me.txtLowLimit
        Me.lblLowLimit.BxPreviousField = Nothing
        Me.lblLowLimit.Location = New System.Drawing.Point(8, 32)
        Me.lblLowLimit.Name = "lblLowLimit"
        Me.lblLowLimit.Size = New System.Drawing.Size(200, 20)
        Me.lblLowLimit.TabIndex = 18
        Me.lblLowLimit.Text = "Low Limit"
        '
        'txtLowLimit
        '
        Me.txtLowLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtLowLimit.BxDblClickNotepad = False
        Me.txtLowLimit.BxFieldId = ""
        Me.txtLowLimit.BxImportant = True
        Me.txtLowLimit.BxLabelField = Me.lblLowLimit
        Me.txtLowLimit.BxParallelField = Nothing
        Me.txtLowLimit.BxParallelParentField = Me.txtLowLimitUnit
        Me.txtLowLimit.BxPreviousField = Nothing
        Me.txtLowLimit.BxTableId = ""
        Me.txtLowLimit.BxUserHidable = False
        Me.txtLowLimit.Location = New System.Drawing.Point(212, 32)
        Me.txtLowLimit.MaxLength = 16
        Me.txtLowLimit.Name = "txtLowLimit"
        Me.txtLowLimit.ReadOnly = True
        Me.txtLowLimit.Size = New System.Drawing.Size(184, 20)
        Me.txtLowLimit.TabIndex = 19
        '
        'txtLowLimitUnit
        '
        Me.txtLowLimitUnit.BackColor = System.Drawing.SystemColors.Control
        Me.txtLowLimitUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLowLimitUnit.BxFieldId = Nothing
        Me.txtLowLimitUnit.BxLabelField = Nothing
        Me.txtLowLimitUnit.BxParallelField = Me.txtLowLimit
        Me.txtLowLimitUnit.BxParallelParentField = Nothing
        Me.txtLowLimitUnit.BxPreviousField = Nothing
        Me.txtLowLimitUnit.BxTableId = Nothing
        Me.txtLowLimitUnit.Location = New System.Drawing.Point(402, 32)
        Me.txtLowLimitUnit.Name = "txtLowLimitUnit"
        Me.txtLowLimitUnit.ReadOnly = True
        Me.txtLowLimitUnit.Size = New System.Drawing.Size(140, 13)
        Me.txtLowLimitUnit.TabIndex = 20
        Me.txtLowLimitUnit.Text = "°C"
        '
        'lblHighLimit
        '
        Me.lblHighLimit.AutoEllipsis = True
        Me.lblHighLimit.BxParallelParentField = Me.txtHighLimit
        Me.lblHighLimit.BxPreviousField = Nothing
        Me.lblHighLimit.Location = New System.Drawing.Point(8, 56)
        Me.lblHighLimit.Name = "lblHighLimit"
        Me.lblHighLimit.Size = New System.Drawing.Size(200, 20)
        Me.lblHighLimit.TabIndex = 21
        Me.lblHighLimit.Text = "High Limit"
        '
        'txtHighLimit
        '
        Me.txtHighLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtHighLimit.BxDblClickNotepad = False
        Me.txtHighLimit.BxFieldId = ""
        Me.txtHighLimit.BxImportant = True
        Me.txtHighLimit.BxLabelField = Me.lblHighLimit
        Me.txtHighLimit.BxParallelField = Nothing
        Me.txtHighLimit.BxParallelParentField = Me.txtHighLimitUnit
        Me.txtHighLimit.BxPreviousField = Me.txtLowLimit
        Me.txtHighLimit.BxTableId = ""
        Me.txtHighLimit.BxUserHidable = False
        Me.txtHighLimit.Location = New System.Drawing.Point(212, 56)
        Me.txtHighLimit.MaxLength = 16
        Me.txtHighLimit.Name = "txtHighLimit"
        Me.txtHighLimit.ReadOnly = True
        Me.txtHighLimit.Size = New System.Drawing.Size(184, 20)
        Me.txtHighLimit.TabIndex = 22
        '
        'txtHighLimitUnit
        '
        Me.txtHighLimitUnit.BackColor = System.Drawing.SystemColors.Control
        Me.txtHighLimitUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtHighLimitUnit.BxFieldId = Nothing
        Me.txtHighLimitUnit.BxLabelField = Nothing
        Me.txtHighLimitUnit.BxParallelField = Me.txtHighLimit
        Me.txtHighLimitUnit.BxParallelParentField = Nothing
        Me.txtHighLimitUnit.BxPreviousField = Nothing
        Me.txtHighLimitUnit.BxTableId = Nothing
        Me.txtHighLimitUnit.Location = New System.Drawing.Point(402, 56)
        Me.txtHighLimitUnit.Name = "txtHighLimitUnit"
        Me.txtHighLimitUnit.ReadOnly = True
        Me.txtHighLimitUnit.Size = New System.Drawing.Size(140, 13)
        Me.txtHighLimitUnit.TabIndex = 23
        Me.txtHighLimitUnit.Text = "°C"
        '
        'ButSetDefaultValues
        '
        Me.ButSetDefaultValues.AutoEllipsis = True
        Me.ButSetDefaultValues.BxLabelField = Nothing
        Me.ButSetDefaultValues.BxParallelField = Nothing
        Me.ButSetDefaultValues.BxParallelParentField = Nothing
        Me.ButSetDefaultValues.BxPreviousField = Nothing
        Me.ButSetDefaultValues.BxTextSel = JalriZo.GeneralTexts.None
        Me.ButSetDefaultValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButSetDefaultValues.Location = New System.Drawing.Point(555, 103)
        Me.ButSetDefaultValues.Name = "ButSetDefaultValues"
        Me.ButSetDefaultValues.Size = New System.Drawing.Size(88, 43)
        Me.ButSetDefaultValues.TabIndex = 26
        Me.ButSetDefaultValues.Text = "Set Default Values"
        '
        'butClearFields
        '
        Me.butClearFields.AutoEllipsis = True
        Me.butClearFields.BxLabelField = Nothing
        Me.butClearFields.BxParallelField = Nothing
        Me.butClearFields.BxParallelParentField = Nothing
        Me.butClearFields.BxPreviousField = Nothing
        Me.butClearFields.BxTextSel = JalriZo.GeneralTexts.None
        Me.butClearFields.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butClearFields.Location = New System.Drawing.Point(555, 151)
        Me.butClearFields.Name = "butClearFields"
        Me.butClearFields.Size = New System.Drawing.Size(88, 24)
        Me.butClearFields.TabIndex = 27
        Me.butClearFields.Text = "Clear Fields"
        '
        'lblR0Unit
        '
        Me.lblR0Unit.AutoEllipsis = True
        Me.lblR0Unit.BxParallelParentField = Nothing
        Me.lblR0Unit.BxPreviousField = Nothing
        Me.lblR0Unit.Location = New System.Drawing.Point(402, 81)
        Me.lblR0Unit.Name = "lblR0Unit"
        Me.lblR0Unit.Size = New System.Drawing.Size(140, 20)
        Me.lblR0Unit.TabIndex = 5
        Me.lblR0Unit.Text = "Ohms"
        '
        'cboAUnit
        '
        Me.cboAUnit.BxLabelField = Nothing
        Me.cboAUnit.BxParallelField = Nothing
        Me.cboAUnit.BxParallelParentField = Nothing
        Me.cboAUnit.BxPreviousField = Nothing
        Me.cboAUnit.Items.AddRange(New Object() {"x 10^-1", "x 10^-2", "x 10^-3", "x 10^-4", "x 10^-5", "x 10^-6", "x 10^-7", "x 10^-8", "x 10^-9", "x 10^-10", "x 10^-11", "x 10^-12", "x 10^-13", "x 10^-14", "x 10^-15"})
        Me.cboAUnit.Location = New System.Drawing.Point(402, 103)
        Me.cboAUnit.Name = "cboAUnit"
        Me.cboAUnit.Size = New System.Drawing.Size(140, 21)
        Me.cboAUnit.TabIndex = 8
        Me.cboAUnit.Text = "x 10^-3"
        '
        'cboBUnit
        '
        Me.cboBUnit.BxLabelField = Nothing
        Me.cboBUnit.BxParallelField = Nothing
        Me.cboBUnit.BxParallelParentField = Nothing
        Me.cboBUnit.BxPreviousField = Nothing
        Me.cboBUnit.Items.AddRange(New Object() {"x 10^-1", "x 10^-2", "x 10^-3", "x 10^-4", "x 10^-5", "x 10^-6", "x 10^-7", "x 10^-8", "x 10^-9", "x 10^-10", "x 10^-11", "x 10^-12", "x 10^-13", "x 10^-14", "x 10^-15"})
        Me.cboBUnit.Location = New System.Drawing.Point(402, 127)
        Me.cboBUnit.Name = "cboBUnit"
        Me.cboBUnit.Size = New System.Drawing.Size(140, 21)
        Me.cboBUnit.TabIndex = 11
        Me.cboBUnit.Text = "x 10^-7"
        '
        'cboCUnit
        '
        Me.cboCUnit.BxLabelField = Nothing
        Me.cboCUnit.BxParallelField = Nothing
        Me.cboCUnit.BxParallelParentField = Nothing
        Me.cboCUnit.BxPreviousField = Nothing
        Me.cboCUnit.Items.AddRange(New Object() {"x 10^-1", "x 10^-2", "x 10^-3", "x 10^-4", "x 10^-5", "x 10^-6", "x 10^-7", "x 10^-8", "x 10^-9", "x 10^-10", "x 10^-11", "x 10^-12", "x 10^-13", "x 10^-14", "x 10^-15"})
        Me.cboCUnit.Location = New System.Drawing.Point(402, 151)
        Me.cboCUnit.Name = "cboCUnit"
        Me.cboCUnit.Size = New System.Drawing.Size(140, 21)
        Me.cboCUnit.TabIndex = 16
        Me.cboCUnit.Text = "x 10^-12"
        '
        'lblResolution
        '
        Me.lblResolution.AutoEllipsis = True
        Me.lblResolution.BxParallelParentField = Me.cboResolution
        Me.lblResolution.BxPreviousField = Nothing
        Me.lblResolution.Location = New System.Drawing.Point(8, 175)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(200, 19)
        Me.lblResolution.TabIndex = 14
        Me.lblResolution.Text = "Resolution"
        '
        'cboResolution
        '
        Me.cboResolution.BxLabelField = Me.lblResolution
        Me.cboResolution.BxParallelField = Nothing
        Me.cboResolution.BxParallelParentField = Nothing
        Me.cboResolution.BxPreviousField = Nothing
        Me.cboResolution.Items.AddRange(New Object() {"100", "10", "1", "0.1", "0.01", "0.001", "0.0001", "0.00001", "0.000001"})
        Me.cboResolution.Location = New System.Drawing.Point(212, 175)
        Me.cboResolution.Name = "cboResolution"
        Me.cboResolution.Size = New System.Drawing.Size(184, 21)
        Me.cboResolution.TabIndex = 16
        '
        'frmCustomSensorConfiguration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(655, 204)
        Me.Controls.Add(Me.txtHighLimitUnit)
        Me.Controls.Add(Me.txtLowLimitUnit)
        Me.Controls.Add(Me.cboResolution)
        Me.Controls.Add(Me.cboCUnit)
        Me.Controls.Add(Me.cboBUnit)
        Me.Controls.Add(Me.cboAUnit)
        Me.Controls.Add(Me.lblR0Unit)
        Me.Controls.Add(Me.butClearFields)
        Me.Controls.Add(Me.ButSetDefaultValues)
        Me.Controls.Add(Me.txtB)
        Me.Controls.Add(Me.txtHighLimit)
        Me.Controls.Add(Me.txtLowLimit)
        Me.Controls.Add(Me.txtC)
        Me.Controls.Add(Me.txtR0)
        Me.Controls.Add(Me.lblHighLimit)
        Me.Controls.Add(Me.lblResolution)
        Me.Controls.Add(Me.lblLowLimit)
        Me.Controls.Add(Me.lblC)
        Me.Controls.Add(Me.lblB)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblA)
        Me.Controls.Add(Me.lblR0)
        Me.Controls.Add(Me.txtA)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomSensorConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmCustomSensorConfiguration"
        Me.Text = "Custom Sensor Configuration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
