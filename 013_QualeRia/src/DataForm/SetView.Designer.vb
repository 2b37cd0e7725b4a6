Imports BrideLia.DataAware
Imports ValleRo.RenleRo
Imports ValleRo

Namespace DataForm
Partial Class SetView
    Inherits RenmeNia.DtViewBase

    Protected WithEvents lblId As JalriZo.Label
    Protected WithEvents lblDesc As JalriZo.Label
    Protected WithEvents txtId As RenmeNia.DtTextBox
    Protected WithEvents txtDesc As RenmeNia.DtTextBox
    Protected WithEvents SetViewData1 As BrideLia.DataAware.SetViewData

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtDesc = New RenmeNia.DtTextBox
        Me.lblDesc = New JalriZo.Label
        Me.txtId = New RenmeNia.DtTextBox
        Me.lblId = New JalriZo.Label
        Me.SetViewData1 = New BrideLia.DataAware.SetViewData
        Me.SuspendLayout()
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.BxDblClickNotepad = False
        Me.txtDesc.BxFieldId = "DESCRIPTION"
        Me.txtDesc.BxImportant = False
        Me.txtDesc.BxLabelField = Me.lblDesc
        Me.txtDesc.BxParallelField = Nothing
        Me.txtDesc.BxParallelParentField = Nothing
        Me.txtDesc.BxPreviousField = Me.txtId
        Me.txtDesc.BxTableId = "SETDESCRIPTION"
        Me.txtDesc.BxUserHidable = False
        Me.txtDesc.Location = New System.Drawing.Point(208, 32)
        Me.txtDesc.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtDesc.MaxLength = 254
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ReadOnly = True
        Me.txtDesc.Size = New System.Drawing.Size(392, 72)
        Me.txtDesc.TabIndex = 2
        '
        'lblDesc
        '
        Me.lblDesc.AutoEllipsis = True
        Me.lblDesc.BxParallelParentField = Me.txtDesc
        Me.lblDesc.BxPreviousField = Nothing
        Me.lblDesc.Location = New System.Drawing.Point(8, 32)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(200, 21)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "Description"
        '
        'txtId
        '
        Me.txtId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtId.BackColor = System.Drawing.SystemColors.Window
        Me.txtId.BxDblClickNotepad = False
        Me.txtId.BxFieldId = "NAME"
        Me.txtId.BxImportant = False
        Me.txtId.BxLabelField = Me.lblId
        Me.txtId.BxParallelField = Nothing
        Me.txtId.BxParallelParentField = Nothing
        Me.txtId.BxPreviousField = Nothing
        Me.txtId.BxTableId = "SETDESCRIPTION"
        Me.txtId.BxUserHidable = False
        Me.txtId.Location = New System.Drawing.Point(208, 8)
        Me.txtId.MaximumSize = New System.Drawing.Size(460, 0)
        Me.txtId.MaxLength = 50
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        Me.txtId.Size = New System.Drawing.Size(392, 20)
        Me.txtId.TabIndex = 1
        '
        'lblId
        '
        Me.lblId.AutoEllipsis = True
        Me.lblId.BxParallelParentField = Me.txtId
        Me.lblId.BxPreviousField = Nothing
        Me.lblId.Location = New System.Drawing.Point(8, 8)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(200, 21)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Set Id"
        '
        'SetViewData1
        '
        Me.SetViewData1.RenleRo = Nothing
        Me.SetViewData1.NormalViewOpen = False
        Me.SetViewData1.Session = Nothing
        Me.SetViewData1.SetObj = Nothing
        Me.SetViewData1.SetType = Global.ValleRo.RenleRo.SetTypes.Unknown
        Me.SetViewData1.SourceDataChangedTimeStamp = New Date(2009, 9, 7, 15, 40, 20, 385)
        '
        'SetView
        '
        Me.AutoScroll = True
        Me.BxDataSource = Me.SetViewData1
        MyBase.BxHelpURL = "WordDocuments\whatisaset.htm"
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblId)
        Me.Name = "SetView"
        Me.Size = New System.Drawing.Size(608, 112)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#Region " Variables Declaration "

    Private components As System.ComponentModel.Container


#End Region

End Class
End Namespace
