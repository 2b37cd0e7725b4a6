Imports NorleRen.Tree
Imports BrideLia.DataAware
Imports ValleRo.RenleRo
Imports TalbedexLang.LangMan

Namespace AppComp
''' <summary>
''' The position query panel of the main window: the position queries in a list above the tree of
''' the positions that the chosen query returns, narrowed to a plant node when one is chosen.
''' </summary>
Public Class PosQuery
    Inherits TreeBase

    Private WithEvents cboQuery As New System.Windows.Forms.ComboBox
    Private WithEvents butPlant As New System.Windows.Forms.Button
    Private ReadOnly resultSource As New PosQueryResultTreeView
    Private plantLevelCount As Integer = 2

    Public Sub New()
        MyBase.New()
        butPlant.Dock = DockStyle.Top
        butPlant.Text = GetuniversalText("PlantCriteria", "Plant...")
        cboQuery.Dock = DockStyle.Top
        cboQuery.DropDownStyle = ComboBoxStyle.DropDownList
        Controls.Add(butPlant)
        Controls.Add(cboQuery)

        ' Without a session (as in the designer) the panel stays empty.
        If Talbedex.Session Is Nothing Then Exit Sub

        resultSource.Session = Talbedex.Session
        treeResults.BxTreeSource = resultSource
        treeResults.BxInitialLevels = 2
        SetPlantLevelCount(Talbedex.Session.AppSettings.GeneralSettings.PlantLevelNumber)

        cboQuery.Items.AddRange(resultSource.PosQueryList.GetObjects())
        Dim defaultQuery As QueryBase = resultSource.PosQueryList.GetDefaultQuery()
        For Each item As QueryBase In cboQuery.Items
            If item.Equals(defaultQuery) Then cboQuery.SelectedItem = item
        Next
    End Sub

    Public Function SelectedNode() As CarrierNode
        Return treeResults.BxSelectedCarrierNode
    End Function

    ''' <summary>Enables or disables the query and plant choices (the user interface edit lock).</summary>
    Public Sub ControlEnabled(ByVal enabled As Boolean)
        cboQuery.Enabled = enabled
        butPlant.Enabled = enabled
    End Sub

    ''' <summary>The number of plant levels opened when a plant node is chosen.</summary>
    Public Sub SetPlantLevelCount(ByVal count As Integer)
        If count > 0 Then plantLevelCount = count
    End Sub

    ''' <summary>Asks the date range of the "due within" query and runs it again.</summary>
    Public Sub DoDueWithin()
        Dim query As ElreTix.Position.QueryDueWithin = TryCast(resultSource.Query, ElreTix.Position.QueryDueWithin)
        If query Is Nothing Then Exit Sub
        Dim dlg As New DataForm.frmQueryDueWithin
        dlg.FromDate = query.FromDate
        dlg.ToDate = query.ToDate
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            query.FromDate = dlg.FromDate
            query.ToDate = dlg.ToDate
            resultSource.Query(True) = query
        End If
        dlg.Dispose()
    End Sub

    Private Sub cboQuery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboQuery.SelectedIndexChanged
        resultSource.Query = TryCast(cboQuery.SelectedItem, QueryBase)
    End Sub

    Private Sub butPlant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPlant.Click
        Dim dlg As New frmPlantSelect(ImageList, resultSource.PlantCriteria, True)
        dlg.treePlantStruct.BxInitialLevels = plantLevelCount
        dlg.treePlantStruct.BxUpdateFromSource()
        dlg.ShowDialog(Me)
        If dlg.ok Then resultSource.PlantCriteria = dlg.BxSelectedPlantItem
        dlg.Dispose()
    End Sub
End Class
End Namespace
