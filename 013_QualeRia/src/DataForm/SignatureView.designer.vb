Namespace DataForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignatureView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            Me.SignatureList1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents SignatureList1 As BrideLia.DataAware.SignatureList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents butSign As System.Windows.Forms.Button
    Friend WithEvents SignatureEllaLinListView As SigEllaLinListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuOpen As System.Windows.Forms.ContextMenu
    Friend WithEvents Open As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.butSign = New System.Windows.Forms.Button
        Me.SignatureList1 = New BrideLia.DataAware.SignatureList
        Me.SignatureEllaLinListView = New QualeRia.DataForm.SigEllaLinListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.mnuOpen = New System.Windows.Forms.ContextMenu
        Me.Open = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'butSign
        '
        Me.butSign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSign.AutoEllipsis = True
        Me.butSign.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butSign.Location = New System.Drawing.Point(512, 20)
        Me.butSign.Name = "butSign"
        Me.butSign.Size = New System.Drawing.Size(88, 23)
        Me.butSign.TabIndex = 1
        Me.butSign.Text = "Sign..."
        '
        'SignatureList1
        '
        Me.SignatureList1.dbCode = 0
        Me.SignatureList1.Session = Nothing
        Me.SignatureList1.SignatureParent = ValleRo.BxConst.QSignatureTargets.SignOther
        Me.SignatureList1.SourceDataChangedTimeStamp = New Date(2009, 9, 10, 8, 59, 5, 552)
        '
        'SignatureEllaLinListView
        '
        Me.SignatureEllaLinListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SignatureEllaLinListView.BxListSource = Me.SignatureList1
        Me.SignatureEllaLinListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.SignatureEllaLinListView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SignatureEllaLinListView.GridLines = True
        Me.SignatureEllaLinListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.SignatureEllaLinListView.HoverSelection = True
        Me.SignatureEllaLinListView.Location = New System.Drawing.Point(8, 18)
        Me.SignatureEllaLinListView.Name = "SignatureEllaLinListView"
        Me.SignatureEllaLinListView.Size = New System.Drawing.Size(500, 94)
        Me.SignatureEllaLinListView.TabIndex = 0
        Me.SignatureEllaLinListView.UseCompatibleStateImageBehavior = False
        Me.SignatureEllaLinListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "AT"
        Me.ColumnHeader1.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Version"
        Me.ColumnHeader2.Width = 50
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Status"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Approved"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 65
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Time"
        Me.ColumnHeader5.Width = 130
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "ID"
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Name"
        Me.ColumnHeader7.Width = 160
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Title"
        Me.ColumnHeader8.Width = 200
        '
        'mnuOpen
        '
        Me.mnuOpen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Open})
        '
        'Open
        '
        Me.Open.Index = 0
        Me.Open.Text = "Open..."
        '
        'SignatureView
        '
        Me.BxCaption = "Signatures"
        Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.Frame
        Me.BxShowCaption = True
        Me.Controls.Add(Me.SignatureEllaLinListView)
        Me.Controls.Add(Me.butSign)
        Me.Name = "SignatureView"
        Me.Size = New System.Drawing.Size(608, 120)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
