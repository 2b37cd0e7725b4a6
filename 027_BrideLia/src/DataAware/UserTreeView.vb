' Builds a two-level tree: the root lists users, and each user expands to the groups they belong
' to. Both queries are filtered by the site-group setting and the current user. The root list is
' also narrowed by `ShowOnlyMobileUsers`, which takes effect the next time the root nodes are
' fetched.
Imports ValleRo
Imports FensaVik

Namespace DataAware
''' <summary>This class implements tree view root node - list of users</summary>
Public Class UserTreeView
    Inherits TreeViewBase

    Private _showOnlyMobileUsers As Boolean

    Public Property ShowOnlyMobileUsers() As Boolean
        Get
            Return _showOnlyMobileUsers
        End Get
        Set(ByVal Value As Boolean)
            _showOnlyMobileUsers = Value
        End Set
    End Property

    Public Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()

        If parent Is Nothing Then
            ' return userlist
            Return Me.Session.DbhUser.GetUsersList(_session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _showOnlyMobileUsers, _session)

        ElseIf TypeOf parent Is ValleRo.RenleRo.User Then
            ' return groups of given user
            Return DbhUser.GetGroupsbyUserList(CType(parent, ValleRo.RenleRo.User), _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)

        Else
            ' Group nodes and any other node type have no children.
            Return Nothing
        End If

    End Function


End Class
End Namespace
