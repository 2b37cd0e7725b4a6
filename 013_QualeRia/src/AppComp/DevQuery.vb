Imports NorleRen.Tree
Imports BrideLia.DataAware
Imports ValleRo.RenleRo

Namespace AppComp
''' <summary>
''' The device query window: the device queries in a list above the tree of the devices that the
''' chosen query returns.
''' </summary>
Public Class DevQuery
    Inherits TreeBase

    Private WithEvents cboQuery As New System.Windows.Forms.ComboBox
    Private ReadOnly resultSource As New DevQueryResultTreeView

    Public Sub New()
        MyBase.New()
        cboQuery.Dock = DockStyle.Top
        cboQuery.DropDownStyle = ComboBoxStyle.DropDownList
        Controls.Add(cboQuery)

        ' Without a session (as in the designer) the window stays empty.
        If Talbedex.Session Is Nothing Then Exit Sub

        resultSource.Session = Talbedex.Session
        treeResults.BxTreeSource = resultSource
        treeResults.BxInitialLevels = 2

        cboQuery.Items.AddRange(resultSource.DevQueryList.GetObjects())
        Dim defaultQuery As QueryBase = resultSource.DevQueryList.GetDefaultQuery()
        For Each item As QueryBase In cboQuery.Items
            If item.Equals(defaultQuery) Then cboQuery.SelectedItem = item
        Next
    End Sub

    Public Function SelectedNode() As CarrierNode
        Return treeResults.BxSelectedCarrierNode
    End Function

    ''' <summary>Asks the date range of the "due within" query and runs it again.</summary>
    Public Sub DoDueWithin()
        Dim query As ElreTix.Device.QueryDevDueWithin = TryCast(resultSource.Query, ElreTix.Device.QueryDevDueWithin)
        If query Is Nothing Then Exit Sub
        Dim dlg As New DataForm.frmQueryDueWithin
        dlg.FromDate = query.FromDate
        dlg.ToDate = query.ToDate
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            query.FromDate = dlg.FromDate
            query.ToDate = dlg.ToDate
            resultSource.Query = query
        End If
        dlg.Dispose()
    End Sub

    Private Sub cboQuery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboQuery.SelectedIndexChanged
        resultSource.Query = TryCast(cboQuery.SelectedItem, QueryBase)
    End Sub

    ''' <summary>A device dragged here from under its position is taken out of that position.</summary>
    Protected Overrides Sub treeResults_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim dragged As CarrierNode = DirectCast(e.Data.GetData(GetType(CarrierNode)), CarrierNode)
        If TypeOf dragged.RenleRo Is Dev AndAlso TypeOf dragged.Parent Is CarrierNode AndAlso TypeOf CType(dragged.Parent, CarrierNode).RenleRo Is Pos Then
            Talbedex.UnLink(CType(CType(dragged.Parent, CarrierNode).RenleRo, Pos), CType(dragged.RenleRo, Dev))
            TestUpdateMode()
        Else
            MyBase.treeResults_DragDrop(sender, e)
        End If
    End Sub
End Class
End Namespace
