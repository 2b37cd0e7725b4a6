''' <summary>
''' The client and the service manager against the application server running on loopback.
''' </summary>
<Collection("server")>
Public Class ProgramTests

    ''' <summary>
    ''' Fixture shared by the server collection. xUnit passes it in through the constructor.
    ''' </summary>
    Private ReadOnly _server As ServerFixture

    Public Sub New(ByVal server As ServerFixture)
        _server = server
    End Sub

    ''' <summary>
    ''' Finds the control with this name anywhere under the form and casts it to T. Dialogs.Find
    ''' uses Single, so it fails if there is no such control or more than one.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(Dialogs.Find(form, name), T)
    End Function

    <Fact>
    Public Sub ClientRemotingReachesTheServer()
        Dim client As ClientSide = _server.StartClient()

        Assert.Equal("tcp://localhost:" & _server.Port, client.Connect(_server.Port))
        Assert.True(client.IsServerObject())
        Assert.Equal("ELVILIX", client.DatabaseNames())
    End Sub

    <Fact>
    Public Sub ControlShowsServerStateAndSessionCount()
        Dim before As New TelbeLix.frmControl
        ' UserCount is shared, so its value before this test opens a session is the baseline.
        ' Other tests in the collection may already have opened sessions.
        Dim count As Integer = TelbeLix.frmControl.UserCount
        Dim client As ClientSide = _server.StartClient()
        client.Connect(_server.Port)
        client.OpenSession()

        Dim frm As New TelbeLix.frmControl
        Assert.Equal("Running", Find(Of Label)(frm, "txtState").Text)
        ' One session more than the baseline, shown in the label and as one list entry per
        ' session.
        Assert.Equal(count + 1, TelbeLix.frmControl.UserCount)
        Assert.Equal((count + 1).ToString(), Find(Of Label)(frm, "txtUserCount").Text)
        Assert.Equal(count + 1, Find(Of ListBox)(frm, "lstSessions").Items.Count)
        ' Start stays disabled while the service is running.
        Assert.False(Find(Of Button)(frm, "butStart").Enabled)

        ' Nothing answers on the port: the service counts as stopped, with no sessions.
        Assert.Equal("Stopped/0/True/False", _server.StartManagerOnClosedPort().StateCountAndButtons())
    End Sub

    <Fact>
    Public Sub DatabaseListIsEditedAndSavedThroughTheServer()
        Dim frm As New TelbeLix.frmControl
        frm.Show()
        Try
            ' Clicking butDatabases opens the database list inside RunModal. Nested RunModal calls
            ' drive each connection dialog opened from that list.
            Dialogs.RunModal("frmDbList", Sub() Find(Of Button)(frm, "butDatabases").PerformClick(),
                Sub(list)
                    Dim connections As ListBox = Find(Of ListBox)(list, "lstConnections")
                    Assert.Equal(1, connections.Items.Count)
                    ' Selects the only entry, so Edit opens the existing connection.
                    connections.SelectedIndex = 0
                    Dialogs.RunModal("frmDbConnection", Sub() Find(Of Button)(list, "butEdit").PerformClick(),
                        Sub(dlg)
                            Find(Of TextBox)(dlg, "txtHost").Text = "dbserver2"
                            Find(Of Button)(dlg, "butOK").PerformClick()
                        End Sub)

                    ' A new entry under a name the server already holds is refused.
                    Dialogs.MessageCaptions.Clear()
                    ' Captions are cleared first, so only message boxes from this Add attempt are
                    ' checked.
                    Dialogs.RunModal("frmDbConnection", Sub() Find(Of Button)(list, "butAdd").PerformClick(),
                        Sub(dlg)
                            Find(Of TextBox)(dlg, "txtVisibleName").Text = "elvilix"
                            Find(Of Button)(dlg, "butOK").PerformClick()
                            ' The dialog is still open after OK, because the name was refused.
                            Assert.True(dlg.Visible)
                        End Sub)
                    ' Exactly one message box was shown and closed, with the caption Database
                    ' Connection.
                    Assert.Equal({"Database Connection"}, Dialogs.MessageCaptions)
                    Assert.Equal(1, connections.Items.Count)
                End Sub)
        Finally
            frm.Hide()
        End Try

        ' Read back through the server's client services: the single saved connection must carry
        ' the edited host and PCrypt set to True.
        Dim saved As ValleRo.Connection = Assert.Single(TelbeLix.Handler.GetClientServices().GetAvailableDatabases().Connections)
        Assert.Equal("dbserver2", saved.Host)
        Assert.True(saved.PCrypt)
    End Sub

    <Fact>
    Public Sub MessageReachesTheClientSession()
        Dim client As ClientSide = _server.StartClient()
        client.Connect(_server.Port)
        client.OpenSession()
        Dim frm As New TelbeLix.frmControl
        frm.Show()
        Try
            Dialogs.RunModal("frmMessage", Sub() Find(Of Button)(frm, "butMessage").PerformClick(),
                Sub(dlg)
                    Find(Of TextBox)(dlg, "txtMessage").Text = "Server stops at noon"
                    Find(Of Button)(dlg, "butSend").PerformClick()
                End Sub)
        Finally
            frm.Hide()
        End Try

        ' The first TakeMessage returns the sent text. The second returns Nothing, because the
        ' message is taken only once.
        Assert.Equal("Server stops at noon", client.TakeMessage())
        Assert.Null(client.TakeMessage())
    End Sub

End Class
