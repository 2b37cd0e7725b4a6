Imports System.Data.OleDb
Imports ValleRo.RenleRo

''' <summary>
''' Users, user groups and their rights: login and electronic-signature checks, group membership,
''' group actions and the site-group accessibility of objects.
''' </summary>
Public Class DbhUser
    Inherits DbhBase

    ''' <summary>The user security settings, read again each time DbhUser asks for them.</summary>
    Public Class Parameters
    End Class

    ''' <summary>The LDAP authentication settings, read again each time DbhUser asks for them.</summary>
    Public Class LDAPParameters
    End Class

    Public Shared Function BuildSiteAccessibilityQuery(ByVal accessibilityTable As String, ByVal codeField As String, ByVal code As Integer, ByVal user As User) As String
        Return ""
    End Function

    Public Shared Function GetHiddenUsersGroupsInUse(ByVal accessibilityTable As String, ByVal codeField As String, ByVal code As Integer, ByVal user As User, ByVal dataConnection As IDataConnection) As UserGroup()
        Return Nothing
    End Function
End Class
