Imports AlmeTor
Imports RenmeNia
Imports JalriZo

Namespace DataForm
Partial Class FuncSupplyEntity
    Inherits RenmeNia.DtViewWithFilterBase

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'inizio componenti in visual design

    'il requisito minimo necessario per il corretto
    'funzionamento del Designer di Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents txtSpan0 As RenmeNia.DtTextBox
    Friend WithEvents cboUnit As RenmeNia.DtComboBox
    Friend WithEvents cboQuantity As RenmeNia.DtComboBox
    Protected WithEvents lblQuantity As JalriZo.Label
    Protected WithEvents lblLevel As JalriZo.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLevel = New JalriZo.Label
        Me.txtSpan0 = New RenmeNia.DtTextBox
        Me.cboUnit = New RenmeNia.DtComboBox
        Me.cboQuantity = New RenmeNia.DtComboBox
        Me.lblQuantity = New JalriZo.Label
        Me.SuspendLayout()
        '
        'lblLevel
        '
        Me.lblLevel.AutoEllipsis = True
        Me.lblLevel.BxParallelParentField = Me.txtSpan0
        Me.lblLevel.BxPreviousField = Nothing
        Me.lblLevel.Location = New System.Drawing.Point(8, 45)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(200, 21)
        Me.lblLevel.TabIndex = 2
        Me.lblLevel.Text = "Level"
        '
        'txtSpan0
        '
        Me.txtSpan0.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpan0.BxDblClickNotepad = False
        Me.txtSpan0.BxFieldId = "RANGE0"
        Me.txtSpan0.BxImportant = False
        Me.txtSpan0.BxLabelField = Me.lblLevel
        Me.txtSpan0.BxParallelField = Me.cboUnit
        Me.txtSpan0.BxParallelParentField = Nothing
        Me.txtSpan0.BxPreviousField = Nothing
        Me.txtSpan0.BxTableId = "ENTITY"
        Me.txtSpan0.BxUserHidable = False
        Me.txtSpan0.Enabled = False
        Me.txtSpan0.Location = New System.Drawing.Point(208, 45)
        Me.txtSpan0.Name = "txtSpan0"
        Me.txtSpan0.ReadOnly = True
        Me.txtSpan0.Size = New System.Drawing.Size(88, 20)
        Me.txtSpan0.TabIndex = 3
        '
        'cboUnit
        '
        Me.cboUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboUnit.BxEditable = False
        Me.cboUnit.BxFieldId = ""
        Me.cboUnit.BxImportant = False
        Me.cboUnit.BxItemAddNew = False
        Me.cboUnit.BxItemInFilterMode = False
        Me.cboUnit.BxItemNothing = False
        Me.cboUnit.BxLabelField = Nothing
        Me.cboUnit.BxListSource = Nothing
        Me.cboUnit.BxParallelField = Nothing
        Me.cboUnit.BxParallelParentField = Me.txtSpan0
        Me.cboUnit.BxPreviousField = Nothing
        Me.cboUnit.BxTableId = "ENTITY"
        Me.cboUnit.BxUserHidable = False
        Me.cboUnit.DiscardUpdate = False
        Me.cboUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnit.Enabled = False
        Me.cboUnit.ItemHeight = 13
        Me.cboUnit.Location = New System.Drawing.Point(304, 45)
        Me.cboUnit.MaximumSize = New System.Drawing.Size(364, 0)
        Me.cboUnit.MinimumSize = New System.Drawing.Size(364, 0)
        Me.cboUnit.MaxLength = 16
        Me.cboUnit.Name = "cboUnit"
        Me.cboUnit.Size = New System.Drawing.Size(296, 21)
        Me.cboUnit.TabIndex = 4
        '
        'cboQuantity
        '
        Me.cboQuantity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboQuantity.BackColor = System.Drawing.SystemColors.Window
        Me.cboQuantity.BxEditable = False
        Me.cboQuantity.BxFieldId = "QUANTITYCODE"
        Me.cboQuantity.BxImportant = False
        Me.cboQuantity.BxItemAddNew = False
        Me.cboQuantity.BxItemInFilterMode = False
        Me.cboQuantity.BxItemNothing = True
        Me.cboQuantity.BxLabelField = Me.lblQuantity
        Me.cboQuantity.BxListSource = Nothing
        Me.cboQuantity.BxParallelField = Nothing
        Me.cboQuantity.BxParallelParentField = Nothing
        Me.cboQuantity.BxPreviousField = Nothing
        Me.cboQuantity.BxTableId = "ENTITY"
        Me.cboQuantity.BxUserHidable = False
        Me.cboQuantity.DiscardUpdate = False
        Me.cboQuantity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQuantity.Enabled = False
        Me.cboQuantity.Location = New System.Drawing.Point(208, 20)
        Me.cboQuantity.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboQuantity.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboQuantity.Name = "cboQuantity"
        Me.cboQuantity.Size = New System.Drawing.Size(392, 21)
        Me.cboQuantity.TabIndex = 1
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoEllipsis = True
        Me.lblQuantity.BxParallelParentField = Me.cboQuantity
        Me.lblQuantity.BxPreviousField = Nothing
        Me.lblQuantity.Location = New System.Drawing.Point(8, 20)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(200, 21)
        Me.lblQuantity.TabIndex = 0
        Me.lblQuantity.Text = "Quantity"
        '
        'FuncSupplyEntity
        '
        Me.AutoScroll = True
        Me.BxCaption = "Sensor Supply"
        Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Custom
        Me.BxShowCaption = True
        Me.Controls.Add(Me.lblLevel)
        Me.Controls.Add(Me.txtSpan0)
        Me.Controls.Add(Me.cboUnit)
        Me.Controls.Add(Me.cboQuantity)
        Me.Controls.Add(Me.lblQuantity)
        Me.Name = "FuncSupplyEntity"
        Me.Size = New System.Drawing.Size(608, 74)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
