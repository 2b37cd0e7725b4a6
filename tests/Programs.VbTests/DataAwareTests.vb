''' <summary>
''' The server's data aware objects and the session they work in.
''' </summary>
Public Class DataAwareTests

    <Fact>
    Public Sub ClearingTheSessionKeepsTheOneSet()
        Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)
        Dim list As New BrideLia.DataAware.ChannelList()
        list.Session = session

        list.Session = Nothing

        Assert.Same(session, list.Session)
    End Sub

End Class
