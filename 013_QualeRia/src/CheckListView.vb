Option Strict On
Option Explicit On

Imports ValtaRa
Imports TalbedexLang

''' <summary>
''' Display and editing of check list groups and items
''' </summary>
Partial Public Class CheckListView
    Inherits RenmeNia.DtViewBase
    Implements PriroVio.IWizardCtrl

    ''' <summary>
    ''' Indicates that the item is intialized
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _initializing As Boolean = False

    ''' <summary>
    ''' Indicates if the resizing of the check list items should be prevented when the control size will be changed
    ''' </summary>
    ''' <remarks> Prevention of resizing might be applied an initializing phase of parent controls</remarks>
    Public Property PreventResizeCheckListItems As Boolean = False

    ''' <summary>
    ''' Indicates if the complete check list is passed
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CheckListPassed As Boolean = False

    ''' <summary>
    ''' Initializes a new instance of the <see cref="CheckListView" /> class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Set before InitializeComponent so SizeChanged raised by the designer sizing and the
        ' default group does not call BxInternalSignalReCreateLayout. Being ReadOnly, it can only
        ' change inside this constructor and is False for the rest of the control's life.
        _initializing = True

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AutoSize = True
        Me.AutoScroll = True
        Me.CheckListGroupLayoutPanel.AutoSize = True
        Me.CheckListGroupLayoutPanel.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.CheckListGroupLayoutPanel.Dock = DockStyle.Fill

        tsLabelPassed.Text = LangMan.GetuniversalText("CheckStatus_Passed_CL", "Passed")
        tsLabelFailed.Text = LangMan.GetuniversalText("CheckStatus_Failed_CL", "Failed")
        tsLabelSkipped.Text = LangMan.GetuniversalText("CheckStatus_Skipped_CL", "Skipped")

        ToolLabelCheckList.Text = LangMan.GetuniversalText("AddCheckListGroup", "Add Check List Group")
        butAddGroup.Text = LangMan.GetuniversalText("AddGroup", "Add Group")

        AddCheckListGroup("Group 1", False)
        _initializing = False
    End Sub

    ''' <summary>
    ''' Add a new check list group to the control
    ''' </summary>
    ''' <param name="groupName"> The name to initialize the new (editable) label</param>
    ''' <remarks></remarks>
    Public Sub AddCheckListGroup(groupName As String, createNew As Boolean)
        Try
            Dim checkListGroupControl = New CheckListGroupView()
            checkListGroupControl.lblGroup.Text = groupName
            ' Uses the same width offset as ResizeGroupControls; keep the two in step. At the
            ' design width of 787 this gives 772.
            checkListGroupControl.Width = Me.Width - 15
            checkListGroupControl.AutoSize = True
            checkListGroupControl.AutoSizeMode = AutoSizeMode.GrowAndShrink
            checkListGroupControl.Dock = DockStyle.Fill
            If createNew Then checkListGroupControl.CreateNew()
            AddHandler checkListGroupControl.MoveGroupEvent, AddressOf MoveCheckListGroups
            AddHandler checkListGroupControl.DeleteGroupEvent, AddressOf DeleteCheckListGroup
            CheckListGroupLayoutPanel.Controls.Add(checkListGroupControl)
        Catch ex As InvalidOperationException

        End Try
    End Sub

    ''' <summary>
    ''' Move the check list group up or down according to MoveEventArgs
    ''' </summary>
    ''' <param name="sender">Sending CheckListGroupView to move in the overview</param>
    ''' <param name="e">The arguments which definces if the item is to be moved up oder down in the overview</param>
    ''' <remarks></remarks>
    Public Sub MoveCheckListGroups(sender As Object, e As MoveEventArgs)
        ' The FlowLayoutPanel lays groups out top-down in child-index order, so the child index is
        ' the visual position.
        Dim index = CheckListGroupLayoutPanel.Controls.GetChildIndex(DirectCast(sender, Control))
        If e.MoveDown Then
            index += 1
            CheckListGroupLayoutPanel.Controls.SetChildIndex(DirectCast(sender, Control), index)
        Else
            ' Keeps the first group at index 0 when moving it up.
            If index > 0 Then
                index -= 1
                CheckListGroupLayoutPanel.Controls.SetChildIndex(DirectCast(sender, Control), index)
            End If
        End If
    End Sub

    Public Delegate Sub MoveGroupEventHandler(sender As Object, e As MoveEventArgs)

    Public Delegate Sub DeleteGroupEventHandler(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Delete the check list group 
    ''' </summary>
    ''' <param name="sender">Sending CheckListGroupView to be deleted</param>
    ''' <param name="e">The event arguments</param>
    ''' <remarks></remarks>
    Public Sub DeleteCheckListGroup(sender As Object, e As EventArgs)
        ' The sender must be a child of the panel, otherwise GetChildIndex throws an
        ' ArgumentException.
        Dim index = CheckListGroupLayoutPanel.Controls.GetChildIndex(DirectCast(sender, Control))
        CheckListGroupLayoutPanel.Controls.RemoveAt(index)
        DirectCast(sender, Control).Dispose()
    End Sub

    ''' <summary>
    '''  ReCreated the layout if the size of the item changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckListView_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        If Not _initializing Then
            BxSignalReCreateLayout()
        End If
    End Sub

    ''' <summary>
    ''' Initialize a new check list group, make the label of the group editable and set focus to the label
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolButAddGroup_Click(sender As Object, e As EventArgs) Handles butAddGroup.Click
        ' The name is based on the current count, so names can repeat. With three groups, deleting
        ' the second and adding again produces a second "Group 3".
        AddCheckListGroup("Group " & (CheckListGroupLayoutPanel.Controls.Count + 1).ToString, True)
        ' Relies on Controls.Add appending, so the last child is the group just added.
        DirectCast(CheckListGroupLayoutPanel.Controls(CheckListGroupLayoutPanel.Controls.Count - 1), CheckListGroupView).lblGroup_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Switch to new mode - initialze the toolstrip and all check list groups.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub CreateNew()
        ' Once ResultCheckListGroups is set the view shows results and stays read-only. The edit
        ' transitions below are ignored, although the Refresh after them still runs.
        If _resultCheckListGroups Is Nothing Then
            MyBase.CreateNew()
            Me.toolStripCheckListView.Enabled = True
            For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
                ctrl.CreateNew()
                ctrl.toolbarGroup.Enabled = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Begin editing of the Checklist 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub BeginEdit()
        If _resultCheckListGroups Is Nothing Then
            MyBase.BeginEdit()
            Me.toolStripCheckListView.Enabled = True
            For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
                ctrl.BeginEdit()
                ctrl.toolbarGroup.Enabled = True
            Next
            ResizeGroupControls()
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Disable Editing
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub CancelEdit()
        If _resultCheckListGroups Is Nothing Then
            MyBase.CancelEdit()
            Me.toolStripCheckListView.Enabled = False
            For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
                ctrl.CancelEdit()
                ctrl.toolbarGroup.Enabled = False
            Next
            ResizeGroupControls()
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' End Editing 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub EndEdit()
        If _resultCheckListGroups Is Nothing Then
            MyBase.EndEdit()
            Me.toolStripCheckListView.Enabled = False
            For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
                ctrl.EndEdit()
                ctrl.toolbarGroup.Enabled = False
            Next
            ' This is the only place the UI is copied back into the group list. Cancelling leaves
            ' the previous list in place.
            UpdateCheckListGroupsFromUI()
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Updates the view with the check list groups set by the CheckListGroups-property
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateUIWithCheckListGroups()
        Me.SuspendLayout()
        RemoveExistingItems(CheckListGroupLayoutPanel.Controls)
        ' The value must not be Nothing, because For Each over Nothing throws a
        ' NullReferenceException.
        For Each item In CheckListGroups
            AddCheckListGroup(item.Name, False)
            Dim checkListGroupView As CheckListGroupView = DirectCast(CheckListGroupLayoutPanel.Controls(CheckListGroupLayoutPanel.Controls.Count - 1), CheckListGroupView)
            ' Items are assigned after the group is in the panel, so the group already has its
            ' width.
            checkListGroupView.CheckListItems = item.CheckListItems
        Next
        UpdateProcedureToolStrip()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Updates the view with the check list groups set by the ResultCheckListGroups-property
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateUIWithResultCheckListGroups()
        Me.SuspendLayout()
        RemoveExistingItems(CheckListGroupLayoutPanel.Controls)
        ' The value must not be Nothing, because For Each over Nothing throws a
        ' NullReferenceException.
        For Each item In ResultCheckListGroups
            AddCheckListGroup(item.Name, False)
            Dim checkListGroupView As CheckListGroupView = DirectCast(CheckListGroupLayoutPanel.Controls(CheckListGroupLayoutPanel.Controls.Count - 1), CheckListGroupView)
            checkListGroupView.ResultCheckListItems = item.ResultCheckListItems
        Next
        UpdateResultToolStrip()
        Me.ResumeLayout()
    End Sub

    Private Sub UpdateResultToolStrip()

        ' Hides the editing toolbar and shows the result bar in its place;
        ' UpdateProcedureToolStrip reverses this.
        Me.toolStripCheckListView.Visible = False
        Me.toolStripCheckListView.Dock = DockStyle.None
        Me.toolStripResultView.Visible = True
        Me.toolStripResultView.Dock = DockStyle.Top
        Me.toolStripResultView.BringToFront()

        ' Counts start at zero. Statuses other than the three below are not counted, so the total
        ' can be less than the number of items.
        Dim passedCount As Integer
        Dim failedCount As Integer
        Dim skippedCount As Integer
        For Each resultCheckListGroup As ResultCheckListGroup In ResultCheckListGroups
            For Each resultCheckListItem As ResultCheckListItem In resultCheckListGroup.ResultCheckListItems
                Select Case resultCheckListItem.[Status]
                    Case ValtaRa.Constants.CheckStatus.Passed
                        passedCount += 1
                    Case ValtaRa.Constants.CheckStatus.Failed
                        failedCount += 1
                    Case ValtaRa.Constants.CheckStatus.Skipped
                        skippedCount += 1
                End Select
            Next
        Next

        ' The text is rebuilt from the localized caption each time, so repeated updates do not
        ' append counts twice.
        Me.tsLabelPassed.Text = LangMan.GetuniversalText("CheckStatus_Passed_CL", "Passed") & ": " & passedCount.ToString
        Me.tsLabelFailed.Text = LangMan.GetuniversalText("CheckStatus_Failed_CL", "Failed") & ": " & failedCount.ToString
        Me.tsLabelSkipped.Text = LangMan.GetuniversalText("CheckStatus_Skipped_CL", "Skipped") & ": " & skippedCount.ToString
        Me.toolStripResultView.Enabled = True

        ' The overall status comes from CheckListPassed, not from the counts. For example, 5
        ' passed and 0 failed still shows FAILED if CheckListPassed is False. Set CheckListPassed
        ' before assigning ResultCheckListGroups, because this label is only refreshed when that
        ' setter runs.
        If CheckListPassed Then
            Me.tsLabelStatus.Text = LangMan.GetuniversalText("grid_passed_text", "PASSED")
            Me.tsLabelStatus.ForeColor = Color.Green
        Else
            Me.tsLabelStatus.Text = LangMan.GetuniversalText("grid_failed_text", "FAILED")
            Me.tsLabelStatus.ForeColor = Color.Red
        End If
    End Sub


    ''' <summary>
    ''' Remove all existing controls from the collection and dispose them
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveExistingItems(controlCollection As Control.ControlCollection)
        ' Copied first because Clear empties the collection being read. Each control is disposed
        ' only after it has left the panel.
        Dim actToolCtrlList As List(Of Control) = controlCollection.Cast(Of Control)().ToList()
        controlCollection.Clear()
        For Each ctrl As Control In actToolCtrlList
            ctrl.Dispose()
        Next
    End Sub

    Private Sub UpdateProcedureToolStrip()
        toolStripCheckListView.Visible = True
        toolStripCheckListView.Dock = DockStyle.Top
        toolStripResultView.Visible = False
        toolStripResultView.Dock = DockStyle.None
        toolStripCheckListView.BringToFront()
    End Sub

    ''' <summary>
    ''' Checklist group items
    ''' </summary>
    ''' <remarks></remarks>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CheckListGroups As List(Of CheckListGroup)
        Get
            Return _checkListGroups
        End Get
        Set(value As List(Of CheckListGroup))
            ' Every assignment discards and rebuilds all group views. The getter returns this same
            ' list until EndEdit replaces it.
            _checkListGroups = value
            UpdateUIWithCheckListGroups()
        End Set
    End Property

    ''' <summary>
    ''' Checklist result group items
    ''' </summary>
    ''' <remarks></remarks>
    <Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ResultCheckListGroups As List(Of ResultCheckListGroup)
        Get
            Return _resultCheckListGroups
        End Get
        Set(value As List(Of ResultCheckListGroup))
            _resultCheckListGroups = value
            UpdateUIWithResultCheckListGroups()
        End Set
    End Property

    Private _checkListGroups As List(Of CheckListGroup)
    Private _resultCheckListGroups As List(Of ResultCheckListGroup)

    ''' <summary>
    ''' Checklist event time to show for the editable results
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property EventTime() As String
        Get
            Return _eventTime
        End Get
        Set(value As String)
            _eventTime = value
            Me.tsLabelEventTime.Text = value
        End Set
    End Property
    Private _eventTime As String

    Public Property Technician As String
        Get
            Return _technician
        End Get
        Set(value As String)
            _technician = value
            Me.tsLabelTechnican.Text = value
        End Set
    End Property
    Private _technician As String

    ''' <summary>
    ''' Saves check list properties
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateCheckListGroupsFromUI()
        Dim checkListGroups As List(Of CheckListGroup) = New List(Of CheckListGroup)
        For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
            ' The order index is the group's position in the panel, so reordering with the move
            ' buttons is what gets saved.
            checkListGroups.Add(ctrl.GetCheckListGroupWithItems(CheckListGroupLayoutPanel.Controls.IndexOf(ctrl)))
        Next
        ' Writes the field rather than the property so the views just read back are not torn down
        ' and rebuilt.
        _checkListGroups = checkListGroups
        ResizeGroupControls()
    End Sub

    ''' <summary>
    ''' Recalc sizes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckListView_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeGroupControls()
    End Sub

    ''' <summary>
    ''' Recalculate size of all subcontrols to fit into the available space
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResizeGroupControls()
        ' The sizes are skipped while callers set PreventResizeCheckListItems and in the designer.
        If Not PreventResizeCheckListItems AndAlso Not DesignMode Then
            Me.SuspendLayout()
            CheckListGroupLayoutPanel.SuspendLayout()
            For Each ctrl As Control In CheckListGroupLayoutPanel.Controls
                ' Minimum and maximum width are equal, so every group has a fixed width and only
                ' its height can vary. For example, a width of 787 gives groups 772 wide and at
                ' least 25 high.
                ctrl.MinimumSize = New Size(Me.Width - 15, 25)
                ctrl.MaximumSize = New Size(Me.Width - 15, Integer.MaxValue)
            Next
            CheckListGroupLayoutPanel.ResumeLayout()
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Activates the view for the wizard by calls CreateNew
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        ' The toolbar is enabled even when results are shown.
        Me.toolStripCheckListView.Enabled = True
        ' MyBase.CreateNew is used so child groups get ActivateViewInWizard rather than
        ' CreateNew.
        If Not BxEditActiveFlag Then    ' creates new one
            If _resultCheckListGroups Is Nothing Then
                MyBase.CreateNew()
                For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
                    ctrl.ActivateViewInWizard()
                    ctrl.toolbarGroup.Enabled = True
                Next
            End If
        Else                            ' edit existing one
            If _resultCheckListGroups Is Nothing Then
                For Each ctrl As CheckListGroupView In CheckListGroupLayoutPanel.Controls
                    ctrl.ActivateViewInWizard()
                    ctrl.toolbarGroup.Enabled = True
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Show only import item in the wizard mode - no effect in this view
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields

    End Sub

    ''' <summary>
    ''' Check if the settings of the view are complete - yes, in this case.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete
        ' Always True, so this step never blocks the wizard.
        Return True
    End Function


    ''' <summary>
    ''' Nest Controls cause scrollbar issues, so the scrolbar is handled there
    ''' </summary>
    ''' <returns>false</returns>
    ''' <remarks></remarks>
    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
        ' The control scrolls itself because AutoScroll is turned on in the constructor.
        Return False
    End Function
End Class
