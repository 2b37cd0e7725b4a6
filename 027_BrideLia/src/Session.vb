' Keeps one server-side remoting session per connected client: each instance adds itself to a
' process-wide list when built and removes itself on Dispose, so the server can broadcast messages
' and check who is logged in. A session gets its database settings through
' InitializeDatabaseConnection, which must run before Login, transactions or the DbConnection
' property, because they all build on the connection string. It holds one long-lived OLE DB
' connection for normal work and opens short separate connections for lock rows, timing and tests.
' Its lifetime follows remoting leases: the client calls KeepAlive, and Renewal disposes the
' session once KeepAlive has not come for 60 seconds.
Imports ValleRo.BxConst
Imports ValleRo.BxConst.ConfConst
Imports System.Runtime.Remoting.Lifetime
Imports System.Net.Sockets.SocketException
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.IO

Imports ValleRo
Imports ValleRo.RenleRo
Imports BrideLia.DataAware
Imports FensaVik
Imports ValleRo.BxData
Imports ValleRo.EnumerationClasses
Imports VeltaRia
Imports AldeNex

Partial Public MustInherit Class Session
    Inherits MarshalByRefObject
    Implements IDisposable
    Implements ISponsor
    Implements IDataConnection
    Implements IKeepUserLoggedInServices

    ''' <summary>
    ''' Shared by every session in the process. The constructor adds to it, Dispose removes from it,
    ''' and the static members read it. Nothing here locks it.
    ''' </summary>
    Private Shared _activeSessionsList As New ArrayList

#Region " Sessions management in server runtime "
    ''' <summary>
    ''' Raised through OnSessionListChanged after a session leaves the list. The handler gets the
    ''' live list, the session (Nothing on dispose) and a login flag.
    ''' </summary>
    Public Shared Event SessionListChanged As SessionListChangedEventHandler


    ''' <summary>
    ''' Iterates a snapshot from ToArray because ShowClientMessage can dispose a session on a socket
    ''' error, and Dispose removes it from the live list while the loop runs. Each client is called
    ''' on its own thread, so one slow or dead client does not hold up the rest.
    ''' </summary>
    Public Shared Sub DispatchMessage(ByVal message As String)
        For Each S As Session In _activeSessionsList.ToArray()
            ' Copied into a local so each lambda keeps the session of its own iteration, not the
            ' loop variable.
            Dim target As Session = S
            Dim thr As Threading.Thread
            thr = New Threading.Thread(Sub() target.ShowClientMessage("Server message", message))
            thr.Start()
            ' Each thread gets its own copy of the caption and message. The 100 ms pause is a
            ' delay, not a guarantee that the thread has started.
            Threading.Thread.Sleep(100)
        Next
    End Sub

    ''' <summary>
    ''' Walks the live list and skips sessions that have no user yet. Returns True on the first
    ''' session whose user has the given database code, so a user with two sessions still gives one
    ''' True.
    ''' </summary>
    Public Shared Function IsLoggedUser(ByVal dbCode As Integer) As Boolean

        For Each S As Session In _activeSessionsList
            If S.User IsNot Nothing Then
                If S.User.DbCode = dbCode Then
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Returns the shared list object itself, so callers see later logins and logouts and could
    ''' change it.
    ''' </summary>
    Public Shared Function GetSessionList() As ArrayList
        Return _activeSessionsList
    End Function

    ''' <summary>
    ''' Handler exceptions are swallowed so a failing subscriber cannot stop Dispose partway through
    ''' removing a session.
    ''' </summary>
    Protected Sub OnSessionListChanged(ByVal session As Session, ByVal isLogin As Boolean)
        Try
            RaiseEvent SessionListChanged(_activeSessionsList, session, isLogin)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The state is set to LOGGED_OUT before Dispose, so any later TestLogin or DbConnection call
    ''' on this remote object throws the logged-off exception instead of using closed resources.
    ''' </summary>
    Public Sub Logout()
        _SessionState = SessionStates.LOGGED_OUT
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Does the same as Logout: marks the session logged out and disposes it.
    ''' </summary>
    Public Sub ForceIdleClientToClose()
        _SessionState = SessionStates.LOGGED_OUT
        Dispose(True)
    End Sub
#End Region

#Region " Internal fields "
    ''' <summary>
    ''' Stays INITIAL_STATE until derived login code changes it. TestLogin accepts only LOGGED_IN.
    ''' </summary>
    Protected _SessionState As SessionStates = SessionStates.INITIAL_STATE
    Private _appSettings As AppSettings
    Private _sessionInfo As String
    Protected _User As User
    Private _client As IClient
    Private _UIText As UITextSource
    Private _UIChange As UIChangesToAT
    Private _connection As Data.OleDb.OleDbConnection
    Private _transaction As OleDb.OleDbTransaction
    Private _LoginTime As DateTime
    ''' <summary>
    ''' True by default and only stored here. The property exposes it for other code to read.
    ''' </summary>
    Private _IsServerCallBacksAllowed As Boolean = True


    Private _ProgressValue As Integer
    ''' <summary>
    ''' Chooses how the ProgressValue setter raises its event. When True, the event runs on a
    ''' short-lived thread.
    ''' </summary>
    Private _ProgressValueThreaded As Boolean

#End Region

#Region " Session private "

    Private randGenerator As New Random

    ''' <summary>
    ''' Set by the constructor and by KeepAlive. Renewal compares it with now to decide whether to
    ''' extend the lease.
    ''' </summary>
    Private lastKeepAlive As DateTime

    Private Shared _SessionCreator As SessionCreator

    ''' <summary>
    ''' Stamped by the DbConnection and DbTransaction getters. IdleTime counts minutes from here.
    ''' </summary>
    Private lastUsed As DateTime
    ''' <summary>
    ''' Limits licSession.Use to at most one call per 60 seconds of database access.
    ''' </summary>
    Private lastUsedHybrid As DateTime

    ''' <summary>
    ''' Holds the last built connection string. GetConnectionString reuses it only when caching is
    ''' on.
    ''' </summary>
    Private createdConnectionString As String = Nothing
    ''' <summary>
    ''' Once True, Dispose does nothing more, KeepAlive does nothing, and Renewal returns zero.
    ''' </summary>
    Private disposed As Boolean = False
    ''' <summary>
    ''' Leases registered through RegisterLease. KeepAlive renews each of them.
    ''' </summary>
    Private leaseList As ArrayList = New ArrayList
    Protected licSession As LicenseSession = New LicenseSession
    Private _licenseKeyHandler As LicenseKeyFileHandler

#End Region

#Region " Session interface "

    Public ReadOnly Property AppSettings() As AppSettings
        Get
            Return _appSettings
        End Get
    End Property

    ''' <summary>
    ''' Returns the connection settings object chosen by InitializeDatabaseConnection, or Nothing
    ''' before that.
    ''' </summary>
    Public ReadOnly Property UsedConnectionObject As Connection
        Get
            Return serverDbConnectionObject
        End Get
    End Property
#Region "IDataConnection Membe"
    ''' <summary>
    ''' These three service getters throw in the base class. A concrete session type has to override
    ''' them before IDataConnection clients can use them.
    ''' </summary>
    Public Overridable Function GetInstrumentservices() As IInstrumentServices Implements IDataConnection.GetInstrumentservices
        Throw New NotImplementedException("Method should be overriden")
    End Function

    Public Overridable Function GetCalibratorServices() As ICalibratorServices Implements IDataConnection.GetCalibratorServices
        Throw New NotImplementedException("Method should be overriden")
    End Function

    Public Overridable Function GetHiddenFieldServices() As IHiddenFieldServices Implements IDataConnection.GetHiddenFieldServices
        Throw New NotImplementedException("Method should be overriden")
    End Function

    Public Function GetSAMModuleOptions() As VeltaRia.TOptions
        Return licSession.GetSAMModuleOptions()
    End Function

    Public Function GetSAMModuleInformation() As VeltaRia.TProtectionKeyInfomation
        Return licSession.GetSAMModuleInformation()
    End Function

    Public ReadOnly Property LicenseSession As LicenseSession
        Get
            Return Me.licSession
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Both idle-counter calls are passed to the license session and skipped after Dispose has set
    ''' it to Nothing.
    ''' </summary>
    Public Sub IdleTimeCounterLock() Implements IKeepUserLoggedInServices.IdleTimeCounterLock
        If licSession IsNot Nothing Then
            licSession.IdleTimeCounterLock()
        End If
    End Sub

    Public Sub IdleTimeCounterRelease() Implements IKeepUserLoggedInServices.IdleTimeCounterRelease
        If licSession IsNot Nothing Then
            licSession.IdleTimeCounterRelease()
        End If
    End Sub

    Public Event TransactionCommitted As EventHandler Implements IDataConnection.TransactionCommitted
    Public Event TransactionRollback As EventHandler Implements IDataConnection.TransactionRollback
    ''' <summary>
    ''' Raised by OnBeginTransaction with the session as sender, after the transaction has started.
    ''' </summary>
    Public Event TransactionStarted As TransactionStartedEventHandler


#End Region

#Region " Session Public Interface "

    ''' <summary>
    ''' The client is pinged once and any failure is ignored, so a session is still created for a
    ''' client that cannot be reached. The session joins the shared list before the UI text source
    ''' is built, so it is visible to DispatchMessage and IsLoggedUser from this point.
    ''' </summary>
    Protected Sub New(ByVal client As IClient)
        _client = client
        lastKeepAlive = DateTime.Now

        Try
            If _client IsNot Nothing Then
                _client.Ping()
            End If
        Catch
        End Try

        _activeSessionsList.Add(Me)

        ' Built before _UIText because its getTextChanges method is passed to UITextSource as a
        ' callback.
        _UIChange = New UIChangesToAT(Me)

        'get the language from the language settings
        Dim slng As String = LanguageSettings.getLanguage()

        'get the user app data directory
        Dim userDataPath = Path.Combine(Application.UserAppDataPath, "TalbedexUILangData.xml")

        'add UI text source class
        _UIText = New UITextSource(userDataPath, AddressOf _UIChange.getTextChanges)

        _LoginTime = DateTime.Now
    End Sub

    ''' <summary>
    ''' Sets the connection settings, opens the main connection and then rebuilds AppSettings for
    ''' this session. With no object given, settings come from the connection file in the user's app
    ''' data folder. If that file is missing, and this is not the light version, it is first
    ''' migrated from an older install. A database name given on the command line replaces the one
    ''' from the file.
    ''' </summary>
    Public Sub InitializeDatabaseConnection(cnctn As Connection)
        If cnctn IsNot Nothing Then
            serverDbConnectionObject = cnctn
        Else
            If Not Connection.LightELVILIXVersion Then
                If Not File.Exists(Path.Combine(Application.UserAppDataPath, Connection.DefaultFileName)) Then
                    ' The field is passed ByVal, so the assignment inside CopyOldConnectionXML
                    ' does not reach this session. The file is read again on the next line to pick
                    ' up what the migration wrote.
                    CopyOldConnectionXML(serverDbConnectionObject)
                End If
            End If
            serverDbConnectionObject = Connection.ReadFromFile(Path.Combine(Application.UserAppDataPath, Connection.DefaultFileName))

            If ValleRo.RunWithParametersClass.ParametersUsed Then
                If ValleRo.RunWithParametersClass.DatabaseName <> "" Then
                    serverDbConnectionObject.DbName = ValleRo.RunWithParametersClass.DatabaseName
                End If
            End If
        End If


        ' Must come after serverDbConnectionObject is set, because GetConnectionString builds from
        ' it.
        OpenDataBase()

        ' Any earlier AppSettings is disposed first so that calling this method again does not
        ' leave the old one open.
        If _appSettings IsNot Nothing Then
            _appSettings.Dispose()
        End If
        _appSettings = New AppSettings(Me)
    End Sub

    ''' <summary>
    ''' Migrates the connection file from an older install into the current version's app data
    ''' folder. Afterwards it makes sure the stored password field is encrypted.
    ''' </summary>
    Public Shared Sub CopyOldConnectionXML(serverDbConnectionObject As Connection)
        Dim appDataPath As String = Application.UserAppDataPath.ToString()
        ' UserAppDataPath ends with the product version folder. Cutting that many characters
        ' leaves the parent path with its trailing separator, where sibling version folders live.
        appDataPath = Left(appDataPath, Application.UserAppDataPath.Length - Application.ProductVersion.Length)
        Dim directories() As String = Nothing
        ' If the older vendor and product folder layout exists, its version folders are searched
        ' instead of the current product's.
        If Directory.Exists(appDataPath.Replace("Vellelia Oy Ab\ELVILIX Calibration Management Software", "Oy Vellelia Ab\The ELVILIX Calibration Software")) Then
            directories = Directory.GetDirectories(appDataPath.Replace("Vellelia Oy Ab\ELVILIX Calibration Management Software", "Oy Vellelia Ab\The ELVILIX Calibration Software"))
        Else
            directories = Directory.GetDirectories(appDataPath)
        End If

        ' Walks the directory array from last to first. Only the first folder found with a
        ' connection file is handled, because both branches below leave the loop.
        For i As Integer = 1 To directories.Length
            Dim folder As String = directories(directories.Length - i)
            If File.Exists(Path.Combine(folder, Connection.DefaultFileName)) Then

                Dim sFold As String = folder.Substring(folder.LastIndexOf("\") + 1, folder.Length - folder.LastIndexOf("\") - 1)
                Dim sFold1 As String = sFold.Substring(sFold.IndexOf(".") + 1, sFold.Length - sFold.IndexOf(".") - 1)
                Dim sVer As String = sFold1.Substring(sFold1.IndexOf(".") + 1, sFold1.Length - sFold1.IndexOf(".") - 1)
                Dim sELVILIXNumber As String = sVer.Substring(2, 1)
                ' When that character is "5", the loop ends without copying. Otherwise the file is
                ' copied and the old vendor folder is deleted recursively.
                If sELVILIXNumber = "5" Then
                    Exit For
                End If
                ' File.Copy without overwrite throws if the target exists. The caller only gets
                ' here after checking that the file is missing.
                File.Copy(Path.Combine(folder, Connection.DefaultFileName), Path.Combine(Application.UserAppDataPath, Connection.DefaultFileName))

                If (Directory.Exists(appDataPath.Replace("Vellelia Oy Ab\ELVILIX Calibration Management Software", "Oy Vellelia Ab"))) Then
                    Directory.Delete(appDataPath.Replace("Vellelia Oy Ab\ELVILIX Calibration Management Software", "Oy Vellelia Ab"), True)
                End If
                Exit For
            End If
        Next


        serverDbConnectionObject = Connection.ReadFromFile(Path.Combine(Application.UserAppDataPath, Connection.DefaultFileName))

        ' The password is encrypted only while the flag says it is plain. If encryption throws,
        ' the flag stays False and the file is still written, so the next run tries again.
        If serverDbConnectionObject.PCrypt = False Then
            Try
                serverDbConnectionObject.P = ValleRo.Helpers.EncryptRijndael(serverDbConnectionObject.P)
                serverDbConnectionObject.PCrypt = True
            Catch
                serverDbConnectionObject.PCrypt = False
            End Try
            serverDbConnectionObject.WriteToFile(Path.Combine(Application.UserAppDataPath, Connection.DefaultFileName))
        End If
    End Sub

    ''' <summary>
    ''' A socket error means the client is gone, so the session disposes itself and leaves the
    ''' shared list. Any other exception goes back to the caller.
    ''' </summary>
    Public Sub ShowClientMessage(ByVal caption As String, ByVal message As String)
        Try
            _client.ShowMessage(caption, message)
        Catch ex As Net.Sockets.SocketException
            Dispose(True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the call on its own thread so a slow client does not block the caller beyond the short
    ''' pause.
    ''' </summary>
    Public Sub ShowClientMessageNoWait(ByVal message As String)
        Dim thr As Threading.Thread
        thr = New Threading.Thread(Sub() ShowClientMessage("ELVILIX Server message", message))
        thr.Start()
        ' The thread gets its own copy of the caption and message, so another call cannot
        ' change what it shows.
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' The base version only runs when connection settings exist. It refuses a login whose database
    ''' kind differs from any session's, then sets the process-wide Oracle flags that query code
    ''' reads. Derived sessions extend this.
    ''' </summary>
    Public Overridable Function Login(ByVal loginData As LoginData) As Integer
        If serverDbConnectionObject IsNot Nothing Then
            For Each S As Session In _activeSessionsList
                If S.serverDbConnectionObject IsNot Nothing Then
                    ' ValleRo.Helpers.IsOracle and ReadDb.IsOracle are set through the type, so they
                    ' are shared by the whole process. That is why one server must not mix
                    ' Oracle and SQL Server sessions. The loop also compares this session's
                    ' own connection with the login data.
                    If S.serverDbConnectionObject.IsOracle() <> loginData.Connection.IsOracle Then
                        Dim msg As String = UIText.GetMessageText("OracleSQLExclusive", "Server cannot be serving both Oracle and SQL Server databases at same time.")
                        Throw New BxErrorMessageException(msg)
                    End If
                End If
            Next
            ' Set after the check passes, so the flags always agree with every live session's
            ' database kind.
            ValleRo.Helpers.IsOracle = serverDbConnectionObject.IsOracle()
            ReadDb.IsOracle = serverDbConnectionObject.IsOracle()
        End If

    End Function

    Public ReadOnly Property SessionState() As SessionStates
        Get
            Return _SessionState
        End Get
    End Property

    Public ReadOnly Property SessionInfo() As String
        Get
            Return _sessionInfo
        End Get
    End Property

    Public ReadOnly Property DatabaseVersion() As String
        Get
            Return DATABASE_VERSION
        End Get
    End Property

    Public ReadOnly Property User() As User
        Get
            Return _User
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when no client callback object was given to the constructor.
    ''' </summary>
    Public ReadOnly Property ClientURL() As String
        Get
            If _client IsNot Nothing Then
                Return RemotingIDHelper.GetURLForObject(_client)
            End If
            Return ""
        End Get
    End Property

    Public Property IsServerCallBacksAllowed() As Boolean
        Get
            Return _IsServerCallBacksAllowed
        End Get
        Set(ByVal value As Boolean)
            _IsServerCallBacksAllowed = value
        End Set
    End Property

    Public Event ProgressValueChanges As EventHandler

    ''' <summary>
    ''' In threaded mode the setter waits at most 100 ms for the handlers and then returns while
    ''' they keep running. In direct mode, handler exceptions reach the code that set the value.
    ''' </summary>
    Public Property ProgressValue() As Integer
        Get
            Return _ProgressValue
        End Get
        Set(ByVal value As Integer)
            _ProgressValue = value
            If _ProgressValueThreaded Then
                Dim threadShowProgressValue As Threading.Thread = New Threading.Thread(AddressOf RaiseProgressValueChangedEvent)
                threadShowProgressValue.Start()
                ' Join(100) caps the wait, so progress updates cannot stall the long operation
                ' that sets them.
                threadShowProgressValue.Join(100)
            Else
                RaiseEvent ProgressValueChanges(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property ProgressValueThreaded() As Boolean
        Get
            Return _ProgressValueThreaded
        End Get
        Set(ByVal value As Boolean)
            _ProgressValueThreaded = value
        End Set
    End Property

    ''' <summary>
    ''' Exceptions are swallowed here because nothing on the worker thread could handle them.
    ''' </summary>
    Protected Overridable Sub RaiseProgressValueChangedEvent()
        Try
            RaiseEvent ProgressValueChanges(Me, EventArgs.Empty)
        Catch
            ' Nothing special.
        End Try
    End Sub

    ''' <summary>
    ''' Uses, in order: a database name from the command line, then DbName from the "DbConnection"
    ''' config section if no settings object exists, then the settings object's visible name.
    ''' </summary>
    Public ReadOnly Property DatabaseName() As String
        Get
            If ValleRo.RunWithParametersClass.ParametersUsed Then
                If ValleRo.RunWithParametersClass.DatabaseName <> "" Then
                    Return ValleRo.RunWithParametersClass.DatabaseName
                End If
            End If
            If serverDbConnectionObject Is Nothing Then
                Dim dbSettings As IDictionary = System.Configuration.ConfigurationManager.GetSection("DbConnection")
                Return dbSettings.Item("DbName").ToString()
            Else
                Return serverDbConnectionObject.VisibleName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Closes any open main connection and replaces it with a newly opened one built from the
    ''' current connection string.
    ''' </summary>
    Public Sub OpenDataBase()
        If _connection IsNot Nothing Then
            If _connection.State <> ConnectionState.Closed Then
                _connection.Close()
            End If
        End If
        _connection = New OleDb.OleDbConnection(GetConnectionString())
        _connection.Open()
    End Sub

    Public Sub TestLogin() Implements IDataConnection.TestLogin
        TestLogin(Me)
    End Sub

    ''' <summary>
    ''' Shared so code holding only a Session reference can run the same check. The message texts
    ''' come from the UI text source, with the literals as fallbacks.
    ''' </summary>
    Public Shared Sub TestLogin(ByVal S As Session)
        If S.SessionState <> SessionStates.LOGGED_IN Then
            Dim msgCaption As String = S.UIText.GetMessageText("NotLoggedInCaption", "Not logged in")
            Dim msgText As String = S.UIText.GetMessageText("NotLoggedInMessage", "You are not logged in. Client will be closed.")
            Throw New BxLoggedOffErrorMessageException(msgText, msgCaption)
        End If
    End Sub

    ''' <summary>
    ''' Opens and closes a separate connection. A failure shows up only as the exception passing to
    ''' the caller.
    ''' </summary>
    Public Sub TestDBConnection()
        Dim cn As New OleDb.OleDbConnection(GetConnectionString())
        cn.Open()
        cn.Close()
        cn.Dispose()
    End Sub

    ''' <summary>
    ''' Times one scalar query on a separate connection. Ticks are 100 ns, so dividing by 10,000
    ''' gives milliseconds; 250,000 ticks returns 25. Any failure returns 999999, which callers can
    ''' treat as unreachable.
    ''' </summary>
    Public Function TestNetworkSpeed() As Integer

        Dim dbconn As OleDb.OleDbConnection = Nothing
        Dim command As OleDb.OleDbCommand = Nothing
        Dim version As String = ""
        Try
            dbconn = GetNewSeparatedConnection()

            command = New OleDb.OleDbCommand("SELECT VERSION FROM INFO ", dbconn)

            Dim start = DateTime.Now.TimeOfDay.Ticks

            version = command.ExecuteScalar()

            Dim stop_ = DateTime.Now.TimeOfDay.Ticks

            Dim elapsedTicks = stop_ - start
            Return CInt(elapsedTicks / 10000)

        Catch
            Return 999999
        Finally
            If dbconn IsNot Nothing Then
                dbconn.Close()
                dbconn.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Gets a named lock column in the INFO table through polling. A value of 0 means free.
    ''' Otherwise it waits 3 s and reads again. Each time the holder's value changes, the loop
    ''' counter starts over. After the same nonzero value has been seen on counts 1 to 5, about 15
    ''' s, the lock is taken anyway. A random number from 1 to 899999 is written as this session's
    ''' token, and ReleaseDataBase checks it later.
    ''' </summary>
    Public Sub ReserveDataBase(ByVal dblock As dblocks)

        Dim dbconn As OleDb.OleDbConnection = Nothing
        Dim command As OleDb.OleDbCommand = Nothing
        Try

            dbconn = GetNewSeparatedConnection()

            Dim dblocknumold As Integer = 0
            For index = 1 To 5
                command = New OleDb.OleDbCommand("SELECT " & dblock.ToString & " FROM INFO ", dbconn)
                Dim dblocknumcur As Integer
                Try
                    ' A failed read counts as 0, so an unreadable lock column is treated as free.
                    dblocknumcur = command.ExecuteScalar()
                Catch
                    dblocknumcur = 0
                End Try

                If dblocknumcur = 0 Then
                    Exit For 'Db is free
                End If

                ' Parsed as (dblocknumcur = dblocknumold) = False, so the counter resets only when
                ' the holder's value has changed since the last read.
                If dblocknumcur = dblocknumold = False Then
                    index = 1
                End If
                dblocknumold = dblocknumcur

                System.Threading.Thread.Sleep(3000)
            Next

            ' The token is kept in the field for that lock kind, so this session can reserve
            ' function, procedure and result locks at the same time.
            If dblock = Session.dblocks.DBLOCKFUNCTION Then
                randNumFunc = randGenerator.Next(1, 900000)
                command = New OleDb.OleDbCommand("UPDATE INFO SET " & dblock.ToString & " = " & randNumFunc & " ", dbconn)
            Else
                If dblock = Session.dblocks.DBLOCKPROCEDURE Then
                    randNumProc = randGenerator.Next(1, 900000)
                    command = New OleDb.OleDbCommand("UPDATE INFO SET " & dblock.ToString & " = " & randNumProc & " ", dbconn)
                Else
                    If dblock = Session.dblocks.DBLOCKRESULT Then
                        randNumRes = randGenerator.Next(1, 900000)
                        command = New OleDb.OleDbCommand("UPDATE INFO SET " & dblock.ToString & " = " & randNumRes & " ", dbconn)
                    End If
                End If
            End If
            ' Errors here and anywhere above are swallowed by the empty Catch, so a failed
            ' reservation looks the same as a successful one to the caller.
            command.ExecuteScalar()

        Catch
        Finally
            If dbconn IsNot Nothing Then
                dbconn.Close()
                dbconn.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Clears the lock column only if it still holds the token this session wrote. If another
    ''' session has taken the lock after a timeout, its value is left alone. A failed read leaves
    ''' dblocknum at 0.
    ''' </summary>
    Public Sub ReleaseDataBase(ByVal dblock As dblocks)

        Dim dbconn As OleDb.OleDbConnection = Nothing
        Dim command As OleDb.OleDbCommand = Nothing
        Dim dblocknum As Integer
        Try
            dbconn = GetNewSeparatedConnection()

            command = New OleDb.OleDbCommand("SELECT " & dblock.ToString & " FROM INFO ", dbconn)
            Try
                dblocknum = command.ExecuteScalar()
            Catch
            End Try


            If dblock = Session.dblocks.DBLOCKFUNCTION Then
                randNum = randNumFunc
            ElseIf dblock = Session.dblocks.DBLOCKPROCEDURE Then
                randNum = randNumProc
            ElseIf dblock = Session.dblocks.DBLOCKRESULT Then
                randNum = randNumRes
            End If

            If dblocknum = randNum Then
                command = New OleDb.OleDbCommand("UPDATE INFO SET " & dblock.ToString & " = 0 ", dbconn)
                command.ExecuteScalar()
            End If
        Finally
            If dbconn IsNot Nothing Then
                dbconn.Close()
                dbconn.Dispose()
            End If
        End Try

    End Sub

    Public ReadOnly Property LoginTime() As DateTime
        Get
            Return _LoginTime
        End Get
    End Property

    ''' <summary>
    ''' Whole minutes since the last DbConnection or DbTransaction access, rounded by CInt.
    ''' </summary>
    Public ReadOnly Property IdleTime() As Integer
        Get
            Return CInt(DateTime.Now.Subtract(lastUsed).TotalMinutes)
        End Get
    End Property

    ''' <summary>
    ''' Supervisors are allowed everything. For other users, the session must be a DataAwareSession
    ''' or the cast throws, and User must already be set.
    ''' </summary>
    Public Function ActionAllowed(ByVal nActionCode As Integer) As Boolean
        If User.Supervisor Then
            Return True
        Else
            Return DirectCast(Me, DataAwareSession).DbhUser.ActionAllowed(nActionCode, User.DbCode)
        End If
    End Function

    ''' <summary>
    ''' A user code of 0 means the ID was not found, and that denies the action.
    ''' </summary>
    Public Function ActionAllowed(ByVal nActionCode As Integer, ByVal userID As String) As Boolean
        Dim dbCode As Integer = DirectCast(Me, DataAwareSession).DbhUser.GetUserCode(userID)
        If dbCode <> 0 Then
            Return DirectCast(Me, DataAwareSession).DbhUser.ActionAllowed(nActionCode, dbCode)
        Else
            Return False
        End If
    End Function

    Public Overridable ReadOnly Property AuditTrailServices() As ValleRo.AuditTrail.IAuditTrailServices
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Overridable ReadOnly Property ElectronicSignatureServices() As ValleRo.ElectronicSignature.IElectronicSignatureServices
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string before login, so the console lines in Renewal show no user for such
    ''' sessions.
    ''' </summary>
    Public Overrides Function ToString() As String
        If _User IsNot Nothing Then
            Return _User.ToString & " [" & _User.UserID & "] / " & DatabaseName
        Else
            Return ""
        End If
    End Function

    Private _cacheConnectionString As Boolean 'False by default
    Public Property CacheConnectionString() As Boolean
        Get
            Return _cacheConnectionString
        End Get
        Set(ByVal value As Boolean)
            _cacheConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' With caching off, the string is rebuilt on every call and follows changes to the settings.
    ''' With caching on, the first string built is kept even if serverDbConnectionObject changes
    ''' later.
    ''' </summary>
    Friend Function GetConnectionString() As String
        If _cacheConnectionString Then
            If createdConnectionString Is Nothing Then
                createdConnectionString = CreateConnectionString()
            End If
        Else
            createdConnectionString = CreateConnectionString()
        End If
        Return createdConnectionString
    End Function

    ''' <summary>
    ''' Without a settings object, the string is built from the "DbConnection" config section. The
    ''' provider "SQLOLEDB.1" gets SQL Server options and either Windows or SQL authentication. Any
    ''' other provider is treated as Oracle: DbName becomes the data source and the shared Oracle
    ''' flags are set.
    ''' </summary>
    Friend Function CreateConnectionString() As String
        If serverDbConnectionObject Is Nothing Then
            Dim connBuilder = New Common.DbConnectionStringBuilder()
            Dim dbSettings As IDictionary = System.Configuration.ConfigurationManager.GetSection("DbConnection")
            Dim newString As String = dbSettings.Item("Host").ToString()
            ' "localhost" in the config is replaced by this machine's name with the ELVILIX
            ' instance.
            If newString = "localhost" Then
                ' For example, a machine named "lab01" becomes "LAB01" followed by the fixed
                ' instance suffix.
                newString = Net.Dns.GetHostName.ToUpper & "\ELVILIX"
            End If
            connBuilder("Provider") = dbSettings.Item("Provider").ToString()
            If dbSettings.Item("Provider").ToString() = "SQLOLEDB.1" Then
                If dbSettings.Item("WinAuth").ToString.ToLower = "true" Then
                    connBuilder("Integrated Security") = "SSPI"
                Else
                    connBuilder("User ID") = dbSettings.Item("User").ToString()
                    connBuilder("Password") = dbSettings.Item("Password").ToString()
                End If
                connBuilder("Initial Catalog") = dbSettings.Item("DbName").ToString()
                connBuilder("Data Source") = newString
                connBuilder("Use Procedure for Prepare") = 1
                connBuilder("Auto Translate") = True
                connBuilder("Packet Size") = 4096
                connBuilder("Use Encryption for Data") = False
                connBuilder("Tag with column collation when possible") = False
            Else
                connBuilder("User ID") = dbSettings.Item("User").ToString()
                connBuilder("Password") = dbSettings.Item("Password").ToString()
                connBuilder("OLEDB.NET") = True
                connBuilder("spprmslob") = True
                connBuilder("ndatatype") = True
                connBuilder("PLSQLRSet") = True

                Dim orclHostName As String = dbSettings.Item("DbName").ToString()
                connBuilder("Data Source") = orclHostName
                ValleRo.Helpers.IsOracle = True
                ReadDb.IsOracle = True
            End If

            Return connBuilder.ConnectionString
        Else
            Return serverDbConnectionObject.GetConnectionString()
        End If
    End Function

    ''' <summary>
    ''' Each call replaces dbConn. Dispose can therefore close only the most recent one, and the
    ''' callers in this class close their own in Finally.
    ''' </summary>
    Friend Function GetNewSeparatedConnection() As Data.OleDb.OleDbConnection
        dbConn = New OleDb.OleDbConnection(GetConnectionString())
        If dbConn.State <> System.Data.ConnectionState.Open Then
            dbConn.Open()
        End If
        Return dbConn
    End Function

    ''' <summary>
    ''' Builds the string the same way the separate connections do, so callers can open their own
    ''' matching connection.
    ''' </summary>
    Friend Function GetNewSeparatedConnectionString() As String
        Return GetConnectionString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Connections are closed only when disposing is True. The timer, license handler, list removal
    ''' and license session are cleaned up on every first call. Each step has its own Try so one
    ''' failure does not skip the rest.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposed Then
            If disposing Then
                Try
                    If _connection IsNot Nothing Then
                        _connection.Close()
                        _connection.Dispose()
                    End If
                Catch ex As Exception
                End Try
                Try
                    If dbConn IsNot Nothing Then
                        dbConn.Close()
                        dbConn.Dispose()
                    End If
                Catch ex As Exception
                End Try


            End If

            Try
                If aliveTimer IsNot Nothing Then
                    aliveTimer.Stop()
                    aliveTimer.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If _licenseKeyHandler IsNot Nothing Then
                    _licenseKeyHandler.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' Removing this session before raising the event means handlers already see the list
            ' without it. The event passes Nothing as the session.
            _activeSessionsList.Remove(Me)
            OnSessionListChanged(Nothing, False)

            If _appSettings IsNot Nothing Then
                _appSettings.Dispose()
            End If

            If licSession IsNot Nothing Then
                Try
                    licSession.Dispose()
                    licSession = Nothing
                Catch ex As Exception
                End Try
            End If

        End If
        ' Set after cleanup, so a second call finds disposed True and returns without doing
        ' anything.
        disposed = True
    End Sub

    Public ReadOnly Property UIText() As UITextSource
        Get
            Return _UIText
        End Get
    End Property

    Public ReadOnly Property UIChange() As UIChangesToAT
        Get
            Return _UIChange
        End Get
    End Property

#End Region

#Region " ISponsor implementation "
    ''' <summary>
    ''' Called by the client to show it is still there. It resets the time Renewal checks, tells the
    ''' license session, and renews each registered lease for 61 seconds (0 h, 1 min, 1 s).
    ''' </summary>
    Public Sub KeepAlive() Implements IKeepUserLoggedInServices.KeepAlive
        If disposed = False Then
            Console.WriteLine("{0} SPONSOR: KeepAlive() called", DateTime.Now)
            lastKeepAlive = DateTime.Now
            licSession.KeepAlive()

            For Each obj As Object In leaseList
                If obj IsNot Nothing AndAlso TypeOf obj Is ILease Then
                    DirectCast(obj, ILease).Renew(New TimeSpan(0, 1, 1))
                Else
                    Console.WriteLine("Undefined object in " & leaseList.ToString())
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Called by the remoting lease manager when a lease is about to end. It extends by 60 s only
    ''' if KeepAlive came within the last 60 s. Otherwise it disposes the session and returns zero,
    ''' which lets the lease expire.
    ''' </summary>
    Friend Function Renewal(ByVal lease As ILease) As TimeSpan Implements ISponsor.Renewal
        If disposed = True Then
            Console.WriteLine("Sponsor disposed. No more lifetime sponsored by " & ToString())
            Return TimeSpan.Zero
        End If

        Console.WriteLine("Lifetime sponsored by " & ToString() & ". Lease time " & lease.CurrentLeaseTime.TotalSeconds & " s")

        If DateTime.Now.Subtract(lastKeepAlive).TotalSeconds < 60 Then
            Console.WriteLine("{0} SPONSOR: Will renew (60 secs) ", DateTime.Now)
            Return TimeSpan.FromSeconds(60)
        Else
            Console.WriteLine("{0} SPONSOR: Won't renew further", DateTime.Now)
            Dispose()
            Return TimeSpan.Zero
        End If
    End Function

    ''' <summary>
    ''' Lease settings can only be changed while the lease is in its Initial state, hence the check.
    ''' The first lease lasts 120 s, and the manager waits up to 20 s for a sponsor's reply.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Dim leaseObject As ILease = CType(MyBase.InitializeLifetimeService(), ILease)

        If leaseObject.CurrentState = LeaseState.Initial Then
            leaseObject.InitialLeaseTime = TimeSpan.FromSeconds(120)
            leaseObject.SponsorshipTimeout = TimeSpan.FromSeconds(20)
            leaseObject.RenewOnCallTime = ConfConst.SessionRenewOnCallTime

        End If
        Return leaseObject
    End Function

    Public Sub RegisterLease(ByVal leaseObject As ILease)
        If leaseObject IsNot Nothing Then
            leaseList.Add(leaseObject)
        Else
            Console.WriteLine("Null lease object added to list.")
        End If

    End Sub

    ''' <summary>
    ''' Defaults to True when the "AppServer" section or its key is missing or cannot be converted.
    ''' </summary>
    Public Function ClientRenewsCAO() As Boolean
        Dim ret As Boolean = True
        Try
            Dim settings As IDictionary = System.Configuration.ConfigurationManager.GetSection("AppServer")
            ret = CBool(settings.Item("clientRenewsCAO"))
        Catch ex As Exception
        End Try
        Return ret
    End Function

#End Region

    ''' <summary>
    ''' Each access counts as use: it stamps the idle time, pings the license at most once a minute,
    ''' and throws if the session is not logged in. It returns the main connection, which a
    ''' transaction replaces.
    ''' </summary>
    Friend ReadOnly Property DbConnection() As Data.OleDb.OleDbConnection Implements IDataConnection.DbConnection
        Get
            lastUsed = DateTime.Now

            If licSession IsNot Nothing AndAlso (DateTime.Now - lastUsedHybrid).TotalSeconds > 60 Then
                licSession.Use()
                lastUsedHybrid = DateTime.Now
            End If

            TestLogin()
            Return _connection
        End Get
    End Property

    ''' <summary>
    ''' For login code, before the state is LOGGED_IN. It neither checks login nor updates idle
    ''' time.
    ''' </summary>
    Friend Function GetDbConnectionBeforeLogin() As System.Data.OleDb.OleDbConnection
        Return _connection
    End Function

    ''' <summary>
    ''' Stamps use but does not check login. The value is Nothing unless a transaction is pending.
    ''' </summary>
    Friend ReadOnly Property DbTransaction() As OleDb.OleDbTransaction Implements IDataConnection.DbTransaction
        Get
            lastUsed = DateTime.Now
            Return _transaction
        End Get
    End Property
    Friend dbConn As OleDb.OleDbConnection

    ''' <summary>
    ''' ReadCommitted is 0 and ReadUncommitted is 1.
    ''' </summary>
    Public Enum Islationlevel
        ReadCommitted
        ReadUncommitted
        ''' <summary>The level BeginTransaction uses when none is given.</summary>
        DEFAULT_LEVEL = ReadCommitted
    End Enum

    ''' <summary>
    ''' Replaces the main connection with a new one, using CreateConnectionString and so skipping
    ''' any cached string, and starts the transaction on it. Oracle ignores the requested level and
    ''' uses the driver default. Only one transaction can be pending, since a second call would drop
    ''' the first connection.
    ''' </summary>
    Public Sub BeginTransaction(Optional ByVal TransIsolLevel As Islationlevel = Islationlevel.ReadCommitted)
        If _connection IsNot Nothing Then
            _connection.Close()
            _connection.Dispose()
        End If
        _connection = New OleDb.OleDbConnection(CreateConnectionString)
        _connection.Open()
        If ValleRo.Helpers.IsOracle Then
            _transaction = _connection.BeginTransaction()
        Else
            If TransIsolLevel = Islationlevel.ReadCommitted Then
                _transaction = _connection.BeginTransaction(IsolationLevel.ReadCommitted)
            Else
                _transaction = _connection.BeginTransaction(IsolationLevel.ReadUncommitted)
            End If
        End If
        OnBeginTransaction()
        Console.WriteLine("Transaction: Begin()")
    End Sub

    Protected Overridable Sub OnBeginTransaction()
        RaiseEvent TransactionStarted(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Only valid after BeginTransaction, because _transaction must be set. After the commit, a new
    ''' non-transactional main connection is opened so that later DbConnection users are not tied to
    ''' the finished transaction.
    ''' </summary>
    Public Sub CommitTransaction() Implements IDataConnection.CommitTransaction
        _transaction.Commit()
        _transaction = Nothing
        OnCommitTransaction()
        If _connection IsNot Nothing Then
            _connection.Close()
            _connection.Dispose()
        End If
        _connection = New OleDb.OleDbConnection(CreateConnectionString)
        _connection.Open()

        Console.WriteLine("Transaction: Commit()")
    End Sub

    Protected Overridable Sub OnCommitTransaction()
        ' The sender handed to handlers is the Boolean result of the permission check for
        ' ActionModTransFunc, not the session. Because ActionAllowed reads User, a user must be
        ' set.
        RaiseEvent TransactionCommitted(ActionAllowed(BxConst.ActionCodes.ActionModTransFunc), EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Mirrors CommitTransaction: it ends the pending transaction, raises the event and reopens a
    ''' new main connection.
    ''' </summary>
    Public Sub RollbackTransaction() Implements IDataConnection.RollbackTransaction
        _transaction.Rollback()
        _transaction = Nothing
        OnRollbackTransaction()
        If _connection IsNot Nothing Then
            _connection.Close()
            _connection.Dispose()
        End If
        _connection = New OleDb.OleDbConnection(CreateConnectionString)
        _connection.Open()
        Console.WriteLine("Transaction: Rollback()")

    End Sub

    Protected Overridable Sub OnRollbackTransaction()
        RaiseEvent TransactionRollback(Me, EventArgs.Empty)
    End Sub

    Public Function IsTransactionPending() As Boolean Implements IDataConnection.IsTransactionPending
        Return _transaction IsNot Nothing
    End Function

    ''' <summary>
    ''' Picks the UI language file under the startup folder. If the requested language has no file,
    ''' it falls back to English and stores "English". If neither exists, it returns a path to a
    ''' file that does not exist, in a new unique temp folder, and stores an empty language.
    ''' </summary>
    Private Function GetCorrectUIFilePath(ByVal sLanguage As String) As String
        Dim strUIFile As String = ""

        'check the webaccess language file
        Dim strLangRWFile = Path.Combine(System.Windows.Forms.Application.StartupPath, "Languages\" & sLanguage & "\TalbedexUILangData.xml")
        Dim strLangDefaultFile = Path.Combine(System.Windows.Forms.Application.StartupPath, "Languages\English\TalbedexUILangData.xml")

        'if the language file exists
        'set the language file path
        If File.Exists(strLangRWFile) And sLanguage <> "" Then
            strUIFile = strLangRWFile
        ElseIf File.Exists(strLangDefaultFile) = True Then
            'webaccess language file not correct, check the default language (english)
            StoreLanguageFileValue("English")
            strUIFile = strLangDefaultFile
        Else
            'language file does not exist
            'create a dummy temporary path for the file
            Dim tempFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

            Dim tempLangFilePath = Path.Combine(tempFile, "TalbedexUILangData.xml")

            If (Directory.Exists(tempFile) = False) Then
                Directory.CreateDirectory(tempFile)
            End If

            If File.Exists(tempLangFilePath) Then
                File.Delete(tempLangFilePath)
            End If


            strUIFile = tempLangFilePath
            StoreLanguageFileValue("")

        End If
        Return strUIFile
    End Function


    ''' <summary>
    ''' Writes the chosen language through the shared language settings, so it applies beyond this
    ''' session.
    ''' </summary>
    Private Sub StoreLanguageFileValue(ByVal sLanguage As String)
        ValleRo.LanguageSettings.setLanguage(sLanguage)
    End Sub
End Class
