Imports System.ComponentModel

Namespace DataForm
Partial Class frmQueryDueWithin
    Inherits JalriZo.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents butOk As JalriZo.Button
    Protected WithEvents butCancel As JalriZo.Button
    Protected WithEvents lblViiva As JalriZo.Label
    Protected WithEvents lblDueRange As JalriZo.Label
    Protected WithEvents DtFromDate As AlmeTor.DateControl
    Protected WithEvents DtToDate As AlmeTor.DateControl
    Protected WithEvents lblFrom As JalriZo.Label
    Protected WithEvents lblTo As JalriZo.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQueryDueWithin))
        Me.butOk = New JalriZo.Button()
        Me.butCancel = New JalriZo.Button()
        Me.lblViiva = New JalriZo.Label()
        Me.lblDueRange = New JalriZo.Label()
        Me.DtFromDate = New AlmeTor.DateControl()
        Me.DtToDate = New AlmeTor.DateControl()
        Me.lblFrom = New JalriZo.Label()
        Me.lblTo = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Me.butCancel
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.None
        Me.butOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOk.Location = New System.Drawing.Point(300, 80)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(88, 24)
        Me.butOk.TabIndex = 6
        Me.butOk.Text = "Ok"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Me.butOk
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.None
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butCancel.Location = New System.Drawing.Point(396, 80)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(88, 24)
        Me.butCancel.TabIndex = 7
        Me.butCancel.Text = "Cancel"
        '
        'lblViiva
        '
        Me.lblViiva.AutoEllipsis = True
        Me.lblViiva.BxParallelParentField = Nothing
        Me.lblViiva.BxPreviousField = Nothing
        Me.lblViiva.Location = New System.Drawing.Point(208, 48)
        Me.lblViiva.Name = "lblViiva"
        Me.lblViiva.Size = New System.Drawing.Size(16, 16)
        Me.lblViiva.TabIndex = 4
        Me.lblViiva.Text = "-"
        '
        'lblDueRange
        '
        Me.lblDueRange.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDueRange.AutoEllipsis = True
        Me.lblDueRange.BxParallelParentField = Nothing
        Me.lblDueRange.BxPreviousField = Nothing
        Me.lblDueRange.Location = New System.Drawing.Point(8, 8)
        Me.lblDueRange.Name = "lblDueRange"
        Me.lblDueRange.Size = New System.Drawing.Size(476, 16)
        Me.lblDueRange.TabIndex = 0
        Me.lblDueRange.Text = "Due for calibration within date range"
        '
        'DtFromDate
        '
        Me.DtFromDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtFromDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtFromDate.BxLabelField = Nothing
        Me.DtFromDate.BxParallelField = Me.DtToDate
        Me.DtFromDate.BxParallelParentField = Nothing
        Me.DtFromDate.BxPreviousField = Nothing
        Me.DtFromDate.EditEnabled = True
        Me.DtFromDate.Location = New System.Drawing.Point(8, 48)
        Me.DtFromDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtFromDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtFromDate.Name = "DtFromDate"
        Me.DtFromDate.Size = New System.Drawing.Size(234, 20)
        Me.DtFromDate.TabIndex = 3
        '
        'DtToDate
        '
        Me.DtToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtToDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DtToDate.BxLabelField = Nothing
        Me.DtToDate.BxParallelField = Nothing
        Me.DtToDate.BxParallelParentField = Me.DtFromDate
        Me.DtToDate.BxPreviousField = Nothing
        Me.DtToDate.EditEnabled = True
        Me.DtToDate.Location = New System.Drawing.Point(252, 48)
        Me.DtToDate.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.DtToDate.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.DtToDate.Name = "DtToDate"
        Me.DtToDate.Size = New System.Drawing.Size(234, 20)
        Me.DtToDate.TabIndex = 5
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFrom.AutoEllipsis = True
        Me.lblFrom.BxParallelParentField = Nothing
        Me.lblFrom.BxPreviousField = Nothing
        Me.lblFrom.Location = New System.Drawing.Point(8, 32)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(234, 16)
        Me.lblFrom.TabIndex = 1
        Me.lblFrom.Text = "From Date"
        '
        'lblTo
        '
        Me.lblTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTo.AutoEllipsis = True
        Me.lblTo.BxParallelParentField = Nothing
        Me.lblTo.BxPreviousField = Nothing
        Me.lblTo.Location = New System.Drawing.Point(252, 29)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(234, 16)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "To Date"
        '
        'frmQueryDueWithin
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(492, 110)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.DtToDate)
        Me.Controls.Add(Me.DtFromDate)
        Me.Controls.Add(Me.lblViiva)
        Me.Controls.Add(Me.lblDueRange)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQueryDueWithin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmQueryDueWithin"
        Me.Text = "Due for calibration"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
