' Lists user groups in relation to one user and edits that user's group memberships. GetObjects
' checks AllGroups first, asking for groups not tied to a user with Nothing as the user. Otherwise
' InGroup chooses between the groups User belongs to and those it does not. OnlySiteGroups reaches
' only the two not-in queries and is ignored for the in-group list. AddGroup and ClearList write
' through DbhUser.UpdateUserInGroup, passing the user code before the group code, and do nothing
' while User is Nothing.
Imports ValleRo.RenleRo
Imports FensaVik
Imports FensaVik.DbhUser
Imports Userlistbase = BrideLia.DataAware.ListBase

Namespace DataAware

    Public Class UserGroupList

        Inherits Userlistbase

#Region "Properties"

        Private _User As User

        ''' <summary>
        ''' False by default, so unless it is set GetObjects returns the groups the user is not in.
        ''' </summary>
        Private _InGroup As Boolean = False

        Private _AllGroups As Boolean = False

        Private _OnlySiteGroups As Boolean = False

#End Region

#Region "Methods"

        Public Overrides Function GetObjects() As Base()
            MyBase.GetObjects()

            ' Checked after the base call, so the base GetObjects runs even when no session
            ' exists.
            If _session Is Nothing Then Throw New NotSupportedException

            If _AllGroups Then
                Return GetGroupsNotbyUserList(Nothing, _OnlySiteGroups, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)
            Else
                If _InGroup Then
                    Return DbhUser.GetGroupsbyUserList(_User, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)
                Else
                    If Not _InGroup Then
                        Return GetGroupsNotbyUserList(_User, _OnlySiteGroups, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)
                    Else
                        Return Nothing
                    End If
                End If
            End If

        End Function


        Public Property User() As User
            Get
                Return _User
            End Get
            Set(ByVal Value As User)
                _User = Value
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

        Public Property AllGroups() As Boolean
            Get
                Return _AllGroups
            End Get
            Set(ByVal Value As Boolean)
                _AllGroups = Value
            End Set
        End Property

        Public Property OnlySiteGroups() As Boolean
            Get
                Return _OnlySiteGroups
            End Get
            Set(ByVal Value As Boolean)
                _OnlySiteGroups = Value
            End Set
        End Property

        Public Sub AddGroup(ByVal group As UserGroup)
            If _User IsNot Nothing Then
                ' Mode 0 with the user's and the group's codes, the same call
                ' GroupUserList.AddUser makes from the group side. group.DbCode is read, so
                ' passing Nothing throws.
                DbhUser.UpdateUserInGroup(0, _User.DbCode, group.DbCode, _session)
            End If
        End Sub

        Public Sub ClearList()

            If _User IsNot Nothing Then
                ' Mode 4 with the user's code and group code 0. GroupUserList.ClearList is the
                ' mirror case, passing mode 3 with user code 0.
                DbhUser.UpdateUserInGroup(4, _User.DbCode, 0, _session)
            End If
        End Sub

#End Region

    End Class
End Namespace
