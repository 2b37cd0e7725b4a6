''' <summary>
''' The jobs of the trees' drops and menus, each run in a child process (see ChildProgram) up to
''' the database call, which is where each path here ends: the session's data handlers and Mono's
''' OleDb are not to be had. The child's output holds the stack at that call.
''' </summary>
Public Class TreeTests

    ''' <summary>The child's output from the line "Job=job" up to the next job.</summary>
    Friend Shared Function JobOutput(ByVal lines As String(), ByVal job As String) As String
        Return String.Join(vbLf, lines.SkipWhile(Function(l) l <> "Job=" & job).Skip(1).TakeWhile(Function(l) Not l.StartsWith("Job=")))
    End Function

    <Fact>
    Public Sub Drops_InstallLinkAndTakeOutDevices()
        Dim lines As String() = TalbedexTests.RunChild("drops")

        Dim install As String = JobOutput(lines, "device on position")
        Assert.Contains("DataAwareSession.IsLinkingPossible", install)
        Assert.Contains("Talbedex.Link (ValleRo.RenleRo.Pos,ValleRo.RenleRo.Dev)", install)
        Assert.Contains("TreeBase.treeResults_DragDrop", install)
        Dim link As String = JobOutput(lines, "device function on position function")
        Assert.Contains("Session.BeginTransaction", link)
        Assert.Contains("Talbedex.Link (ValleRo.RenleRo.PosFunc,ValleRo.RenleRo.DevFunc)", link)
        Dim takeOut As String = JobOutput(lines, "device from its position on devices")
        Assert.Contains("Session.BeginTransaction", takeOut)
        Assert.Contains("Talbedex.UnLink (ValleRo.RenleRo.Pos,ValleRo.RenleRo.Dev)", takeOut)
        Assert.Contains("DevQuery.treeResults_DragDrop", takeOut)
    End Sub

    <Fact>
    Public Sub SetsWindow_DeleteTakesOutOfTheSetOrDeletesIt_DropAdds_NewSetOpensTheSetView()
        Dim lines As String() = TalbedexTests.RunChild("sets")

        Dim takeOut As String = JobOutput(lines, "delete position in set")
        Assert.Contains("SetContentsTreeView.RemoveItemFromSet", takeOut)
        Assert.DoesNotContain("Talbedex.DeleteObject", takeOut)
        Dim deleteSet As String = JobOutput(lines, "delete set")
        Assert.Contains("SetContentsTreeView.DeleteSet", deleteSet)
        Assert.DoesNotContain("Talbedex.DeleteObject", deleteSet)
        Assert.Contains("SetContentsTreeView.AddFunctionToSet", JobOutput(lines, "function on sets window"))
        Dim newSet As String = JobOutput(lines, "new set")
        Assert.Contains("FensaVik.dalSet", newSet)
        Assert.Contains("DataForm.SetView..ctor", newSet)
        Assert.Contains("Sets.butNewSet_Click", newSet)
    End Sub

    <Fact>
    Public Sub NewNode_OpensThePlantView()
        Dim output As String = JobOutput(TalbedexTests.RunChild("newnode"), "new node")
        Assert.Contains("FensaVik.dalPlant", output)
        Assert.Contains("DataForm.PlantView..ctor", output)
        Assert.Contains("TreeBase.mnuNewNode_Click", output)
    End Sub

    <Fact>
    Public Sub DeleteNode_FollowsThePlantViewsBranches()
        Dim lines As String() = TalbedexTests.RunChild("deletenode")
        Const positionsQuestion As String = "Dialog=There are positions defined for plant node Area. Do you want to delete all"

        ' Positions under the node: No deletes nothing, Yes To All also deletes the devices, Yes keeps them.
        Dim no As String = JobOutput(lines, "delete node, positions True, No, without 0")
        Assert.Contains(positionsQuestion, no)
        Assert.DoesNotContain("Talbedex.DeleteObject", no)
        Dim yesToAll As String = JobOutput(lines, "delete node, positions True, OK, without 0")
        Assert.Contains("Talbedex.DeleteObject", yesToAll)
        Assert.Contains("DeleteDevicesUnderPlant=True", yesToAll)
        Dim yes As String = JobOutput(lines, "delete node, positions True, Yes, without 0")
        Assert.Contains("Talbedex.DeleteObject", yes)
        Assert.Contains("DeleteDevicesUnderPlant=False", yes)
        ' No positions: the plain question, and Yes deletes the node without devices.
        Dim noPositions As String = JobOutput(lines, "delete node, positions False, Yes, without 0")
        Assert.Contains("Dialog=Are you sure to delete plant node 'Area' and all underlying sub-nodes?", noPositions)
        Assert.DoesNotContain(positionsQuestion, noPositions)
        Assert.Contains("Talbedex.DeleteObject", noPositions)
        Assert.Contains("DeleteDevicesUnderPlant=False", noPositions)
        ' Yes To All without the device right, and positions without the position right, are refused.
        Dim noDeviceRight As String = JobOutput(lines, "delete node, positions True, OK, without -6300")
        Assert.Contains("Dialog=You are not allowed to delete devices. Operation Canceled.", noDeviceRight)
        Assert.DoesNotContain("Talbedex.DeleteObject", noDeviceRight)
        Dim noPositionRight As String = JobOutput(lines, "delete node, positions True, Yes, without -6200")
        Assert.Contains("Dialog=There are positions defined for plant node Area. You are not allowed to delete positions.", noPositionRight)
        Assert.DoesNotContain(positionsQuestion, noPositionRight)
        Assert.DoesNotContain("Talbedex.DeleteObject", noPositionRight)
    End Sub

End Class
