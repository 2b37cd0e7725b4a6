Imports FensaVik
Imports ValleRo
Imports ValleRo.RenleRo
Imports HarmonyLib

''' <summary>The login and signature checks DbhUser makes on a user it has read.</summary>
Public Class LoginStatusTests

    ''' <summary>
    ''' Passed to DbhUser as a delegate, so the handler asks for its settings through this function.
    ''' </summary>
    Private Shared Function Settings() As DbhUser.Parameters
        ' Passwords on, no locking, user expiry on with 14 days' warning, passwords live 90 days
        ' with 14 days' warning, site groups off.
        Return New DbhUser.Parameters(True, False, True, 14, 3, 90, 14, 3, False, False, False, 6, 90, 14, 3, 3)
    End Function

    ''' <summary>
    ''' The user has a valid password and no expiration date; only the age of the password varies.
    ''' </summary>
    Private Shared Function UserChangedPasswordDaysAgo(ByVal days As Integer) As User
        Dim user As New User("Tester", 5)
        user.ValidPassword = True
        user.PasswordChanged = Today.AddDays(-days)
        Return user
    End Function

    <Fact>
    Public Sub StatusFollowsUserPasswordAndLoginLevel()
        ' Only the settings delegate is supplied; every other constructor argument is Nothing.
        Using dbh As New DbhUser(Nothing, Nothing, Nothing, AddressOf Settings, Nothing)
            ' A Nothing user gives UnknownUser. Results are compared as Integer codes.
            Assert.Equal(CInt(EN_LoginErrors.UnknownUser), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, Nothing, Nothing))

            Dim wrongPassword As User = UserChangedPasswordDaysAgo(1)
            wrongPassword.ValidPassword = False
            Assert.Equal(CInt(EN_LoginErrors.IllegalPassword), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, wrongPassword, Nothing))

            ' At 91 days the password is past its 90-day life, so even a signature gets
            ' PasswordExpired. At 80 days, 10 days remain, which is inside the 14-day warning.
            Assert.Equal(CInt(EN_LoginErrors.PasswordExpired), dbh.GetUserSecurityStatus(LoginLevel.CONFIRMATION, UserChangedPasswordDaysAgo(91), Nothing))
            ' Within the warning time the first login is told, a signature is not.
            Assert.Equal(CInt(EN_LoginErrors.ExpiresPassword), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, UserChangedPasswordDaysAgo(80), Nothing))
            Assert.Equal(CInt(EN_LoginErrors.None), dbh.GetUserSecurityStatus(LoginLevel.CONFIRMATION, UserChangedPasswordDaysAgo(80), Nothing))
            ' At 10 days, 80 remain, outside the warning, so the status is None.
            Assert.Equal(CInt(EN_LoginErrors.None), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, UserChangedPasswordDaysAgo(10), Nothing))

            Dim expired As User = UserChangedPasswordDaysAgo(10)
            ' The password is fresh, so the only failing check is the user expiry of yesterday.
            expired.ExpirationDate = Today.AddDays(-1)
            Assert.Equal(CInt(EN_LoginErrors.ExpiredUser), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, expired, Nothing))
        End Using
    End Sub

    ''' <summary>PERSON.ATTEMPTCOUNT of the tested user, read and cleared by DbhUser's commands.</summary>
    Private Shared _attemptCount As Integer

    ''' <summary>
    ''' Prefix for DbhUser.Count that pins the exact SQL and answers with _attemptCount in place of
    ''' a database count.
    ''' </summary>
    Private Shared Function CountInPerson(ByVal sql As String, ByRef __result As Integer) As Boolean
        Assert.Equal("SELECT ATTEMPTCOUNT FROM PERSON WHERE CODE = ?", sql)
        __result = _attemptCount
        Return False
    End Function

    ''' <summary>
    ''' Prefix for DbhUser.ExecuteNonQuery that accepts only the reset statement; any other
    ''' non-query fails its assertion. It zeroes the count and reports one row changed.
    ''' </summary>
    Private Shared Function ClearInPerson(ByVal sql As String, ByRef __result As Integer) As Boolean
        Assert.Equal("UPDATE PERSON SET ATTEMPTCOUNT = 0 WHERE CODE = ?", sql)
        _attemptCount = 0
        __result = 1
        Return False
    End Function

    <Fact>
    Public Sub LockedUserStaysLockedAndOnlyALoginLetInClearsTheCount()
        ' No database answers here (Mono has no OleDb): DbhUser's commands on PERSON run on
        ' _attemptCount instead.
        Dim harmony As New Harmony("LoginStatusTests")
        harmony.Patch(AccessTools.Method(GetType(DbhUser), "Count"), New HarmonyMethod(GetType(LoginStatusTests), "CountInPerson"))
        harmony.Patch(AccessTools.Method(GetType(DbhUser), "ExecuteNonQuery"), New HarmonyMethod(GetType(LoginStatusTests), "ClearInPerson"))
        Try
            ' Locking on, three attempts allowed.
            Using dbh As New DbhUser(Nothing, Nothing, Nothing,
                                     Function() New DbhUser.Parameters(True, True, False, 14, 3, 90, 14, 3, False, False, False, 6, 90, 14, 3, 3), Nothing)
                ' A count of 3 reaches the three allowed attempts, so even a valid password gets
                ' UserLocked. The count is left at 3.
                _attemptCount = 3
                Assert.Equal(CInt(EN_LoginErrors.UserLocked), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, UserChangedPasswordDaysAgo(1), Nothing))
                Assert.Equal(3, _attemptCount)

                ' A count of 2 is below the limit, so a wrong password gets IllegalPassword and
                ' the count stays 2.
                _attemptCount = 2
                Dim wrongPassword As User = UserChangedPasswordDaysAgo(1)
                wrongPassword.ValidPassword = False
                Assert.Equal(CInt(EN_LoginErrors.IllegalPassword), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, wrongPassword, Nothing))
                Assert.Equal(2, _attemptCount)

                ' A valid password with 2 attempts logs in, and only this case runs the reset,
                ' bringing the count to 0.
                Assert.Equal(CInt(EN_LoginErrors.None), dbh.GetUserSecurityStatus(LoginLevel.STARTUP, UserChangedPasswordDaysAgo(1), Nothing))
                Assert.Equal(0, _attemptCount)
            End Using
        Finally
            ' In Finally so DbhUser keeps no patch if an assertion fails.
            harmony.UnpatchAll("LoginStatusTests")
        End Try
    End Sub

End Class
