' Supplies plant structure nodes to a tree, either one level at a time or all at once. With no
' parent, the first entry is a blank PlantItem with code 0, followed by the top-level items
' visible to the user. A PlantItem parent yields its children, and any other parent type is
' rejected.
Imports System.Resources
Imports ValleRo.BxEvent
Imports ValleRo.RenleRo
Imports BrideLia.SelsaRel

Namespace DataAware
Public Class PlantTreeSource : Inherits TreeSource
    Public Sub New()

    End Sub

    Public Overloads Overrides Function GetNodes(parent As Base, getAllData As Boolean) As Base()
        Dim list As New System.Collections.ArrayList()

        If parent Is Nothing Then
            list.Add(New PlantItem("", "", 0))
            list.AddRange(Session.DbhPlant.GetItems(Session.User, getAllData))
            Return CType(list.ToArray(GetType(PlantItem)), PlantItem())
        ElseIf TypeOf parent Is ValleRo.RenleRo.PlantItem Then
            Return Session.DbhPlant.GetItems(Session.User,CType(parent, ValleRo.RenleRo.PlantItem), getAllData)
        Else
            Throw New NotSupportedException()
        End If
    End Function 'GetNodes

    Public Overrides Function GetAllNodes() As ValleRo.RenleRo.Base()
        ' The configured plant level count is passed to the data layer along with the user.
        Return Session.DbhPlant.getAllItems(Session.User, Session.AppSettings.GeneralSettings.PlantLevelNumber)
    End Function
End Class
End Namespace
