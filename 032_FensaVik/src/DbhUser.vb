Imports System.Data.OleDb
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports ValleRo.AuditTrail
Imports ValleRo.BxData
Imports ValleRo.RenleRo

''' <summary>
''' Users, user groups and their rights: the login and electronic-signature checks, group
''' membership, group actions and the site-group accessibility of objects.
''' PERSON keeps one row per version of a user (ISNEWEST marks the current one); PERSONLINK,
''' PASSWORDHISTORY and the owner columns refer to the CODE of a version. PERSONLINK joins users
''' to groups and ACTIONLINK joins actions to groups.
''' </summary>
Public Class DbhUser
    Inherits DbhBase

    ''' <summary>The user security settings, read again each time DbhUser asks for them.</summary>
    Public Class Parameters
        Public ReadOnly Password As Boolean
        Public ReadOnly UserLock As Boolean
        Public ReadOnly UserExpiration As Boolean
        Public ReadOnly UserExpirationWarningTime As Integer
        Public ReadOnly PasswordLifeCycle As Integer
        Public ReadOnly PasswordChangePeriod As Integer
        Public ReadOnly PasswordChangeWarningTime As Integer
        Public ReadOnly IllegalLoginAttemps As Integer
        Public ReadOnly SiteGroupEnabled As Boolean
        Public ReadOnly MobilePassword As Boolean
        Public ReadOnly MobilePasswordComplexity As Boolean
        Public ReadOnly MobilePasswordLength As Integer
        Public ReadOnly MobilePasswordChangePeriod As Integer
        Public ReadOnly MobilePasswordChangeWarningTime As Integer
        Public ReadOnly MobilePasswordLifeCycle As Integer
        Public ReadOnly MobileIllegalLoginAttemps As Integer

        Public Sub New(ByVal password As Boolean, ByVal userLock As Boolean, ByVal userExpiration As Boolean,
                       ByVal userExpirationWarningTime As Integer, ByVal passwordLifeCycle As Integer,
                       ByVal passwordChangePeriod As Integer, ByVal passwordChangeWarningTime As Integer,
                       ByVal illegalLoginAttemps As Integer, ByVal siteGroupEnabled As Boolean,
                       ByVal mobilePassword As Boolean, ByVal mobilePasswordComplexity As Boolean, ByVal mobilePasswordLength As Integer,
                       ByVal mobilePasswordChangePeriod As Integer, ByVal mobilePasswordChangeWarningTime As Integer,
                       ByVal mobilePasswordLifeCycle As Integer, ByVal mobileIllegalLoginAttemps As Integer)
            Me.Password = password
            Me.UserLock = userLock
            Me.UserExpiration = userExpiration
            Me.UserExpirationWarningTime = userExpirationWarningTime
            Me.PasswordLifeCycle = passwordLifeCycle
            Me.PasswordChangePeriod = passwordChangePeriod
            Me.PasswordChangeWarningTime = passwordChangeWarningTime
            Me.IllegalLoginAttemps = illegalLoginAttemps
            Me.SiteGroupEnabled = siteGroupEnabled
            Me.MobilePassword = mobilePassword
            Me.MobilePasswordComplexity = mobilePasswordComplexity
            Me.MobilePasswordLength = mobilePasswordLength
            Me.MobilePasswordChangePeriod = mobilePasswordChangePeriod
            Me.MobilePasswordChangeWarningTime = mobilePasswordChangeWarningTime
            Me.MobilePasswordLifeCycle = mobilePasswordLifeCycle
            Me.MobileIllegalLoginAttemps = mobileIllegalLoginAttemps
        End Sub
    End Class

    ''' <summary>The LDAP authentication settings, read again each time DbhUser asks for them.</summary>
    Public Class LDAPParameters
        Public ReadOnly UseLDAPAuthentication As Boolean
        Public ReadOnly LDAPServer As String
        Public ReadOnly LDAPDomainComponent As String
        Public ReadOnly LDAPPasswordPort As String
        Public ReadOnly LDAPSearchFilter As String
        Public ReadOnly LDAPConAuthType As String
        Public ReadOnly LDAPSSL As Boolean
        Public ReadOnly LDAPServerUserID As String
        Public ReadOnly LDAPServerPassword As String
        Public ReadOnly UseLDAPServerSettings As Boolean
        Public ReadOnly OptionLDAPAuthentication As Boolean
        Public ReadOnly LDAPUserIsAuthenticated As Boolean

        Public Sub New(ByVal useLDAPAuthentication As Boolean, ByVal ldapServer As String, ByVal ldapDomainComponent As String,
                       ByVal ldapPasswordPort As String, ByVal ldapSearchFilter As String, ByVal ldapConAuthType As String,
                       ByVal ldapSSL As Boolean, ByVal ldapServerUserID As String, ByVal ldapServerPassword As String,
                       ByVal useLDAPServerSettings As Boolean, ByVal optionLDAPAuthentication As Boolean, ByVal ldapUserIsAuthenticated As Boolean)
            Me.UseLDAPAuthentication = useLDAPAuthentication
            Me.LDAPServer = ldapServer
            Me.LDAPDomainComponent = ldapDomainComponent
            Me.LDAPPasswordPort = ldapPasswordPort
            Me.LDAPSearchFilter = ldapSearchFilter
            Me.LDAPConAuthType = ldapConAuthType
            Me.LDAPSSL = ldapSSL
            Me.LDAPServerUserID = ldapServerUserID
            Me.LDAPServerPassword = ldapServerPassword
            Me.UseLDAPServerSettings = useLDAPServerSettings
            Me.OptionLDAPAuthentication = optionLDAPAuthentication
            Me.LDAPUserIsAuthenticated = ldapUserIsAuthenticated
        End Sub

        ''' <summary>LDAP is used only when the module option, the setting and a verified setup are all on.</summary>
        Public ReadOnly Property InUse() As Boolean
            Get
                Return OptionLDAPAuthentication AndAlso UseLDAPAuthentication AndAlso LDAPUserIsAuthenticated
            End Get
        End Property
    End Class

    ''' <summary>The columns a user object is built from.</summary>
    Private Const UserColumns As String = "CODE, ID, NAME, TITLE, ISSUPERVISOR, ISMOBILEUSER, LASTPWC, MOBILEPASSWORDDATE, EXPIRATIONDATE"
    ''' <summary>The current version of users that are not removed.</summary>
    Private Const CurrentUsers As String = "(ISNEWEST = 1) AND (REMOVED = 0 OR REMOVED IS NULL)"
    ''' <summary>The tables whose rows keep a user as the current owner or assignee.</summary>
    Private Shared ReadOnly CurrentUserLinkColumns As String(,) = {{"POSITION", "OWNERPERSONCODE"}, {"DEVICE", "OWNERPERSONCODE"},
        {"PLANTSTRUCTURE", "OWNERPERSONCODE"}, {"CALPROCEDURE", "ASSIGNEDTOCODE"}, {"QUERY", "PERSONCODE"}}
    ''' <summary>The tables whose rows keep a group as the owner.</summary>
    Private Shared ReadOnly GroupOwnerTables As String() = {"POSITION", "DEVICE", "PLANTSTRUCTURE"}
    ''' <summary>The tables that limit an object to groups.</summary>
    Private Shared ReadOnly AccessibilityTables As String() = {"PLANTACCESSIBILITY", "POSITIONACCESSIBILITY", "DEVICEACCESSIBILITY",
        "CALIBRATORACCESSIBILITY", "CALMODULEACCESSIBILITY", "FILTERACCESSIBILITY"}

    Private uiText As ValleRo.IUIText
    Private auditTrailLog As IAuditTrailEmbedder
    Private getRequiredParameters As GetRequiredParametersDelegate
    Private getRequiredLDAPParameters As GetRequiredLDAPParametersDelegate
    Private _user As User

    Public Sub New(ByVal dataConnection As ValleRo.IDataConnection, ByVal uiText As ValleRo.IUIText, ByVal auditTrailLog As IAuditTrailEmbedder,
                   ByVal getRequiredParameters As GetRequiredParametersDelegate, ByVal getRequiredLDAPParameters As GetRequiredLDAPParametersDelegate)
        MyBase.New()
        Me.DataConnection = dataConnection
        Me.uiText = uiText
        Me.auditTrailLog = auditTrailLog
        Me.getRequiredParameters = getRequiredParameters
        Me.getRequiredLDAPParameters = getRequiredLDAPParameters
    End Sub

    ''' <summary>The logged-in user, set by the session after login.</summary>
    Public Property User() As User
        Get
            Return _user
        End Get
        Set(ByVal value As User)
            _user = value
        End Set
    End Property

#Region " Commands "

    Private Shared Function NewCommand(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As OleDbCommand
        Return DbhFunction.NewCommand(sql, dataConnection.DbConnection, dataConnection.DbTransaction, values)
    End Function

    Private Shared Function ExecuteScalar(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Object
        Using cmd As OleDbCommand = NewCommand(sql, dataConnection, values)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function ExecuteNonQuery(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Integer
        Using cmd As OleDbCommand = NewCommand(sql, dataConnection, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Shared Function Count(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Integer
        Dim o As Object = ExecuteScalar(sql, dataConnection, values)
        If o Is Nothing OrElse IsDBNull(o) Then Return 0
        Return CInt(o)
    End Function

    Private Shared Function ReadUsers(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Base()
        Dim users As New List(Of Base)
        Using cmd As OleDbCommand = NewCommand(sql, dataConnection, values)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    users.Add(CreateUserByReader(dbReader))
                End While
            End Using
        End Using
        Return users.ToArray()
    End Function

    Private Shared Function ReadGroups(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Base()
        Dim groups As New List(Of Base)
        Using cmd As OleDbCommand = NewCommand(sql, dataConnection, values)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    Dim group As New UserGroup(dbReader("NAME").ToString, CInt(dbReader("CODE")))
                    group.SiteGroup = Not IsDBNull(dbReader("ISSITEGROUP")) AndAlso CInt(dbReader("ISSITEGROUP")) = 1
                    groups.Add(group)
                End While
            End Using
        End Using
        Return groups.ToArray()
    End Function

    Private Shared Function ReadActions(ByVal sql As String, ByVal dataConnection As ValleRo.IDataConnection, ByVal ParamArray values() As Object) As Base()
        Dim actions As New List(Of Base)
        Using cmd As OleDbCommand = NewCommand(sql, dataConnection, values)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While dbReader.Read
                    actions.Add(New ValleRo.RenleRo.Action(dbReader("NAME").ToString, CInt(dbReader("CODE"))))
                End While
            End Using
        End Using
        Return actions.ToArray()
    End Function

    Private Shared Function CreateUserByReader(ByVal dbReader As IDataRecord) As User
        Dim user As New User(dbReader("NAME").ToString, CInt(dbReader("CODE")))
        user.UserID = dbReader("ID").ToString
        user.Tip = dbReader("TITLE").ToString
        user.Supervisor = Not IsDBNull(dbReader("ISSUPERVISOR")) AndAlso CInt(dbReader("ISSUPERVISOR")) = 1
        user.MobileUser = Not IsDBNull(dbReader("ISMOBILEUSER")) AndAlso CInt(dbReader("ISMOBILEUSER")) = 1
        If Not IsDBNull(dbReader("LASTPWC")) Then user.PasswordChanged = CDate(dbReader("LASTPWC"))
        If Not IsDBNull(dbReader("MOBILEPASSWORDDATE")) Then user.MobilePasswordChanged = CDate(dbReader("MOBILEPASSWORDDATE"))
        If Not IsDBNull(dbReader("EXPIRATIONDATE")) Then user.ExpirationDate = CDate(dbReader("EXPIRATIONDATE"))
        Return user
    End Function

    ''' <summary>
    ''' The condition that hides, from a user who is no supervisor, the site groups they do not
    ''' belong to; its one placeholder takes the user's code. Empty when site groups are off.
    ''' </summary>
    Private Shared Function VisibleGroupCondition(ByVal groupCodeField As String, ByVal siteGroupEnabled As Boolean, ByVal currentUser As User, ByVal values As List(Of Object)) As String
        If Not siteGroupEnabled OrElse currentUser Is Nothing OrElse currentUser.Supervisor Then Return ""
        values.Add(currentUser.DbCode)
        Return " AND (" & groupCodeField & " IN (SELECT CODE FROM PERSONGROUP WHERE ISSITEGROUP = 0 OR ISSITEGROUP IS NULL) OR " &
               groupCodeField & " IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ?))"
    End Function

#End Region

#Region " Login "

    Public Function GetAndValidateUserAtLogin(ByVal loginData As LoginData, ByVal dataConnection As ValleRo.IDataConnection, ByVal connectionString As String) As User
        Return GetAndValidateUserLogin(True, loginData, dataConnection, connectionString)
    End Function

    ''' <summary>
    ''' The current version of the user with the given ID, with ValidPassword telling whether the
    ''' password matched: the stored hash digest, or the LDAP directory when LDAP is in use. With
    ''' user locking on, a failed login counts one attempt (GetUserSecurityStatus clears the count
    ''' once it lets the user in); the count is written on its own connection from
    ''' connectionString, so a rollback of the session's work keeps it. Nothing when there is no
    ''' such user.
    ''' </summary>
    Public Function GetAndValidateUserLogin(ByVal bStartup As Boolean, ByVal loginData As LoginData, ByVal dataConnection As ValleRo.IDataConnection, ByVal connectionString As String) As User
        Dim user As User = Nothing
        Dim storedPassword As Object = Nothing
        Using cmd As OleDbCommand = NewCommand("SELECT " & UserColumns & ", PASSWORD FROM PERSON WHERE (ID = ?) AND " & CurrentUsers, dataConnection, loginData.UserID)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
                If dbReader.Read Then
                    user = CreateUserByReader(dbReader)
                    storedPassword = dbReader("PASSWORD")
                End If
            End Using
        End Using
        If user Is Nothing Then Return Nothing

        Dim p As Parameters = getRequiredParameters()
        Dim ldap As LDAPParameters = If(getRequiredLDAPParameters Is Nothing, Nothing, getRequiredLDAPParameters())
        If ldap IsNot Nothing AndAlso ldap.InUse Then
            user.ValidPassword = IsLDAPUser(loginData.UserID, loginData.Password, ldap)
        ElseIf Not p.Password Then
            user.ValidPassword = True
        Else
            user.ValidPassword = Not IsDBNull(storedPassword) AndAlso String.Equals(CStr(storedPassword), loginData.Password)
        End If

        If p.UserLock AndAlso Not user.ValidPassword AndAlso Not String.IsNullOrEmpty(connectionString) Then
            Using cn As New OleDbConnection(connectionString)
                cn.Open()
                Dim sql As String = "UPDATE PERSON SET ATTEMPTCOUNT = COALESCE(ATTEMPTCOUNT, 0) + 1 WHERE CODE = ?"
                Using cmd As OleDbCommand = DbhFunction.NewCommand(sql, cn, Nothing, user.DbCode)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End If
        Return user
    End Function

    ''' <summary>
    ''' Binds to the directory as the user, after finding the user's distinguished name with the
    ''' search filter, as the LDAP settings page checks a login.
    ''' </summary>
    Private Shared Function IsLDAPUser(ByVal userID As String, ByVal password As String, ByVal ldap As LDAPParameters) As Boolean
        If String.IsNullOrEmpty(userID) OrElse String.IsNullOrEmpty(password) Then Return False
        Try
            Dim server As String = ldap.LDAPServer
            Dim dc As String = ldap.LDAPDomainComponent
            If Not ldap.UseLDAPServerSettings Then
                Using rootDSE As New DirectoryEntry("LDAP://RootDSE")
                    dc = rootDSE.Properties("defaultNamingContext").Value.ToString
                    server = rootDSE.Properties("dnsHostName").Value.ToString
                End Using
            End If
            Dim identifier As LdapDirectoryIdentifier
            If IsNumeric(ldap.LDAPPasswordPort) Then
                identifier = New LdapDirectoryIdentifier(server, CInt(ldap.LDAPPasswordPort))
            Else
                identifier = New LdapDirectoryIdentifier(server)
            End If
            Using connection As New LdapConnection(identifier)
                connection.SessionOptions.SecureSocketLayer = ldap.LDAPSSL
                If ldap.UseLDAPServerSettings Then
                    connection.Credential = New System.Net.NetworkCredential(ldap.LDAPServerUserID, ldap.LDAPServerPassword)
                Else
                    connection.Credential = New System.Net.NetworkCredential()
                End If
                Dim authType As AuthType = AuthType.Negotiate
                If Not String.IsNullOrEmpty(ldap.LDAPConAuthType) Then [Enum].TryParse(ldap.LDAPConAuthType, True, authType)
                connection.AuthType = authType
                connection.Bind()
                Dim filter As String = "(&(objectClass=*)(" & ldap.LDAPSearchFilter & "=" & EscapeLdapFilterValue(userID) & "))"
                Dim response As SearchResponse = CType(connection.SendRequest(New SearchRequest(dc, filter, System.DirectoryServices.Protocols.SearchScope.Subtree)), SearchResponse)
                If response.Entries.Count = 0 Then Return False
                connection.Credential = New System.Net.NetworkCredential(If(authType = AuthType.Basic, response.Entries(0).DistinguishedName, userID), password)
                connection.Bind()
                Return True
            End Using
        Catch ex As LdapException
            Return False
        Catch ex As DirectoryOperationException
            Return False
        End Try
    End Function

    Private Shared Function EscapeLdapFilterValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In value
            Select Case c
                Case "\"c, "*"c, "("c, ")"c, ChrW(0)
                    sb.Append("\").Append(AscW(c).ToString("x2"))
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The login state of a user read by GetAndValidateUserLogin, as EN_LoginErrors: unknown,
    ''' locked after too many failed attempts, wrong password, expired user, expired password,
    ''' not in any site group; at STARTUP also a user or password about to expire. An unlocked
    ''' user with the right password has the failed-attempt count cleared.
    ''' </summary>
    Public Function GetUserSecurityStatus(ByVal level As ValleRo.LoginLevel, ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection) As Integer
        If user Is Nothing Then Return ValleRo.EN_LoginErrors.UnknownUser
        Dim p As Parameters = getRequiredParameters()
        If p.UserLock Then
            Dim attempts As Integer = Count("SELECT ATTEMPTCOUNT FROM PERSON WHERE CODE = ?", dataConnection, user.DbCode)
            If attempts >= p.IllegalLoginAttemps Then Return ValleRo.EN_LoginErrors.UserLocked
        End If
        If Not user.ValidPassword Then Return ValleRo.EN_LoginErrors.IllegalPassword
        If p.UserLock Then ReleaseUserLock(user, dataConnection)
        If p.UserExpiration AndAlso user.ExpirationDate <> Date.MinValue Then
            If user.ExpirationDate < Today Then Return ValleRo.EN_LoginErrors.ExpiredUser
        End If
        If p.Password AndAlso p.PasswordChangePeriod > 0 AndAlso user.PasswordChanged <> Date.MinValue Then
            If user.PasswordChanged.AddDays(p.PasswordChangePeriod) < Today Then Return ValleRo.EN_LoginErrors.PasswordExpired
        End If
        If p.SiteGroupEnabled AndAlso Not user.Supervisor Then
            If Count("SELECT COUNT(*) FROM PERSONLINK INNER JOIN PERSONGROUP ON PERSONLINK.PGRPCODE = PERSONGROUP.CODE " &
                     "WHERE PERSONLINK.PERSONCODE = ? AND PERSONGROUP.ISSITEGROUP = 1", dataConnection, user.DbCode) = 0 Then
                Return ValleRo.EN_LoginErrors.NotSiteUser
            End If
        End If
        If level = ValleRo.LoginLevel.STARTUP Then
            If p.UserExpiration AndAlso user.ExpirationDate <> Date.MinValue AndAlso user.ExpirationDate <= Today.AddDays(p.UserExpirationWarningTime) Then
                Return ValleRo.EN_LoginErrors.ExpiresUser
            End If
            If p.Password AndAlso p.PasswordChangePeriod > 0 AndAlso user.PasswordChanged <> Date.MinValue AndAlso
               user.PasswordChanged.AddDays(p.PasswordChangePeriod) <= Today.AddDays(p.PasswordChangeWarningTime) Then
                Return ValleRo.EN_LoginErrors.ExpiresPassword
            End If
        End If
        Return ValleRo.EN_LoginErrors.None
    End Function

    ''' <summary>Clears the failed-attempt count that locked the user.</summary>
    Public Shared Sub ReleaseUserLock(ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection)
        ExecuteNonQuery("UPDATE PERSON SET ATTEMPTCOUNT = 0 WHERE CODE = ?", dataConnection, user.DbCode)
    End Sub

#End Region

#Region " Users "

    ''' <summary>The code of the current version of the user with this ID, or 0.</summary>
    Public Function GetUserCode(ByVal userID As String) As Integer
        Return Count("SELECT CODE FROM PERSON WHERE (ID = ?) AND " & CurrentUsers, DataConnection, userID)
    End Function

    Public Sub GetUserData(ByVal userID As String, ByRef name As String, ByRef title As String)
        Using cmd As OleDbCommand = NewCommand("SELECT NAME, TITLE FROM PERSON WHERE (ID = ?) AND " & CurrentUsers, DataConnection, userID)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
                If dbReader.Read Then
                    name = dbReader("NAME").ToString
                    title = dbReader("TITLE").ToString
                End If
            End Using
        End Using
    End Sub

    ''' <summary>Whether a supervisor, or a member of a group that holds the action, may do it.</summary>
    Public Function ActionAllowed(ByVal actionCode As Integer, ByVal userCode As Integer) As Boolean
        If User IsNot Nothing AndAlso User.DbCode = userCode AndAlso User.Supervisor Then Return True
        Return Count("SELECT COUNT(*) FROM PERSON WHERE CODE = ? AND ISSUPERVISOR = 1", DataConnection, userCode) > 0 OrElse
               Count("SELECT COUNT(*) FROM ACTIONLINK INNER JOIN PERSONLINK ON ACTIONLINK.PGRPCODE = PERSONLINK.PGRPCODE " &
                     "WHERE ACTIONLINK.ACTIONCODE = ? AND PERSONLINK.PERSONCODE = ?", DataConnection, actionCode, userCode) > 0
    End Function

    ''' <summary>The audit key of a user (its ID) or of a group (its name).</summary>
    Public Shared Function ObjectKeyFieldValue(ByVal obj As Base, ByVal dataConnection As ValleRo.IDataConnection) As String
        If TypeOf obj Is UserGroup Then Return DbhGeneral.GetValueWhereX(obj.DbCode, "NAME", "PERSONGROUP", "CODE", dataConnection)
        If TypeOf obj Is User Then Return DbhGeneral.GetValueWhereX(CType(obj, User).DbCode, "ID", "PERSON", "CODE", dataConnection)
        Return obj.ToString
    End Function

    ''' <summary>
    ''' The current users, only mobile users when asked. A user who is no supervisor, with site
    ''' groups on, sees the users that share a site group with them and those in no site group.
    ''' </summary>
    Public Function GetUsersList(ByVal siteGroupEnabled As Boolean, ByVal currentUser As User, ByVal onlyMobileUsers As Boolean, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Dim values As New List(Of Object)
        Dim sql As String = "SELECT " & UserColumns & " FROM PERSON WHERE " & CurrentUsers
        If onlyMobileUsers Then sql &= " AND (ISMOBILEUSER = 1)"
        If siteGroupEnabled AndAlso currentUser IsNot Nothing AndAlso Not currentUser.Supervisor Then
            sql &= " AND (CODE NOT IN (SELECT PERSONLINK.PERSONCODE FROM PERSONLINK INNER JOIN PERSONGROUP ON PERSONLINK.PGRPCODE = PERSONGROUP.CODE WHERE PERSONGROUP.ISSITEGROUP = 1)" &
                   " OR CODE IN (SELECT PERSONCODE FROM PERSONLINK WHERE PGRPCODE IN (SELECT PERSONLINK.PGRPCODE FROM PERSONLINK INNER JOIN PERSONGROUP ON PERSONLINK.PGRPCODE = PERSONGROUP.CODE " &
                   "WHERE PERSONGROUP.ISSITEGROUP = 1 AND PERSONLINK.PERSONCODE = ?)))"
            values.Add(currentUser.DbCode)
        End If
        Return ReadUsers(sql & " ORDER BY NAME", dataConnection, values.ToArray())
    End Function

    Public Function GetUsersbyGroupList(ByVal group As UserGroup, ByVal siteGroupEnabled As Boolean, ByVal currentUser As User, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Return ReadUsers("SELECT " & UserColumns & " FROM PERSON WHERE " & CurrentUsers &
                         " AND (CODE IN (SELECT PERSONCODE FROM PERSONLINK WHERE PGRPCODE = ?)) ORDER BY NAME", dataConnection, group.DbCode)
    End Function

    ''' <summary>Whether another current user than this one has the ID.</summary>
    Public Function IsExistingUserId(ByVal user As User, ByVal userID As String, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Dim ownCode As Integer = If(user Is Nothing, 0, user.DbCode)
        Return Count("SELECT COUNT(*) FROM PERSON WHERE (ID = ?) AND (CODE <> ?) AND " & CurrentUsers, dataConnection, userID, ownCode) > 0
    End Function

    ''' <summary>Whether no other current user is a supervisor.</summary>
    Public Shared Function GetIfLastSupervisor(ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return Count("SELECT COUNT(*) FROM PERSON WHERE (ISSUPERVISOR = 1) AND (CODE <> ?) AND " & CurrentUsers, dataConnection, user.DbCode) = 0
    End Function

    ''' <summary>
    ''' Whether calibration history refers to this version of the user, so that a change must
    ''' be stored as a new version.
    ''' </summary>
    Public Shared Function GetIfInResult(ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return Count("SELECT COUNT(*) FROM CALREPEATHISTORY WHERE SAVEDBYCODE = ?", dataConnection, user.DbCode) > 0 OrElse
               Count("SELECT COUNT(*) FROM CALPROCEDUREHISTORY WHERE ASSIGNEDTOCODE = ?", dataConnection, user.DbCode) > 0
    End Function

    ''' <summary>The number of current rows that keep the user as owner or assignee.</summary>
    Public Shared Function GetIfCurrentUserLinks(ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection) As Integer
        Dim total As Integer = 0
        For i As Integer = 0 To CurrentUserLinkColumns.GetUpperBound(0)
            total += Count("SELECT COUNT(*) FROM " & CurrentUserLinkColumns(i, 0) & " WHERE " & CurrentUserLinkColumns(i, 1) & " = ?", dataConnection, user.DbCode)
        Next
        Return total
    End Function

    ''' <summary>The number of positions, devices and plant nodes the group owns.</summary>
    Public Shared Function GetIfCurrentUserLinks(ByVal userGroup As UserGroup, ByVal dataConnection As ValleRo.IDataConnection) As Integer
        Dim total As Integer = 0
        For Each table As String In GroupOwnerTables
            total += Count("SELECT COUNT(*) FROM " & table & " WHERE OWNERGROUPCODE = ?", dataConnection, userGroup.DbCode)
        Next
        Return total
    End Function

    ''' <summary>The number of objects whose accessibility names the group.</summary>
    Public Shared Function GetIfAccessibilityLinks(ByVal userGroup As UserGroup, ByVal dataConnection As ValleRo.IDataConnection) As Integer
        Dim total As Integer = 0
        For Each table As String In AccessibilityTables
            total += Count("SELECT COUNT(*) FROM " & table & " WHERE PGRPCODE = ?", dataConnection, userGroup.DbCode)
        Next
        Return total
    End Function

    ''' <summary>Moves the owner and assignee references of the old user version to the new one.</summary>
    Public Shared Sub UpdateCurrentUserLinks(ByVal linkCount As Integer, ByVal origUser As User, ByVal newUserCode As Integer, ByVal dataConnection As ValleRo.IDataConnection)
        For i As Integer = 0 To CurrentUserLinkColumns.GetUpperBound(0)
            ExecuteNonQuery("UPDATE " & CurrentUserLinkColumns(i, 0) & " SET " & CurrentUserLinkColumns(i, 1) & " = ? WHERE " & CurrentUserLinkColumns(i, 1) & " = ?",
                            dataConnection, newUserCode, origUser.DbCode)
        Next
    End Sub

    ''' <summary>Moves the password history of the old user version to the new one.</summary>
    Public Shared Sub UpdatePassword(ByVal origUser As User, ByVal newUserCode As Integer, ByVal dataConnection As ValleRo.IDataConnection)
        ExecuteNonQuery("UPDATE PASSWORDHISTORY SET PERSONCODE = ? WHERE PERSONCODE = ?", dataConnection, newUserCode, origUser.DbCode)
    End Sub

    ''' <summary>
    ''' Whether the hash digest is the user's password or one of the last PasswordLifeCycle ones
    ''' in the history.
    ''' </summary>
    Public Function GetIfUsedPassword(ByVal user As User, ByVal passwordDigest As String) As Boolean
        If Count("SELECT COUNT(*) FROM PERSON WHERE CODE = ? AND PASSWORD = ?", DataConnection, user.DbCode, passwordDigest) > 0 Then Return True
        Dim lifeCycle As Integer = getRequiredParameters().PasswordLifeCycle
        For Each stored As String() In ReadPasswordHistory(user, "PASSWORD", "PASSWORD", lifeCycle)
            If stored(0) = passwordDigest Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Whether the plain mobile password hashes, with a stored salt and the database GUID, to the
    ''' user's mobile password or one of the last MobilePasswordLifeCycle ones.
    ''' </summary>
    Public Function GetIfUsedMobilePassword(ByVal user As User, ByVal password As String, ByVal databaseGuid As Guid) As Boolean
        Dim guid As Byte() = databaseGuid.ToByteArray()
        Dim lifeCycle As Integer = getRequiredParameters().MobilePasswordLifeCycle
        Dim candidates As New List(Of String())
        Using cmd As OleDbCommand = NewCommand("SELECT MOBILEPASSWORD, MOBILEPASSWORDSALT FROM PERSON WHERE CODE = ?", DataConnection, user.DbCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
                If dbReader.Read Then candidates.Add(New String() {dbReader(0).ToString, dbReader(1).ToString})
            End Using
        End Using
        candidates.AddRange(ReadPasswordHistory(user, "MOBILEPASSWORD", "MOBILEPASSWORDSALT", lifeCycle))
        For Each stored As String() In candidates
            If stored(0).Length > 0 AndAlso stored(1).Length > 0 AndAlso
               GallaVik.Crypto.GenerateMobileHashDigest(password, GallaVik.Crypto.CreatByteArrayFromString(stored(1)), guid) = stored(0) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The newest history entries of the user, at most count of them.</summary>
    Private Function ReadPasswordHistory(ByVal user As User, ByVal passwordField As String, ByVal saltField As String, ByVal historyCount As Integer) As List(Of String())
        Dim result As New List(Of String())
        Using cmd As OleDbCommand = NewCommand("SELECT " & passwordField & ", " & saltField & " FROM PASSWORDHISTORY WHERE PERSONCODE = ? AND " &
                                               passwordField & " IS NOT NULL ORDER BY CODE DESC", DataConnection, user.DbCode)
            Using dbReader As IDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                While result.Count < historyCount AndAlso dbReader.Read
                    result.Add(New String() {dbReader(0).ToString, dbReader(1).ToString})
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>The current users that are not in the group (all current users for Nothing).</summary>
    Public Shared Function GetUsersNotInGroup(ByVal group As UserGroup, ByVal siteGroupEnabled As Boolean, ByVal currentUser As User, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Dim values As New List(Of Object)
        Dim sql As String = "SELECT " & UserColumns & " FROM PERSON WHERE " & CurrentUsers
        If group IsNot Nothing Then
            sql &= " AND (CODE NOT IN (SELECT PERSONCODE FROM PERSONLINK WHERE PGRPCODE = ?))"
            values.Add(group.DbCode)
        End If
        Return ReadUsers(sql & " ORDER BY NAME", dataConnection, values.ToArray())
    End Function

    ''' <summary>Whether the user is a supervisor.</summary>
    Public Shared Function GetIfSupervisor(ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Return Count("SELECT COUNT(*) FROM PERSON WHERE (CODE = ?) AND (ISSUPERVISOR = 1)", dataConnection, user.DbCode) > 0
    End Function

    ''' <summary>
    ''' Removes the user: its group links go, and the user row is marked REMOVED, since history
    ''' keeps referring to its versions.
    ''' </summary>
    Public Shared Sub DeleteUser(ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection)
        ExecuteNonQuery("DELETE FROM PERSONLINK WHERE PERSONCODE = ?", dataConnection, user.DbCode)
        ExecuteNonQuery("UPDATE PERSON SET REMOVED = 1 WHERE CODE = ?", dataConnection, user.DbCode)
    End Sub

    ''' <summary>Stores a password (or a mobile password with its salt) of the user in the history.</summary>
    Public Shared Sub UpdatePasswordHistory(ByVal personCode As Integer, ByVal password As String, ByVal salt As String, ByVal isMobilePassword As Boolean, ByVal dataConnection As ValleRo.IDataConnection)
        If isMobilePassword Then
            ExecuteNonQuery("INSERT INTO PASSWORDHISTORY (PERSONCODE, MOBILEPASSWORD, MOBILEPASSWORDSALT) VALUES (?, ?, ?)", dataConnection, personCode, password, salt)
        Else
            ExecuteNonQuery("INSERT INTO PASSWORDHISTORY (PERSONCODE, PASSWORD) VALUES (?, ?)", dataConnection, personCode, password)
        End If
    End Sub

#End Region

#Region " Groups and actions "

    Public Shared Function GetGroupsbyUserList(ByVal user As User, ByVal siteGroupEnabled As Boolean, ByVal currentUser As User, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Dim values As New List(Of Object)
        values.Add(user.DbCode)
        Dim sql As String = "SELECT CODE, NAME, ISSITEGROUP FROM PERSONGROUP WHERE (CODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ?))" &
                            VisibleGroupCondition("CODE", siteGroupEnabled, currentUser, values) & " ORDER BY NAME"
        Return ReadGroups(sql, dataConnection, values.ToArray())
    End Function

    ''' <summary>The groups the user is not in (all groups for Nothing), only site groups when asked.</summary>
    Public Shared Function GetGroupsNotbyUserList(ByVal user As User, ByVal onlySiteGroups As Boolean, ByVal siteGroupEnabled As Boolean, ByVal currentUser As User, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Dim values As New List(Of Object)
        Dim sql As String = "SELECT CODE, NAME, ISSITEGROUP FROM PERSONGROUP WHERE (1 = 1)"
        If user IsNot Nothing Then
            sql &= " AND (CODE NOT IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ?))"
            values.Add(user.DbCode)
        End If
        If onlySiteGroups Then sql &= " AND (ISSITEGROUP = 1)"
        sql &= VisibleGroupCondition("CODE", siteGroupEnabled, currentUser, values) & " ORDER BY NAME"
        Return ReadGroups(sql, dataConnection, values.ToArray())
    End Function

    ''' <summary>Whether another group than this one has the name.</summary>
    Public Shared Function IsExistingGroupName(ByVal group As UserGroup, ByVal name As String, ByVal dataConnection As ValleRo.IDataConnection) As Boolean
        Dim ownCode As Integer = If(group Is Nothing, 0, group.DbCode)
        Return Count("SELECT COUNT(*) FROM PERSONGROUP WHERE (NAME = ?) AND (CODE <> ?)", dataConnection, name, ownCode) > 0
    End Function

    ''' <summary>Deletes the group with its user and action links.</summary>
    Public Shared Sub DeleteUserGroup(ByVal group As UserGroup, ByVal dataConnection As ValleRo.IDataConnection)
        ExecuteNonQuery("DELETE FROM PERSONLINK WHERE PGRPCODE = ?", dataConnection, group.DbCode)
        ExecuteNonQuery("DELETE FROM ACTIONLINK WHERE PGRPCODE = ?", dataConnection, group.DbCode)
        ExecuteNonQuery("DELETE FROM PERSONGROUP WHERE CODE = ?", dataConnection, group.DbCode)
    End Sub

    ''' <summary>
    ''' Changes group membership. 0: adds user userCode to group groupCode; 1: moves the links of
    ''' user version userCode to version groupCode; 3: empties group groupCode; 4: takes user
    ''' userCode out of every group.
    ''' </summary>
    Public Shared Sub UpdateUserInGroup(ByVal mode As Integer, ByVal userCode As Integer, ByVal groupCode As Integer, ByVal dataConnection As ValleRo.IDataConnection)
        Select Case mode
            Case 0
                ExecuteNonQuery("INSERT INTO PERSONLINK (PERSONCODE, PGRPCODE) VALUES (?, ?)", dataConnection, userCode, groupCode)
            Case 1
                ExecuteNonQuery("UPDATE PERSONLINK SET PERSONCODE = ? WHERE PERSONCODE = ?", dataConnection, groupCode, userCode)
            Case 3
                ExecuteNonQuery("DELETE FROM PERSONLINK WHERE PGRPCODE = ?", dataConnection, groupCode)
            Case 4
                ExecuteNonQuery("DELETE FROM PERSONLINK WHERE PERSONCODE = ?", dataConnection, userCode)
            Case Else
                Throw New ArgumentOutOfRangeException("mode")
        End Select
    End Sub

    ''' <summary>
    ''' The actions of the group; with site groups off, the site group action siteGroupActionCode
    ''' is left out.
    ''' </summary>
    Public Function GetActionsbyGroupList(ByVal group As UserGroup, ByVal siteGroupEnabled As Boolean, ByVal siteGroupActionCode As Integer, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Return ReadActions("SELECT CODE, NAME FROM ACTION WHERE (CODE IN (SELECT ACTIONCODE FROM ACTIONLINK WHERE PGRPCODE = ?)) AND (? = 1 OR CODE <> ?) ORDER BY NAME",
                           dataConnection, group.DbCode, If(siteGroupEnabled, 1, 0), siteGroupActionCode)
    End Function

    ''' <summary>The actions the group lacks (all actions for Nothing), as GetActionsbyGroupList filters them.</summary>
    Public Function GetActionsNotInGroup(ByVal group As UserGroup, ByVal siteGroupEnabled As Boolean, ByVal siteGroupActionCode As Integer, ByVal dataConnection As ValleRo.IDataConnection) As Base()
        Dim groupCode As Integer = If(group Is Nothing, 0, group.DbCode)
        Return ReadActions("SELECT CODE, NAME FROM ACTION WHERE (CODE NOT IN (SELECT ACTIONCODE FROM ACTIONLINK WHERE PGRPCODE = ?)) AND (? = 1 OR CODE <> ?) ORDER BY NAME",
                           dataConnection, groupCode, If(siteGroupEnabled, 1, 0), siteGroupActionCode)
    End Function

    ''' <summary>0: gives the action to the group; 5: takes every action from the group.</summary>
    Public Shared Sub UpdateActionInGroup(ByVal mode As Integer, ByVal action As ValleRo.RenleRo.Action, ByVal group As UserGroup, ByVal dataConnection As ValleRo.IDataConnection)
        Select Case mode
            Case 0
                ExecuteNonQuery("INSERT INTO ACTIONLINK (ACTIONCODE, PGRPCODE) VALUES (?, ?)", dataConnection, action.DbCode, group.DbCode)
            Case 5
                ExecuteNonQuery("DELETE FROM ACTIONLINK WHERE PGRPCODE = ?", dataConnection, group.DbCode)
            Case Else
                Throw New ArgumentOutOfRangeException("mode")
        End Select
    End Sub

#End Region

#Region " Site group accessibility "

    ''' <summary>
    ''' The SELECT of the site groups in accessibilityTable for the object code, limited to the
    ''' site groups the user belongs to. It yields CODE and NAME of each group. The codes are
    ''' typed integers and the table and field names come from the callers, so the values are
    ''' written into the text, which the callers run as it is.
    ''' </summary>
    Public Shared Function BuildSiteAccessibilityQuery(ByVal accessibilityTable As String, ByVal codeField As String, ByVal code As Integer, ByVal user As User) As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("SELECT PERSONGROUP.CODE, PERSONGROUP.NAME FROM PERSONGROUP INNER JOIN ").Append(accessibilityTable)
        sb.Append(" ON PERSONGROUP.CODE = ").Append(accessibilityTable).Append(".PGRPCODE WHERE (")
        sb.Append(accessibilityTable).Append(".").Append(codeField).Append(" = ").Append(code.ToString(Globalization.CultureInfo.InvariantCulture))
        sb.Append(") AND (PERSONGROUP.ISSITEGROUP = 1) AND (PERSONGROUP.CODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
        sb.Append(user.DbCode.ToString(Globalization.CultureInfo.InvariantCulture)).Append(")) ORDER BY PERSONGROUP.NAME")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The site groups in accessibilityTable for the object code that the user does not belong
    ''' to and so cannot see; they are kept when the user saves the object's accessibility.
    ''' </summary>
    Public Shared Function GetHiddenUsersGroupsInUse(ByVal accessibilityTable As String, ByVal codeField As String, ByVal code As Integer, ByVal user As User, ByVal dataConnection As ValleRo.IDataConnection) As UserGroup()
        If user IsNot Nothing AndAlso user.Supervisor Then Return New UserGroup() {}
        Dim groups As Base() = ReadGroups("SELECT PERSONGROUP.CODE, PERSONGROUP.NAME, PERSONGROUP.ISSITEGROUP FROM PERSONGROUP INNER JOIN " & accessibilityTable &
                                          " ON PERSONGROUP.CODE = " & accessibilityTable & ".PGRPCODE WHERE (" & accessibilityTable & "." & codeField & " = ?)" &
                                          " AND (PERSONGROUP.ISSITEGROUP = 1) AND (PERSONGROUP.CODE NOT IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ?))",
                                          dataConnection, code, If(user Is Nothing, 0, user.DbCode))
        Return Array.ConvertAll(groups, Function(g) CType(g, UserGroup))
    End Function

#End Region

End Class
