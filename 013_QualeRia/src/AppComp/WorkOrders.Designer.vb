Namespace AppComp
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkOrders
	Inherits TreeBase

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Control Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.chkHistory = New JalriZo.CheckBox()
		Me.WorkOrderTreeView1 = New BrideLia.DataAware.WorkOrderTreeView()
		Me.SuspendLayout()
		'
		'treeResults
		'
		Me.treeResults.BxShowTreeViewItemCount = True
		Me.treeResults.LineColor = System.Drawing.Color.Black
		Me.treeResults.Size = New System.Drawing.Size(248, 347)
		'
		'chkHistory
		'
		Me.chkHistory.AutoEllipsis = True
		Me.chkHistory.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.chkHistory.Location = New System.Drawing.Point(4, 351)
		Me.chkHistory.Name = "chkHistory"
		Me.chkHistory.Size = New System.Drawing.Size(248, 24)
		Me.chkHistory.TabIndex = 5
		Me.chkHistory.Text = "Show calibration history"
		'
		'WorkOrderTreeView1
		'
		Me.WorkOrderTreeView1.IncludeCalHistory = False
		Me.WorkOrderTreeView1.Session = Nothing
		Me.WorkOrderTreeView1.SourceDataChangedTimeStamp = New Date(2015, 12, 21, 15, 6, 28, 10)
		Me.WorkOrderTreeView1.UpdatesAllowed = False
		'
		'WorkOrders
		'
		Me.BackColor = System.Drawing.SystemColors.ControlLight
		Me.Controls.Add(Me.chkHistory)
		Me.Name = "WorkOrders"
		Me.Size = New System.Drawing.Size(256, 379)
		Me.Controls.SetChildIndex(Me.chkHistory, 0)
		Me.Controls.SetChildIndex(Me.treeResults, 0)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents chkHistory As JalriZo.CheckBox
	Friend WithEvents WorkOrderTreeView1 As BrideLia.DataAware.WorkOrderTreeView
End Class
End Namespace
