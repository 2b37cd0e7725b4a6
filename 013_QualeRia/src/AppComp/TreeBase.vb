' Wraps the treeResults tree in a user control whose context menu and drag-and-drop act on the
' object of the selected node. Each time the menu opens, mnuNode_Popup decides which items are
' enabled and visible. It bases this on session action checks, module options and the selected
' object's type and state, then calls the overridable BxOnContextMenuPopUp hook. Click handlers
' hand the selected CarrierNode or object either to the BxActionHandler set by the host or to
' shared Talbedex operations. Most data changes then call TestUpdateMode to refresh the tree.
' Work-order changes go through UpdateTrees, which also refreshes the tree registered in the
' shared WorkOrderTree property, one slot for all instances.
Imports NorleRen.Tree
Imports QualeRia.AppComp
Imports TalbedexLang.LangMan
Imports BrideLia.Talbedex
Imports BrideLia
Imports ValtaRa.Constants
Imports ValtaRa.BxFields
Imports ValleRo.RenleRo
Imports CytaTor
Imports BrideLia.SAMdb
Imports JalriZo.Strings


Namespace AppComp
''' <summary>
''' Every handler reads its target from treeResults' current selection, so the selection must be on
''' the intended node before a menu item or drop runs; subclasses can override the popup hook,
''' delete, drag and drop, and focus removal.
''' </summary>
Public Class TreeBase
    Inherits System.Windows.Forms.UserControl

    ' The session of the client (Talbedex.Session); BrideLia.Session, the class, is not meant here.
    Private Shared ReadOnly Property Session() As BrideLia.DataAware.DataAwareSession
        Get
            Return Talbedex.Session
        End Get
    End Property

    ''' <summary>
    ''' Each caption is looked up by the item's own name, with the English text passed as the second
    ''' argument for the default.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        mnuOpen.Text = GetMenuText("mnuOpen", "Open")
        mnuNew.Text = GetMenuText("mnuNew", "New")
        mnuCopy.Text = GetMenuText("mnuCopy", "Copy...")
        mnuNewNode.Text = GetMenuText("mnuNewNode", "Node...")
        mnuNewPosition.Text = GetMenuText("mnuNewPosition", "Position...")
        mnuNewDevice.Text = GetMenuText("mnuNewDevice", "Device...")
        mnuNewFunction.Text = GetMenuText("mnuNewFunction", "Function...")
        mnuNewCalibrationProcedure.Text = GetMenuText("mnuNewCalibrationProcedure", "Calibration procedure...")
        mnuCalibration.Text = GetMenuText("mnuCalibration", "Calibration")
        mnuCalibrationSend.Text = GetMenuText("mnuCalibrationSend", "Send...")
        mnuCalibrationReceive.Text = GetMenuText("mnuCalibrationReceive", "Receive...")
        mnuCalibrationManualEntry.Text = GetMenuText("mnuCalibrationManualEntry", "Manual Entry...")
        mnuPrint.Text = GetMenuText("mnuPrint", "Print")
        mnuPrintCertificates.Text = GetMenuText("mnuPrintCertificates", "Certificates...")
        mnuPrintReports.Text = GetMenuText("mnuPrintReports", "Reports...")
        mnuPrintLabels.Text = GetMenuText("mnuPrintLabels", "Labels...")
        mnuDelete.Text = GetMenuText("mnuDelete", "Delete")
        mnuHistory.Text = GetMenuText("mnuHistory", "History Trend")
        mnuPrintHistoryTrend.Text = GetMenuText("mnuPrintHistoryTrend", "History Trend...")
        mnuCheckOut.Text = GetMenuText("mnuCheckOut", "Check Out")
        mnuCheckIn.Text = GetMenuText("mnuCheckIn", "Check In")
        mnuChangeWOStatus.Text = GetMenuText("mnuChangeWOStatus", "Work Order")
        mnuCancelWorkOrder.Text = GetMenuText("mnuCancelWorkOrder", "Cancel Work Order")
        mnuCompleteWorkOrder.Text = GetMenuText("mnuCompleteWorkOrder", "Complete Work Order")
        mnuLock.Text = GetMenuText("mnuLock", "Lock")
        mnuUnlock.Text = GetMenuText("mnuUnlock", "Unlock")
    End Sub

    ''' <summary>
    ''' Shared by all instances; when set, work-order changes made from any TreeBase also refresh
    ''' this control's tree through UpdateTrees.
    ''' </summary>
    Friend Shared Property WorkOrderTree() As TreeBase
        Get
            Return _workOrderTree
        End Get
        Set(ByVal Value As TreeBase)
            _workOrderTree = Value
        End Set
    End Property

    Private Shared Property _workOrderTree() As TreeBase

    Public Overridable Sub RemoveFocus()
        treeResults.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes from the source only while server callbacks are not allowed; with callbacks
    ''' allowed this call changes nothing. Add, link, delete and check in/out handlers call it after
    ''' their change; copy and lock/unlock do not.
    ''' </summary>
    Protected Sub TestUpdateMode()
        If Not Talbedex.Session.IsServerCallBacksAllowed Then
            treeResults.BxUpdateFromSource(True)
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the tree's own list; the same list is handed to new plant views and new
    ''' calibration procedures.
    ''' </summary>
    Public Overridable Property ImageList() As ImageList
        Get
            Return treeResults.ImageList
        End Get
        Set(ByVal value As ImageList)
            treeResults.ImageList = value
        End Set
    End Property

    ''' <summary>
    ''' Open, send, print, history and manual entry all go through this handler, so the host must
    ''' set it before those items are used.
    ''' </summary>
    Public Property BxActionHandler() As IActionHandler

    Public Property BxTreeHandler() As ITreeHandler
        Get
            Return treeResults.BxTreeHandler
        End Get
        Set(ByVal value As ITreeHandler)
            treeResults.BxTreeHandler = value
        End Set
    End Property

    ''' <summary>
    ''' Selects the node under the pointer for any button, so a right click moves the selection
    ''' before the context menu opens and the handlers act on the clicked node; a click on empty
    ''' space keeps the current selection.
    ''' </summary>
    Private Sub treeResults_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeResults.MouseDown
        Dim ClickLocation As New System.Drawing.Point(e.X, e.Y)

        If treeResults.GetNodeAt(ClickLocation) IsNot Nothing Then
            If treeResults.GetNodeAt(ClickLocation) IsNot treeResults.SelectedNode Then
                treeResults.SelectedNode = treeResults.GetNodeAt(ClickLocation)
            End If
        End If
    End Sub

    Private Sub mnuNode_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNode.Popup
        Dim mnui As MenuItem
        ' A fresh command object is used only to clear the cached result rows before the menu
        ' state is worked out.
        Dim bxdbc As New TalbedexDbCommand("")
        bxdbc.removeAllCachedResultsRow()
        ' While a transaction is pending every item is hidden and the hook is not called, so the
        ' menu opens with nothing in it.
        If Session.IsTransactionPending Then
            For Each mnui In mnuNode.MenuItems
                mnui.Visible = False
            Next
        Else
            ' The Print parent is enabled when any of the four codes behind its sub-items is
            ' allowed; e.g. a user allowed only -10400 gets Print and Labels, while Certificates,
            ' Reports and History Trend stay disabled.
            mnuPrint.Enabled = (Session.ActionAllowed(-10000)) Or
                                Session.ActionAllowed(-10400) Or
                                Session.ActionAllowed(-10200) Or
                                Session.ActionAllowed(-10420)
            mnuPrintCertificates.Enabled = Session.ActionAllowed(-10000)
            mnuPrintReports.Enabled = Session.ActionAllowed(-10200)
            mnuPrintLabels.Enabled = Session.ActionAllowed(-10400)
            ' History trend needs both the module option and its own action code, for the print
            ' item and for the history item alike.
            mnuPrintHistoryTrend.Enabled = Session.GetSAMModuleOptions.OptionHistoryTrend And
                                Session.ActionAllowed(-10420)
            mnuHistory.Enabled = Session.GetSAMModuleOptions.OptionHistoryTrend And
                                Session.ActionAllowed(-11200)

            ' Same pattern as Print: the parent is enabled if any of its three sub-items is.
            mnuCalibration.Enabled = Session.ActionAllowed(-8400) Or
                                     Session.ActionAllowed(-8500) Or
                                     Session.ActionAllowed(-8600)
            mnuCalibrationSend.Enabled = Session.ActionAllowed(-8400)
            mnuCalibrationManualEntry.Enabled = Session.ActionAllowed(-8600)
            mnuCalibrationReceive.Enabled = Session.ActionAllowed(-8500)


            ' Delete rights are checked against a different object per type: a Pos or Dev against
            ' itself, a function against its parent node's object, a calibration procedure or
            ' result against its grandparent's object. These casts rely on that tree shape. A
            ' result also cannot be deleted while LOCKED, and a plant item or set needs only its
            ' action code.
            If TypeOf treeResults.BxSelectedObject Is PlantItem Then
                mnuDelete.Enabled = Session.ActionAllowed(-2043)
            ElseIf TypeOf treeResults.BxSelectedObject Is Pos Then
                mnuDelete.Enabled = (Session.ActionAllowed(-6200) AndAlso ObjectAllowedForCurrentUser(treeResults.BxSelectedObject))
            ElseIf TypeOf treeResults.BxSelectedObject Is Dev Then
                mnuDelete.Enabled = (Session.ActionAllowed(-6300) AndAlso ObjectAllowedForCurrentUser(treeResults.BxSelectedObject))
            ElseIf TypeOf treeResults.BxSelectedObject Is FuncBase Then
                mnuDelete.Enabled = (Session.ActionAllowed(-6500) AndAlso ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo))
            ElseIf TypeOf treeResults.BxSelectedObject Is CalProcedure Then
                mnuDelete.Enabled = (Session.ActionAllowed(-2152) AndAlso ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent.Parent, CarrierNode).RenleRo))
            ElseIf TypeOf treeResults.BxSelectedObject Is Result Then
                mnuDelete.Enabled = (Session.ActionAllowed(-9200) AndAlso
                                    ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent.Parent, CarrierNode).RenleRo)) AndAlso (CType(treeResults.BxSelectedObject, Result).ResultLockedStatus <> ResultLockedStatus.LOCKED)
            ElseIf TypeOf treeResults.BxSelectedObject Is SetObj Then
                mnuDelete.Enabled = (Session.ActionAllowed(-8000))
            Else
                mnuDelete.Enabled = False
            End If

            ' All items are made visible first and the checks below hide what does not apply, so
            ' an item not touched below stays visible.
            For Each mnui In mnuNode.MenuItems
                mnui.Visible = True
            Next

            ' Change visibility of menu by type of object
            If (Not TypeOf treeResults.BxSelectedObject Is Pos) AndAlso
                (Not TypeOf treeResults.BxSelectedObject Is Dev) Then
                mnuCopy.Visible = False
            End If

            ' For a Pos or Dev, Check Out needs FREE status plus both codes, and Check In needs a
            ' non-FREE status plus CheckInAllowedForCurrentUser, so at most one of the two shows.
            ' Queries and sets show both under the two codes, and their handlers pass the whole
            ' node to the multiple-object operations.
            If TypeOf treeResults.BxSelectedObject Is Pos Or
                TypeOf treeResults.BxSelectedObject Is Dev Then
                mnuCheckIn.Visible = CheckInAllowedForCurrentUser(treeResults.BxSelectedObject)
                mnuCheckOut.Visible = ObjectStatusNotCheckedOut(treeResults.BxSelectedObject) AndAlso
                                        Session.ActionAllowed(-7100) AndAlso
                                        Session.ActionAllowed(-7200)
            ElseIf TypeOf treeResults.BxSelectedObject Is QueryBase Or
                TypeOf treeResults.BxSelectedObject Is SetObj Then
                mnuCheckIn.Visible = Session.ActionAllowed(-7100) AndAlso
                                        Session.ActionAllowed(-7200)
                mnuCheckOut.Visible = Session.ActionAllowed(-7100) AndAlso
                                        Session.ActionAllowed(-7200)
            Else
                mnuCheckIn.Visible = False
                mnuCheckOut.Visible = False
            End If

            ' MenuItem3 is shown only when at least one of the check-in and check-out items is.
            MenuItem3.Visible = (mnuCheckIn.Visible Or mnuCheckOut.Visible)

            'Some menupoints are visible depending on the objecttype
            If TypeOf treeResults.BxSelectedObject Is Result Then
                With CType(treeResults.BxSelectedObject, Result)
                    If .ResultLockedStatus = ResultLockedStatus.APPROVED Then
                        mnuUnlock.Visible = False
                        mnuLock.Visible = (Session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso Session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso Session.ActionAllowed(-9110))
                    ElseIf .ResultLockedStatus = ResultLockedStatus.LOCKED Then
                        mnuLock.Visible = False
                        mnuUnlock.Visible = (Session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso Session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso Session.ActionAllowed(-9111))
                    ElseIf .ResultLockedStatus = ResultLockedStatus.DRAFT Then
                        mnuUnlock.Visible = False
                        mnuLock.Visible = False
                    End If
                End With
            Else
                mnuLock.Visible = False
                mnuUnlock.Visible = False
            End If

            ' MenuItem4 follows the lock and unlock items in the same way.
            MenuItem4.Visible = (mnuLock.Visible Or mnuUnlock.Visible)

            ' Work-order items appear only for a calibration procedure with work-order handling
            ' enabled: Open offers Complete and Cancel, Done offers only Cancel, and any other
            ' status hides the whole Work Order item.
            If TypeOf treeResults.BxSelectedObject Is CalProcedure Then
                If Not Talbedex.IsWorkOrderHandlingEnabled() Then
                    mnuChangeWOStatus.Visible = False
                Else
                    With CType(treeResults.BxSelectedObject, CalProcedure)
                        Select Case .WorkOrderStatus
                            Case WorkOrderStatuses.Open
                                mnuChangeWOStatus.Visible = True
                                mnuCompleteWorkOrder.Visible = True
                                mnuCancelWorkOrder.Visible = True
                            Case WorkOrderStatuses.Done
                                mnuChangeWOStatus.Visible = True
                                mnuCompleteWorkOrder.Visible = False
                                mnuCancelWorkOrder.Visible = True
                            Case Else
                                mnuChangeWOStatus.Visible = False
                        End Select
                    End With
                End If
            Else
                mnuChangeWOStatus.Visible = False
            End If
            ' MenuItem5 follows the Work Order item.
            MenuItem5.Visible = mnuChangeWOStatus.Visible

            ' Called last, so whatever a subclass sets here overrides the settings made above.
            BxOnContextMenuPopUp()
        End If
    End Sub

    ''' <summary>
    ''' True only for a Pos or Dev whose status is FREE; any other type falls through to the Boolean
    ''' default False.
    ''' </summary>
    Private Function ObjectStatusNotCheckedOut(obj As Base) As Boolean
        If TypeOf obj Is Pos Then
            Return CType(obj, Pos).CheckOutStatus = CheckOutStatus.FREE
        ElseIf TypeOf obj Is Dev Then
            Return CType(obj, Dev).CheckOutStatus = CheckOutStatus.FREE
        End If
    End Function

    ''' <summary>
    ''' The object must first be a Pos or Dev with a status other than FREE, otherwise the result is
    ''' False. Then action -8650 allows check-in outright, and without it the per-object check,
    ''' called with True, decides.
    ''' </summary>
    Private Function CheckInAllowedForCurrentUser(obj As Base) As Boolean
        Dim isCheckedOut As Boolean = False
        If TypeOf obj Is Pos Then
            If CType(obj, Pos).CheckOutStatus <> CheckOutStatus.FREE Then
                isCheckedOut = True
            End If
        ElseIf TypeOf obj Is Dev Then
            If CType(obj, Dev).CheckOutStatus <> CheckOutStatus.FREE Then
                isCheckedOut = True
            End If
        End If

        If Not isCheckedOut Then
            Return False
        End If

        If Session.ActionAllowed(-8650) Then
            Return True
        Else
            Return Talbedex.ObjectAllowedForCurrentUser(obj, True)
        End If
    End Function

    ''' <summary>
    ''' Per-object check with False as its flag, used for delete rights;
    ''' CheckInAllowedForCurrentUser passes True instead.
    ''' </summary>
    Protected Function ObjectAllowedForCurrentUser(obj As Base) As Boolean
        Return Talbedex.ObjectAllowedForCurrentUser(obj, False)
    End Function

    ''' <summary>
    ''' Empty hook, called at the end of every popup that is not blocked by a pending transaction.
    ''' </summary>
    Protected Overridable Sub BxOnContextMenuPopUp()

    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        ' The node's data is expanded before the handler gets it, as for Send; the print handlers
        ' pass the node as it stands.
        treeResults.BxSelectedCarrierNode.BxExpandDataForNode()
        BxActionHandler.ObjectOpenDataView(treeResults.BxSelectedCarrierNode)
    End Sub

    Private Sub mnuCalibrationSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrationSend.Click
        treeResults.BxSelectedCarrierNode.BxExpandDataForNode()
        BxActionHandler.ObjectSendToCalibrator(treeResults.BxSelectedCarrierNode)
    End Sub

    Private Sub mnuCalibrationReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrationReceive.Click
        ' Receiving does not depend on the selection, so no node is passed.
        BxActionHandler.OpenCalRecvWindow()
    End Sub

    Private Sub mnuPrintCertificates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintCertificates.Click
        BxActionHandler.ObjectPrintCertificate(treeResults.BxSelectedCarrierNode)
    End Sub

    Private Sub mnuPrintReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintReports.Click
        BxActionHandler.ObjectPrintReport(treeResults.BxSelectedCarrierNode)
    End Sub

    Private Sub mnuPrintLabels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintLabels.Click
        BxActionHandler.ObjectPrintLabel(treeResults.BxSelectedCarrierNode)
    End Sub

    Private Sub mnuPrintHistoryTrend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintHistoryTrend.Click
        BxActionHandler.ObjectPrintHistoryTrend(treeResults.BxSelectedCarrierNode)
    End Sub

    ''' <summary>
    ''' Picks the node a result is entered for and passes inactivePi, which records whether the user
    ''' confirmed entry on an inactive item. Answering No to any inactive prompt ends the handler
    ''' without entering anything.
    ''' </summary>
    Private Sub mnuCalibrationManualEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrationManualEntry.Click
        Dim selectedNode As CarrierNode
        Dim inactivePi As Boolean = False

        selectedNode = Nothing

        If TypeOf treeResults.BxSelectedObject Is Pos Or
            TypeOf treeResults.BxSelectedObject Is Dev Then
            treeResults.BxSelectedCarrierNode.BxExpandDataForNode()
            If treeResults.BxSelectedCarrierNode.Nodes.Count > 0 Then
                ' For a Pos or Dev the first qualifying child wins, and the loop stops there,
                ' prompting at most once.
                For Each node As CarrierNode In treeResults.BxSelectedCarrierNode.Nodes
                    If node IsNot Nothing Then
                        ' Only a linked position function or an unlinked device function
                        ' qualifies; other children, such as a linked device function, are
                        ' skipped.
                        If (TypeOf node.RenleRo Is PosFunc AndAlso CType(node.RenleRo, PosFunc).IsLinked) Or
                            (TypeOf node.RenleRo Is DevFunc AndAlso Not CType(node.RenleRo, DevFunc).IsLinked) Then
                            Dim query As String = GetDialogText("ManEntry_inactive_item", "Selected Item is not active, do you want to calibrate it anyway?")
                            Dim caption As String = GetDialogText("dragdrop_item", "Item: ")

                            If Not node.RenleRo.IsActive Then
                                If MessageBox.Show(query, caption & node.RenleRo.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    selectedNode = node
                                    inactivePi = True
                                    Exit For
                                Else
                                    Exit Sub
                                End If
                            ElseIf node.Parent IsNot Nothing AndAlso TypeOf node.Parent Is CarrierNode AndAlso
                                node.RenleRo IsNot Nothing AndAlso Not CType(node.Parent, CarrierNode).RenleRo.IsActive Then
                                If MessageBox.Show(query, caption & node.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    selectedNode = node
                                    inactivePi = True
                                    Exit For
                                Else
                                    Exit Sub
                                End If
                            Else
                                selectedNode = node
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        ElseIf TypeOf treeResults.BxSelectedObject Is FuncBase Then
            ' For a function both the function itself and its parent node's object are checked,
            ' and each inactive one asks separately, so the user can get two prompts in a row.
            Dim query As String = GetDialogText("ManEntry_inactive_item", "Selected Item is not active, do you want to calibrate it anyway?")
            Dim caption As String = GetDialogText("dragdrop_item", "Item: ")
            If Not treeResults.BxSelectedObject.IsActive Then
                If MessageBox.Show(query, caption & treeResults.BxSelectedObject.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    selectedNode = treeResults.BxSelectedCarrierNode
                    inactivePi = True
                Else
                    Exit Sub
                End If
            End If

            If treeResults.BxSelectedCarrierNode.Parent IsNot Nothing AndAlso TypeOf treeResults.BxSelectedCarrierNode.Parent Is CarrierNode Then
                If treeResults.BxSelectedObject IsNot Nothing Then
                    If Not CType(treeResults.BxSelectedCarrierNode.Parent, CarrierNode).RenleRo.IsActive Then
                        If MessageBox.Show(query, caption & treeResults.BxSelectedCarrierNode.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            selectedNode = treeResults.BxSelectedCarrierNode
                            inactivePi = True
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Reached only when no prompt was declined, so the selected function node is used
            ' whether or not it or its parent is active.
            selectedNode = treeResults.BxSelectedCarrierNode
        End If

        ' Stays Nothing when a Pos or Dev has no qualifying child and for any other selected type,
        ' and then nothing opens.
        If selectedNode IsNot Nothing Then
            BxActionHandler.ObjectEnterResult(selectedNode, inactivePi)
        End If
    End Sub

    ''' <summary>
    ''' The empty Catch swallows any exception, including the NotImplementedException thrown for a
    ''' selection that is neither Pos nor Dev, so such a click ends quietly without a refresh.
    ''' </summary>
    Private Sub mnuNewFunction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewFunction.Click
        Try
            If TypeOf treeResults.BxSelectedObject Is Pos Then
                Talbedex.AddFunction(CType(treeResults.BxSelectedObject, Pos))
                TestUpdateMode()
            ElseIf TypeOf treeResults.BxSelectedObject Is Dev Then
                Talbedex.AddFunction(CType(treeResults.BxSelectedObject, Dev))
                TestUpdateMode()
            Else
                Throw New NotImplementedException
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Only position and device functions take a procedure; other selections fall through, and any
    ''' exception is swallowed as in mnuNewFunction_Click.
    ''' </summary>
    Private Sub mnuNewCalibrationProcedure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewCalibrationProcedure.Click
        Try
            If TypeOf treeResults.BxSelectedObject Is PosFunc Then
                Talbedex.AddCalProcedure(CType(treeResults.BxSelectedObject, PosFunc), ImageList)
                TestUpdateMode()
            ElseIf TypeOf treeResults.BxSelectedObject Is DevFunc Then
                Talbedex.AddCalProcedure(CType(treeResults.BxSelectedObject, DevFunc), ImageList)
                TestUpdateMode()
            End If
        Catch
        End Try
    End Sub

    Private Sub mnuNewPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewPosition.Click
        ' A new position is added under the selected plant node.
        If TypeOf treeResults.BxSelectedObject Is PlantItem Then
            Talbedex.AddPosition(CType(treeResults.BxSelectedObject, PlantItem))
            TestUpdateMode()
        End If
    End Sub

    Private Sub mnuNewDevice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewDevice.Click
        ' Under a position the new device is installed to it; beside a device it stands alone.
        If TypeOf treeResults.BxSelectedObject Is Pos Then
            Talbedex.AddDevice(CType(treeResults.BxSelectedObject, Pos))
            TestUpdateMode()
        ElseIf TypeOf treeResults.BxSelectedObject Is Dev Then
            Talbedex.AddDevice()
            TestUpdateMode()
        End If
    End Sub

    Private Sub mnuNewNode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewNode.Click
        ' A new plant node is added under the selected plant node, or at the top under the root.
        If TypeOf treeResults.BxSelectedObject Is PlantItem Or TypeOf treeResults.BxSelectedObject Is RootFolder Then
            ' For a root folder BxParentCode is left unset; the dialog is modal, and both it and
            ' the view are disposed once it closes, dialog first.
            Dim view As New DataForm.PlantView
            view.ImageList = ImageList
            If TypeOf treeResults.BxSelectedObject Is PlantItem Then view.BxParentCode = treeResults.BxSelectedObject.DbCode
            Dim frmAdd As New DataForm.frmAddNew(view)
            frmAdd.ShowDialog()
            frmAdd.Dispose()
            view.Dispose()
            TestUpdateMode()
        End If
    End Sub

    ''' <summary>
    ''' Objects other than plant items are passed to DeleteObject with no prompt here, and
    ''' DeleteDevicesUnderPlant then keeps whatever value it last had.
    ''' </summary>
    Protected Overridable Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If TypeOf treeResults.BxSelectedObject Is PlantItem Then
            ' OkToDelete leaves a plant node's prompt to its caller, which asks as the plant view does.
            ' Yes deletes the sub-nodes and positions; Yes To All (OK) also deletes the devices
            ' installed in those positions.
            Dim answer As DialogResult = DataForm.PlantView.AskDelete(CType(treeResults.BxSelectedObject, PlantItem), Me)
            ' Only Yes or OK go on; e.g. No or closing the prompt leaves everything as it was.
            If answer <> DialogResult.Yes AndAlso answer <> DialogResult.OK Then Exit Sub
            Talbedex.DeleteDevicesUnderPlant = (answer = DialogResult.OK)
        End If
        Talbedex.DeleteObject(treeResults.BxSelectedObject)
        TestUpdateMode()
    End Sub

    ''' <summary>
    ''' A node is dragged as itself, the CarrierNode that the trees and the print and send windows
    ''' take. Drags started with the right button are ignored.
    ''' </summary>
    Protected Overridable Sub treeResults_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles treeResults.ItemDrag
        ' Copy is the only effect offered, which DragEnter accepts for CarrierNode data.
        If e.Button <> MouseButtons.Right Then treeResults.DoDragDrop(e.Item, DragDropEffects.Copy)
    End Sub

    Private Sub treeResults_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeResults.DragEnter
        ' Only CarrierNode data is accepted, so drags from other sources show the no-drop cursor
        ' and never reach DragDrop.
        If e.Data.GetDataPresent(GetType(CarrierNode)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' A device dropped on a position is installed in it, and a device function dropped on a
    ''' position function is linked to it.
    ''' </summary>
    Protected Overridable Sub treeResults_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeResults.DragDrop
        ' The direct cast relies on DragEnter having admitted CarrierNode data only.
        Dim dragged As Base = DirectCast(e.Data.GetData(GetType(CarrierNode)), CarrierNode).RenleRo
        ' Drop coordinates arrive in screen space and are converted to the tree's client space; a
        ' drop on empty space or on a non-carrier node ends here.
        Dim target As CarrierNode = TryCast(treeResults.GetNodeAt(treeResults.PointToClient(New Point(e.X, e.Y))), CarrierNode)
        If target Is Nothing Then Exit Sub
        ' Only a Dev onto a Pos and a DevFunc onto a PosFunc are linked; any other pairing is
        ' ignored without a message.
        If TypeOf target.RenleRo Is Pos AndAlso TypeOf dragged Is Dev Then
            Talbedex.Link(CType(target.RenleRo, Pos), CType(dragged, Dev))
            TestUpdateMode()
        ElseIf TypeOf target.RenleRo Is PosFunc AndAlso TypeOf dragged Is DevFunc Then
            Talbedex.Link(CType(target.RenleRo, PosFunc), CType(dragged, DevFunc))
            TestUpdateMode()
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        If TypeOf treeResults.BxSelectedObject Is Pos Then
            ' Unlike the add handlers, no refresh follows a copy here.
            Talbedex.CopyPosition(CType(treeResults.BxSelectedObject, Pos))
        ElseIf TypeOf treeResults.BxSelectedObject Is Dev Then
            Talbedex.CopyDevice(CType(treeResults.BxSelectedObject, Dev))
        End If
    End Sub

    ''' <summary>
    ''' Finds a function node to open in history mode. For a Pos or Dev it takes the first function
    ''' child that has a Result child. If none has one, the last function child seen is used, e.g.
    ''' children F1 and F3 without results give F3.
    ''' </summary>
    Private Sub mnuHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHistory.Click
        Dim selectedNode As CarrierNode = Nothing

        If TypeOf treeResults.BxSelectedObject Is Pos Or
            TypeOf treeResults.BxSelectedObject Is Dev Then
            treeResults.BxSelectedCarrierNode.BxExpandDataForNode()
            If treeResults.BxSelectedCarrierNode.Nodes.Count > 0 Then
                For Each node As CarrierNode In treeResults.BxSelectedCarrierNode.Nodes
                    If node IsNot Nothing AndAlso TypeOf node.RenleRo Is FuncBase Then
                        selectedNode = node
                        ' Each function's data is expanded before its children are searched for
                        ' results.
                        node.BxExpandDataForNode()
                        Dim hasResult As Boolean = False
                        For Each node2 As CarrierNode In node.Nodes
                            If TypeOf node2.RenleRo Is Result Then
                                hasResult = True
                                Exit For
                            End If
                        Next
                        If hasResult Then
                            selectedNode = node
                            Exit For
                        End If
                    End If
                Next
            End If
        ElseIf TypeOf treeResults.BxSelectedObject Is FuncBase Then
            treeResults.BxSelectedCarrierNode.BxExpandDataForNode()
            selectedNode = treeResults.BxSelectedCarrierNode
        ElseIf TypeOf treeResults.BxSelectedObject Is CalProcedure Or
            TypeOf treeResults.BxSelectedObject Is Result Then
            ' A procedure's or result's parent node is taken as the function; the cast assumes
            ' that parent is a CarrierNode.
            selectedNode = CType(treeResults.BxSelectedCarrierNode.Parent, CarrierNode)
        End If

        If selectedNode IsNot Nothing Then
            ' Tip is set to "HISTORY" only for the open call and restored in Finally, so the
            ' object keeps its own Tip even if opening throws.
            If TypeOf selectedNode.RenleRo Is PosFunc Then
                Dim temp As String = CType(selectedNode.RenleRo, PosFunc).Tip
                CType(selectedNode.RenleRo, PosFunc).Tip = "HISTORY"
                Try
                    BxActionHandler.ObjectOpenDataView(selectedNode)
                Finally
                    CType(selectedNode.RenleRo, PosFunc).Tip = temp
                End Try
            ElseIf TypeOf selectedNode.RenleRo Is DevFunc Then
                Dim temp As String = CType(selectedNode.RenleRo, DevFunc).Tip
                CType(selectedNode.RenleRo, DevFunc).Tip = "HISTORY"
                Try
                    BxActionHandler.ObjectOpenDataView(selectedNode)
                Finally
                    CType(selectedNode.RenleRo, DevFunc).Tip = temp
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queries and sets hand the whole node to the multiple-object operation; a single object is
    ''' checked out with True as the second argument, and check-in below follows the same split.
    ''' </summary>
    Private Sub mnuCheckOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckOut.Click
        If TypeOf treeResults.BxSelectedObject Is QueryBase Or
            TypeOf treeResults.BxSelectedObject Is SetObj Then
            Talbedex.CheckOutMultipleObject(treeResults.BxSelectedCarrierNode)
        Else
            Talbedex.CheckOutObject(treeResults.BxSelectedObject, True)
        End If
        TestUpdateMode()
    End Sub

    Private Sub mnuCheckIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckIn.Click
        If TypeOf treeResults.BxSelectedObject Is QueryBase Or
            TypeOf treeResults.BxSelectedObject Is SetObj Then
            Talbedex.CheckInMultipleObject(treeResults.BxSelectedCarrierNode)
        Else
            Talbedex.CheckInObject(treeResults.BxSelectedObject, True)
        End If
        TestUpdateMode()
    End Sub

    Private Sub mnuCompleteWorkOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCompleteWorkOrder.Click
        If TypeOf treeResults.BxSelectedObject Is CalProcedure Then
            Dim completeMsg As String = Nothing
            ' The parent node's object decides whether the procedure's code goes in the first or
            ' the second slot of SetWorkorderStatus.
            Dim parentObj As Base = CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo
            If Talbedex.CanWorkOrderBeCompleted(CType(treeResults.BxSelectedObject, CalProcedure).DbCode, completeMsg) Then
                If TypeOf parentObj Is PosFunc Then
                    ' Under a PosFunc the code fills the first slot and the second is Nothing;
                    ' under a DevFunc the slots are swapped.
                    Talbedex.SetWorkorderStatus(New Integer?(CType(treeResults.BxSelectedObject, CalProcedure).DbCode),
                                           Nothing,
                                           WorkOrderStatuses.Done)
                ElseIf TypeOf parentObj Is DevFunc Then
                    Talbedex.SetWorkorderStatus(Nothing,
                                           New Integer?(CType(treeResults.BxSelectedObject, CalProcedure).DbCode),
                                           WorkOrderStatuses.Done)
                End If
                ' UpdateTrees refreshes this tree and the registered work-order tree, whatever
                ' TestUpdateMode would do.
                UpdateTrees()
            Else
                ' The text that completeMsg holds after the check is appended to the sentence,
                ' giving the reason the order could not be completed.
                Dim captionMsg As String = GetuniversalText("wo_not_completed_caption", "Work Order not completed")
                Dim line1 As String = GetDialogText("wo_not_completed", "The Work Order for the selected procedure could not be completed because ")
                line1 += completeMsg
                MessageBox.Show(line1, captionMsg, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

    Private Sub mnuCancelWorkOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancelWorkOrder.Click
        If TypeOf treeResults.BxSelectedObject Is CalProcedure Then
            Dim caption As String = GetuniversalText("cancel_workorder_caption", "Cancel Work Order")
            Dim line1 As String = GetDialogText("cancel_workorder", "Are you sure you want to cancel the Work Order for '%1'?", treeResults.SelectedNode.Text)
            ' Of the three buttons, only Yes cancels; No and Cancel both leave the work order as
            ' it is.
            If MessageBox.Show(line1, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim parentObj As Base = CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo
                If TypeOf parentObj Is PosFunc Then
                    Talbedex.SetWorkorderStatus(New Integer?(CType(treeResults.BxSelectedObject, CalProcedure).DbCode),
                                           Nothing,
                                           WorkOrderStatuses.Cancelled)
                ElseIf TypeOf parentObj Is DevFunc Then
                    Talbedex.SetWorkorderStatus(Nothing,
                                           New Integer?(CType(treeResults.BxSelectedObject, CalProcedure).DbCode),
                                           WorkOrderStatuses.Cancelled)
                End If
                UpdateTrees()
            End If
        End If
    End Sub

    Private Sub mnuLock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLock.Click
        If TypeOf treeResults.BxSelectedObject Is Result Then
            ' The same three conditions as in the popup are checked again, so a click after they
            ' stop holding does nothing; no refresh follows the change.
            If Session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso Session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso Session.ActionAllowed(-9110) Then
                Talbedex.ChangeCalibrationResultLocking(CType(treeResults.BxSelectedObject, Result), True)
            End If
        End If
    End Sub

    Private Sub mnuUnlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUnlock.Click
        If TypeOf treeResults.BxSelectedObject Is Result Then
            If Session.GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso Session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso Session.ActionAllowed(-9111) Then
                Talbedex.ChangeCalibrationResultLocking(CType(treeResults.BxSelectedObject, Result), False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes this tree unconditionally, then the shared work-order tree unless it is this same
    ''' tree, so a control registered as WorkOrderTree is not refreshed twice.
    ''' </summary>
    Private Sub UpdateTrees()
        treeResults.BxUpdateFromSource(True)
        If _workOrderTree IsNot Nothing AndAlso _workOrderTree.treeResults IsNot treeResults Then
            _workOrderTree.treeResults.BxUpdateFromSource(True)
        End If
    End Sub
End Class
End Namespace
