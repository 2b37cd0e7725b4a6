Partial Class CalPointsView
    Inherits RenmeNia.DtViewBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GridControl1 As NorroRio.GridControl
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalPointsView))
        Me.GridControl1 = New NorroRio.GridControl()
        Me.cboPoints = New RenmeNia.DtComboBox()
        Me.chkOutput = New RenmeNia.DtCheckBox()
        Me.lblOutputPoints = New JalriZo.Label()
        Me.chkFixed = New RenmeNia.DtCheckBox()
        Me.lblFixedPoints = New JalriZo.Label()
        Me.picEccentricity = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.picEccentricity, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.GridControl1.Location = New System.Drawing.Point(12, 56)
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Padding = New System.Windows.Forms.Padding(1)
        Me.GridControl1.Size = New System.Drawing.Size(592, 176)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.WorkSpaceColor = System.Drawing.Color.WhiteSmoke
        '
        'cboPoints
        '
        Me.cboPoints.BackColor = System.Drawing.SystemColors.Window
        Me.cboPoints.BxEditable = False
        Me.cboPoints.BxFieldId = ""
        Me.cboPoints.BxImportant = True
        Me.cboPoints.BxItemAddNew = False
        Me.cboPoints.BxItemInFilterMode = False
        Me.cboPoints.BxItemNothing = False
        Me.cboPoints.BxLabelField = Nothing
        Me.cboPoints.BxListSource = Nothing
        Me.cboPoints.BxParallelField = Me.chkOutput
        Me.cboPoints.BxParallelParentField = Nothing
        Me.cboPoints.BxPreviousField = Nothing
        Me.cboPoints.BxTableId = ""
        Me.cboPoints.BxUserHidable = False
        Me.cboPoints.DiscardUpdate = False
        Me.cboPoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPoints.Enabled = False
        Me.cboPoints.Location = New System.Drawing.Point(12, 24)
        Me.cboPoints.MaxDropDownItems = 9
        Me.cboPoints.Name = "cboPoints"
        Me.cboPoints.Size = New System.Drawing.Size(184, 21)
        Me.cboPoints.TabIndex = 0
        '
        'chkOutput
        '
        Me.chkOutput.BxFieldId = "OUTPUTPOINTS"
        Me.chkOutput.BxImportant = False
        Me.chkOutput.BxLabelField = Me.lblOutputPoints
        Me.chkOutput.BxParallelField = Me.chkFixed
        Me.chkOutput.BxParallelParentField = Me.cboPoints
        Me.chkOutput.BxPreviousField = Nothing
        Me.chkOutput.BxTableId = "CALPROCEDURE"
        Me.chkOutput.BxUserHidable = False
        Me.chkOutput.Enabled = False
        Me.chkOutput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkOutput.Location = New System.Drawing.Point(208, 24)
        Me.chkOutput.Name = "chkOutput"
        Me.chkOutput.Size = New System.Drawing.Size(24, 21)
        Me.chkOutput.TabIndex = 1
        '
        'lblOutputPoints
        '
        Me.lblOutputPoints.AutoEllipsis = True
        Me.lblOutputPoints.BxParallelParentField = Me.chkOutput
        Me.lblOutputPoints.BxPreviousField = Nothing
        Me.lblOutputPoints.Location = New System.Drawing.Point(228, 24)
        Me.lblOutputPoints.Name = "lblOutputPoints"
        Me.lblOutputPoints.Size = New System.Drawing.Size(176, 21)
        Me.lblOutputPoints.TabIndex = 2
        Me.lblOutputPoints.Text = "Output Points"
        Me.lblOutputPoints.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFixed
        '
        Me.chkFixed.BxFieldId = ""
        Me.chkFixed.BxImportant = False
        Me.chkFixed.BxLabelField = Me.lblFixedPoints
        Me.chkFixed.BxParallelField = Nothing
        Me.chkFixed.BxParallelParentField = Me.chkOutput
        Me.chkFixed.BxPreviousField = Nothing
        Me.chkFixed.BxTableId = ""
        Me.chkFixed.BxUserHidable = False
        Me.chkFixed.Enabled = False
        Me.chkFixed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFixed.Location = New System.Drawing.Point(408, 24)
        Me.chkFixed.Name = "chkFixed"
        Me.chkFixed.Size = New System.Drawing.Size(24, 21)
        Me.chkFixed.TabIndex = 3
        '
        'lblFixedPoints
        '
        Me.lblFixedPoints.AutoEllipsis = True
        Me.lblFixedPoints.BxParallelParentField = Me.chkFixed
        Me.lblFixedPoints.BxPreviousField = Nothing
        Me.lblFixedPoints.Location = New System.Drawing.Point(428, 24)
        Me.lblFixedPoints.Name = "lblFixedPoints"
        Me.lblFixedPoints.Size = New System.Drawing.Size(176, 21)
        Me.lblFixedPoints.TabIndex = 4
        Me.lblFixedPoints.Text = "Fixed Points"
        Me.lblFixedPoints.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picEccentricity
        '
        Me.picEccentricity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picEccentricity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picEccentricity.Location = New System.Drawing.Point(427, 56)
        Me.picEccentricity.Name = "picEccentricity"
        Me.picEccentricity.Size = New System.Drawing.Size(176, 176)
        Me.picEccentricity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picEccentricity.TabIndex = 5
        Me.picEccentricity.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Triangle_3_CalProc_256.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Triangle_4_CalProc_256.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Square-Circle_5_CalProc_256.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Rectangle_8_CalProc_256.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Two_Squares_10_CalProc_256.bmp")
        '
        'CalPointsView
        '
        Me.BxCaption = "Calibration Points"
        Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.SeparateRow
        Me.BxShowCaption = True
        Me.Controls.Add(Me.lblFixedPoints)
        Me.Controls.Add(Me.picEccentricity)
        Me.Controls.Add(Me.lblOutputPoints)
        Me.Controls.Add(Me.chkFixed)
        Me.Controls.Add(Me.chkOutput)
        Me.Controls.Add(Me.cboPoints)
        Me.Controls.Add(Me.GridControl1)
        Me.Name = "CalPointsView"
        Me.Padding = New System.Windows.Forms.Padding(12, 48, 4, 32)
        Me.Size = New System.Drawing.Size(608, 240)
        CType(Me.picEccentricity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboPoints As RenmeNia.DtComboBox
    Friend WithEvents chkOutput As RenmeNia.DtCheckBox
    Friend WithEvents chkFixed As RenmeNia.DtCheckBox
    Friend WithEvents lblOutputPoints As JalriZo.Label
    Friend WithEvents picEccentricity As PictureBox
    Friend WithEvents lblFixedPoints As JalriZo.Label
    Private WithEvents ImageList1 As ImageList
End Class
