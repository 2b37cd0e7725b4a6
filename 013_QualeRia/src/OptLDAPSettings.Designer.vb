<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptLDAPSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDC = New System.Windows.Forms.TextBox()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.txtOU = New System.Windows.Forms.TextBox()
        Me.cboAuthType = New System.Windows.Forms.ComboBox()
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.txtServerLogin = New System.Windows.Forms.TextBox()
        Me.txtServerpwd = New System.Windows.Forms.TextBox()
        Me.butGetRootDSE = New System.Windows.Forms.Button()
        Me.cboAuthenticationType = New System.Windows.Forms.ComboBox()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.txtSearchFilter = New System.Windows.Forms.TextBox()
        Me.butConAndAuth = New System.Windows.Forms.Button()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.txtpwd = New System.Windows.Forms.TextBox()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butGetLDAPParameters = New System.Windows.Forms.Button()
        Me.butTestAuthentication = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtDC
        '
        Me.txtDC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDC.Location = New System.Drawing.Point(117, 121)
        Me.txtDC.Name = "txtDC"
        Me.txtDC.Size = New System.Drawing.Size(393, 20)
        Me.txtDC.TabIndex = 5
        '
        'txtServerName
        '
        Me.txtServerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServerName.Location = New System.Drawing.Point(117, 95)
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.Size = New System.Drawing.Size(502, 20)
        Me.txtServerName.TabIndex = 3
        '
        'txtOU
        '
        Me.txtOU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOU.Location = New System.Drawing.Point(119, 204)
        Me.txtOU.Name = "txtOU"
        Me.txtOU.Size = New System.Drawing.Size(502, 20)
        Me.txtOU.TabIndex = 4
        '
        'cboAuthType
        '
        Me.cboAuthType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAuthType.FormattingEnabled = True
        Me.cboAuthType.Items.AddRange(New Object() {"Anonymous", "Basic", "Digest", "Dpa", "External", "Kerberos", "Msn", "Negotiate", "Ntlm", "Sicily"})
        Me.cboAuthType.Location = New System.Drawing.Point(117, 172)
        Me.cboAuthType.Name = "cboAuthType"
        Me.cboAuthType.Size = New System.Drawing.Size(150, 21)
        Me.cboAuthType.TabIndex = 24
        Me.cboAuthType.Text = "Negotiate"
        '
        'chkSSL
        '
        Me.chkSSL.AutoSize = True
        Me.chkSSL.Location = New System.Drawing.Point(202, 149)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(46, 17)
        Me.chkSSL.TabIndex = 23
        Me.chkSSL.Text = "SSL"
        '
        'txtServerLogin
        '
        Me.txtServerLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServerLogin.Location = New System.Drawing.Point(117, 43)
        Me.txtServerLogin.Name = "txtServerLogin"
        Me.txtServerLogin.Size = New System.Drawing.Size(502, 20)
        Me.txtServerLogin.TabIndex = 19
        '
        'txtServerpwd
        '
        Me.txtServerpwd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtServerpwd.Location = New System.Drawing.Point(117, 69)
        Me.txtServerpwd.Name = "txtServerpwd"
        Me.txtServerpwd.Size = New System.Drawing.Size(502, 20)
        Me.txtServerpwd.TabIndex = 20
        Me.txtServerpwd.UseSystemPasswordChar = True
        '
        'butGetRootDSE
        '
        Me.butGetRootDSE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butGetRootDSE.Location = New System.Drawing.Point(522, 121)
        Me.butGetRootDSE.Name = "butGetRootDSE"
        Me.butGetRootDSE.Size = New System.Drawing.Size(97, 20)
        Me.butGetRootDSE.TabIndex = 18
        Me.butGetRootDSE.Text = "Get RootDSE"
        Me.butGetRootDSE.UseVisualStyleBackColor = True
        '
        'cboAuthenticationType
        '
        Me.cboAuthenticationType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAuthenticationType.FormattingEnabled = True
        Me.cboAuthenticationType.Items.AddRange(New Object() {"Anonymous", "Delegation", "Encryption", "FastBind", "None", "ReadonlyServer", "Sealing", "Secure", "SecureSocketsLayer", "ServerBind", "Signing"})
        Me.cboAuthenticationType.Location = New System.Drawing.Point(211, 203)
        Me.cboAuthenticationType.Name = "cboAuthenticationType"
        Me.cboAuthenticationType.Size = New System.Drawing.Size(299, 21)
        Me.cboAuthenticationType.TabIndex = 17
        Me.cboAuthenticationType.Text = "Secure"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(117, 147)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(79, 20)
        Me.txtPort.TabIndex = 15
        '
        'txtSearchFilter
        '
        Me.txtSearchFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchFilter.Location = New System.Drawing.Point(117, 17)
        Me.txtSearchFilter.Name = "txtSearchFilter"
        Me.txtSearchFilter.Size = New System.Drawing.Size(243, 20)
        Me.txtSearchFilter.TabIndex = 12
        Me.txtSearchFilter.Text = "sAMAccountName"
        '
        'butConAndAuth
        '
        Me.butConAndAuth.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butConAndAuth.Location = New System.Drawing.Point(522, 19)
        Me.butConAndAuth.Name = "butConAndAuth"
        Me.butConAndAuth.Size = New System.Drawing.Size(97, 46)
        Me.butConAndAuth.TabIndex = 12
        Me.butConAndAuth.Text = "Connect and Authenticate"
        Me.butConAndAuth.UseVisualStyleBackColor = True
        '
        'txtLogin
        '
        Me.txtLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogin.Location = New System.Drawing.Point(117, 19)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(393, 20)
        Me.txtLogin.TabIndex = 8
        '
        'txtpwd
        '
        Me.txtpwd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtpwd.Location = New System.Drawing.Point(117, 45)
        Me.txtpwd.Name = "txtpwd"
        Me.txtpwd.Size = New System.Drawing.Size(393, 20)
        Me.txtpwd.TabIndex = 9
        Me.txtpwd.UseSystemPasswordChar = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(459, 501)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(77, 24)
        Me.butCancel.TabIndex = 16
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(542, 501)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(85, 24)
        Me.butOK.TabIndex = 17
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butGetLDAPParameters
        '
        Me.butGetLDAPParameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butGetLDAPParameters.Location = New System.Drawing.Point(30, 501)
        Me.butGetLDAPParameters.Name = "butGetLDAPParameters"
        Me.butGetLDAPParameters.Size = New System.Drawing.Size(97, 35)
        Me.butGetLDAPParameters.TabIndex = 18
        Me.butGetLDAPParameters.Text = "Get LDAP parameters"
        Me.butGetLDAPParameters.UseVisualStyleBackColor = True
        Me.butGetLDAPParameters.Visible = False
        '
        'butTestAuthentication
        '
        Me.butTestAuthentication.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butTestAuthentication.Location = New System.Drawing.Point(133, 501)
        Me.butTestAuthentication.Name = "butTestAuthentication"
        Me.butTestAuthentication.Size = New System.Drawing.Size(97, 35)
        Me.butTestAuthentication.TabIndex = 19
        Me.butTestAuthentication.Text = "Test Authentication"
        Me.butTestAuthentication.UseVisualStyleBackColor = True
        Me.butTestAuthentication.Visible = False
        '
        'LDAPSettings
        '
        Me.ClientSize = New System.Drawing.Size(639, 537)
        Me.Controls.Add(Me.butTestAuthentication)
        Me.Controls.Add(Me.butGetLDAPParameters)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Name = "LDAPSettings"
        Me.Text = "LDAP Authentication"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDC As System.Windows.Forms.TextBox
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents txtOU As System.Windows.Forms.TextBox
    Friend WithEvents txtSearchFilter As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents cboAuthenticationType As System.Windows.Forms.ComboBox
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents txtpwd As System.Windows.Forms.TextBox
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butGetRootDSE As System.Windows.Forms.Button
    Friend WithEvents butGetLDAPParameters As System.Windows.Forms.Button
    Friend WithEvents butConAndAuth As System.Windows.Forms.Button
    Friend WithEvents butTestAuthentication As System.Windows.Forms.Button
    Friend WithEvents cboAuthType As System.Windows.Forms.ComboBox
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents txtServerLogin As System.Windows.Forms.TextBox
    Friend WithEvents txtServerpwd As System.Windows.Forms.TextBox
End Class
