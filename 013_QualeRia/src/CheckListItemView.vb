' Editing control for one checklist item. It reports its ID and description as a CheckListItem,
' and enables its toolbar only while the item is being created or edited. Move and delete clicks
' are raised as events with the control itself as sender. The description box grows with its line
' count, and the control's height follows the box.
Option Explicit On

Imports RenmeNia
Imports AlmeTor

Partial Public Class CheckListItemView
    Inherits DtViewBase

    Public Event MoveItemEvent As CheckListView.MoveGroupEventHandler
    Public Event DeleteItemEvent As CheckListGroupView.DeleteItemEventHandler

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        butDeleteCheckItem.Text = TalbedexLang.LangMan.GetuniversalText("DeleteCheckItem", "Delete Check Item")
        butMoveDown.Text = TalbedexLang.LangMan.GetuniversalText("MoveDown", "Move Down")
        butMoveUp.Text = TalbedexLang.LangMan.GetuniversalText("MoveUp", "Move Up")

    End Sub

    Private Sub butMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butMoveDown.Click
        Dim EA As New MoveEventArgs()
        ' Both move buttons raise the same event, and only this flag tells the handler which
        ' direction was chosen.
        EA.MoveDown = True
        RaiseEvent MoveItemEvent(Me, EA)
    End Sub

    Private Sub butMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butMoveUp.Click
        Dim EA As New MoveEventArgs()
        EA.MoveDown = False
        RaiseEvent MoveItemEvent(Me, EA)
    End Sub

    Private Sub butDeleteCheckItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDeleteCheckItem.Click
        ' Forwards the click's own EventArgs unchanged.
        RaiseEvent DeleteItemEvent(Me, e)
    End Sub

    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        toolbarGroup.Enabled = True
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        toolbarGroup.Enabled = True
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        toolbarGroup.Enabled = False
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        toolbarGroup.Enabled = False
    End Sub

    Public Function GetCheckListItem(ByVal index As Integer) As ValtaRa.CheckListItem
        ' The position comes from the caller, because this view does not track its own place in
        ' the list.
        Dim result As New ValtaRa.CheckListItem()
        result.ID = txtID.Text
        result.Description = txtDescription.Text
        result.Index = index
        Return result
    End Function

    Public Sub UpdateDescriptionHeight()

        Dim lineCount As Integer = txtDescription.Lines.Length

        ' Each line counts as 15 pixels, capped at 10 lines: 3 lines give 45, 25 lines give 150,
        ' and empty text gives 0.
        txtDescription.Height = Math.Min(lineCount, 10) * 15

    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged

        UpdateDescriptionHeight()

    End Sub

    Private Sub txtDescription_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.SizeChanged

        ' This runs after the description box is resized and leaves a fixed 40-pixel margin around
        ' it, so 45 becomes 85.
        Me.Height = txtDescription.Height + 40

    End Sub

    Private Sub CheckListItemView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Recomputes the description height from the same text, so the resize chain ends here.
        UpdateDescriptionHeight()
    End Sub

End Class
