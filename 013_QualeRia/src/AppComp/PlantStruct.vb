Imports NorleRen.Tree
Imports BrideLia.DataAware

Namespace AppComp
''' <summary>The plant structure panel of the main window: the plant nodes with their positions.</summary>
Public Class PlantStruct
    Inherits TreeBase

    Private ReadOnly plantSource As New PlantTreeView

    Public Sub New()
        MyBase.New()

        ' Without a session (as in the designer) the panel stays empty.
        If Talbedex.Session Is Nothing Then Exit Sub

        plantSource.Session = Talbedex.Session
        treeResults.BxTreeSource = plantSource
        treeResults.BxInitialLevels = 2
        treeResults.BxUpdateFromSource()
    End Sub

    Public Function SelectedNode() As CarrierNode
        Return treeResults.BxSelectedCarrierNode
    End Function
End Class
End Namespace
