''' <summary>
''' Represents one client's license session as a remotable object and keeps every live session in a
''' shared static list. The constructor registers the instance in that list, Login fills in user and
''' database details and raises the shared SessionListChanged event with a login flag, and Dispose
''' removes the instance and raises the same event with the flag false. Clients poll this object:
''' TakeClientMessage drains queued messages, ForcedToClose reports a close request, and KeepAlive
''' renews the per-session license handler. Idle time is measured from the last Use call and can be
''' frozen by nested lock/release calls.
''' </summary>
Public Class LicenseSession
    Inherits MarshalByRefObject
    Implements IDisposable

    ''' <summary>
    ''' Guards Dispose so handler disposal, list removal and the logout event run at most once; also
    ''' exposed through Disposed.
    ''' </summary>
    Dim _disposed As Boolean = False
    ''' <summary>
    ''' Queue of pending client messages, appended by ShowClientMessage and consumed oldest first by
    ''' TakeClientMessage.
    ''' </summary>
    Private messageList As New ArrayList
    ''' <summary>
    ''' Each session gets its own handler built from the shared protection key; KeepAlive renews it
    ''' and Dispose releases it.
    ''' </summary>
    Dim LicenseKeyHandler As New VeltaRia.TSessionLicenseHandler(VeltaRia.ProtectionKeyServer.Key)

    Private _forcedToClose As Boolean
    Private _forcedToCloseMessage As String


#Region "static tracking members"
    ''' <summary>
    ''' Shared by all instances: the constructor adds, Dispose removes, and GetSessionList and the
    ''' event hand out this same list object.
    ''' </summary>
    Private Shared activeLicSessionsList As New ArrayList
    Public Shared Function GetSessionList() As ArrayList
        Return activeLicSessionsList
    End Function

    Public Shared Event SessionListChanged(ByVal sessionList As ArrayList, ByVal session As LicenseSession, ByVal bLogin As Boolean)

#End Region

    ''' <summary>
    ''' The session is listed from construction, but listeners are only told when Login raises the
    ''' event. Both timestamps start now, so a session that never calls Use or KeepAlive ages from
    ''' its creation.
    ''' </summary>
    Public Sub New()
        activeLicSessionsList.Add(Me)
        _lastUsed = DateTime.Now
        _lastKeepAlive = DateTime.Now
    End Sub

    Private _user As ValleRo.RenleRo.User
    Private _databaseName As String
    Private _clientURL As String
    Private _loginTime As DateTime
    Private _lastUsed As DateTime
    Private _lastKeepAlive As DateTime
    Private _idleTimeLockCounter As Integer
    Private _sessionInfo As String
    Sub Login(ByVal user As ValleRo.RenleRo.User, ByVal databaseName As String, ByVal clientURL As String)
        _user = user
        _databaseName = databaseName
        _clientURL = clientURL
        _loginTime = DateTime.Now

        ' the list is now known as active 
        ' NOTIFY that it's changed OUTSIDE the class
        OnSessionListChanged(Me, True)
    End Sub



    Sub ShowClientMessage(ByVal message As String)
        messageList.Add(message)
    End Sub

    ''' <summary>
    ''' Returns the oldest message and removes it, or Nothing when the queue is empty, so a client
    ''' can poll until it gets Nothing.
    ''' </summary>
    Function TakeClientMessage() As String
        If messageList.Count > 0 Then
            TakeClientMessage = CType(messageList(0), String)
            messageList.Remove(messageList(0))
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Only records the request and text; nothing here disconnects or disposes the session, the
    ''' client has to read ForcedToClose and ForcedToCloseMessage.
    ''' </summary>
    Sub ForceIdleClientToClose(ByVal message As String)
        _forcedToCloseMessage = message
        _forcedToClose = True
    End Sub

    ReadOnly Property ForcedToClose As Boolean
        Get
            Return _forcedToClose
        End Get
    End Property


    ReadOnly Property ForcedToCloseMessage As String
        Get
            Return _forcedToCloseMessage
        End Get

    End Property


    ''' <summary>
    ''' Any exception thrown by a subscriber is swallowed, so a failing handler cannot break Login
    ''' or Dispose.
    ''' </summary>
    Protected Sub OnSessionListChanged(ByVal session As LicenseSession, ByVal isLogin As Boolean)
        Try
            RaiseEvent SessionListChanged(activeLicSessionsList, session, isLogin)
        Catch
        End Try
    End Sub

    ReadOnly Property User As ValleRo.RenleRo.User
        Get
            Return _user
        End Get
    End Property

    ReadOnly Property DatabaseName As String
        Get
            Return _databaseName
        End Get
    End Property

    ReadOnly Property ClientURL As String
        Get
            Return _clientURL
        End Get
    End Property

    ReadOnly Property LoginTime As DateTime
        Get
            Return _loginTime
        End Get
    End Property

    ''' <summary>
    ''' While any lock is held the result is always 1, whatever time has passed. Otherwise elapsed
    ''' minutes since the last Use are converted to Integer with rounding, e.g. 90 seconds gives 1.5
    ''' and reports 2.
    ''' </summary>
    ReadOnly Property IdleTime As Integer
        Get
            If _idleTimeLockCounter = 0 Then
                Return DateTime.Now.Subtract(_lastUsed).TotalMinutes
            Else
                Return 1
            End If
        End Get
    End Property

    Sub IdleTimeCounterLock()
        _idleTimeLockCounter += 1
    End Sub

    ''' <summary>
    ''' The counter is clamped at zero, so surplus releases are harmless; when the last lock is
    ''' released, Use restarts the idle clock so time spent locked is not counted as idle.
    ''' </summary>
    Sub IdleTimeCounterRelease()
        _idleTimeLockCounter -= 1
        If _idleTimeLockCounter < 0 Then
            _idleTimeLockCounter = 0
        ElseIf _idleTimeLockCounter = 0 Then
            Use()
        End If
    End Sub

    Sub Use()
        _lastUsed = DateTime.Now
    End Sub

    Sub KeepAlive()
        LicenseKeyHandler.Renew()
        _lastKeepAlive = DateTime.Now
    End Sub

    ''' <summary>
    ''' Rounded to whole minutes the same way as IdleTime.
    ''' </summary>
    ReadOnly Property MinutesSinceLastKeepAlive As Integer
        Get
            Return DateTime.Now.Subtract(_lastKeepAlive).TotalMinutes
        End Get
    End Property

    ReadOnly Property SessionInfo As String
        Get
            Return _sessionInfo
        End Get
    End Property

    ReadOnly Property Disposed As Boolean
        Get
            Return _disposed
        End Get
    End Property

    Function GetSAMModuleOptions() As VeltaRia.TOptions
        Return VeltaRia.ProtectionKeyServer.Key.GetOptions()
    End Function

    Function GetSAMModuleInformation() As VeltaRia.TProtectionKeyInfomation
        Return VeltaRia.ProtectionKeyServer.Key.GetProtectionKeyInformation()
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' tell GC not to call finalizer 
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' The disposing flag changes nothing; both paths do the same cleanup. Errors from disposing
    ''' the handler are ignored so the session is still removed from the list.
    ''' </summary>
    Private Sub Dispose(ByVal disposing As Boolean)
        ' check to see if Dispose has already been called before
        If Not _disposed Then
            If disposing Then
            End If
            Try
                If LicenseKeyHandler IsNot Nothing Then
                    LicenseKeyHandler.Dispose()
                End If
            Catch ex As Exception
            End Try


            ' The Contains check keeps a logout event from being raised for a session no longer
            ' listed.
            If activeLicSessionsList.Contains(Me) Then
                activeLicSessionsList.Remove(Me)
                Try
                    OnSessionListChanged(Me, False)
                Catch ex As Exception
                End Try

            End If
            _disposed = True
        End If
    End Sub

    ''' <summary>
    ''' Lease settings can only be changed while the lease is still Initial. The first lease lasts
    ''' 60 s, each remote call extends it to at least 60 s, and sponsors get 20 s to answer before
    ''' the object is released.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease = _
      CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            lease.InitialLeaseTime = TimeSpan.FromSeconds(60)
            lease.SponsorshipTimeout = TimeSpan.FromSeconds(20)
            lease.RenewOnCallTime = TimeSpan.FromSeconds(60)
        End If
        Return lease
    End Function

    ''' <summary>
    ''' A session that has not logged in shows as a single space.
    ''' </summary>
    Public Overrides Function ToString() As String
        If _user IsNot Nothing Then
            ToString = User.ToString + " [" + User.UserID + "] / " + DatabaseName
        Else
            ToString = " "
        End If
    End Function
End Class
