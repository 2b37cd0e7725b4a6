' Lists the actions tied to a user group for a list view and changes which actions the group
' holds. GetObjects runs one of three queries: AllActions overrides everything and asks for
' actions not in a group, passing Nothing as the group; otherwise InGroup chooses between actions
' in Group and actions not in Group. Each result passes through Session.PermissionFilter. Set
' Group and the two flags before calling GetObjects. ClearList and AddAction write through
' DbhUser.UpdateActionInGroup and do nothing while Group is Nothing.
Imports ValleRo.RenleRo
Imports ValleRo
Imports FensaVik
Imports FensaVik.DbhUser
Imports Userlistbase = BrideLia.DataAware.ListBase

Namespace DataAware

    Public Class GroupActionList

        Inherits Userlistbase

#Region "Properties"

        ''' <summary>
        ''' The group being listed or edited; while it is Nothing, ClearList and AddAction make no
        ''' database call.
        ''' </summary>
        Private _Group As UserGroup

        ''' <summary>
        ''' False by default, so GetObjects lists the actions not in Group unless this is set.
        ''' </summary>
        Private _InGroup As Boolean

        ''' <summary>
        ''' When True, GetObjects ignores both Group and InGroup.
        ''' </summary>
        Private _AllActions As Boolean = False

#End Region

#Region "Methods"

        Public Overrides Function GetObjects() As Base()
            MyBase.GetObjects()

            ' Checked after the base call, so the base GetObjects still runs before a missing
            ' session raises NotSupportedException.
            If _session Is Nothing Then Throw New NotSupportedException

            If _AllActions Then
                ' Nothing replaces the group here, so Group plays no part in this query.
                Return Session.PermissionFilter(Session.DbhUser.GetActionsNotInGroup(Nothing, _session.AppSettings.UserSecurity.SiteGroupEnabled, -2300, _session))
            Else
                If _InGroup Then
                    Return Session.PermissionFilter(Session.DbhUser.GetActionsbyGroupList(_Group, _session.AppSettings.UserSecurity.SiteGroupEnabled, -2300, _session))
                Else
                    If Not _InGroup Then
                        Return Session.PermissionFilter(Session.DbhUser.GetActionsNotInGroup(_Group, _session.AppSettings.UserSecurity.SiteGroupEnabled, -2300, _session))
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

        Public Property AllActions() As Boolean
            Get
                Return _AllActions
            End Get
            Set(ByVal Value As Boolean)
                _AllActions = Value
            End Set
        End Property

        Public Sub ClearList()
            If _Group IsNot Nothing Then
                ' Passes mode 5 with Nothing as the action; AddAction passes mode 0 with a real
                ' action.
                DbhUser.UpdateActionInGroup(5, Nothing, _Group, _session)
            End If
        End Sub

        Public Sub AddAction(ByVal action As ValleRo.RenleRo.Action)
            If _Group IsNot Nothing Then
                DbhUser.UpdateActionInGroup(0, action, _Group, _session)
            End If
        End Sub

#End Region

    End Class
End Namespace
