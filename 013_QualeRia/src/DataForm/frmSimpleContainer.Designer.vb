Namespace DataForm
Partial Class frmSimpleContainer

    Friend WithEvents panDataView As System.Windows.Forms.Panel
    Friend WithEvents EditButtonBar1 As EditButtonBar

#Region "Disposing stuff"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents lblErrorMessage As JalriZo.Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimpleContainer))
        Me.panDataView = New System.Windows.Forms.Panel()
        Me.EditButtonBar1 = New QualeRia.EditButtonBar()
        Me.lblErrorMessage = New JalriZo.Label()
        Me.SuspendLayout()
        '
        'panDataView
        '
        Me.panDataView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDataView.Location = New System.Drawing.Point(0, 28)
        Me.panDataView.Name = "panDataView"
        Me.panDataView.Size = New System.Drawing.Size(520, 353)
        Me.panDataView.TabIndex = 1
        '
        'EditButtonBar1
        '
        Me.EditButtonBar1.BxCancelEnabled = True
        Me.EditButtonBar1.BxEditableObject = Nothing
        Me.EditButtonBar1.BxEditEnabled = True
        Me.EditButtonBar1.BxNewEnabled = True
        Me.EditButtonBar1.BxSaveEnabled = True
        Me.EditButtonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.EditButtonBar1.HelpURL = Nothing
        Me.EditButtonBar1.Location = New System.Drawing.Point(0, 0)
        Me.EditButtonBar1.Name = "EditButtonBar1"
        Me.EditButtonBar1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.EditButtonBar1.Size = New System.Drawing.Size(520, 28)
        Me.EditButtonBar1.TabIndex = 2
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.BxParallelParentField = Nothing
        Me.lblErrorMessage.BxPreviousField = Nothing
        Me.lblErrorMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMessage.Location = New System.Drawing.Point(0, 28)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(520, 353)
        Me.lblErrorMessage.TabIndex = 3
        Me.lblErrorMessage.Text = "Pick from the list an Item to be viewed"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSimpleContainer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 381)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.Controls.Add(Me.panDataView)
        Me.Controls.Add(Me.EditButtonBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSimpleContainer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
