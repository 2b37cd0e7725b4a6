Namespace DataForm
Partial Class FuncScaleView
    Inherits RenmeNia.DtViewWithFilterBase

    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDtUnit1 = New RenmeNia.DtLabel
        Me.txtActualScaleDivision1 = New RenmeNia.DtTextBox
        Me.lblActualScaleDivision1 = New JalriZo.Label
        Me.cboScaleDivisions = New RenmeNia.DtComboBox
        Me.lblScaleDivisions = New JalriZo.Label
        Me.lblDtUnit3 = New RenmeNia.DtLabel
        Me.txtActualScaleDivision3 = New RenmeNia.DtTextBox
        Me.lblActualScaleDivision3 = New JalriZo.Label
        Me.txtActualScaleDivision2 = New RenmeNia.DtTextBox
        Me.lblActualScaleDivision2 = New JalriZo.Label
        Me.lblDtUnit2 = New RenmeNia.DtLabel
        Me.lblDtUnit4 = New RenmeNia.DtLabel
        Me.txtActualScaleDivision4 = New RenmeNia.DtTextBox
        Me.lblActualScaleDivision4 = New JalriZo.Label
        Me.lblDtUnit5 = New RenmeNia.DtLabel
        Me.txtVerificationScaleDivision1 = New RenmeNia.DtTextBox
        Me.lblVerificationScaleDivision1 = New JalriZo.Label
        Me.lblDtUnit6 = New RenmeNia.DtLabel
        Me.txtVerificationScaleDivision2 = New RenmeNia.DtTextBox
        Me.lblVerificationScaleDivision2 = New JalriZo.Label
        Me.lblDtUnit7 = New RenmeNia.DtLabel
        Me.txtVerificationScaleDivision3 = New RenmeNia.DtTextBox
        Me.lblVerificationScaleDivision3 = New JalriZo.Label
        Me.lblDtUnit8 = New RenmeNia.DtLabel
        Me.txtVerificationScaleDivision4 = New RenmeNia.DtTextBox
        Me.lblVerificationScaleDivision4 = New JalriZo.Label
        Me.lblDtUnit10 = New RenmeNia.DtLabel
        Me.txtScaleDivision2Range0 = New RenmeNia.DtTextBox
        Me.lblScaleRange2 = New JalriZo.Label
        Me.txtScaleDivision1Range0 = New RenmeNia.DtTextBox
        Me.lblScaleRange1 = New JalriZo.Label
        Me.lblDtUnit9 = New RenmeNia.DtLabel
        Me.lblDtUnit11 = New RenmeNia.DtLabel
        Me.txtScaleDivision3Range0 = New RenmeNia.DtTextBox
        Me.lblScaleRange3 = New JalriZo.Label
        Me.lblDtUnit12 = New RenmeNia.DtLabel
        Me.txtScaleDivision4Range0 = New RenmeNia.DtTextBox
        Me.lblScaleRange4 = New JalriZo.Label
        Me.SuspendLayout()
        '
        'lblDtUnit1
        '
        Me.lblDtUnit1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit1.BxFieldId = ""
        Me.lblDtUnit1.BxLabelField = Nothing
        Me.lblDtUnit1.BxParallelField = Nothing
        Me.lblDtUnit1.BxParallelParentField = Me.txtActualScaleDivision1
        Me.lblDtUnit1.BxPreviousField = Nothing
        Me.lblDtUnit1.BxTableId = ""
        Me.lblDtUnit1.Enabled = False
        Me.lblDtUnit1.Location = New System.Drawing.Point(304, 49)
        Me.lblDtUnit1.Multiline = True
        Me.lblDtUnit1.Name = "lblDtUnit1"
        Me.lblDtUnit1.ReadOnly = True
        Me.lblDtUnit1.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit1.TabIndex = 4
        Me.lblDtUnit1.TabStop = False
        Me.lblDtUnit1.Text = "kg"
        Me.lblDtUnit1.WordWrap = False
        '
        'txtActualScaleDivision1
        '
        Me.txtActualScaleDivision1.BackColor = System.Drawing.SystemColors.Window
        Me.txtActualScaleDivision1.BxDblClickNotepad = False
        Me.txtActualScaleDivision1.BxFieldId = "ACTUALSCALEDIVISION1"
        Me.txtActualScaleDivision1.BxImportant = False
        Me.txtActualScaleDivision1.BxLabelField = Me.lblActualScaleDivision1
        Me.txtActualScaleDivision1.BxParallelField = Me.lblDtUnit1
        Me.txtActualScaleDivision1.BxParallelParentField = Nothing
        Me.txtActualScaleDivision1.BxPreviousField = Me.cboScaleDivisions
        Me.txtActualScaleDivision1.BxTableId = "FUNCSCALE"
        Me.txtActualScaleDivision1.BxUserHidable = False
        Me.txtActualScaleDivision1.Enabled = False
        Me.txtActualScaleDivision1.Location = New System.Drawing.Point(208, 49)
        Me.txtActualScaleDivision1.Name = "txtActualScaleDivision1"
        Me.txtActualScaleDivision1.ReadOnly = True
        Me.txtActualScaleDivision1.Size = New System.Drawing.Size(88, 20)
        Me.txtActualScaleDivision1.TabIndex = 3
        '
        'lblActualScaleDivision1
        '
        Me.lblActualScaleDivision1.AutoEllipsis = True
        Me.lblActualScaleDivision1.BxParallelParentField = Me.txtActualScaleDivision1
        Me.lblActualScaleDivision1.BxPreviousField = Nothing
        Me.lblActualScaleDivision1.Location = New System.Drawing.Point(8, 49)
        Me.lblActualScaleDivision1.Name = "lblActualScaleDivision1"
        Me.lblActualScaleDivision1.Size = New System.Drawing.Size(200, 21)
        Me.lblActualScaleDivision1.TabIndex = 2
        Me.lblActualScaleDivision1.Text = "d1"
        '
        'cboScaleDivisions
        '
        Me.cboScaleDivisions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboScaleDivisions.BackColor = System.Drawing.SystemColors.Window
        Me.cboScaleDivisions.BxEditable = False
        Me.cboScaleDivisions.BxFieldId = "SCALEDIVISION"
        Me.cboScaleDivisions.BxImportant = True
        Me.cboScaleDivisions.BxItemAddNew = False
        Me.cboScaleDivisions.BxItemInFilterMode = False
        Me.cboScaleDivisions.BxItemNothing = False
        Me.cboScaleDivisions.BxLabelField = Me.lblScaleDivisions
        Me.cboScaleDivisions.BxListSource = Nothing
        Me.cboScaleDivisions.BxParallelField = Nothing
        Me.cboScaleDivisions.BxParallelParentField = Nothing
        Me.cboScaleDivisions.BxPreviousField = Nothing
        Me.cboScaleDivisions.BxTableId = "FUNCSCALE"
        Me.cboScaleDivisions.BxUserHidable = False
        Me.cboScaleDivisions.DiscardUpdate = False
        Me.cboScaleDivisions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScaleDivisions.Enabled = False
        Me.cboScaleDivisions.Location = New System.Drawing.Point(208, 24)
        Me.cboScaleDivisions.MaximumSize = New System.Drawing.Size(460, 0)
        Me.cboScaleDivisions.MinimumSize = New System.Drawing.Size(460, 0)
        Me.cboScaleDivisions.Name = "cboScaleDivisions"
        Me.cboScaleDivisions.Size = New System.Drawing.Size(392, 21)
        Me.cboScaleDivisions.TabIndex = 1
        '
        'lblScaleDivisions
        '
        Me.lblScaleDivisions.AutoEllipsis = True
        Me.lblScaleDivisions.BxParallelParentField = Me.cboScaleDivisions
        Me.lblScaleDivisions.BxPreviousField = Nothing
        Me.lblScaleDivisions.Location = New System.Drawing.Point(8, 24)
        Me.lblScaleDivisions.Name = "lblScaleDivisions"
        Me.lblScaleDivisions.Size = New System.Drawing.Size(200, 21)
        Me.lblScaleDivisions.TabIndex = 0
        Me.lblScaleDivisions.Text = "Partial Weighing Ranges"
        '
        'lblDtUnit3
        '
        Me.lblDtUnit3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit3.BxFieldId = ""
        Me.lblDtUnit3.BxLabelField = Nothing
        Me.lblDtUnit3.BxParallelField = Nothing
        Me.lblDtUnit3.BxParallelParentField = Me.txtActualScaleDivision3
        Me.lblDtUnit3.BxPreviousField = Nothing
        Me.lblDtUnit3.BxTableId = ""
        Me.lblDtUnit3.Enabled = False
        Me.lblDtUnit3.Location = New System.Drawing.Point(304, 96)
        Me.lblDtUnit3.Multiline = True
        Me.lblDtUnit3.Name = "lblDtUnit3"
        Me.lblDtUnit3.ReadOnly = True
        Me.lblDtUnit3.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit3.TabIndex = 10
        Me.lblDtUnit3.TabStop = False
        Me.lblDtUnit3.Text = "kg"
        Me.lblDtUnit3.WordWrap = False
        '
        'txtActualScaleDivision3
        '
        Me.txtActualScaleDivision3.BackColor = System.Drawing.SystemColors.Window
        Me.txtActualScaleDivision3.BxDblClickNotepad = False
        Me.txtActualScaleDivision3.BxFieldId = "ACTUALSCALEDIVISION3"
        Me.txtActualScaleDivision3.BxImportant = False
        Me.txtActualScaleDivision3.BxLabelField = Me.lblActualScaleDivision3
        Me.txtActualScaleDivision3.BxParallelField = Me.lblDtUnit3
        Me.txtActualScaleDivision3.BxParallelParentField = Nothing
        Me.txtActualScaleDivision3.BxPreviousField = Me.txtActualScaleDivision2
        Me.txtActualScaleDivision3.BxTableId = "FUNCSCALE"
        Me.txtActualScaleDivision3.BxUserHidable = False
        Me.txtActualScaleDivision3.Enabled = False
        Me.txtActualScaleDivision3.Location = New System.Drawing.Point(208, 97)
        Me.txtActualScaleDivision3.Name = "txtActualScaleDivision3"
        Me.txtActualScaleDivision3.ReadOnly = True
        Me.txtActualScaleDivision3.Size = New System.Drawing.Size(88, 20)
        Me.txtActualScaleDivision3.TabIndex = 9
        '
        'lblActualScaleDivision3
        '
        Me.lblActualScaleDivision3.AutoEllipsis = True
        Me.lblActualScaleDivision3.BxParallelParentField = Me.txtActualScaleDivision3
        Me.lblActualScaleDivision3.BxPreviousField = Nothing
        Me.lblActualScaleDivision3.Location = New System.Drawing.Point(8, 97)
        Me.lblActualScaleDivision3.Name = "lblActualScaleDivision3"
        Me.lblActualScaleDivision3.Size = New System.Drawing.Size(200, 21)
        Me.lblActualScaleDivision3.TabIndex = 8
        Me.lblActualScaleDivision3.Text = "d3"
        '
        'txtActualScaleDivision2
        '
        Me.txtActualScaleDivision2.BackColor = System.Drawing.SystemColors.Window
        Me.txtActualScaleDivision2.BxDblClickNotepad = False
        Me.txtActualScaleDivision2.BxFieldId = "ACTUALSCALEDIVISION2"
        Me.txtActualScaleDivision2.BxImportant = False
        Me.txtActualScaleDivision2.BxLabelField = Me.lblActualScaleDivision2
        Me.txtActualScaleDivision2.BxParallelField = Me.lblDtUnit2
        Me.txtActualScaleDivision2.BxParallelParentField = Nothing
        Me.txtActualScaleDivision2.BxPreviousField = Me.txtActualScaleDivision1
        Me.txtActualScaleDivision2.BxTableId = "FUNCSCALE"
        Me.txtActualScaleDivision2.BxUserHidable = False
        Me.txtActualScaleDivision2.Enabled = False
        Me.txtActualScaleDivision2.Location = New System.Drawing.Point(208, 73)
        Me.txtActualScaleDivision2.Name = "txtActualScaleDivision2"
        Me.txtActualScaleDivision2.ReadOnly = True
        Me.txtActualScaleDivision2.Size = New System.Drawing.Size(88, 20)
        Me.txtActualScaleDivision2.TabIndex = 6
        '
        'lblActualScaleDivision2
        '
        Me.lblActualScaleDivision2.AutoEllipsis = True
        Me.lblActualScaleDivision2.BxParallelParentField = Me.txtActualScaleDivision2
        Me.lblActualScaleDivision2.BxPreviousField = Nothing
        Me.lblActualScaleDivision2.Location = New System.Drawing.Point(8, 73)
        Me.lblActualScaleDivision2.Name = "lblActualScaleDivision2"
        Me.lblActualScaleDivision2.Size = New System.Drawing.Size(200, 21)
        Me.lblActualScaleDivision2.TabIndex = 5
        Me.lblActualScaleDivision2.Text = "d2"
        '
        'lblDtUnit2
        '
        Me.lblDtUnit2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit2.BxFieldId = ""
        Me.lblDtUnit2.BxLabelField = Nothing
        Me.lblDtUnit2.BxParallelField = Nothing
        Me.lblDtUnit2.BxParallelParentField = Me.txtActualScaleDivision2
        Me.lblDtUnit2.BxPreviousField = Nothing
        Me.lblDtUnit2.BxTableId = ""
        Me.lblDtUnit2.Enabled = False
        Me.lblDtUnit2.Location = New System.Drawing.Point(304, 73)
        Me.lblDtUnit2.Multiline = True
        Me.lblDtUnit2.Name = "lblDtUnit2"
        Me.lblDtUnit2.ReadOnly = True
        Me.lblDtUnit2.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit2.TabIndex = 7
        Me.lblDtUnit2.TabStop = False
        Me.lblDtUnit2.Text = "kg"
        Me.lblDtUnit2.WordWrap = False
        '
        'lblDtUnit4
        '
        Me.lblDtUnit4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit4.BxFieldId = ""
        Me.lblDtUnit4.BxLabelField = Nothing
        Me.lblDtUnit4.BxParallelField = Nothing
        Me.lblDtUnit4.BxParallelParentField = Me.txtActualScaleDivision4
        Me.lblDtUnit4.BxPreviousField = Nothing
        Me.lblDtUnit4.BxTableId = ""
        Me.lblDtUnit4.Enabled = False
        Me.lblDtUnit4.Location = New System.Drawing.Point(304, 120)
        Me.lblDtUnit4.Multiline = True
        Me.lblDtUnit4.Name = "lblDtUnit4"
        Me.lblDtUnit4.ReadOnly = True
        Me.lblDtUnit4.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit4.TabIndex = 13
        Me.lblDtUnit4.TabStop = False
        Me.lblDtUnit4.Text = "kg"
        Me.lblDtUnit4.WordWrap = False
        '
        'txtActualScaleDivision4
        '
        Me.txtActualScaleDivision4.BackColor = System.Drawing.SystemColors.Window
        Me.txtActualScaleDivision4.BxDblClickNotepad = False
        Me.txtActualScaleDivision4.BxFieldId = "ACTUALSCALEDIVISION4"
        Me.txtActualScaleDivision4.BxImportant = False
        Me.txtActualScaleDivision4.BxLabelField = Me.lblActualScaleDivision4
        Me.txtActualScaleDivision4.BxParallelField = Me.lblDtUnit4
        Me.txtActualScaleDivision4.BxParallelParentField = Nothing
        Me.txtActualScaleDivision4.BxPreviousField = Me.txtActualScaleDivision3
        Me.txtActualScaleDivision4.BxTableId = "FUNCSCALE"
        Me.txtActualScaleDivision4.BxUserHidable = False
        Me.txtActualScaleDivision4.Enabled = False
        Me.txtActualScaleDivision4.Location = New System.Drawing.Point(208, 121)
        Me.txtActualScaleDivision4.Name = "txtActualScaleDivision4"
        Me.txtActualScaleDivision4.ReadOnly = True
        Me.txtActualScaleDivision4.Size = New System.Drawing.Size(88, 20)
        Me.txtActualScaleDivision4.TabIndex = 12
        '
        'lblActualScaleDivision4
        '
        Me.lblActualScaleDivision4.AutoEllipsis = True
        Me.lblActualScaleDivision4.BxParallelParentField = Me.txtActualScaleDivision4
        Me.lblActualScaleDivision4.BxPreviousField = Nothing
        Me.lblActualScaleDivision4.Location = New System.Drawing.Point(8, 121)
        Me.lblActualScaleDivision4.Name = "lblActualScaleDivision4"
        Me.lblActualScaleDivision4.Size = New System.Drawing.Size(200, 21)
        Me.lblActualScaleDivision4.TabIndex = 11
        Me.lblActualScaleDivision4.Text = "d4"
        '
        'lblDtUnit5
        '
        Me.lblDtUnit5.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit5.BxFieldId = ""
        Me.lblDtUnit5.BxLabelField = Nothing
        Me.lblDtUnit5.BxParallelField = Nothing
        Me.lblDtUnit5.BxParallelParentField = Me.txtVerificationScaleDivision1
        Me.lblDtUnit5.BxPreviousField = Nothing
        Me.lblDtUnit5.BxTableId = ""
        Me.lblDtUnit5.Enabled = False
        Me.lblDtUnit5.Location = New System.Drawing.Point(304, 144)
        Me.lblDtUnit5.Multiline = True
        Me.lblDtUnit5.Name = "lblDtUnit5"
        Me.lblDtUnit5.ReadOnly = True
        Me.lblDtUnit5.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit5.TabIndex = 16
        Me.lblDtUnit5.TabStop = False
        Me.lblDtUnit5.Text = "kg"
        Me.lblDtUnit5.WordWrap = False
        '
        'txtVerificationScaleDivision1
        '
        Me.txtVerificationScaleDivision1.BackColor = System.Drawing.SystemColors.Window
        Me.txtVerificationScaleDivision1.BxDblClickNotepad = False
        Me.txtVerificationScaleDivision1.BxFieldId = "VERIFICATIONSCALEDIVISION1"
        Me.txtVerificationScaleDivision1.BxImportant = False
        Me.txtVerificationScaleDivision1.BxLabelField = Me.lblVerificationScaleDivision1
        Me.txtVerificationScaleDivision1.BxParallelField = Me.lblDtUnit5
        Me.txtVerificationScaleDivision1.BxParallelParentField = Nothing
        Me.txtVerificationScaleDivision1.BxPreviousField = Me.txtActualScaleDivision4
        Me.txtVerificationScaleDivision1.BxTableId = "FUNCSCALE"
        Me.txtVerificationScaleDivision1.BxUserHidable = False
        Me.txtVerificationScaleDivision1.Enabled = False
        Me.txtVerificationScaleDivision1.Location = New System.Drawing.Point(208, 145)
        Me.txtVerificationScaleDivision1.Name = "txtVerificationScaleDivision1"
        Me.txtVerificationScaleDivision1.ReadOnly = True
        Me.txtVerificationScaleDivision1.Size = New System.Drawing.Size(88, 20)
        Me.txtVerificationScaleDivision1.TabIndex = 15
        '
        'lblVerificationScaleDivision1
        '
        Me.lblVerificationScaleDivision1.AutoEllipsis = True
        Me.lblVerificationScaleDivision1.BxParallelParentField = Me.txtVerificationScaleDivision1
        Me.lblVerificationScaleDivision1.BxPreviousField = Nothing
        Me.lblVerificationScaleDivision1.Location = New System.Drawing.Point(8, 145)
        Me.lblVerificationScaleDivision1.Name = "lblVerificationScaleDivision1"
        Me.lblVerificationScaleDivision1.Size = New System.Drawing.Size(200, 21)
        Me.lblVerificationScaleDivision1.TabIndex = 14
        Me.lblVerificationScaleDivision1.Text = "e1"
        '
        'lblDtUnit6
        '
        Me.lblDtUnit6.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit6.BxFieldId = ""
        Me.lblDtUnit6.BxLabelField = Nothing
        Me.lblDtUnit6.BxParallelField = Nothing
        Me.lblDtUnit6.BxParallelParentField = Me.txtVerificationScaleDivision2
        Me.lblDtUnit6.BxPreviousField = Nothing
        Me.lblDtUnit6.BxTableId = ""
        Me.lblDtUnit6.Enabled = False
        Me.lblDtUnit6.Location = New System.Drawing.Point(304, 168)
        Me.lblDtUnit6.Multiline = True
        Me.lblDtUnit6.Name = "lblDtUnit6"
        Me.lblDtUnit6.ReadOnly = True
        Me.lblDtUnit6.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit6.TabIndex = 19
        Me.lblDtUnit6.TabStop = False
        Me.lblDtUnit6.Text = "kg"
        Me.lblDtUnit6.WordWrap = False
        '
        'txtVerificationScaleDivision2
        '
        Me.txtVerificationScaleDivision2.BackColor = System.Drawing.SystemColors.Window
        Me.txtVerificationScaleDivision2.BxDblClickNotepad = False
        Me.txtVerificationScaleDivision2.BxFieldId = "VERIFICATIONSCALEDIVISION2"
        Me.txtVerificationScaleDivision2.BxImportant = False
        Me.txtVerificationScaleDivision2.BxLabelField = Me.lblVerificationScaleDivision2
        Me.txtVerificationScaleDivision2.BxParallelField = Me.lblDtUnit6
        Me.txtVerificationScaleDivision2.BxParallelParentField = Nothing
        Me.txtVerificationScaleDivision2.BxPreviousField = Me.txtVerificationScaleDivision1
        Me.txtVerificationScaleDivision2.BxTableId = "FUNCSCALE"
        Me.txtVerificationScaleDivision2.BxUserHidable = False
        Me.txtVerificationScaleDivision2.Enabled = False
        Me.txtVerificationScaleDivision2.Location = New System.Drawing.Point(208, 169)
        Me.txtVerificationScaleDivision2.Name = "txtVerificationScaleDivision2"
        Me.txtVerificationScaleDivision2.ReadOnly = True
        Me.txtVerificationScaleDivision2.Size = New System.Drawing.Size(88, 20)
        Me.txtVerificationScaleDivision2.TabIndex = 18
        '
        'lblVerificationScaleDivision2
        '
        Me.lblVerificationScaleDivision2.AutoEllipsis = True
        Me.lblVerificationScaleDivision2.BxParallelParentField = Me.txtVerificationScaleDivision2
        Me.lblVerificationScaleDivision2.BxPreviousField = Nothing
        Me.lblVerificationScaleDivision2.Location = New System.Drawing.Point(8, 169)
        Me.lblVerificationScaleDivision2.Name = "lblVerificationScaleDivision2"
        Me.lblVerificationScaleDivision2.Size = New System.Drawing.Size(200, 21)
        Me.lblVerificationScaleDivision2.TabIndex = 17
        Me.lblVerificationScaleDivision2.Text = "e2"
        '
        'lblDtUnit7
        '
        Me.lblDtUnit7.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit7.BxFieldId = ""
        Me.lblDtUnit7.BxLabelField = Nothing
        Me.lblDtUnit7.BxParallelField = Nothing
        Me.lblDtUnit7.BxParallelParentField = Me.txtVerificationScaleDivision3
        Me.lblDtUnit7.BxPreviousField = Nothing
        Me.lblDtUnit7.BxTableId = ""
        Me.lblDtUnit7.Enabled = False
        Me.lblDtUnit7.Location = New System.Drawing.Point(304, 193)
        Me.lblDtUnit7.Multiline = True
        Me.lblDtUnit7.Name = "lblDtUnit7"
        Me.lblDtUnit7.ReadOnly = True
        Me.lblDtUnit7.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit7.TabIndex = 22
        Me.lblDtUnit7.TabStop = False
        Me.lblDtUnit7.Text = "kg"
        Me.lblDtUnit7.WordWrap = False
        '
        'txtVerificationScaleDivision3
        '
        Me.txtVerificationScaleDivision3.BackColor = System.Drawing.SystemColors.Window
        Me.txtVerificationScaleDivision3.BxDblClickNotepad = False
        Me.txtVerificationScaleDivision3.BxFieldId = "VERIFICATIONSCALEDIVISION3"
        Me.txtVerificationScaleDivision3.BxImportant = False
        Me.txtVerificationScaleDivision3.BxLabelField = Me.lblVerificationScaleDivision3
        Me.txtVerificationScaleDivision3.BxParallelField = Me.lblDtUnit7
        Me.txtVerificationScaleDivision3.BxParallelParentField = Nothing
        Me.txtVerificationScaleDivision3.BxPreviousField = Me.txtVerificationScaleDivision2
        Me.txtVerificationScaleDivision3.BxTableId = "FUNCSCALE"
        Me.txtVerificationScaleDivision3.BxUserHidable = False
        Me.txtVerificationScaleDivision3.Enabled = False
        Me.txtVerificationScaleDivision3.Location = New System.Drawing.Point(208, 193)
        Me.txtVerificationScaleDivision3.Name = "txtVerificationScaleDivision3"
        Me.txtVerificationScaleDivision3.ReadOnly = True
        Me.txtVerificationScaleDivision3.Size = New System.Drawing.Size(88, 20)
        Me.txtVerificationScaleDivision3.TabIndex = 21
        '
        'lblVerificationScaleDivision3
        '
        Me.lblVerificationScaleDivision3.AutoEllipsis = True
        Me.lblVerificationScaleDivision3.BxParallelParentField = Me.txtVerificationScaleDivision3
        Me.lblVerificationScaleDivision3.BxPreviousField = Nothing
        Me.lblVerificationScaleDivision3.Location = New System.Drawing.Point(8, 193)
        Me.lblVerificationScaleDivision3.Name = "lblVerificationScaleDivision3"
        Me.lblVerificationScaleDivision3.Size = New System.Drawing.Size(200, 21)
        Me.lblVerificationScaleDivision3.TabIndex = 20
        Me.lblVerificationScaleDivision3.Text = "e3"
        '
        'lblDtUnit8
        '
        Me.lblDtUnit8.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit8.BxFieldId = ""
        Me.lblDtUnit8.BxLabelField = Nothing
        Me.lblDtUnit8.BxParallelField = Nothing
        Me.lblDtUnit8.BxParallelParentField = Me.txtVerificationScaleDivision4
        Me.lblDtUnit8.BxPreviousField = Nothing
        Me.lblDtUnit8.BxTableId = ""
        Me.lblDtUnit8.Enabled = False
        Me.lblDtUnit8.Location = New System.Drawing.Point(304, 217)
        Me.lblDtUnit8.Multiline = True
        Me.lblDtUnit8.Name = "lblDtUnit8"
        Me.lblDtUnit8.ReadOnly = True
        Me.lblDtUnit8.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit8.TabIndex = 25
        Me.lblDtUnit8.TabStop = False
        Me.lblDtUnit8.Text = "kg"
        Me.lblDtUnit8.WordWrap = False
        '
        'txtVerificationScaleDivision4
        '
        Me.txtVerificationScaleDivision4.BackColor = System.Drawing.SystemColors.Window
        Me.txtVerificationScaleDivision4.BxDblClickNotepad = False
        Me.txtVerificationScaleDivision4.BxFieldId = "VERIFICATIONSCALEDIVISION4"
        Me.txtVerificationScaleDivision4.BxImportant = False
        Me.txtVerificationScaleDivision4.BxLabelField = Me.lblVerificationScaleDivision4
        Me.txtVerificationScaleDivision4.BxParallelField = Me.lblDtUnit8
        Me.txtVerificationScaleDivision4.BxParallelParentField = Nothing
        Me.txtVerificationScaleDivision4.BxPreviousField = Me.txtVerificationScaleDivision3
        Me.txtVerificationScaleDivision4.BxTableId = "FUNCSCALE"
        Me.txtVerificationScaleDivision4.BxUserHidable = False
        Me.txtVerificationScaleDivision4.Enabled = False
        Me.txtVerificationScaleDivision4.Location = New System.Drawing.Point(208, 217)
        Me.txtVerificationScaleDivision4.Name = "txtVerificationScaleDivision4"
        Me.txtVerificationScaleDivision4.ReadOnly = True
        Me.txtVerificationScaleDivision4.Size = New System.Drawing.Size(88, 20)
        Me.txtVerificationScaleDivision4.TabIndex = 24
        '
        'lblVerificationScaleDivision4
        '
        Me.lblVerificationScaleDivision4.AutoEllipsis = True
        Me.lblVerificationScaleDivision4.BxParallelParentField = Me.txtVerificationScaleDivision4
        Me.lblVerificationScaleDivision4.BxPreviousField = Nothing
        Me.lblVerificationScaleDivision4.Location = New System.Drawing.Point(8, 217)
        Me.lblVerificationScaleDivision4.Name = "lblVerificationScaleDivision4"
        Me.lblVerificationScaleDivision4.Size = New System.Drawing.Size(200, 21)
        Me.lblVerificationScaleDivision4.TabIndex = 23
        Me.lblVerificationScaleDivision4.Text = "e4"
        '
        'lblDtUnit10
        '
        Me.lblDtUnit10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDtUnit10.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit10.BxFieldId = ""
        Me.lblDtUnit10.BxLabelField = Nothing
        Me.lblDtUnit10.BxParallelField = Nothing
        Me.lblDtUnit10.BxParallelParentField = Me.txtScaleDivision2Range0
        Me.lblDtUnit10.BxPreviousField = Nothing
        Me.lblDtUnit10.BxTableId = ""
        Me.lblDtUnit10.Enabled = False
        Me.lblDtUnit10.Location = New System.Drawing.Point(304, 265)
        Me.lblDtUnit10.MaximumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit10.MinimumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit10.Multiline = True
        Me.lblDtUnit10.Name = "lblDtUnit10"
        Me.lblDtUnit10.ReadOnly = True
        Me.lblDtUnit10.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit10.TabIndex = 31
        Me.lblDtUnit10.TabStop = False
        Me.lblDtUnit10.Text = "kg"
        Me.lblDtUnit10.WordWrap = False
        '
        'txtScaleDivision2Range0
        '
        Me.txtScaleDivision2Range0.BackColor = System.Drawing.SystemColors.Window
        Me.txtScaleDivision2Range0.BxDblClickNotepad = False
        Me.txtScaleDivision2Range0.BxFieldId = "SCALEDIVISION2RANGE0"
        Me.txtScaleDivision2Range0.BxImportant = False
        Me.txtScaleDivision2Range0.BxLabelField = Me.lblScaleRange2
        Me.txtScaleDivision2Range0.BxParallelField = Me.lblDtUnit10
        Me.txtScaleDivision2Range0.BxParallelParentField = Nothing
        Me.txtScaleDivision2Range0.BxPreviousField = Me.txtScaleDivision1Range0
        Me.txtScaleDivision2Range0.BxTableId = "FUNCSCALE"
        Me.txtScaleDivision2Range0.BxUserHidable = False
        Me.txtScaleDivision2Range0.Enabled = False
        Me.txtScaleDivision2Range0.Location = New System.Drawing.Point(208, 265)
        Me.txtScaleDivision2Range0.Name = "txtScaleDivision2Range0"
        Me.txtScaleDivision2Range0.ReadOnly = True
        Me.txtScaleDivision2Range0.Size = New System.Drawing.Size(88, 20)
        Me.txtScaleDivision2Range0.TabIndex = 30
        '
        'lblScaleRange2
        '
        Me.lblScaleRange2.AutoEllipsis = True
        Me.lblScaleRange2.BxParallelParentField = Me.txtScaleDivision2Range0
        Me.lblScaleRange2.BxPreviousField = Nothing
        Me.lblScaleRange2.Location = New System.Drawing.Point(8, 265)
        Me.lblScaleRange2.Name = "lblScaleRange2"
        Me.lblScaleRange2.Size = New System.Drawing.Size(200, 21)
        Me.lblScaleRange2.TabIndex = 29
        Me.lblScaleRange2.Text = "Scale Range 2"
        '
        'txtScaleDivision1Range0
        '
        Me.txtScaleDivision1Range0.BackColor = System.Drawing.SystemColors.Window
        Me.txtScaleDivision1Range0.BxDblClickNotepad = False
        Me.txtScaleDivision1Range0.BxFieldId = "SCALEDIVISION1RANGE0"
        Me.txtScaleDivision1Range0.BxImportant = False
        Me.txtScaleDivision1Range0.BxLabelField = Me.lblScaleRange1
        Me.txtScaleDivision1Range0.BxParallelField = Me.lblDtUnit9
        Me.txtScaleDivision1Range0.BxParallelParentField = Nothing
        Me.txtScaleDivision1Range0.BxPreviousField = Me.txtVerificationScaleDivision4
        Me.txtScaleDivision1Range0.BxTableId = "FUNCSCALE"
        Me.txtScaleDivision1Range0.BxUserHidable = False
        Me.txtScaleDivision1Range0.Enabled = False
        Me.txtScaleDivision1Range0.Location = New System.Drawing.Point(208, 241)
        Me.txtScaleDivision1Range0.Name = "txtScaleDivision1Range0"
        Me.txtScaleDivision1Range0.ReadOnly = True
        Me.txtScaleDivision1Range0.Size = New System.Drawing.Size(88, 20)
        Me.txtScaleDivision1Range0.TabIndex = 27
        '
        'lblScaleRange1
        '
        Me.lblScaleRange1.AutoEllipsis = True
        Me.lblScaleRange1.BxParallelParentField = Me.txtScaleDivision1Range0
        Me.lblScaleRange1.BxPreviousField = Nothing
        Me.lblScaleRange1.Location = New System.Drawing.Point(8, 241)
        Me.lblScaleRange1.Name = "lblScaleRange1"
        Me.lblScaleRange1.Size = New System.Drawing.Size(200, 21)
        Me.lblScaleRange1.TabIndex = 26
        Me.lblScaleRange1.Text = "Scale Range 1"
        '
        'lblDtUnit9
        '
        Me.lblDtUnit9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDtUnit9.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit9.BxFieldId = ""
        Me.lblDtUnit9.BxLabelField = Nothing
        Me.lblDtUnit9.BxParallelField = Nothing
        Me.lblDtUnit9.BxParallelParentField = Me.txtScaleDivision1Range0
        Me.lblDtUnit9.BxPreviousField = Nothing
        Me.lblDtUnit9.BxTableId = ""
        Me.lblDtUnit9.Enabled = False
        Me.lblDtUnit9.Location = New System.Drawing.Point(304, 241)
        Me.lblDtUnit9.MaximumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit9.MinimumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit9.Multiline = True
        Me.lblDtUnit9.Name = "lblDtUnit9"
        Me.lblDtUnit9.ReadOnly = True
        Me.lblDtUnit9.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit9.TabIndex = 28
        Me.lblDtUnit9.TabStop = False
        Me.lblDtUnit9.Text = "kg"
        Me.lblDtUnit9.WordWrap = False
        '
        'lblDtUnit11
        '
        Me.lblDtUnit11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDtUnit11.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit11.BxFieldId = ""
        Me.lblDtUnit11.BxLabelField = Nothing
        Me.lblDtUnit11.BxParallelField = Nothing
        Me.lblDtUnit11.BxParallelParentField = Me.txtScaleDivision3Range0
        Me.lblDtUnit11.BxPreviousField = Nothing
        Me.lblDtUnit11.BxTableId = ""
        Me.lblDtUnit11.Enabled = False
        Me.lblDtUnit11.Location = New System.Drawing.Point(304, 289)
        Me.lblDtUnit11.MaximumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit11.MinimumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit11.Multiline = True
        Me.lblDtUnit11.Name = "lblDtUnit11"
        Me.lblDtUnit11.ReadOnly = True
        Me.lblDtUnit11.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit11.TabIndex = 34
        Me.lblDtUnit11.TabStop = False
        Me.lblDtUnit11.Text = "kg"
        Me.lblDtUnit11.WordWrap = False
        '
        'txtScaleDivision3Range0
        '
        Me.txtScaleDivision3Range0.BackColor = System.Drawing.SystemColors.Window
        Me.txtScaleDivision3Range0.BxDblClickNotepad = False
        Me.txtScaleDivision3Range0.BxFieldId = "SCALEDIVISION3RANGE0"
        Me.txtScaleDivision3Range0.BxImportant = False
        Me.txtScaleDivision3Range0.BxLabelField = Me.lblScaleRange3
        Me.txtScaleDivision3Range0.BxParallelField = Me.lblDtUnit11
        Me.txtScaleDivision3Range0.BxParallelParentField = Nothing
        Me.txtScaleDivision3Range0.BxPreviousField = Me.txtScaleDivision2Range0
        Me.txtScaleDivision3Range0.BxTableId = "FUNCSCALE"
        Me.txtScaleDivision3Range0.BxUserHidable = False
        Me.txtScaleDivision3Range0.Enabled = False
        Me.txtScaleDivision3Range0.Location = New System.Drawing.Point(208, 289)
        Me.txtScaleDivision3Range0.Name = "txtScaleDivision3Range0"
        Me.txtScaleDivision3Range0.ReadOnly = True
        Me.txtScaleDivision3Range0.Size = New System.Drawing.Size(88, 20)
        Me.txtScaleDivision3Range0.TabIndex = 33
        '
        'lblScaleRange3
        '
        Me.lblScaleRange3.AutoEllipsis = True
        Me.lblScaleRange3.BxParallelParentField = Me.txtScaleDivision3Range0
        Me.lblScaleRange3.BxPreviousField = Nothing
        Me.lblScaleRange3.Location = New System.Drawing.Point(8, 289)
        Me.lblScaleRange3.Name = "lblScaleRange3"
        Me.lblScaleRange3.Size = New System.Drawing.Size(200, 21)
        Me.lblScaleRange3.TabIndex = 32
        Me.lblScaleRange3.Text = "Scale Range 3"
        '
        'lblDtUnit12
        '
        Me.lblDtUnit12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDtUnit12.BackColor = System.Drawing.SystemColors.Window
        Me.lblDtUnit12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDtUnit12.BxFieldId = ""
        Me.lblDtUnit12.BxLabelField = Nothing
        Me.lblDtUnit12.BxParallelField = Nothing
        Me.lblDtUnit12.BxParallelParentField = Me.txtScaleDivision4Range0
        Me.lblDtUnit12.BxPreviousField = Nothing
        Me.lblDtUnit12.BxTableId = ""
        Me.lblDtUnit12.Enabled = False
        Me.lblDtUnit12.Location = New System.Drawing.Point(304, 313)
        Me.lblDtUnit12.MaximumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit12.MinimumSize = New System.Drawing.Size(296, 0)
        Me.lblDtUnit12.Multiline = True
        Me.lblDtUnit12.Name = "lblDtUnit12"
        Me.lblDtUnit12.ReadOnly = True
        Me.lblDtUnit12.Size = New System.Drawing.Size(200, 21)
        Me.lblDtUnit12.TabIndex = 37
        Me.lblDtUnit12.TabStop = False
        Me.lblDtUnit12.Text = "kg"
        Me.lblDtUnit12.WordWrap = False
        '
        'txtScaleDivision4Range0
        '
        Me.txtScaleDivision4Range0.BackColor = System.Drawing.SystemColors.Window
        Me.txtScaleDivision4Range0.BxDblClickNotepad = False
        Me.txtScaleDivision4Range0.BxFieldId = "SCALEDIVISION4RANGE0"
        Me.txtScaleDivision4Range0.BxImportant = False
        Me.txtScaleDivision4Range0.BxLabelField = Me.lblScaleRange4
        Me.txtScaleDivision4Range0.BxParallelField = Me.lblDtUnit12
        Me.txtScaleDivision4Range0.BxParallelParentField = Nothing
        Me.txtScaleDivision4Range0.BxPreviousField = Me.txtScaleDivision3Range0
        Me.txtScaleDivision4Range0.BxTableId = "FUNCSCALE"
        Me.txtScaleDivision4Range0.BxUserHidable = False
        Me.txtScaleDivision4Range0.Enabled = False
        Me.txtScaleDivision4Range0.Location = New System.Drawing.Point(208, 313)
        Me.txtScaleDivision4Range0.Name = "txtScaleDivision4Range0"
        Me.txtScaleDivision4Range0.ReadOnly = True
        Me.txtScaleDivision4Range0.Size = New System.Drawing.Size(88, 20)
        Me.txtScaleDivision4Range0.TabIndex = 36
        '
        'lblScaleRange4
        '
        Me.lblScaleRange4.AutoEllipsis = True
        Me.lblScaleRange4.BxParallelParentField = Me.txtScaleDivision4Range0
        Me.lblScaleRange4.BxPreviousField = Nothing
        Me.lblScaleRange4.Location = New System.Drawing.Point(8, 313)
        Me.lblScaleRange4.Name = "lblScaleRange4"
        Me.lblScaleRange4.Size = New System.Drawing.Size(200, 21)
        Me.lblScaleRange4.TabIndex = 35
        Me.lblScaleRange4.Text = "Scale Range 4"
        '
        'FuncScaleView
        '
        Me.AutoScroll = True
        Me.BxCaption = "Partial Weighing Ranges"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.cboScaleDivisions)
        Me.Controls.Add(Me.lblScaleDivisions)
        Me.Controls.Add(Me.lblDtUnit1)
        Me.Controls.Add(Me.lblDtUnit2)
        Me.Controls.Add(Me.lblDtUnit3)
        Me.Controls.Add(Me.lblDtUnit4)
        Me.Controls.Add(Me.lblDtUnit5)
        Me.Controls.Add(Me.lblDtUnit6)
        Me.Controls.Add(Me.lblDtUnit7)
        Me.Controls.Add(Me.lblDtUnit8)
        Me.Controls.Add(Me.txtVerificationScaleDivision4)
        Me.Controls.Add(Me.lblVerificationScaleDivision4)
        Me.Controls.Add(Me.txtVerificationScaleDivision3)
        Me.Controls.Add(Me.lblVerificationScaleDivision3)
        Me.Controls.Add(Me.txtVerificationScaleDivision2)
        Me.Controls.Add(Me.lblVerificationScaleDivision2)
        Me.Controls.Add(Me.txtVerificationScaleDivision1)
        Me.Controls.Add(Me.lblVerificationScaleDivision1)
        Me.Controls.Add(Me.lblActualScaleDivision4)
        Me.Controls.Add(Me.lblDtUnit10)
        Me.Controls.Add(Me.txtScaleDivision2Range0)
        Me.Controls.Add(Me.lblScaleRange2)
        Me.Controls.Add(Me.lblDtUnit11)
        Me.Controls.Add(Me.lblScaleRange3)
        Me.Controls.Add(Me.txtScaleDivision3Range0)
        Me.Controls.Add(Me.lblDtUnit12)
        Me.Controls.Add(Me.txtScaleDivision4Range0)
        Me.Controls.Add(Me.lblScaleRange4)
        Me.Controls.Add(Me.lblDtUnit9)
        Me.Controls.Add(Me.txtScaleDivision1Range0)
        Me.Controls.Add(Me.lblScaleRange1)
        Me.Controls.Add(Me.txtActualScaleDivision4)
        Me.Controls.Add(Me.lblActualScaleDivision3)
        Me.Controls.Add(Me.txtActualScaleDivision3)
        Me.Controls.Add(Me.lblActualScaleDivision2)
        Me.Controls.Add(Me.txtActualScaleDivision2)
        Me.Controls.Add(Me.lblActualScaleDivision1)
        Me.Controls.Add(Me.txtActualScaleDivision1)
        Me.Name = "FuncScaleView"
        Me.Size = New System.Drawing.Size(608, 342)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents lblDtUnit1 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit2 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit3 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit4 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit5 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit6 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit7 As RenmeNia.DtLabel
    Protected WithEvents lblDtUnit8 As RenmeNia.DtLabel
    Protected WithEvents txtVerificationScaleDivision4 As RenmeNia.DtTextBox
    Protected WithEvents lblVerificationScaleDivision4 As JalriZo.Label
    Protected WithEvents txtVerificationScaleDivision3 As RenmeNia.DtTextBox
    Protected WithEvents lblVerificationScaleDivision3 As JalriZo.Label
    Protected WithEvents txtVerificationScaleDivision2 As RenmeNia.DtTextBox
    Protected WithEvents lblVerificationScaleDivision2 As JalriZo.Label
    Protected WithEvents txtVerificationScaleDivision1 As RenmeNia.DtTextBox
    Protected WithEvents lblVerificationScaleDivision1 As JalriZo.Label
    Protected WithEvents lblActualScaleDivision4 As JalriZo.Label
    Protected WithEvents lblDtUnit10 As RenmeNia.DtLabel
    Protected WithEvents txtScaleDivision2Range0 As RenmeNia.DtTextBox
    Protected WithEvents lblScaleRange2 As JalriZo.Label
    Protected WithEvents lblDtUnit11 As RenmeNia.DtLabel
    Protected WithEvents lblScaleRange3 As JalriZo.Label
    Protected WithEvents txtScaleDivision3Range0 As RenmeNia.DtTextBox
    Protected WithEvents lblDtUnit12 As RenmeNia.DtLabel
    Protected WithEvents txtScaleDivision4Range0 As RenmeNia.DtTextBox
    Protected WithEvents lblScaleRange4 As JalriZo.Label
    Protected WithEvents lblDtUnit9 As RenmeNia.DtLabel
    Protected WithEvents txtScaleDivision1Range0 As RenmeNia.DtTextBox
    Protected WithEvents lblScaleRange1 As JalriZo.Label
    Protected WithEvents txtActualScaleDivision4 As RenmeNia.DtTextBox
    Protected WithEvents lblActualScaleDivision3 As JalriZo.Label
    Protected WithEvents txtActualScaleDivision3 As RenmeNia.DtTextBox
    Protected WithEvents lblActualScaleDivision2 As JalriZo.Label
    Protected WithEvents txtActualScaleDivision2 As RenmeNia.DtTextBox
    Protected WithEvents lblActualScaleDivision1 As JalriZo.Label
    Protected WithEvents txtActualScaleDivision1 As RenmeNia.DtTextBox
    Protected WithEvents lblScaleDivisions As JalriZo.Label
    Protected WithEvents cboScaleDivisions As RenmeNia.DtComboBox
End Class
End Namespace
