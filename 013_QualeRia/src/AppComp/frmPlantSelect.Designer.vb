Namespace AppComp
Partial Class frmPlantSelect
    Inherits System.Windows.Forms.Form

    'Die Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            PlantTreeView1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form Designer benötigt.
    Private components As System.ComponentModel.Container

    Friend WithEvents butOk As JalriZo.Button
    Friend WithEvents butCancel As JalriZo.Button
    Friend WithEvents PlantTreeView1 As BrideLia.DataAware.PlantTreeView
    Friend WithEvents treePlantStruct As NorleRen.Tree.EllaLinTreeView

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.treePlantStruct = New NorleRen.Tree.EllaLinTreeView
        Me.PlantTreeView1 = New BrideLia.DataAware.PlantTreeView
        Me.butCancel = New JalriZo.Button
        Me.butOk = New JalriZo.Button
        Me.SuspendLayout()
        '
        'treePlantStruct
        '
        Me.treePlantStruct.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.treePlantStruct.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.treePlantStruct.BxInitialLevels = 200
        Me.treePlantStruct.BxMaxLevels = 0
        Me.treePlantStruct.BxSelectedCarrierNode = Nothing
        Me.treePlantStruct.BxSelectedObject = Nothing
        Me.treePlantStruct.BxSelectEnabled = True
        Me.treePlantStruct.BxShowTreeViewItemCount = False
        Me.treePlantStruct.BxTreeHandler = Nothing
        Me.treePlantStruct.BxTreeSource = Me.PlantTreeView1
        Me.treePlantStruct.FullRowSelect = True
        Me.treePlantStruct.HideSelection = False
        Me.treePlantStruct.Location = New System.Drawing.Point(0, 0)
        Me.treePlantStruct.Name = "treePlantStruct"
        Me.treePlantStruct.ShowNodeToolTips = True
        Me.treePlantStruct.ShowRootLines = False
        Me.treePlantStruct.Size = New System.Drawing.Size(274, 152)
        Me.treePlantStruct.TabIndex = 0
        '
        'PlantTreeView1
        '
        Me.PlantTreeView1.IncludeCalHistory = False
        Me.PlantTreeView1.OnlyPlantNodes = True
        Me.PlantTreeView1.Session = Nothing
        Me.PlantTreeView1.SourceDataChangedTimeStamp = New Date(2009, 9, 18, 11, 5, 8, 695)
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.AutoEllipsis = True
        Me.butCancel.BxLabelField = Nothing
        Me.butCancel.BxParallelField = Nothing
        Me.butCancel.BxParallelParentField = Nothing
        Me.butCancel.BxPreviousField = Nothing
        Me.butCancel.BxTextSel = JalriZo.GeneralTexts.Cancel
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butCancel.Location = New System.Drawing.Point(192, 156)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(78, 20)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'butOk
        '
        Me.butOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOk.AutoEllipsis = True
        Me.butOk.BxLabelField = Nothing
        Me.butOk.BxParallelField = Nothing
        Me.butOk.BxParallelParentField = Nothing
        Me.butOk.BxPreviousField = Nothing
        Me.butOk.BxTextSel = JalriZo.GeneralTexts.OK
        Me.butOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butOk.Location = New System.Drawing.Point(112, 156)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(74, 20)
        Me.butOk.TabIndex = 1
        Me.butOk.Text = "Ok"
        '
        'frmPlantSelect
        '
        Me.AcceptButton = Me.butOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(274, 178)
        Me.ControlBox = False
        Me.Controls.Add(Me.treePlantStruct)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmPlantSelect"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
