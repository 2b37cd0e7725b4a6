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

    ''' <summary>The plant form's data access object opens an OleDb connection, which Mono lacks: it is left empty.</summary>
    Private Shared Function NoConnection() As Boolean
        Return False
    End Function

    <Fact>
    Public Sub PlantNodeFormMadeWithASessionHandsItToItsPersonLists()
        Dim harmony As New HarmonyLib.Harmony("DataAwareTests")
        harmony.Patch(HarmonyLib.AccessTools.Constructor(GetType(FensaVik.dalPlant)), New HarmonyLib.HarmonyMethod(GetType(DataAwareTests), "NoConnection"))
        Try
            Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)

            Dim form As New BrideLia.DataAware.PlantNodeViewData(session)

            Assert.Same(session, form.Session)
            Assert.Same(session, form.PersonList.Session)
            Assert.Same(session, form.PersonGroupList.Session)
        Finally
            harmony.UnpatchAll("DataAwareTests")
        End Try
    End Sub

End Class
