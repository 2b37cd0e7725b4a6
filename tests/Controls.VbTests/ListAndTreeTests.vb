Imports ValleRo.RenleRo

''' <summary>
''' The object list view and the tree's carrier nodes, over the object model's items.
''' </summary>
Public Class ListAndTreeTests

    <Fact>
    Public Sub ObjectListViewRefusesAnObjectItAlreadyHolds()
        Using list As New FenlaTec.List.BxObjectListView()
            Dim pos As New Pos("PT-101", 101)
            list.BxAddObject(pos)
            ' Adding the same Pos a second time throws, and the list keeps its one item, whose
            ' text is the position's name.
            Assert.Throws(Of FenlaTec.BxObjectExistsExeption)(Function() list.BxAddObject(pos))
            Assert.Equal(1, list.Items.Count)
            Assert.Equal("PT-101", list.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CarrierNodeWalkHandsOnEachMatchAndDoesNotGoBelowIt()
        ' The tree is Plant with PT-101 and PT-102 below it, and one Dev below each position.
        Dim plant As New NorleRen.Tree.CarrierNode(New PlantItem("Plant", "Plant", 1))
        Dim pos1 As New NorleRen.Tree.CarrierNode(New Pos("PT-101", 101))
        Dim pos2 As New NorleRen.Tree.CarrierNode(New Pos("PT-102", 102))
        pos1.Nodes.Add(New NorleRen.Tree.CarrierNode(New Dev("D-1", 1)))
        pos2.Nodes.Add(New NorleRen.Tree.CarrierNode(New Dev("D-2", 2)))
        plant.Nodes.Add(pos1)
        plant.Nodes.Add(pos2)

        Dim found As New List(Of String)
        ' Searching for Dev reaches the devices two levels down and hands them on in child order,
        ' D-1 then D-2.
        plant.BxHandleNodesByDelegate(GetType(Dev), Sub(obj) found.Add(obj.ToString()))
        Assert.Equal({"D-1", "D-2"}, found)

        found.Clear()
        ' Searching for Pos hands on only the two positions, once each and in order, and nothing
        ' from below them.
        plant.BxHandleNodesByDelegate(GetType(Pos), Sub(obj) found.Add(obj.ToString()))
        Assert.Equal({"PT-101", "PT-102"}, found)
    End Sub

    ''' <summary>A tree source whose roots, and children of any node, are given.</summary>
    Private Class Source
        Implements ValleRo.ITreeDataSource
        ''' <summary>
        ''' Roots answers a null parent and Children answers any other parent, so every node below
        ''' the roots gets the same children; both start as empty arrays.
        ''' </summary>
        Public Roots As Base() = {}
        Public Children As Base() = {}
        Public Function GetNodes(parent As Base) As Base() Implements ValleRo.ITreeDataSource.GetNodes
            Return If(parent Is Nothing, Roots, Children)
        End Function
        ''' <summary>
        ''' The getAllData flag is ignored, and this overload answers as the one-argument overload
        ''' does.
        ''' </summary>
        Public Function GetNodes(parent As Base, getAllData As Boolean) As Base() Implements ValleRo.ITreeDataSource.GetNodes
            Return GetNodes(parent)
        End Function
        ''' <summary>
        ''' Further pages and the full node list are always empty, and the update members below do
        ''' nothing, so the tree only ever sees Roots and Children.
        ''' </summary>
        Public Function GetMoreNodes(lastNodeIndex As Integer) As Base() Implements ValleRo.ITreeDataSource.GetMoreNodes
            Return {}
        End Function
        Public Function GetAllNodes() As Base() Implements ValleRo.ITreeDataSource.GetAllNodes
            Return {}
        End Function
        Public Sub RegisterClient(client As ValleRo.IDataAwareClientControl) Implements ValleRo.IDataAware.RegisterClient
        End Sub
        Public Sub SignalUpdate() Implements ValleRo.IDataAware.SignalUpdate
        End Sub
        Public Property SourceDataChangedTimeStamp As Date Implements ValleRo.IDataAware.SourceDataChangedTimeStamp
        Public Function GetServerTimeStamp() As Date Implements ValleRo.IDataAware.GetServerTimeStamp
            Return Date.Now
        End Function
        Public Sub FreezeUpdates() Implements ValleRo.IDataAware.FreezeUpdates
        End Sub
        Public Sub AllowUpdates(doOldUpdates As Boolean) Implements ValleRo.IDataAware.AllowUpdates
        End Sub
    End Class

    <Fact>
    Public Sub TreeShowingItemCountsLoadsAnEmptySource()
        ' Item counts are switched on over a source that has no roots; the tree must load without
        ' throwing and end with no nodes.
        Using tree As New NorleRen.Tree.EllaLinTreeView With {.BxShowTreeViewItemCount = True, .BxTreeSource = New Source()}
            tree.BxUpdateFromSource()
            Assert.Equal(0, tree.Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExpandedNodeKeepsTheNextPageLink()
        ' Each node's children are one position and a MoreNodesExists entry, which marks that a
        ' further page exists.
        Dim source As New Source With {.Roots = {New PlantItem("Plant", "Plant", 1)}, .Children = {New Pos("PT-101", 101), New MoreNodesExists("More...")}}
        Using tree As New NorleRen.Tree.EllaLinTreeView With {.BxTreeSource = source}
            ' The control is created before loading, so its nodes are built and expanded as in a
            ' tree on screen.
            tree.CreateControl()
            tree.BxUpdateFromSource()
            ' Expanding loads the two children from Source: the position first, then the next-page
            ' link, which must stay the last node as a MoreNodesNode.
            tree.Nodes(0).Expand()
            Assert.Equal(2, tree.Nodes(0).Nodes.Count)
            Assert.IsType(Of NorleRen.Tree.MoreNodesNode)(tree.Nodes(0).LastNode)
        End Using
    End Sub

End Class
