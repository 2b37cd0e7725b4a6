Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the application server "ELVILIX Server.exe" (built beside the tests) as its own process
''' on the loopback port of the tests' AppServer setting, with a fresh DatabaseConnections.xml.
''' The server is ended after the tests.
''' </summary>
Public Class ServerFixture
    Implements IDisposable

    Public ReadOnly Port As Integer
    Private ReadOnly _server As Process

    Public Sub New()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' The manager's own setting names the port; the server is configured to match.
        Port = CInt(CType(System.Configuration.ConfigurationManager.GetSection("AppServer"), IDictionary)("TCPChannel"))

        File.WriteAllText(Path.Combine(dir, "ELVILIX Server.exe.config"),
            "<?xml version=""1.0"" encoding=""utf-8""?><configuration><configSections>" &
            "<section name=""CompatibleClient"" type=""System.Configuration.DictionarySectionHandler"" />" &
            "<section name=""AppServer"" type=""System.Configuration.DictionarySectionHandler"" />" &
            "</configSections><CompatibleClient><add key=""firstMajorVersion"" value=""2"" /><add key=""firstMinorVersion"" value=""11"" />" &
            "<add key=""firstMinorBuild"" value=""3"" /></CompatibleClient><AppServer><add key=""TCPChannel"" value=""" & Port & """ />" &
            "<add key=""useIpAddress"" value=""false"" /></AppServer></configuration>")
        File.WriteAllText(Path.Combine(dir, "DatabaseConnections.xml"),
            "<?xml version=""1.0""?><ConnectionList><Connections><Connection><VisibleName>ELVILIX</VisibleName>" &
            "<Host>dbserver1</Host><Provider>SQLOLEDB.1</Provider><User /><P /><PCrypt>false</PCrypt><DbName>ELVILIX</DbName>" &
            "<WinAuth>true</WinAuth></Connection></Connections></ConnectionList>")
        Dim start As New ProcessStartInfo("mono", """ELVILIX Server.exe""") With {.WorkingDirectory = dir, .UseShellExecute = False}
        If Type.GetType("Mono.Runtime") Is Nothing Then
            start = New ProcessStartInfo(Path.Combine(dir, "ELVILIX Server.exe")) With {.WorkingDirectory = dir, .UseShellExecute = False}
        End If
        _server = Process.Start(start)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(60)
        Do
            Try
                Using client As New TcpClient("localhost", Port)
                End Using
                Exit Do
            Catch ex As SocketException
                If DateTime.Now > deadline OrElse _server.HasExited Then Throw New TimeoutException("The server did not start on port " & Port)
                Threading.Thread.Sleep(250)
            End Try
        Loop
    End Sub

    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim result As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return result
    End Function

    Private Shared Function WithPort(ByVal config As String, ByVal serverPort As Integer) As String
        Return Text.RegularExpressions.Regex.Replace(config, "key=""TCPChannel"" value=""\d+""", "key=""TCPChannel"" value=""" & serverPort & """")
    End Function

    Private Shared Function CreateInDomain(Of T)(ByVal configFile As String) As T
        Dim setup As New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = configFile}
        Dim domain As AppDomain = AppDomain.CreateDomain("domain" & Guid.NewGuid().ToString(), Nothing, setup)
        Return CType(domain.CreateInstanceAndUnwrap(GetType(T).Assembly.FullName, GetType(T).FullName), T)
    End Function

    ''' <summary>
    ''' A client program of its own: an application domain that sets up its remoting as the
    ''' client's start does.
    ''' </summary>
    Public Function StartClient() As ClientSide
        Return CreateInDomain(Of ClientSide)(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
    End Function

    ''' <summary>
    ''' A service manager of its own whose AppServer port is one where nothing answers.
    ''' </summary>
    Public Function StartManagerOnClosedPort() As ManagerSide
        Dim closedPort As Integer = FreePort()
        Dim configFile As String = Path.Combine(Path.GetTempPath(), "manager" & closedPort & ".config")
        File.WriteAllText(configFile, WithPort(File.ReadAllText(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile), closedPort))
        Return CreateInDomain(Of ManagerSide)(configFile)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _server.HasExited Then _server.Kill()
        _server.Dispose()
    End Sub

End Class

<CollectionDefinition("server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

''' <summary>
''' The client's side of remoting, living in its own application domain.
''' </summary>
Public Class ClientSide
    Inherits MarshalByRefObject

    Private _session As BrideLia.LicenseSession

    Public Function Connect(ByVal port As Integer) As String
        Return QualeRia.Talbedex.InitializeRemoting("localhost", port, 0, "false")
    End Function

    Public Function IsServerObject() As Boolean
        Return Runtime.Remoting.RemotingServices.IsTransparentProxy(New BrideLia.ClientServices())
    End Function

    Public Function DatabaseNames() As String
        ' Called through a variable: Mono runs a call made straight on "New" locally, past the proxy.
        Dim services As New BrideLia.ClientServices()
        Return String.Join(",", services.GetAvailableDatabases().Connections.Select(Function(c) c.VisibleName))
    End Function

    Public Sub OpenSession()
        _session = New BrideLia.LicenseSession()
        ' Keeps the session's lease alive, as the client's Session does as its sponsor.
        Dim sponsor As New Runtime.Remoting.Lifetime.ClientSponsor()
        sponsor.Register(_session)
    End Sub

    Public Function TakeMessage() As String
        Return _session.TakeClientMessage()
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

End Class

''' <summary>
''' The service manager's main window in an application domain of its own.
''' </summary>
Public Class ManagerSide
    Inherits MarshalByRefObject

    ''' <summary>
    ''' The state, the session count, and whether Start and Database Connections are enabled.
    ''' </summary>
    Public Function StateCountAndButtons() As String
        Dim frm As New TelbeLix.frmControl
        Return String.Join("/", frm.Controls("txtState").Text, TelbeLix.frmControl.UserCount, frm.Controls("butStart").Enabled, frm.Controls("butDatabases").Enabled)
    End Function

End Class
