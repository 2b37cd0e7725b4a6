''' <summary>The options window, run in a child process (see ChildProgram).</summary>
Public Class OptionsTests

    <Fact>
    Public Sub AllSettingsWithoutAnyRight_CloseAsksNothingToSave()
        ' Nothing could be edited, so closing cancels without asking whether to save.
        Dim lines As String() = TalbedexTests.RunChild("options")
        Assert.Contains("Job=close options", lines)
        Assert.DoesNotContain("Dialog=Save changes?", lines)
    End Sub

    <Fact>
    Public Sub SinglePage_ShowsItsViewWhereTheKeyTakesPagesOutOfTheList()
        ' Without LDAP, Change Management is the list's ninth item, not its tenth; the general
        ' page, whose Mobile Security Plus box both pages read, is not opened.
        Dim lines As String() = TalbedexTests.RunChild("optionpages")
        Dim mobile As String = TreeTests.JobOutput(lines, "options page MOBILESECURITY")
        Assert.Contains("View=OptMobileSecurityView", mobile)
        Assert.DoesNotContain("Error=", mobile)
        Dim changeManagement As String = TreeTests.JobOutput(lines, "options page CHANGEMANAGEMENT")
        Assert.Contains("View=OptChangeManagementView", changeManagement)
        Assert.DoesNotContain("Error=", changeManagement)
    End Sub

End Class
