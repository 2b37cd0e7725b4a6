' Manages a Windows service from a desktop tool. It starts and stops the service through one
' shared ServiceController, relaunching itself with administrator rights when needed. Once the
' service runs, it connects a .NET Remoting proxy for ClientServices. Settings changes go through
' UpdateConfigFileAndReStartService, which stops a running service, copies the edited config over
' origConfFile, optionally rebuilds the remoting channel, and starts the service again. All state
' is shared: the controller, channel, URL, proxy and initialized flag. InitializeRemoting must run
' before a proxy is created, and GetRemotingObjects makes sure it does.
Imports BrideLia
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.ServiceProcess

Public Class Handler
    ''' <summary>
    ''' Every status check, start and stop goes through this one controller for the service named
    ''' ELVILIX Server.
    ''' </summary>
    Private Shared MyServiceController As New System.ServiceProcess.ServiceController("ELVILIX Server")
    Private Shared serverTcpChannel As TcpChannel
    Private Shared remotingUrl As String
    Private Shared clientServ As ClientServices
    ''' <summary>
    ''' Set at the end of InitializeRemoting and cleared by EndRemoting; GetRemotingObjects reads it
    ''' so the channel is built only when needed.
    ''' </summary>
    Private Shared remotingInitialized As Boolean
    ''' <summary>
    ''' UpdateConfigFile copies the file named here over the one named by origConfFile, both
    ''' resolved against Application.StartupPath.
    ''' </summary>
    Private Const editConfFile As String = "ELVILIXServerServiceManager.exe.config"
    Private Const origConfFile As String = "ELVILIX Server.exe.config"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread for dialogs and COM-based
    ''' controls.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        BxLibCS.SingleApplication.Run(New frmControl)
    End Sub

    Public Shared Sub StartService()
        ' WaitForStatus throws TimeoutException if the service isn't Running within 45 seconds.
        Dim ts As New System.TimeSpan(0, 0, 45)
        Try
            If Not checkIfElevatedPermission() Then
                ' Returning here leaves both the Try and the Sub, so a declined or relaunched
                ' elevation also skips GetRemotingObjects.
                Return
            End If

            MyServiceController.Start()
            MyServiceController.WaitForStatus(ServiceControllerStatus.Running, ts)
        Catch ex As System.ServiceProcess.TimeoutException
            MessageBox.Show("Server Service could not be started. Please check the event log for a more detailed description of the error.")
            ' After the message the exception goes on to the caller, so
            ' UpdateConfigFileAndReStartService stops at this point as well.
            Throw ex
        End Try
        ' Only reached after the wait succeeded, so the proxy is created against a running
        ' service.
        GetRemotingObjects()
    End Sub

    Public Shared Sub StopService()
        Dim ts As New System.TimeSpan(0, 0, 20)
        Try
            If Not checkIfElevatedPermission() Then
                Return
            End If

            MyServiceController.Stop()
            ' Stopping gets a shorter 20-second wait; UpdateConfigFileAndReStartService then
            ' checks IsStopped before touching the config file.
            MyServiceController.WaitForStatus(ServiceControllerStatus.Stopped, ts)
        Catch ex As System.ServiceProcess.TimeoutException
            MessageBox.Show("Server Service could not be stopped. Please check the event log for a more detailed description of the error.")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when already elevated. When the user picks OK, startElevated relaunches
    ''' and exits, and the function then falls off its end, returning the Boolean default False, so
    ''' the caller still aborts.
    ''' </summary>
    Private Shared Function checkIfElevatedPermission() As Boolean
        If Not isElevated() Then
            If MessageBox.Show("You need administrator rights to perform this action! Click OK to restart the " &
                        "ELVILIX Server Service Manager as an Administrator or click cancel to abort this action.", "Administrator rights", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                startElevated()
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function


    Private Shared Function isElevated() As Boolean
        Return New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent()).IsInRole(
            Security.Principal.WindowsBuiltInRole.Administrator)
    End Function


    Private Shared Sub startElevated()
        Try
            Dim p As New Process
            ' The relaunch targets this executable's own path; the runas verb with UseShellExecute
            ' asks Windows for elevation through the UAC prompt.
            p.StartInfo.FileName = Application.StartupPath & "\" & My.Application.Info.AssemblyName & ".exe"
            p.StartInfo.Verb = "runas"
            p.StartInfo.UseShellExecute = True
            p.Start()
            ' If the user refuses the UAC prompt, Start throws, this line is skipped and the
            ' message is shown instead, keeping this instance open.
            Application.Exit()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Asks only when the service is running, since only then would users be disconnected; a
    ''' stopped service gives True without a prompt.
    ''' </summary>
    Friend Shared Function RequestRestartOfService() As Boolean
        If IsRunning() Then
            Return MessageBox.Show("Service need to be restarted in order to make new settings active. Are you " &
                     "sure you want to restart server service and disconnect users?", "ELVILIX Server Service", _
                     MessageBoxButtons.OKCancel) = DialogResult.OK
        End If
        Return True
    End Function


    Public Shared Sub UpdateConfigFileAndReStartService(ByVal initRemoting As Boolean)
        Dim wasRunning As Boolean = False
        'Stop server task if running
        If IsRunning() Then
            wasRunning = True
            Handler.StopService()
            ' If StopService returned without stopping, for instance after elevation was declined,
            ' the config file is left untouched.
            If Not IsStopped() Then Return
        End If
        ' The copy happens only while the service is stopped, so the file is never replaced under
        ' a running service.
        Handler.UpdateConfigFile()
        If initRemoting Then
            ' Re-reads the TCPChannel port and re-registers the channel before the service is
            ' started again.
            InitializeRemoting()
        End If
        ' A service that was stopped before the update stays stopped after it.
        If wasRunning Then
            Handler.StartService()
        End If
    End Sub

    Public Shared Function IsRunning() As Boolean
        Return GetServiceStatus() = ServiceControllerStatus.Running
    End Function


    Public Shared Function IsStopped() As Boolean
        Return GetServiceStatus() = ServiceControllerStatus.Stopped
    End Function

    Private Shared Function GetServiceStatus() As ServiceControllerStatus
        Try
            ' ServiceController caches Status, so Refresh is needed to see changes made since the
            ' last read.
            MyServiceController.Refresh()
            Return MyServiceController.Status
        Catch ex As NotImplementedException
            ' Mono has no service control manager; there the server runs as a plain process,
            ' and it is running when its port takes a connection.
            Dim serverPort As Integer = CType(System.Configuration.ConfigurationManager.GetSection("AppServer"), _
                System.Collections.IDictionary).Item("TCPChannel")
            Try
                ' A successful connect counts as Running. With TCPChannel set to 8085, a listener
                ' on localhost:8085 gives Running and a refused connection gives Stopped.
                Using client As New System.Net.Sockets.TcpClient("localhost", serverPort)
                    Return ServiceControllerStatus.Running
                End Using
            Catch ex2 As System.Net.Sockets.SocketException
                Return ServiceControllerStatus.Stopped
            End Try
        End Try
    End Function

    Public Shared Function IsServerObjectsAvailable() As Boolean
        If clientServ Is Nothing Then Return False
        Return True
    End Function

    Public Shared Function GetClientServices() As ClientServices
        Return clientServ
    End Function

    Friend Shared Sub GetRemotingObjects()
        If IsRunning() Then
            If Not remotingInitialized Then
                InitializeRemoting()
            End If
            ' Activator.GetObject builds the proxy without contacting the server, so calls on it
            ' can still fail later; when the service isn't running, clientServ keeps its previous
            ' value.
            clientServ = CType(Activator.GetObject(GetType(ClientServices), remotingUrl + "/ClientServices"), ClientServices)
        End If
    End Sub

    Friend Shared Function GetSessionList() As ArrayList
        If Not clientServ Is Nothing Then
            Return clientServ.GetLicenseSessionList
        Else
            ' Callers get an empty list instead of Nothing when no proxy exists yet.
            Return New ArrayList
        End If
    End Function

    Private Shared Sub InitializeRemoting()
        Dim serverMachineName As String = "localhost"
        ' The port comes from the TCPChannel key of the AppServer section and is used for the
        ' server address below.
        Dim serverPort As Integer = CType(System.Configuration.ConfigurationManager.GetSection("AppServer"), _
            System.Collections.IDictionary).Item("TCPChannel")

        ' Applies any remoting settings in this program's own config file, with ensureSecurity
        ' off.
        RemotingConfiguration.Configure(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, False)
        Dim provider As Hashtable = New Hashtable
        ' Low type filtering limits what the formatter will deserialize on this channel.
        provider.Item("typeFilterLevel") = "Low"
        ' Port 0 lets the system pick a free port for this side's channel, so it can't clash with
        ' the server's port.
        provider.Item("port") = 0
        ' The formatter takes only its own properties; Mono rejects the channel's "port" there.
        Dim formatterProperties As New Hashtable
        formatterProperties.Item("typeFilterLevel") = provider.Item("typeFilterLevel")
        Dim sinkProvider As BinaryServerFormatterSinkProvider = _
            New BinaryServerFormatterSinkProvider(formatterProperties, Nothing)

        ' Registration rejects a second channel under the same default name, so a channel from an
        ' earlier call is removed first.
        If Not serverTcpChannel Is Nothing Then
            ChannelServices.UnregisterChannel(serverTcpChannel)
        End If
        serverTcpChannel = New TcpChannel(provider, Nothing, sinkProvider)
        ChannelServices.RegisterChannel(serverTcpChannel, False)

        ' Register the client  channel
        Dim tcpOptions As String = "tcp://" & serverMachineName & ":" & serverPort
        ' The guard keeps a later call from registering the client type again; the first
        ' registered URL stays in force.
        If RemotingConfiguration.IsWellKnownClientType(GetType(ClientServices)) Is Nothing Then
            RemotingConfiguration.RegisterWellKnownClientType(GetType(ClientServices), tcpOptions & "/ClientServices")
        End If
        remotingUrl = "tcp://" & serverMachineName & ":" & serverPort
        remotingInitialized = True
    End Sub

    Friend Shared Sub EndRemoting()
        ' The proxy in clientServ is not cleared; the next GetRemotingObjects rebuilds the channel
        ' because the flag is now False.
        ChannelServices.UnregisterChannel(serverTcpChannel)
        serverTcpChannel = Nothing
        remotingInitialized = False
    End Sub

    Friend Shared Sub UpdateConfigFile()
        Dim newFile As String = System.IO.Path.Combine(Application.StartupPath, origConfFile)
        Dim editFile As String = System.IO.Path.Combine(Application.StartupPath, editConfFile)
        ' File.Copy without overwrite throws when the target exists, so the old file is deleted
        ' first.
        If (System.IO.File.Exists(newFile)) Then
            System.IO.File.Delete(newFile)
        End If
        System.IO.File.Copy(editFile, newFile)
    End Sub

    Friend Shared Function GetEmbeddedIcon(ByVal sName As String) As System.Drawing.Icon
        Dim asm As System.Reflection.Assembly
        Dim fs As System.IO.Stream

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        fs = asm.GetManifestResourceStream(sName)
        ' A name that matches no manifest resource exactly yields Nothing instead of an exception.
        If Not fs Is Nothing Then
            Using fs
                Return New System.Drawing.Icon(fs)
            End Using
        End If
        Return Nothing
    End Function
End Class
