Imports QualeRia
Imports TalbedexLang

''' <summary>
''' Dialog that maintains users and user groups: the users with their groups, and the groups with
''' their users, in two trees. The selected user or group is shown in its data view and edited
''' through the edit bar; New and Delete add and remove users and groups.
''' </summary>
Public Class frmUsers
    Inherits System.Windows.Forms.Form
    Implements NorleRen.Tree.ITreeHandler

    ''' <summary>
    ''' True between BxEditActivated and BxEditEnded; selection is ignored while it is set.
    ''' </summary>
    Private _bEdit As Boolean = False
    ''' <summary>
    ''' Each view is created on the first selection of its type and then reused.
    ''' </summary>
    Private userDataView As QualeRia.DataForm.UserView
    ''' <summary>
    ''' Both views stay in panContainer once created. ObjectSelected brings the one for the current
    ''' object to the front and does not remove the other.
    ''' </summary>
    Private userGroupDataView As QualeRia.DataForm.UserGroupView

    ''' <summary>
    ''' The form registers itself as the handler of both trees, so selections in either tree arrive
    ''' at ObjectSelected.
    ''' </summary>
    Public Sub New(ByVal ilsObjects As System.Windows.Forms.ImageList, ByVal options As VeltaRia.TOptions)
        MyBase.New()
        InitializeComponent()

        Me.Text = LangMan.GetFormText("frmUsers", "frmUsers", "Users")
        tabUsers.Text = LangMan.GetFormText("frmUsers", "tabUsers", "Users")
        tabGroups.Text = LangMan.GetFormText("frmUsers", "tabGroups", "User Groups")
        butNewUser.Text = LangMan.GetFormText("frmUsers", "butNewUser", "New User...")
        butNewGroup.Text = LangMan.GetFormText("frmUsers", "butNewGroup", "New Group...")
        butDelete.Text = LangMan.GetButtonText("butDelete", "Delete")
        butClose.Text = LangMan.GetButtonText("butClose", "Close")

        UserTreeView1.Session = Talbedex.Session
        UserGroupTreeView1.Session = Talbedex.Session
        ' Both trees get the same image list and handler and are filled from their source once
        ' here. Later reloads go through RefreshTrees.
        For Each tree As NorleRen.Tree.EllaLinTreeView In New NorleRen.Tree.EllaLinTreeView() {treeUsers, treeGroups}
            tree.ImageList = ilsObjects
            tree.BxTreeHandler = Me
            tree.BxUpdateFromSource()
        Next
        ' Only the users tree gets a first selection here. The groups tree gets one in
        ' TabControl1_SelectedIndexChanged. If the users tree is empty, nothing is selected and no
        ' view is shown.
        SelectFirstNode(treeUsers)
    End Sub

    Private ReadOnly Property ActiveTree() As NorleRen.Tree.EllaLinTreeView
        Get
            ' Any tab other than tabGroups maps to the users tree, so Delete and tab switching act
            ' on treeUsers by default.
            If TabControl1.SelectedTab Is tabGroups Then
                Return treeGroups
            End If
            Return treeUsers
        End Get
    End Property

    Private Sub SelectFirstNode(ByVal tree As NorleRen.Tree.EllaLinTreeView)
        ' An existing selection is kept, so returning to a tab keeps the node chosen before. An
        ' empty tree is left with no selection.
        If tree.SelectedNode Is Nothing AndAlso tree.Nodes.Count > 0 Then
            tree.SelectedNode = tree.Nodes(0)
        End If
    End Sub

#Region "Tree handling"

    ''' <summary>
    ''' Double-click and focus changes need no action in this dialog. The empty bodies only satisfy
    ''' ITreeHandler.
    ''' </summary>
    Public Sub ObjectDoubleClick(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectDoubleClick
    End Sub

    Public Sub ObjectGotFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectGotFocus
    End Sub

    Public Sub ObjectLostFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectLostFocus
    End Sub

    Public Sub ObjectSelected(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectSelected
        ' While an edit is open, a new selection must not replace the object on the edit bar. A
        ' Nothing node is ignored the same way.
        If _bEdit OrElse carrierNode Is Nothing Then
            Return
        End If
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.User Then
                If userDataView Is Nothing Then
                    userDataView = New QualeRia.DataForm.UserView()
                    ' ShowView runs only when a view is created. Later selections only reload its
                    ' data and bring it to the front.
                    ShowView(userDataView)
                End If
                userDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                userDataView.BringToFront()
                EditButtonBar1.BxEditableObject = userDataView
            ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.UserGroup Then
                If userGroupDataView Is Nothing Then
                    userGroupDataView = New QualeRia.DataForm.UserGroupView()
                    ShowView(userGroupDataView)
                End If
                userGroupDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                userGroupDataView.BringToFront()
                EditButtonBar1.BxEditableObject = userGroupDataView
            Else
                ' An object of any other type leaves the last view visible but takes it off the
                ' edit bar, so it cannot be edited.
                EditButtonBar1.BxEditableObject = Nothing
            End If
        Catch ex As ValleRo.BxErrorMessageException
            MessageBox.Show(ex.Message, ex.Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' If loading fails, the edit bar is cleared so the partly loaded view cannot be
            ' edited.
            EditButtonBar1.BxEditableObject = Nothing
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each view fills panContainer, so the views overlap and the BringToFront calls in
    ''' ObjectSelected decide which one is seen.
    ''' </summary>
    Private Sub ShowView(ByVal view As RenmeNia.DtViewBase)
        view.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices()
        view.Parent = panContainer
        view.Dock = DockStyle.Fill
        view.Show()
    End Sub

    Private Sub RefreshTrees()
        treeUsers.BxUpdateFromSource(True)
        treeGroups.BxUpdateFromSource(True)
    End Sub

#End Region

#Region "Edit, new and delete"

    Private Sub EditButtonBar1_BxEditActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditActivated
        _bEdit = True
        SetButtonState()
    End Sub

    Private Sub EditButtonBar1_BxEditEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditEnded
        _bEdit = False
        SetButtonState()
        ' Group memberships change both trees.
        RefreshTrees()
    End Sub

    Private Sub SetButtonState()
        ' Everything that could change the selection or close the dialog is disabled during an
        ' edit. The edit bar stays usable so the edit can be ended.
        TabControl1.Enabled = Not _bEdit
        butNewUser.Enabled = Not _bEdit
        butNewGroup.Enabled = Not _bEdit
        butDelete.Enabled = Not _bEdit
        butClose.Enabled = Not _bEdit
    End Sub

    Private Sub AddNew(ByVal view As RenmeNia.DtViewBase)
        Dim frmAdd As QualeRia.DataForm.frmAddNew = Nothing
        Try
            ' The view passed in is used only by this dialog and is disposed afterwards. It is
            ' separate from the views kept in the fields. An ApplicationException is swallowed,
            ' and the trees are reloaded whether or not anything was added.
            frmAdd = New QualeRia.DataForm.frmAddNew(view)
            frmAdd.ShowDialog(Me)
        Catch ex As ApplicationException
        Finally
            RefreshTrees()
            view.Dispose()
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try
    End Sub

    Private Sub butNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNewUser.Click
        AddNew(New QualeRia.DataForm.UserView())
    End Sub

    Private Sub butNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNewGroup.Click
        AddNew(New QualeRia.DataForm.UserGroupView())
    End Sub

    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        ' Delete acts on the selected node of the tree on the visible tab.
        Dim node As NorleRen.Tree.CarrierNode = CType(ActiveTree.SelectedNode, NorleRen.Tree.CarrierNode)
        If node Is Nothing Then
            Return
        End If
        ' Deletion goes through the cached data view, which holds the object last loaded by
        ' ObjectSelected. If no view of that type exists yet, nothing is deleted, but the trees
        ' are still refreshed.
        If TypeOf node.RenleRo Is ValleRo.RenleRo.User AndAlso userDataView IsNot Nothing Then
            userDataView.Delete()
        ElseIf TypeOf node.RenleRo Is ValleRo.RenleRo.UserGroup AndAlso userGroupDataView IsNot Nothing Then
            userGroupDataView.Delete()
        End If
        RefreshTrees()
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The data view and edit bar are reloaded from the new tab's selected node, so they match
        ' the tree now shown.
        SelectFirstNode(ActiveTree)
        If ActiveTree.SelectedNode IsNot Nothing Then
            ObjectSelected(CType(ActiveTree.SelectedNode, NorleRen.Tree.CarrierNode))
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' An open edit cannot be lost by closing the dialog.
        If EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            e.Cancel = True
            Beep()
        End If
        MyBase.OnClosing(e)
    End Sub

#End Region

End Class
