<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalProcedureWorkOrderView
    Inherits RenmeNia.DtViewWithFilterBase

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblWONumber = New JalriZo.Label
        Me.txtWONumber = New RenmeNia.DtImprovedTextBox
        Me.lblWOStatus = New JalriZo.Label
        Me.cboWOStatus = New RenmeNia.DtComboBox
        Me.lblWOStartDate = New JalriZo.Label
        Me.DtWOStartDate = New RenmeNia.DtDateControl
        Me.lblWOEndDate = New JalriZo.Label
        Me.DtWOEndDate = New RenmeNia.DtDateControl
        Me.ProcWOViewData1 = New BrideLia.DataAware.CalProcedureData
        Me.SuspendLayout()
        '
        'lblWONumber
        '
        Me.lblWONumber.AutoEllipsis = True
        Me.lblWONumber.AutoSize = True
        Me.lblWONumber.BxParallelParentField = Me.txtWONumber
        Me.lblWONumber.BxPreviousField = Nothing
        Me.lblWONumber.Location = New System.Drawing.Point(8, 10)
        Me.lblWONumber.Name = "lblWONumber"
        Me.lblWONumber.Size = New System.Drawing.Size(102, 13)
        Me.lblWONumber.TabIndex = 0
        Me.lblWONumber.Text = "Work Order Number"
        '
        'txtWONumber
        '
        Me.txtWONumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtWONumber.BxDblClickNotepad = False
        Me.txtWONumber.BxFieldId = "WORKORDERNUMBER"
        Me.txtWONumber.BxImportant = False
        Me.txtWONumber.BxLabelField = Me.lblWONumber
        Me.txtWONumber.BxParallelField = Nothing
        Me.txtWONumber.BxParallelParentField = Nothing
        Me.txtWONumber.BxPreviousField = Nothing
        Me.txtWONumber.BxTableId = "CALPROCEDURE"
        Me.txtWONumber.BxUserHidable = False
        Me.txtWONumber.Location = New System.Drawing.Point(208, 10)
        Me.txtWONumber.MaxLength = 50
        Me.txtWONumber.Name = "txtWONumber"
        Me.txtWONumber.ReadOnly = True
        Me.txtWONumber.Size = New System.Drawing.Size(460, 20)
        Me.txtWONumber.TabIndex = 2
        '
        'lblWOStatus
        '
        Me.lblWOStatus.AutoEllipsis = True
        Me.lblWOStatus.AutoSize = True
        Me.lblWOStatus.BxParallelParentField = Me.cboWOStatus
        Me.lblWOStatus.BxPreviousField = Nothing
        Me.lblWOStatus.Location = New System.Drawing.Point(8, 34)
        Me.lblWOStatus.Name = "lblWOStatus"
        Me.lblWOStatus.Size = New System.Drawing.Size(95, 13)
        Me.lblWOStatus.TabIndex = 2
        Me.lblWOStatus.Text = "Work Order State"
        '
        'cboWOStatus
        '
        Me.cboWOStatus.BackColor = System.Drawing.SystemColors.Window
        Me.cboWOStatus.BxEditable = False
        Me.cboWOStatus.BxFieldId = "WORKORDERSTATUSCODE"
        Me.cboWOStatus.BxImportant = False
        Me.cboWOStatus.BxItemAddNew = False
        Me.cboWOStatus.BxItemInFilterMode = False
        Me.cboWOStatus.BxItemNothing = False
        Me.cboWOStatus.BxLabelField = Me.lblWOStatus
        Me.cboWOStatus.BxListSource = Nothing
        Me.cboWOStatus.BxParallelField = Nothing
        Me.cboWOStatus.BxParallelParentField = Nothing
        Me.cboWOStatus.BxPreviousField = Me.txtWONumber
        Me.cboWOStatus.BxTableId = "CALPROCEDURE"
        Me.cboWOStatus.BxUserHidable = False
        Me.cboWOStatus.DiscardUpdate = False
        Me.cboWOStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWOStatus.Enabled = False
        Me.cboWOStatus.FormattingEnabled = True
        Me.cboWOStatus.Location = New System.Drawing.Point(208, 34)
        Me.cboWOStatus.Name = "cboWOStatus"
        Me.cboWOStatus.Size = New System.Drawing.Size(358, 21)
        Me.cboWOStatus.TabIndex = 3
        '
        'lblWOStartDate
        '
        Me.lblWOStartDate.AutoEllipsis = True
        Me.lblWOStartDate.AutoSize = True
        Me.lblWOStartDate.BxParallelParentField = Me.DtWOStartDate
        Me.lblWOStartDate.BxPreviousField = Nothing
        Me.lblWOStartDate.Location = New System.Drawing.Point(8, 59)
        Me.lblWOStartDate.Name = "lblWOStartDate"
        Me.lblWOStartDate.Size = New System.Drawing.Size(113, 13)
        Me.lblWOStartDate.TabIndex = 4
        Me.lblWOStartDate.Text = "Work Order Start Date"
        '
        'DtWOStartDate
        '
        Me.DtWOStartDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtWOStartDate.BxFieldId = "WORKORDERSTARTDATE"
        Me.DtWOStartDate.BxImportant = False
        Me.DtWOStartDate.BxLabelField = Me.lblWOStartDate
        Me.DtWOStartDate.BxParallelField = Nothing
        Me.DtWOStartDate.BxParallelParentField = Nothing
        Me.DtWOStartDate.BxPreviousField = Me.cboWOStatus
        Me.DtWOStartDate.BxTableId = "CALPROCEDURE"
        Me.DtWOStartDate.BxUserHidable = False
        Me.DtWOStartDate.EditEnabled = False
        Me.DtWOStartDate.Location = New System.Drawing.Point(208, 59)
        Me.DtWOStartDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtWOStartDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtWOStartDate.Name = "DtWOStartDate"
        Me.DtWOStartDate.Size = New System.Drawing.Size(150, 20)
        Me.DtWOStartDate.TabIndex = 5
        '
        'lblWOEndDate
        '
        Me.lblWOEndDate.AutoEllipsis = True
        Me.lblWOEndDate.AutoSize = True
        Me.lblWOEndDate.BxParallelParentField = Me.DtWOEndDate
        Me.lblWOEndDate.BxPreviousField = Nothing
        Me.lblWOEndDate.Location = New System.Drawing.Point(8, 83)
        Me.lblWOEndDate.Name = "lblWOEndDate"
        Me.lblWOEndDate.Size = New System.Drawing.Size(110, 13)
        Me.lblWOEndDate.TabIndex = 6
        Me.lblWOEndDate.Text = "Work Order End Date"
        '
        'DtWOEndDate
        '
        Me.DtWOEndDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtWOEndDate.BxFieldId = "WORKORDERENDDATE"
        Me.DtWOEndDate.BxImportant = False
        Me.DtWOEndDate.BxLabelField = Me.lblWOEndDate
        Me.DtWOEndDate.BxParallelField = Nothing
        Me.DtWOEndDate.BxParallelParentField = Nothing
        Me.DtWOEndDate.BxPreviousField = Me.DtWOStartDate
        Me.DtWOEndDate.BxTableId = "CALPROCEDURE"
        Me.DtWOEndDate.BxUserHidable = False
        Me.DtWOEndDate.EditEnabled = False
        Me.DtWOEndDate.Location = New System.Drawing.Point(208, 83)
        Me.DtWOEndDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtWOEndDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtWOEndDate.Name = "DtWOEndDate"
        Me.DtWOEndDate.Size = New System.Drawing.Size(150, 20)
        Me.DtWOEndDate.TabIndex = 7
        '
        'ProcWOViewData1
        '
        Me.ProcWOViewData1.RenleRo = Nothing
        Me.ProcWOViewData1.CalProcedureObj = Nothing
        Me.ProcWOViewData1.IsCheckList = False
        Me.ProcWOViewData1.IsScale = False
        Me.ProcWOViewData1.IsSwitch = False
        Me.ProcWOViewData1.OwnerFuncCode = Nothing
        Me.ProcWOViewData1.Session = Nothing
        Me.ProcWOViewData1.SourceDataChangedTimeStamp = New Date(2005, 1, 24, 10, 27, 34, 565)
        Me.ProcWOViewData1.TemplateFuncCode = 0
        Me.ProcWOViewData1.Wizarded = False
        '
        'CalProcedureWorkOrderView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BxCaption = "Work Order"
        Me.Controls.Add(Me.cboWOStatus)
        Me.Controls.Add(Me.DtWOEndDate)
        Me.Controls.Add(Me.DtWOStartDate)
        Me.Controls.Add(Me.txtWONumber)
        Me.Controls.Add(Me.lblWOEndDate)
        Me.Controls.Add(Me.lblWOStartDate)
        Me.Controls.Add(Me.lblWOStatus)
        Me.Controls.Add(Me.lblWONumber)
        Me.Name = "CalProcedureWorkOrderView"
        Me.Size = New System.Drawing.Size(985, 112)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWONumber As JalriZo.Label
    Friend WithEvents lblWOStatus As JalriZo.Label
    Friend WithEvents lblWOStartDate As JalriZo.Label
    Friend WithEvents lblWOEndDate As JalriZo.Label
    Friend WithEvents txtWONumber As RenmeNia.DtImprovedTextBox
    Friend WithEvents ProcWOViewData1 As BrideLia.DataAware.CalProcedureData
    Friend WithEvents DtWOStartDate As RenmeNia.DtDateControl
    Friend WithEvents DtWOEndDate As RenmeNia.DtDateControl
    Friend WithEvents cboWOStatus As RenmeNia.DtComboBox
End Class
