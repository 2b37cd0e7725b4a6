Imports System.Reflection
Imports HarmonyLib
Imports ValleRo.BxConst

''' <summary>
''' When the electronic signature handler asks for a signature: always for an approval, for an
''' electronic signature only when the audit trail's signature setting is on.
''' </summary>
Public Class ApprovalTests

    ''' <summary>No settings rows here (Mono has no OleDb): every settings group keeps its defaults.</summary>
    Private Shared Function NoStoredSettings() As Boolean
        Return False
    End Function

    Private Class Services
        Implements ValleRo.ElectronicSignature.IElectronicSignatureServices
        Public Sub RegisterClient(ByVal client As ValleRo.ElectronicSignature.IElectronicSignatureClient) Implements ValleRo.ElectronicSignature.IElectronicSignatureServices.RegisterClient
        End Sub
        Public Function VerifySignature(ByVal approveType As ApproveTypes, ByVal signatureParent As QSignatureTargets, ByVal sTargetObj As String) As ValleRo.RenleRo.Signature Implements ValleRo.ElectronicSignature.IElectronicSignatureServices.VerifySignature
            Return Nothing
        End Function
        Public Function SaveSignature(ByVal sign As ValleRo.RenleRo.Signature, ByVal targetObject As ValleRo.RenleRo.Base, ByVal targetObject2 As ValleRo.RenleRo.Base) As Boolean Implements ValleRo.ElectronicSignature.IElectronicSignatureServices.SaveSignature
            Return False
        End Function
    End Class

    ''' <summary>The text of the signature dialog the call shows (Nothing if none), which is cancelled.</summary>
    Private Shared Function AskedFor(ByVal verify As Action, ByRef thrown As Exception) As String
        Dim target As String = Nothing
        Dim failure As Exception = Nothing
        Dialogs.RunModal("frmElectronicSignature", Sub() failure = Record.Exception(verify),
            Sub(dlg)
                target = Dialogs.Find(dlg, "lblSignTarget").Text
                CType(Dialogs.Find(dlg, "butCancel"), Button).PerformClick()
            End Sub)
        thrown = failure
        Return target
    End Function

    <Fact>
    Public Sub ApprovalAlwaysAsksSignatureOnlyWhenTheAuditTrailWantsIt()
        Dim harmony As New Harmony("ApprovalTests")
        harmony.Patch(AccessTools.Method(GetType(BrideLia.Config), "LoadGlobalData"), New HarmonyMethod(GetType(ApprovalTests), "NoStoredSettings"))
        Try
            Dim session As New BrideLia.DataAware.DataAwareSession(Nothing)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            GetType(BrideLia.Session).GetField("_appSettings", flags).SetValue(session, New BrideLia.AppSettings(session))
            GetType(BrideLia.Session).GetField("_User", flags).SetValue(session, New ValleRo.RenleRo.User("Tester", 5) With {.UserID = "tester"})
            CysaTix.SignatureHandler.Session = session
            Dim handler As New CysaTix.SignatureHandler(New Services(), Nothing, Nothing)
            Dim thrown As Exception = Nothing

            Assert.Equal("Approve Position : P-1", AskedFor(Sub() handler.VerifySignature(ApproveTypes.RegularApprove, QSignatureTargets.POSCODE, "P-1"), thrown))
            Assert.IsType(Of ValleRo.BxSignatureException)(thrown)

            Assert.False(session.AppSettings.AuditTrail.ElectronicSignature)
            Assert.Null(AskedFor(Sub() Assert.Null(handler.VerifySignature(ApproveTypes.ElectronicSignature, QSignatureTargets.POSCODE, "P-1")), thrown))
            Assert.Null(thrown)
        Finally
            harmony.UnpatchAll("ApprovalTests")
        End Try
    End Sub

End Class
