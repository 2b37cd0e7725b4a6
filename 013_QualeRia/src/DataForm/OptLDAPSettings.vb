' Provides the options page for LDAP sign-in, moving the settings between the session's
' AppSettings.LDAP object and the form's controls and testing them against a directory server.
' PutDataInFields fills the controls, and EndEdit calls GetDataFromFields, which logs each changed
' field to the audit trail before writing the new values back. The connect-and-authenticate button
' binds to the server, finds the user's entry with the search filter, binds again as that user and
' sets LDAPUserIsAuthenticated from the result. Every later edit of a tested setting clears that
' flag, except while PuttingDataInFields is set during loading. Two checkboxes enable or disable
' the dependent controls through SetLDAPControls and SetLDAPServerSettingsControls.
Imports AlmeTor
Imports RenmeNia
Imports JalriZo
Imports TalbedexLang
Imports System.Net
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols

Namespace DataForm
Partial Public Class OptLDAPSettings
    Inherits RenmeNia.DtViewBase

    ' The session of the client (Talbedex.Session); BrideLia.Session, the class, is not meant here.
    Private Shared ReadOnly Property Session() As BrideLia.DataAware.DataAwareSession
        Get
            Return Talbedex.Session
        End Get
    End Property

    ''' <summary>
    ''' Set to True only while PutDataInFields is copying stored settings into the controls, so the
    ''' change handlers below can tell a load from a user edit and leave LDAPUserIsAuthenticated
    ''' alone during a load.
    ''' </summary>
    Dim PuttingDataInFields As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetLDAPControls()
        SetLDAPServerSettingsControls()
        ' Puts the example label on the same row as the search-filter label.
        lblExample.Top = lblSearchFilter.Top

    End Sub

    ''' <summary>
    ''' Fills the server name and domain component boxes from the RootDSE entry of the directory
    ''' this machine reaches with a serverless bind. If the entry or either attribute can't be read,
    ''' a warning is shown instead.
    ''' </summary>
    Sub GetRootDSEInfo()
        Try
            Using rootDSE As DirectoryEntry = New DirectoryEntry("LDAP://RootDSE")
                ' Both values are read before either box is changed, so a failed lookup leaves
                ' txtDC and txtServerName as they were.
                Dim strDC As String = rootDSE.Properties("defaultNamingContext").Value.ToString
                Dim strServer As String = rootDSE.Properties("dnsHostName").Value.ToString
                txtDC.Text = strDC
                txtServerName.Text = strServer
            End Using
        Catch ex As Exception
            MessageBox.Show(LangMan.GetuniversalText("LDAPinvalidserver", "Invalid LDAP Server Settings!"), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub

    Private Sub butGetRootDSE_Click(sender As Object, e As EventArgs) Handles butGetRootDSE.Click
        GetRootDSEInfo()
    End Sub

    Private Sub butConAndAuth_Click(sender As Object, e As EventArgs) Handles butConAndAuth.Click
        Dim myLdapConnection As LdapConnection = Nothing
        Try
            Dim strDC As String = txtDC.Text
            Dim strLDAPServer As String = txtServerName.Text
            Dim LDAPPort As Integer = 0
            ' An empty or non-numeric port leaves LDAPPort at 0, which makes the connection below
            ' use the default port rather than an explicit one.
            If Not txtPort.Text = "" And IsNumeric(txtPort.Text) Then
                LDAPPort = txtPort.Text
            End If

            'Get the information from the RootDSE if the UseLDAPServerSettings checkbox is not checked.
            If chkLDAPServerSettings.Checked = False Then
                'First, vet the server name and domain component from RootDSE
                Using rootDSE As DirectoryEntry = New DirectoryEntry("LDAP://RootDSE")
                    ' With server settings off, whatever is in the DC and server boxes is replaced
                    ' by the values from RootDSE. A failed lookup throws and ends in the catch
                    ' block, which clears the authenticated flag.
                    strDC = rootDSE.Properties("defaultNamingContext").Value.ToString
                    strLDAPServer = rootDSE.Properties("dnsHostName").Value.ToString
                End Using
            ElseIf strDC = "" Or strLDAPServer = "" Then
                ' With server settings on, both the domain component and the server name must be
                ' filled in, because they become the search base and the connection host.
                MessageBox.Show(LangMan.GetuniversalText("LDAPinvalidserver", "Invalid LDAP Server Settings!"), "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
                Exit Sub
            End If

            'Now we are ready to authenticate!
            If LDAPPort <> 0 And IsNumeric(LDAPPort) Then
                ' A port of, for example, 636 typed in the box is passed explicitly; otherwise the
                ' identifier is built from the host alone.
                myLdapConnection = New LdapConnection(New LdapDirectoryIdentifier(strLDAPServer, LDAPPort))
            Else
                myLdapConnection = New LdapConnection(New LdapDirectoryIdentifier(strLDAPServer))
            End If

            myLdapConnection.SessionOptions.SecureSocketLayer = chkSSL.Checked

            'If the Use LDAPServerSettings checkbox is not checked, then pass empty network credentails (same as anonymous)
            If chkLDAPServerSettings.Checked = False Then
                ' An empty NetworkCredential makes this first bind run without a service account;
                ' the typed server account is used only when server settings are on.
                myLdapConnection.Credential = New System.Net.NetworkCredential
            Else
                myLdapConnection.Credential = New System.Net.NetworkCredential(txtServerUserName.Text, txtServerpwd.Text)
            End If

            ' The auth type comes from the combo's text and also decides, further down, whether
            ' the user's second bind uses the distinguished name or the login.
            myLdapConnection.AuthType = getAuthType(cboAuthType.Text)
            ' This first bind only checks that the server and the service credentials work. It
            ' happens before the login check, so a server problem is reported as a failure even
            ' when no user ID was typed.
            myLdapConnection.Bind()

            If txtLogin.Text = "" Then
                MessageBox.Show(LangMan.GetuniversalText("LDAPmissinguserid",
                                                                 "User ID needed for authentication is missing!"), "ELVILIX",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
                Exit Sub
            End If

            'Find the user info from the LDAP server and return the distinguished name of the user in the next block of code
            Dim searchRequestforretrievaluserDN As New SearchRequest(strDC, "(&(objectClass=*)(" &
                         txtSearchFilter.Text & "=" & EscapeLdapFilterValue(txtLogin.Text) & "))", System.DirectoryServices.Protocols.SearchScope.Subtree)

            ' Searches the whole subtree under strDC for an entry whose attribute named in
            ' txtSearchFilter equals the escaped login. For example, filter attribute uid and
            ' login a(b give (&(objectClass=*)(uid=a\28b)).
            Dim searchResponseforretrievaluserDN As SearchResponse = CType(myLdapConnection.SendRequest(searchRequestforretrievaluserDN), SearchResponse)
            If searchResponseforretrievaluserDN.Entries.Count > 0 Then
                ' If several entries match, only the first one returned is used.
                Dim entry As SearchResultEntry = (searchResponseforretrievaluserDN.Entries(0))
                Dim distinguishnameofuser As String = entry.DistinguishedName
                ' The password is checked only after the user has been found, so an unknown user
                ' is reported as not found even when the password box is empty.
                If txtpwd.Text = "" Then
                    MessageBox.Show(LangMan.GetuniversalText("LDAPmissingpassword",
                                                                         "Password needed for authentication is missing!"), "ELVILIX",
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
                    Exit Sub
                End If

                ' Basic binds need the full distinguished name found by the search, while the
                ' other auth types are given the login text as typed. The password is the one the
                ' user entered in txtpwd, not the server password.
                myLdapConnection.Credential = New System.Net.NetworkCredential(If(myLdapConnection.AuthType = AuthType.Basic, distinguishnameofuser, txtLogin.Text), txtpwd.Text)
                ' A wrong password makes this Bind throw, which ends in the catch block with the
                ' authenticated flag cleared.
                myLdapConnection.Bind()

                'NOW make sure the user  (txtLogin) authenticated into LDAP has 'Option maintain - LDAP' rights in ELVILIX.
                'if the user is already in ELVILIX then they will have the rights already
                'Doing it this way prevents a scenario where someone would be able to change the LDAP settings with a user that does not have 'Option maintain - LDAP' rights in ELVILIX.

                If Session.ActionAllowed(-1070, txtLogin.Text) Then
                    ' This is the only path that sets LDAPUserIsAuthenticated to True: the
                    ' directory accepted the user's password and the session grants that login the
                    ' required right.
                    MessageBox.Show(LangMan.GetuniversalText("LDAPsucceeded",
                                                                     "LDAP Authentication Succeeded for User ID:  ") & txtLogin.Text, "ELVILIX",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Session.AppSettings.LDAP.LDAPUserIsAuthenticated = True
                Else
                    ' The bind worked, but the login lacks the right, so the flag stays False and
                    ' the message tells the user to test with an account that has it.
                    MessageBox.Show(LangMan.GetDialogText("LDAPsucceededButNoEditRights",
                                                                     "LDAP Authentication Succeeded, but the user '%1' does not have 'Option maintain - LDAP' rights in ELVILIX. In order to enable the LDAP option you must first authenticate a ELVILIX user with 'Option maintain - LDAP' rights.",
                                                                     txtLogin.Text), "ELVILIX",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
                End If
            Else
                ' No entry under the search base matched the filter, so the user's own bind is
                ' never tried.
                MessageBox.Show(LangMan.GetuniversalText("LDAPusernotfound",
                                                                     "Authentication Failed, User ID not found in LDAP: ") & txtLogin.Text, "ELVILIX",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
            End If

        Catch ex As Exception
            ' Any exception from the RootDSE lookup, a bind, the search or the port conversion
            ' ends here, and the flag is cleared.
            MessageBox.Show(LangMan.GetuniversalText("LDAPfailed",
                                                                     "LDAP Authentication Failed!"), "ELVILIX",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False

        Finally
            ' Runs on every path, including the early Exit Sub returns after the first bind, so
            ' the connection opened above is always disposed.
            If myLdapConnection IsNot Nothing Then
                myLdapConnection.Dispose()
            End If
        End Try

    End Sub

    'Escapes the characters that have a special meaning in an LDAP search filter
    Private Function EscapeLdapFilterValue(value As String) As String
        ' The backslash must be replaced first. Otherwise the backslashes added by the later
        ' replacements would be escaped again. For example, a*b\c becomes a\2ab\5cc; with the
        ' backslash done last, \2a would turn into \5c2a.
        Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
    End Function

    ''' <summary>
    ''' Maps the combo text to the enum by exact, case-sensitive comparison. Text matching none of
    ''' the listed names falls through, and the function returns the enum's default value 0, which
    ''' is AuthType.Anonymous.
    ''' </summary>
    Private Function getAuthType(auth As String) As System.DirectoryServices.Protocols.AuthType
        If auth = "Anonymous" Then
            Return AuthType.Anonymous
        ElseIf auth = "Basic" Then
            Return AuthType.Basic
        ElseIf auth = "Digest" Then
            Return AuthType.Digest
        ElseIf auth = "Dpa" Then
            Return AuthType.Dpa
        ElseIf auth = "External" Then
            Return AuthType.External
        ElseIf auth = "Kerberos" Then
            Return AuthType.Kerberos
        ElseIf auth = "Msn" Then
            Return AuthType.Msn
        ElseIf auth = "Negotiate" Then
            Return AuthType.Negotiate
        ElseIf auth = "Ntlm" Then
            Return AuthType.Ntlm
        ElseIf auth = "Sicily" Then
            Return AuthType.Sicily
        End If
    End Function

    Public Overrides Sub BxUpdateFromSource()
        ' Refreshing from the source means reloading every control from the stored LDAP settings.
        PutDataInFields()
    End Sub

    'fills in the values in the form from Source
    Public Sub PutDataInFields()
        ' Raised before any control changes, so the CheckedChanged and TextChanged handlers fired
        ' by these assignments don't clear LDAPUserIsAuthenticated.
        PuttingDataInFields = True
        chkLDAP.Checked = Session.AppSettings.LDAP.UseLDAPAuthentication
        chkLDAPServerSettings.Checked = Session.AppSettings.LDAP.UseLDAPServerSettings
        txtServerName.Text = Session.AppSettings.LDAP.LDAPServer
        txtDC.Text = Session.AppSettings.LDAP.LDAPDomainComponent
        ' The port is kept as text in the settings and copied unchanged; it is converted to a
        ' number only when testing the connection.
        txtPort.Text = Session.AppSettings.LDAP.LDAPPasswordPort
        txtSearchFilter.Text = Session.AppSettings.LDAP.LDAPSearchFilter
        cboAuthType.Text = Session.AppSettings.LDAP.LDAPConAuthType
        chkSSL.Checked = Session.AppSettings.LDAP.LDAPSSL
        txtServerUserName.Text = Session.AppSettings.LDAP.LDAPServerUserID
        If Not Session.AppSettings.LDAP.LDAPServerPassword = "" Then
            ' The server password is stored encrypted and is decrypted only when something is
            ' stored. An empty stored value gives an empty box without calling the decryption
            ' helper.
            txtServerpwd.Text = ValleRo.Helpers.DecryptRijndael(Session.AppSettings.LDAP.LDAPServerPassword)
        Else
            txtServerpwd.Text = ""
        End If
        ' Cleared again so that edits made by the user from now on reset the authenticated flag.
        PuttingDataInFields = False
    End Sub

    'gets the field values from form controls
    Public Sub GetDataFromFields()

        'Audit trail checks
        If Session.AppSettings.AuditTrail.Enabled Then
            'Audit Trail    Processes  BEFORE data changed
            If Not Session.AppSettings.LDAP.UseLDAPAuthentication = chkLDAP.Checked Then
                ' Each audit check compares the still-unchanged stored value with the control and
                ' logs a Modified entry only when they differ. This block must therefore run
                ' before the assignments at the end of the method overwrite the settings.
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAP", "LDAP"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", chkLDAP.Text, Session.AppSettings.LDAP.UseLDAPAuthentication,
                                             chkLDAP.Checked.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.UseLDAPServerSettings = chkLDAPServerSettings.Checked Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAPServerSettings", "LDAP Server Settings"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", chkLDAPServerSettings.Text,
                                             Session.AppSettings.LDAP.UseLDAPServerSettings,
                                             chkLDAPServerSettings.Checked.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPServer = txtServerName.Text Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAPServerSettings", "LDAP Server Settings"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", lblServerName.Text,
                                             Session.AppSettings.LDAP.LDAPServer, txtServerName.Text.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPDomainComponent = txtDC.Text Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAPServerSettings", "LDAP Server Settings"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", lblDomainComponent.Text,
                                             Session.AppSettings.LDAP.LDAPDomainComponent, txtDC.Text.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPPasswordPort = txtPort.Text Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAP", "LDAP"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", lblPort.Text,
                                             Session.AppSettings.LDAP.LDAPPasswordPort, txtPort.Text.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPSearchFilter = txtSearchFilter.Text Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAP", "LDAP"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", lblSearchFilter.Text,
                                             Session.AppSettings.LDAP.LDAPSearchFilter,
                                             txtSearchFilter.Text.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPSSL = chkSSL.Checked Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAP", "LDAP"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", chkSSL.Text,
                                             Session.AppSettings.LDAP.LDAPSSL, chkSSL.Checked.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPConAuthType = cboAuthType.Text Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAP", "LDAP"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", lblAuthenticationType.Text,
                                             Session.AppSettings.LDAP.LDAPConAuthType, cboAuthType.Text.ToString(), False)
            End If

            If Not Session.AppSettings.LDAP.LDAPServerUserID = txtServerUserName.Text Then
                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                             LangMan.GetuniversalText("LDAPServerSettings", "LDAP Server Settings"),
                                             Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                             "", "", lbServerUserName.Text,
                                             Session.AppSettings.LDAP.LDAPServerUserID,
                                             txtServerUserName.Text.ToString(), False)
            End If

            ' Skipped when both the stored password and the box are empty. Otherwise the stored
            ' ciphertext is compared with the box text encrypted again, and a change is logged
            ' with *** for both values so neither password ends up in the audit log.
            If Not Session.AppSettings.LDAP.LDAPServerPassword = "" Or Not txtServerpwd.Text = "" Then
                If Not Session.AppSettings.LDAP.LDAPServerPassword = ValleRo.Helpers.EncryptRijndael(txtServerpwd.Text) Then
                    Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"),
                                                 LangMan.GetuniversalText("LDAPServerSettings", "LDAP Server Settings"),
                                                 Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"),
                                                 "", "", lblServerPassword.Text,
                                                 "***", "***", False)
                End If

            End If
        End If

        'Get Values for properties in AppSettings
        Session.AppSettings.LDAP.UseLDAPAuthentication = chkLDAP.Checked
        ' These assignments come after the audit block, which needed the old values. They copy
        ' every control into AppSettings whether or not it changed.
        Session.AppSettings.LDAP.UseLDAPServerSettings = chkLDAPServerSettings.Checked
        Session.AppSettings.LDAP.LDAPServer = txtServerName.Text
        Session.AppSettings.LDAP.LDAPDomainComponent = txtDC.Text
        Session.AppSettings.LDAP.LDAPPasswordPort = txtPort.Text
        Session.AppSettings.LDAP.LDAPSearchFilter = txtSearchFilter.Text
        Session.AppSettings.LDAP.LDAPSSL = chkSSL.Checked
        Session.AppSettings.LDAP.LDAPConAuthType = cboAuthType.Text
        Session.AppSettings.LDAP.LDAPServerUserID = txtServerUserName.Text
        ' An empty box clears the stored password rather than storing an encrypted empty string,
        ' which matches the empty check PutDataInFields makes when loading.
        If Not txtServerpwd.Text = "" Then
            Session.AppSettings.LDAP.LDAPServerPassword = ValleRo.Helpers.EncryptRijndael(txtServerpwd.Text)
        Else
            Session.AppSettings.LDAP.LDAPServerPassword = ""
        End If

    End Sub


    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ' Gives the page focus when editing begins.
        Me.Select()
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        ' Committing an edit writes the controls back into AppSettings, with audit entries, after
        ' the base class has finished its own EndEdit work.
        GetDataFromFields()
    End Sub

    Private Sub chkLDAP_CheckedChanged(sender As Object, e As EventArgs) Handles chkLDAP.CheckedChanged
        SetLDAPControls()
        ' Turning LDAP on or off invalidates any earlier successful test, except during loading.
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False

    End Sub

    ''' <summary>
    ''' The LDAP checkbox gates everything. When it is off, the server-settings controls are
    ''' disabled too, whatever the state of their own checkbox. When it is on, that checkbox is
    ''' enabled again and SetLDAPServerSettingsControls decides for its dependents.
    ''' </summary>
    Sub SetLDAPControls()
        Me.txtSearchFilter.Enabled = Me.chkLDAP.Checked
        Me.lblAuthenticationType.Enabled = Me.chkLDAP.Checked
        Me.cboAuthType.Enabled = Me.chkLDAP.Checked
        Me.chkSSL.Enabled = Me.chkLDAP.Checked
        Me.lblLogin.Enabled = Me.chkLDAP.Checked
        Me.lblPort.Enabled = Me.chkLDAP.Checked
        Me.txtPort.Enabled = Me.chkLDAP.Checked
        Me.lblExample.Enabled = Me.chkLDAP.Checked
        Me.butConAndAuth.Enabled = Me.chkLDAP.Checked
        Me.lblPassword.Enabled = Me.chkLDAP.Checked
        Me.txtLogin.Enabled = Me.chkLDAP.Checked
        Me.txtpwd.Enabled = Me.chkLDAP.Checked
        Me.lblSearchFilter.Enabled = Me.chkLDAP.Checked
        If Not Me.chkLDAP.Checked Then
            'turn off those checkboxs and controls that rely on the 'Enable LDAP' checkbox
            Me.chkLDAPServerSettings.Enabled = False
            Me.txtServerUserName.Enabled = False
            Me.txtServerpwd.Enabled = False
            Me.lbServerUserName.Enabled = False
            Me.lblServerPassword.Enabled = False
            Me.txtDC.Enabled = False
            Me.txtServerName.Enabled = False
            Me.lblServerName.Enabled = False
            Me.lblDomainComponent.Enabled = False
            Me.butGetRootDSE.Enabled = False
        Else
            Me.chkLDAPServerSettings.Enabled = True
            SetLDAPServerSettingsControls()
        End If
    End Sub

    Private Sub chkLDAPServerSettings_CheckedChanged(sender As Object, e As EventArgs) Handles chkLDAPServerSettings.CheckedChanged
        SetLDAPServerSettingsControls()
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False

    End Sub

    ''' <summary>
    ''' Enables the server name, domain component, service account boxes and the RootDSE button only
    ''' when the server-settings box is checked. When it is unchecked, the test reads those values
    ''' from RootDSE instead.
    ''' </summary>
    Private Sub SetLDAPServerSettingsControls()
        Me.txtServerUserName.Enabled = Me.chkLDAPServerSettings.Checked
        Me.txtServerpwd.Enabled = Me.chkLDAPServerSettings.Checked
        Me.lbServerUserName.Enabled = Me.chkLDAPServerSettings.Checked
        Me.lblServerPassword.Enabled = Me.chkLDAPServerSettings.Checked
        Me.txtDC.Enabled = Me.chkLDAPServerSettings.Checked
        Me.txtServerName.Enabled = Me.chkLDAPServerSettings.Checked
        Me.lblServerName.Enabled = Me.chkLDAPServerSettings.Checked
        Me.lblDomainComponent.Enabled = Me.chkLDAPServerSettings.Checked
        Me.butGetRootDSE.Enabled = Me.chkLDAPServerSettings.Checked
    End Sub
    ''' <summary>
    ''' This handler and the ones below follow one rule: any user change to a setting used by the
    ''' connection test clears LDAPUserIsAuthenticated, so a successful result applies only to the
    ''' exact settings that were tested.
    ''' </summary>
    Private Sub txtSearchFilter_TextChanged(sender As Object, e As EventArgs) Handles txtSearchFilter.TextChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub txtPort_TextChanged(sender As Object, e As EventArgs) Handles txtPort.TextChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub chkSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSSL.CheckedChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub cboAuthType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAuthType.SelectedIndexChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub txtServerUserName_TextChanged(sender As Object, e As EventArgs) Handles txtServerUserName.TextChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub txtServerpwd_TextChanged(sender As Object, e As EventArgs) Handles txtServerpwd.TextChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub txtServerName_TextChanged(sender As Object, e As EventArgs) Handles txtServerName.TextChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

    Private Sub txtDC_TextChanged(sender As Object, e As EventArgs) Handles txtDC.TextChanged
        If Not PuttingDataInFields Then Session.AppSettings.LDAP.LDAPUserIsAuthenticated = False
    End Sub

End Class

End Namespace
