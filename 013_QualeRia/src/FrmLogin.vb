' Login dialog that collects a user ID and password and, in client-server mode, a database choice,
' then builds a LoginData result that the caller reads after the form hides itself. The
' constructor fills the database list from the server, preselects the configured or first database
' and opens it early, so the password box is enabled or disabled by that database's LDAP and
' password settings. OK saves the chosen database name into the AppServer config section, hashes
' the password unless LDAP is in use, and then either hides the form or restarts the application.
' Cancel leaves LoginData as Nothing, and changing the language also restarts the application.
Imports System.IO
Imports System.Configuration
Imports ValleRo
Imports ValleRo.Helpers
Imports ValleRo.BxData
Imports TalbedexLang

Public Class frmLogin
    Inherits JalriZo.Form

    ''' <summary>
    ''' Set only by clickOK and butDatabase_Click and cleared by Cancel; callers read it through the
    ''' LoginData property once the form is hidden.
    ''' </summary>
    Private _LoginData As LoginData
    ''' <summary>
    ''' Holds the server connection whose name matched the configured database name;
    ''' PreliminaryOpenDatabase falls back to it when run parameters name a database. It stays
    ''' Nothing if no name matched.
    ''' </summary>
    Public conn As Connection
    Private _DatabaseName As String
    Private _RebootAtDatabaseChange As Boolean

#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'BxConnection Stuff
        '--------------------------------------------
        HelpProvider1.HelpNamespace = _
            GenerateHelpFilePath(System.Windows.Forms.Application.StartupPath)

        ' Its Host entry labels the server and replaces the (local) prefix, and its DataBaseName
        ' entry picks the default database when no run parameters are used.
        Dim ELVILIXSection As IDictionary = _
            CType(ConfigurationManager.GetSection("AppServer"), IDictionary)

        txtUserID.Text = Environment.UserName
        lblDatabaseName.Visible = (Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE)

        ' In the light version the database settings button is hidden in every mode; otherwise
        ' only stand-alone mode shows it.
        If Talbedex.Session.GetSAMModuleOptions().OptionLightVersion Then
            butDatabase.Visible = False
        Else
            butDatabase.Visible = (Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE)
        End If

        Dim conns As ConnectionList, n As Integer
        Dim configDBName As String = ""
        ' This local shadows the public field of the same name, which is why the matching loop
        ' assigns the field through Me.conn.
        Dim conn As Connection

        If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
            lblHostName.Text = CType(ELVILIXSection("Host"), String)
            conns = Talbedex.ClientServices.GetAvailableDatabases

            If Not conns Is Nothing Then
                If conns.Count() > 0 Then
                    For n = 0 To conns.Count() - 1
                        'Replace (Local) with Host
                        Dim s As String
                        s = conns.Connections(n).Host
                        ' The length check guards Substring(0, 7), which needs at least seven
                        ' characters.
                        If s.Length > 6 Then
                            'Localhost replacement code
                            If s.Substring(0, 7).ToUpper() = "(LOCAL)" Then
                                ' Whatever follows the prefix is kept; with host label SRV1,
                                ' "(local)\SQLEXPRESS" becomes "SRV1\SQLEXPRESS". The prefix test
                                ' is case-insensitive through ToUpper.
                                conns.Connections(n).Host = lblHostName.Text & s.Substring(7, s.Length - 7)
                            End If
                        End If

                    Next
                    panServerDb.Visible = True
                    cboDatabase.Items.AddRange(conns.Connections)
                    ' Run parameters take precedence over the config file in choosing the default
                    ' database, and both sides are compared upper-cased.
                    If RunWithParametersClass.ParametersUsed Then
                        configDBName = RunWithParametersClass.DatabaseName.ToUpper
                    Else
                        configDBName = ELVILIXSection("DataBaseName").ToString.ToUpper
                    End If
                    ' Matches on each connection's ToString text, ignoring case; if several match,
                    ' the last one stays selected.
                    For Each conn In cboDatabase.Items
                        If conn.ToString.ToUpper = configDBName Then
                            Me.conn = conn
                            cboDatabase.SelectedItem = conn
                        End If
                    Next
                    ' When no name matched, the first server database is preselected.
                    If cboDatabase.SelectedItem Is Nothing Then
                        cboDatabase.SelectedItem = cboDatabase.Items(0)
                    End If
                End If
            End If

            ' If the server returned no databases nothing is selected and OK stays disabled.
            butOk.Enabled = Not (cboDatabase.SelectedItem Is Nothing)
        Else
            panServerDb.Visible = False
            panServer.Visible = False
        End If

        ' Opening the database loads its settings, which decide whether a password is required; a
        ' failure clears the selection so the user must pick a database again.
        Try
            If PreliminaryOpenDatabase() Then
                PasswordEnabled = Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication Or _
                    Talbedex.Session.AppSettings.UserSecurity.Password
            End If
        Catch ex As Exception
            cboDatabase.SelectedItem = Nothing
        End Try
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property LoginData() As LoginData
        Get
            Return _LoginData
        End Get
    End Property

    ''' <summary>
    ''' The label's Enabled state is the stored value; the password box turns read-only when it is
    ''' off, and focus moves to OK or to the password box to match.
    ''' </summary>
    Public Property PasswordEnabled() As Boolean
        Get
            Return lblPassword.Enabled
        End Get
        Set(ByVal Value As Boolean)
            lblPassword.Enabled = Value
            txtPassWord.ReadOnly = Not lblPassword.Enabled
            If Not lblPassword.Enabled Then
                butOk.Select()
            Else
                txtPassWord.Select()
            End If
        End Set
    End Property

    Public Property DatabaseName() As String
        Get
            Return _DatabaseName
        End Get
        Set(ByVal Value As String)
            _DatabaseName = Value
            lblDatabaseName.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the combo box selection directly, so setting it can raise
    ''' SelectedIndexChanged.
    ''' </summary>
    Public Property DatabaseConnection() As Connection
        Get
            If cboDatabase.SelectedItem Is Nothing Then
                Return Nothing
            End If
            Return DirectCast(cboDatabase.SelectedItem, Connection)
        End Get
        Set(ByVal Value As Connection)
            cboDatabase.SelectedItem = Value
        End Set
    End Property

    Public Property RebootAtDatabaseChange() As Boolean
        Get
            Return _RebootAtDatabaseChange
        End Get
        Set(ByVal Value As Boolean)
            _RebootAtDatabaseChange = Value
        End Set
    End Property
#End Region

#Region " Event handlers "

    'BxConnection Stuff
    '------------------------------
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        clickOK()
    End Sub

    ''' <summary>
    ''' Public so the login can be confirmed without a button click; any failed check returns early
    ''' with LoginData unchanged and the form still shown.
    ''' </summary>
    Public Sub clickOK()
        'BxConnection Stuff
        'Test Languageexist
        If cboLanguage.Enabled And cboLanguage.Items.Count < 1 Then
            MessageBox.Show(LangMan.GetuniversalText("noLanguageAvailable_text", "No languages available, please install from ELVILIX CD."), _
                                LangMan.GetuniversalText("Language_caption", "Language"))
            Return
        End If
        If cboLanguage.Text = "" And cboLanguage.Enabled Then
            MessageBox.Show(LangMan.GetuniversalText("noLanguageSelected_text", "Please select a Language."), _
                                LangMan.GetuniversalText("Language_caption", "Language"))
            Return
        End If
        If Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE Then
            Try
                ' A failing test in stand-alone mode shows its message and returns before any
                ' LoginData is built.
                Talbedex.Session.TestDBConnection()
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Return
            End Try
        End If

        Dim configD As IDictionary

        If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
            ' The chosen database becomes the new default in the AppServer section unless run
            ' parameters chose it; lacking write permission on the config file is ignored and
            ' login continues.
            If Not RunWithParametersClass.ParametersUsed Then
                Try
                    configD = CType(ConfigurationManager.GetSection("AppServer"), IDictionary)
                    configD("DataBaseName") = cboDatabase.SelectedItem.ToString
                    'Save new database name
                    Dim configFile As New BxLibCS.ConfigFile
                    configFile.SetValues("AppServer", configD)
                    configFile.Save()
                    configFile.Dispose()
                Catch ex As UnauthorizedAccessException
                End Try
            End If
        Else
        End If

        ' The password is passed as typed only when the LDAP module option is on, settings are
        ' loaded and LDAP authentication is enabled; in every other case its hash digest is
        ' passed.
        If Talbedex.Session.GetSAMModuleOptions().OptionLDAPAuthentication() And _
            Not Talbedex.Session.AppSettings Is Nothing Then
            If Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication Then
                _LoginData = New LoginData(txtUserID.Text, txtPassWord.Text)
            Else
                _LoginData = New LoginData(txtUserID.Text, Helpers.GenerateHashDigest(txtPassWord.Text))
            End If
        Else
            _LoginData = New LoginData(txtUserID.Text, Helpers.GenerateHashDigest(txtPassWord.Text))
        End If

        'length of the entered password is needed to change error message 
        'text (accordingly to login screen password restrictions) in 
        'BXapplogic.vb
        _LoginData.EnteredPasswordLength = txtPassWord.Text.Trim().Length()

        If Not _LoginData Is Nothing Then
            ' With no selection, as in stand-alone mode, the session's current connection is used.
            If Not cboDatabase.SelectedItem Is Nothing Then
                _LoginData.Connection = DirectCast(cboDatabase.SelectedItem, Connection)
            Else
                'Helpful for stand alone
                _LoginData.Connection = Talbedex.Session.UsedConnectionObject
            End If
        End If

        If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
            ' Exit followed by Shell starts a fresh copy of the executable, which reads the
            ' database name saved above; Shell does not wait for the new process.
            If _RebootAtDatabaseChange Then
                System.Windows.Forms.Application.Exit()
                Shell(System.Windows.Forms.Application.ExecutablePath, AppWinStyle.NormalFocus, False)
            Else
                Me.Hide()
            End If
        Else
            Me.Hide()
        End If

    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' A Nothing LoginData is how the caller can tell that login was cancelled.
        _LoginData = Nothing
        'BxConnection Stuff
        'In Stand Alone Mode if you Cancel and do not end up connecting to the DB
        'you have to Dispose DB Resources specially since Talbedex.Session.CloseConnection
        'will not be done in Stand Alone Mode
        Talbedex.Session.Dispose()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Focus follows the password state that the constructor derived from the opened database.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        If Not lblPassword.Enabled Then
            butOk.Select()
        Else
            txtPassWord.Select()
        End If

        Dim U As IDictionary = _
            CType(ConfigurationManager.GetSection("UserInterfaceTexts"), IDictionary)

        ' Language files are fetched only when UseLocal is exactly "false" after trimming and no
        ' run parameters are used; any other value disables the language choice.
        If Trim(U("UseLocal").ToString) = "false" Then
            If Not RunWithParametersClass.ParametersUsed Then
                getLanguages()
            End If
        Else
            cboLanguage.Enabled = False
            lblLanguage.Enabled = False
            cboLanguage.SelectedIndex = -1
        End If

    End Sub


    ''' <summary>
    ''' Builds LoginData the same way OK does and sets Talbedex.ShowDBSettings before hiding, but
    ''' saves nothing to the config file and does not attach a connection.
    ''' </summary>
    Private Sub butDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDatabase.Click
        If Talbedex.Session.GetSAMModuleOptions().OptionLightVersion Then
            Exit Sub
        End If
        Talbedex.ShowDBSettings = True

        'BxConnection Stuff
        If Talbedex.Session.GetSAMModuleOptions().OptionLDAPAuthentication() And _
            Not Talbedex.Session.AppSettings Is Nothing Then
            If Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication Then
                _LoginData = New LoginData(txtUserID.Text, txtPassWord.Text)
            Else
                _LoginData = New LoginData(txtUserID.Text, Helpers.GenerateHashDigest(txtPassWord.Text))
            End If
        Else
            _LoginData = New LoginData(txtUserID.Text, Helpers.GenerateHashDigest(txtPassWord.Text))
        End If

        'length of the entered password is needed to change error message 
        'text (accordingly to login screen password restrictions) in 
        'BXapplogic.vb
        _LoginData.EnteredPasswordLength = txtPassWord.Text.Trim().Length()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' In client-server mode each new selection reopens the database so the password state matches
    ''' it; on failure the error is shown, the selection is cleared and OK is disabled.
    ''' </summary>
    Private Sub cboDatabase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDatabase.SelectedIndexChanged
        If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then

            butOk.Enabled = Not (cboDatabase.SelectedItem Is Nothing)
            If cboDatabase.SelectedItem Is Nothing Then
                butOk.Enabled = False
                Return
            Else
                butOk.Enabled = True
            End If

            Try
                PreliminaryOpenDatabase()
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, Me.Text)
                cboDatabase.SelectedItem = Nothing
                butOk.Enabled = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the session connection is initialized and the password state set, or False
    ''' in client-server mode when no database is selected; exceptions from initialization reach the
    ''' callers, which catch them.
    ''' </summary>
    Private Function PreliminaryOpenDatabase() As Boolean
        If Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE Then
            'Since there is no connectionString no need to check if connection can be opened 
            Talbedex.Session.InitializeDatabaseConnection(Nothing)
            PasswordEnabled = Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication Or _
                Talbedex.Session.AppSettings.UserSecurity.Password
            Return True
        End If

        If Not DatabaseConnection Is Nothing Then

            'BXB RunWithParameters
            If RunWithParametersClass.ParametersUsed And RunWithParametersClass.DatabaseName <> "" Then
                ' When run parameters name a database, the connection matched by name in the
                ' constructor replaces the current selection.
                DatabaseConnection = conn
            End If

            Talbedex.Session.InitializeDatabaseConnection(DatabaseConnection)
            Me.PasswordEnabled = Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication Or _
                Talbedex.Session.AppSettings.UserSecurity.Password
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Disposes the session only after the configuration dialog is confirmed; the database list on
    ''' this form is not reloaded here.
    ''' </summary>
    Private Sub butHost_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butHost.Click
        Dim configForm As New frmConfig
        If configForm.ShowDialog(CType(Me, Windows.Forms.IWin32Window)) = Windows.Forms.DialogResult.OK Then
            Talbedex.Session.Dispose()
        Else
            Return
        End If
    End Sub

    'BxConnection Stuff
    '
    '
    '------------------------------
    Public Sub getLanguages()
        Dim tFI As FileInfo
        Dim ELVILIXLanguageFileInfos As FileInfo() = Nothing
        ' Each language is named after the directory holding its file, upper-cased, and the shared
        ' UI file under Languages is skipped; a file in ...\Languages\de\x.xml adds "DE".
        ELVILIXLanguageFileInfos = Talbedex.ClientServices.GetLanguageFilesFromServer
        If ELVILIXLanguageFileInfos Is Nothing OrElse ELVILIXLanguageFileInfos.Length < 1 Then
            MessageBox.Show("No languages available, please install from ELVILIX CD.", "Language", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each tFI In ELVILIXLanguageFileInfos
                If Not tFI Is Nothing AndAlso Not tFI.FullName.EndsWith(Path.Combine("Languages", "BxbUILangData.xml")) Then
                    cboLanguage.Items.Add(tFI.DirectoryName.Substring(tFI.DirectoryName.LastIndexOf("\") + 1).ToUpper)
                End If
            Next
        End If
        ' Preselects the stored language by its upper-cased name.
        cboLanguage.SelectedItem = LanguageSettings.getLanguage.ToUpper
    End Sub


    ''' <summary>
    ''' SelectionChangeCommitted fires only on a user's choice, so the preselection in getLanguages
    ''' does not restart; the new language is saved and the application restarts to apply it.
    ''' </summary>
    Private Sub cboLanguage_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLanguage.SelectionChangeCommitted
        LanguageSettings.setLanguage(cboLanguage.SelectedItem.ToString)
        Application.Exit()
        Shell(Application.ExecutablePath, AppWinStyle.NormalFocus, False)
    End Sub


#End Region

End Class
