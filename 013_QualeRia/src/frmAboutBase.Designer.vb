Option Explicit On 

Partial Class frmAboutBase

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
	Private components As System.ComponentModel.Container

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.    
	'Do not modify it using the code editor.
	Protected WithEvents lblLicenseInf As JalriZo.Label
	Protected WithEvents lblOptions As JalriZo.Label
	Protected WithEvents txtLicenseInf As RenmeNia.DtTextBox
	Protected WithEvents txtOptions As RenmeNia.DtTextBox
	Protected WithEvents butOK As JalriZo.Button
	Protected WithEvents linklblWeb As System.Windows.Forms.LinkLabel
	Protected WithEvents lblCopyRight As System.Windows.Forms.Label
	Protected WithEvents lblVersion As System.Windows.Forms.Label
	Protected WithEvents lblProductName As System.Windows.Forms.Label
    Protected WithEvents lblLimitedDemoVersion As JalriZo.Label
    Protected WithEvents PictureBoxDemo As PictureBox
    Protected WithEvents PictureBoxLight As PictureBox
    Protected WithEvents PictureBoxProfessional As PictureBox
    Protected WithEvents PictureBoxEnterprise As PictureBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutBase))
        Me.txtOptions = New RenmeNia.DtTextBox()
        Me.lblLicenseInf = New JalriZo.Label()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.linklblWeb = New System.Windows.Forms.LinkLabel()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.butOK = New JalriZo.Button()
        Me.txtLicenseInf = New RenmeNia.DtTextBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblOptions = New JalriZo.Label()
        Me.lblLimitedDemoVersion = New JalriZo.Label()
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
        'txtOptions
        '
        Me.txtOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOptions.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtOptions.BxDblClickNotepad = False
        Me.txtOptions.BxFieldId = Nothing
        Me.txtOptions.BxImportant = False
        Me.txtOptions.BxLabelField = Nothing
        Me.txtOptions.BxParallelField = Nothing
        Me.txtOptions.BxParallelParentField = Nothing
        Me.txtOptions.BxPreviousField = Nothing
        Me.txtOptions.BxTableId = Nothing
        Me.txtOptions.BxUserHidable = False
        Me.txtOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOptions.Location = New System.Drawing.Point(18, 248)
        Me.txtOptions.Multiline = True
        Me.txtOptions.Name = "txtOptions"
        Me.txtOptions.ReadOnly = True
        Me.txtOptions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOptions.Size = New System.Drawing.Size(384, 100)
        Me.txtOptions.TabIndex = 2
        '
        'lblLicenseInf
        '
        Me.lblLicenseInf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLicenseInf.AutoEllipsis = True
        Me.lblLicenseInf.BxParallelParentField = Nothing
        Me.lblLicenseInf.BxPreviousField = Nothing
        Me.lblLicenseInf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseInf.Location = New System.Drawing.Point(10, 160)
        Me.lblLicenseInf.Name = "lblLicenseInf"
        Me.lblLicenseInf.Size = New System.Drawing.Size(392, 16)
        Me.lblLicenseInf.TabIndex = 0
        Me.lblLicenseInf.Text = "License Information"
        '
        'lblCopyRight
        '
        Me.lblCopyRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCopyRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.Location = New System.Drawing.Point(10, 109)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.Size = New System.Drawing.Size(390, 16)
        Me.lblCopyRight.TabIndex = 0
        Me.lblCopyRight.Text = "Copyright © "
        '
        'linklblWeb
        '
        Me.linklblWeb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linklblWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linklblWeb.Location = New System.Drawing.Point(10, 126)
        Me.linklblWeb.Name = "linklblWeb"
        Me.linklblWeb.Size = New System.Drawing.Size(390, 16)
        Me.linklblWeb.TabIndex = 1
        Me.linklblWeb.TabStop = True
        Me.linklblWeb.Text = "http://www.calibration-vendor.example"
        '
        'lblProductName
        '
        Me.lblProductName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProductName.AutoEllipsis = True
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.Location = New System.Drawing.Point(10, 75)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(384, 16)
        Me.lblProductName.TabIndex = 0
        Me.lblProductName.Text = "The ELVILIX Calibration Software"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.AutoEllipsis = True
        Me.butOK.BxLabelField = Nothing
        Me.butOK.BxParallelField = Nothing
        Me.butOK.BxParallelParentField = Nothing
        Me.butOK.BxPreviousField = Nothing
        Me.butOK.BxTextSel = JalriZo.GeneralTexts.ok
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOK.Location = New System.Drawing.Point(315, 362)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(88, 24)
        Me.butOK.TabIndex = 3
        Me.butOK.Text = "Ok"
        '
        'txtLicenseInf
        '
        Me.txtLicenseInf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLicenseInf.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtLicenseInf.BxDblClickNotepad = False
        Me.txtLicenseInf.BxFieldId = Nothing
        Me.txtLicenseInf.BxImportant = False
        Me.txtLicenseInf.BxLabelField = Nothing
        Me.txtLicenseInf.BxParallelField = Nothing
        Me.txtLicenseInf.BxParallelParentField = Nothing
        Me.txtLicenseInf.BxPreviousField = Nothing
        Me.txtLicenseInf.BxTableId = Nothing
        Me.txtLicenseInf.BxUserHidable = False
        Me.txtLicenseInf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseInf.Location = New System.Drawing.Point(18, 176)
        Me.txtLicenseInf.Multiline = True
        Me.txtLicenseInf.Name = "txtLicenseInf"
        Me.txtLicenseInf.ReadOnly = True
        Me.txtLicenseInf.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLicenseInf.Size = New System.Drawing.Size(384, 48)
        Me.txtLicenseInf.TabIndex = 2
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(10, 91)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(384, 16)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "Version "
        '
        'lblOptions
        '
        Me.lblOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOptions.AutoEllipsis = True
        Me.lblOptions.BxParallelParentField = Nothing
        Me.lblOptions.BxPreviousField = Nothing
        Me.lblOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptions.Location = New System.Drawing.Point(10, 232)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Size = New System.Drawing.Size(392, 16)
        Me.lblOptions.TabIndex = 0
        Me.lblOptions.Text = "Options"
        '
        'lblLimitedDemoVersion
        '
        Me.lblLimitedDemoVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLimitedDemoVersion.AutoEllipsis = True
        Me.lblLimitedDemoVersion.BxParallelParentField = Nothing
        Me.lblLimitedDemoVersion.BxPreviousField = Nothing
        Me.lblLimitedDemoVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLimitedDemoVersion.Location = New System.Drawing.Point(10, 362)
        Me.lblLimitedDemoVersion.Name = "lblLimitedDemoVersion"
        Me.lblLimitedDemoVersion.Size = New System.Drawing.Size(304, 16)
        Me.lblLimitedDemoVersion.TabIndex = 5
        Me.lblLimitedDemoVersion.Text = "Limited Evaluation Version"
        '
        'PictureBoxDemo
        '
        Me.PictureBoxDemo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxDemo.Image = CType(resources.GetObject("PictureBoxDemo.Image"), System.Drawing.Image)
        Me.PictureBoxDemo.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxDemo.Name = "PictureBoxDemo"
        Me.PictureBoxDemo.Size = New System.Drawing.Size(410, 72)
        Me.PictureBoxDemo.TabIndex = 7
        Me.PictureBoxDemo.TabStop = False
        '
        'PictureBoxLight
        '
        Me.PictureBoxLight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxLight.Image = CType(resources.GetObject("PictureBoxLight.Image"), System.Drawing.Image)
        Me.PictureBoxLight.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxLight.Name = "PictureBoxLight"
        Me.PictureBoxLight.Size = New System.Drawing.Size(410, 72)
        Me.PictureBoxLight.TabIndex = 8
        Me.PictureBoxLight.TabStop = False
        '
        'PictureBoxProfessional
        '
        Me.PictureBoxProfessional.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxProfessional.Image = CType(resources.GetObject("PictureBoxProfessional.Image"), System.Drawing.Image)
        Me.PictureBoxProfessional.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxProfessional.Name = "PictureBoxProfessional"
        Me.PictureBoxProfessional.Size = New System.Drawing.Size(410, 72)
        Me.PictureBoxProfessional.TabIndex = 9
        Me.PictureBoxProfessional.TabStop = False
        '
        'PictureBoxEnterprise
        '
        Me.PictureBoxEnterprise.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxEnterprise.Image = CType(resources.GetObject("PictureBoxEnterprise.Image"), System.Drawing.Image)
        Me.PictureBoxEnterprise.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxEnterprise.Name = "PictureBoxEnterprise"
        Me.PictureBoxEnterprise.Size = New System.Drawing.Size(410, 72)
        Me.PictureBoxEnterprise.TabIndex = 10
        Me.PictureBoxEnterprise.TabStop = False
        '
        'frmAboutBase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.ClientSize = New System.Drawing.Size(410, 392)
        Me.Controls.Add(Me.PictureBoxEnterprise)
        Me.Controls.Add(Me.PictureBoxProfessional)
        Me.Controls.Add(Me.PictureBoxLight)
        Me.Controls.Add(Me.PictureBoxDemo)
        Me.Controls.Add(Me.lblLimitedDemoVersion)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.txtOptions)
        Me.Controls.Add(Me.txtLicenseInf)
        Me.Controls.Add(Me.lblOptions)
        Me.Controls.Add(Me.lblLicenseInf)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.linklblWeb)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblProductName)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutBase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.sTextId = "frmAboutBase"
        Me.Text = "About ELVILIX"
        CType(Me.PictureBoxDemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxProfessional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxEnterprise, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
