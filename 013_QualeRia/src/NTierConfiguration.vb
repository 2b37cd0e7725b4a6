Imports System

Imports System.Collections

Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary

Public Class NTierConfiguration
    Public Shared Function InitializeRemoting(ByVal sHost As String, ByVal serverPort As Integer, ByVal clientPort As Integer, ByVal useIpAddress As String) As String

        Dim props As New Hashtable()
        props("typeFilterLevel") = "Full"
        props("useIpAddress") = useIpAddress
        ' Giving the channel a port makes the client listen as well, so the server can call back.
        props("port") = clientPort

        Dim sinkProps As New Hashtable()
        sinkProps("typeFilterLevel") = "Full"
        Dim sinkProvider As New BinaryServerFormatterSinkProvider(sinkProps, Nothing)
        Dim channel__1 As New TcpChannel(props, Nothing, sinkProvider)

        ' The channel is registered before the URL is checked, so a malformed host still leaves
        ' the channel registered.
        ChannelServices.RegisterChannel(channel__1, False)

        Dim sUrl As String = "tcp://" & sHost & ":" & serverPort
        If Not System.Uri.IsWellFormedUriString(sUrl, UriKind.Absolute) Then
            Throw New System.UriFormatException(sUrl)
        End If

        System.Runtime.Remoting.RemotingConfiguration.RegisterWellKnownClientType(GetType(BrideLia.ClientServices), sUrl + "/" + "ClientServices")
        ' LicenseSession is client-activated, so each New creates its own instance on the server.
        ' ClientServices is reached at the fixed "/ClientServices" endpoint.
        System.Runtime.Remoting.RemotingConfiguration.RegisterActivatedClientType(GetType(BrideLia.LicenseSession), sUrl)
        Return sUrl
    End Function


    Public Sub New()
    End Sub
End Class
