''' <summary>
''' The server's data aware objects and the session they work in.
''' </summary>
Public Class DataAwareTests

    <Fact>
    Public Sub ClearingTheSessionKeepsTheOneSet()
        Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)
        Dim list As New BrideLia.DataAware.ChannelList()
        list.Session = session

        ' Assigning Nothing must not clear a session that is already set, so the getter still
        ' returns the first session.
        list.Session = Nothing

        Assert.Same(session, list.Session)
    End Sub

    ''' <summary>The forms' data access objects open an OleDb connection, which Mono lacks: they are left empty.</summary>
    Private Shared Function NoConnection() As Boolean
        ' Harmony prefix that returns False. The body of each patched dal constructor is skipped,
        ' so no OleDb connection is opened and the objects stay empty.
        Return False
    End Function

    Private Shared Function Patched() As HarmonyLib.Harmony
        Dim harmony As New HarmonyLib.Harmony("DataAwareTests")
        ' The parameterless constructor of each of these eleven dal types is patched under the id
        ' DataAwareTests.
        For Each dal As Type In {GetType(FensaVik.dalPlant), GetType(FensaVik.dalDevice), GetType(FensaVik.dalPosition), GetType(FensaVik.dalCalibrator),
                                 GetType(FensaVik.dalCalibModel), GetType(FensaVik.dalCalibModuleModel), GetType(FensaVik.dalCalibModuleRange),
                                 GetType(FensaVik.dalCalibModule), GetType(FensaVik.dalEntityBlock), GetType(FensaVik.dalProcedure),
                                 GetType(FensaVik.dalModel)}
            harmony.Patch(HarmonyLib.AccessTools.Constructor(dal), New HarmonyLib.HarmonyMethod(GetType(DataAwareTests), "NoConnection"))
        Next
        Return harmony
    End Function

    <Fact>
    Public Sub PlantNodeFormMadeWithASessionHandsItToItsPersonLists()
        Dim harmony As HarmonyLib.Harmony = Patched()
        Try
            Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)

            ' The session is passed in at construction. The asserts check that it reached the form
            ' and both of its lists.
            Dim form As New BrideLia.DataAware.PlantNodeViewData(session)

            Assert.Same(session, form.Session)
            Assert.Same(session, form.PersonList.Session)
            Assert.Same(session, form.PersonGroupList.Session)
        Finally
            harmony.UnpatchAll("DataAwareTests")
        End Try
    End Sub

    <Fact>
    Public Sub FormsMadeWithASessionHandItOnAfterTheirListsExist()
        Dim harmony As HarmonyLib.Harmony = Patched()
        Try
            ' A supervisor, so the forms' list rights need no database. FuncViewData makes OleDb
            ' commands, which Mono lacks, so only its FuncIOEntityData children run here.
            Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)
            ' _User is a private field of the Session base class, so reflection is used to set it.
            GetType(BrideLia.Session).GetField("_User", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(session, New ValleRo.RenleRo.User("Tester", 5) With {.Supervisor = True})

            ' Ten form types, each constructed the same way.
            For Each form As Type In {GetType(BrideLia.DataAware.DevViewData), GetType(BrideLia.DataAware.PosViewData), GetType(BrideLia.DataAware.CalibViewData),
                                      GetType(BrideLia.DataAware.CalibModelViewData), GetType(BrideLia.DataAware.CalibModuleModelViewData),
                                      GetType(BrideLia.DataAware.CalibModuleRangeViewData), GetType(BrideLia.DataAware.CalibModuleViewData),
                                      GetType(BrideLia.DataAware.FuncIOEntityData), GetType(BrideLia.DataAware.CalProcedureData),
                                      GetType(BrideLia.DataAware.ModelViewData)}
                ' Activator.CreateInstance picks the constructor that takes a session. Each form
                ' must hand the same session back through DataFormBase.Session.
                Assert.Same(session, CType(Activator.CreateInstance(form, session), BrideLia.DataAware.DataFormBase).Session)
            Next
        Finally
            harmony.UnpatchAll("DataAwareTests")
        End Try
    End Sub

End Class
