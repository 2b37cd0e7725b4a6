<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddNewUnit
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddNewUnit))
		Me.butCancel = New JalriZo.Button()
		Me.butOK = New JalriZo.Button()
		Me.cboRefernceUnit = New RenmeNia.DtComboBox()
		Me.lblReferenceUnit = New JalriZo.Label()
		Me.txtNewUnit = New RenmeNia.DtTextBox()
		Me.lblUnitName = New JalriZo.Label()
		Me.txtFactor = New RenmeNia.DtTextBox()
		Me.lblFactor = New JalriZo.Label()
		Me.SuspendLayout()
		'
		'butCancel
		'
		Me.butCancel.AutoEllipsis = True
		Me.butCancel.BxLabelField = Nothing
		Me.butCancel.BxParallelField = Nothing
		Me.butCancel.BxParallelParentField = Nothing
		Me.butCancel.BxPreviousField = Nothing
		Me.butCancel.BxTextSel = JalriZo.GeneralTexts.msgCancel_ID
		Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.butCancel.Location = New System.Drawing.Point(308, 94)
		Me.butCancel.Name = "butCancel"
		Me.butCancel.Size = New System.Drawing.Size(88, 24)
		Me.butCancel.TabIndex = 7
		Me.butCancel.Text = "Cancel"
		'
		'butOK
		'
		Me.butOK.AutoEllipsis = True
		Me.butOK.BxLabelField = Nothing
		Me.butOK.BxParallelField = Nothing
		Me.butOK.BxParallelParentField = Nothing
		Me.butOK.BxPreviousField = Nothing
		Me.butOK.BxTextSel = JalriZo.GeneralTexts.msgOK_ID
		Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.butOK.Location = New System.Drawing.Point(212, 94)
		Me.butOK.Name = "butOK"
		Me.butOK.Size = New System.Drawing.Size(88, 24)
		Me.butOK.TabIndex = 6
		Me.butOK.Text = "Ok"
		'
		'cboRefernceUnit
		'
		Me.cboRefernceUnit.BackColor = System.Drawing.SystemColors.Window
		Me.cboRefernceUnit.BxEditable = False
		Me.cboRefernceUnit.BxFieldId = Nothing
		Me.cboRefernceUnit.BxImportant = False
		Me.cboRefernceUnit.BxItemAddNew = False
		Me.cboRefernceUnit.BxItemInFilterMode = False
		Me.cboRefernceUnit.BxItemNothing = False
		Me.cboRefernceUnit.BxLabelField = Me.lblReferenceUnit
		Me.cboRefernceUnit.BxListSource = Nothing
		Me.cboRefernceUnit.BxParallelField = Nothing
		Me.cboRefernceUnit.BxParallelParentField = Nothing
		Me.cboRefernceUnit.BxPreviousField = Me.txtNewUnit
		Me.cboRefernceUnit.BxTableId = Nothing
		Me.cboRefernceUnit.BxUserHidable = False
		Me.cboRefernceUnit.DiscardUpdate = False
		Me.cboRefernceUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboRefernceUnit.Location = New System.Drawing.Point(212, 36)
		Me.cboRefernceUnit.Name = "cboRefernceUnit"
		Me.cboRefernceUnit.Size = New System.Drawing.Size(184, 21)
		Me.cboRefernceUnit.TabIndex = 3
		'
		'lblReferenceUnit
		'
		Me.lblReferenceUnit.AutoEllipsis = True
		Me.lblReferenceUnit.BxParallelParentField = Me.cboRefernceUnit
		Me.lblReferenceUnit.BxPreviousField = Nothing
		Me.lblReferenceUnit.Location = New System.Drawing.Point(8, 36)
		Me.lblReferenceUnit.Name = "lblReferenceUnit"
		Me.lblReferenceUnit.Size = New System.Drawing.Size(200, 20)
		Me.lblReferenceUnit.TabIndex = 2
		Me.lblReferenceUnit.Text = "Reference Unit"
		'
		'txtNewUnit
		'
		Me.txtNewUnit.BackColor = System.Drawing.SystemColors.Window
		Me.txtNewUnit.BxDblClickNotepad = False
		Me.txtNewUnit.BxFieldId = ""
		Me.txtNewUnit.BxImportant = True
		Me.txtNewUnit.BxLabelField = Me.lblUnitName
		Me.txtNewUnit.BxParallelField = Nothing
		Me.txtNewUnit.BxParallelParentField = Nothing
		Me.txtNewUnit.BxPreviousField = Nothing
		Me.txtNewUnit.BxTableId = ""
		Me.txtNewUnit.BxUserHidable = False
		Me.txtNewUnit.Location = New System.Drawing.Point(212, 8)
		Me.txtNewUnit.MaxLength = 16
		Me.txtNewUnit.Name = "txtNewUnit"
		Me.txtNewUnit.ReadOnly = True
		Me.txtNewUnit.Size = New System.Drawing.Size(184, 20)
		Me.txtNewUnit.TabIndex = 1
		'
		'lblUnitName
		'
		Me.lblUnitName.AutoEllipsis = True
		Me.lblUnitName.BxParallelParentField = Me.txtNewUnit
		Me.lblUnitName.BxPreviousField = Nothing
		Me.lblUnitName.Location = New System.Drawing.Point(8, 8)
		Me.lblUnitName.Name = "lblUnitName"
		Me.lblUnitName.Size = New System.Drawing.Size(200, 20)
		Me.lblUnitName.TabIndex = 0
		Me.lblUnitName.Text = "Unit Name"
		'
		'txtFactor
		'
		Me.txtFactor.BackColor = System.Drawing.SystemColors.Window
		Me.txtFactor.BxDblClickNotepad = False
		Me.txtFactor.BxFieldId = ""
		Me.txtFactor.BxImportant = True
		Me.txtFactor.BxLabelField = Me.lblFactor
		Me.txtFactor.BxParallelField = Nothing
		Me.txtFactor.BxParallelParentField = Nothing
		Me.txtFactor.BxPreviousField = Me.cboRefernceUnit
		Me.txtFactor.BxTableId = ""
		Me.txtFactor.BxUserHidable = False
		Me.txtFactor.Location = New System.Drawing.Point(212, 64)
		Me.txtFactor.MaxLength = 16
		Me.txtFactor.Name = "txtFactor"
		Me.txtFactor.ReadOnly = True
		Me.txtFactor.Size = New System.Drawing.Size(184, 20)
		Me.txtFactor.TabIndex = 5
		'
		'lblFactor
		'
		Me.lblFactor.AutoEllipsis = True
		Me.lblFactor.BxParallelParentField = Me.txtFactor
		Me.lblFactor.BxPreviousField = Nothing
		Me.lblFactor.Location = New System.Drawing.Point(8, 64)
		Me.lblFactor.Name = "lblFactor"
		Me.lblFactor.Size = New System.Drawing.Size(200, 20)
		Me.lblFactor.TabIndex = 4
		Me.lblFactor.Text = "Factor"
		'
		'frmAddNewUnit
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.butCancel
		Me.ClientSize = New System.Drawing.Size(406, 126)
		Me.Controls.Add(Me.lblUnitName)
		Me.Controls.Add(Me.lblFactor)
		Me.Controls.Add(Me.lblReferenceUnit)
		Me.Controls.Add(Me.txtFactor)
		Me.Controls.Add(Me.txtNewUnit)
		Me.Controls.Add(Me.cboRefernceUnit)
		Me.Controls.Add(Me.butOK)
		Me.Controls.Add(Me.butCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAddNewUnit"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.sTextId = "frmAddNewUnit"
		Me.Text = "Enter Unit Data"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Protected WithEvents butCancel As JalriZo.Button
	Protected WithEvents butOK As JalriZo.Button
    Friend WithEvents cboRefernceUnit As RenmeNia.DtComboBox
    Friend WithEvents txtNewUnit As RenmeNia.DtTextBox
    Friend WithEvents txtFactor As RenmeNia.DtTextBox
	Protected WithEvents lblUnitName As JalriZo.Label
	Protected WithEvents lblReferenceUnit As JalriZo.Label
	Protected WithEvents lblFactor As JalriZo.Label
#End Region
End Class
