' Lists users in relation to a user group and edits the group's membership. GetObjects checks
' AllUsers first, which asks for users not in a group with Nothing as the group. Otherwise InGroup
' chooses between users in Group and users not in Group. Each query also receives the site-group
' setting and the session's current user, and no permission filter is applied to the result.
' ClearList and AddUser write through DbhUser.UpdateUserInGroup, whose second and third arguments
' are a user code and a group code, and do nothing while Group is Nothing.
Imports ValleRo.RenleRo
Imports FensaVik
Imports FensaVik.DbhUser
Imports Userlistbase = BrideLia.DataAware.ListBase

Namespace DataAware

    Public Class GroupUserList

        Inherits Userlistbase

#Region "Properties"

        Private _Group As UserGroup

        Private _InGroup As Boolean

        ''' <summary>
        ''' When True, GetObjects ignores Group and InGroup.
        ''' </summary>
        Private _AllUsers As Boolean = False

#End Region

#Region "Methods"

        Public Overrides Function GetObjects() As Base()
            MyBase.GetObjects()

            ' A missing session is reported only after the base GetObjects has already run.
            If _session Is Nothing Then Throw New NotSupportedException

            If _AllUsers Then
                Return GetUsersNotInGroup(Nothing, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)
            Else
                If _InGroup Then
                    Return Session.DbhUser.GetUsersbyGroupList(_Group, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)
                Else
                    If Not _InGroup Then
                        Return GetUsersNotInGroup(_Group, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)
                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Function

        Public Property Group() As UserGroup
            Get
                Return _Group
            End Get
            Set(ByVal Value As UserGroup)
                _Group = Value
            End Set
        End Property

        Public Property InGroup() As Boolean
            Get
                Return _InGroup
            End Get
            Set(ByVal Value As Boolean)
                _InGroup = Value
            End Set
        End Property

        Public Property AllUsers() As Boolean
            Get
                Return _AllUsers
            End Get
            Set(ByVal Value As Boolean)
                _AllUsers = Value
            End Set
        End Property

        Public Sub ClearList()
            If _Group IsNot Nothing Then
                ' Mode 3 with user code 0 and this group's code, so no single user is named in the
                ' call.
                DbhUser.UpdateUserInGroup(3, 0, _Group.DbCode, _session)
            End If
        End Sub

        Public Sub AddUser(ByVal user As User)
            If _Group IsNot Nothing Then
                ' Mode 0 with both codes. user.DbCode is read, so passing Nothing throws once a
                ' group is set.
                DbhUser.UpdateUserInGroup(0, user.DbCode, _Group.DbCode, _session)
            End If
        End Sub

#End Region

    End Class
End Namespace
