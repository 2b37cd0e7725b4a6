Partial Class CalPointsGenerator

    Inherits RenmeNia.DtViewBase

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form.
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblPoints = New JalriZo.Label()
        Me.lblUp = New JalriZo.Label()
        Me.nbrPoints = New System.Windows.Forms.NumericUpDown()
        Me.lblDown = New JalriZo.Label()
        Me.lblDistribution = New System.Windows.Forms.Label()
        Me.nbrRunsUp = New System.Windows.Forms.NumericUpDown()
        Me.nbrRunsDwn = New System.Windows.Forms.NumericUpDown()
        Me.cboCalnPntsDistr = New System.Windows.Forms.ComboBox()
        Me.chkDown = New JalriZo.CheckBox()
        CType(Me.nbrPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nbrRunsUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nbrRunsDwn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPoints
        '
        Me.lblPoints.AutoEllipsis = True
        Me.lblPoints.BxParallelParentField = Nothing
        Me.lblPoints.BxPreviousField = Nothing
        Me.lblPoints.Location = New System.Drawing.Point(8, 32)
        Me.lblPoints.Name = "lblPoints"
        Me.lblPoints.Size = New System.Drawing.Size(230, 21)
        Me.lblPoints.TabIndex = 0
        Me.lblPoints.Text = "Number of points"
        '
        'lblUp
        '
        Me.lblUp.AutoEllipsis = True
        Me.lblUp.BxParallelParentField = Nothing
        Me.lblUp.BxPreviousField = Nothing
        Me.lblUp.Location = New System.Drawing.Point(8, 56)
        Me.lblUp.Name = "lblUp"
        Me.lblUp.Size = New System.Drawing.Size(230, 21)
        Me.lblUp.TabIndex = 2
        Me.lblUp.Text = "Up"
        '
        'nbrPoints
        '
        Me.nbrPoints.BackColor = System.Drawing.SystemColors.Window
        Me.nbrPoints.Location = New System.Drawing.Point(244, 28)
        Me.nbrPoints.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nbrPoints.Name = "nbrPoints"
        Me.nbrPoints.Size = New System.Drawing.Size(56, 20)
        Me.nbrPoints.TabIndex = 1
        Me.nbrPoints.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblDown
        '
        Me.lblDown.AutoEllipsis = True
        Me.lblDown.BxParallelParentField = Nothing
        Me.lblDown.BxPreviousField = Nothing
        Me.lblDown.Location = New System.Drawing.Point(8, 80)
        Me.lblDown.Name = "lblDown"
        Me.lblDown.Size = New System.Drawing.Size(230, 21)
        Me.lblDown.TabIndex = 4
        Me.lblDown.Text = "Down"
        '
        'lblDistribution
        '
        Me.lblDistribution.Location = New System.Drawing.Point(8, 104)
        Me.lblDistribution.Name = "lblDistribution"
        Me.lblDistribution.Size = New System.Drawing.Size(112, 21)
        Me.lblDistribution.TabIndex = 6
        Me.lblDistribution.Text = "Distribution"
        Me.lblDistribution.Visible = False
        '
        'nbrRunsUp
        '
        Me.nbrRunsUp.Location = New System.Drawing.Point(244, 52)
        Me.nbrRunsUp.Name = "nbrRunsUp"
        Me.nbrRunsUp.ReadOnly = True
        Me.nbrRunsUp.Size = New System.Drawing.Size(56, 20)
        Me.nbrRunsUp.TabIndex = 3
        Me.nbrRunsUp.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nbrRunsDwn
        '
        Me.nbrRunsDwn.Location = New System.Drawing.Point(244, 76)
        Me.nbrRunsDwn.Name = "nbrRunsDwn"
        Me.nbrRunsDwn.ReadOnly = True
        Me.nbrRunsDwn.Size = New System.Drawing.Size(56, 20)
        Me.nbrRunsDwn.TabIndex = 5
        Me.nbrRunsDwn.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboCalnPntsDistr
        '
        Me.cboCalnPntsDistr.Location = New System.Drawing.Point(220, 96)
        Me.cboCalnPntsDistr.Name = "cboCalnPntsDistr"
        Me.cboCalnPntsDistr.Size = New System.Drawing.Size(80, 21)
        Me.cboCalnPntsDistr.TabIndex = 7
        Me.cboCalnPntsDistr.Text = "ComboBox1"
        Me.cboCalnPntsDistr.Visible = False
        '
        'chkDown
        '
        Me.chkDown.AutoEllipsis = True
        Me.chkDown.Location = New System.Drawing.Point(8, 104)
        Me.chkDown.Name = "chkDown"
        Me.chkDown.Size = New System.Drawing.Size(292, 21)
        Me.chkDown.TabIndex = 8
        Me.chkDown.Text = "Start with down points"
        '
        'CalPointsGenerator
        '
        Me.BxCaption = "Generate calibration points"
        Me.BxShowCaption = True
        Me.Controls.Add(Me.chkDown)
        Me.Controls.Add(Me.cboCalnPntsDistr)
        Me.Controls.Add(Me.nbrRunsDwn)
        Me.Controls.Add(Me.nbrRunsUp)
        Me.Controls.Add(Me.lblDistribution)
        Me.Controls.Add(Me.lblDown)
        Me.Controls.Add(Me.nbrPoints)
        Me.Controls.Add(Me.lblUp)
        Me.Controls.Add(Me.lblPoints)
        Me.Name = "CalPointsGenerator"
        Me.Size = New System.Drawing.Size(308, 128)
        CType(Me.nbrPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nbrRunsUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nbrRunsDwn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nbrPoints As System.Windows.Forms.NumericUpDown
    Friend WithEvents nbrRunsUp As System.Windows.Forms.NumericUpDown
    Friend WithEvents nbrRunsDwn As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboCalnPntsDistr As System.Windows.Forms.ComboBox
    Friend WithEvents lblPoints As JalriZo.Label
    Friend WithEvents lblUp As JalriZo.Label
    Friend WithEvents lblDown As JalriZo.Label
    Friend WithEvents lblDistribution As System.Windows.Forms.Label
    Friend WithEvents chkDown As JalriZo.CheckBox
End Class
