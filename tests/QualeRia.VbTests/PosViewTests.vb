''' <summary>The position view's delete, run in a child process (see ChildProgram).</summary>
Public Class PosViewTests

    <Fact>
    Public Sub DeleteWithDevices_ARefusedDeviceSignatureStopsTheDelete()
        Dim output As String = TreeTests.JobOutput(TalbedexTests.RunChild("deleteposition"), "delete position")
        Assert.Contains("Signature=POSCODE 7", output)
        Assert.Contains("Signature=DEVCODE 5", output)
        Assert.DoesNotContain("PositionDeleted", output)
    End Sub

End Class
