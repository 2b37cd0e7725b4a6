Imports BrideLia.ClientServices
Imports BrideLia
Imports BrideLia.DataAware
Imports ValleRo.BxConst
Imports System.Data.OleDb
Imports ValleRo.RenleRo
Imports ValleRo.BxData
Imports ValleRo
Imports System.Windows.Forms
Imports NorroRio.NorroRio
Imports NorroRio
Imports PriroVio
Imports RenmeNia
Imports NorleRen
Imports NorleRen.Tree
Imports RenmeNia.DataForm
Imports RenmeNia.BxDataForm
Imports TalbedexLang
Imports ValleRo.BxConst.ApproveTypes
Imports System.Environment
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Configuration

''' <summary>
''' Serves as the shared front end through which the Windows Forms client reaches one data-aware
''' session. Login first chooses between a session built in this process and one reached through a
''' .NET Remoting proxy. It then drives the login dialog and password prompts, checks the database
''' version and may run a database conversion behind a progress bar. After that, every other method
''' reads the same shared Session; most wrap its calls in
''' BeginTransaction/CommitTransaction/RollbackTransaction, collect electronic signatures, show
''' localized message boxes and refresh the trees. InitializeRemoting has to run before Login in
''' client-server mode, because it sets the URL Login connects to. Login has to succeed before
''' anything that reads Session or AppSettings, and ApplicationExitEventHandler closes the session
''' at shutdown.
''' </summary>
Public Class Talbedex
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Set only by InitializeRemoting. Login appends "/ClientServices" to this URL to reach the
    ''' server object, and the socket-error message in Login shows it. It stays Nothing until
    ''' InitializeRemoting runs, so client-server login depends on that call coming first.
    ''' </summary>
    Private Shared remotingUrl As String = Nothing
    ''' <summary>
    ''' Backing field for AppMode. Login branches on it, and the UNDEFINED default makes Login throw
    ''' NotSupportedException, which its general handler then reports. RegisterLease also reads it,
    ''' through AppMode, to decide whether remote leases matter.
    ''' </summary>
    Private Shared _actStandAlone As AppModes = AppModes.UNDEFINED

    ''' <summary>
    ''' Callback object that the server can call across the remoting boundary. It inherits
    ''' MarshalByRefObject, so the server receives a proxy to this instance rather than a copy. Ping
    ''' records that a server call got through; ShowMessage forwards a warning box to the UI.
    ''' </summary>
    Private Class ClientClass
        Inherits MarshalByRefObject
        Implements IClient

        ''' <summary>
        ''' Starts False and becomes True only through Ping or through the property setter. Nothing
        ''' else changes it, so reading True means at least one server call or an explicit set has
        ''' happened.
        ''' </summary>
        Private _ServerCanDoCallbacks As Boolean = False
        Public Sub Ping() Implements IClient.Ping
            _ServerCanDoCallbacks = True
        End Sub

        Public Property ServerCanDoCallbacks() As Boolean
            Get
                Return _ServerCanDoCallbacks
            End Get
            Set(ByVal Value As Boolean)
                _ServerCanDoCallbacks = Value
            End Set
        End Property

        ''' <summary>
        ''' OneWay makes the remote caller return at once instead of waiting for the message box to
        ''' close. It also means that any exception raised here is not carried back to the server.
        ''' </summary>
        <OneWay()> _
        Public Sub ShowMessage(ByVal caption As String, ByVal message As String) Implements IClient.ShowMessage
            Talbedex.ShowMessage(caption, message)
        End Sub

        ''' <summary>
        ''' A Nothing lifetime service gives the object an infinite lease, so the server's reference
        ''' to this callback stays valid for the whole client process.
        ''' </summary>
        Public Overrides Function InitializeLifetimeService() As Object
            '// Ei vanheneta (tämä palauttaa arvon Nothing)
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Shared instance used where an instance method is required: ProgressValueChanges as the
    ''' session's event handler and DatabaseConversionThread as a thread start or a direct call.
    ''' </summary>
    Shared TalbedexInstance As New Talbedex
    ''' <summary>
    ''' Proxy or local ClientServices object. In stand-alone mode it is created directly in Login;
    ''' in client-server mode it comes from Activator.GetObject.
    ''' </summary>
    Private Shared clientServ As ClientServices
    ''' <summary>
    ''' The one session used by every method of this class. It is Nothing until Login creates it,
    ''' and AppSettings and many methods dereference it without checking.
    ''' </summary>
    Private Shared _session As BrideLia.DataAware.DataAwareSession
    ''' <summary>
    ''' Created after the session in both modes; ApplicationExitEventHandler stops it on exit.
    ''' </summary>
    Private Shared _EnsureKeepAlive As EnsureKeepAlive
    ''' <summary>
    ''' Created only in client-server mode, around the directly constructed session.
    ''' </summary>
    Private Shared _LicenseSessionHandler As LicenseSessionHandler
    Private Shared _ElectronicSignatureHandler As CysaTix.SignatureHandler

    ''' <summary>
    ''' Login supports only STAND_ALONE and CLIENT_SERVER. multiUserInProcess carries the same value
    ''' as CLIENT_SERVER, so code comparing against either name takes the same branch.
    ''' </summary>
    Public Enum AppModes
        UNDEFINED = 0
        STAND_ALONE
        CLIENT_SERVER
        multiUserInProcess = CLIENT_SERVER
    End Enum


    ''' <summary>
    ''' Plain shared holder that callers assign. CopyPosition, CopyDevice, Link, LinkSpare and
    ''' UnLink call VerifySignature and SaveSignatureData on it without a null check, so it has to
    ''' be assigned before those run.
    ''' </summary>
    Public Shared Property ElectronicSignatureHandler() As CysaTix.SignatureHandler
        Get
            Return _ElectronicSignatureHandler
        End Get
        Set(ByVal Value As CysaTix.SignatureHandler)
            _ElectronicSignatureHandler = Value
        End Set
    End Property

    ''' <summary>
    ''' Created once together with the class. Because ClientClass overrides
    ''' InitializeLifetimeService, a remoted reference to this instance does not time out.
    ''' </summary>
    Private Shared _clientClass As New ClientClass()
    ''' <summary>
    ''' Order matters here: the logout audit entry is written while the session and user still
    ''' exist, then Logout, then Dispose, then the keep-alive is stopped so it no longer touches a
    ''' released session. A SocketException is ignored because the server side is already gone; any
    ''' other error is shown in a box. GC.Collect runs in every case, including when Session is
    ''' Nothing.
    ''' </summary>
    Public Shared Sub ApplicationExitEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            '/ Toimitaan Sessionin avulla
            If Session IsNot Nothing Then
                If Session.User IsNot Nothing Then
                    ' Inner Try so that a failure while writing the audit record cannot prevent
                    ' Logout and Dispose from running.
                    Try
                        Session.AddNewRecordToLog(TalbedexLang.LangMan.GetuniversalText("LOGOUT", "Logout"), _
                        Session.User.ToString, "", TalbedexLang.LangMan.GetuniversalText("LOGOUT", "Logout"))
                    Catch
                    End Try
                End If

                Session.Logout()
                Session.Dispose()
                If _EnsureKeepAlive IsNot Nothing Then _EnsureKeepAlive.StopKeepAlive()
            End If
        Catch se As System.Net.Sockets.SocketException
            '' suljettu ohjelma suoraan ilman logout komentoa. Ei voi tehdä mitään
        Catch exp As Exception
            MessageBox.Show(exp.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        GC.Collect()
    End Sub

    Public Shared Property AppMode() As AppModes
        Get
            Return _actStandAlone
        End Get
        Set(ByVal Value As AppModes)
            _actStandAlone = Value
        End Set
    End Property

    Public Shared ReadOnly Property ClientServices() As ClientServices
        Get
            Return clientServ
        End Get
    End Property

    Public Shared ReadOnly Property Session() As DataAwareSession
        Get
            Return _session
        End Get
    End Property

    ''' <summary>
    ''' Raised only from the UserInterfaceEditLock setter and only on a real change, with the new
    ''' value as its argument.
    ''' </summary>
    Public Shared Event UIEditLockChangedEvent As UIEditLockChangedEventDelegate
    Private Shared _userInterfaceEditLock As Boolean
    ''' <summary>
    ''' The early Exit Property on an unchanged value stops subscribers from receiving duplicate
    ''' notifications. For example, setting True twice raises the event only once.
    ''' </summary>
    Public Shared Property UserInterfaceEditLock() As Boolean
        Get
            Return _userInterfaceEditLock
        End Get
        Set(ByVal value As Boolean)
            If _userInterfaceEditLock = value Then Exit Property
            _userInterfaceEditLock = value
            RaiseEvent UIEditLockChangedEvent(value)
        End Set
    End Property

    ''' <summary>
    ''' Reads straight through _session, so it throws NullReferenceException if used before Login
    ''' creates the session. Login's own retry loop relies on it after the session exists.
    ''' </summary>
    Public Shared ReadOnly Property AppSettings() As AppSettings
        Get
            Return _session.AppSettings
        End Get
    End Property

    ''' <summary>
    ''' Progress bar placed on the conversion form. ProgressValueChanges and ProgressBarInvoker
    ''' update it, and it is Nothing until a database conversion starts.
    ''' </summary>
    Private Shared progbar As ProgressBar
    ''' <summary>
    ''' Conversion progress form. DatabaseConversionThread also uses it as the owner of its message
    ''' boxes, so they appear above it.
    ''' </summary>
    Private Shared frmUniversalMessage As frmUniversalMessage
    ''' <summary>
    ''' Carries the result of DatabaseConversionThread back to Login. This works on the worker
    ''' thread too, because Login reads it only after the thread has ended.
    ''' </summary>
    Private Shared _conversionReturnValue As Int32
    ''' <summary>
    ''' Once the user accepts conversion warnings this stays True for the rest of the process.
    ''' Retries of the conversion then pass True to ConvertDatabase.
    ''' </summary>
    Private Shared _convertDespiteOfWarnings As Boolean = False

    ''' <summary>
    ''' Returns 0 on success, otherwise an EN_LoginErrors value: Unknown, the last failed login
    ''' code, or a conversion result. Several failures show a message and throw a Bx exception
    ''' instead, and the catch blocks at the end pass exceptions on to the caller after optionally
    ''' showing a box.
    ''' </summary>
    Public Shared Function Login() As Int32
        ' Command-line parsing is skipped entirely in the light version. For each argument the
        ' prefix is compared, then Right drops the prefix plus one separator character. For
        ' example "/DB:Plant" has length 9, Right(…, 5) gives "Plant", and "/P:12" gives "12".
        ' "/PWD" is tested before "/P", and "/DB" before "/D", so a longer prefix is not captured
        ' by a shorter one. Continue For stops at the first match.
        If Not VeltaRia.ProtectionKeyServer.Key.GetOptions.OptionLightVersion Then
            Dim Args() As String
            Args = System.Environment.GetCommandLineArgs()
            If Args.Length > 1 Then
                ' Set as soon as any argument besides the executable path is present, even one
                ' that matches no prefix. That alone makes GetLoginData try a silent login.
                RunWithParametersClass.ParametersUsed = True
                For Each argument As String In Args
                    If Left(argument, 3) = "/DB" Then RunWithParametersClass.DatabaseName = Right(argument, argument.Length - 4) : Continue For
                    If Left(argument, 5) = "/LANG" Then RunWithParametersClass.Language = Right(argument, argument.Length - 6) : Continue For
                    If Left(argument, 5) = "/USER" Then RunWithParametersClass.UserID = Right(argument, argument.Length - 6) : Continue For
                    If Left(argument, 4) = "/PWD" Then RunWithParametersClass.UserPassword = Right(argument, argument.Length - 5) : Continue For
                    If Left(argument, 2) = "/P" Then RunWithParametersClass.PositionID = Right(argument, argument.Length - 3) : Continue For
                    If Left(argument, 2) = "/D" Then RunWithParametersClass.DeviceID = Right(argument, argument.Length - 3) : Continue For
                Next
            End If
        End If

        Try
            ' Loaded first so that the LangMan texts used by the startup error dialogs below can
            ' resolve in the stored language.
            LanguageSettings.readLanguageFromFileAtStartup()
            Dim SAMOptions As BrideLia.ClientServices.SAMModuleData
            Dim nOk As Int32
            ' Stand-alone mode builds ClientServices locally and takes its session from
            ' GetSession(Nothing). The progress handler is attached without a guard here.
            If _actStandAlone = AppModes.STAND_ALONE Then
                If VeltaRia.ProtectionKeyServer.Key.GetOptions.NoLicenseKey Then
                    '/ Ei licensekey, laitetaan Access-database rajoitettuun versioon
                    Connection.LimitedDemoVersionDb = True
                End If

                ' The session is created before the callback flag, the progress handler and the
                ' keep-alive, since all three take or modify it.
                clientServ = New BrideLia.ClientServices
                _session = clientServ.GetSession(Nothing)
                UpdateCallbackSetting()
                AddHandler _session.ProgressValueChanges, AddressOf TalbedexInstance.ProgressValueChanges

                _EnsureKeepAlive = New EnsureKeepAlive(_session)
                SAMOptions = clientServ.GetSAMModuleData

            ElseIf _actStandAlone = AppModes.CLIENT_SERVER Then
                ' Activator.GetObject returns a proxy without contacting the server. The first
                ' real network call is VerifyClientVersionNumberCompability, so an unreachable
                ' host surfaces there as a SocketException and reaches the socket handler at the
                ' end of Login.
                clientServ = CType(Activator.GetObject(GetType(ClientServices), String.Concat(remotingUrl, "/ClientServices")), BrideLia.ClientServices)
                clientServ.VerifyClientVersionNumberCompability(Application.ProductVersion)

                If clientServ.GetSAMModuleOptions.NoLicenseKey Then
                    '/ Ei licensekey, laitetaan Access-database rajoitettuun versioon
                    Connection.LimitedDemoVersionDb = True
                End If

                '/ Kopioidaan palvelimelta käyttöliittymien tekstitiedosto apin kautta
                '/ (Voi olla jo kopioitu esim ohjelman asennuksen yhteydessä)
                '/ Jos teksttiedoston ko. kielille ei ole synkistetty versioidensa kanssa, graafinen user-interface ei toimi
                Dim uiTextSettings As IDictionary = CType(ConfigurationManager.GetSection("UserInterfaceTexts"), IDictionary)
                ' The trimmed value must be exactly "false", case-sensitive, to fetch texts from
                ' the server. Any other value takes the local-file branch.
                If Trim(uiTextSettings("UseLocal").ToString()) = "false" Then
                    ' Copies the server's UI text file only when the hash check fails. It then
                    ' switches the language setting to the file-name part of the server path, the
                    ' text after the last backslash; for "C:\a\b.xml" that is "b.xml".
                    If Not LicenseSessionHandler.UITextFileHashCheck() Then  '/2214
                        LicenseSessionHandler.CopyUITextsFromServerToLocalFile(LanguageSettings.getLanguage())
                        Dim fullDestFilePath As String = ClientServices.GetCorrectServerUIFileName("TalbedexUILangData.xml", LanguageSettings.getLanguage())
                        LanguageSettings.setLanguage(fullDestFilePath.Substring(fullDestFilePath.LastIndexOf("\") + 1))
                    End If
                Else
                    LicenseSessionHandler.CopyUITextsFromELVILIXFileToLocalFile()
                End If

                ' In client-server mode the session is constructed directly rather than obtained
                ' from clientServ.GetSession. The license handler wraps this same instance.
                _session = New BrideLia.DataAware.DataAwareSession(Nothing)
                _LicenseSessionHandler = New LicenseSessionHandler(_session)
                UpdateCallbackSetting()
                ' UpdateCallbackSetting has just set the flag to True, so this guard passes.
                ' Errors while subscribing are swallowed so login continues, only without progress
                ' updates.
                If Session.IsServerCallBacksAllowed Then
                    Try
                        AddHandler _session.ProgressValueChanges, AddressOf TalbedexInstance.ProgressValueChanges
                    Catch ex As Exception
                        '/ all good
                    End Try
                End If
                _EnsureKeepAlive = New EnsureKeepAlive(_session)

                ' Puts the session's UIText object under lease management so that the remote text
                ' source stays alive for later LangMan lookups.
                RegisterLease(_session.UIText)

                SAMOptions = clientServ.GetSAMModuleData

            Else
                Throw New NotSupportedException
            End If
            ' From here on LangMan reads texts from the session. Before this point LangMan calls
            ' fall back on their default strings.
            LangMan.SetUITextSource(CType(_session.UIText, ValleRo.IUITextSource))

            ' When the regional decimal and group separators are the same character, the user is
            ' warned and Login returns Unknown without attempting a login. The session created
            ' above stays alive.
            If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator Then
                MessageBox.Show(LangMan.GetDialogText("Illegal_Regional_Settings", "Decimal symbol and Digit grouping symbol may not have the same symbol. ELVILIX can not be started before these settings are changed in Control Panel's Regional and Language Options."), LangMan.GetDialogText("Regional_setting_conflict", "Regional and Language Options Conflict"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return EN_LoginErrors.Unknown
            End If

            ' nTimeOut counts attempts. A Nothing from GetLoginData, meaning the dialog gave no
            ' data, ends login with Unknown. On each failure the master-user fallback is tried
            ' first, and only then bUserSecurityMessage.
            Dim nTimeOut As Int32
            Do
                Dim LoginData As LoginData = GetLoginData()
                If LoginData Is Nothing Then Return EN_LoginErrors.Unknown
                nOk = _session.Login(LoginData)
                nTimeOut += 1
                If nOk <> 0 Then
                    Dim masterPwd As String = ""
                    ' With LDAP authentication active the master password is compared in plain
                    ' form. Otherwise it is compared as GenerateHashDigest output, which means the
                    ' password in LoginData has to be in that same hashed form in the non-LDAP
                    ' case.
                    If Session.GetSAMModuleOptions.OptionLDAPAuthentication AndAlso Session.AppSettings.LDAP.UseLDAPAuthentication Then
                        masterPwd = SAMOptions.MasterPassword
                    Else
                        masterPwd = Helpers.GenerateHashDigest(SAMOptions.MasterPassword)
                    End If
                    ' Master login requires the user ID to equal the license model serial number.
                    ' Then either password security is on and the password matches, or password
                    ' security is off and any password is accepted. SetMasterUser then installs a
                    ' synthetic supervisor user and nOk becomes 0.
                    If LoginData.UserID = SAMOptions.ModelSerNum.ToString AndAlso ((_session.AppSettings.UserSecurity.Password AndAlso LoginData.Password = masterPwd) Or Not _session.AppSettings.UserSecurity.Password) Then
                        _session.SetMasterUser(SAMOptions.ModelSerNum.ToString, "Master Supervisor")
                        nOk = 0
                    Else
                        ' An empty Then branch means a False result just loops again, possibly
                        ' with nOk reset to 0 by a successful password change. True marks a fatal
                        ' state such as locked, expired or not in a site group.
                        If Not bUserSecurityMessage(nOk, _session.User, LangMan.GetuniversalText("Loginmsg_header", "User Login")) Then
                        Else
                            ' Fatal states leave nOk non-zero, so the session is disposed here
                            ' before the loop is left and the code then falls through to the
                            ' serial check and the return.
                            If nOk <> 0 Then _session.Dispose()
                            Exit Do
                        End If
                    End If
                End If

            Loop Until nOk = 0 Or (AppSettings.UserSecurity.UserLock And nTimeOut >= AppSettings.UserSecurity.IllegalLoginAttemps) Or _
                      (Not AppSettings.UserSecurity.UserLock And nTimeOut >= 3)

            ' Runs whether login succeeded or not. A listed serial returns Unknown after the box,
            ' and the box's button choice doesn't change that.
            If Helpers.checkIfDisabledSerial(Helpers.SerialType.SAM.ToString, Helpers.ProductType.Unknown.ToString, SAMOptions.ModelSerNum.ToString) Then
                MessageBox.Show(LangMan.GetDialogText("disabled_licensekey", "This License Key (serial number %1) is Blacklisted and not allowed to be used with Vellelia® ELVILIX. Contact Vellelia Helpdesk (support@vendor.example) for more information.", SAMOptions.ModelSerNum.ToString), LangMan.GetuniversalText("Failed", "Failed"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                Return EN_LoginErrors.Unknown
            End If

            ' Stand-alone mode checks the local protection key and client-server mode asks the
            ' server's module options. In either mode Cancel in the evaluation-mode prompt aborts
            ' with Unknown.
            If nOk = 0 Then
                If _actStandAlone = AppModes.STAND_ALONE Then
                    If VeltaRia.ProtectionKeyServer.Key.GetOptions.NoLicenseKey Then
                        Dim result As DialogResult = MessageBox.Show(LangMan.GetDialogText("No_licenseKey_Limited", "No License Key found, ELVILIX will only operate in Limited Evaluation mode."), LangMan.GetuniversalText("Limited_Evaluation_Version", "Limited Evaluation Version"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                        If result = DialogResult.Cancel Then
                            Return EN_LoginErrors.Unknown
                        End If
                    End If

                ElseIf _actStandAlone = AppModes.CLIENT_SERVER Then
                    If clientServ.GetSAMModuleOptions.NoLicenseKey Then
                        Dim result As DialogResult = MessageBox.Show(LangMan.GetDialogText("No_licenseKey_Limited", "No License Key found, ELVILIX will only operate in Limited Evaluation mode."), LangMan.GetuniversalText("Limited_Evaluation_Version", "Limited Evaluation Version"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                        If result = DialogResult.Cancel Then
                            Return EN_LoginErrors.Unknown
                        End If
                    End If
                End If

                ' Applies only when the license option, the general setting and the user's mobile
                ' flag are all set. GetMobileUserState returns 0 for a valid password, so the
                ' Select then does nothing.
                If _session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso _session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso _session.User.MobileUser Then
                    Dim mobileUserState As ValleRo.MobileUserStates = GetMobileUserState(_session.User, _session.AppSettings.MobileSecurity.PasswordChangePeriod, _session.AppSettings.MobileSecurity.PasswordChangeWarningTime)
                    Dim message As String = Nothing
                    Dim caption As String = LangMan.GetuniversalText("Loginmsg_header", "User Login")
                    Dim loginUser As RenleRo.User = _session.User
                    Select Case mobileUserState
                        Case ValleRo.MobileUserStates.PASSWORD_EXPIRED
                            message = LangMan.GetDialogText("loginmessage_mobile_password_expired", "Your mobile password has expired. Do you want to change it now?")
                            If MessageBox.Show(message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ' The True argument is passed only here, in the mobile-password
                                ' flows; the regular password flows in bUserSecurityMessage pass
                                ' False.
                                Dim pwd As New frmPassword(loginUser.DbCode, loginUser.ToString, loginUser.UserID, True)
                                If pwd.ShowDialog() = DialogResult.OK Then
                                    If _session.AppSettings.AuditTrail.Enabled Then
                                        Session.AddNewRecordToLog(LangMan.GetFormText("UserView", "User", LangMan.ReturnTextTypes.Form_Header), _
                                                               _session.User.ToString, LangMan.GetuniversalText("MODIFIED", "Modified"), "PERSON", "MOBILEPASSWORD", LangMan.GetuniversalText("Mobile_password", "Mobile Password"))
                                    End If
                                End If
                                ' Disposed whether or not the user confirmed, and the audit record
                                ' is written only when OK and audit trail are both on.
                                pwd.Dispose()
                            End If
                        Case ValleRo.MobileUserStates.COMING_PASSWORD_EXPIRATION
                            ' Days shown = days from today to (MobilePasswordChanged +
                            ' PasswordChangePeriod), plus 1. With a period of 90 and a password
                            ' changed 85 days ago, expiry is 5 days away and the prompt says 6.
                            message = LangMan.GetDialogText("loginmessage_mobile_password_expiring", "Your mobile password will expire within %1 days. Do you want to change it now?", CType(DateDiff(DateInterval.Day, Today, DateAdd(DateInterval.Day, AppSettings.MobileSecurity.PasswordChangePeriod, loginUser.MobilePasswordChanged)) + 1, String))
                            If MessageBox.Show(message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Dim pwd As New frmPassword(loginUser.DbCode, loginUser.ToString, loginUser.UserID, True)
                                If pwd.ShowDialog() = DialogResult.OK Then
                                    If _session.AppSettings.AuditTrail.Enabled Then
                                        Session.AddNewRecordToLog(LangMan.GetFormText("UserView", "User", LangMan.ReturnTextTypes.Form_Header), _
                                                               _session.User.ToString, LangMan.GetuniversalText("MODIFIED", "Modified"), "PERSON", "MOBILEPASSWORD", LangMan.GetuniversalText("Mobile_password", "Mobile Password"))
                                    End If
                                End If
                                pwd.Dispose()
                            End If
                    End Select
                End If

                ' The login audit record is written only after the mobile-password prompts have
                ' been handled.
                If _session.AppSettings.AuditTrail.Enabled Then Session.AddNewRecordToLog(LangMan.GetuniversalText("LOGIN", "Login"), _session.User.ToString, "", LangMan.GetuniversalText("LOGIN", "Login"))

                '/ Aseta mahdolliset 30 päivän tapahtumarajoitukset
                Try
                    ' Passing True to each of the four item-count checks applies the limits at
                    ' login. A BxNoErrorMessageException is shown here and rethrown, and the outer
                    ' handler for that type passes it on without a second box.
                    _session.TestItemCountLimits(True, TargetTypes.Position)
                    _session.TestItemCountLimits(True, TargetTypes.Device)
                    _session.TestItemCountLimits(True, TargetTypes.PositionFunction)
                    _session.TestItemCountLimits(True, TargetTypes.DeviceFunction)
                Catch ex As BxNoErrorMessageException
                    Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
                    MessageBox.Show(ex.Message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Throw ex
                End Try

                ' nOk is replaced by the database version check. A non-supervisor who gets
                ' WrongDBVersion falls through to the final ElseIf, because any non-zero Int32
                ' counts as True there, and sees the "incorrect version" message.
                nOk = _session.IsCorrectDBVersion()
                If nOk = EN_LoginErrors.WrongDBVersion And Session.User.Supervisor Then
                    Dim Caption As String = "ELVILIX v" & Application.ProductVersion.ToString
                    Dim message As String
                    Dim lastVersion As String = _session.GetCurrentDBVersion()
                    Dim convert As Boolean = False
                    ' When AlwaysImportReports is set the conversion starts without asking.
                    If _session.AlwaysImportReports Then
                        convert = True
                    Else
                        ' The comparison is between strings, character by character, not numeric.
                        ' For example "1.13" sorts below "1.14", while "1.2" sorts above it.
                        If lastVersion < "1.14" Then
                            message = LangMan.GetDialogText("error_db_version_older2", "This software version requires a newer version of the database. All uncertainty calculations will be recalculated as described in the 'Release Note.doc' document that is found on the installation CD. This conversion may take several minutes and it can't be undone. Are you sure you want to convert the database?")
                        Else
                            message = LangMan.GetDialogText("error_db_version_older_number", "Current database version is '%1'. This software version requires version '%2' of the database. Do you want to convert the database?", lastVersion, Session.DatabaseVersion)
                        End If

                        If MessageBox.Show(message, Caption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then convert = True
                    End If

                    If convert Then
                        Try
                            Caption = LangMan.GetuniversalText("converting_database_caption", "Converting Database")
                            message = LangMan.GetDialogText("converting_database", "Database conversion in progress. Please wait.")
                            ' The form is built, given a bottom-docked 0–100 bar and shown before
                            ' any work starts. DoEvents paints it first, so it is visible while
                            ' the conversion blocks or is polled.
                            frmUniversalMessage = New frmUniversalMessage(message, Caption)

                            progbar = New ProgressBar()
                            progbar.Dock = System.Windows.Forms.DockStyle.Bottom
                            frmUniversalMessage.Controls.Add(progbar)
                            frmUniversalMessage.TopMost = True
                            frmUniversalMessage.Cursor = Cursors.WaitCursor

                            progbar.BringToFront()
                            progbar.Minimum = 0
                            progbar.Maximum = 100

                            frmUniversalMessage.Show()
                            Application.DoEvents()

                            ' In client-server mode the conversion runs on a worker thread with
                            ' ProgressValueThreaded on, and the UI thread pumps messages every 100
                            ' ms until the thread ends. That pumping is what lets progbar.Invoke
                            ' calls from ProgressValueChanges run. In stand-alone mode the
                            ' conversion runs synchronously on the UI thread.
                            If _actStandAlone = AppModes.CLIENT_SERVER Then
                                _session.ProgressValueThreaded = True

                                Dim conversionThread As Threading.Thread = New Threading.Thread(AddressOf TalbedexInstance.DatabaseConversionThread)
                                conversionThread.Start()

                                Do While conversionThread.IsAlive
                                    Application.DoEvents()
                                    Threading.Thread.Sleep(100)
                                Loop
                            Else
                                _session.ProgressValueThreaded = False
                                TalbedexInstance.DatabaseConversionThread()
                            End If

                            ' Safe to read here because IsAlive has turned False, or because the
                            ' direct call has already returned.
                            nOk = _conversionReturnValue

                            frmUniversalMessage.Cursor = Cursors.Default
                            frmUniversalMessage.Close()

                        Catch ex As Exception
                            Caption = LangMan.GetuniversalText("error_heading", "Error") & " ELVILIX v" & Application.ProductVersion.ToString
                            message = LangMan.GetDialogText("error_db_conversion_failed", "Database conversion failed to error %1.", ex.Message)
                            MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            nOk = EN_LoginErrors.DBConvertError
                        End Try
                    Else
                        ' Declining the conversion aborts login. The outer handler rethrows this
                        ' exception type without showing anything.
                        Throw New BxNoErrorMessageException
                    End If
                ElseIf nOk = EN_LoginErrors.NewerDBVersion Then
                    Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error") & " ELVILIX v" & Application.ProductVersion.ToString
                    Dim message As String = LangMan.GetDialogText("error_db_version_newer", "This database requires newer version of the software. Upgrade your program for database version '%1'", Session.GetCurrentDBVersion)
                    MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Throw New BxNoErrorMessageException
                ElseIf nOk Then
                    Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error") & " ELVILIX v" & Application.ProductVersion.ToString
                    Dim message As String = LangMan.GetDialogText("error_db_version_incorrect", "This database has incorrect version. Version '%1' is required. Inform your system supervisor to upgrade the database.", Session.DatabaseVersion)
                    MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Throw New BxNoErrorMessageException
                End If
            End If

            ' Reached with 0 on success, with the conversion result, or with the last login error
            ' once the attempt limit was hit.
            Return nOk

        Catch exp As BxProtectionKeyException

            ' Status code 1000 offers Retry, which runs the whole Login again from the start.
            ' After that, the original exception is rethrown to the caller. Other codes only show
            ' the message before rethrowing.
            If exp.StatusCode = 1000 Then
                If MessageBox.Show(exp.Message, exp.Caption, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = DialogResult.Retry Then
                    Login()
                End If
            Else
                MessageBox.Show(exp.Message, exp.Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Throw exp


        Catch exp As System.Net.Sockets.SocketException
            ' Typically reached when the proxy's first call cannot connect; the message names the
            ' remotingUrl that was tried.
            Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
            Dim message As String = LangMan.GetDialogText("error_connecting_host", "Can't connect to host '%1'. The problem may be caused by wrong connection parameters or that application server is not properly running on host. Please check the connection parameters.", remotingUrl)
            MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw exp

        Catch exp As System.UnauthorizedAccessException
            MessageBox.Show("You do not have the required privileges to perform this action.", "Unauthorized Access", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw exp

        Catch exp As OleDbException
            Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
            Dim message As String = LangMan.GetDialogText("error_database", "An unknown error occured when opening database connection. The error message was %1", exp.Message)
            System.Windows.Forms.MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw exp
        Catch exp As BxNoErrorMessageException
            Throw exp
        Catch exp As BxErrorMessageException
            Throw exp
        Catch exp As System.Reflection.TargetInvocationException
            ' Reflection wraps an exception from a method it invokes in TargetInvocationException.
            ' A protection-key failure inside it is shown with its own caption before the wrapper
            ' is rethrown.
            If TypeOf exp.InnerException Is BxProtectionKeyException Then MessageBox.Show(exp.InnerException.Message, CType(exp.InnerException, BxProtectionKeyException).Caption)
            Throw exp
        Catch exp As Exception
            ' An empty message suppresses the box. The inner Try falls back on fixed English text
            ' when LangMan itself throws, and when there is an inner exception it is rethrown in
            ' place of this one.
            If exp.Message <> "" Then
                Dim Caption As String
                Dim message As String
                Try
                    Caption = LangMan.GetuniversalText("error_heading", "Error")
                    message = LangMan.GetDialogText("error_starting_app", "An unknown error occured when application was starting up. The exception thrown was '%1'. Please correct the problem.", exp.Message)
                Catch ex As Exception
                    'coz uitext is not yet statically initialized
                    Caption = "Error"
                    message = "An unknown error occured when application was starting up. The exception thrown was: " + exp.Message
                End Try
                MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If exp.InnerException IsNot Nothing Then
                '/ unexpected, rethrow inner
                Throw exp.InnerException
            End If
            Throw exp
        End Try
    End Function

    ''' <summary>
    ''' Expired when today is after changed+period; coming expiration when today is on or after
    ''' changed+(period−warning). With period 90 and warning 14, days 76 to 90 after the change give
    ''' COMING_PASSWORD_EXPIRATION, day 91 onward gives PASSWORD_EXPIRED, and earlier days give 0.
    ''' </summary>
    Private Shared Function GetMobileUserState(ByVal user As User, ByVal passwordChangePeriod As Int32, ByVal passwordChangeWarningTime As Int32) As MobileUserStates
        If Today > DateAdd(DateInterval.Day, passwordChangePeriod, user.MobilePasswordChanged) Then Return MobileUserStates.PASSWORD_EXPIRED
        If (Today >= DateAdd(DateInterval.Day, passwordChangePeriod - passwordChangeWarningTime, user.MobilePasswordChanged)) Then Return MobileUserStates.COMING_PASSWORD_EXPIRATION
        Return 0
    End Function

    ''' <summary>
    ''' Only acts in client-server mode and only when the remote object returns a lease. With
    ''' ClientRenewsCAO the session itself, cast to ISponsor, sponsors the lease; otherwise the
    ''' lease is handed to the session's own RegisterLease.
    ''' </summary>
    Public Shared Sub RegisterLease(ByVal obj As System.MarshalByRefObject)
        If AppMode = AppModes.CLIENT_SERVER Then
            Dim lease As System.Runtime.Remoting.Lifetime.ILease = CType(RemotingServices.GetLifetimeService(obj), System.Runtime.Remoting.Lifetime.ILease)
            If lease IsNot Nothing Then
                If _session.ClientRenewsCAO Then
                    If lease IsNot Nothing Then
                        lease.Register(CType(Session, System.Runtime.Remoting.Lifetime.ISponsor))
                    End If
                Else
                    _session.RegisterLease(lease)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes its outcome to _conversionReturnValue instead of returning it, so that it can serve
    ''' as a thread start. On a conversion warning, Yes sets the shared override flag and runs the
    ''' conversion again recursively with warnings ignored. No or Cancel give DBConvertError.
    ''' </summary>
    Public Sub DatabaseConversionThread()
        Try
            _conversionReturnValue = _session.ConvertDatabase(_session.GetSAMModuleOptions().OptionLightVersion, _convertDespiteOfWarnings)
        Catch exp As FensaVik.EllaLinConversionException
            If MessageBox.Show(frmUniversalMessage, exp.Message, exp.Caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error) = DialogResult.Yes Then
                _convertDespiteOfWarnings = True
                DatabaseConversionThread()
            Else
                _conversionReturnValue = EN_LoginErrors.DBConvertError
            End If
        Catch exp As BxErrorMessageException
            MessageBox.Show(frmUniversalMessage, exp.Message, exp.Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _conversionReturnValue = EN_LoginErrors.DBConvertError
        Catch exp As Exception
            Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
            Dim message As String = LangMan.GetDialogText("error_db_conversion_failed", "Database conversion failed to error %1.", exp.Message)
            MessageBox.Show(frmUniversalMessage, message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _conversionReturnValue = EN_LoginErrors.DBConvertError
        End Try
    End Sub

    Private Shared pval As Integer
    ''' <summary>
    ''' Called from the thread that raises the session's progress event. Off the UI thread, Invoke
    ''' hands the update to ProgressBarInvoker and waits until the UI loop in Login runs it. On the
    ''' UI thread the bar is set directly, and DoEvents keeps the synchronous stand-alone conversion
    ''' responsive.
    ''' </summary>
    Public Sub ProgressValueChanges(ByVal sender As Object, ByVal e As EventArgs)
        If progbar.InvokeRequired Then
            pval = _session.ProgressValue
            progbar.Invoke(New MethodInvoker(AddressOf ProgressBarInvoker))
        Else
            progbar.Value = _session.ProgressValue
            progbar.Refresh()
            Application.DoEvents()
        End If


    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke and reads the session's current progress value itself.
    ''' </summary>
    Private Shared Sub ProgressBarInvoker()
        progbar.Value = _session.ProgressValue
        progbar.Refresh()
    End Sub

    ''' <summary>
    ''' Without parameters the login dialog is always shown. With parameters the form is filled in
    ''' and submitted silently through clickOK, unless a needed value is missing: database (from a
    ''' parameter or the session), language (from a parameter or the saved setting), password (from
    ''' a parameter, or the field is read-only) and user ID. Because parameters stay set, each retry
    ''' in Login submits the same values again.
    ''' </summary>
    Private Shared Function GetLoginData() As LoginData
        Dim frmLogin As New frmLogin
        Dim showDialog As Boolean = True
        frmLogin.StartPosition = FormStartPosition.CenterScreen
        frmLogin.TopMost = True
        frmLogin.DatabaseName = _session.DatabaseName

        'Tsekataan muuttujat
        If RunWithParametersClass.ParametersUsed Then
            showDialog = False
            ' The language list has to be loaded before SelectedItem can be set from the parameter
            ' or from the saved language below.
            frmLogin.getLanguages()
            If RunWithParametersClass.DatabaseName <> "" Then
                frmLogin.DatabaseName = RunWithParametersClass.DatabaseName
            Else
                If _session.DatabaseName = "" Then showDialog = True
            End If
            If RunWithParametersClass.Language <> "" Then
                frmLogin.cboLanguage.SelectedItem = RunWithParametersClass.Language
            Else
                If LanguageSettings.getLanguage = "" Then
                    showDialog = True
                Else
                    ' Saved languages are stored in another case, so ToUpper makes them match the
                    ' list items.
                    frmLogin.cboLanguage.SelectedItem = LanguageSettings.getLanguage.ToUpper
                End If
            End If
            If RunWithParametersClass.UserPassword <> "" Then
                frmLogin.txtPassWord.Text = RunWithParametersClass.UserPassword
            Else
                If Not frmLogin.txtPassWord.ReadOnly Then showDialog = True
            End If
            If RunWithParametersClass.UserID <> "" Then
                frmLogin.txtUserID.Text = RunWithParametersClass.UserID
            Else
                showDialog = True
            End If
        Else
            showDialog = True
        End If

        If showDialog Then
            frmLogin.ShowDialog()
        Else
            frmLogin.clickOK()
        End If

        ' Checked after the form closes. The flag is cleared and login is aborted with
        ' BxNoErrorMessageException, which Login rethrows without a message.
        If ShowDBSettings Then
            ShowDBSettings = False
            Throw New BxNoErrorMessageException
        End If

        Dim lLoginData As LoginData = frmLogin.LoginData
        frmLogin.Dispose()
        Return lLoginData
    End Function


    ''' <summary>
    ''' Sets the session's callback flag to True unconditionally. RefreshUI and the client-server
    ''' progress subscription branch on it.
    ''' </summary>
    Private Shared Sub UpdateCallbackSetting()
        _session.IsServerCallBacksAllowed = True

    End Sub


    ''' <summary>
    ''' Target of ClientClass.ShowMessage, so server callbacks appear as warning boxes.
    ''' </summary>
    Private Shared Sub ShowMessage(ByVal caption As String, ByVal message As String)
        MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' True means a fatal state (UserLocked, ExpiredUser, NotSiteUser) and the caller should stop
    ''' retrying. False means the caller may retry or continue. nLogin is ByRef: a successful change
    ''' of an expired or too-short password, or the warnings ExpiresPassword and ExpiresUser, reset
    ''' it to 0. UnknownUser and IllegalPassword leave it unchanged.
    ''' </summary>
    Public Shared Function bUserSecurityMessage(ByRef nLogin As Int32, ByVal User As User, ByVal sCaption As String) As Boolean
        bUserSecurityMessage = False
        Dim sText As String
        Select Case nLogin
            Case EN_LoginErrors.UnknownUser
                sText = LangMan.GetDialogText("Loginerror_Unknown_user", "The User ID is unknown. Please retype the User ID.")
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case EN_LoginErrors.IllegalPassword
                sText = LangMan.GetDialogText("Loginerror_Illegal_Password", "The Password is incorrect. Please retype password. Letters in passwords must be typed using the correct case.")
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case EN_LoginErrors.PasswordExpired
                sText = LangMan.GetDialogText("loginmessage_Password_Expired", "This password has expired. Do you want to change it now?")
                If MessageBox.Show(sText, sCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The password form gets the failing user's code, name and ID, so the change
                    ' applies to the account that tried to log in.
                    Dim oNewUser As New frmPassword(User.DbCode, User.ToString, User.UserID, False)
                    oNewUser.ShowDialog()
                    If oNewUser.DialogResult = DialogResult.OK Then
                        If _session.AppSettings.AuditTrail.Enabled Then
                            Session.AddNewRecordToLog(LangMan.GetFormText("UserView", "User", LangMan.ReturnTextTypes.Form_Header), _
                                                   _session.User.ToString, LangMan.GetuniversalText("MODIFIED", "Modified"), "PERSON", "PASSWORD", LangMan.GetuniversalText("User_password", "Password"))
                        End If
                        nLogin = EN_LoginErrors.None
                    End If
                    CType(oNewUser, System.ComponentModel.Component).Dispose()
                End If
            Case EN_LoginErrors.ExpiresPassword
                ' Days shown = days until PasswordChanged + PasswordChangePeriod, plus 1. With a
                ' 60-day period and a password changed 55 days ago this is 6.
                sText = LangMan.GetDialogText("loginmessage_Password_Expires_Warning", "This password will expire within %1 days. Do you want to change it now?", CType(DateDiff(DateInterval.Day, Today, DateAdd(DateInterval.Day, AppSettings.UserSecurity.PasswordChangePeriod, User.PasswordChanged)) + 1, String))
                If MessageBox.Show(sText, sCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim oNewUser As New frmPassword(User.DbCode, User.ToString, User.UserID, False)
                    If oNewUser.ShowDialog = DialogResult.OK AndAlso _session.AppSettings.AuditTrail.Enabled Then
                        Session.AddNewRecordToLog(LangMan.GetFormText("UserView", "User", LangMan.ReturnTextTypes.Form_Header), _
                                               _session.User.ToString, LangMan.GetuniversalText("MODIFIED", "Modified"), "PERSON", "PASSWORD", LangMan.GetuniversalText("User_password", "Password"))
                    End If
                    oNewUser.Dispose()
                End If
                ' Reset whether or not the user changed the password, because a warning alone does
                ' not block login.
                nLogin = EN_LoginErrors.None
            Case EN_LoginErrors.PasswordTooShort
                sText = LangMan.GetDialogText("loginmessage_Password_Too_Short", "This password is too short to comply with current password settings. Do you want to change it now?")
                If MessageBox.Show(sText, sCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim pwd As New frmPassword(User.DbCode, User.ToString, User.UserID, False)
                    pwd.ShowDialog()
                    If pwd.DialogResult = DialogResult.OK Then
                        If _session.AppSettings.AuditTrail.Enabled Then
                            Session.AddNewRecordToLog(LangMan.GetFormText("UserView", "User", LangMan.ReturnTextTypes.Form_Header), _
                                                   _session.User.ToString, LangMan.GetuniversalText("MODIFIED", "Modified"), "PERSON", "PASSWORD", LangMan.GetuniversalText("User_password", "Password"))
                        End If
                        nLogin = 0
                    End If
                    pwd.Dispose()
                End If
            Case EN_LoginErrors.UserLocked
                sText = LangMan.GetDialogText("loginerror_User_Locked", "The User is locked out, because there has been too many illegal attempt to login with wrong password. System administrator should release the user.")
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bUserSecurityMessage = True
            Case EN_LoginErrors.ExpiredUser
                sText = LangMan.GetDialogText("loginmessage_User_Expired", "User Account of this user has been expired. Contact system administrator to reopen it.")
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bUserSecurityMessage = True
            Case EN_LoginErrors.ExpiresUser
                ' Days shown = days from today to ExpirationDate, plus 1. An account expiring in 3
                ' days shows 4, and login then continues with nLogin set to 0.
                sText = LangMan.GetDialogText("loginmessage_User_Expires_Warning", "User Account of this user will expire within %1 days. Inform system administrator about this.", CType(DateDiff(DateInterval.Day, Today, User.ExpirationDate) + 1, String))
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                nLogin = 0
            Case EN_LoginErrors.NotSiteUser
                sText = LangMan.GetDialogText("loginmessage_Not_Site_User", "This User is not included in any Site Group. User must belong to a Site Group before it is possible to login in ELVILIX. Contact system administrator to assign you in some Site Group.")
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bUserSecurityMessage = True
        End Select
    End Function


    ''' <summary>
    ''' Wraps the session check with an access-denied box, so callers only need to test the Boolean
    ''' result.
    ''' </summary>
    Public Shared Function ActionAllowed(ByVal nActionCode As Int32) As Boolean

        If Not Session.ActionAllowed(nActionCode) Then
            Dim sCaption As String = LangMan.GetuniversalText("access_denied", "Access denied")
            Dim sText As String = LangMan.GetDialogText("error_privileges_missing", "You don't have privileges to enter into this action")
            MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function


    Public Shared Sub RefreshUI()
        RefreshUI(True)
    End Sub
    ''' <summary>
    ''' With server callbacks allowed, refreshing is delegated to the session, which signals
    ''' PlantTreeSource and refreshes the trees. Otherwise every tree view is updated by walking MDI
    ''' children of type frmMdiChld and all controls of the main form. The Finally restores the
    ''' cursor even when the refresh throws.
    ''' </summary>
    Public Shared Sub RefreshUI(ByVal bForceRefresh As Boolean)
        Try
            frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            If Session.IsServerCallBacksAllowed Then
                Session.SignalUpdateTo(GetType(PlantTreeSource))
                Session.RefreshTrees(bForceRefresh)
            Else
                For Each Ctrl As Control In frmMainMDIBase.Instance.MdiChildren
                    If TypeOf Ctrl Is QualeRia.AppComp.frmMdiChld Then
                        RecursivelyUpdateControlsOfDefinedType(Ctrl.Controls)
                    End If
                Next
                For Each Ctrl As Control In frmMainMDIBase.Instance.Controls
                    RecursivelyUpdateControlsOfDefinedType(Ctrl.Controls)
                Next
            End If
        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first walk: each EllaLinTreeView is updated first, then its children are searched. A
    ''' non-zero Controls.Count is read as True.
    ''' </summary>
    Private Shared Sub RecursivelyUpdateControlsOfDefinedType(ByVal ctrls As System.Windows.Forms.Control.ControlCollection)
        For Each Ctrl As Control In ctrls
            If TypeOf Ctrl Is Tree.EllaLinTreeView Then
                CType(Ctrl, Tree.EllaLinTreeView).BxUpdateFromSource(True)
            End If
            If Ctrl.Controls.Count Then RecursivelyUpdateControlsOfDefinedType(Ctrl.Controls)
        Next
    End Sub

    ''' <summary>
    ''' Convenience overload that always requests an ElectronicSignature approve type.
    ''' </summary>
    Public Shared Function SaveElectronicSignature(ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal dbCode As Integer, Optional ByVal dbCode2 As Integer = 0) As Boolean
        Return SaveElectronicSignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, signatureParent, dbCode, dbCode2)
    End Function

    ''' <summary>
    ''' Returns True at once when no signature is needed: ElectronicSignature with the audit-trail
    ''' setting off, any type other than RegularApprove/ElectronicSignature, or target NONE.
    ''' Otherwise it loops over the signature dialog until credentials validate, the user cancels,
    ''' the user is locked out or the attempt limit is reached. It returns True only when a
    ''' signature was saved. signatureOut receives the last dialog's Signature.
    ''' </summary>
    Public Shared Function SaveElectronicSignature(ByVal approveType As ValleRo.BxConst.ApproveTypes, ByVal signatureParent As ValleRo.BxConst.QSignatureTargets, ByVal dbCode As Integer, Optional ByVal dbCode2 As Integer = 0, Optional ByRef signatureOut As Signature = Nothing) As Boolean
        Dim nLogin As Integer = 0
        Dim loginAttempts As Integer = 0

        If approveType = ValleRo.BxConst.ApproveTypes.RegularApprove Or (approveType = ValleRo.BxConst.ApproveTypes.ElectronicSignature And Session.AppSettings.AuditTrail.ElectronicSignature()) Then
            Dim targetName As String = Nothing
            Dim actionCode As BrideLia.ActionCodes
            Dim userObj As RenleRo.User = Nothing

            Select Case signatureParent
                Case QSignatureTargets.POSCODE
                    actionCode = BrideLia.ActionCodes.POSITION_APPROVE
                    targetName = LangMan.GetuniversalText("signature_position", "Position")
                Case QSignatureTargets.DEVCODE
                    actionCode = BrideLia.ActionCodes.DEVICE_APPROVE
                    targetName = LangMan.GetuniversalText("signature_device", "Device")
                Case QSignatureTargets.EVENTCODE
                    actionCode = BrideLia.ActionCodes.CALIBRATION_APPROVE
                    targetName = LangMan.GetuniversalText("signature_calibration", "Calibration")
                Case QSignatureTargets.POSDEVCODE
                    actionCode = BrideLia.ActionCodes.POSITION_APPROVE
                    targetName = LangMan.GetuniversalText("signature_position_device", "Position + Device")
                Case QSignatureTargets.NONE
                    Return True
            End Select
            ' The target text shown in the dialog comes from the session, so it names the real
            ' record for dbCode/dbCode2.
            Dim target As String = Session.SignatureTarget(signatureParent, dbCode, dbCode2)
            Dim signAllowed As Boolean = False

            Do
                Dim sig As New DataForm.frmElectronicSignature(dbCode, approveType, actionCode)
                If approveType = ValleRo.BxConst.ApproveTypes.ElectronicSignature Then
                    sig.lblSignTarget.Text = LangMan.GetDialogText("signature_target", "Electronic signature for %1 : %2", targetName, target)
                Else
                    sig.lblSignTarget.Text = LangMan.GetDialogText("approve_target", "Approve %1 : %2", targetName, target)
                End If
                ' The password field and its label are usable only when either LDAP or password
                ' security is enabled.
                sig.txtPassword.Enabled = AppSettings.LDAP.UseLDAPAuthentication Or AppSettings.UserSecurity.Password  '' UI disabling should be  done inside custom control
                sig.lblPassword.Enabled = AppSettings.LDAP.UseLDAPAuthentication Or AppSettings.UserSecurity.Password   '' this is not done inside custom control as mobile signature dialog should not disable itself

                If sig.ShowDialog = DialogResult.OK Then

                    Dim loginUserData As LoginData = sig.SignData
                    ' nValidUserData fills userObj with the user it resolved. bUserSecurityMessage
                    ' uses that user below for its password-change forms.
                    nLogin = _session.nValidUserData(loginUserData, userObj)

                    loginAttempts += 1

                    If nLogin = 0 Then
                        ' A rejection, meaning Approved is False, can be saved by any valid user,
                        ' while an approval also needs approve rights for this action code. A
                        ' valid user without rights leaves signAllowed False and ends the loop,
                        ' because nLogin is 0.
                        If Not sig.Signature.Approved Or (sig.Signature.Approved AndAlso _session.IsApproveRights(actionCode, loginUserData.UserID)) Then
                            If signatureParent = ValleRo.BxConst.QSignatureTargets.POSDEVCODE Then
                                ' For a position+device target the dialog's signature is saved for
                                ' the position, and a copy of its approval fields, built on
                                ' dbCode2, is saved for the device.
                                Dim dev As New Signature("", dbCode2)
                                dev.Approved = sig.Signature.Approved
                                dev.SignStatusCode = sig.Signature.SignStatusCode
                                dev.SignStatus = sig.Signature.SignStatus
                                dev.SignedByID = sig.Signature.SignedByID
                                _session.SaveSignature(approveType, QSignatureTargets.POSCODE, sig.Signature)
                                _session.SaveSignature(approveType, QSignatureTargets.DEVCODE, dev)
                            Else
                                _session.SaveSignature(approveType, signatureParent, sig.Signature)
                            End If
                            signAllowed = True
                        End If
                    Else
                        ' Each failed attempt leaves an "illegal signature" audit record before
                        ' the security message is shown.
                        If _session.AppSettings.AuditTrail.Enabled Then
                            Session.AddNewRecordToLog(LangMan.GetuniversalText("IllegalElectronicSignature", "Illegal Electronic Signature"), _
                                                   loginUserData.UserID, targetName & ": " & target, LangMan.GetuniversalText("CREATED", "Created"))
                        End If
                        Dim sHeader As String = Nothing
                        If approveType = ValleRo.BxConst.ApproveTypes.ElectronicSignature Then
                            sHeader = LangMan.GetuniversalText("Signmsg_header", "Electronic Signature")
                        ElseIf approveType = ValleRo.BxConst.ApproveTypes.RegularApprove Then
                            sHeader = LangMan.GetuniversalText("Approvemsg_header", "Approval")
                        End If
                        If bUserSecurityMessage(nLogin, userObj, sHeader) Then
                        Else
                            ' bUserSecurityMessage may have reset nLogin to 0 after a password
                            ' change or a warning, so the save is tried again under the same
                            ' rights rule.
                            If nLogin = 0 Then
                                If Not sig.Signature.Approved Or (sig.Signature.Approved AndAlso _session.IsApproveRights(actionCode, loginUserData.UserID)) Then

                                    If signatureParent = ValleRo.BxConst.QSignatureTargets.POSDEVCODE Then
                                        Dim dev As New Signature("", dbCode2)
                                        dev.Approved = sig.Signature.Approved
                                        dev.SignStatusCode = sig.Signature.SignStatusCode
                                        dev.SignStatus = sig.Signature.SignStatus
                                        dev.SignedByID = sig.Signature.SignedByID
                                        _session.SaveSignature(approveType, QSignatureTargets.POSCODE, sig.Signature)
                                        _session.SaveSignature(approveType, QSignatureTargets.DEVCODE, dev)
                                    Else
                                        _session.SaveSignature(approveType, signatureParent, sig.Signature)
                                    End If
                                    signAllowed = True
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Cancelling the dialog ends the loop as if it had succeeded, but signAllowed
                    ' stays False, so the call returns False.
                    nLogin = 0
                End If
                signatureOut = sig.Signature
                sig.Dispose()

            Loop Until nLogin = 0 Or nLogin = EN_LoginErrors.UserLocked Or (AppSettings.UserSecurity.UserLock And loginAttempts >= AppSettings.UserSecurity.IllegalLoginAttemps) Or (Not AppSettings.UserSecurity.UserLock And loginAttempts >= 3)

            ' A locked user is reported as an exception rather than False. DeleteObject,
            ' DoAddFunction and the link methods catch this and exit the application.
            If nLogin = EN_LoginErrors.UserLocked Then
                Throw New BxSignatureException(LangMan.GetuniversalText("signature_notcompleted", "Electronic Signature not completed!"), nLogin)
            End If
            Return signAllowed
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Loads remoting settings from the application's configuration file and stores the URL that
    ''' NTierConfiguration builds, so Login can connect to it. Must be called before Login in
    ''' client-server mode.
    ''' </summary>
    Public Shared Function InitializeRemoting(ByVal sHost As String, ByVal serverPort As Int32, ByVal clientPort As Int32, ByVal useIpAddress As String) As String

        Runtime.Remoting.RemotingConfiguration.Configure(System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, False)

        If System.Runtime.Remoting.RemotingConfiguration.CustomErrorsEnabled(False) Then
        End If

        remotingUrl = NTierConfiguration.InitializeRemoting(sHost, serverPort, clientPort, useIpAddress)
        Return remotingUrl

    End Function

    ''' <summary>
    ''' Runs the copies of Login in the opposite direction: local file to server when UseLocal is
    ''' "false", otherwise local file to the client location.
    ''' </summary>
    Public Shared Function CopyLanguageFileAfterUpdate() As Boolean
        Dim uiTextSettings As IDictionary = CType(ConfigurationManager.GetSection("UserInterfaceTexts"), IDictionary)
        If Trim(uiTextSettings("UseLocal").ToString()) = "false" Then
            LicenseSessionHandler.CopyUITextsFromLocalFileToServer()
        Else
            LicenseSessionHandler.CopyUITextsFromLocalFileToELVILIXClient()
        End If
    End Function

    ''' <summary>
    ''' Only Pos and Dev are checked out; other types commit an empty transaction. Errors roll back,
    ''' are shown and are not rethrown, so the caller cannot tell that the check-out failed.
    ''' </summary>
    Public Shared Sub CheckOutObject(ByVal baseObj As ValleRo.RenleRo.Base, ByVal bForceRefresh As Boolean)
        Session.BeginTransaction()
        Try
            If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
                Session.CheckOutObject(CType(baseObj, ValleRo.RenleRo.Pos), bForceRefresh)
            ElseIf TypeOf baseObj Is ValleRo.RenleRo.Dev Then
                Session.CheckOutObject(CType(baseObj, ValleRo.RenleRo.Dev), bForceRefresh)
            End If
            Session.CommitTransaction()
        Catch ex As System.Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(ex.Message, LangMan.GetDialogText("err_CheckOut_item", "Error to Check Out item %1.", baseObj.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' After one confirmation, each child node, treated as a CarrierNode, that holds a Pos or Dev
    ''' allowed for the current user (supervisors included) is checked out in its own transaction
    ''' with forced refresh off. The trees are refreshed once at the end.
    ''' </summary>
    Public Shared Sub CheckOutMultipleObject(ByVal QueryObj As Tree.CarrierNode)
        Dim QueryItem As Tree.CarrierNode

        Dim strMsgQuery As String = LangMan.GetDialogText("Multiple_CheckOut_Confirm", "You have selected to Check Out several objects. All selected objects will be locked from other users. Do you want to proceed this operation?")
        Dim strMsgHeader As String = LangMan.GetDialogText("Multiple_CheckOut_Header", "Check Out")

        Dim dlgOK As DialogResult
        dlgOK = MessageBox.Show(strMsgQuery, strMsgHeader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If dlgOK = DialogResult.Yes Then
            For Each QueryItem In QueryObj.Nodes

                If TypeOf QueryItem.RenleRo Is ValleRo.RenleRo.Pos Or TypeOf QueryItem.RenleRo Is ValleRo.RenleRo.Dev Then
                    Dim bOk As Boolean = False
                    If TypeOf QueryItem.RenleRo Is ValleRo.RenleRo.Pos AndAlso ObjectAllowedForCurrentUser(QueryItem.RenleRo, True) Then
                        bOk = True
                    ElseIf TypeOf QueryItem.RenleRo Is ValleRo.RenleRo.Dev AndAlso ObjectAllowedForCurrentUser(QueryItem.RenleRo, True) Then
                        bOk = True
                    End If
                    If bOk Then
                        CheckOutObject(QueryItem.RenleRo, False)
                    End If
                End If
            Next
            Session.RefreshTrees()
        End If

    End Sub

    Public Shared Sub CheckInObject(ByVal baseObj As ValleRo.RenleRo.Base, ByVal bForceRefresh As Boolean)
        Session.BeginTransaction()
        Try
            If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
                Session.CheckInObject(CType(baseObj, ValleRo.RenleRo.Pos), bForceRefresh)
            ElseIf TypeOf baseObj Is ValleRo.RenleRo.Dev Then
                Session.CheckInObject(CType(baseObj, ValleRo.RenleRo.Dev), bForceRefresh)
            End If
            Session.CommitTransaction()
        Catch ex As System.Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(ex.Message, LangMan.GetDialogText("err_CheckIn_item", "Error to Check In item %1.", baseObj.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as CheckOutMultipleObject, but a user with the MANUAL_CHECK_IN_CHECK_OUT action
    ''' may check in items that are not their own.
    ''' </summary>
    Public Shared Sub CheckInMultipleObject(ByVal QueryObj As Tree.CarrierNode)
        Dim QueryItem As Tree.CarrierNode

        Dim strMsgQuery As String = LangMan.GetDialogText("Multiple_CheckIn_Confirm", "You have selected to Check In several objects. Do you want to proceed this operation?")
        Dim strMsgHeader As String = LangMan.GetDialogText("Multiple_CheckIn_Header", "Check In")

        Dim dlgOK As DialogResult
        dlgOK = MessageBox.Show(strMsgQuery, strMsgHeader, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If dlgOK = DialogResult.Yes Then
            For Each QueryItem In QueryObj.Nodes
                Dim bOk As Boolean = False
                If TypeOf QueryItem.RenleRo Is ValleRo.RenleRo.Pos AndAlso (ObjectAllowedForCurrentUser(QueryItem.RenleRo, True) Or Session.ActionAllowed(BrideLia.ActionCodes.MANUAL_CHECK_IN_CHECK_OUT)) Then
                    bOk = True
                ElseIf TypeOf QueryItem.RenleRo Is ValleRo.RenleRo.Dev AndAlso (ObjectAllowedForCurrentUser(QueryItem.RenleRo, True) Or Session.ActionAllowed(BrideLia.ActionCodes.MANUAL_CHECK_IN_CHECK_OUT)) Then
                    bOk = True
                End If
                If bOk Then
                    CheckInObject(QueryItem.RenleRo, False)
                End If
            Next
            Session.RefreshTrees()
        End If
    End Sub

    ''' <summary>
    ''' Pos and Dev go straight to the session. For a function the owner found via GetFuncOwner
    ''' decides. Other types are allowed. A function whose owner is neither Pos nor Dev reaches the
    ''' end without a Return and yields the Boolean default, False.
    ''' </summary>
    Public Shared Function ObjectAllowedForCurrentUser(ByVal baseObj As ValleRo.RenleRo.Base, ByVal bAllowSupervisor As Boolean) As Boolean
        If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
            Return Session.ObjectAllowedForCurrentUser(CType(baseObj, ValleRo.RenleRo.Pos), bAllowSupervisor)
        ElseIf TypeOf baseObj Is ValleRo.RenleRo.Dev Then
            Return Session.ObjectAllowedForCurrentUser(CType(baseObj, ValleRo.RenleRo.Dev), bAllowSupervisor)
        ElseIf TypeOf baseObj Is ValleRo.RenleRo.FuncBase Then
            Dim fnOwner As ValleRo.RenleRo.Base
            fnOwner = _session.GetFuncOwner(CType(baseObj, ValleRo.RenleRo.FuncBase).FuncCode)
            If TypeOf fnOwner Is ValleRo.RenleRo.Pos Then
                Return Session.ObjectAllowedForCurrentUser(CType(fnOwner, ValleRo.RenleRo.Pos), bAllowSupervisor)
            ElseIf TypeOf fnOwner Is ValleRo.RenleRo.Dev Then
                Return Session.ObjectAllowedForCurrentUser(CType(fnOwner, ValleRo.RenleRo.Dev), bAllowSupervisor)
            Else
                'pitäisi olla jo viritetty
            End If
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Everything between the confirmation and the delete shares one transaction, so signatures and
    ''' deletions commit or roll back together. A position's device deletion needs the DEVICE_DELETE
    ''' right. With electronic signatures on, the object and each affected device are signed before
    ''' anything is deleted.
    ''' </summary>
    Public Shared Sub DeleteObject(ByVal baseObj As ValleRo.RenleRo.Base)

        Dim dlgOK As DialogResult = DialogResult.No

        ' For a position the BxMessageBox answer decides the devices: Yes asks separately about
        ' installed devices, while OK (the "Yes To All" choice named in the prompt) deletes them
        ' without asking. PlantItem skips confirmation.
        dlgOK = OkToDelete(baseObj)

        If dlgOK = DialogResult.Yes Or dlgOK = DialogResult.OK Then
            Dim devObjToDelete As Boolean = False

            Dim posDevCodes As ArrayList = Nothing

            Session.BeginTransaction() 'begin transaction (signatures)

            Try
                If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
                    ' Device codes are fetched for every position deletion, but they are used only
                    ' to ask the user and to sign each device when devices are deleted too.
                    posDevCodes = Session.GetDeviceCodesToSign(CType(baseObj, ValleRo.RenleRo.Pos).PosCode)
                    If dlgOK = DialogResult.Yes AndAlso posDevCodes.Count > 0 Then
                        Dim strMsgHeader As String = LangMan.GetuniversalText("delete_confirmation", "Delete Confirmation")
                        Dim strMsgQuery As String = LangMan.GetDialogText("Installed_device_delete_confirmation", "Installed device found for this position. Do you want to delete all devices installed to this position?")

                        Dim dlgOK2 As DialogResult = MessageBox.Show(strMsgQuery, strMsgHeader, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dlgOK2 = DialogResult.Yes Then
                            devObjToDelete = True
                        End If
                    ElseIf dlgOK = DialogResult.OK Then
                        devObjToDelete = True
                    End If
                End If

                Dim signatureParent As ValleRo.BxConst.QSignatureTargets
                Dim objCode As Integer
                Dim saveSignature As Boolean

                If Session.AppSettings.AuditTrail.ElectronicSignature Then   'Save user with Sign in audit trail

                    If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
                        signatureParent = ValleRo.BxConst.QSignatureTargets.POSCODE
                        objCode = CType(baseObj, ValleRo.RenleRo.Pos).PosCode
                        saveSignature = True
                    ElseIf TypeOf baseObj Is ValleRo.RenleRo.Dev Then
                        signatureParent = ValleRo.BxConst.QSignatureTargets.DEVCODE
                        objCode = CType(baseObj, ValleRo.RenleRo.Dev).DevCode
                        saveSignature = True
                    ElseIf TypeOf baseObj Is ValleRo.RenleRo.FuncBase Then
                        ' Functions and procedures are signed under their owner. The object code
                        ' comes from the session, and signatureParent is passed along with it.
                        objCode = _session.GetFunctionOwnerCode(CType(baseObj, ValleRo.RenleRo.FuncBase).FuncCode, signatureParent)
                        saveSignature = True
                    ElseIf TypeOf baseObj Is ValleRo.RenleRo.CalProcedure Then
                        objCode = _session.GetProcedureOwnerCode(CType(baseObj, ValleRo.RenleRo.CalProcedure).DbCode, signatureParent)
                        saveSignature = True
                    ElseIf TypeOf baseObj Is ValleRo.RenleRo.Result Then
                        signatureParent = ValleRo.BxConst.QSignatureTargets.EVENTCODE
                        objCode = CType(baseObj, ValleRo.RenleRo.Result).EventCode
                        saveSignature = True
                    ElseIf TypeOf baseObj Is ValleRo.RenleRo.PlantItem Then
                        saveSignature = False
                    Else
                        ' An unsupported type lands in the general handler, which rolls back
                        ' without a message.
                        Throw New System.NotImplementedException
                    End If

                    If saveSignature Then
                        If TypeOf baseObj Is ValleRo.RenleRo.Pos AndAlso devObjToDelete AndAlso Not Session.ActionAllowed(BrideLia.ActionCodes.DEVICE_DELETE) Then

                            ' Rolled back here explicitly because Exit Sub leaves before any catch
                            ' runs; only the Finally, which resets the cursor, still executes.
                            Session.RollbackTransaction()

                            Dim strCaption As String = LangMan.GetuniversalText("delete_item", "Delete item")

                            Dim strText As String = LangMan.GetDialogText("device_deletion_denied", "You are not allowed to delete devices. Operation Canceled.")

                            MessageBox.Show(strText, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub

                        End If

                        If Not SaveElectronicSignature(signatureParent, objCode) Then
                            Throw New BxSignatureException(LangMan.GetuniversalText("signature_notcompleted", "Electronic Signature not completed!"))
                        Else
                            ' Devices must be signed in Audit Trail for deletion
                            If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
                                If devObjToDelete Then
                                    For Each devCode As Integer In posDevCodes
                                        If Not SaveElectronicSignature(ValleRo.BxConst.QSignatureTargets.DEVCODE, devCode) Then
                                            Throw New BxSignatureException(LangMan.GetuniversalText("signature_notcompleted", "Electronic Signature not completed!"))
                                        End If
                                    Next
                                End If
                            ElseIf TypeOf baseObj Is ValleRo.RenleRo.PosFunc Then
                                Dim devFuncCode As Integer = Session.GetLinkedDevCodeFromPosFuncCode(CType(baseObj, ValleRo.RenleRo.PosFunc).FuncCode)
                                ' A non-zero code counts as True. A position function whose linked
                                ' device exists makes that device need a signature too.
                                If devFuncCode Then
                                    If Not SaveElectronicSignature(ValleRo.BxConst.QSignatureTargets.DEVCODE, devFuncCode) Then
                                        Throw New BxSignatureException(LangMan.GetuniversalText("signature_notcompleted", "Electronic Signature not completed!"))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    If TypeOf baseObj Is ValleRo.RenleRo.Pos And devObjToDelete Then
                        If devObjToDelete AndAlso Not Session.ActionAllowed(BrideLia.ActionCodes.DEVICE_DELETE) Then

                            Session.RollbackTransaction()

                            Dim strCaption As String = LangMan.GetuniversalText("delete_item", "Delete item")

                            Dim strText As String = LangMan.GetDialogText("device_deletion_denied", "You are not allowed to delete devices. Operation Canceled.")

                            MessageBox.Show(strText, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub

                        End If
                    End If
                End If

                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                If TypeOf baseObj Is ValleRo.RenleRo.Pos Then
                    _session.DeleteObject(CType(baseObj, ValleRo.RenleRo.Pos), devObjToDelete)
                ElseIf TypeOf baseObj Is ValleRo.RenleRo.PlantItem Then
                    ' Plant deletion takes the DeleteDevicesUnderPlant flag set earlier through
                    ' the write-only property. The flag keeps its last value between calls.
                    _session.DeleteObject(CType(baseObj, ValleRo.RenleRo.PlantItem), _DeleteDevicesUnderPlant)
                ElseIf TypeOf baseObj Is ValleRo.RenleRo.Dev Then
                    _session.DeleteObject(CType(baseObj, ValleRo.RenleRo.Dev))
                ElseIf TypeOf baseObj Is ValleRo.RenleRo.FuncBase Then
                    _session.DeleteObject(CType(baseObj, ValleRo.RenleRo.FuncBase))
                ElseIf TypeOf baseObj Is ValleRo.RenleRo.CalProcedure Then
                    _session.DeleteObject(CType(baseObj, ValleRo.RenleRo.CalProcedure))
                ElseIf TypeOf baseObj Is ValleRo.RenleRo.Result Then
                    _session.DeleteObject(CType(baseObj, ValleRo.RenleRo.Result))
                Else
                    Throw New System.NotImplementedException
                End If
                Session.CommitTransaction()

            Catch sigexp As BxSignatureException
                ' A refused or incomplete signature rolls back. Only a locked-out user closes the
                ' application; otherwise the deletion is cancelled silently.
                Session.RollbackTransaction()
                If sigexp.SignStatus = EN_LoginErrors.UserLocked Then
                    Application.Exit()
                End If
            Catch e As BxErrorMessageException                'errormessage

                MessageBox.Show(e.Message, LangMan.GetDialogText("err_deleting_item", "Error deleting item %1.", baseObj.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Session.RollbackTransaction()

            Catch e As BxNoErrorMessageException
                ' This exception type commits whatever work was done before it was thrown, unlike
                ' every other handler here.
                Session.CommitTransaction()
                MessageBox.Show(e.Message, LangMan.GetDialogText("err_deleting_item", "Error deleting item %1.", baseObj.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)

            Catch e As BxInvalidOperationExeption
                Dim msg As String = ""
                ' Takes the exception's own message when it has one, otherwise the inner
                ' exception's.
                If e.Message.Length > 0 Then
                    msg = e.Message
                ElseIf e.InnerException.Message.Length > 0 Then
                    msg = e.InnerException.Message
                End If
                MessageBox.Show(msg, LangMan.GetDialogText("err_deleting_item", "Error deleting item %1.", baseObj.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Session.RollbackTransaction()
            Catch ex As Exception
                If Session.IsTransactionPending Then Session.RollbackTransaction()
            Finally
                frmMainMDIBase.Instance.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Write-only input for DeleteObject's PlantItem branch, read nowhere else.
    ''' </summary>
    Public Shared WriteOnly Property DeleteDevicesUnderPlant() As Boolean
        Set(ByVal Value As Boolean)
            _DeleteDevicesUnderPlant = Value
        End Set
    End Property
    Private Shared _DeleteDevicesUnderPlant As Boolean

    ''' <summary>
    ''' Positions get the custom BxMessageBox, other types a Yes/No/Cancel box. PlantItem and any
    ''' fall-through return Yes without asking.
    ''' </summary>
    Private Shared Function OkToDelete(ByVal obj As ValleRo.RenleRo.Base) As DialogResult

        Dim strCaption As String
        Dim strText As String

        If TypeOf obj Is ValleRo.RenleRo.Pos Then
            ' Position
            strCaption = LangMan.GetuniversalText("delete_item", "Delete item")
            strText = LangMan.GetDialogText("position_delete_confirmation", "Are you sure you want to delete position %1? If you also want to delete all devices installed in this position, select Yes To All.", obj.ToString)

            Dim dlgMes As CalteRix.BxMessageBox
            dlgMes = New CalteRix.BxMessageBox(strCaption, strText)
            Return dlgMes.ShowDialog()

        ElseIf TypeOf obj Is ValleRo.RenleRo.PlantItem Then
        Else
            strCaption = LangMan.GetuniversalText("delete_item", "Delete item")
            strText = LangMan.GetDialogText("sure_delete_item", "Are you sure you want to delete item '%1'? ", obj.ToString)

            Return MessageBox.Show(strText, strCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End If
        Return DialogResult.Yes
    End Function


#Region "Tyoilmoitus"

    ''' <summary>
    ''' All three conditions have to hold: the licensed option, the enhanced work-order setting, and
    ''' a user allowed to complete or cancel work orders.
    ''' </summary>
    Public Shared Function IsWorkOrderHandlingEnabled() As Boolean
        If Not Session.GetSAMModuleOptions().OptionWorkOrderHandling Then
            Return False
        End If
        If Not _session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then
            Return False
        End If
        Return _session.ActionAllowed(BrideLia.ActionCodes.WORKORDER_COMPLETE) Or _
               _session.ActionAllowed(BrideLia.ActionCodes.WORKORDER_CANCEL)
    End Function

    ''' <summary>
    ''' Either code may be Nothing; both are passed on as a ProcCodePair.
    ''' </summary>
    Public Shared Sub SetWorkorderStatus(ByVal posProcCode As Nullable(Of Integer), _
                                         ByVal devProcCode As Nullable(Of Integer), _
                                         ByVal woStatus As ValtaRa.Constants.WorkOrderStatuses)

        Dim procedures As New ProcCodePair()
        procedures.DevProcCode = devProcCode
        procedures.PosProcCode = posProcCode

        _session.InstrumentServices.SetWorkorderStatus(procedures, woStatus)
    End Sub

    ''' <summary>
    ''' The WoTriggerRule text must be exactly "SAVED" or "APPROVED"; any other value throws
    ''' NotSupportedException naming it. reasonIfNot is set only when the result is False and is
    ''' otherwise left as the caller passed it.
    ''' </summary>
    Public Shared Function CanWorkOrderBeCompleted(ByVal calProcCode As Integer, _
                                                   ByRef reasonIfNot As String) As Boolean
        Dim rv As Boolean
        If _session.AppSettings.GeneralSettings.WoTriggerRule = "SAVED" Then
            rv = _session.InstrumentServices.HasWorkOrderSavedCalibrations(calProcCode)
            If Not rv Then
                reasonIfNot = LangMan.GetuniversalText("could_not_complete_reason1", "calibration has not been performed after the Work Order was issued.")
            End If
        ElseIf _session.AppSettings.GeneralSettings.WoTriggerRule = "APPROVED" Then
            rv = _session.InstrumentServices.HasWorkOrderApprovedCalibrations(calProcCode)
            If Not rv Then
                reasonIfNot = LangMan.GetuniversalText("could_not_complete_reason2", "calibration has not been performed and approved after the Work Order was issued.")
            End If
        Else
            Throw New System.NotSupportedException("Invalid WoTriggerRule setting: " + _session.AppSettings.GeneralSettings.WoTriggerRule)
        End If
        Return rv
    End Function


    Public Shared Sub SetPositionWONumberHistory(ByVal eventCode As Int32, ByVal woNumber As String)
        _session.InstrumentServices.SetPositionWONumberHistory(eventCode, woNumber)
    End Sub

    Public Shared Sub SetProcedureWONumberHistory(ByVal eventCode As Int32, ByVal woNumber As String)
        _session.InstrumentServices.SetProcedureWONumberHistory(eventCode, woNumber)
    End Sub


    ''' <summary>
    ''' Acts only with the licensed option, the WORKORDER_COMPLETE right, enhanced handling and the
    ''' "APPROVED" rule. The check uses the position procedure code when it has one, otherwise the
    ''' device code, whose Value throws if it is empty too. The Done status is then written to the
    ''' whole pair.
    ''' </summary>
    Public Shared Sub UpdateWorkOrderStatusForResultIfNeeded(ByVal eventCode As Integer)
        If Not (_session.GetSAMModuleOptions().OptionWorkOrderHandling AndAlso _session.ActionAllowed(BrideLia.ActionCodes.WORKORDER_COMPLETE) AndAlso _session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling) Then
            Return
        End If
        If _session.AppSettings.GeneralSettings.WoTriggerRule <> "APPROVED" Then
            Exit Sub
        End If
        Dim procs As ProcCodePair = _session.GetProcCodesForEvent(eventCode)
        Dim procCode As Integer
        If procs.PosProcCode.HasValue Then
            procCode = procs.PosProcCode.Value
        Else
            procCode = procs.DevProcCode.Value
        End If
        Dim reason As String = Nothing
        If (_session.InstrumentServices.GetWorkorderStatus(procCode) = ValtaRa.Constants.WorkOrderStatuses.Open) AndAlso Talbedex.CanWorkOrderBeCompleted(procCode, reason) Then
            If Session.AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate Then
                _session.InstrumentServices.SetWorkorderStatus(procs, ValtaRa.Constants.WorkOrderStatuses.Done)
            Else
                Dim msg As String = LangMan.GetDialogText("update_wo_status_text", "Do you want to update the Work Order State to Done?")
                Dim cap As String = LangMan.GetuniversalText("update_wo_status_heading", "Update Work Order State")
                Dim dialogRes As DialogResult = MessageBox.Show(msg, cap, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If dialogRes = DialogResult.Yes Then
                    _session.InstrumentServices.SetWorkorderStatus(procs, ValtaRa.Constants.WorkOrderStatuses.Done)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The trees are refreshed only after a successful commit. Failures roll back and are shown,
    ''' not rethrown.
    ''' </summary>
    Public Shared Sub ChangeCalibrationResultLocking(ByVal resObj As ValleRo.RenleRo.Result, ByVal locked As Boolean)
        Session.BeginTransaction()
        Try
            Session.InstrumentServices.ChangeCalibrationResultLocking(resObj, locked)
            Session.CommitTransaction()
            RefreshUI(True)
        Catch e As System.Exception                'errormessage
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(e.Message, LangMan.GetDialogText("err_ResultLock", "Error to Change result locking status"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when all three license/right/setting checks pass, the user answers Yes and
    ''' the lock call does not throw. The lock call runs without a transaction of its own, and its
    ''' exceptions reach the caller.
    ''' </summary>
    Public Shared Function ResultLock(ByVal eventCode As Integer) As Boolean
        Dim lockStatus As Boolean = False
        Dim resObj As New RenleRo.Result("", 0, eventCode)
        If _session.GetSAMModuleOptions().OptionMobileSecurityPlus AndAlso _session.ActionAllowed(BrideLia.ActionCodes.CALIBRATION_LOCK) AndAlso _session.AppSettings.GeneralSettings.MobileSecurityPlus Then
            Dim msg As String = LangMan.GetDialogText("result_lock_text", "Do you want to lock the approved calibration result?")
            Dim cap As String = LangMan.GetuniversalText("result_lock_heading", "Result Lock")
            Dim dialogRes As DialogResult = MessageBox.Show(msg, cap, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dialogRes = DialogResult.Yes Then
                _session.InstrumentServices.ChangeCalibrationResultLocking(resObj, True)
                lockStatus = True
            End If
        End If
        Return lockStatus
    End Function

    ''' <summary>
    ''' A zero status gives an empty string. Any other status looks up "READINGSTATUS_" plus its
    ''' numeric value, e.g. "READINGSTATUS_3", with an empty default.
    ''' </summary>
    Public Shared Function GetReadingStatusText(ByVal readingStatus As ValtaRa.Constants.ReadingStatuses) As String
        If readingStatus = 0 Then
            GetReadingStatusText = ""
        Else
            GetReadingStatusText = LangMan.GetuniversalText("READINGSTATUS_" & CType(readingStatus, Integer).ToString, "")
        End If
    End Function


#End Region


    ''' <summary>
    ''' The item-count check runs outside the Try, so a limit exception reaches the caller before
    ''' any form opens. Inside, a cancelled dialog refreshes the UI and returns Nothing, and any
    ''' exception also returns Nothing. The views are always disposed.
    ''' </summary>
    Public Shared Function AddPosition(ByVal plant As PlantItem) As Pos
        Session.TestItemCountLimits(BrideLia.TargetTypes.Position)

        Dim PosView As New DataForm.PosView(plant)

        PosView.SignatureView1.Visible = False
        Dim frmAdd As DataForm.frmAddNew = Nothing

        Try
            frmAdd = New DataForm.frmAddNew(PosView)
            If frmAdd.ShowDialog <> DialogResult.OK Then
                AddPosition = Nothing
                RefreshUI()
            Else
                AddPosition = PosView.BxGetPos
            End If
        Catch ex As System.ApplicationException
            AddPosition = Nothing
        Catch ex As Exception
            AddPosition = Nothing
        Finally
            If PosView IsNot Nothing Then
                PosView.Dispose()
            End If
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' The new device is linked as a regular (non-spare) device. A link error is shown, yet the new
    ''' device is still returned.
    ''' </summary>
    Public Shared Function AddDevice(ByVal posObj As Pos) As Dev
        Session.TestItemCountLimits(BrideLia.TargetTypes.Device)

        Dim devObj As RenleRo.Dev

        devObj = AddDevice(posObj, posObj.ToString)

        If Not devObj Is Nothing Then
            Try
                _session.Link(posObj, devObj, False)

                If _session.AppSettings.AuditTrail.Enabled Then
                    Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Link", "Link"), posObj.ToString & " <> " & devObj.ToString, Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("UnLinked", "UnLinked"), LangMan.GetuniversalText("Linked", "Linked"), False)
                End If

            Catch e As BxErrorMessageException                'errormessage
                MessageBox.Show(e.Message, LangMan.GetuniversalText("installing_device", "Installing Device"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Return devObj
    End Function

    ''' <summary>
    ''' Forced refresh is switched on before the standalone creation and is not switched off in this
    ''' method.
    ''' </summary>
    Public Shared Function AddDevice() As Dev
        Session.SetForceRefresh(True)
        AddDevice = AddDevice(Nothing, "")

    End Function

    ''' <summary>
    ''' The device count limit is checked again here because the parameterless overload reaches this
    ''' method directly. With CopyPosID on, the device ID is pre-filled from sPosId, which is empty
    ''' for a device created without a position.
    ''' </summary>
    Public Shared Function AddDevice(ByVal posObj As Pos, ByVal sPosId As String) As Dev
        Session.TestItemCountLimits(BrideLia.TargetTypes.Device)

        Dim devView As New QualeRia.DataForm.DevView()
        devView.Position = posObj

        devView.SignatureView1.Visible = False

        If AppSettings.IDGeneration.CopyPosID Then devView.SetPosIdCopy(sPosId)


        Dim frmAdd As DataForm.frmAddNew = Nothing
        Try
            frmAdd = New DataForm.frmAddNew(devView)
            If frmAdd.ShowDialog = DialogResult.OK Then
                AddDevice = devView.BxGetDev
            Else
                RefreshUI()
                AddDevice = Nothing
            End If
        Catch ex As System.ApplicationException
            AddDevice = Nothing
        Catch ex As Exception
            AddDevice = Nothing
        Finally
            If devView IsNot Nothing Then
                devView.Dispose()
            End If
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Checks the device-function limit, then casts the shared creation result to DevFunc.
    ''' </summary>
    Public Shared Function AddFunction(ByVal devObj As Dev) As DevFunc

        Session.TestItemCountLimits(BrideLia.TargetTypes.DeviceFunction)

        AddFunction = CType(DoAddFunction(devObj), DevFunc)

    End Function


    ''' <summary>
    ''' Checks the position-function limit, then casts the shared creation result to PosFunc.
    ''' </summary>
    Public Shared Function AddFunction(ByVal posObj As Pos) As PosFunc

        Session.TestItemCountLimits(BrideLia.TargetTypes.PositionFunction)

        AddFunction = CType(DoAddFunction(posObj), PosFunc)

    End Function


    ''' <summary>
    ''' Cancelling the template choice returns Nothing without opening a transaction. Otherwise the
    ''' transaction starts before CreateNew, so the new record and its completion steps commit or
    ''' roll back together. Finally switches forced refresh off, disposes the forms and resets the
    ''' cursor whatever the outcome.
    ''' </summary>
    Private Shared Function DoAddFunction(ByVal addToObj As ValleRo.RenleRo.Base) As FuncBase
        DoAddFunction = Nothing

        Dim frmSelFuncTemplate As New DataForm.frmSelectFuncTempl

        frmSelFuncTemplate.FuncTemplSelect.lstTemplates.BorderStyle = BorderStyle.FixedSingle

        If frmSelFuncTemplate.ShowDialog = DialogResult.OK Then

            Dim frmAdd As DataForm.frmAddNew = Nothing
            Dim FunctionView As New DataForm.FuncView

            FunctionView.OwnerObj = addToObj

            FunctionView.LinkedElectronicSignature = True

            Session.SetForceRefresh(True)
            Session.BeginTransaction()

            Try
                FunctionView.HiddenFieldServices = _session.GetHiddenFieldServices
                FunctionView.CreateNew()

                FunctionView.TemplateFuncCode = frmSelFuncTemplate.TemplFunc.FuncCode

                frmAdd = New DataForm.frmAddNew(FunctionView, True)
                If frmAdd.ShowDialog = DialogResult.OK Then
                    frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                    Application.DoEvents()

                    'Sisäinen transaction
                    If TypeOf addToObj Is ValleRo.RenleRo.Pos Then
                        ' A position function is completed against the device code that the
                        ' session reports as auto-created for the position. A device function is
                        ' completed from the template and the new function code.
                        Dim devCode As Int32 = Session.GetAutoCreatDevCodeFromPosCode(CType(addToObj, Pos).PosCode)
                        Session.CompletePositionFunctionCreation(devCode, frmSelFuncTemplate.TemplFunc.FuncCode, CType(FunctionView.FuncObj, PosFunc), CType(addToObj, Pos))
                    Else
                        Session.CompleteDeviceFunctionCreation(frmSelFuncTemplate.TemplFunc.FuncCode, FunctionView.FuncObj.FuncCode)
                    End If
                    Session.CommitTransaction()
                    DoAddFunction = FunctionView.FuncObj

                Else
                    Session.RollbackTransaction()
                    RefreshUI()
                End If


            Catch exs As BxSignatureException
                If Session.IsTransactionPending Then Session.RollbackTransaction()
                If exs.SignStatus = EN_LoginErrors.UserLocked Then
                    Application.Exit()
                Else
                    RefreshUI()
                End If
            Catch exp As Exception
                ' Unlike a signature failure, any other error is shown and then rethrown to the
                ' caller after the rollback.
                If Session.IsTransactionPending Then Session.RollbackTransaction()
                Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
                Dim message As String = LangMan.GetDialogText("Saving_error", "Error '%1' occured. Data saving cancelled", exp.Message)
                MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Throw exp
            Finally
                Session.SetForceRefresh(False)
                If frmAdd IsNot Nothing Then


                    frmAdd.Dispose()
                End If
                If frmSelFuncTemplate IsNot Nothing Then CType(frmSelFuncTemplate, System.ComponentModel.Component).Dispose()
                frmMainMDIBase.Instance.Cursor = Cursors.Default
            End Try
        End If
    End Function


    ''' <summary>
    ''' Forced refresh is on while the dialog runs, so the tree refreshes after the procedure is
    ''' created, and Finally switches it off again.
    ''' </summary>
    Public Shared Function AddCalProcedure(ByVal func As FuncBase, ByVal imList As ImageList) As CalProcedure

        Dim calProcView As New DataForm.CalProcedure(imList)
        calProcView.OwnerFuncCode(True) = func.FuncCode

        Dim frmAdd As DataForm.frmAddNew = Nothing

        Try
            ' Refresh tree after creating Calibration Procedure
            Session.SetForceRefresh(True)

            frmAdd = New DataForm.frmAddNew(calProcView)
            If frmAdd.ShowDialog <> DialogResult.OK Then
                AddCalProcedure = Nothing
                RefreshUI()
            Else
                AddCalProcedure = calProcView.BxGetCalProcedure
            End If
        Catch ex As System.ApplicationException
            AddCalProcedure = Nothing
        Catch ex As Exception
            AddCalProcedure = Nothing
        Finally
            Session.SetForceRefresh(False)
            If calProcView IsNot Nothing Then
                calProcView.Dispose()
            End If
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' The copy is built as a wizard: the position view always, plus a device view when the
    ''' position shows one of the four POS_DEV image indexes and the session reports functions. The
    ''' two views are cross-linked, and one transaction covers creation, the copy and the signature.
    ''' All four count limits are checked first, outside the Try.
    ''' </summary>
    Public Shared Function CopyPosition(ByVal pos As Pos) As Pos
        CopyPosition = Nothing

        Session.TestItemCountLimits(BrideLia.TargetTypes.Position)
        Session.TestItemCountLimits(BrideLia.TargetTypes.Device)
        Session.TestItemCountLimits(BrideLia.TargetTypes.PositionFunction)
        Session.TestItemCountLimits(BrideLia.TargetTypes.DeviceFunction)

        Dim PositionView As New DataForm.PosView
        Dim deviceView As New DataForm.DevView
        Dim hasFunctions As Boolean = False
        Dim wizardDoesCopy As Boolean = False

        hasFunctions = (pos.ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV Or _
                       pos.ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV_CHECKOUT Or _
                       pos.ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_DEV Or _
                       pos.ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_DEV_CHECKOUT) AndAlso _
                       Session.IsFunctions(pos)

        Dim dataformList As New ArrayList
        dataformList.Add(PositionView)
        If hasFunctions Then dataformList.Add(deviceView)

        If hasFunctions Then
            CType(deviceView.BxDataSource, BrideLia.DataAware.DevViewData).AutoCreated = True
            CType(deviceView.BxDataSource, BrideLia.DataAware.DevViewData).Wizarded = True
        End If

        CType(PositionView.BxDataSource, BrideLia.DataAware.PosViewData).Wizarded = True
        If hasFunctions Then
            PositionView.BxWizardDevView = deviceView
            CType(PositionView.BxDataSource, BrideLia.DataAware.PosViewData).ImageIndex = pos.ImageIndex
            deviceView.BxWizardPosView = PositionView
        Else
            CType(PositionView.BxDataSource, BrideLia.DataAware.PosViewData).ImageIndex = pos.ImageIndex
        End If

        Try
            Session.BeginTransaction()

            ' Setting the signature target to NONE makes the views skip their own signing; a
            ' single combined signature is taken after the wizard.
            For Each dataform As RenmeNia.DtViewBase In dataformList
                dataform.HiddenFieldServices = Session.GetHiddenFieldServices
                dataform.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
            Next

            For Each dataform As ICreatable In dataformList
                dataform.CreateNew()
            Next

            Dim plantCode As Int32 = Session.GetPlantCodeByPosition(pos.PosCode)
            ' A non-zero code counts as True; a plant is assigned only when the source position
            ' has one.
            If plantCode Then
                PositionView.Plant = New ValleRo.RenleRo.PlantItem("", "", plantCode)
            End If

            PositionView.PositionName = Session.GetPositionName(pos.PosCode)
            PositionView.PositionAccessibility = Session.GetPositionAccessibility(pos.PosCode)

            Dim devCode As Int32 = 0
            If hasFunctions Then
                devCode = Session.GetDeviceCodeForPosition(pos.PosCode)

                Dim modCode As Int32 = Session.GetModelCodeForDevice(devCode)
                If modCode Then
                    deviceView.Model = New ValleRo.RenleRo.Model("", modCode)
                End If
            End If


            Dim frmWiz As New PriroVio.frmWizard(LangMan.GetuniversalText("CopyCaption", "Copy"), dataformList)

            frmWiz.Height = 400

            If frmWiz.ShowDialog() = DialogResult.OK Then
                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                Dim sign As Signature = Nothing
                If Session.AppSettings.AuditTrail.ElectronicSignature Then
                    If hasFunctions Then
                        ' The signature is verified before EndEdit and the copy, so a refused
                        ' signature throws before any data is written.
                        sign = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, ValleRo.BxConst.QSignatureTargets.POSDEVCODE, PositionView.BxViewID & " + " & deviceView.BxViewID)
                    Else
                        sign = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, ValleRo.BxConst.QSignatureTargets.POSCODE, PositionView.BxViewID)
                    End If
                End If

                PositionView.EndEdit()
                If hasFunctions Then deviceView.EndEdit()

                ' The flag is True only while Session.CopyPosition runs. The
                ' BxErrorMessageException handler shows its box only for errors raised during that
                ' call.
                wizardDoesCopy = True
                ' Without functions devCode stays 0, and the unused device view's object is passed
                ' along.
                Session.CopyPosition(pos, PositionView.BxGetPos, devCode, deviceView.BxGetDev, LangMan.GetuniversalText("Link", "Link"))
                wizardDoesCopy = False

                If Session.AppSettings.AuditTrail.ElectronicSignature Then
                    If hasFunctions Then
                        ElectronicSignatureHandler.SaveSignatureData(sign, PositionView.BxGetPos, deviceView.BxGetDev)
                    Else
                        ElectronicSignatureHandler.SaveSignatureData(sign, PositionView.BxGetPos, Nothing)
                    End If
                End If

                Session.CommitTransaction()
                RefreshUI()

                CopyPosition = PositionView.BxGetPos
            Else
                PositionView.CancelEdit()
                If hasFunctions Then deviceView.CancelEdit()
                Session.RollbackTransaction()
            End If

        Catch sigexp As BxSignatureException
            If PositionView.BxEditActiveFlag Then
                PositionView.CancelEdit()
            End If
            If hasFunctions AndAlso deviceView.BxEditActiveFlag Then
                deviceView.CancelEdit()
            End If
            Session.RollbackTransaction()
            PositionView.RollBackAdd()
            If sigexp.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If
        Catch e As BxErrorMessageException
            PositionView.RollBackAdd()
            Session.RollbackTransaction()
            Session.RefreshTrees()
            If wizardDoesCopy Then
                Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
                Dim message As String = LangMan.GetDialogText("Saving_error", "Error '%1' occured. Data saving cancelled", e.Message)
                MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch e As Exception
            If PositionView.BxEditActiveFlag Then PositionView.CancelEdit()
            If hasFunctions AndAlso deviceView.BxEditActiveFlag Then deviceView.CancelEdit()
            Session.RollbackTransaction()
            PositionView.RollBackAdd()
            Session.RefreshTrees()

            Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
            Dim message As String = LangMan.GetDialogText("Copy_error", "Error '%1' occured during Copy. Data saving canceled", e.Message)
            MessageBox.Show(message, Caption, MessageBoxButtons.OK)

        Finally

            frmMainMDIBase.Instance.Cursor = Cursors.Default
            ' Disposes only the views in the list, which are the ones shown in the wizard.
            For Each ctrl As Control In dataformList
                ctrl.Dispose()
            Next
        End Try

    End Function


    ''' <summary>
    ''' Mirrors CopyPosition with the roles swapped. The device view always takes part, and the
    ''' position view joins when the device shows one of the DEV_POS image indexes and has
    ''' functions. The model and accessibility are copied from the source device, and plant and name
    ''' come from the position holding it.
    ''' </summary>
    Public Shared Function CopyDevice(ByVal dev As Dev) As Dev
        CopyDevice = Nothing

        Session.TestItemCountLimits(BrideLia.TargetTypes.Device)
        Session.TestItemCountLimits(BrideLia.TargetTypes.DeviceFunction)

        Dim PositionView As New DataForm.PosView
        Dim deviceView As New DataForm.DevView
        Dim hasFunctions As Boolean = False
        Dim wizardDoesCopy As Boolean = False
        hasFunctions = (dev.ImageIndex = ValleRo.RenleRo.ImageIndexes.DEV_POS Or _
                       dev.ImageIndex = ValleRo.RenleRo.ImageIndexes.DEV_POS_CHECKOUT Or _
                       dev.ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_POS Or _
                       dev.ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_POS_CHECKOUT) AndAlso _
                       Session.IsFunctions(dev)

        Dim dataformList As New ArrayList
        dataformList.Add(deviceView)
        If hasFunctions Then dataformList.Add(PositionView)

        CType(deviceView.BxDataSource, BrideLia.DataAware.DevViewData).Wizarded = True
        If hasFunctions Then
            deviceView.BxWizardPosView = PositionView
            CType(deviceView.BxDataSource, BrideLia.DataAware.DevViewData).AutoCreated = True
            CType(PositionView.BxDataSource, BrideLia.DataAware.PosViewData).Wizarded = True
            PositionView.BxWizardDevView = deviceView
            CType(PositionView.BxDataSource, BrideLia.DataAware.PosViewData).ImageIndex = dev.ImageIndex
        End If

        Try
            Session.BeginTransaction()

            For Each dataform As RenmeNia.DtViewBase In dataformList
                dataform.HiddenFieldServices = Session.GetHiddenFieldServices
                dataform.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.NONE
            Next

            For Each dataform As ICreatable In dataformList
                dataform.CreateNew()
            Next

            Dim posCode As Int32 = 0
            If hasFunctions Then
                ' posCode stays 0 when the device has no functions, and that zero reaches
                ' Session.CopyDevice.
                posCode = Session.GetPositionCodeForDevice(dev.DevCode)

                Dim plantCode As Int32 = Session.GetPlantCodeByPosition(posCode)
                If plantCode Then
                    PositionView.Plant = New ValleRo.RenleRo.PlantItem("", "", plantCode)
                End If

                PositionView.PositionName = Session.GetPositionName(posCode)
            End If


            Dim modCode As Int32 = Session.GetModelCodeByDevice(dev.DevCode)
            If modCode Then
                deviceView.Model = New ValleRo.RenleRo.Model("", modCode)
            End If


            deviceView.DeviceAccessibility = Session.GetDeviceAccessibility(dev.DevCode)


            Dim frmWiz As New PriroVio.frmWizard(LangMan.GetuniversalText("CopyCaption", "Copy"), dataformList)

            frmWiz.Height = 400

            If frmWiz.ShowDialog() = DialogResult.OK Then

                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                Dim sign As Signature = Nothing
                If Session.AppSettings.AuditTrail.ElectronicSignature Then
                    If hasFunctions Then
                        sign = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, ValleRo.BxConst.QSignatureTargets.POSDEVCODE, PositionView.BxViewID & " + " & deviceView.BxViewID)
                    Else
                        sign = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, ValleRo.BxConst.QSignatureTargets.DEVCODE, deviceView.BxViewID)
                    End If
                End If

                deviceView.EndEdit()
                If hasFunctions Then PositionView.EndEdit()

                wizardDoesCopy = True
                Session.CopyDevice(dev, deviceView.BxGetDev, posCode, PositionView.BxGetPos, LangMan.GetuniversalText("Link", "Link"))
                wizardDoesCopy = False

                If Session.AppSettings.AuditTrail.ElectronicSignature Then
                    If hasFunctions Then
                        ElectronicSignatureHandler.SaveSignatureData(sign, PositionView.BxGetPos, deviceView.BxGetDev)
                    Else
                        ElectronicSignatureHandler.SaveSignatureData(sign, deviceView.BxGetDev, Nothing)
                    End If
                End If

                Session.CommitTransaction()
                RefreshUI()

                CopyDevice = deviceView.BxGetDev
            Else
                If hasFunctions Then PositionView.CancelEdit()
                deviceView.CancelEdit()
                Session.RollbackTransaction()
            End If
        Catch sigexp As BxSignatureException
            If hasFunctions AndAlso PositionView.BxEditActiveFlag Then
                PositionView.CancelEdit()
            End If
            If deviceView.BxEditActiveFlag Then
                deviceView.CancelEdit()
            End If
            Session.RollbackTransaction()
            PositionView.RollBackAdd()
            If sigexp.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If
        Catch e As BxErrorMessageException
            PositionView.RollBackAdd()
            Session.RollbackTransaction()
            Session.RefreshTrees()
            If wizardDoesCopy Then
                Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
                Dim message As String = LangMan.GetDialogText("Saving_error", "Error '%1' occured. Data saving cancelled", e.Message)
                MessageBox.Show(message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch e As Exception
            If hasFunctions AndAlso PositionView.BxEditActiveFlag Then PositionView.CancelEdit()
            If deviceView.BxEditActiveFlag Then deviceView.CancelEdit()
            Session.RollbackTransaction()
            PositionView.RollBackAdd()
            Session.RefreshTrees()

            Dim Caption As String = LangMan.GetuniversalText("error_heading", "Error")
            Dim message As String = LangMan.GetDialogText("Copy_error", "Error '%1' occured during Copy. Data saving canceled", e.Message)
            MessageBox.Show(message, Caption, MessageBoxButtons.OK)

        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
            For Each ctrl As Control In dataformList
                ctrl.Dispose()
            Next
        End Try
    End Function


    ''' <summary>
    ''' Missing LINK rights end the method silently. A cancelled link dialog leaves through Exit Try
    ''' before any transaction, and the Finally still resets the cursor. The signature is verified
    ''' before linking, and its data is saved after the audit record, inside the same transaction.
    ''' </summary>
    Public Shared Sub Link(ByVal pos As Pos, ByVal dev As Dev)

        Try

            If Session.ActionAllowed(BrideLia.ActionCodes.LINK) Then

                Dim frmLink As New AppComp.frmLink(pos, dev, _session.IsLinkingPossible(pos, dev))

                If frmLink.ShowDialog <> DialogResult.OK Then Exit Try
                Session.BeginTransaction()

                Dim bSpare As Boolean = frmLink.chkSpareDevice.Checked

                frmLink.Close()

                Dim dlgOK As DialogResult = Nothing
                ' Only a regular install can take over the device's existing calibration history;
                ' a spare link never prompts.
                If Not bSpare Then
                    If _session.IsUninstalledDeviceCalibration(dev) Then
                        Dim strCaption As String = LangMan.GetuniversalText("device_calibration", "Device calibration")

                        Dim strText As String = LangMan.GetDialogText("link_device_calibration", "Do you want to join the existing device calibration as a part of position calibration history?")

                        dlgOK = MessageBox.Show(strText, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                End If

                ' Electronic signature
                Dim sig As Signature = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, _
                                                                              ValleRo.BxConst.QSignatureTargets.POSDEVCODE, _
                                                                             Session.SignatureTarget(ValleRo.BxConst.QSignatureTargets.POSDEVCODE, pos.PosCode, dev.DevCode))

                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                _session.Link(pos, dev, bSpare)

                If _session.AppSettings.AuditTrail.Enabled Then
                    If Not bSpare Then
                        Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Link", "Link"), CType(pos, RenleRo.Base).ToString & " <> " & CType(dev, RenleRo.Base).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("UnLinked", "UnLinked"), LangMan.GetuniversalText("Linked", "Linked"), False)
                    Else
                        Session.ProcessAuditTrailLog(LangMan.GetuniversalText("LinkAsSpare", "Link As Spare"), CType(pos, RenleRo.Base).ToString & " <> " & CType(dev, RenleRo.Base).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("UnLinked", "UnLinked"), LangMan.GetuniversalText("SpareLinked", "Spare Linked"), False)
                    End If
                End If

                ElectronicSignatureHandler.SaveSignatureData(sig, pos, dev)

                If (dlgOK = DialogResult.Yes) Then
                    _session.JoinDeviceCalibrationForPosition(dev, pos)
                End If
                Session.CommitTransaction()

            End If
        Catch e As BxErrorMessageException
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(e.Message, LangMan.GetuniversalText("installing_device", "Installing Device"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            RefreshUI()
        Catch e As OleDbException 'Trigger error on delete
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            RefreshUI()
        Catch noerr As BxSignatureException     'electronic signature error
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            If noerr.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If
        Catch ex As Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Function-level link. The owning position and device, found via GetFuncOwner, form the
    ''' combined signature target and the audit text. As with the device link, joining calibration
    ''' history happens only after a Yes.
    ''' </summary>
    Public Shared Sub Link(ByVal posFunc As PosFunc, ByVal devFunc As DevFunc)

        Try

            If Session.ActionAllowed(BrideLia.ActionCodes.LINK) Then
                Session.BeginTransaction()
                Dim dlgOK As DialogResult = Nothing
                If _session.IsUninstalledDeviceCalibration(devFunc) Then
                    Dim strCaption As String = LangMan.GetuniversalText("device_calibration", "Device calibration")

                    Dim strText As String = LangMan.GetDialogText("link_device_calibration", "Do you want to join the existing device calibration as a part of position calibration history?")

                    dlgOK = MessageBox.Show(strText, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If

                ' Electronic signature
                Dim sig As Signature
                Dim pos As ValleRo.RenleRo.Pos = _session.GetFuncOwner(posFunc.FuncCode)
                Dim dev As ValleRo.RenleRo.Dev = _session.GetFuncOwner(devFunc.FuncCode)
                sig = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, _
                                                                 ValleRo.BxConst.QSignatureTargets.POSDEVCODE, _
                                                                 Session.SignatureTarget(ValleRo.BxConst.QSignatureTargets.POSDEVCODE, pos.PosCode, dev.DevCode))

                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                _session.Link(True, posFunc, devFunc)

                If _session.AppSettings.AuditTrail.Enabled Then
                    Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Link", "Link"), _session.GetFuncOwner(posFunc.FuncCode).ToString & ": " & posFunc.ToString & " <> " & _session.GetFuncOwner(devFunc.FuncCode).ToString & ": " & devFunc.ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("UnLinked", "UnLinked"), LangMan.GetuniversalText("Linked", "Linked"), False)

                End If

                ElectronicSignatureHandler.SaveSignatureData(sig, _session.GetFuncOwner(posFunc.FuncCode), _session.GetFuncOwner(devFunc.FuncCode))

                If (dlgOK = DialogResult.Yes) Then
                    _session.JoinDeviceFunctionCalibrationForPosition(devFunc, posFunc)
                End If

                Session.CommitTransaction()

            End If
        Catch e As BxErrorMessageException
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(e.Message, LangMan.GetuniversalText("installing_device", "Installing Device"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            RefreshUI()
        Catch e As OleDbException 'Trigger error on delete
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            RefreshUI()
        Catch noerr As BxSignatureException     'electronic signature error
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            If noerr.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If
        Catch ex As Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' When linking as a regular install, the other positions where the device is currently a spare
    ''' are collected. Each is signed and logged as going from spare-linked to unlinked, alongside
    ''' the main link. With unLinkFirst the existing link is removed first, inside this same
    ''' transaction.
    ''' </summary>
    Public Shared Sub LinkSpare(ByVal pos As Pos, ByVal dev As Dev, ByVal bSpare As Boolean, Optional ByVal bElectronicSignature As Boolean = True, _
                                Optional ByVal unLinkFirst As Boolean = False)
        Dim i As Int32

        Try

            If Session.ActionAllowed(BrideLia.ActionCodes.LINK) Then

                Session.BeginTransaction()

                Dim dlgOK As DialogResult = Nothing
                If Not bSpare Then
                    If _session.IsUninstalledDeviceCalibration(dev) Then
                        Dim strCaption As String = LangMan.GetuniversalText("device_calibration", "Device calibration")

                        Dim strText As String = LangMan.GetDialogText("link_device_calibration", "Do you want to join the existing device calibration as a part of position calibration history?")

                        dlgOK = MessageBox.Show(strText, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                End If

                Dim arrPos As New ArrayList
                If Not bSpare Then
                    arrPos = Session.GetDevAsSpareforPositions(dev)
                    If arrPos.Count > 0 Then
                        For i = 0 To arrPos.Count - 1
                            ' Removes only the first entry equal to the target position, so the
                            ' target is not signed or logged twice.
                            If CType(arrPos(i), Int32) = pos.PosCode Then
                                arrPos.RemoveAt(i)
                                Exit For
                            End If
                        Next
                    End If
                End If
                Dim sig As Signature = Nothing
                Dim sigArray As New ArrayList
                If bElectronicSignature Then
                    sig = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, _
                                                                     ValleRo.BxConst.QSignatureTargets.POSDEVCODE, _
                                                                    Session.SignatureTarget(ValleRo.BxConst.QSignatureTargets.POSDEVCODE, pos.PosCode, dev.DevCode))
                    If arrPos.Count > 0 Then
                        For i = 0 To arrPos.Count - 1
                            ' sigArray is filled in the same order as arrPos, so index i of both
                            ' refers to the same position when the signatures are saved below.
                            sigArray.Add(ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, _
                                                                     ValleRo.BxConst.QSignatureTargets.POSDEVCODE, _
                                                                    Session.SignatureTarget(ValleRo.BxConst.QSignatureTargets.POSDEVCODE, CType(arrPos(i), Int32), dev.DevCode)))
                        Next
                    End If
                End If

                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor

                If unLinkFirst Then
                    ' Called without its own signature and without its own transaction, so the
                    ' unlink commits or rolls back with this link.
                    UnLink(pos, dev, False, False)
                End If

                Application.DoEvents()

                _session.Link(pos, dev, bSpare)

                If _session.AppSettings.AuditTrail.Enabled Then
                    If Not bSpare Then
                        If arrPos.Count > 0 Then
                            For i = 0 To arrPos.Count - 1
                                Session.ProcessAuditTrailLog(LangMan.GetuniversalText("UnLink", "UnLink"), Session.GetPositionID(CType(arrPos(i), Int32)) & " <> " & CType(dev, RenleRo.Base).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("SpareLinked", "Spare Linked"), LangMan.GetuniversalText("UnLinked", "UnLinked"), False)
                            Next
                        End If
                        Session.ProcessAuditTrailLog(LangMan.GetuniversalText("LinkSpare", "Link Spare"), CType(pos, RenleRo.Base).ToString & " <> " & CType(dev, RenleRo.Base).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("SpareLinked", "Spare Linked"), LangMan.GetuniversalText("Linked", "Linked"), False)
                    Else
                        Session.ProcessAuditTrailLog(LangMan.GetuniversalText("LinkAsSpare", "Link As Spare"), CType(pos, RenleRo.Base).ToString & " <> " & CType(dev, RenleRo.Base).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("UnLinked", "UnLinked"), LangMan.GetuniversalText("SpareLinked", "Spare Linked"), False)
                    End If
                End If

                If bElectronicSignature Then
                    ElectronicSignatureHandler.SaveSignatureData(sig, pos, dev)
                    If sigArray.Count > 0 Then
                        For i = 0 To sigArray.Count - 1
                            ElectronicSignatureHandler.SaveSignatureData(CType(sigArray(i), Signature), New RenleRo.Pos(Session.GetPositionID(CType(arrPos(i), Int32)), CType(arrPos(i), Int32)), dev)
                        Next
                    End If
                End If
                If Not bSpare Then
                    If dlgOK = DialogResult.Yes Then
                        _session.JoinDeviceCalibrationForPosition(dev, pos)
                    End If
                End If

                Session.CommitTransaction()

            End If
        Catch e As BxErrorMessageException
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(e.Message, LangMan.GetuniversalText("installing_device", "Installing Device"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            RefreshUI()
        Catch e As OleDbException 'Trigger error on delete
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            RefreshUI()
        Catch noerr As BxSignatureException     'electronic signature error
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            If noerr.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If

        Catch ex As Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Convenience overload that requires a signature and uses its own transaction.
    ''' </summary>
    Public Shared Sub UnLink(ByVal pos As Pos, ByVal dev As Dev)
        UnLink(pos, dev, True)
    End Sub

    ''' <summary>
    ''' With useOwnTransaction False the caller's transaction is used and not committed here. The
    ''' handlers below still roll back any pending transaction, including one begun by the caller,
    ''' and none of them rethrows.
    ''' </summary>
    Public Shared Sub UnLink(ByVal pos As Pos, ByVal dev As Dev, ByVal bElectronicSignature As Boolean, Optional ByVal useOwnTransaction As Boolean = True)

        Try

            If Session.ActionAllowed(BrideLia.ActionCodes.LINK) Then
                If useOwnTransaction Then
                    Session.BeginTransaction()
                End If

                Dim sOrigLevel As String = ""
                If _session.AppSettings.AuditTrail.Enabled Then
                    ' The previous link level is read before unlinking, because the audit record
                    ' needs it as its "from" value.
                    If Session.GetIsSpareForPosition(pos, dev) Then
                        sOrigLevel = LangMan.GetuniversalText("SpareLinked", "Spare Linked")
                    Else
                        sOrigLevel = LangMan.GetuniversalText("Linked", "Linked")
                    End If
                End If

                Dim sig As Signature = Nothing
                If bElectronicSignature Then
                    sig = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, _
                                                                     ValleRo.BxConst.QSignatureTargets.POSDEVCODE, _
                                                                    Session.SignatureTarget(ValleRo.BxConst.QSignatureTargets.POSDEVCODE, pos.PosCode, dev.DevCode))
                End If

                frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                _session.UnLink(pos, dev)
                If _session.AppSettings.AuditTrail.Enabled Then
                    Session.ProcessAuditTrailLog(LangMan.GetuniversalText("UnLink", "UnLink"), CType(pos, RenleRo.Base).ToString & " <> " & CType(dev, RenleRo.Base).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", sOrigLevel, LangMan.GetuniversalText("UnLinked", "UnLinked"), False)
                End If

                If bElectronicSignature Then
                    ElectronicSignatureHandler.SaveSignatureData(sig, pos, dev)
                End If

                If useOwnTransaction Then
                    Session.CommitTransaction()
                End If

            End If

        Catch e As BxErrorMessageException
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(e.Message, LangMan.GetuniversalText("unlinking_device", "Unlinking Device"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            RefreshUI()
        Catch e As OleDbException 'Trigger error on delete
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            RefreshUI()
        Catch noerr As BxSignatureException     'electronic signature error
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            If noerr.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If
        Catch ex As Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the device function installed on the position function. A code of 0 means nothing
    ''' is installed, so only the trees are refreshed. Otherwise a signature is always required and
    ''' the unlink runs in its own transaction.
    ''' </summary>
    Public Shared Sub UnLink(ByVal posFunc As PosFunc)

        Try

            If Session.ActionAllowed(BrideLia.ActionCodes.LINK) Then
                Dim nDevFuncCode As Integer

                nDevFuncCode = _session.GetInstalledDevFuncCode(posFunc)

                If nDevFuncCode Then
                    Session.BeginTransaction()
                    Dim sig As Signature
                    Dim pos As ValleRo.RenleRo.Pos = _session.GetFuncOwner(posFunc.FuncCode)
                    Dim dev As ValleRo.RenleRo.Dev = _session.GetFuncOwner(nDevFuncCode)
                    sig = ElectronicSignatureHandler.VerifySignature(ValleRo.BxConst.ApproveTypes.ElectronicSignature, _
                                                                     ValleRo.BxConst.QSignatureTargets.POSDEVCODE, _
                                                                     Session.SignatureTarget(ValleRo.BxConst.QSignatureTargets.POSDEVCODE, pos.PosCode, dev.DevCode))

                    frmMainMDIBase.Instance.Cursor = Cursors.WaitCursor
                    Application.DoEvents()
                    _session.UnLink(posFunc)
                    If _session.AppSettings.AuditTrail.Enabled Then
                        Session.ProcessAuditTrailLog(LangMan.GetuniversalText("UnLink", "UnLink"), _session.GetFuncOwner(posFunc.FuncCode).ToString & ": " & posFunc.ToString & " <> " & _session.GetFuncOwner(nDevFuncCode).ToString, CType(Session.User, RenleRo.Base).DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", LangMan.GetuniversalText("Linked", "Linked"), LangMan.GetuniversalText("UnLinked", "UnLinked"), False)
                    End If

                    ElectronicSignatureHandler.SaveSignatureData(sig, _session.GetFuncOwner(posFunc.FuncCode), _session.GetFuncOwner(nDevFuncCode))

                    Session.CommitTransaction()
                Else
                    _session.RefreshTrees(True)
                End If
            End If

        Catch e As BxErrorMessageException
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            MessageBox.Show(e.Message, LangMan.GetuniversalText("unlinking_device", "Unlinking Device"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            RefreshUI()
        Catch e As OleDbException 'Trigger error on delete
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            RefreshUI()
        Catch noerr As BxSignatureException     'electronic signature error
            If Session.IsTransactionPending Then Session.RollbackTransaction()
            If noerr.SignStatus = EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                RefreshUI()
            End If
        Catch ex As Exception
            If Session.IsTransactionPending Then Session.RollbackTransaction()
        Finally
            frmMainMDIBase.Instance.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Audit Trail in DataForm"
    ''' <summary>
    ''' Delegate supplied from outside; ExecuteViewAuditTrailRecord does nothing while it is unset.
    ''' </summary>
    Public Shared WriteOnly Property ViewAuditTrailRecord() As ViewAuditTrailRecordDelegate
        Set(ByVal Value As ViewAuditTrailRecordDelegate)
            _ViewAuditTrailRecord = Value
        End Set
    End Property
    Private Shared _ViewAuditTrailRecord As ViewAuditTrailRecordDelegate

    Public Shared Sub ExecuteViewAuditTrailRecord(ByVal id As Int32)
        If _ViewAuditTrailRecord IsNot Nothing Then _ViewAuditTrailRecord.Invoke(id)
    End Sub
#End Region

    ''' <summary>
    ''' Read by GetLoginData after the login form closes. When True it is cleared and login is
    ''' aborted with BxNoErrorMessageException.
    ''' </summary>
    Public Shared Property ShowDBSettings() As Boolean
        Get
            Return _showDBSettings
        End Get
        Set(ByVal Value As Boolean)
            _showDBSettings = Value
        End Set
    End Property

    Private Shared _showDBSettings As Boolean = False

End Class
