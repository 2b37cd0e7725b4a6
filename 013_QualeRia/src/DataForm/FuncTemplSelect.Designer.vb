Namespace DataForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FuncTemplSelect
	Inherits RenmeNia.DtViewWithFilterBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
        TemplateFuncList1.Dispose()
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents lstTemplates As NorleRen.List.EllaLinListBox

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
    Friend WithEvents TemplateFuncList1 As BrideLia.DataAware.TemplateFuncList
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.lstTemplates = New NorleRen.List.EllaLinListBox()
        Me.TemplateFuncList1 = New BrideLia.DataAware.TemplateFuncList()
        Me.SuspendLayout()
        '
        'lstTemplates
        '
        Me.lstTemplates.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstTemplates.BxListSource = Me.TemplateFuncList1
        Me.lstTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTemplates.Location = New System.Drawing.Point(0, 0)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(240, 247)
        Me.lstTemplates.TabIndex = 3
        '
        'TemplateFuncList1
        '
        Me.TemplateFuncList1.Session = Nothing
        '
        'FuncTemplSelect
        '
        Me.Controls.Add(Me.lstTemplates)
        Me.Name = "FuncTemplSelect"
        Me.Size = New System.Drawing.Size(240, 256)
        Me.ResumeLayout(False)

    End Sub
 
End Class
End Namespace
