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
End Class
End Namespace
