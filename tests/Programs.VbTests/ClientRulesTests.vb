Imports System.Reflection
Imports System.Runtime.Serialization
Imports HarmonyLib
Imports NorleRen.Tree
Imports ValleRo.BxConst
Imports ValleRo.RenleRo

''' <summary>
''' The client's rules on a selected node and on signatures: which device states offer manual
''' entry, and when the electronic signature handler asks. No database answers here (Mono has no
''' OleDb), so the few database reads on the way are answered in the test.
''' </summary>
Public Class ClientRulesTests

    ''' <summary>
    ''' Instance members of any visibility, used for the private fields and properties reached by
    ''' reflection.
    ''' </summary>
    Private Shared ReadOnly Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>The stand-alone client's session, with default settings and a supervisor logged in.</summary>
    Private Shared Function NewSession() As BrideLia.DataAware.DataAwareSession
        ' Built with Nothing. Private fields of its Session base class are then written directly.
        Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)
        ' The settings object is created over the session and stored in the private _appSettings
        ' field of the Session base.
        GetType(BrideLia.Session).GetField("_appSettings", Flags).SetValue(session, New BrideLia.AppSettings(session))
        ' A supervisor user is written into the private _User field.
        GetType(BrideLia.Session).GetField("_User", Flags).SetValue(session, New User("Tester", 5) With {.UserID = "tester", .Supervisor = True})
        Return session
    End Function

    ''' <summary>No settings rows: every settings group keeps its defaults.</summary>
    Private Shared Function NoStoredSettings() As Boolean
        ' Harmony prefix that returns False, so the body of LoadGlobalData is skipped and nothing
        ' is read.
        Return False
    End Function

    ''' <summary>Every object is free for the user, and every device has functions.</summary>
    Private Shared Function Yes(ByRef __result As Boolean) As Boolean
        ' __result is Harmony's handle on the original method's return value. Setting it to True
        ' and returning False skips the original, so the call returns True.
        __result = True
        Return False
    End Function

    ''' <summary>
    ''' Patches three methods under the id ClientRulesTests. Each test removes them with UnpatchAll
    ''' in its Finally block.
    ''' </summary>
    Private Shared Function Patched() As Harmony
        Dim harmony As New Harmony("ClientRulesTests")
        harmony.Patch(AccessTools.Method(GetType(BrideLia.Config), "LoadGlobalData"), New HarmonyMethod(GetType(ClientRulesTests), "NoStoredSettings"))
        harmony.Patch(AccessTools.Method(GetType(FensaVik.DbhGeneral), "IsNotCheckedOutForOtherUser"), New HarmonyMethod(GetType(ClientRulesTests), "Yes"))
        ' IsFunctions is overloaded, so the parameter list selects the overload that takes a Dev.
        harmony.Patch(AccessTools.Method(GetType(BrideLia.DataAware.DataAwareSession), "IsFunctions", {GetType(Dev)}), New HarmonyMethod(GetType(ClientRulesTests), "Yes"))
        Return harmony
    End Function

    <Fact>
    Public Sub ManualEntryIsOfferedForTheSixDeviceStatesOfTheDeviceQuery()
        Dim harmony As Harmony = Patched()
        Try
            ' Stores the session in the static _session field of Talbedex, where it stays set for
            ' the rest of the process.
            GetType(QualeRia.Talbedex).GetField("_session", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, NewSession())
            ' The main window's menu items that a selection sets, and its handler.
            Dim main As Object = FormatterServices.GetUninitializedObject(GetType(BriraVio.frmMainMDI))
            For Each item As String In {"mnuCalManualEntry", "mnuCalibrationManualEntry", "mnuViewHistoryTrend"}
                ' The form is uninitialized and has no menu items, so each of these three
                ' properties is given a new MenuItem before ObjectSelected runs.
                main.GetType().GetProperty(item, Flags).SetValue(main, New MenuItem())
            Next
            Dim handler As BriraVio.AppHandler = CType(FormatterServices.GetUninitializedObject(GetType(BriraVio.AppHandler)), BriraVio.AppHandler)
            ' The handler reaches the main window through the frmMDI field of its base class
            ' AppHandlerBase.
            GetType(QualeRia.AppHandlerBase).GetField("frmMDI", Flags).SetValue(handler, main)
            Dim tree As New EllaLinTreeView With {.BxTreeSource = New BrideLia.DataAware.DevQueryResultTreeView()}

            Dim offered As New List(Of ImageIndexes)
            ' Every ImageIndexes value is tried in turn. Each gets a new Dev with that visible
            ' type, alone in the tree.
            For Each state As ImageIndexes In [Enum].GetValues(GetType(ImageIndexes))
                Dim dev As New Dev("D-1", 7)
                dev.SetVisibleType(state)
                tree.Nodes.Clear()
                Dim node As New CarrierNode(dev)
                tree.Nodes.Add(node)
                handler.ObjectSelected(node)
                ' ManualEntryEnabled is read by reflection after each selection. States where it
                ' is True are collected in the order GetValues returns them.
                If CBool(main.GetType().GetProperty("ManualEntryEnabled", Flags).GetValue(main)) Then offered.Add(state)
            Next

            ' These six states in this order, and no other enum value, must turn manual entry on.
            Assert.Equal({ImageIndexes.DEV, ImageIndexes.SPARE, ImageIndexes.INACTIVE_DEV, ImageIndexes.DEV_CHECKOUT, ImageIndexes.SPARE_CHECKOUT, ImageIndexes.INACTIVE_DEV_CHECKOUT}, offered.ToArray())
        Finally
            harmony.UnpatchAll("ClientRulesTests")
        End Try
    End Sub

    ''' <summary>
    ''' Signature services that never find or store a signature: VerifySignature returns Nothing and
    ''' SaveSignature returns False.
    ''' </summary>
    Private Class Services
        Implements ValleRo.ElectronicSignature.IElectronicSignatureServices
        Public Sub RegisterClient(ByVal client As ValleRo.ElectronicSignature.IElectronicSignatureClient) Implements ValleRo.ElectronicSignature.IElectronicSignatureServices.RegisterClient
        End Sub
        Public Function VerifySignature(ByVal approveType As ApproveTypes, ByVal signatureParent As QSignatureTargets, ByVal sTargetObj As String) As Signature Implements ValleRo.ElectronicSignature.IElectronicSignatureServices.VerifySignature
            Return Nothing
        End Function
        Public Function SaveSignature(ByVal sign As Signature, ByVal targetObject As Base, ByVal targetObject2 As Base) As Boolean Implements ValleRo.ElectronicSignature.IElectronicSignatureServices.SaveSignature
            Return False
        End Function
    End Class

    ''' <summary>The text of the signature dialog the call shows (Nothing if none), which is cancelled.</summary>
    Private Shared Function AskedFor(ByVal verify As System.Action, ByRef thrown As Exception) As String
        ' Stays Nothing if no frmElectronicSignature dialog opens, because the action that reads
        ' lblSignTarget and clicks Cancel then never runs.
        Dim target As String = Nothing
        Dim failure As Exception = Nothing
        ' Record.Exception runs verify and captures whatever it throws, so the exception does not
        ' end the test.
        Dialogs.RunModal("frmElectronicSignature", Sub() failure = Record.Exception(verify),
            Sub(dlg)
                target = Dialogs.Find(dlg, "lblSignTarget").Text
                CType(Dialogs.Find(dlg, "butCancel"), Button).PerformClick()
            End Sub)
        ' Written on every call, and set to Nothing when verify finished normally.
        thrown = failure
        Return target
    End Function

    <Fact>
    Public Sub ApprovalAlwaysAsksSignatureOnlyWhenTheAuditTrailWantsIt()
        Dim harmony As Harmony = Patched()
        Try
            Dim session As BrideLia.DataAware.DataAwareSession = NewSession()
            ' SignatureHandler.Session is shared, so it is set before the handler is built.
            CysaTix.SignatureHandler.Session = session
            Dim handler As New CysaTix.SignatureHandler(New Services(), Nothing, Nothing)
            Dim thrown As Exception = Nothing

            ' A regular approval shows the dialog with its target text. Cancelling the dialog
            ' makes VerifySignature throw BxSignatureException.
            Assert.Equal("Approve Position : P-1", AskedFor(Sub() handler.VerifySignature(ApproveTypes.RegularApprove, QSignatureTargets.POSCODE, "P-1"), thrown))
            Assert.IsType(Of ValleRo.BxSignatureException)(thrown)

            ' Under the default settings, the audit trail's electronic signature switch is off.
            Assert.False(session.AppSettings.AuditTrail.ElectronicSignature)
            ' With that switch off, an electronic-signature request shows no dialog, and
            ' VerifySignature returns Nothing.
            Assert.Null(AskedFor(Sub() Assert.Null(handler.VerifySignature(ApproveTypes.ElectronicSignature, QSignatureTargets.POSCODE, "P-1")), thrown))
            Assert.Null(thrown)
        Finally
            harmony.UnpatchAll("ClientRulesTests")
        End Try
    End Sub

End Class
