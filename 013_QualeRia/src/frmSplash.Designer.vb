Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBoxLight As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxProfessional As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxEnterprise As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDemo As System.Windows.Forms.PictureBox

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.PictureBoxDemo = New System.Windows.Forms.PictureBox()
        Me.PictureBoxLight = New System.Windows.Forms.PictureBox()
        Me.PictureBoxProfessional = New System.Windows.Forms.PictureBox()
        Me.PictureBoxEnterprise = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxDemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxProfessional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxEnterprise, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxDemo
        '
        Me.PictureBoxDemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxDemo.Image = CType(resources.GetObject("PictureBoxDemo.Image"), System.Drawing.Image)
        Me.PictureBoxDemo.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxDemo.Name = "PictureBoxDemo"
        Me.PictureBoxDemo.Size = New System.Drawing.Size(500, 300)
        Me.PictureBoxDemo.TabIndex = 0
        Me.PictureBoxDemo.TabStop = False
        Me.PictureBoxDemo.Visible = False
        '
        'PictureBoxLight
        '
        Me.PictureBoxLight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxLight.Image = CType(resources.GetObject("PictureBoxLight.Image"), System.Drawing.Image)
        Me.PictureBoxLight.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxLight.Name = "PictureBoxLight"
        Me.PictureBoxLight.Size = New System.Drawing.Size(500, 300)
        Me.PictureBoxLight.TabIndex = 1
        Me.PictureBoxLight.TabStop = False
        Me.PictureBoxLight.Visible = False
        '
        'PictureBoxProfessional
        '
        Me.PictureBoxProfessional.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxProfessional.Image = CType(resources.GetObject("PictureBoxProfessional.Image"), System.Drawing.Image)
        Me.PictureBoxProfessional.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxProfessional.Name = "PictureBoxProfessional"
        Me.PictureBoxProfessional.Size = New System.Drawing.Size(500, 300)
        Me.PictureBoxProfessional.TabIndex = 2
        Me.PictureBoxProfessional.TabStop = False
        Me.PictureBoxProfessional.Visible = False
        '
        'PictureBoxEnterprise
        '
        Me.PictureBoxEnterprise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBoxEnterprise.Image = CType(resources.GetObject("PictureBoxEnterprise.Image"), System.Drawing.Image)
        Me.PictureBoxEnterprise.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxEnterprise.Name = "PictureBoxEnterprise"
        Me.PictureBoxEnterprise.Size = New System.Drawing.Size(500, 300)
        Me.PictureBoxEnterprise.TabIndex = 3
        Me.PictureBoxEnterprise.TabStop = False
        Me.PictureBoxEnterprise.Visible = False
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(500, 300)
        Me.Controls.Add(Me.PictureBoxEnterprise)
        Me.Controls.Add(Me.PictureBoxProfessional)
        Me.Controls.Add(Me.PictureBoxLight)
        Me.Controls.Add(Me.PictureBoxDemo)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.Text = "ELVILIX - Splash Screen"
        CType(Me.PictureBoxDemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxProfessional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxEnterprise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
