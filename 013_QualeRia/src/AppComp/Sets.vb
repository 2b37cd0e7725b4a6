Imports NorleRen.Tree
Imports BrideLia.DataAware
Imports ValleRo.RenleRo
Imports TalbedexLang.LangMan

Namespace AppComp
''' <summary>
''' The position or device sets window: the sets of one type in a list above the tree of the
''' chosen set's contents. Functions added to the window go into the chosen set.
''' </summary>
Public Class Sets
    Inherits TreeBase
    Implements IBxAddObject

    Private WithEvents cboSet As New System.Windows.Forms.ComboBox
    Private WithEvents butNewSet As New System.Windows.Forms.Button
    Private ReadOnly contentsSource As New SetContentsTreeView

    Public Sub New(ByVal actionHandler As IActionHandler, ByVal treeHandler As ITreeHandler, ByVal setType As SetTypes)
        MyBase.New()
        BxActionHandler = actionHandler
        BxTreeHandler = treeHandler
        butNewSet.Dock = DockStyle.Top
        butNewSet.Text = GetButtonText("butNewSet", "New set...")
        cboSet.Dock = DockStyle.Top
        cboSet.DropDownStyle = ComboBoxStyle.DropDownList
        Controls.Add(butNewSet)
        Controls.Add(cboSet)

        contentsSource.Session = Talbedex.Session
        contentsSource.SetsList.Session = Talbedex.Session
        contentsSource.SetsList.SetType = setType
        treeResults.BxTreeSource = contentsSource
        treeResults.BxInitialLevels = 2

        ' Without a session (as in the designer) the list stays empty.
        If Talbedex.Session Is Nothing Then Exit Sub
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

    ''' <summary>A new set of the window's type is made in the set view's add-new mode and chosen.</summary>
    Private Sub butNewSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNewSet.Click
        Dim view As New DataForm.SetView
        view.SetType = contentsSource.SetsList.SetType
        Dim frmAdd As New DataForm.frmAddNew(view)
        If frmAdd.ShowDialog(Me) = DialogResult.OK Then
            cboSet.Items.Add(view.BxSetObj)
            cboSet.SelectedItem = view.BxSetObj
        End If
        frmAdd.Dispose()
        view.Dispose()
    End Sub

    ''' <summary>What is dropped on the window is added to the chosen set.</summary>
    Protected Overrides Sub treeResults_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        BxAddObjects(DirectCast(e.Data.GetData(GetType(CarrierNode)), CarrierNode))
    End Sub

    ''' <summary>
    ''' Delete takes a position, device or function out of the chosen set, or deletes the set
    ''' itself; the objects stay in the database. Other objects are deleted as in any tree.
    ''' </summary>
    Protected Overrides Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim obj As Base = treeResults.BxSelectedObject
        If Not (TypeOf obj Is SetObj Or TypeOf obj Is Pos Or TypeOf obj Is Dev Or TypeOf obj Is FuncBase) Then
            MyBase.mnuDelete_Click(sender, e)
        ElseIf MessageBox.Show(GetDialogText("sure_delete_item", "Are you sure you want to delete item '%1'? ", obj.ToString), GetuniversalText("delete_item", "Delete item"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
            If TypeOf obj Is SetObj Then
                contentsSource.DeleteSet()
                cboSet.Items.Remove(obj)
            Else
                contentsSource.RemoveItemFromSet(obj)
            End If
            treeResults.BxUpdateFromSource(True)
        End If
    End Sub

    ''' <summary>Taking an object out of a set needs the right to change sets, not to delete the object.</summary>
    Protected Overrides Sub BxOnContextMenuPopUp()
        If TypeOf treeResults.BxSelectedObject Is Pos Or TypeOf treeResults.BxSelectedObject Is Dev Or TypeOf treeResults.BxSelectedObject Is FuncBase Then
            mnuDelete.Enabled = Talbedex.Session.ActionAllowed(-8000)
        End If
    End Sub
End Class
End Namespace
