Imports System.Reflection
Imports System.Runtime.Serialization
Imports HarmonyLib
Imports NorleRen.Tree

''' <summary>
''' Double-clicking a due-date query node in the client's trees runs its query dialog, also while
''' the data container is open.
''' </summary>
Public Class DueQueryDoubleClickTests

    ''' <summary>
    ''' Shared by all tests in the class. The test clears it before use, so nodes left over from
    ''' earlier runs do not count.
    ''' </summary>
    Private Shared opened As New List(Of CarrierNode)

    ''' <summary>Records the node instead of opening its dialog.</summary>
    Private Shared Function Record(ByVal carrierNode As CarrierNode) As Boolean
        ' Prefix on ObjectOpenDataView. It adds the node and returns False, so the original method
        ' is skipped.
        opened.Add(carrierNode)
        Return False
    End Function

    <Fact>
    Public Sub DoubleClickOnADueQueryOpensItWhileTheContainerIsOpen()
        Dim harmony As New Harmony("DueQueryDoubleClickTests")
        harmony.Patch(AccessTools.Method(GetType(BriraVio.AppHandler), "ObjectOpenDataView"), New HarmonyMethod(GetType(DueQueryDoubleClickTests), "Record"))
        Try
            opened.Clear()
            Dim handler As BriraVio.AppHandler = CType(FormatterServices.GetUninitializedObject(GetType(BriraVio.AppHandler)), BriraVio.AppHandler)
            ' A frmSimpleContainer created without running a constructor and placed in
            ' _frmContainer, so the handler has a container present.
            Dim container As Object = FormatterServices.GetUninitializedObject(GetType(QualeRia.DataForm.frmSimpleContainer))
            GetType(BriraVio.AppHandler).GetField("_frmContainer", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(handler, container)
            ' The query is also created without running a constructor. It is wrapped in a
            ' CarrierNode below.
            Dim query As ValleRo.RenleRo.Base = CType(FormatterServices.GetUninitializedObject(GetType(ElreTix.Position.QueryDueForCal)), ValleRo.RenleRo.Base)
            Dim node As New CarrierNode(query)

            handler.ObjectDoubleClick(node)

            ' Exactly one call, made with this node.
            Assert.Equal({node}, opened.ToArray())
        Finally
            harmony.UnpatchAll("DueQueryDoubleClickTests")
        End Try
    End Sub

End Class
