Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMSGCombo
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents lblMSG As System.Windows.Forms.Label
    Protected WithEvents butDelete As JalriZo.Button
    Protected WithEvents butCancel As JalriZo.Button
    Protected WithEvents butReplace As JalriZo.Button
    Friend WithEvents GeneralListBuilder1 As BrideLia.DataAware.GeneralListBuilder
    Friend WithEvents cboList As RenmeNia.DtComboBox

    'Richiesto da Progettazione Windows Form.
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMSGCombo))
        Me.lblMSG = New System.Windows.Forms.Label
        Me.butDelete = New JalriZo.Button
        Me.butCancel = New JalriZo.Button
        Me.butReplace = New JalriZo.Button
        Me.GeneralListBuilder1 = New BrideLia.DataAware.GeneralListBuilder
        Me.cboList = New RenmeNia.DtComboBox
        Me.SuspendLayout()
        '
        'lblMSG
        '
        Me.lblMSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMSG.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMSG.Location = New System.Drawing.Point(88, 16)
        Me.lblMSG.Name = "lblMSG"
        Me.lblMSG.Size = New System.Drawing.Size(312, 108)
        Me.lblMSG.TabIndex = 1
        '
        'butDelete
        '
        Me.butDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDelete.AutoEllipsis = True
        Me.butDelete.BxLabelField = Nothing
        Me.butDelete.BxParallelField = Nothing
        Me.butDelete.BxParallelParentField = Nothing
        Me.butDelete.BxPreviousField = Nothing
        Me.butDelete.BxTextSel = JalriZo.GeneralTexts.Delete
        Me.butDelete.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butDelete.Location = New System.Drawing.Point(216, 160)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(88, 23)
        Me.butDelete.TabIndex = 4
        Me.butDelete.Text = "Delete"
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
        Me.butCancel.Location = New System.Drawing.Point(312, 160)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 23)
        Me.butCancel.TabIndex = 5
        Me.butCancel.Text = "Cancel"
        '
        'butReplace
        '
        Me.butReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butReplace.AutoEllipsis = True
        Me.butReplace.BxLabelField = Nothing
        Me.butReplace.BxParallelField = Nothing
        Me.butReplace.BxParallelParentField = Nothing
        Me.butReplace.BxPreviousField = Nothing
        Me.butReplace.BxTextSel = JalriZo.GeneralTexts.Replace
        Me.butReplace.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.butReplace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butReplace.Location = New System.Drawing.Point(120, 160)
        Me.butReplace.Name = "butReplace"
        Me.butReplace.Size = New System.Drawing.Size(88, 23)
        Me.butReplace.TabIndex = 6
        Me.butReplace.Text = "Replace"
        '
        'GeneralListBuilder1
        '
        Me.GeneralListBuilder1.EllaLinCodeField = ""
        Me.GeneralListBuilder1.BxTable = ""
        Me.GeneralListBuilder1.BxTextField = ""
        Me.GeneralListBuilder1.ExcludeRemoved = True
        Me.GeneralListBuilder1.Filter = ""
        Me.GeneralListBuilder1.IncludeOnlyIsNewest = False
        Me.GeneralListBuilder1.Session = Nothing
        Me.GeneralListBuilder1.SourceDataChangedTimeStamp = New Date(2009, 9, 10, 14, 33, 53, 86)
        '
        'cboList
        '
        Me.cboList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboList.BackColor = System.Drawing.SystemColors.Window
        Me.cboList.BxEditable = False
        Me.cboList.BxFieldId = Nothing
        Me.cboList.BxImportant = False
        Me.cboList.BxItemAddNew = False
        Me.cboList.BxItemInFilterMode = False
        Me.cboList.BxItemNothing = False
        Me.cboList.BxLabelField = Nothing
        Me.cboList.BxListSource = Me.GeneralListBuilder1
        Me.cboList.BxParallelField = Nothing
        Me.cboList.BxParallelParentField = Nothing
        Me.cboList.BxPreviousField = Nothing
        Me.cboList.BxTableId = Nothing
        Me.cboList.BxUserHidable = False
        Me.cboList.DiscardUpdate = False
        Me.cboList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboList.Enabled = False
        Me.cboList.Location = New System.Drawing.Point(88, 131)
        Me.cboList.Name = "cboList"
        Me.cboList.Size = New System.Drawing.Size(312, 21)
        Me.cboList.TabIndex = 7
        '
        'frmMSGCombo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(412, 190)
        Me.Controls.Add(Me.cboList)
        Me.Controls.Add(Me.butReplace)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butDelete)
        Me.Controls.Add(Me.lblMSG)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMSGCombo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMSGCombo"
        Me.ResumeLayout(False)

    End Sub

End Class
