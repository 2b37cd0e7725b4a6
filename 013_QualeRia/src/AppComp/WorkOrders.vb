' A work-order tree panel built on TreeBase: the constructor binds WorkOrderTreeView1 as the data
' source of treeResults and applies the saved calibration-history choice. It loads the tree only
' when both the module option and the enhanced work-order setting are on, and then stores itself
' in the shared TreeBase.WorkOrderTree. The context-menu override sets each menu item's visibility
' from the type of the selected object and, for devices, from whether its parent node holds a
' WorkOrder. The checkbox handler pushes the history choice into the view and saves it to
' ClientSettings. The drag handler starts copy drags for a fixed set of object types.
Imports ValleRo.RenleRo
Imports NorleRen.Tree
Imports System.Windows.Forms
Imports TalbedexLang.Language
Imports BrideLia.DataAware
Imports FenlaTec

Namespace AppComp
Public Class WorkOrders
    Inherits TreeBase

    ''' <summary>
    ''' Because chkHistory is wired with Handles, setting Checked here to a value that differs from
    ''' its designer state already raises chkHistory_CheckedChanged, which also saves the setting.
    ''' The history flag is applied before the session check, so it takes effect even when no
    ''' session exists.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        chkHistory.Checked = ClientSettings.Data.ShowWorkOrderCalibrationHistory

        WorkOrderTreeView1.IncludeCalHistory = chkHistory.Checked

        ' Without a session the constructor stops here: treeResults gets no source, and
        ' TreeBase.WorkOrderTree is not pointed at this instance.
        If Talbedex.Session Is Nothing Then Exit Sub

        ' The view is frozen and attached as the tree's source before the session is assigned.
        ' treeResults expands the first 2 levels when it builds from it.
        WorkOrderTreeView1.FreezeUpdates()
        treeResults.BxTreeSource = WorkOrderTreeView1
        treeResults.BxInitialLevels = 2

        WorkOrderTreeView1.Session = Talbedex.Session
        WorkOrderTreeView1.AllowUpdates(False)

        ' Both flags must be True to load the tree now. AndAlso skips reading AppSettings when the
        ' module option is off. For example, option on but enhanced handling off leaves
        ' UpdatesAllowed False and the tree empty until BxUpdateFromSourceAndEnableUpdating is
        ' called.
        If CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions().OptionWorkOrderHandling AndAlso CType(Talbedex.Session, BrideLia.Session).AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then
            WorkOrderTreeView1.UpdatesAllowed = True
            treeResults.BxUpdateFromSource()
        Else
            WorkOrderTreeView1.UpdatesAllowed = False
        End If

        ' Shared registration: each instance constructed with a session overwrites it, so the last
        ' one wins.
        TreeBase.WorkOrderTree = Me

    End Sub

    Public Function SelectedNode() As CarrierNode
        Return treeResults.BxSelectedCarrierNode
    End Function

    ''' <summary>
    ''' Counterpart to BxDisableUpdating for outside callers: it re-enables updates before
    ''' rebuilding, so the rebuild is not blocked.
    ''' </summary>
    Public Sub BxUpdateFromSourceAndEnableUpdating()
        WorkOrderTreeView1.UpdatesAllowed = True
        treeResults.BxUpdateFromSource()
    End Sub

    Public Sub BxDisableUpdating()
        WorkOrderTreeView1.UpdatesAllowed = False
    End Sub

    ''' <summary>
    ''' First hides the creation, delete and copy items that never apply to this tree. It then picks
    ''' one of two rule sets, depending on whether the selection is a Dev whose parent node holds a
    ''' WorkOrder.
    ''' </summary>
    Protected Overrides Sub BxOnContextMenuPopUp()
        mnuNewMaintPlan.Enabled = False
        ' Open is hidden only for a single WorkOrder or the WorkOrders collection.
        mnuOpen.Visible = Not (TypeOf treeResults.BxSelectedObject Is WorkOrder Or TypeOf treeResults.BxSelectedObject Is ValleRo.RenleRo.WorkOrders)
        mnuDelete.Visible = False
        mnuNew.Visible = False
        mnuNewNode.Visible = False
        mnuNewPosition.Visible = False
        mnuNewMaintPlan.Visible = False
        mnuNewDevice.Visible = False
        mnuNewFunction.Visible = False
        mnuNewCalibrationProcedure.Visible = False
        mnuCopy.Visible = False

        ' The parent is tested with TypeOf before it is cast, so a root node or a non-CarrierNode
        ' parent falls through to the Else branch.
        If TypeOf treeResults.BxSelectedObject Is Dev AndAlso TypeOf treeResults.SelectedNode.Parent Is CarrierNode AndAlso TypeOf CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo Is WorkOrder Then

            ' A Dev qualifies when the user may access it, its ImageIndex is one of 5, 49, 31, 54,
            ' 8 or 51, and Session.IsFunctions accepts it. For example, an allowed Dev with
            ' ImageIndex 49 that IsFunctions accepts shows the item, while ImageIndex 50 hides it.
            ' Each clause starts with a TypeOf test joined by AndAlso, so the DirectCasts run only
            ' on matching types.
            mnuCalibrationManualEntry.Visible = (TypeOf treeResults.BxSelectedObject Is Dev AndAlso Me.ObjectAllowedForCurrentUser(treeResults.BxSelectedObject) AndAlso (DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 5 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 49 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 31 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 54 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 8 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 51 _
            ) AndAlso Talbedex.Session.IsFunctions(TryCast(treeResults.BxSelectedObject, Dev))) Or
            (TypeOf treeResults.BxSelectedObject Is DevFunc AndAlso Me.ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo) AndAlso (DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 5 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 49 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 31 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 54 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 8 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 51 _
            ) AndAlso Not CType(treeResults.BxSelectedObject, ValleRo.RenleRo.DevFunc).IsLinked)

            ' Send uses exactly the same condition as manual entry in this branch.
            mnuCalibrationSend.Visible = (TypeOf treeResults.BxSelectedObject Is Dev AndAlso Me.ObjectAllowedForCurrentUser(treeResults.BxSelectedObject) AndAlso (DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 5 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 49 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 31 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 54 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 8 _
            Or DirectCast(treeResults.BxSelectedObject, Dev).ImageIndex = 51 _
            ) AndAlso Talbedex.Session.IsFunctions(TryCast(treeResults.BxSelectedObject, Dev))) Or
            (TypeOf treeResults.BxSelectedObject Is DevFunc AndAlso Me.ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo) AndAlso (DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 5 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 49 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 31 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 54 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 8 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 51 _
            ) AndAlso Not CType(treeResults.BxSelectedObject, ValleRo.RenleRo.DevFunc).IsLinked)

            ' Receive is hidden for procedures, results and positions. The selection in this
            ' branch is a Dev, so here it evaluates to True, and so does mnuCalibration below.
            mnuCalibrationReceive.Visible = (Not (TypeOf treeResults.BxSelectedObject Is CalProcedure Or TypeOf treeResults.BxSelectedObject Is Result Or TypeOf treeResults.BxSelectedObject Is Pos))

            mnuCalibration.Visible = mnuCalibrationReceive.Visible Or mnuCalibrationSend.Visible Or mnuCalibrationManualEntry.Visible


            mnuPrint.Visible = TypeOf treeResults.BxSelectedObject Is Dev Or TypeOf treeResults.BxSelectedObject Is DevFunc Or TypeOf treeResults.BxSelectedObject Is Result
            mnuPrintCertificates.Visible = mnuPrint.Visible
            ' Labels and reports are always offered for a device under a work order.
            mnuPrintLabels.Visible = True
            mnuPrintReports.Visible = mnuPrintLabels.Visible
            mnuPrintHistoryTrend.Visible = mnuPrint.Visible

        Else

            ' Three cases. The first is a Pos with ImageIndex 4, 48, 30 or 53. The second is a
            ' PosFunc whose parent Pos has one of those indices and is linked. The third is a
            ' DevFunc whose parent Dev has one of the device indices and is not linked. For
            ' example, a linked PosFunc under a Pos with ImageIndex 30 qualifies, and the same
            ' function unlinked does not. The parent's RenleRo is DirectCast to Pos or Dev, so it
            ' must hold that type or the cast throws.
            mnuCalibrationManualEntry.Visible = (TypeOf treeResults.BxSelectedObject Is Pos AndAlso Me.ObjectAllowedForCurrentUser(treeResults.BxSelectedObject) AndAlso (DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 4 _
            Or DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 48 _
            Or DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 30 _
            Or DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 53 _
            )) Or
            (TypeOf treeResults.BxSelectedObject Is PosFunc AndAlso Me.ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo) AndAlso (DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 4 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 48 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 30 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 53 _
            ) AndAlso CType(treeResults.BxSelectedObject, ValleRo.RenleRo.PosFunc).IsLinked) Or
            (TypeOf treeResults.BxSelectedObject Is DevFunc AndAlso Me.ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo) AndAlso (DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 5 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 49 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 31 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 54 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 8 _
            Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 51 _
            ) AndAlso Not CType(treeResults.BxSelectedObject, ValleRo.RenleRo.DevFunc).IsLinked)

            ' Adds work orders to the manual-entry cases: a WorkOrder or the WorkOrders collection
            ' always shows Send, without any permission or index check.
            mnuCalibrationSend.Visible = (TypeOf treeResults.BxSelectedObject Is WorkOrder Or TypeOf treeResults.BxSelectedObject Is ValleRo.RenleRo.WorkOrders) Or
                (TypeOf treeResults.BxSelectedObject Is Pos AndAlso Me.ObjectAllowedForCurrentUser(treeResults.BxSelectedObject) AndAlso (DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 4 _
                Or DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 48 _
                Or DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 30 _
                Or DirectCast(treeResults.BxSelectedObject, Pos).ImageIndex = 53 _
                )) Or
                (TypeOf treeResults.BxSelectedObject Is PosFunc AndAlso Me.ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo) AndAlso (DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 4 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 48 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 30 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Pos).ImageIndex = 53 _
                ) AndAlso CType(treeResults.BxSelectedObject, ValleRo.RenleRo.PosFunc).IsLinked) Or
                (TypeOf treeResults.BxSelectedObject Is DevFunc AndAlso Me.ObjectAllowedForCurrentUser(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo) AndAlso (DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 5 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 49 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 31 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 54 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 8 _
                Or DirectCast(CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo, Dev).ImageIndex = 51 _
                ) AndAlso Not CType(treeResults.BxSelectedObject, ValleRo.RenleRo.DevFunc).IsLinked)

            ' Unlike the other branch, Dev is excluded here instead of Pos.
            mnuCalibrationReceive.Visible = (Not (TypeOf treeResults.BxSelectedObject Is CalProcedure Or TypeOf treeResults.BxSelectedObject Is Result Or TypeOf treeResults.BxSelectedObject Is Dev))

            mnuCalibration.Visible = mnuCalibrationReceive.Visible Or mnuCalibrationSend.Visible Or mnuCalibrationManualEntry.Visible

            ' Certificates and history trend follow Print. Labels and reports are limited to
            ' positions and work orders.
            mnuPrint.Visible = TypeOf treeResults.BxSelectedObject Is Pos Or TypeOf treeResults.BxSelectedObject Is PosFunc Or TypeOf treeResults.BxSelectedObject Is DevFunc Or TypeOf treeResults.BxSelectedObject Is Result Or TypeOf treeResults.BxSelectedObject Is WorkOrder Or TypeOf treeResults.BxSelectedObject Is ValleRo.RenleRo.WorkOrders
            mnuPrintCertificates.Visible = mnuPrint.Visible
            mnuPrintLabels.Visible = (TypeOf treeResults.BxSelectedObject Is Pos Or TypeOf treeResults.BxSelectedObject Is WorkOrder Or TypeOf treeResults.BxSelectedObject Is ValleRo.RenleRo.WorkOrders)
            mnuPrintReports.Visible = mnuPrintLabels.Visible
            mnuPrintHistoryTrend.Visible = mnuPrint.Visible
        End If

        ' Applies in both branches: results never offer a history trend.
        If TypeOf treeResults.BxSelectedObject Is Result Then
            mnuPrintHistoryTrend.Visible = False
        End If

        ' FuncBase covers every function type that derives from it.
        mnuHistory.Visible = (TypeOf (treeResults.BxSelectedObject) Is Pos Or TypeOf (treeResults.BxSelectedObject) Is Dev Or TypeOf (treeResults.BxSelectedObject) Is FuncBase Or TypeOf (treeResults.BxSelectedObject) Is CalProcedure Or TypeOf (treeResults.BxSelectedObject) Is Result)
        ' A Dev directly under a Pos gets no history item. The CType calls assume the selected
        ' node and its parent are CarrierNodes.
        If Not treeResults.SelectedNode.Parent Is Nothing Then
            If TypeOf CType(treeResults.SelectedNode.Parent, CarrierNode).RenleRo Is Pos AndAlso TypeOf CType(treeResults.SelectedNode, CarrierNode).RenleRo Is Dev Then
                mnuHistory.Visible = False
            End If
        End If

        ' MenuItem1 shows only when Open is visible and at least one of calibration, print or
        ' history is. Selecting a WorkOrder hides Open and therefore MenuItem1.
        MenuItem1.Visible = (mnuCalibration.Visible Or mnuPrint.Visible Or mnuHistory.Visible) And mnuOpen.Visible

        MenuItem2.Visible = mnuDelete.Visible

        ' mnuCheckOut is not set in this method, so its current visibility decides MenuItem3.
        MenuItem3.Visible = (mnuOpen.Visible And mnuCheckOut.Visible)

    End Sub

    ''' <summary>
    ''' The cursor is reset on both the normal and the exception path. Any failure, whether setting
    ''' the view flag or saving the settings, is shown with the form's title as caption.
    ''' </summary>
    Private Sub chkHistory_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistory.CheckedChanged
        Try
            Cursor = Cursors.WaitCursor
            ' Skips reassigning when the view already has this value, which avoids a second
            ' application during construction.
            If WorkOrderTreeView1.IncludeCalHistory <> chkHistory.Checked Then
                WorkOrderTreeView1.IncludeCalHistory = chkHistory.Checked
            End If
            ' Saves the view's value, not the checkbox's. After the guard above, the two are
            ' equal.
            ClientSettings.Data.ShowWorkOrderCalibrationHistory = WorkOrderTreeView1.IncludeCalHistory
            ClientSettings.Save()

            Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' e.Item is cast to CarrierNode without a check, so any other item type throws. Right-button
    ''' drags and types outside the listed six never start a drag.
    ''' </summary>
    Protected Overrides Sub treeResults_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)

        If TypeOf CType(e.Item, CarrierNode).RenleRo Is ValleRo.RenleRo.WorkOrders Or TypeOf CType(e.Item, CarrierNode).RenleRo Is WorkOrder Or TypeOf CType(e.Item, CarrierNode).RenleRo Is Pos Or TypeOf CType(e.Item, CarrierNode).RenleRo Is FuncBase Or TypeOf CType(e.Item, CarrierNode).RenleRo Is Dev Or TypeOf CType(e.Item, CarrierNode).RenleRo Is Result Then
            If e.Button <> MouseButtons.Right Then
                ' Root nodes are always draggable. A child is draggable only when its parent is a
                ' CarrierNode that does not hold a Pos, so devices and functions under a position
                ' cannot be dragged out.
                If CType(e.Item, CarrierNode).Parent IsNot Nothing Then
                    If TypeOf CType(e.Item, CarrierNode).Parent Is CarrierNode AndAlso Not TypeOf CType(CType(e.Item, CarrierNode).Parent, CarrierNode).RenleRo Is Pos Then
                        ' Copy is the only effect offered, so drop targets cannot move the node.
                        treeResults.DoDragDrop(e.Item, DragDropEffects.Copy)
                    End If
                Else
                    treeResults.DoDragDrop(e.Item, DragDropEffects.Copy)
                End If
            End If
        End If

    End Sub

End Class
End Namespace
