<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.butAccessibility = New RenmeNia.DtButton
        Me.txtAccessibility = New RenmeNia.DtTextBox
        Me.lblAccessibility = New JalriZo.Label
        Me.cboFilterName = New RenmeNia.DtComboBox
        Me.lblFilterName = New JalriZo.Label
        Me.Filter1 = New BrideLia.DataAware.Filter
        Me.txtFilterDescription = New RenmeNia.DtTextBox
        Me.lblFilterDescription = New JalriZo.Label
        Me.SuspendLayout()
        '
        'butAccessibility
        '
        Me.butAccessibility.BxImportant = False
        Me.butAccessibility.BxLabelField = Nothing
        Me.butAccessibility.BxParallelField = Nothing
        Me.butAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.butAccessibility.BxPreviousField = Nothing
        Me.butAccessibility.BxUserHidable = True
        Me.butAccessibility.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butAccessibility.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butAccessibility.Location = New System.Drawing.Point(574, 34)
        Me.butAccessibility.Name = "butAccessibility"
        Me.butAccessibility.Size = New System.Drawing.Size(26, 21)
        Me.butAccessibility.TabIndex = 4
        Me.butAccessibility.Text = "..."
        Me.butAccessibility.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtAccessibility
        '
        Me.txtAccessibility.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccessibility.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccessibility.BxDblClickNotepad = False
        Me.txtAccessibility.BxFieldId = "ACCESSIBILITY"
        Me.txtAccessibility.BxImportant = False
        Me.txtAccessibility.BxLabelField = Me.lblAccessibility
        Me.txtAccessibility.BxParallelField = Me.butAccessibility
        Me.txtAccessibility.BxParallelParentField = Nothing
        Me.txtAccessibility.BxPreviousField = Me.cboFilterName
        Me.txtAccessibility.BxTableId = "FILTER"
        Me.txtAccessibility.BxUserHidable = True
        Me.txtAccessibility.Enabled = False
        Me.txtAccessibility.Location = New System.Drawing.Point(208, 34)
        Me.txtAccessibility.MaximumSize = New System.Drawing.Size(430, 0)
        Me.txtAccessibility.MaxLength = 100
        Me.txtAccessibility.Multiline = True
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.ReadOnly = True
        Me.txtAccessibility.Size = New System.Drawing.Size(363, 21)
        Me.txtAccessibility.TabIndex = 3
        '
        'lblAccessibility
        '
        Me.lblAccessibility.AutoEllipsis = True
        Me.lblAccessibility.BxParallelParentField = Me.txtAccessibility
        Me.lblAccessibility.BxPreviousField = Nothing
        Me.lblAccessibility.Location = New System.Drawing.Point(9, 34)
        Me.lblAccessibility.Name = "lblAccessibility"
        Me.lblAccessibility.Size = New System.Drawing.Size(200, 21)
        Me.lblAccessibility.TabIndex = 2
        Me.lblAccessibility.Text = "Accessibility"
        '
        'cboFilterName
        '
        Me.cboFilterName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFilterName.BackColor = System.Drawing.SystemColors.Window
        Me.cboFilterName.BxEditable = False
        Me.cboFilterName.BxFieldId = "CODE"
        Me.cboFilterName.BxImportant = False
        Me.cboFilterName.BxItemAddNew = False
        Me.cboFilterName.BxItemInFilterMode = False
        Me.cboFilterName.BxItemNothing = False
        Me.cboFilterName.BxLabelField = Me.lblFilterName
        Me.cboFilterName.BxListSource = Me.Filter1
        Me.cboFilterName.BxParallelField = Nothing
        Me.cboFilterName.BxParallelParentField = Nothing
        Me.cboFilterName.BxPreviousField = Nothing
        Me.cboFilterName.BxTableId = "FILTER"
        Me.cboFilterName.BxUserHidable = False
        Me.cboFilterName.DiscardUpdate = False
        Me.cboFilterName.Location = New System.Drawing.Point(208, 9)
        Me.cboFilterName.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboFilterName.MaxLength = 100
        Me.cboFilterName.Name = "cboFilterName"
        Me.cboFilterName.Size = New System.Drawing.Size(392, 21)
        Me.cboFilterName.TabIndex = 1
        '
        'lblFilterName
        '
        Me.lblFilterName.AutoEllipsis = True
        Me.lblFilterName.BxParallelParentField = Me.cboFilterName
        Me.lblFilterName.BxPreviousField = Nothing
        Me.lblFilterName.Location = New System.Drawing.Point(9, 9)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(200, 21)
        Me.lblFilterName.TabIndex = 0
        Me.lblFilterName.Text = "Filter Name"
        '
        'Filter1
        '
        Me.Filter1.isPos = False
        Me.Filter1.Session = Nothing
        Me.Filter1.SourceDataChangedTimeStamp = New Date(2006, 1, 24, 15, 58, 1, 879)
        '
        'txtFilterDescription
        '
        Me.txtFilterDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilterDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtFilterDescription.BxDblClickNotepad = True
        Me.txtFilterDescription.BxFieldId = "Description"
        Me.txtFilterDescription.BxImportant = False
        Me.txtFilterDescription.BxLabelField = Me.lblFilterDescription
        Me.txtFilterDescription.BxParallelField = Nothing
        Me.txtFilterDescription.BxParallelParentField = Nothing
        Me.txtFilterDescription.BxPreviousField = Me.txtAccessibility
        Me.txtFilterDescription.BxTableId = "FILTER"
        Me.txtFilterDescription.BxUserHidable = False
        Me.txtFilterDescription.Location = New System.Drawing.Point(208, 59)
        Me.txtFilterDescription.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtFilterDescription.MaxLength = 500
        Me.txtFilterDescription.Multiline = True
        Me.txtFilterDescription.Name = "txtFilterDescription"
        Me.txtFilterDescription.ReadOnly = True
        Me.txtFilterDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFilterDescription.Size = New System.Drawing.Size(392, 50)
        Me.txtFilterDescription.TabIndex = 6
        '
        'lblFilterDescription
        '
        Me.lblFilterDescription.AutoEllipsis = True
        Me.lblFilterDescription.BxParallelParentField = Me.txtFilterDescription
        Me.lblFilterDescription.BxPreviousField = Nothing
        Me.lblFilterDescription.Location = New System.Drawing.Point(9, 59)
        Me.lblFilterDescription.Name = "lblFilterDescription"
        Me.lblFilterDescription.Size = New System.Drawing.Size(200, 21)
        Me.lblFilterDescription.TabIndex = 5
        Me.lblFilterDescription.Text = "Description"
        '
        'FilterView
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.txtFilterDescription)
        Me.Controls.Add(Me.lblFilterDescription)
        Me.Controls.Add(Me.butAccessibility)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Controls.Add(Me.lblAccessibility)
        Me.Controls.Add(Me.cboFilterName)
        Me.Controls.Add(Me.lblFilterName)
        Me.Name = "FilterView"
        Me.Size = New System.Drawing.Size(608, 117)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboFilterName As RenmeNia.DtComboBox
    Friend WithEvents lblFilterName As JalriZo.Label
    Friend WithEvents Filter1 As BrideLia.DataAware.Filter
    Friend WithEvents butAccessibility As RenmeNia.DtButton
    Friend WithEvents txtAccessibility As RenmeNia.DtTextBox
    Friend WithEvents lblAccessibility As JalriZo.Label
    Friend WithEvents txtFilterDescription As RenmeNia.DtTextBox
    Friend WithEvents lblFilterDescription As JalriZo.Label

End Class
