Imports ValleRo
Imports FensaVik

Namespace DataAware
''' <summary>This class implements tree view root node - list of groups</summary>
Public Class UserGroupTreeView
    Inherits TreeViewBase

    ''' <summary>
    ''' This is the reverse of UserTreeView: groups at the root and each group's users below them.
    ''' Users have no children.
    ''' </summary>
    Public Overrides Function GetNodes(ByVal parent As RenleRo.Base) As RenleRo.Base()

        If parent Is Nothing Then
            ' return a list of groups
            Return DbhUser.GetGroupsNotbyUserList(Nothing, False, _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)

        ElseIf TypeOf parent Is ValleRo.RenleRo.UserGroup Then
            ' return userlist
            Return Me.Session.DbhUser.GetUsersbyGroupList(CType(parent, RenleRo.UserGroup), _session.AppSettings.UserSecurity.SiteGroupEnabled, _session.User, _session)

        Else
            Return Nothing
        End If

    End Function


End Class
End Namespace
