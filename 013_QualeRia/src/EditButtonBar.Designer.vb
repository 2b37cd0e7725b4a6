Partial Class EditButtonBar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditButtonBar))
        Me.ilsToolBarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbutNew = New System.Windows.Forms.ToolBarButton
        Me.tbutDelete = New System.Windows.Forms.ToolBarButton
        Me.tbutPrint = New System.Windows.Forms.ToolBarButton
        Me.tbutSeparator1 = New System.Windows.Forms.ToolBarButton
        Me.tbutEdit = New System.Windows.Forms.ToolBarButton
        Me.tbutCancel = New System.Windows.Forms.ToolBarButton
        Me.tbutSave = New System.Windows.Forms.ToolBarButton
        Me.tbutSeparator2 = New System.Windows.Forms.ToolBarButton
        Me.tbutClose = New System.Windows.Forms.ToolBarButton
        Me.tbutSeparator3 = New System.Windows.Forms.ToolBarButton
        Me.tbutHelp = New System.Windows.Forms.ToolBarButton
        Me.SuspendLayout()
        '
        'ilsToolBarIcons
        '
        Me.ilsToolBarIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilsToolBarIcons.ImageStream = CType(resources.GetObject("ilsToolBarIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsToolBarIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbutNew, Me.tbutDelete, Me.tbutPrint, Me.tbutSeparator1, Me.tbutEdit, Me.tbutCancel, Me.tbutSave, Me.tbutSeparator2, Me.tbutClose, Me.tbutSeparator3, Me.tbutHelp})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(24, 22)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ilsToolBarIcons
        Me.ToolBar1.Location = New System.Drawing.Point(0, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(496, 28)
        Me.ToolBar1.TabIndex = 0
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbutNew
        '
        Me.tbutNew.ImageIndex = 0
        Me.tbutNew.Text = "New"
        '
        'tbutDelete
        '
        Me.tbutDelete.ImageIndex = 1
        Me.tbutDelete.Text = "Delete"
        '
        'tbutPrint
        '
        Me.tbutPrint.ImageIndex = 2
        Me.tbutPrint.Text = "Print"
        Me.tbutPrint.Visible = False
        '
        'tbutSeparator1
        '
        Me.tbutSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutEdit
        '
        Me.tbutEdit.ImageIndex = 3
        Me.tbutEdit.Text = "Edit"
        '
        'tbutCancel
        '
        Me.tbutCancel.ImageIndex = 4
        Me.tbutCancel.Text = "Cancel"
        '
        'tbutSave
        '
        Me.tbutSave.ImageIndex = 5
        Me.tbutSave.Text = "Save"
        '
        'tbutSeparator2
        '
        Me.tbutSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutClose
        '
        Me.tbutClose.ImageIndex = 6
        Me.tbutClose.Text = "Close"
        '
        'tbutSeparator3
        '
        Me.tbutSeparator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbutHelp
        '
        Me.tbutHelp.ImageIndex = 7
        Me.tbutHelp.Text = "Help"
        '
        'EditButtonBar
        '
        Me.Controls.Add(Me.ToolBar1)
        Me.DockPadding.Bottom = 2
        Me.DockPadding.Top = 1
        Me.Name = "EditButtonBar"
        Me.Size = New System.Drawing.Size(496, 24)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ilsToolBarIcons As System.Windows.Forms.ImageList
    Protected WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Protected WithEvents tbutNew As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutDelete As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutPrint As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutEdit As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutCancel As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutSave As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutSeparator1 As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutSeparator2 As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutSeparator3 As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutHelp As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbutClose As System.Windows.Forms.ToolBarButton

End Class
