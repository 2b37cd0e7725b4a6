' Lets a user change either the desktop password or the mobile password of a PERSON record, inside
' a data view that inherits its edit handling from DtViewBase. The base view passes each unbound
' PERSON field to BxHandleUnboundData, which fills the name and ID boxes and keeps the stored
' password digest. BeginEdit decides whether the old-password box is shown. EndEdit validates the
' entered text, hashes it and writes it back through BxSetUnboundData before MyBase.EndEdit runs,
' and UpdateUITexts relabels the boxes for mobile mode. ChangeMobilePassword should be set before
' those three run, since all of them branch on it.
Imports ValleRo.Helpers

Imports BrideLia
Imports SelsaRel

Namespace DataForm
Public Class PasswordView
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Digest of the desktop password as received for PERSON.PASSWORD; the desktop branch of
    ''' EndEdit compares the digest of the typed old password against it.
    ''' </summary>
    Private _sOrigPassword As String
    ''' <summary>
    ''' Last non-blank ID received or set through UserID; a blank incoming ID falls back to it.
    ''' </summary>
    Private _sID As String
    ''' <summary>
    ''' Last non-blank name received or set through UserName; a blank incoming name falls back to
    ''' it.
    ''' </summary>
    Private _sName As String

    ''' <summary>
    ''' Builds the designer controls, then gives the data component the application session, which
    ''' BeginEdit later reads to compare the signed-in user with the edited one.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.PasswordViewData1.Session = Talbedex.Session

    End Sub

    Public Property UserName() As String
        Get
            Return _sName
        End Get
        Set(ByVal Value As String)
            _sName = Value
        End Set
    End Property
    Public Property UserID() As String
        Get
            Return _sID
        End Get
        Set(ByVal Value As String)
            _sID = Value
        End Set
    End Property

    Private _changeMobilePassword As Boolean = False
    ''' <summary>
    ''' False edits the desktop PASSWORD field, True edits MOBILEPASSWORD; the choice changes
    ''' labels, which old-password check runs, the length limits used and how the new value is
    ''' hashed.
    ''' </summary>
    Public Property ChangeMobilePassword() As Boolean
        Get
            Return _changeMobilePassword
        End Get
        Set(ByVal value As Boolean)
            _changeMobilePassword = value
        End Set
    End Property

    ''' <summary>
    ''' Only relabels in mobile mode, so call it after setting ChangeMobilePassword; with the flag
    ''' off the designer labels stay as they are.
    ''' </summary>
    Public Sub UpdateUITexts()
        If _changeMobilePassword Then
            Me.lblOldPassword.Text = TalbedexLang.LangMan.GetFormText("PasswordView", "lblElvilixPassword", "ELVILIX Password", TalbedexLang.LangMan.ReturnTextTypes.Text)
            Me.lblNewPassword.Text = TalbedexLang.LangMan.GetFormText("PasswordView", "lblNewMobilePassword", "New Mobile Password", TalbedexLang.LangMan.ReturnTextTypes.Text)
        End If
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ' Set again after MyBase.BeginEdit so name and ID stay read-only while the password
        ' boxes are edited.
        txtName.ReadOnly = True
        txtUserID.ReadOnly = True

        ' Editing someone else's record skips the old password: the old-password box is hidden, so
        ' EndEdit does not check it.
        Dim bIsDifferentUser As Boolean = PasswordViewData1.EditAllowed And Not (CType(PasswordViewData1.Session, BrideLia.Session).User.DbCode = PasswordViewData1.UserObj.DbCode)
        ' True in mobile mode when UserSecurity.Password is False, which hides the old-password
        ' box below.
        Dim bNoPasswordForMobilePasswordChange As Boolean = Me._changeMobilePassword And Not Talbedex.AppSettings.UserSecurity.Password
        ' Under LDAP the old password stays visible even for another user, so the mobile branch
        ' of EndEdit validates it through nValidUserData.
        Dim bLDAPAuthentication As Boolean = Me._changeMobilePassword And Talbedex.Session.GetSAMModuleOptions.OptionLDAPAuthentication AndAlso (Not Talbedex.Session.AppSettings Is Nothing AndAlso Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication)
        ' The LDAP case is tested first, so it wins even when the record belongs to another user
        ' or no old password is required.
        If bLDAPAuthentication Then
            Me.txtOldPassword.Focus()
        ElseIf bIsDifferentUser Or bNoPasswordForMobilePasswordChange Then
            'hide old password textbox and the inherted property for the daddy
            Me.txtOldPassword.Visible = False
            Me.BxReCreateLayout()
            Me.txtNewPassword.Focus()
        Else
            Me.txtOldPassword.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every rejection shows a message, moves focus to the box at fault and throws, so the caller
    ''' sees the edit fail and the user can retry.
    ''' </summary>
    Public Overrides Sub EndEdit()
        Dim sCaption As String
        Dim sMsg As String
        sCaption = TalbedexLang.LangMan.GetuniversalText("password_error", "Password Error")
        PasswordViewData1.StoreMobilePassword = _changeMobilePassword

        Dim sPassword As String

        If Not _changeMobilePassword Then
            ' The box is hidden for another user's record, for an empty stored password or for the
            ' mobile no-password case, and then no old-password check runs.
            If txtOldPassword.Visible Then
                ' The typed text is hashed before comparing, because _sOrigPassword holds the
                ' stored digest and not the plain password.
                If Not GenerateHashDigest(txtOldPassword.Text) = _sOrigPassword Then
                    sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_old_password", "Old Password is incorrect")
                    MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtOldPassword.Focus()
                    ' Each failed check throws, so MyBase.EndEdit is never reached and nothing
                    ' is written.
                    Throw New Exception()
                End If
            End If
            If Not txtNewPassword.Text = txtConfirm.Text Then
                sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_new_password", "The passwords you typed do not match. Type the new password in both text boxes.")
                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNewPassword.Focus()
                Throw New Exception()
            End If
            ' Len counts the raw text, spaces included; with PasswordLenght 8, "abc 1234" has 8
            ' characters and passes, while "abc123" fails.
            If Len(txtNewPassword.Text) < Talbedex.AppSettings.UserSecurity.PasswordLenght Then
                ' %1 is filled with the minimum length and %2 with the PasswordLifeCycle count.
                sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_password_length", "Your password must be at least %1 characters and cannot repeat any of your previous %2 passwords. Please type a different password, which meets there requirements in both text boxes.", Talbedex.AppSettings.UserSecurity.PasswordLenght.ToString(), Talbedex.AppSettings.UserSecurity.PasswordLifeCycle.ToString())
                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNewPassword.Focus()
                Throw New Exception()
            End If
        Else
            If txtOldPassword.Visible Then
                Dim oLoginData As ValleRo.BxData.LoginData
                ' In mobile mode the old password is checked through nValidUserData; under LDAP
                ' the plain text is sent, otherwise its digest.
                If Talbedex.Session.GetSAMModuleOptions.OptionLDAPAuthentication AndAlso (Not Talbedex.Session.AppSettings Is Nothing AndAlso Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication) Then
                    oLoginData = New ValleRo.BxData.LoginData(txtUserID.Text, txtOldPassword.Text)
                Else
                    oLoginData = New ValleRo.BxData.LoginData(txtUserID.Text, GenerateHashDigest(txtOldPassword.Text))
                End If
                ' Taken from the plain text, trimmed, because the login data may hold only the
                ' digest.
                oLoginData.EnteredPasswordLength = txtOldPassword.Text.Trim.Length
                Dim userObj As ValleRo.RenleRo.User = Nothing
                Dim nValidData As Integer = Talbedex.Session.nValidUserData(oLoginData, userObj)
                ' Any nonzero result counts as a wrong password, whatever its code.
                If Not nValidData = 0 Then
                    sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_elvilix_password", "ELVILIX Password is incorrect")
                    MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtOldPassword.Focus()
                    Throw New Exception()
                End If
            End If
            If Not txtNewPassword.Text = txtConfirm.Text Then
                sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_new_password", "The passwords you typed do not match. Type the new password in both text boxes.")
                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNewPassword.Focus()
                Throw New Exception()
            End If
            ' Mobile mode uses the MobileSecurity limits in place of the UserSecurity ones.
            If Len(txtNewPassword.Text) < Talbedex.AppSettings.MobileSecurity.PasswordLenght Then
                sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_password_length", "Your password must be at least %1 characters and cannot repeat any of your previous %2 passwords. Please type a different password, which meets there requirements in both text boxes.", Talbedex.AppSettings.MobileSecurity.PasswordLenght.ToString(), Talbedex.AppSettings.MobileSecurity.PasswordLifeCycle.ToString())
                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNewPassword.Focus()
                Throw New Exception
            End If
            ' The message lists the allowed characters as returned by GetSpecialCharactersString.
            If Not IsTextMobileCompatiable(txtNewPassword.Text) Then
                sMsg = TalbedexLang.LangMan.GetDialogText("password_contains_wrong_chars", "The password contains characters that aren't allowed. The allowed characters are: %1", GetSpecialCharactersString)
                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNewPassword.Focus()
                Throw New Exception
            End If
            ' Complexity is enforced only when MobileSecurity.PasswordComplexity is on; the
            ' desktop branch has no such check.
            If Talbedex.AppSettings.MobileSecurity.PasswordComplexity AndAlso Not IsPasswordComplex(txtNewPassword.Text) Then
                sMsg = TalbedexLang.LangMan.GetDialogText("password_not_complex", "The submitted password is not complex enough. It should contain: a upper case letter, a lower case letter, a number and a special character.")
                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNewPassword.Focus()
                Throw New Exception
            End If
        End If
        ' The desktop password is hashed before the history check, while the mobile password stays
        ' plain text until after UsedPassword and is then salted.
        If Not _changeMobilePassword Then
            sPassword = GenerateHashDigest(txtNewPassword.Text)
        Else
            sPassword = txtNewPassword.Text
        End If
        ' False means the password is not a repeat and may be stored; a repeat goes to the Else
        ' branch and shows the length-and-history message.
        If PasswordViewData1.UsedPassword(PasswordViewData1.UserObj, sPassword, _changeMobilePassword) = False Then
            If Not _changeMobilePassword Then
                BxSetUnboundData("PERSON", "PASSWORD", sPassword)
                ' LASTPWC gets today's date, and the session is given the same date.
                BxSetUnboundData("PERSON", "LASTPWC", Today())
                Talbedex.Session.RefreshPasswordDate(Today)
            Else
                ' The mobile digest mixes a mobile salt with the database GUID bytes, and that
                ' salt is also written as a string into MOBILEPASSWORDSALT next to the digest.
                Dim salt As Byte() = GallaVik.Crypto.GetMobileSalt
                Dim guid As Byte() = Talbedex.Session.GetDatabaseGuid.ToByteArray
                sPassword = GallaVik.Crypto.GenerateMobileHashDigest(sPassword, salt, guid)
                BxSetUnboundData("PERSON", "MOBILEPASSWORD", sPassword)
                BxSetUnboundData("PERSON", "MOBILEPASSWORDDATE", Today())
                BxSetUnboundData("PERSON", "MOBILEPASSWORDSALT", GallaVik.Crypto.CreatByteArrayString(salt))
                Talbedex.Session.RefreshMobilePasswordDate(Today)
            End If
            ' Called only after every PERSON field has been set, so the base edit sees the new
            ' values.
            MyBase.EndEdit()
        Else
            ' A repeated password reuses the length-and-history message, filled from the settings
            ' of the active mode.
            If Not _changeMobilePassword Then
                sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_password_length", "Your password must be at least %1 characters and cannot repeat any of your previous %2 passwords. Please type a different password, which meets there requirements in both text boxes.", Talbedex.AppSettings.UserSecurity.PasswordLenght.ToString(), Talbedex.AppSettings.UserSecurity.PasswordLifeCycle.ToString())
            Else
                sMsg = TalbedexLang.LangMan.GetDialogText("Wrong_password_length", "Your password must be at least %1 characters and cannot repeat any of your previous %2 passwords. Please type a different password, which meets there requirements in both text boxes.", Talbedex.AppSettings.MobileSecurity.PasswordLenght.ToString(), Talbedex.AppSettings.MobileSecurity.PasswordLifeCycle.ToString())
            End If
            MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNewPassword.Focus()
            Throw New Exception()
        End If

        ' Reached only when MyBase.EndEdit returns without throwing.
        sCaption = TalbedexLang.LangMan.GetuniversalText("password_changed", "Password Changed")
        sMsg = TalbedexLang.LangMan.GetDialogText("password_changed", "Password successfully changed.")

        MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

    End Sub


    ''' <summary>
    ''' Returns True for every table and field, so all values count as handled, including the ones
    ''' ignored here.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean

        If sTable = "PERSON" Then
            Select Case sField

                Case "NAME"
                    ' A blank or Nothing value, such as "  ", keeps the name already in _sName, so
                    ' a name preset through UserName is not wiped.
                    If Len(Trim(CType(value, String))) = 0 Then
                        txtName.Text = _sName
                    Else
                        txtName.Text = CType(value, String)
                        _sName = txtName.Text
                    End If

                Case "ID"
                    ' Same fallback as NAME: a blank ID keeps _sID.
                    If Len(Trim(CType(value, String))) = 0 Then
                        txtUserID.Text = _sID
                    Else
                        txtUserID.Text = CType(value, String)
                        _sID = txtUserID.Text
                    End If

                Case "PASSWORD"
                    ' Under LDAP the stored value is not kept here; the mobile branch of EndEdit
                    ' checks the old password through nValidUserData instead.
                    If Talbedex.Session.GetSAMModuleOptions.OptionLDAPAuthentication AndAlso (Not Talbedex.Session.AppSettings Is Nothing AndAlso Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication) Then
                    Else
                        _sOrigPassword = CType(value, String)
                        ' A stored value equal to the digest of an empty string marks an account
                        ' without a password, so there is nothing to confirm and the old-password
                        ' box is hidden.
                        If _sOrigPassword = GenerateHashDigest("") Then
                            'hide old password textbox and the inherted property for the daddy
                            Me.txtOldPassword.Visible = False
                            Me.BxReCreateLayout()
                        End If
                    End If

                Case "MOBILEPASSWORD"
                    'do NOT show the password

                Case ""

                Case Else
            End Select
        End If

        Return True  'indicate that value is handled
    End Function

    ''' <summary>
    ''' The two password fields get their own display names; every other field uses the base lookup.
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        If sField = "PASSWORD" Then
            Return TalbedexLang.LangMan.GetuniversalText("User_password", "Password")
        ElseIf sField = "MOBILEPASSWORD" Then
            Return TalbedexLang.LangMan.GetuniversalText("Mobile_password", "Mobile Password")
        Else
            Return MyBase.GetFriendlyNameByField(sTable, sField)
        End If
    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String

        ' Both password fields report Nothing, while the salt and LASTPWC report an empty string;
        ' other fields and other tables go to the base.
        If sTable = "PERSON" And sField = "PASSWORD" Then
            Return Nothing  'indicating that we don't know the old friendly value since we can't access this password value anyway
        ElseIf sTable = "PERSON" And sField = "MOBILEPASSWORD" Then
            Return Nothing  'indicating that we don't know the old friendly value since we can't access this password value anyway
        ElseIf sTable = "PERSON" And sField = "MOBILEPASSWORDSALT" Then
            Return ""
        ElseIf sTable = "PERSON" And sField = "LASTPWC" Then
            Return ""
        Else
            Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
        End If
    End Function

    ''' <summary>
    ''' Whether the password holds an upper case letter, a lower case letter, a number and a special
    ''' character, as the password_not_complex message asks.
    ''' </summary>
    Private Function IsPasswordComplex(ByVal password As String) As Boolean
        ' "Ab1!" passes, while "Ab12" fails because every character is a letter or digit; spaces
        ' and punctuation both count as special characters.
        Return password.Any(AddressOf Char.IsUpper) AndAlso password.Any(AddressOf Char.IsLower) AndAlso
               password.Any(AddressOf Char.IsDigit) AndAlso password.Any(Function(c) Not Char.IsLetterOrDigit(c))
    End Function

End Class
End Namespace
