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
            Assert.Throws(Of FenlaTec.BxObjectExistsExeption)(Function() list.BxAddObject(pos))
            Assert.Equal(1, list.Items.Count)
            Assert.Equal("PT-101", list.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub CarrierNodeWalkHandsOnEachMatchAndDoesNotGoBelowIt()
        Dim plant As New NorleRen.Tree.CarrierNode(New PlantItem("Plant", "Plant", 1))
        Dim pos1 As New NorleRen.Tree.CarrierNode(New Pos("PT-101", 101))
        Dim pos2 As New NorleRen.Tree.CarrierNode(New Pos("PT-102", 102))
        pos1.Nodes.Add(New NorleRen.Tree.CarrierNode(New Dev("D-1", 1)))
        pos2.Nodes.Add(New NorleRen.Tree.CarrierNode(New Dev("D-2", 2)))
        plant.Nodes.Add(pos1)
        plant.Nodes.Add(pos2)

        Dim found As New List(Of String)
        plant.BxHandleNodesByDelegate(GetType(Dev), Sub(obj) found.Add(obj.ToString()))
        Assert.Equal({"D-1", "D-2"}, found)

        found.Clear()
        plant.BxHandleNodesByDelegate(GetType(Pos), Sub(obj) found.Add(obj.ToString()))
        Assert.Equal({"PT-101", "PT-102"}, found)
    End Sub

End Class
