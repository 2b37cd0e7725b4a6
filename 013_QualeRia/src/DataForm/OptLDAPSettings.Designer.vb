Imports RenmeNia
Imports JalriZo

Namespace DataForm
Partial Class OptLDAPSettings

    Friend WithEvents chkLDAP As RenmeNia.DtCheckBox
    Friend WithEvents chkLDAPServerSettings As RenmeNia.DtCheckBox
    Friend WithEvents butConAndAuth As JalriZo.Button
    Friend WithEvents lblLogin As JalriZo.Label
    Friend WithEvents lblPassword As JalriZo.Label
    Friend WithEvents lblAuthenticationType As JalriZo.Label
    Friend WithEvents cboAuthType As RenmeNia.DtComboBox
    Friend WithEvents chkSSL As RenmeNia.DtCheckBox
    Friend WithEvents lbServerUserName As JalriZo.Label
    Friend WithEvents lblServerPassword As JalriZo.Label
    Friend WithEvents txtServerUserName As RenmeNia.DtTextBox
    Friend WithEvents txtServerpwd As RenmeNia.DtTextBox
    Friend WithEvents butGetRootDSE As JalriZo.Button
    Friend WithEvents lblPort As JalriZo.Label
    Friend WithEvents txtPort As RenmeNia.DtTextBox
    Friend WithEvents lblExample As System.Windows.Forms.Label
    Friend WithEvents lblSearchFilter As JalriZo.Label
    Friend WithEvents txtSearchFilter As RenmeNia.DtTextBox
    Friend WithEvents lblServerName As JalriZo.Label
    Friend WithEvents lblDomainComponent As JalriZo.Label
    Friend WithEvents txtServerName As RenmeNia.DtTextBox
    Friend WithEvents txtDC As RenmeNia.DtTextBox
    Friend WithEvents lblEnableLDAP As JalriZo.Label
    Friend WithEvents lblSSL As JalriZo.Label
    Friend WithEvents txtLogin As RenmeNia.DtTextBox
    Friend WithEvents txtpwd As RenmeNia.DtTextBox
    Friend WithEvents lblLDAPServerSettings As JalriZo.Label

    Private Sub InitializeComponent()
        Me.chkLDAP = New RenmeNia.DtCheckBox()
        Me.lblEnableLDAP = New JalriZo.Label()
        Me.chkLDAPServerSettings = New RenmeNia.DtCheckBox()
        Me.lblLDAPServerSettings = New JalriZo.Label()
        Me.txtpwd = New RenmeNia.DtTextBox()
        Me.lblPassword = New JalriZo.Label()
        Me.txtLogin = New RenmeNia.DtTextBox()
        Me.lblLogin = New JalriZo.Label()
        Me.butConAndAuth = New JalriZo.Button()
        Me.cboAuthType = New RenmeNia.DtComboBox()
        Me.lblAuthenticationType = New JalriZo.Label()
        Me.txtPort = New RenmeNia.DtTextBox()
        Me.lblPort = New JalriZo.Label()
        Me.chkSSL = New RenmeNia.DtCheckBox()
        Me.txtSearchFilter = New RenmeNia.DtTextBox()
        Me.lblSearchFilter = New JalriZo.Label()
        Me.lblSSL = New JalriZo.Label()
        Me.lbServerUserName = New JalriZo.Label()
        Me.txtServerUserName = New RenmeNia.DtTextBox()
        Me.lblServerPassword = New JalriZo.Label()
        Me.txtServerpwd = New RenmeNia.DtTextBox()
        Me.butGetRootDSE = New JalriZo.Button()
        Me.txtDC = New RenmeNia.DtTextBox()
        Me.lblDomainComponent = New JalriZo.Label()
        Me.txtServerName = New RenmeNia.DtTextBox()
        Me.lblServerName = New JalriZo.Label()
        Me.lblExample = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkLDAP
        '
        Me.chkLDAP.BxFieldId = Nothing
        Me.chkLDAP.BxImportant = False
        Me.chkLDAP.BxLabelField = Me.lblEnableLDAP
        Me.chkLDAP.BxParallelField = Nothing
        Me.chkLDAP.BxParallelParentField = Nothing
        Me.chkLDAP.BxPreviousField = Nothing
        Me.chkLDAP.BxTableId = Nothing
        Me.chkLDAP.BxUserHidable = False
        Me.chkLDAP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLDAP.Location = New System.Drawing.Point(10, 8)
        Me.chkLDAP.Name = "chkLDAP"
        Me.chkLDAP.Size = New System.Drawing.Size(16, 16)
        Me.chkLDAP.TabIndex = 0
        '
        'lblEnableLDAP
        '
        Me.lblEnableLDAP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEnableLDAP.AutoEllipsis = True
        Me.lblEnableLDAP.BxParallelParentField = Me.chkLDAP
        Me.lblEnableLDAP.BxPreviousField = Nothing
        Me.lblEnableLDAP.Location = New System.Drawing.Point(24, 8)
        Me.lblEnableLDAP.Name = "lblEnableLDAP"
        Me.lblEnableLDAP.Size = New System.Drawing.Size(485, 16)
        Me.lblEnableLDAP.TabIndex = 1
        Me.lblEnableLDAP.Text = "Enable LDAP"
        '
        'chkLDAPServerSettings
        '
        Me.chkLDAPServerSettings.BxFieldId = Nothing
        Me.chkLDAPServerSettings.BxImportant = False
        Me.chkLDAPServerSettings.BxLabelField = Me.lblLDAPServerSettings
        Me.chkLDAPServerSettings.BxParallelField = Nothing
        Me.chkLDAPServerSettings.BxParallelParentField = Nothing
        Me.chkLDAPServerSettings.BxPreviousField = Me.txtpwd
        Me.chkLDAPServerSettings.BxTableId = Nothing
        Me.chkLDAPServerSettings.BxUserHidable = False
        Me.chkLDAPServerSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLDAPServerSettings.Location = New System.Drawing.Point(10, 149)
        Me.chkLDAPServerSettings.Name = "chkLDAPServerSettings"
        Me.chkLDAPServerSettings.Size = New System.Drawing.Size(16, 16)
        Me.chkLDAPServerSettings.TabIndex = 16
        '
        'lblLDAPServerSettings
        '
        Me.lblLDAPServerSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLDAPServerSettings.AutoEllipsis = True
        Me.lblLDAPServerSettings.BxParallelParentField = Me.chkLDAPServerSettings
        Me.lblLDAPServerSettings.BxPreviousField = Nothing
        Me.lblLDAPServerSettings.Location = New System.Drawing.Point(24, 149)
        Me.lblLDAPServerSettings.Name = "lblLDAPServerSettings"
        Me.lblLDAPServerSettings.Size = New System.Drawing.Size(445, 16)
        Me.lblLDAPServerSettings.TabIndex = 17
        Me.lblLDAPServerSettings.Text = "Enable LDAP Server Settings"
        '
        'txtpwd
        '
        Me.txtpwd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtpwd.BxDblClickNotepad = False
        Me.txtpwd.BxFieldId = Nothing
        Me.txtpwd.BxImportant = False
        Me.txtpwd.BxLabelField = Me.lblPassword
        Me.txtpwd.BxParallelField = Nothing
        Me.txtpwd.BxParallelParentField = Nothing
        Me.txtpwd.BxPreviousField = Me.txtLogin
        Me.txtpwd.BxTableId = Nothing
        Me.txtpwd.BxUserHidable = False
        Me.txtpwd.Location = New System.Drawing.Point(190, 125)
        Me.txtpwd.Name = "txtpwd"
        Me.txtpwd.ReadOnly = True
        Me.txtpwd.Size = New System.Drawing.Size(214, 20)
        Me.txtpwd.TabIndex = 14
        Me.txtpwd.UseSystemPasswordChar = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoEllipsis = True
        Me.lblPassword.BxParallelParentField = Me.txtpwd
        Me.lblPassword.BxPreviousField = Nothing
        Me.lblPassword.Location = New System.Drawing.Point(14, 125)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(174, 16)
        Me.lblPassword.TabIndex = 13
        Me.lblPassword.Text = "Password"
        '
        'txtLogin
        '
        Me.txtLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogin.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogin.BxDblClickNotepad = False
        Me.txtLogin.BxFieldId = Nothing
        Me.txtLogin.BxImportant = False
        Me.txtLogin.BxLabelField = Me.lblLogin
        Me.txtLogin.BxParallelField = Me.butConAndAuth
        Me.txtLogin.BxParallelParentField = Nothing
        Me.txtLogin.BxPreviousField = Me.cboAuthType
        Me.txtLogin.BxTableId = Nothing
        Me.txtLogin.BxUserHidable = False
        Me.txtLogin.Location = New System.Drawing.Point(190, 101)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.ReadOnly = True
        Me.txtLogin.Size = New System.Drawing.Size(214, 20)
        Me.txtLogin.TabIndex = 12
        '
        'lblLogin
        '
        Me.lblLogin.AutoEllipsis = True
        Me.lblLogin.BxParallelParentField = Me.txtLogin
        Me.lblLogin.BxPreviousField = Nothing
        Me.lblLogin.Location = New System.Drawing.Point(14, 101)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(174, 16)
        Me.lblLogin.TabIndex = 11
        Me.lblLogin.Text = "User Name"
        '
        'butConAndAuth
        '
        Me.butConAndAuth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butConAndAuth.AutoEllipsis = True
        Me.butConAndAuth.BxLabelField = Nothing
        Me.butConAndAuth.BxParallelField = Nothing
        Me.butConAndAuth.BxParallelParentField = Me.txtLogin
        Me.butConAndAuth.BxPreviousField = Nothing
        Me.butConAndAuth.BxTextSel = JalriZo.GeneralTexts.None
        Me.butConAndAuth.Location = New System.Drawing.Point(409, 101)
        Me.butConAndAuth.Name = "butConAndAuth"
        Me.butConAndAuth.Size = New System.Drawing.Size(100, 46)
        Me.butConAndAuth.TabIndex = 15
        Me.butConAndAuth.Text = "Test Authentication"
        Me.butConAndAuth.UseVisualStyleBackColor = True
        '
        'cboAuthType
        '
        Me.cboAuthType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAuthType.BackColor = System.Drawing.SystemColors.Window
        Me.cboAuthType.BxEditable = False
        Me.cboAuthType.BxFieldId = Nothing
        Me.cboAuthType.BxImportant = False
        Me.cboAuthType.BxItemAddNew = False
        Me.cboAuthType.BxItemInFilterMode = False
        Me.cboAuthType.BxItemNothing = False
        Me.cboAuthType.BxLabelField = Me.lblAuthenticationType
        Me.cboAuthType.BxListSource = Nothing
        Me.cboAuthType.BxParallelField = Nothing
        Me.cboAuthType.BxParallelParentField = Nothing
        Me.cboAuthType.BxPreviousField = Me.txtPort
        Me.cboAuthType.BxTableId = Nothing
        Me.cboAuthType.BxUserHidable = False
        Me.cboAuthType.DiscardUpdate = False
        Me.cboAuthType.FormattingEnabled = True
        Me.cboAuthType.Items.AddRange(New Object() {"Anonymous", "Basic", "Digest", "Dpa", "External", "Kerberos", "Msn", "Negotiate", "Ntlm", "Sicily"})
        Me.cboAuthType.Location = New System.Drawing.Point(190, 76)
        Me.cboAuthType.Name = "cboAuthType"
        Me.cboAuthType.Size = New System.Drawing.Size(214, 21)
        Me.cboAuthType.TabIndex = 10
        '
        'lblAuthenticationType
        '
        Me.lblAuthenticationType.AutoEllipsis = True
        Me.lblAuthenticationType.BxParallelParentField = Me.cboAuthType
        Me.lblAuthenticationType.BxPreviousField = Nothing
        Me.lblAuthenticationType.Location = New System.Drawing.Point(14, 76)
        Me.lblAuthenticationType.Name = "lblAuthenticationType"
        Me.lblAuthenticationType.Size = New System.Drawing.Size(174, 16)
        Me.lblAuthenticationType.TabIndex = 9
        Me.lblAuthenticationType.Text = "Authentication Type"
        '
        'txtPort
        '
        Me.txtPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPort.BackColor = System.Drawing.SystemColors.Window
        Me.txtPort.BxDblClickNotepad = False
        Me.txtPort.BxFieldId = Nothing
        Me.txtPort.BxImportant = False
        Me.txtPort.BxLabelField = Me.lblPort
        Me.txtPort.BxParallelField = Me.chkSSL
        Me.txtPort.BxParallelParentField = Nothing
        Me.txtPort.BxPreviousField = Me.txtSearchFilter
        Me.txtPort.BxTableId = Nothing
        Me.txtPort.BxUserHidable = False
        Me.txtPort.Location = New System.Drawing.Point(190, 52)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.ReadOnly = True
        Me.txtPort.Size = New System.Drawing.Size(140, 20)
        Me.txtPort.TabIndex = 6
        '
        'lblPort
        '
        Me.lblPort.AutoEllipsis = True
        Me.lblPort.BxParallelParentField = Me.txtPort
        Me.lblPort.BxPreviousField = Nothing
        Me.lblPort.Location = New System.Drawing.Point(14, 52)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(174, 16)
        Me.lblPort.TabIndex = 5
        Me.lblPort.Text = "Port"
        '
        'chkSSL
        '
        Me.chkSSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSSL.BxFieldId = Nothing
        Me.chkSSL.BxImportant = False
        Me.chkSSL.BxLabelField = Nothing
        Me.chkSSL.BxParallelField = Nothing
        Me.chkSSL.BxParallelParentField = Me.txtPort
        Me.chkSSL.BxPreviousField = Nothing
        Me.chkSSL.BxTableId = Nothing
        Me.chkSSL.BxUserHidable = False
        Me.chkSSL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSSL.Location = New System.Drawing.Point(335, 52)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(16, 16)
        Me.chkSSL.TabIndex = 7
        '
        'txtSearchFilter
        '
        Me.txtSearchFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchFilter.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchFilter.BxDblClickNotepad = False
        Me.txtSearchFilter.BxFieldId = Nothing
        Me.txtSearchFilter.BxImportant = False
        Me.txtSearchFilter.BxLabelField = Me.lblSearchFilter
        Me.txtSearchFilter.BxParallelField = Nothing
        Me.txtSearchFilter.BxParallelParentField = Nothing
        Me.txtSearchFilter.BxPreviousField = Me.chkLDAP
        Me.txtSearchFilter.BxTableId = Nothing
        Me.txtSearchFilter.BxUserHidable = False
        Me.txtSearchFilter.Location = New System.Drawing.Point(190, 28)
        Me.txtSearchFilter.Name = "txtSearchFilter"
        Me.txtSearchFilter.ReadOnly = True
        Me.txtSearchFilter.Size = New System.Drawing.Size(140, 20)
        Me.txtSearchFilter.TabIndex = 3
        '
        'lblSearchFilter
        '
        Me.lblSearchFilter.AutoEllipsis = True
        Me.lblSearchFilter.BxParallelParentField = Me.txtSearchFilter
        Me.lblSearchFilter.BxPreviousField = Nothing
        Me.lblSearchFilter.Location = New System.Drawing.Point(14, 28)
        Me.lblSearchFilter.Name = "lblSearchFilter"
        Me.lblSearchFilter.Size = New System.Drawing.Size(174, 16)
        Me.lblSearchFilter.TabIndex = 2
        Me.lblSearchFilter.Text = "Search Filter"
        '
        'lblSSL
        '
        Me.lblSSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSSL.AutoEllipsis = True
        Me.lblSSL.BxParallelParentField = Nothing
        Me.lblSSL.BxPreviousField = Nothing
        Me.lblSSL.Location = New System.Drawing.Point(355, 52)
        Me.lblSSL.Name = "lblSSL"
        Me.lblSSL.Size = New System.Drawing.Size(154, 16)
        Me.lblSSL.TabIndex = 8
        Me.lblSSL.Text = "SSL"
        '
        'lbServerUserName
        '
        Me.lbServerUserName.AutoEllipsis = True
        Me.lbServerUserName.BxParallelParentField = Me.txtServerUserName
        Me.lbServerUserName.BxPreviousField = Nothing
        Me.lbServerUserName.Location = New System.Drawing.Point(14, 169)
        Me.lbServerUserName.Name = "lbServerUserName"
        Me.lbServerUserName.Size = New System.Drawing.Size(174, 16)
        Me.lbServerUserName.TabIndex = 18
        Me.lbServerUserName.Text = "User Name"
        '
        'txtServerUserName
        '
        Me.txtServerUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServerUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtServerUserName.BxDblClickNotepad = False
        Me.txtServerUserName.BxFieldId = Nothing
        Me.txtServerUserName.BxImportant = False
        Me.txtServerUserName.BxLabelField = Me.lbServerUserName
        Me.txtServerUserName.BxParallelField = Nothing
        Me.txtServerUserName.BxParallelParentField = Nothing
        Me.txtServerUserName.BxPreviousField = Me.chkLDAPServerSettings
        Me.txtServerUserName.BxTableId = Nothing
        Me.txtServerUserName.BxUserHidable = False
        Me.txtServerUserName.Location = New System.Drawing.Point(190, 169)
        Me.txtServerUserName.Name = "txtServerUserName"
        Me.txtServerUserName.ReadOnly = True
        Me.txtServerUserName.Size = New System.Drawing.Size(318, 20)
        Me.txtServerUserName.TabIndex = 19
        '
        'lblServerPassword
        '
        Me.lblServerPassword.AutoEllipsis = True
        Me.lblServerPassword.BxParallelParentField = Me.txtServerpwd
        Me.lblServerPassword.BxPreviousField = Nothing
        Me.lblServerPassword.Location = New System.Drawing.Point(14, 193)
        Me.lblServerPassword.Name = "lblServerPassword"
        Me.lblServerPassword.Size = New System.Drawing.Size(174, 16)
        Me.lblServerPassword.TabIndex = 20
        Me.lblServerPassword.Text = "Password"
        '
        'txtServerpwd
        '
        Me.txtServerpwd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServerpwd.BackColor = System.Drawing.SystemColors.Window
        Me.txtServerpwd.BxDblClickNotepad = False
        Me.txtServerpwd.BxFieldId = Nothing
        Me.txtServerpwd.BxImportant = False
        Me.txtServerpwd.BxLabelField = Me.lblServerPassword
        Me.txtServerpwd.BxParallelField = Nothing
        Me.txtServerpwd.BxParallelParentField = Nothing
        Me.txtServerpwd.BxPreviousField = Me.txtServerUserName
        Me.txtServerpwd.BxTableId = Nothing
        Me.txtServerpwd.BxUserHidable = False
        Me.txtServerpwd.Location = New System.Drawing.Point(190, 193)
        Me.txtServerpwd.Name = "txtServerpwd"
        Me.txtServerpwd.ReadOnly = True
        Me.txtServerpwd.Size = New System.Drawing.Size(318, 20)
        Me.txtServerpwd.TabIndex = 21
        Me.txtServerpwd.UseSystemPasswordChar = True
        '
        'butGetRootDSE
        '
        Me.butGetRootDSE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butGetRootDSE.AutoEllipsis = True
        Me.butGetRootDSE.BxLabelField = Nothing
        Me.butGetRootDSE.BxParallelField = Nothing
        Me.butGetRootDSE.BxParallelParentField = Nothing
        Me.butGetRootDSE.BxPreviousField = Me.txtDC
        Me.butGetRootDSE.BxTextSel = JalriZo.GeneralTexts.None
        Me.butGetRootDSE.Location = New System.Drawing.Point(409, 265)
        Me.butGetRootDSE.Name = "butGetRootDSE"
        Me.butGetRootDSE.Size = New System.Drawing.Size(100, 46)
        Me.butGetRootDSE.TabIndex = 26
        Me.butGetRootDSE.Text = "Get LDAP Server"
        Me.butGetRootDSE.UseVisualStyleBackColor = True
        '
        'txtDC
        '
        Me.txtDC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDC.BackColor = System.Drawing.SystemColors.Window
        Me.txtDC.BxDblClickNotepad = False
        Me.txtDC.BxFieldId = Nothing
        Me.txtDC.BxImportant = False
        Me.txtDC.BxLabelField = Me.lblDomainComponent
        Me.txtDC.BxParallelField = Nothing
        Me.txtDC.BxParallelParentField = Nothing
        Me.txtDC.BxPreviousField = Me.txtServerName
        Me.txtDC.BxTableId = Nothing
        Me.txtDC.BxUserHidable = False
        Me.txtDC.Location = New System.Drawing.Point(190, 241)
        Me.txtDC.Name = "txtDC"
        Me.txtDC.ReadOnly = True
        Me.txtDC.Size = New System.Drawing.Size(318, 20)
        Me.txtDC.TabIndex = 25
        '
        'lblDomainComponent
        '
        Me.lblDomainComponent.AutoEllipsis = True
        Me.lblDomainComponent.BxParallelParentField = Me.txtDC
        Me.lblDomainComponent.BxPreviousField = Nothing
        Me.lblDomainComponent.Location = New System.Drawing.Point(14, 241)
        Me.lblDomainComponent.Name = "lblDomainComponent"
        Me.lblDomainComponent.Size = New System.Drawing.Size(174, 16)
        Me.lblDomainComponent.TabIndex = 24
        Me.lblDomainComponent.Text = "Domain Component"
        '
        'txtServerName
        '
        Me.txtServerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServerName.BackColor = System.Drawing.SystemColors.Window
        Me.txtServerName.BxDblClickNotepad = False
        Me.txtServerName.BxFieldId = Nothing
        Me.txtServerName.BxImportant = False
        Me.txtServerName.BxLabelField = Me.lblServerName
        Me.txtServerName.BxParallelField = Nothing
        Me.txtServerName.BxParallelParentField = Nothing
        Me.txtServerName.BxPreviousField = Me.txtServerpwd
        Me.txtServerName.BxTableId = Nothing
        Me.txtServerName.BxUserHidable = False
        Me.txtServerName.Location = New System.Drawing.Point(190, 217)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.ReadOnly = True
        Me.txtServerName.Size = New System.Drawing.Size(318, 20)
        Me.txtServerName.TabIndex = 23
        '
        'lblServerName
        '
        Me.lblServerName.AutoEllipsis = True
        Me.lblServerName.BxParallelParentField = Me.txtServerName
        Me.lblServerName.BxPreviousField = Nothing
        Me.lblServerName.Location = New System.Drawing.Point(14, 217)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(174, 16)
        Me.lblServerName.TabIndex = 22
        Me.lblServerName.Text = "Server Name"
        '
        'lblExample
        '
        Me.lblExample.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExample.AutoEllipsis = True
        Me.lblExample.Location = New System.Drawing.Point(335, 28)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.Size = New System.Drawing.Size(174, 16)
        Me.lblExample.TabIndex = 4
        Me.lblExample.Text = "(sAMAccountName, cn, uid,...)"
        '
        'OptLDAPSettings
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblLDAPServerSettings)
        Me.Controls.Add(Me.lblSSL)
        Me.Controls.Add(Me.lblEnableLDAP)
        Me.Controls.Add(Me.lblAuthenticationType)
        Me.Controls.Add(Me.cboAuthType)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.lbServerUserName)
        Me.Controls.Add(Me.lblServerPassword)
        Me.Controls.Add(Me.txtServerUserName)
        Me.Controls.Add(Me.txtServerpwd)
        Me.Controls.Add(Me.butGetRootDSE)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.lblExample)
        Me.Controls.Add(Me.lblSearchFilter)
        Me.Controls.Add(Me.txtSearchFilter)
        Me.Controls.Add(Me.lblServerName)
        Me.Controls.Add(Me.lblDomainComponent)
        Me.Controls.Add(Me.txtServerName)
        Me.Controls.Add(Me.txtDC)
        Me.Controls.Add(Me.butConAndAuth)
        Me.Controls.Add(Me.lblLogin)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.txtpwd)
        Me.Controls.Add(Me.chkLDAPServerSettings)
        Me.Controls.Add(Me.chkLDAP)
        Me.Name = "OptLDAPSettings"
        Me.Size = New System.Drawing.Size(516, 319)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

End Namespace
