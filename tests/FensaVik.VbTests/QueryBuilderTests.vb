Imports ValleRo
Imports ValleRo.RenleRo

''' <summary>The query builders of ElreTix turning a filter into the position and calibrator SQL.</summary>
Public Class QueryBuilderTests

    ''' <summary>Gives every text its default, as a UI text source without translations does.</summary>
    Private Class DefaultTexts
        Implements IUIText
        ''' <summary>
        ''' Every text kind returns its default, so the SQL holds only the default texts.
        ''' </summary>
        Public Function GetUniversalText(sKey As String, sDefault As String) As String Implements IUIText.GetUniversalText
            Return sDefault
        End Function
        Public Function GetUniversalText(sKey As String, sDefault As String, sClientSide As Boolean) As String Implements IUIText.GetUniversalText
            Return sDefault
        End Function
        Public Function GetMessageText(sKey As String, sDefault As String) As String Implements IUIText.GetMessageText
            Return sDefault
        End Function
        Public Function GetReportText(sKey As String, sDefault As String) As String Implements IUIText.GetReportText
            Return sDefault
        End Function
        Public Function GetMessageText(sKey As String, sDefault As String, arg1 As String) As String Implements IUIText.GetMessageText
            Return sDefault
        End Function
        Public Function GetDialogText(sKey As String, sDefault As String) As String Implements IUIText.GetDialogText
            Return sDefault
        End Function
        Public Function GetExistingFormText(sGroup As String, sKey As String, sDefault As String) As String Implements IUIText.GetExistingFormText
            Return sDefault
        End Function
    End Class

    <Fact>
    Public Sub PositionQueryJoinsAndFiltersOnTheCriteriaForAUserWithoutSupervisorRights()
        Dim query As New ElreTix.Position.QueryAllPositions(New DefaultTexts())
        Dim user As New User("Tester", 7)
        query.SetUser(user)
        ' With 50 nodes shown, the builder asks for one row more: TOP 51.
        query.SetShownNodes(50)
        ' The * in the criterion value becomes %, giving LIKE 'PT%'.
        Dim filter As New Filter("PT devices", New FilterCriteria() {New FilterCriteria("DEVICE", "DEVID", "PT*")})

        Dim sql As String = query.GetSQL(filter)

        Assert.Contains("SELECT DISTINCT TOP 51 POSITION.POSCODE", sql)
        Assert.Contains("DEVICE INNER JOIN JOINT ON DEVICE.DEVCODE = JOINT.DEVCODE ON POSITION.POSCODE = JOINT.POSCODE", sql)
        Assert.Contains(" AND DEVICE.DEVCODE IN (SELECT DEVICE.DEVCODE FROM DEVICE WHERE DEVICE.DEVID LIKE 'PT%')", sql)
        ' A user without supervisor rights sees positions linked to their person groups (code 7),
        ' plus positions with no accessibility row at all.
        Assert.Contains("WHERE PGRPCODE IN (SELECT DISTINCT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = 7)) OR POSITIONACCESSIBILITY.POSCODE IS NULL", sql)
        ' The SQL ends with a trailing space after POSID.
        Assert.EndsWith(" ORDER BY POSITION.POSID ", sql)
    End Sub

    <Fact>
    Public Sub CalibratorDueQueryComparesWithTheLimitDateAndLeavesSupervisorsUnrestricted()
        ' The limit date carries 17:30, but only the date reaches the SQL, month first:
        ' '03-05-2024'.
        Dim query As New ElreTix.Calibrator.QueryDueForCalibratorCal(New Date(2024, 3, 5, 17, 30, 0), New DefaultTexts())
        Dim user As New User("Admin", 1)
        ' With Supervisor set, no CALIBRATORACCESSIBILITY restriction is added.
        user.Supervisor = True
        query.SetUser(user)

        ' The query accepts Nothing as its filter.
        Dim sql As String = query.GetSQL(Nothing)

        Assert.Contains("(CALIBRATOR.DUEDATE <= CONVERT(DATETIME, '03-05-2024', 102))", sql)
        Assert.DoesNotContain("CALIBRATORACCESSIBILITY", sql)
        Assert.Equal(ImageIndexes.QUERY_DUE, query.ImageIndex)
    End Sub

End Class
