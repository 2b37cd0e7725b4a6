Partial Class UDTransferFunctionView

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GridControl1 As NorroRio.GridControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GridControl1 = New NorroRio.GridControl
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.BackColor = System.Drawing.SystemColors.Control
        Me.GridControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GridControl1.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.GridControl1.CaptionHeight = 16
        Me.GridControl1.CurrentRowCount = 0
        Me.GridControl1.EditingEnabled = False
        Me.GridControl1.Location = New System.Drawing.Point(12, 16)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Padding = New System.Windows.Forms.Padding(1)
        Me.GridControl1.Size = New System.Drawing.Size(592, 216)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.WorkSpaceColor = System.Drawing.Color.WhiteSmoke
        '
        'UDTransferFunctionView
        '
        Me.BxCaption = "User Defined Transfer Function"
        Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Highlighted
        Me.BxShowCaption = True
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "UDTransferFunctionView"
        Me.Padding = New System.Windows.Forms.Padding(12, 48, 4, 32)
        Me.Size = New System.Drawing.Size(608, 240)
        Me.ResumeLayout(False)

    End Sub

End Class
