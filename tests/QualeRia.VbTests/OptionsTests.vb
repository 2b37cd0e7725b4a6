''' <summary>The options window, run in a child process (see ChildProgram).</summary>
Public Class OptionsTests

    <Fact>
    Public Sub AllSettingsWithoutAnyRight_CloseAsksNothingToSave()
        ' Nothing could be edited, so closing cancels without asking whether to save.
        Dim lines As String() = TalbedexTests.RunChild("options")
        Assert.Contains("Job=close options", lines)
        Assert.DoesNotContain("Dialog=Save changes?", lines)
    End Sub

End Class
