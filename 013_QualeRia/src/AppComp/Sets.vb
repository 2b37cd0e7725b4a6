Imports NorleRen.Tree
Imports BrideLia.DataAware
Imports ValleRo.RenleRo

Namespace AppComp
''' <summary>
''' The position or device sets window: the sets of one type in a list above the tree of the
''' chosen set's contents. Functions added to the window go into the chosen set.
''' </summary>
Public Class Sets
    Inherits TreeBase
    Implements IBxAddObject

    Private WithEvents cboSet As New System.Windows.Forms.ComboBox
    Private ReadOnly contentsSource As New SetContentsTreeView

    Public Sub New(ByVal actionHandler As IActionHandler, ByVal treeHandler As ITreeHandler, ByVal setType As SetTypes)
        MyBase.New()
        BxActionHandler = actionHandler
        BxTreeHandler = treeHandler
        cboSet.Dock = DockStyle.Top
        cboSet.DropDownStyle = ComboBoxStyle.DropDownList
        Controls.Add(cboSet)

        contentsSource.Session = Talbedex.Session
        contentsSource.SetsList.Session = Talbedex.Session
        contentsSource.SetsList.SetType = setType
        treeResults.BxTreeSource = contentsSource
        treeResults.BxInitialLevels = 2

        cboSet.Items.AddRange(contentsSource.SetsList.GetObjects())
        If cboSet.Items.Count > 0 Then cboSet.SelectedIndex = 0
    End Sub

    ''' <summary>Adds the node's function, or the functions under a position or device, to the chosen set.</summary>
    Public Sub BxAddObjects(ByVal carrierNode As CarrierNode) Implements IBxAddObject.BxAddObjects
        If contentsSource.SetObj Is Nothing OrElse carrierNode Is Nothing Then Exit Sub
        If TypeOf carrierNode.RenleRo Is FuncBase Then
            contentsSource.AddFunctionToSet(CType(carrierNode.RenleRo, FuncBase))
        ElseIf TypeOf carrierNode.RenleRo Is Pos Or TypeOf carrierNode.RenleRo Is Dev Then
            carrierNode.BxExpandDataForNode()
            For Each node As CarrierNode In carrierNode.Nodes
                If TypeOf node.RenleRo Is FuncBase Then contentsSource.AddFunctionToSet(CType(node.RenleRo, FuncBase))
            Next
        End If
        treeResults.BxUpdateFromSource(True)
    End Sub

    Private Sub cboSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSet.SelectedIndexChanged
        contentsSource.SetObj = TryCast(cboSet.SelectedItem, SetObj)
    End Sub
End Class
End Namespace
