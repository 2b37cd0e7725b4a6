Namespace DataForm
Partial Class HistoryView
    Inherits RenmeNia.DtViewBase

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
    Private components As System.ComponentModel.Container   'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents HistoryTrendData1 As BrideLia.DataAware.HistoryTrendData
    Friend WithEvents ResultSummaryUI1 As SytaFen.ResultSummaryUI
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents BxChartControl2 As BxChartControlLibrary.BxChartControl
    Protected WithEvents BxChartControl1 As BxChartControlLibrary.BxChartControl
    Friend WithEvents gridControl1 As NorroRio.GridControl
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Protected WithEvents BxChartControl3 As BxChartControlLibrary.BxChartControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.HistoryTrendData1 = New BrideLia.DataAware.HistoryTrendData
        Me.ResultSummaryUI1 = New SytaFen.ResultSummaryUI
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.BxChartControl3 = New BxChartControlLibrary.BxChartControl
        Me.lblNote = New System.Windows.Forms.Label
        Me.gridControl1 = New NorroRio.GridControl
        Me.BxChartControl2 = New BxChartControlLibrary.BxChartControl
        Me.BxChartControl1 = New BxChartControlLibrary.BxChartControl
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HistoryTrendData1
        '
        Me.HistoryTrendData1.RenleRo = Nothing
        Me.HistoryTrendData1.FuncObj = Nothing
        Me.HistoryTrendData1.Session = Nothing
        Me.HistoryTrendData1.SourceDataChangedTimeStamp = New Date(2004, 12, 1, 10, 45, 24, 937)
        '
        'ResultSummaryUI1
        '
        Me.ResultSummaryUI1.BackColor = System.Drawing.SystemColors.Window
        Me.ResultSummaryUI1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ResultSummaryUI1.Location = New System.Drawing.Point(0, 0)
        Me.ResultSummaryUI1.Name = "ResultSummaryUI1"
        Me.ResultSummaryUI1.Size = New System.Drawing.Size(812, 152)
        Me.ResultSummaryUI1.TabIndex = 45
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 152)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(812, 3)
        Me.Splitter1.TabIndex = 46
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.BxChartControl3)
        Me.Panel1.Controls.Add(Me.lblNote)
        Me.Panel1.Controls.Add(Me.gridControl1)
        Me.Panel1.Controls.Add(Me.BxChartControl2)
        Me.Panel1.Controls.Add(Me.BxChartControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 116)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(812, 1020)
        Me.Panel1.TabIndex = 47
        '
        'BxChartControl3
        '
        Me.BxChartControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BxChartControl3.BottomAutomaticMinMax = True
        Me.BxChartControl3.BottomAxisLabel = "Calibration Date"
        Me.BxChartControl3.BottomAxisLabelRotation = 0
        Me.BxChartControl3.BottomAxisVisible = True
        Me.BxChartControl3.BottomBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl3.BottomFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.BottomForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl3.BottomFormatString = "hh:mm:ss" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dd.MM.yyyy"
        Me.BxChartControl3.BottomGridCount = 7
        Me.BxChartControl3.BottomGridLinesVisible = True
        Me.BxChartControl3.BottomGridPenColor = System.Drawing.Color.DarkGray
        Me.BxChartControl3.BottomGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash
        Me.BxChartControl3.BottomGridPenWidth = 1.0!
        Me.BxChartControl3.BottomLabelColor = System.Drawing.Color.Black
        Me.BxChartControl3.BottomLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl3.BottomLabelVisible = True
        Me.BxChartControl3.BottomMaximumValue = 1.0R
        Me.BxChartControl3.BottomMinimumValue = 0.0R
        Me.BxChartControl3.BottomRotateGridLabels = 0
        Me.BxChartControl3.BottomTimeDateAxis = True
        Me.BxChartControl3.BottomZeroLineWidthIncrease = 0.0!
        Me.BxChartControl3.ChartBackColor = System.Drawing.Color.White
        Me.BxChartControl3.HeaderColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl3.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.HeaderText = "Header text"
        Me.BxChartControl3.HeaderVisible = False
        Me.BxChartControl3.LeftAutomaticMinMax = True
        Me.BxChartControl3.LeftAxisLabel = "Error"
        Me.BxChartControl3.LeftAxisLabelRotation = 270
        Me.BxChartControl3.LeftAxisVisible = True
        Me.BxChartControl3.LeftBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl3.LeftFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.LeftForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl3.LeftFormatString = "0.00"
        Me.BxChartControl3.LeftGridCount = 7
        Me.BxChartControl3.LeftGridLinesVisible = True
        Me.BxChartControl3.LeftGridPenColor = System.Drawing.Color.Gray
        Me.BxChartControl3.LeftGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash
        Me.BxChartControl3.LeftGridPenWidth = 1.0!
        Me.BxChartControl3.LeftLabelColor = System.Drawing.Color.Black
        Me.BxChartControl3.LeftLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.LeftLabelVisible = True
        Me.BxChartControl3.LeftMaximumValue = 1.0R
        Me.BxChartControl3.LeftMinimumValue = 0.0R
        Me.BxChartControl3.LeftRotateGridLabels = 0
        Me.BxChartControl3.LeftTimeDateAxis = False
        Me.BxChartControl3.LeftZeroLineWidthIncrease = 1.0!
        Me.BxChartControl3.LegendBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl3.LegendFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.LegendFontColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl3.LegendType = BxChartControlLibrary.Legend_Type.LegendBoth
        Me.BxChartControl3.LegendVisible = True
        Me.BxChartControl3.Location = New System.Drawing.Point(16, 496)
        Me.BxChartControl3.Name = "BxChartControl3"
        Me.BxChartControl3.RightAutomaticMinMax = True
        Me.BxChartControl3.RightAxisLabel = "Axis label"
        Me.BxChartControl3.RightAxisLabelRotation = 270
        Me.BxChartControl3.RightAxisVisible = True
        Me.BxChartControl3.RightBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl3.RightFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.RightForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl3.RightFormatString = "0.00"
        Me.BxChartControl3.RightGridCount = 7
        Me.BxChartControl3.RightGridLinesVisible = True
        Me.BxChartControl3.RightGridPenColor = System.Drawing.Color.Black
        Me.BxChartControl3.RightGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid
        Me.BxChartControl3.RightGridPenWidth = 1.0!
        Me.BxChartControl3.RightLabelColor = System.Drawing.Color.Black
        Me.BxChartControl3.RightLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl3.RightLabelVisible = True
        Me.BxChartControl3.RightMaximumValue = 1.0R
        Me.BxChartControl3.RightMinimumValue = 0.0R
        Me.BxChartControl3.RightRotateGridLabels = 0
        Me.BxChartControl3.RightTimeDateAxis = False
        Me.BxChartControl3.RightZeroLineWidthIncrease = 1.0!
        Me.BxChartControl3.ShowEditorForms = False
        Me.BxChartControl3.Size = New System.Drawing.Size(792, 232)
        Me.BxChartControl3.TabIndex = 8
        Me.BxChartControl3.TopAutomaticMinMax = True
        Me.BxChartControl3.TopAxisLabel = "Axis label"
        Me.BxChartControl3.TopAxisLabelRotation = 0
        Me.BxChartControl3.TopAxisVisible = True
        Me.BxChartControl3.TopBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl3.TopFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl3.TopForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl3.TopFormatString = "0.00"
        Me.BxChartControl3.TopGridCount = 7
        Me.BxChartControl3.TopGridLinesVisible = True
        Me.BxChartControl3.TopGridPenColor = System.Drawing.Color.Black
        Me.BxChartControl3.TopGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid
        Me.BxChartControl3.TopGridPenWidth = 1.0!
        Me.BxChartControl3.TopLabelColor = System.Drawing.Color.Black
        Me.BxChartControl3.TopLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl3.TopLabelVisible = True
        Me.BxChartControl3.TopMaximumValue = 1.0R
        Me.BxChartControl3.TopMinimumValue = 0.0R
        Me.BxChartControl3.TopRotateGridLabels = 0
        Me.BxChartControl3.TopTimeDateAxis = False
        Me.BxChartControl3.TopZeroLineWidthIncrease = 0.0!
        '
        'lblNote
        '
        Me.lblNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNote.Location = New System.Drawing.Point(8, 884)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(796, 28)
        Me.lblNote.TabIndex = 7
        Me.lblNote.Text = "Label1"
        '
        'gridControl1
        '
        Me.gridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridControl1.BackColor = System.Drawing.SystemColors.Control
        Me.gridControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.gridControl1.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.gridControl1.CaptionHeight = 30
        Me.gridControl1.CurrentRowCount = 0
        Me.gridControl1.Location = New System.Drawing.Point(10, 742)
        Me.gridControl1.Name = "gridControl1"
        Me.gridControl1.Padding = New System.Windows.Forms.Padding(1)
        Me.gridControl1.Size = New System.Drawing.Size(792, 136)
        Me.gridControl1.TabIndex = 6
        Me.gridControl1.WorkSpaceColor = System.Drawing.Color.WhiteSmoke
        '
        'BxChartControl2
        '
        Me.BxChartControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BxChartControl2.BottomAutomaticMinMax = True
        Me.BxChartControl2.BottomAxisLabel = "Calibration Date"
        Me.BxChartControl2.BottomAxisLabelRotation = 0
        Me.BxChartControl2.BottomAxisVisible = True
        Me.BxChartControl2.BottomBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl2.BottomFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.BottomForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl2.BottomFormatString = "hh:mm:ss" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dd.MM.yyyy"
        Me.BxChartControl2.BottomGridCount = 6
        Me.BxChartControl2.BottomGridLinesVisible = True
        Me.BxChartControl2.BottomGridPenColor = System.Drawing.Color.DarkGray
        Me.BxChartControl2.BottomGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash
        Me.BxChartControl2.BottomGridPenWidth = 1.0!
        Me.BxChartControl2.BottomLabelColor = System.Drawing.Color.Black
        Me.BxChartControl2.BottomLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl2.BottomLabelVisible = True
        Me.BxChartControl2.BottomMaximumValue = 1.0R
        Me.BxChartControl2.BottomMinimumValue = 0.0R
        Me.BxChartControl2.BottomRotateGridLabels = 0
        Me.BxChartControl2.BottomTimeDateAxis = True
        Me.BxChartControl2.BottomZeroLineWidthIncrease = 0.0!
        Me.BxChartControl2.ChartBackColor = System.Drawing.Color.White
        Me.BxChartControl2.HeaderColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl2.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.HeaderText = "Header text"
        Me.BxChartControl2.HeaderVisible = False
        Me.BxChartControl2.LeftAutomaticMinMax = True
        Me.BxChartControl2.LeftAxisLabel = "Error"
        Me.BxChartControl2.LeftAxisLabelRotation = 270
        Me.BxChartControl2.LeftAxisVisible = True
        Me.BxChartControl2.LeftBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl2.LeftFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.LeftForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl2.LeftFormatString = "0.00"
        Me.BxChartControl2.LeftGridCount = 5
        Me.BxChartControl2.LeftGridLinesVisible = True
        Me.BxChartControl2.LeftGridPenColor = System.Drawing.Color.Gray
        Me.BxChartControl2.LeftGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash
        Me.BxChartControl2.LeftGridPenWidth = 1.0!
        Me.BxChartControl2.LeftLabelColor = System.Drawing.Color.Black
        Me.BxChartControl2.LeftLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.LeftLabelVisible = True
        Me.BxChartControl2.LeftMaximumValue = 1.0R
        Me.BxChartControl2.LeftMinimumValue = 0.0R
        Me.BxChartControl2.LeftRotateGridLabels = 0
        Me.BxChartControl2.LeftTimeDateAxis = False
        Me.BxChartControl2.LeftZeroLineWidthIncrease = 1.0!
        Me.BxChartControl2.LegendBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl2.LegendFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.LegendFontColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl2.LegendType = BxChartControlLibrary.Legend_Type.LegendBoth
        Me.BxChartControl2.LegendVisible = True
        Me.BxChartControl2.Location = New System.Drawing.Point(10, 256)
        Me.BxChartControl2.Name = "BxChartControl2"
        Me.BxChartControl2.RightAutomaticMinMax = True
        Me.BxChartControl2.RightAxisLabel = "Axis label"
        Me.BxChartControl2.RightAxisLabelRotation = 270
        Me.BxChartControl2.RightAxisVisible = True
        Me.BxChartControl2.RightBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl2.RightFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.RightForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl2.RightFormatString = "0.00"
        Me.BxChartControl2.RightGridCount = 5
        Me.BxChartControl2.RightGridLinesVisible = True
        Me.BxChartControl2.RightGridPenColor = System.Drawing.Color.Black
        Me.BxChartControl2.RightGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid
        Me.BxChartControl2.RightGridPenWidth = 1.0!
        Me.BxChartControl2.RightLabelColor = System.Drawing.Color.Black
        Me.BxChartControl2.RightLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl2.RightLabelVisible = True
        Me.BxChartControl2.RightMaximumValue = 1.0R
        Me.BxChartControl2.RightMinimumValue = 0.0R
        Me.BxChartControl2.RightRotateGridLabels = 0
        Me.BxChartControl2.RightTimeDateAxis = False
        Me.BxChartControl2.RightZeroLineWidthIncrease = 1.0!
        Me.BxChartControl2.ShowEditorForms = False
        Me.BxChartControl2.Size = New System.Drawing.Size(792, 232)
        Me.BxChartControl2.TabIndex = 5
        Me.BxChartControl2.TopAutomaticMinMax = True
        Me.BxChartControl2.TopAxisLabel = "Axis label"
        Me.BxChartControl2.TopAxisLabelRotation = 0
        Me.BxChartControl2.TopAxisVisible = True
        Me.BxChartControl2.TopBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl2.TopFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl2.TopForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl2.TopFormatString = "0.00"
        Me.BxChartControl2.TopGridCount = 7
        Me.BxChartControl2.TopGridLinesVisible = True
        Me.BxChartControl2.TopGridPenColor = System.Drawing.Color.Black
        Me.BxChartControl2.TopGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid
        Me.BxChartControl2.TopGridPenWidth = 1.0!
        Me.BxChartControl2.TopLabelColor = System.Drawing.Color.Black
        Me.BxChartControl2.TopLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl2.TopLabelVisible = True
        Me.BxChartControl2.TopMaximumValue = 1.0R
        Me.BxChartControl2.TopMinimumValue = 0.0R
        Me.BxChartControl2.TopRotateGridLabels = 0
        Me.BxChartControl2.TopTimeDateAxis = False
        Me.BxChartControl2.TopZeroLineWidthIncrease = 0.0!
        '
        'BxChartControl1
        '
        Me.BxChartControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BxChartControl1.BottomAutomaticMinMax = True
        Me.BxChartControl1.BottomAxisLabel = "Calibration Date"
        Me.BxChartControl1.BottomAxisLabelRotation = 0
        Me.BxChartControl1.BottomAxisVisible = True
        Me.BxChartControl1.BottomBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl1.BottomFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.BottomForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl1.BottomFormatString = "hh:mm:ss" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dd.MM.yyyy"
        Me.BxChartControl1.BottomGridCount = 6
        Me.BxChartControl1.BottomGridLinesVisible = True
        Me.BxChartControl1.BottomGridPenColor = System.Drawing.Color.DarkGray
        Me.BxChartControl1.BottomGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash
        Me.BxChartControl1.BottomGridPenWidth = 1.0!
        Me.BxChartControl1.BottomLabelColor = System.Drawing.Color.Black
        Me.BxChartControl1.BottomLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl1.BottomLabelVisible = True
        Me.BxChartControl1.BottomMaximumValue = 1.0R
        Me.BxChartControl1.BottomMinimumValue = 0.0R
        Me.BxChartControl1.BottomRotateGridLabels = 0
        Me.BxChartControl1.BottomTimeDateAxis = True
        Me.BxChartControl1.BottomZeroLineWidthIncrease = 0.0!
        Me.BxChartControl1.ChartBackColor = System.Drawing.Color.White
        Me.BxChartControl1.HeaderColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl1.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.HeaderText = "Header text"
        Me.BxChartControl1.HeaderVisible = False
        Me.BxChartControl1.LeftAutomaticMinMax = True
        Me.BxChartControl1.LeftAxisLabel = "Error"
        Me.BxChartControl1.LeftAxisLabelRotation = 270
        Me.BxChartControl1.LeftAxisVisible = True
        Me.BxChartControl1.LeftBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl1.LeftFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.LeftForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl1.LeftFormatString = "0.00"
        Me.BxChartControl1.LeftGridCount = 5
        Me.BxChartControl1.LeftGridLinesVisible = True
        Me.BxChartControl1.LeftGridPenColor = System.Drawing.Color.Gray
        Me.BxChartControl1.LeftGridPenDash = System.Drawing.Drawing2D.DashStyle.Dash
        Me.BxChartControl1.LeftGridPenWidth = 1.0!
        Me.BxChartControl1.LeftLabelColor = System.Drawing.Color.Black
        Me.BxChartControl1.LeftLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.LeftLabelVisible = True
        Me.BxChartControl1.LeftMaximumValue = 1.0R
        Me.BxChartControl1.LeftMinimumValue = 0.0R
        Me.BxChartControl1.LeftRotateGridLabels = 0
        Me.BxChartControl1.LeftTimeDateAxis = False
        Me.BxChartControl1.LeftZeroLineWidthIncrease = 1.0!
        Me.BxChartControl1.LegendBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl1.LegendFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.LegendFontColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl1.LegendType = BxChartControlLibrary.Legend_Type.LegendBoth
        Me.BxChartControl1.LegendVisible = True
        Me.BxChartControl1.Location = New System.Drawing.Point(10, 10)
        Me.BxChartControl1.Name = "BxChartControl1"
        Me.BxChartControl1.RightAutomaticMinMax = True
        Me.BxChartControl1.RightAxisLabel = "Axis label"
        Me.BxChartControl1.RightAxisLabelRotation = 270
        Me.BxChartControl1.RightAxisVisible = True
        Me.BxChartControl1.RightBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl1.RightFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.RightForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl1.RightFormatString = "0.00"
        Me.BxChartControl1.RightGridCount = 5
        Me.BxChartControl1.RightGridLinesVisible = True
        Me.BxChartControl1.RightGridPenColor = System.Drawing.Color.Black
        Me.BxChartControl1.RightGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid
        Me.BxChartControl1.RightGridPenWidth = 1.0!
        Me.BxChartControl1.RightLabelColor = System.Drawing.Color.Black
        Me.BxChartControl1.RightLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl1.RightLabelVisible = True
        Me.BxChartControl1.RightMaximumValue = 1.0R
        Me.BxChartControl1.RightMinimumValue = 0.0R
        Me.BxChartControl1.RightRotateGridLabels = 0
        Me.BxChartControl1.RightTimeDateAxis = False
        Me.BxChartControl1.RightZeroLineWidthIncrease = 1.0!
        Me.BxChartControl1.ShowEditorForms = False
        Me.BxChartControl1.Size = New System.Drawing.Size(792, 232)
        Me.BxChartControl1.TabIndex = 4
        Me.BxChartControl1.TopAutomaticMinMax = True
        Me.BxChartControl1.TopAxisLabel = "Axis label"
        Me.BxChartControl1.TopAxisLabelRotation = 0
        Me.BxChartControl1.TopAxisVisible = True
        Me.BxChartControl1.TopBackColor = System.Drawing.SystemColors.Window
        Me.BxChartControl1.TopFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BxChartControl1.TopForeColor = System.Drawing.SystemColors.ControlText
        Me.BxChartControl1.TopFormatString = "0.00"
        Me.BxChartControl1.TopGridCount = 7
        Me.BxChartControl1.TopGridLinesVisible = True
        Me.BxChartControl1.TopGridPenColor = System.Drawing.Color.Black
        Me.BxChartControl1.TopGridPenDash = System.Drawing.Drawing2D.DashStyle.Solid
        Me.BxChartControl1.TopGridPenWidth = 1.0!
        Me.BxChartControl1.TopLabelColor = System.Drawing.Color.Black
        Me.BxChartControl1.TopLabelFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.BxChartControl1.TopLabelVisible = True
        Me.BxChartControl1.TopMaximumValue = 1.0R
        Me.BxChartControl1.TopMinimumValue = 0.0R
        Me.BxChartControl1.TopRotateGridLabels = 0
        Me.BxChartControl1.TopTimeDateAxis = False
        Me.BxChartControl1.TopZeroLineWidthIncrease = 0.0!
        '
        'HistoryView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(720, 0)
        Me.BxCaption = "History Trend"
        Me.BxDataSource = Me.HistoryTrendData1
        Me.BxHelpURL = ""
        Me.BxShowCaption = True
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ResultSummaryUI1)
        Me.Name = "HistoryView"
        Me.Size = New System.Drawing.Size(812, 1136)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
