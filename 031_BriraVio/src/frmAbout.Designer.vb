Partial Class frmAbout
    Inherits QualeRia.frmAboutBase

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        CType(Me.PictureBoxDemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxProfessional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxEnterprise, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLicenseInf
        '
        Me.lblLicenseInf.Size = New System.Drawing.Size(376, 16)
        '
        'lblOptions
        '
        Me.lblOptions.Size = New System.Drawing.Size(376, 16)
        '
        'txtOptions
        '
        Me.txtOptions.Size = New System.Drawing.Size(384, 100)

        '
        'lblVersion
        '
        Me.lblVersion.Size = New System.Drawing.Size(390, 16)
        '
        'lblProductName
        '
        Me.lblProductName.Size = New System.Drawing.Size(390, 24)

        '
        'lblLimitedDemoVersion
        '
        Me.lblLimitedDemoVersion.Size = New System.Drawing.Size(274, 16)
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(410, 392)
        Me.Name = "frmAbout"
        CType(Me.PictureBoxDemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxProfessional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxEnterprise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
