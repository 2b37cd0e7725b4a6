Option Strict Off
Option Explicit On
Namespace AppComp
Partial Class frmMdiChld
	Inherits JalriZo.Form

	' Required by the Windows Form Designer
	Private components As System.ComponentModel.Container

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
            If Not components Is Nothing Then
				components.Dispose()
			End If
			_control.Dispose()
        End If
		MyBase.Dispose(disposing)
	End Sub
    
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMdiChld))
        Me.SuspendLayout()
        '
        'frmMdiChld
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 276)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMdiChld"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmMdiChld"
        Me.Text = "frmMdiChld"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
