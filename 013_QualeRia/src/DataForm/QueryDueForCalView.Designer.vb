Namespace DataForm
Partial Class QueryDueForCalView
    Inherits QueryBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            UnitList1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtInterval As RenmeNia.DtTextBox
    Friend WithEvents lblInterval As JalriZo.Label
    Friend WithEvents UnitList1 As BrideLia.DataAware.UnitList
    Friend WithEvents chkDueDateRecalculation As RenmeNia.DtCheckBox
    Friend WithEvents lblDueDateRecalculation As JalriZo.Label
    Protected WithEvents cboIntervalUnit As RenmeNia.DtComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtInterval = New RenmeNia.DtTextBox()
        Me.lblInterval = New JalriZo.Label()
        Me.cboIntervalUnit = New RenmeNia.DtComboBox()
        Me.UnitList1 = New BrideLia.DataAware.UnitList()
        Me.chkDueDateRecalculation = New RenmeNia.DtCheckBox()
        Me.lblDueDateRecalculation = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'txtInterval
        '
        Me.txtInterval.BackColor = System.Drawing.SystemColors.Window
        Me.txtInterval.BxDblClickNotepad = False
        Me.txtInterval.BxFieldId = Nothing
        Me.txtInterval.BxImportant = False
        Me.txtInterval.BxLabelField = Me.lblInterval
        Me.txtInterval.BxParallelField = Me.cboIntervalUnit
        Me.txtInterval.BxParallelParentField = Nothing
        Me.txtInterval.BxPreviousField = Me.txtQueryDescr
        Me.txtInterval.BxTableId = Nothing
        Me.txtInterval.BxUserHidable = False
        Me.txtInterval.Enabled = False
        Me.txtInterval.Location = New System.Drawing.Point(210, 56)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.ReadOnly = True
        Me.txtInterval.Size = New System.Drawing.Size(80, 20)
        Me.txtInterval.TabIndex = 6
        '
        'lblInterval
        '
        Me.lblInterval.AutoEllipsis = True
        Me.lblInterval.BxParallelParentField = Me.txtInterval
        Me.lblInterval.BxPreviousField = Nothing
        Me.lblInterval.Location = New System.Drawing.Point(10, 56)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(200, 20)
        Me.lblInterval.TabIndex = 5
        Me.lblInterval.Text = "Due within"
        '
        'cboIntervalUnit
        '
        Me.cboIntervalUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIntervalUnit.BackColor = System.Drawing.SystemColors.Window
        Me.cboIntervalUnit.BxEditable = False
        Me.cboIntervalUnit.BxFieldId = "INTERVALUNITCODE"
        Me.cboIntervalUnit.BxImportant = False
        Me.cboIntervalUnit.BxItemAddNew = False
        Me.cboIntervalUnit.BxItemInFilterMode = False
        Me.cboIntervalUnit.BxItemNothing = False
        Me.cboIntervalUnit.BxLabelField = Nothing
        Me.cboIntervalUnit.BxListSource = Me.UnitList1
        Me.cboIntervalUnit.BxParallelField = Nothing
        Me.cboIntervalUnit.BxParallelParentField = Me.txtInterval
        Me.cboIntervalUnit.BxPreviousField = Nothing
        Me.cboIntervalUnit.BxTableId = "SETTINGS"
        Me.cboIntervalUnit.BxUserHidable = False
        Me.cboIntervalUnit.DiscardUpdate = False
        Me.cboIntervalUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIntervalUnit.Enabled = False
        Me.cboIntervalUnit.ItemHeight = 13
        Me.cboIntervalUnit.Location = New System.Drawing.Point(296, 56)
        Me.cboIntervalUnit.MaximumSize = New System.Drawing.Size(220, 0)
        Me.cboIntervalUnit.Name = "cboIntervalUnit"
        Me.cboIntervalUnit.Size = New System.Drawing.Size(190, 21)
        Me.cboIntervalUnit.TabIndex = 7
        '
        'UnitList1
        '
        Me.UnitList1.Quantity = ValtaRa.Constants.Quantities.TimeInterval
        Me.UnitList1.QuantityCode = -5
        Me.UnitList1.Session = Nothing
        Me.UnitList1.SourceDataChangedTimeStamp = New Date(2005, 6, 14, 11, 4, 18, 222)
        '
        'chkDueDateRecalculation
        '
        Me.chkDueDateRecalculation.BxFieldId = Nothing
        Me.chkDueDateRecalculation.BxImportant = False
        Me.chkDueDateRecalculation.BxLabelField = Me.lblDueDateRecalculation
        Me.chkDueDateRecalculation.BxParallelField = Nothing
        Me.chkDueDateRecalculation.BxParallelParentField = Nothing
        Me.chkDueDateRecalculation.BxPreviousField = Me.txtInterval
        Me.chkDueDateRecalculation.BxTableId = Nothing
        Me.chkDueDateRecalculation.BxUserHidable = False
        Me.chkDueDateRecalculation.Enabled = False
        Me.chkDueDateRecalculation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDueDateRecalculation.Location = New System.Drawing.Point(10, 80)
        Me.chkDueDateRecalculation.Name = "chkDueDateRecalculation"
        Me.chkDueDateRecalculation.Size = New System.Drawing.Size(16, 16)
        Me.chkDueDateRecalculation.TabIndex = 8
        '
        'lblDueDateRecalculation
        '
        Me.lblDueDateRecalculation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDueDateRecalculation.AutoEllipsis = True
        Me.lblDueDateRecalculation.BxParallelParentField = Me.chkDueDateRecalculation
        Me.lblDueDateRecalculation.BxPreviousField = Nothing
        Me.lblDueDateRecalculation.Location = New System.Drawing.Point(24, 80)
        Me.lblDueDateRecalculation.Name = "lblDueDateRecalculation"
        Me.lblDueDateRecalculation.Size = New System.Drawing.Size(462, 16)
        Me.lblDueDateRecalculation.TabIndex = 9
        Me.lblDueDateRecalculation.Text = "Recalculate Due Date when calibration interval is changed"
        '
        'QueryDueForCalView
        '
        Me.Controls.Add(Me.chkDueDateRecalculation)
        Me.Controls.Add(Me.lblDueDateRecalculation)
        Me.Controls.Add(Me.cboIntervalUnit)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.txtInterval)
        Me.Name = "QueryDueForCalView"
        Me.Size = New System.Drawing.Size(494, 104)
        Me.Controls.SetChildIndex(Me.txtInterval, 0)
        Me.Controls.SetChildIndex(Me.lblInterval, 0)
        Me.Controls.SetChildIndex(Me.cboIntervalUnit, 0)
        Me.Controls.SetChildIndex(Me.lblDueDateRecalculation, 0)
        Me.Controls.SetChildIndex(Me.chkDueDateRecalculation, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
