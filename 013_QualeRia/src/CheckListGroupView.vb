' A Windows Forms control for one checklist group, made of a name label, a toolbar and a layout
' panel of item views. Setting CheckListItems rebuilds the panel with editable CheckListItemView
' children, whose move and delete events this control handles itself. Setting ResultCheckListItems
' rebuilds it with ResultCheckListItemView children and hides the toolbar buttons. Moving or
' deleting the whole group is not done here; it is raised as an event for the owner. Edit-state
' calls are passed on to each child item view, and GetCheckListGroupWithItems reads the group back
' in panel order.
Imports FenlaTec
Imports PriroVio

Public Class CheckListGroupView
    Inherits RenmeNia.DtViewBase
    Implements IWizardCtrl

#Region "Events"
    ''' <summary>
    ''' Uses CheckListView's delegate types, so the owner that subscribes decides where the group
    ''' moves to or whether it is removed.
    ''' </summary>
    Public Event MoveGroupEvent As CheckListView.MoveGroupEventHandler
    Public Event DeleteGroupEvent As CheckListView.DeleteGroupEventHandler

    ''' <summary>
    ''' Signature of the handler attached to each item view's DeleteItemEvent in AddCheckItem.
    ''' </summary>
    Public Delegate Sub DeleteItemEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Variable Declarations"
    ''' <summary>
    ''' Backing field for CheckListItems; it is only assigned through the property setter, which
    ''' also rebuilds the panel.
    ''' </summary>
    Private _checkListItems As List(Of ValtaRa.CheckListItem)
    Private _resultCheckListItems As List(Of ValtaRa.ResultCheckListItem)
#End Region

    Public Sub New()
        InitializeComponent()

        ' Each caption comes from the language manager, with the second argument as the English
        ' fallback text.
        Me.butDeleteGroup.Text = TalbedexLang.LangMan.GetuniversalText("DeleteGroup", "Delete Group")
        Me.butAddCheckItem.Text = TalbedexLang.LangMan.GetuniversalText("AddCheckItem", "Add Check Item")
        Me.butMoveDown.Text = TalbedexLang.LangMan.GetuniversalText("MoveDown", "Move Down")
        Me.butMoveUp.Text = TalbedexLang.LangMan.GetuniversalText("MoveUp", "Move Up")

    End Sub

#Region "UIHandlers"

    Private Sub butMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMoveDown.Click
        'Raise Event with MoveDown = true
        Dim args As New MoveEventArgs
        ' True asks the owner to move this group one place later; the button below sends False for
        ' one place earlier.
        args.MoveDown = True

        RaiseEvent MoveGroupEvent(Me, args)
    End Sub

    Private Sub butMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMoveUp.Click
        'Raise Event with MoveDown = false
        Dim args As New MoveEventArgs
        args.MoveDown = False

        RaiseEvent MoveGroupEvent(Me, args)
    End Sub

    Private Sub butAddCheckItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddCheckItem.Click

        'Call internal method
        AddCheckItem(True, Nothing)
    End Sub

    ''' <summary>
    ''' With createNew True the passed item is ignored and a blank view is started in new mode. With
    ''' False the ID and description are copied in when the item is not Nothing. In every case the
    ''' move and delete handlers are attached and the view is added at the end of the panel.
    ''' </summary>
    Public Sub AddCheckItem(ByVal createNew As Boolean, ByVal checkListItem As ValtaRa.CheckListItem)
        Dim checkListItemView As New CheckListItemView
        ' Matches the Width - 10 that ResizeGroupControls later applies to every child.
        checkListItemView.Width = Me.Width - 10
        If createNew = True Then
            checkListItemView.CreateNew()
        Else
            If checkListItem IsNot Nothing Then
                checkListItemView.txtID.Text = checkListItem.ID
                checkListItemView.txtDescription.Text = checkListItem.Description
                ' Called after the description is set so the view's height fits the copied text.
                checkListItemView.UpdateDescriptionHeight()
            End If
        End If

        'Add Handlers for events in checklistitemLayoutPanel
        AddHandler checkListItemView.MoveItemEvent, New CheckListView.MoveGroupEventHandler(AddressOf Me.MoveCheckListItems)
        ' Item moves reuse the group move delegate type, so MoveCheckListItems below can take
        ' MoveEventArgs straight from the item view.
        AddHandler checkListItemView.DeleteItemEvent, New CheckListGroupView.DeleteItemEventHandler(AddressOf Me.DeleteCheckListItem)

        'Add to Layout Control
        Me.CheckListItemLayoutPanel.Controls.Add(checkListItemView)
    End Sub

    ''' <summary>
    ''' Adds one result row for the result mode; no move or delete handlers are attached, so result
    ''' rows cannot be reordered or removed from here.
    ''' </summary>
    Public Sub AddResultCheckItem(ByVal resultCheckListItem As ValtaRa.ResultCheckListItem)
        'Create New Control
        Dim resultCheckListItemView As New ResultCheckListItemView
        resultCheckListItemView.Width = Me.Width - 8
        'Initialize the control with data from the existing CheckListItem
        If resultCheckListItem IsNot Nothing Then
            resultCheckListItemView.txtID.Text = resultCheckListItem.ID
            resultCheckListItemView.txtDescription.Text = resultCheckListItem.Description
            resultCheckListItemView.txtResultNote.Text = resultCheckListItem.Note
            resultCheckListItemView.ResultStatus = resultCheckListItem.Status

            ' Called after ID, description, note and status are all set, so the height is worked
            ' out from the final content.
            resultCheckListItemView.UpdateControlHeight()
        End If

        'Add to Layout Control
        Me.CheckListItemLayoutPanel.Controls.Add(resultCheckListItemView)
    End Sub

    Private Sub butDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeleteGroup.Click
        'Raise Event
        RaiseEvent DeleteGroupEvent(Me, e)
    End Sub

    ''' <summary>
    ''' Moves the sending item view one slot by child index. Example: with four items, a view at
    ''' index 2 that asks to move down is given index 3; a view at index 0 that asks to move up
    ''' stays where it is.
    ''' </summary>
    Public Sub MoveCheckListItems(ByVal sender As Object, ByVal e As MoveEventArgs)
        Dim intChildIndex As Integer

        'GetTheChildIndex of the sender item
        intChildIndex = Me.CheckListItemLayoutPanel.Controls.GetChildIndex(sender)
        If e.MoveDown = True Then
            intChildIndex += 1
            Me.CheckListItemLayoutPanel.Controls.SetChildIndex(sender, intChildIndex)
        Else
            ' Guards the first item so it is never passed index -1, which SetChildIndex treats as
            ' a move to the end of the collection.
            If intChildIndex > 0 Then
                intChildIndex -= 1
                Me.CheckListItemLayoutPanel.Controls.SetChildIndex(sender, intChildIndex)
            End If
        End If
    End Sub
#End Region

#Region "Public Properties and methods"
    ''' <summary>
    ''' Hidden from designer serialization so the form designer does not write the list into
    ''' generated code; the setter rebuilds the panel.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CheckListItems() As List(Of ValtaRa.CheckListItem)
        Get
            Return _checkListItems
        End Get
        Set(ByVal value As List(Of ValtaRa.CheckListItem))
            _checkListItems = value
            Me.UpdateUIWithCheckListGroups()
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ResultCheckListItems() As List(Of ValtaRa.ResultCheckListItem)
        Get
            Return _resultCheckListItems
        End Get
        Set(ByVal value As List(Of ValtaRa.ResultCheckListItem))
            _resultCheckListItems = value
            Me.UpdateUIWithResultCheckListGroups()
        End Set
    End Property
    ''' <summary>
    ''' The name comes from the label text and the index from the caller. Each item gets its own
    ''' index from its current position in the panel, so items reordered with the move buttons are
    ''' saved in their new order.
    ''' </summary>
    Public Function GetCheckListGroupWithItems(ByVal index As Integer) As ValtaRa.CheckListGroup
        Dim checkListGroup As New ValtaRa.CheckListGroup
        checkListGroup.Name = Me.lblGroup.Text
        checkListGroup.Index = index
        checkListGroup.CheckListItems = New List(Of ValtaRa.CheckListItem)
        For Each checkItemView As CheckListItemView In CheckListItemLayoutPanel.Controls
            checkListGroup.CheckListItems.Add(checkItemView.GetCheckListItem(Me.CheckListItemLayoutPanel.Controls.IndexOf(checkItemView)))
        Next

        Return checkListGroup
    End Function

    ''' <summary>
    ''' The old views are copied to an array first so they can be disposed after Clear, without
    ''' changing the collection while it is looped over. For an empty panel the bound is Count - 1 =
    ''' -1, which gives an empty array.
    ''' </summary>
    Private Sub UpdateUIWithCheckListGroups()
        'First delete all existing item controls
        Dim oldItemViews(Me.CheckListItemLayoutPanel.Controls.Count - 1) As Control
        Me.CheckListItemLayoutPanel.Controls.CopyTo(oldItemViews, 0)
        Me.CheckListItemLayoutPanel.Controls.Clear()
        For Each oldItemView As Control In oldItemViews
            oldItemView.Dispose()
        Next


        ' A list of Nothing leaves the panel empty after the clear above.
        If Me.CheckListItems IsNot Nothing Then
            'Loop through each item
            For Each checkListItem As ValtaRa.CheckListItem In CheckListItems
                'Call AddCheckItem with create flag set to false
                AddCheckItem(False, checkListItem)
            Next
        End If

    End Sub

    Private Sub UpdateUIWithResultCheckListGroups()
        'First delete all existing item controls
        Dim oldItemViews(Me.CheckListItemLayoutPanel.Controls.Count - 1) As Control
        Me.CheckListItemLayoutPanel.Controls.CopyTo(oldItemViews, 0)
        Me.CheckListItemLayoutPanel.Controls.Clear()
        For Each oldItemView As Control In oldItemViews
            oldItemView.Dispose()
        Next

        'Hide Groups Toolbar buttons
        Me.toolbarGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The result view only shows recorded results, so the group-editing buttons are hidden.
        Me.butDeleteGroup.Visible = False
        Me.butAddCheckItem.Visible = False
        Me.butMoveUp.Visible = False
        Me.butMoveDown.Visible = False

        If Me.ResultCheckListItems IsNot Nothing Then
            'Loop through each result item
            For Each resultCheckListItem As ValtaRa.ResultCheckListItem In ResultCheckListItems
                AddResultCheckItem(resultCheckListItem)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Handler for an item view's delete request; it finds the view's index, removes it from the
    ''' panel, then disposes it.
    ''' </summary>
    Public Sub DeleteCheckListItem(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intChildIndex As Integer

        'Get the child index of the sender 
        intChildIndex = Me.CheckListItemLayoutPanel.Controls.GetChildIndex(sender)
        Me.CheckListItemLayoutPanel.Controls.RemoveAt(intChildIndex)
        DirectCast(sender, Control).Dispose()
    End Sub

    ''' <summary>
    ''' Each of these overrides calls the base first and then passes the same call to every item
    ''' view. CreateNew and BeginEdit enable the toolbar, while CancelEdit and EndEdit disable it,
    ''' so add, move and delete only work while editing.
    ''' </summary>
    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        Me.toolbarGroup.Enabled = True
        For Each checkListItemView As CheckListItemView In Me.CheckListItemLayoutPanel.Controls
            checkListItemView.CreateNew()
        Next
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.toolbarGroup.Enabled = True
        For Each checkListItemView As CheckListItemView In Me.CheckListItemLayoutPanel.Controls
            checkListItemView.BeginEdit()
        Next
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        Me.toolbarGroup.Enabled = False
        For Each checkListItemView As CheckListItemView In Me.CheckListItemLayoutPanel.Controls
            checkListItemView.CancelEdit()
        Next
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        Me.toolbarGroup.Enabled = False
        For Each checkListItemView As CheckListItemView In Me.CheckListItemLayoutPanel.Controls
            checkListItemView.EndEdit()
        Next
    End Sub

    Public Sub lblGroup_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblGroup.DoubleClick
        Dim inputString As String = Nothing

        Dim message As String = TalbedexLang.LangMan.GetDialogText("CheckListGroupNamePromt", "Enter Check List Group Name (max 50 characters are allowed):")
        Dim title As String = TalbedexLang.LangMan.GetDialogText("CheckListGroupNameTitle", "Check List")

        inputString = InputBox(message, title, Me.lblGroup.Text)

        'Check the size and if more that 50 characters then truncate to 50 characters
        If inputString <> Nothing AndAlso inputString.Length > 50 Then
            inputString = inputString.Substring(0, 50)
        End If

        ' An empty result keeps the current group name instead of blanking the label.
        If inputString <> Nothing AndAlso inputString.Length > 0 Then
            lblGroup.Text = inputString
        End If

    End Sub
#End Region

    Private Sub CheckListGroupLayoutPanel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.ResizeGroupControls()
    End Sub

    ''' <summary>
    ''' Setting both the minimum and the maximum width to Width - 10 fixes each child's width while
    ''' its height can grow from 25. Example: at a group width of 400 every child is exactly 390
    ''' wide. SuspendLayout and ResumeLayout group the size changes into one layout pass.
    ''' </summary>
    Private Sub ResizeGroupControls()
        'Resize the contained check item views to match the width of this group view
        Me.CheckListItemLayoutPanel.SuspendLayout()
        For Each ctrl As Control In Me.CheckListItemLayoutPanel.Controls
            ctrl.MinimumSize = New Size(Width - 10, 25)
            ctrl.MaximumSize = New Size(Width - 10, Integer.MaxValue)
        Next
        Me.CheckListItemLayoutPanel.ResumeLayout()
    End Sub

    Private Shadows Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields

    End Sub

    ''' <summary>
    ''' Puts the group and each item into edit mode for a wizard page. BeginEdit is called only
    ''' where the edit flag is False, so views already editing are not started again.
    ''' MyBase.BeginEdit skips this class's override, which is why the children are looped here in
    ''' both branches.
    ''' </summary>
    Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        Me.toolbarGroup.Enabled = True
        If MyBase.BxEditActiveFlag = False Then
            MyBase.BeginEdit()
            For Each checkItemView As CheckListItemView In Me.CheckListItemLayoutPanel.Controls
                If checkItemView.BxEditActiveFlag = False Then
                    checkItemView.BeginEdit()
                End If
            Next
        Else
            For Each checkItemView As CheckListItemView In Me.CheckListItemLayoutPanel.Controls
                If checkItemView.BxEditActiveFlag = False Then
                    checkItemView.BeginEdit()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The group always reports itself complete, so it never blocks the wizard; the next method
    ''' tells the container not to autoscroll.
    ''' </summary>
    Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete

        Return True

    End Function

    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll

        Return False

    End Function
End Class
