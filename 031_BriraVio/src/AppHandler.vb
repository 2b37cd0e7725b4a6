' Coordinates the child windows of the main MDI form. Most child windows live in one field each,
' are built on demand and are set back to Nothing by a Closed callback, so the field also tells
' whether the window is open. Tree events from the base class reach OnObjectSelected, which
' remembers the node, shows it in the data container and recomputes the manual entry and history
' trend flags. Object actions check session rights, build settings from AppSettings and module
' options, and pass the node to the matching window. ActivateWizard creates a position, device,
' function and procedure in one transaction. Dispose releases the windows and the image list.
Imports System.ComponentModel
Imports QualeRia
Imports QualeRia.AppComp
Imports QualeRia.DataForm
Imports BrideLia
Imports BrideLia.DataAware
Imports ValleRo
Imports ValleRo.RenleRo
Imports TalbedexLang
Imports CalteRix
Imports EvdeVo
Imports NorleRen
Imports NorleRen.Tree
Imports RenmeNia

''' <summary>
''' Works as the tree handler through the base class and as the action handler through
''' IActionHandler. The query and set controls built below receive Me in both roles, so their
''' selection events and their action requests both come back to this instance.
''' </summary>
Public Class AppHandler
    Inherits QualeRia.AppHandlerBase
    Implements QualeRia.AppComp.IActionHandler
    Implements IDisposable

    ''' <summary>
    ''' Built once in the constructor. Its delegate points back at IsAuditTrailDescriptionNeeded, so
    ''' the audit trail code reads the answer from this handler's copy of the settings.
    ''' </summary>
    Private auditTrailHandler As LanviDor.AuditTrailHandler
    ''' <summary>
    ''' This one image list is handed to every window this handler creates, so they all show the
    ''' same icons. It is disposed together with the handler.
    ''' </summary>
    Private ReadOnly _ilsObjects As ImageList
    ''' <summary>
    ''' Each of the window fields below is Nothing while that window is closed. The Toggle and Open
    ''' methods test the field to choose between creating the window and closing or raising it, and
    ''' a Closed callback resets the field so the next request builds a new window.
    ''' </summary>
    Private _frmContainer As QualeRia.DataForm.frmSimpleContainer
    Private _frmDevQuery As QualeRia.AppComp.frmMdiChld
    Private _frmPlantStruct As QualeRia.AppComp.frmMdiChld
    ''' <summary>
    ''' Holds the most recent manual entry form opened by ObjectEnterResult. No Closed callback
    ''' clears it. Dispose releases it.
    ''' </summary>
    Private _frmManEntry As MileRia.frmManEntry
    Private _frmPosSets As frmMdiChld
    Private _frmDevSets As frmMdiChld
    Private _frmCalSend As frmCalSend
    Private _frmCalRecv As frmCalRecv
    Private _frmPrintLabel As frmPrintLabels
    Private _frmPrintCert As frmPrintCert
    Private _frmPrintReport As frmPrintReport
    Private _frmPrintHistory As frmPrintHistoryTrend
    ''' <summary>
    ''' The last node passed to OnObjectSelected or RefreshTree. It can be Nothing.
    ''' ToggleDataContainerWindow shows it again when the container opens in non-popup mode.
    ''' </summary>
    Private _selectedNode As CarrierNode
    ''' <summary>
    ''' A snapshot of the session settings, not a live view. IsAuditTrailDescriptionNeeded reads it,
    ''' so a settings change is seen there only after UpdateCopyOfSettings. The other methods read
    ''' the session's AppSettings directly.
    ''' </summary>
    Private _appSettingsCopy As BrideLia.AppSettings
    ''' <summary>
    ''' The buttons that opened the send and receive windows. They are kept so the Closed callbacks
    ''' can release their pushed state. A button stays Nothing when a window was opened through an
    ''' Open method.
    ''' </summary>
    Private _tbutCalSend As ToolBarButton
    Private _tbutCalRecv As ToolBarButton
    Private _tbutManEntry As ToolBarButton

    ''' <summary>
    ''' The order of steps matters. frmMDI is set first because the frmMainMDI property casts it.
    ''' The settings snapshot is taken before the audit handler is built, so the description
    ''' delegate always has settings to read.
    ''' </summary>
    Public Sub New(ByVal frmMainMDI As QualeRia.frmMainMDIBase, ByVal ilsObjects As ImageList)
        MyBase.frmMDI = frmMainMDI
        _ilsObjects = ilsObjects
        _appSettingsCopy = CType(Talbedex.Session, Session).AppSettings
        auditTrailHandler = New LanviDor.AuditTrailHandler(Talbedex.Session.AuditTrailServices, New LanviDor.IsDescriptionNeededDelegate(AddressOf Me.IsAuditTrailDescriptionNeeded), frmMainMDI)
        ' Registers this handler as the global audit-trail viewer, so any caller of
        ' Talbedex.ViewAuditTrailRecord reaches the private method below.
        QualeRia.Talbedex.ViewAuditTrailRecord = AddressOf ViewAuditTrailRecord
    End Sub

    'frmMDI default cast to frmMainMDI
    Private ReadOnly Property frmMainMDI() As BriraVio.frmMainMDI
        Get
            ' CType throws InvalidCastException if the base form is any other type. Every member
            ' that touches menu items or the enable flags therefore needs the main form to be
            ' BriraVio.frmMainMDI.
            Return CType(frmMDI, BriraVio.frmMainMDI)
        End Get
    End Property

    ''' <summary>
    ''' Reads AskDescription from the snapshot, not from the session. After a settings change it
    ''' keeps returning the old value until UpdateCopyOfSettings runs.
    ''' </summary>
    Public Function IsAuditTrailDescriptionNeeded() As Boolean Implements QualeRia.AppComp.IActionHandler.IsAuditTrailDescriptionNeeded
        Return _appSettingsCopy.AuditTrail.AskDescription
    End Function

    ''' <summary>
    ''' Replaces the snapshot with the session's current AppSettings. It must be called after
    ''' settings are edited for the audit trail prompt to follow them.
    ''' </summary>
    Public Sub UpdateCopyOfSettings() Implements QualeRia.AppComp.IActionHandler.UpdateCopyOfSettings
        _appSettingsCopy = CType(QualeRia.Talbedex.Session, BrideLia.Session).AppSettings
    End Sub

    ''' <summary>
    ''' The node is stored before any test, even when it is Nothing. The container and both main
    ''' form flags are then brought in line with this node.
    ''' </summary>
    Protected Overrides Sub OnObjectSelected(ByVal carrierNode As CarrierNode)
        _selectedNode = carrierNode
        ' Both flags need a node that sits in a tree view and carries an object. Otherwise the
        ' Else branch turns both off.
        If Not carrierNode Is Nothing AndAlso Not carrierNode.TreeView Is Nothing AndAlso Not carrierNode.RenleRo Is Nothing Then
            ' The open container is shown the node first, and then the flags are computed. The
            ' manual entry flag needs the CalibrationExecute right, tested ahead of the tree
            ' checks with AndAlso. Without that right none of the type and image index checks run,
            ' and the flag is False.
            If Not _frmContainer Is Nothing Then _frmContainer.BxShowObject(carrierNode)
            ' Read the grouping with care before editing. AndAlso binds tighter than Or, so each
            ' Or branch stands on its own. Or does not short-circuit, so every branch is
            ' evaluated, but each branch opens with a TypeOf test joined by AndAlso, so the casts
            ' to Pos, PosFunc, Dev and DevFunc run only for matching objects. A position qualifies
            ' in one of the four position or work-order trees when the user may access it and its
            ' image index is one of the four vessel states. A position function qualifies when its
            ' parent position passes the same checks and the function is linked. A device
            ' qualifies when it is accessible, shows one of the six device states that WorkOrders
            ' gives by number (DEV, SPARE, their inactive and checked-out forms), and IsFunctions
            ' is true for it. A device function qualifies when it is accessible, its parent device
            ' shows one of those six states, and the function is not linked.
            frmMainMDI.ManualEntryEnabled = CType(Talbedex.Session, Session).ActionAllowed(IDO.CalibrationExecute) AndAlso (((TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is PosQueryResultTreeView) Or (TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is PlantTreeView) Or _
                (TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is SetContentsTreeView) Or (TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is WorkOrderTreeView)) AndAlso _
                (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Pos AndAlso Talbedex.ObjectAllowedForCurrentUser(carrierNode.RenleRo, False) AndAlso ((CType(carrierNode.RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV_CHECKOUT) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_DEV) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_DEV_CHECKOUT))) Or _
                (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.PosFunc AndAlso Talbedex.ObjectAllowedForCurrentUser(CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Pos), False) AndAlso ((CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV_CHECKOUT) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_DEV) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Pos).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_POS_DEV_CHECKOUT)) AndAlso CType(carrierNode.RenleRo, ValleRo.RenleRo.PosFunc).IsLinked)) Or _
                ((TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is DevQueryResultTreeView Or TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is SetContentsTreeView) AndAlso _
                ((TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Dev AndAlso Talbedex.ObjectAllowedForCurrentUser(carrierNode.RenleRo, False) AndAlso ((CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.DEV) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.DEV_CHECKOUT) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_CHECKOUT) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE) Or (CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE_CHECKOUT)) AndAlso Talbedex.Session.IsFunctions(CType(carrierNode.RenleRo, ValleRo.RenleRo.Dev)))) Or _
                (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.DevFunc AndAlso Talbedex.ObjectAllowedForCurrentUser(carrierNode.RenleRo, False) AndAlso ((CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.DEV) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.DEV_CHECKOUT) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.INACTIVE_DEV_CHECKOUT) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE) Or (CType(CType(carrierNode.Parent, CarrierNode).RenleRo, ValleRo.RenleRo.Dev).ImageIndex = ValleRo.RenleRo.ImageIndexes.SPARE_CHECKOUT)) AndAlso Not CType(carrierNode.RenleRo, ValleRo.RenleRo.DevFunc).IsLinked))
            ' Or is not short-circuited, so each operand is evaluated, and each one that reads
            ' BxTreeSource casts TreeView to EllaLinTreeView. The tree view must therefore be of
            ' that type. AndAlso binds tighter, so the last operand reads as WorkOrderTreeView,
            ' not WorkOrder and not WorkOrders. Some examples: a Pos in a PlantTreeView gives
            ' True. A Dev there gives False, but the same Dev in a DevQueryResultTreeView gives
            ' True. Any function, procedure or result node gives True in any tree. In a
            ' SetContentsTreeView any object except a SetObj gives True.
            frmMainMDI.HistoryTrendEnabled = ((TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is PosQueryResultTreeView Or TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is PlantTreeView) AndAlso TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Pos) Or _
               (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.FuncBase) Or _
               (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.CalProcedure) Or _
               (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Result) Or _
               ((TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is DevQueryResultTreeView) AndAlso TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Dev) Or _
               (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.FuncBase) Or _
               (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.CalProcedure) Or _
               (TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Result) Or _
               ((TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is SetContentsTreeView) AndAlso Not TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.SetObj) Or _
               ((TypeOf (CType(carrierNode.TreeView, EllaLinTreeView)).BxTreeSource Is WorkOrderTreeView) AndAlso Not TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.WorkOrder) AndAlso Not TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.WorkOrders
        Else
            ' This is reached when the node, its tree view or its object is missing. Both actions
            ' are then switched off on the main form, so a stale selection does not leave them
            ' enabled.
            frmMainMDI.ManualEntryEnabled = False
            frmMainMDI.HistoryTrendEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' A tree that gains focus goes through the same logic as a selection, so the flags follow
    ''' whichever tree is active.
    ''' </summary>
    Protected Overrides Sub OnObjectGotFocus(ByVal carrierNode As CarrierNode)
        OnObjectSelected(carrierNode)
    End Sub

    ''' <summary>
    ''' Only the manual entry flag is cleared here. The history trend flag keeps its last value. The
    ''' Disposing test and the catch that swallows everything keep a focus change during shutdown
    ''' from raising an exception out of this handler.
    ''' </summary>
    Protected Overrides Sub OnObjectLostFocus(ByVal carrierNode As CarrierNode)
        Try
            If Not frmMainMDI.Disposing Then
                frmMainMDI.ManualEntryEnabled = False
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Protected Overrides Sub OnObjectDoubleClick(ByVal carrierNode As CarrierNode)
        ' When the container is already open, OnObjectSelected has already shown the node, so a
        ' double-click opens nothing more except for the due-date query nodes.
        If _frmContainer Is Nothing OrElse (carrierNode IsNot Nothing AndAlso (TypeOf carrierNode.RenleRo Is ElreTix.Position.QueryDueForCal OrElse TypeOf carrierNode.RenleRo Is ElreTix.Device.QueryDevDueForCal OrElse TypeOf carrierNode.RenleRo Is ElreTix.Position.QueryDueWithin OrElse TypeOf carrierNode.RenleRo Is ElreTix.Device.QueryDevDueWithin)) Then
            ' With the container closed, ObjectOpenDataView opens it and shows the node. For
            ' example, a double-click on a position with no container opens the container on that
            ' position.
            ObjectOpenDataView(carrierNode)
        End If
    End Sub

    ''' <summary>
    ''' Either opens the container or closes it. popup is True when ObjectOpenDataView calls,
    ''' because that caller shows its own node right afterwards. Replaying the remembered selection
    ''' would only be overwritten.
    ''' </summary>
    Public Sub ToggleDataContainerWindow(ByVal toolBarButton As ToolBarButton, ByVal popup As Boolean)
        If _frmContainer Is Nothing Then
            ' Every path that creates a window calls TestLogin on the session before anything is
            ' built.
            CType(Talbedex.Session, Session).TestLogin()
            ' frmContainer_Closed is passed in so the field returns to Nothing whenever the user
            ' closes the window.
            _frmContainer = New frmSimpleContainer(AddressOf frmContainer_Closed, Nothing, Me._ilsObjects)
            _frmContainer.MdiParent = frmMDI
            Dim clientSize As Size = frmMDI.GetRealMDIClientArea()
            ' A run with parameters that names a position or a device gets a fixed 650 by 900
            ' window. Otherwise the size follows the MDI client area. For example, an area of 1200
            ' by 800 gives CInt(1020.0) by CInt(560.0), so 1020 by 560.
            If RunWithParametersClass.ParametersUsed And (RunWithParametersClass.PositionID <> "" Or RunWithParametersClass.DeviceID <> "") Then
                _frmContainer.Size = New Size(650, 900)
            Else
                _frmContainer.Size = New Size(CInt(clientSize.Width * 0.85), CInt(clientSize.Height * 0.7))
            End If
            _frmContainer.BxToolBarButton = toolBarButton
            _frmContainer.Show()

            'BXC-7750 Eliminate Properties View from Toolbar
            frmMainMDI.mnuViewProperties.Checked = True

            _frmContainer.BringToFront()
            _frmContainer.BxHiddenFieldServices = Talbedex.Session.GetHiddenFieldServices()
            ' Outside popup mode, the remembered node is sent through ObjectSelected, so the new
            ' container shows the current selection at once. It may be Nothing if nothing has been
            ' selected yet.
            If Not popup Then
                ObjectSelected(_selectedNode)
            End If
        Else
            ' Closing raises frmContainer_Closed, which clears the field. The menu check is also
            ' cleared here directly.
            _frmContainer.Close()
            frmMainMDI.mnuViewProperties.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A Nothing node is ignored. Otherwise the node becomes the remembered selection, and it is
    ''' shown again only when the container is already open. This method never opens the container.
    ''' </summary>
    Public Sub RefreshTree(ByVal carrierNode As CarrierNode)
        If Not carrierNode Is Nothing Then
            _selectedNode = carrierNode
            If Not _frmContainer Is Nothing Then
                ObjectOpenDataView(carrierNode)
            End If
        End If
    End Sub

    Public Sub RefreshDataContainerWindow()
        If Not _frmContainer Is Nothing Then
            ' Reloads the view the container already shows. Nothing happens when it is closed.
            _frmContainer.UpdateExistingDataView()
        End If
    End Sub

    ''' <summary>
    ''' Clearing the field is what lets the next toggle or ObjectOpenDataView build a new container
    ''' instead of using a closed form.
    ''' </summary>
    Private Sub frmContainer_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmContainer = Nothing
        'BXC-7750 Eliminate Properties view from toolbar
        frmMainMDI.mnuViewProperties.Checked = False
    End Sub

    ''' <summary>
    ''' The node's data is expanded first, then the object type picks one path. Due-for-calibration
    ''' queries open a modal options dialog. Due-within queries run on the query control that hosts
    ''' the tree. Anything else is shown in the container, which is opened first if needed. The node
    ''' must not be Nothing, because it is used before any test.
    ''' </summary>
    Public Sub ObjectOpenDataView(ByVal carrierNode As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectOpenDataView
        carrierNode.BxExpandDataForNode()
        If TypeOf carrierNode.RenleRo Is ElreTix.Position.QueryDueForCal OrElse TypeOf carrierNode.RenleRo Is ElreTix.Device.QueryDevDueForCal Then
            ' dialog for days interval Due to Calibration Later
            Dim availableSettings As QualeRia.Settings = QualeRia.Settings.FUNCTIONDUE
            Dim optionsWindow As frmOptions
            Dim availableOptions As VeltaRia.TOptions = CType(Talbedex.Session, Session).GetSAMModuleOptions
            optionsWindow = New frmOptions(availableSettings, availableOptions)
            optionsWindow.ShowDialog()
            optionsWindow.Dispose()
        ElseIf TypeOf carrierNode.RenleRo Is ElreTix.Position.QueryDueWithin Then
            ' The tree's Parent is cast to the query control. A due-within position node must
            ' therefore live in a tree hosted by PosQuery, and the device variant by DevQuery, or
            ' the cast throws.
            CType(carrierNode.TreeView.Parent, QualeRia.AppComp.PosQuery).DoDueWithin()
        ElseIf TypeOf carrierNode.RenleRo Is ElreTix.Device.QueryDevDueWithin Then
            CType(carrierNode.TreeView.Parent, QualeRia.AppComp.DevQuery).DoDueWithin()
        Else
            'BXC-7750 Eliminate Properties view from toolbar
            If _frmContainer Is Nothing Then
                ' The View Data button is pushed before the toggle, so the toolbar matches the
                ' opened window. The toggle then runs in popup mode, and the BxShowObject call
                ' below displays this node.
                Dim viewDataButton As ToolBarButton = CType(frmMDI, BriraVio.frmMainMDI).ToolBarButViewData
                viewDataButton.Pushed = True
                ToggleDataContainerWindow(viewDataButton, True)
            End If
            _frmContainer.BxShowObject(carrierNode)
        End If
    End Sub

    ''' <summary>
    ''' Builds a DevQuery control that sends both its tree events and its action requests to this
    ''' handler. The control is wrapped in an MDI child with the key "dev_query" and a localized
    ''' caption. A second call closes the window instead.
    ''' </summary>
    Public Sub ToggleDevQueryWindow(ByVal toolBarButton As ToolBarButton)

        If _frmDevQuery Is Nothing Then
            CType(Talbedex.Session, Session).TestLogin()
            Dim devQueryControl As New AppComp.DevQuery
            devQueryControl.BxTreeHandler = Me
            devQueryControl.BxActionHandler = Me
            devQueryControl.ImageList = _ilsObjects
            _frmDevQuery = New AppComp.frmMdiChld(AddressOf frmDevQuery_Closed, devQueryControl, "dev_query", TalbedexLang.LangMan.GetuniversalText("DeviceQueryForm_Caption", "Devices"))
            _frmDevQuery.BxToolBarButton = toolBarButton
            _frmDevQuery.MdiParent = frmMDI
            ' An open container is set back to Normal before the new child shows, so the
            ' container's window state does not decide how the new child is placed. The sets
            ' windows do the same.
            If Not _frmContainer Is Nothing Then _frmContainer.WindowState = FormWindowState.Normal
            _frmDevQuery.Show()
            frmMainMDI.mnuViewDevices.Checked = True

            ' Setting the same width again would change nothing. Going through 0 makes the form
            ' take two real size changes, so its content is laid out again at the restored width.
            Dim width As Integer = _frmDevQuery.Width
            _frmDevQuery.Width = 0
            _frmDevQuery.Width = width
        Else
            _frmDevQuery.Close()
            frmMainMDI.mnuViewDevices.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the field and the menu check together, so the menu stays correct when the user closes
    ''' the window from its own title bar.
    ''' </summary>
    Private Sub frmDevQuery_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmDevQuery = Nothing
        frmMainMDI.mnuViewDevices.Checked = False
    End Sub

    ''' <summary>
    ''' Only clears the field. Nothing in this handler creates this window.
    ''' </summary>
    Private Sub frmPlantStruct_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmPlantStruct = Nothing
    End Sub

    ''' <summary>
    ''' Without the MenuViewSets right the call returns with no message, whether the window is open
    ''' or not. The device sets toggle behaves the same.
    ''' </summary>
    Public Sub TogglePosSetsWindow(ByVal toolBarButton As ToolBarButton)
        If Not Talbedex.ActionAllowed(IDO.MenuViewSets) Then
            Exit Sub
        End If
        If _frmPosSets Is Nothing Then
            CType(Talbedex.Session, Session).TestLogin()
            ' The same Sets control class serves both set windows. The POS_SET type chooses
            ' position sets here, and DEV_SET chooses device sets in ToggleDevSetsWindow.
            Dim posSets As New AppComp.Sets(Me, Me, ValleRo.RenleRo.SetTypes.POS_SET)
            posSets.ImageList = _ilsObjects
            _frmPosSets = New AppComp.frmMdiChld(AddressOf frmPosSets_Closed, posSets, "pos_sets", "Position Sets")
            _frmPosSets.BxToolBarButton = toolBarButton
            _frmPosSets.MdiParent = frmMDI
            If Not _frmContainer Is Nothing Then _frmContainer.WindowState = FormWindowState.Normal
            _frmPosSets.Show()
            frmMainMDI.mnuViewPositionSets.Checked = True

            Dim width As Integer = _frmPosSets.Width
            _frmPosSets.Width = 0
            _frmPosSets.Width = width
        Else
            _frmPosSets.Close()
            frmMainMDI.mnuViewPositionSets.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the field and unchecks the menu item, whichever way the window was closed.
    ''' </summary>
    Public Sub frmPosSets_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmPosSets = Nothing
        frmMainMDI.mnuViewPositionSets.Checked = False
    End Sub

    ''' <summary>
    ''' Sends the node straight to _frmPosSets, so the position sets window must be open before this
    ''' is called. Nodes go only to position sets, never to device sets.
    ''' </summary>
    Public Sub ObjectAddToSet(ByVal objToAddObj As CarrierNode)
        _frmPosSets.BxAddObjects(objToAddObj)
    End Sub

    ''' <summary>
    ''' The same sequence as TogglePosSetsWindow, but with device sets: the same right check, the
    ''' DEV_SET type, the "device_sets" key and the device sets menu item.
    ''' </summary>
    Public Sub ToggleDevSetsWindow(ByVal toolBarButton As ToolBarButton)
        If Not Talbedex.ActionAllowed(IDO.MenuViewSets) Then
            Exit Sub
        End If
        If _frmDevSets Is Nothing Then
            CType(Talbedex.Session, Session).TestLogin()
            Dim devSets As New AppComp.Sets(Me, Me, ValleRo.RenleRo.SetTypes.DEV_SET)
            devSets.ImageList = _ilsObjects
            _frmDevSets = New AppComp.frmMdiChld(AddressOf frmDevSets_Closed, devSets, "device_sets", "Device Sets")
            _frmDevSets.BxToolBarButton = toolBarButton
            _frmDevSets.MdiParent = frmMDI
            If Not _frmContainer Is Nothing Then _frmContainer.WindowState = FormWindowState.Normal
            _frmDevSets.Show()
            frmMainMDI.mnuViewDeviceSets.Checked = True

            Dim width As Integer = _frmDevSets.Width
            _frmDevSets.Width = 0
            _frmDevSets.Width = width
        Else
            _frmDevSets.Close()
            frmMainMDI.mnuViewDeviceSets.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the field and unchecks the device sets menu item.
    ''' </summary>
    Public Sub frmDevSets_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmDevSets = Nothing
        frmMainMDI.mnuViewDeviceSets.Checked = False
    End Sub

    ''' <summary>
    ''' Returns with no message when the user lacks the send right. The button is stored so
    ''' frmCalSend_Closed can release it later.
    ''' </summary>
    Private Sub ToggleCalSendWindow(ByVal toolBarButton As ToolBarButton)
        If Not Talbedex.ActionAllowed(IDO.CalibratorCommunicationSend) Then
            Exit Sub
        End If
        If _frmCalSend Is Nothing Then
            CType(Talbedex.Session, Session).TestLogin()
            _tbutCalSend = toolBarButton
            CreateFrmCalSend()
            _frmCalSend.MdiParent = frmMDI
            ' A maximized active child is set back to Normal before the send window shows, so the
            ' send window appears beside it rather than inside a maximized layout.
            If Not frmMDI.ActiveMdiChild Is Nothing AndAlso _
               frmMDI.ActiveMdiChild.WindowState = FormWindowState.Maximized Then
                frmMDI.ActiveMdiChild.WindowState = FormWindowState.Normal
            End If
            _frmCalSend.Show()
        Else
            _frmCalSend.Close()
        End If
    End Sub

    ''' <summary>
    ''' Never closes the window. When the window is missing, it goes through the toggle with no
    ''' button, so no button gets released on close. When it exists, it is restored if minimized and
    ''' brought to the front.
    ''' </summary>
    Public Sub OpenCalSendWindow()
        If _frmCalSend Is Nothing Then
            ToggleCalSendWindow(Nothing)
        Else
            If _frmCalSend.WindowState = FormWindowState.Minimized Then
                _frmCalSend.WindowState = FormWindowState.Normal
            End If
            _frmCalSend.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Every mobile security field needs both the module option and the general MobileSecurityPlus
    ''' setting. For example, with the option on and the setting off, the version strings become
    ''' empty and RequireMobileSecurity is False, whatever the MobileSecurity settings hold.
    ''' WarnIfCalibratorOverDue is True only when CalibratorOverdue equals YES.
    ''' </summary>
    Private Sub CreateFrmCalSend()
        Dim sendSettings As New SendSettings With _
        {
            .WarnIfCalibratorOverDue = CType(Talbedex.Session, Session).AppSettings.Calibration.CalibratorOverdue = ValtaRa.Constants.CalibratorOverdueWarning.YES _
        , .SiteGroupEnabled = CType(Talbedex.Session, Session).AppSettings.UserSecurity.SiteGroupEnabled _
        , .MobileSecurityPlus = CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus _
        , .DatabaseGuid = Talbedex.Session.GetDatabaseGuid() _
        , .RequiredFirmwareVersions = If(CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus, CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequiredFirmwareVersions, "") _
        , .RequireMobileSecurity = CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequireMobileSecurity And CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus _
        , .DisableCommunicationForNotSupportingMobileSecurity = CType(Talbedex.Session, Session).AppSettings.MobileSecurity.DisableCommunicationForNotSupportingMobileSecurity And CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus _
        , .RequiredCwsiDtoVersions = If(CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus, CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequiredCwsiDtoVersions, "") _
        , .RequiredCwsiApiVersions = If(CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus, CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequiredCwsiApiVersions, "") _
        }
        ' The form gets the instrument and calibrator services, the module options and the
        ' settings built above. It also gets the close and drag-drop callbacks, so this handler
        ' can clear the field and accept dropped tree nodes.
        _frmCalSend = New frmCalSend(Talbedex.Session.GetInstrumentservices, AddressOf frmCalSend_Closed, AddressOf frmCalSend_DragDropEvent, CType(Talbedex.Session, Session).GetSAMModuleOptions, Talbedex.Session.GetCalibratorServices(), sendSettings)
        _frmCalSend.ImageList = _ilsObjects
    End Sub

    ''' <summary>
    ''' The dropped CarrierNode goes through ObjectSendToCalibrator, so a drop faces the same right
    ''' and check-out tests as a menu send.
    ''' </summary>
    Private Sub frmCalSend_DragDropEvent(ByVal sender As Object, ByVal e As DragEventArgs)
        Dim dragNode As CarrierNode = CType(e.Data.GetData(GetType(CarrierNode)), CarrierNode)
        ObjectSendToCalibrator(dragNode)
    End Sub

    ''' <summary>
    ''' Clears the field and releases the toolbar button only when one was recorded by the toggle.
    ''' </summary>
    Public Sub frmCalSend_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmCalSend = Nothing
        If Not _tbutCalSend Is Nothing Then _tbutCalSend.Pushed = False
    End Sub

    ''' <summary>
    ''' Returns with no message when the send right is missing. When ObjectAllowedForCurrentUser
    ''' refuses the object, it shows the checked-out warning. Otherwise it opens the send window if
    ''' needed and passes the node's contents on. Unlike the toggle, this path does not call
    ''' TestLogin. Only BxErrorMessageException is caught and shown.
    ''' </summary>
    Public Sub ObjectSendToCalibrator(ByVal sendObj As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectSendToCalibrator
        Try
            If Talbedex.ActionAllowed(IDO.CalibratorCommunicationSend) Then
                If Talbedex.ObjectAllowedForCurrentUser(sendObj.RenleRo, False) Then
                    If _frmCalSend Is Nothing Then
                        CreateFrmCalSend()
                        _frmCalSend.MdiParent = frmMDI
                        If Not frmMDI.ActiveMdiChild Is Nothing AndAlso _
                           frmMDI.ActiveMdiChild.WindowState = FormWindowState.Maximized Then
                            frmMDI.ActiveMdiChild.WindowState = FormWindowState.Normal
                        End If
                        _frmCalSend.Show()
                    End If
                    ' BxHandleNodesByDelegate is given the FuncBase type and the window's
                    ' BxAddObject, so the send window receives objects of that type taken from the
                    ' node. The flags are passed as given.
                    sendObj.BxHandleNodesByDelegate(GetType(ValleRo.RenleRo.FuncBase), AddressOf _frmCalSend.BxAddObject, True, True, Nothing)
                Else
                    ' The dialog caption is the object's own text, so the user can see which item
                    ' is blocked.
                    MessageBox.Show(LangMan.GetuniversalText("COMCONNECTERR076", "Another user has Checked Out the item your were about to Send/Receive. Please wait until the item is Checked In again."), sendObj.RenleRo.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As BxErrorMessageException
            MessageBox.Show(ex.Message, ex.Caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The receive right is tested around both branches. Without it, the call neither opens nor
    ''' closes the window, even when the window is already open.
    ''' </summary>
    Private Sub ToggleCalRecvWindow(ByVal toolBarButton As ToolBarButton)
        If Talbedex.ActionAllowed(IDO.CalibratorCommunicationReceive) Then
            If _frmCalRecv Is Nothing Then
                CType(Talbedex.Session, Session).TestLogin()
                _tbutCalRecv = toolBarButton
                ' The two work order flags depend on WoTriggerRule, so at most one can be True.
                ' For example, with the rule "SAVED", the right, the option and enhanced handling
                ' all present, AtSave is True and AtApprove is False. DoNotAllowResultsDeleted
                ' needs only the general MobileSecurityPlus setting, not the module option.
                Dim receiveSettings As New ReceiveSettings With _
                     {
                      .WarnIfCalibratorOverDue = CType(Talbedex.Session, Session).AppSettings.Calibration.CalibratorOverdue = ValtaRa.Constants.CalibratorOverdueWarning.YES _
                    , .AutomaticWorkOrderStatusUpdate = CType(Talbedex.Session, Session).AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate AndAlso CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling _
                    , .CalibrationDayInterval = CType(Talbedex.Session, Session).AppSettings.Calibration.CalibrationDayInterval _
                    , .WorkOrderStatusUpdateAllowedAtSave = CType(Talbedex.Session, Session).ActionAllowed(IDO.WoUpdate_Others_ToDoDone_ActualStartEndDates) AndAlso CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.EnhancedWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.WoTriggerRule = "SAVED" _
                    , .WorkOrderStatusUpdateAllowedAtApprove = CType(Talbedex.Session, Session).ActionAllowed(IDO.WoUpdate_Others_ToDoDone_ActualStartEndDates) AndAlso CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.EnhancedWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.WoTriggerRule = "APPROVED" _
                    , .SiteGroupEnabled = CType(Talbedex.Session, Session).AppSettings.UserSecurity.SiteGroupEnabled _
                    , .DatabaseGuid = Talbedex.Session.GetDatabaseGuid() _
                    , .DoNotAllowResultsDeleted = CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus AndAlso CType(Talbedex.Session, Session).AppSettings.MobileSecurity.DoNotAllowResultsDeleted _
                    , .RequiredFirmwareVersions = If(CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus, CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequiredFirmwareVersions, "") _
                    , .RequireMobileSecurity = CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequireMobileSecurity And CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus _
                    , .DisableCommunicationForNotSupportingMobileSecurity = CType(Talbedex.Session, Session).AppSettings.MobileSecurity.DisableCommunicationForNotSupportingMobileSecurity And CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus _
                    , .RequiredCwsiDtoVersions = If(CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus, CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequiredCwsiDtoVersions, "") _
                    , .RequiredCwsiApiVersions = If(CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus And CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus, CType(Talbedex.Session, Session).AppSettings.MobileSecurity.RequiredCwsiApiVersions, "") _
                    , .MobileSecurityPlus = CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus _
                      }
                _frmCalRecv = New frmCalRecv(Talbedex.Session.GetInstrumentservices(), Talbedex.Session.GetCalibratorServices(), AddressOf frmCalRecv_Closed, CType(Talbedex.Session, Session).GetSAMModuleOptions, receiveSettings)
                _frmCalRecv.ImageList = _ilsObjects
                ' The window is given set services only when the user may view sets. Otherwise
                ' SetServices is left as the form sets it.
                If CType(Talbedex.Session, Session).ActionAllowed(IDO.MenuViewSets) Then
                    _frmCalRecv.SetServices = Talbedex.Session.SetServices
                End If
                _frmCalRecv.MdiParent = frmMDI
                If Not frmMDI.ActiveMdiChild Is Nothing AndAlso _
                   frmMDI.ActiveMdiChild.WindowState = FormWindowState.Maximized Then
                    frmMDI.ActiveMdiChild.WindowState = FormWindowState.Normal
                End If
                _frmCalRecv.Show()
            Else
                _frmCalRecv.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like OpenCalSendWindow: it creates the window through the toggle, or restores and
    ''' raises the existing one, and never closes it.
    ''' </summary>
    Public Sub OpenCalRecvWindow() Implements QualeRia.AppComp.IActionHandler.OpenCalRecvWindow
        If _frmCalRecv Is Nothing Then
            ToggleCalRecvWindow(Nothing)
        Else
            If _frmCalRecv.WindowState = FormWindowState.Minimized Then
                _frmCalRecv.WindowState = FormWindowState.Normal
            End If
            _frmCalRecv.BringToFront()
        End If
    End Sub

    Public Sub frmCalRecv_Closed(ByVal sender As Object, ByVal e As EventArgs)
        ' Clears the field and releases the remembered button, if one was stored, before the UI
        ' refresh that follows.
        _frmCalRecv = Nothing
        If Not _tbutCalRecv Is Nothing Then _tbutCalRecv.Pushed = False
        'Update UI (Except Right Hand TreePanes if in Single User mode)
        If Not CType(Talbedex.Session, Session).IsServerCallBacksAllowed Then
            Talbedex.RefreshUI()
        End If
    End Sub

    ''' <summary>
    ''' design chooses which right applies: ReportDesign for design mode, PRINTING_LABELS otherwise.
    ''' When the window is already open, it is closed and built again with the requested mode, so
    ''' this toggle always ends with a window on screen. The certificate, history and report toggles
    ''' work the same way.
    ''' </summary>
    Public Sub TogglePrintLabelWindow(ByVal toolBarButton As ToolBarButton, Optional ByVal design As Boolean = False)
        Dim allowed As Boolean = False
        If Not design Then
            allowed = Talbedex.ActionAllowed(BrideLia.ActionCodes.PRINTING_LABELS)
        Else
            allowed = Talbedex.ActionAllowed(IDO.ReportDesign)
        End If
        If allowed Then
            If _frmPrintLabel Is Nothing Then
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintLabel Is Nothing Then
                    CreateFrmPrintLabel(design)
                End If
                _frmPrintLabel.MdiParent = frmMDI
                _frmPrintLabel.Show()
            Else
                _frmPrintLabel.Close()
                CType(Talbedex.Session, Session).TestLogin()
                ' After Close, the Closed callback has normally cleared the field, so a new form
                ' is built with the new design flag. If the field is still set, the existing form
                ' is shown again.
                If _frmPrintLabel Is Nothing Then
                    CreateFrmPrintLabel(design)
                End If
                _frmPrintLabel.MdiParent = frmMDI
                _frmPrintLabel.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels and the average flag are localized and computed before the services are built.
    ''' Averages are on only when the product is not the light version and ShowAverageResults is
    ''' set, so a light version never shows them. Both service objects are registered as leases
    ''' after the form exists.
    ''' </summary>
    Public Sub CreateFrmPrintLabel(ByVal design As Boolean)
        Dim asFoundString As String = LangMan.GetuniversalText("AsFound", "As Found")
        Dim asLeftString As String = LangMan.GetuniversalText("AsLeft", "As Left")
        Dim avgString As String = LangMan.GetuniversalText("graph_AVG", "AVG")
        Dim printReportServices As New ReportServices(Talbedex.AppSettings.GeneralSettings.PlantSeparator.ToString(), asFoundString, asLeftString, avgString, (Not (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion)) And Talbedex.AppSettings.Calibration.ShowAverageResults, Talbedex.AppSettings, AddressOf Talbedex.GetReadingStatusText)
        Dim reportLayoutServices As New ReportLayout(CType(Talbedex.Session, Session))
        _frmPrintLabel = New frmPrintLabels(CType(Talbedex.Session, Session).User.UserID, Talbedex.Session, printReportServices, reportLayoutServices, AddressOf frmPrintLabel_Closed, design, CType(Talbedex.Session, Session).AppSettings.GeneralSettings.ShowUTCOffset)
        Talbedex.RegisterLease(printReportServices)
        Talbedex.RegisterLease(reportLayoutServices)
        _frmPrintLabel.ImageList = _ilsObjects
    End Sub

    ''' <summary>
    ''' Opens the label window in normal mode if it is closed. It then counts what the node would
    ''' add and asks for confirmation above 100 before adding the node. The wait cursor covers the
    ''' counting and the adding.
    ''' </summary>
    Public Sub ObjectPrintLabel(ByVal printObj As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectPrintLabel
        If Talbedex.ActionAllowed(BrideLia.ActionCodes.PRINTING_LABELS) Then
            If _frmPrintLabel Is Nothing Then
                CreateFrmPrintLabel(False)
                _frmPrintLabel.MdiParent = frmMDI
                _frmPrintLabel.Show()
            End If
            _frmPrintLabel.Cursor = Cursors.WaitCursor
            Dim printNode As CarrierNode = printObj
            'finding out number of the position to be printed
            Dim posCount As Integer = 0
            ' Plant items and root folders are counted as underlying positions through the report
            ' layout: a plant item by its Path, a root folder with an empty path. Any other node
            ' is counted with GetNodeCount(False).
            If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Or TypeOf printNode.RenleRo Is ValleRo.RenleRo.RootFolder Then
                'this is a plant struct node, finding out number of the position to be printed
                If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Then
                    'this is a plant struct node, finding out number of the position to be printed
                    posCount = _frmPrintLabel.reportLayoutServices.GetUnderlyingPosition(CType(printNode.RenleRo, ValleRo.RenleRo.PlantItem).Path)
                Else
                    'this is a sets node, finding out number of the position to be printed
                    posCount = _frmPrintLabel.reportLayoutServices.GetUnderlyingPosition("")
                End If
                ' The limit is strict. 100 positions are added without a question, and 101 bring
                ' up the Yes/No warning with the count filled in. Answering No adds nothing.
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_poscount", "This Plant node contains %1 positions and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintLabel.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintLabel.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintLabel.BxAddObjects(printNode)
                End If
            Else
                'an object on a plant struct node selected
                posCount = printNode.GetNodeCount(False)
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_objcount", "This node contains %1 objects and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintLabel.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintLabel.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintLabel.BxAddObjects(printNode)
                End If
            End If

            _frmPrintLabel.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Needs the PrintHistory right. It follows the same counting, the same 100 item question and
    ''' the same wait cursor as ObjectPrintLabel, but against the history trend window.
    ''' </summary>
    Public Sub ObjectPrintHistoryTrend(ByVal printObj As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectPrintHistoryTrend
        If Talbedex.ActionAllowed(IDO.PrintHistory) Then
            If _frmPrintHistory Is Nothing Then
                CreateFrmPrintHistory(False)
                _frmPrintHistory.MdiParent = frmMDI
                _frmPrintHistory.Show()
            End If
            _frmPrintHistory.Cursor = Cursors.WaitCursor
            Dim printNode As CarrierNode = printObj
            'finding out number of the position to be printed
            Dim posCount As Integer = 0
            If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Or TypeOf printNode.RenleRo Is ValleRo.RenleRo.RootFolder Then
                'this is a plant struct node, finding out number of the position to be printed
                If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Then
                    'this is a plant struct node, finding out number of the position to be printed
                    posCount = _frmPrintHistory.reportLayoutServices.GetUnderlyingPosition(CType(printNode.RenleRo, ValleRo.RenleRo.PlantItem).Path)
                Else
                    'this is a sets node, finding out number of the position to be printed
                    posCount = _frmPrintHistory.reportLayoutServices.GetUnderlyingPosition("")
                End If
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_poscount", "This Plant node contains %1 positions and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintHistory.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintHistory.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintHistory.BxAddObjects(printNode)
                End If
            Else
                'an object on a plant struct node selected
                posCount = printNode.GetNodeCount(False)
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_objcount", "This node contains %1 objects and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintHistory.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintHistory.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintHistory.BxAddObjects(printNode)
                End If
            End If

            _frmPrintHistory.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Resets the field, so the next label request builds a new window.
    ''' </summary>
    Public Sub frmPrintLabel_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmPrintLabel = Nothing
    End Sub

    ''' <summary>
    ''' Needs CertPrint, or ReportDesign in design mode. An open window is closed and built again in
    ''' the requested mode, like the label toggle.
    ''' </summary>
    Public Sub TogglePrintCertWindow(ByVal toolBarButton As ToolBarButton, Optional ByVal design As Boolean = False)
        Dim allowed As Boolean = False
        If Not design Then
            allowed = Talbedex.ActionAllowed(IDO.CertPrint)
        Else
            allowed = Talbedex.ActionAllowed(IDO.ReportDesign)
        End If
        If allowed Then
            If _frmPrintCert Is Nothing Then
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintCert Is Nothing Then
                    CreateFrmPrintCert(design)
                End If
                _frmPrintCert.MdiParent = frmMDI
                _frmPrintCert.Show()
            Else
                _frmPrintCert.Close()
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintCert Is Nothing Then
                    CreateFrmPrintCert(design)
                End If
                _frmPrintCert.MdiParent = frmMDI
                _frmPrintCert.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the history trend field, so ObjectPrintHistoryTrend and the toggle build a new window
    ''' next time.
    ''' </summary>
    Public Sub frmPrintHistory_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmPrintHistory = Nothing
    End Sub

    ''' <summary>
    ''' Needs PrintHistory, or ReportDesign in design mode. It reopens an open window in the
    ''' requested mode, like the other print toggles.
    ''' </summary>
    Public Sub TogglePrintHistoryWindow(ByVal toolBarButton As ToolBarButton, Optional ByVal design As Boolean = False)
        Dim allowed As Boolean = False
        If Not design Then
            allowed = Talbedex.ActionAllowed(IDO.PrintHistory)
        Else
            allowed = Talbedex.ActionAllowed(IDO.ReportDesign)
        End If
        If allowed Then
            If _frmPrintHistory Is Nothing Then
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintHistory Is Nothing Then
                    CreateFrmPrintHistory(design)
                End If
                _frmPrintHistory.MdiParent = frmMDI
                _frmPrintHistory.Show()
            Else
                _frmPrintHistory.Close()
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintHistory Is Nothing Then
                    CreateFrmPrintHistory(design)
                End If
                _frmPrintHistory.MdiParent = frmMDI
                _frmPrintHistory.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs CertPrint. It uses the same counting and 100 item question as ObjectPrintLabel, and
    ''' adds the node to the certificate window.
    ''' </summary>
    Public Sub ObjectPrintCertificate(ByVal printObj As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectPrintCertificate
        If Talbedex.ActionAllowed(IDO.CertPrint) Then
            If _frmPrintCert Is Nothing Then
                CreateFrmPrintCert(False)
                _frmPrintCert.MdiParent = frmMDI
                _frmPrintCert.Show()
            End If
            _frmPrintCert.Cursor = Cursors.WaitCursor
            Dim printNode As CarrierNode = printObj
            'finding out number of the position to be printed
            Dim posCount As Integer = 0
            If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Or TypeOf printNode.RenleRo Is ValleRo.RenleRo.RootFolder Then
                'this is a plant struct node, finding out number of the position to be printed
                If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Then
                    'this is a plant struct node, finding out number of the position to be printed
                    posCount = _frmPrintCert.reportLayoutServices.GetUnderlyingPosition(CType(printNode.RenleRo, ValleRo.RenleRo.PlantItem).Path)
                Else
                    'this is a sets node, finding out number of the position to be printed
                    posCount = _frmPrintCert.reportLayoutServices.GetUnderlyingPosition("")
                End If
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_poscount", "This Plant node contains %1 positions and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintCert.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintCert.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintCert.BxAddObjects(printNode)
                End If
            Else
                'an object on a plant struct node selected
                posCount = printNode.GetNodeCount(False)
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_objcount", "This node contains %1 objects and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintCert.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintCert.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintCert.BxAddObjects(printNode)
                End If
            End If

            _frmPrintCert.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Finds a function node from the current tree selection and opens its data view marked for
    ''' history. A position or device uses one of its function children. A function uses itself. A
    ''' procedure or result uses its parent. With no selection or another object type, nothing
    ''' opens.
    ''' </summary>
    Public Sub HistoryTrend()
        ' Select a Function node to open
        Dim selectedFuncNode As CarrierNode = Nothing
        If Not SelectedTreeNode Is Nothing Then
            If TypeOf SelectedTreeNode.RenleRo Is Pos Or TypeOf SelectedTreeNode.RenleRo Is Dev Then
                ' expand data for node
                SelectedTreeNode.BxExpandDataForNode()
                If SelectedTreeNode.Nodes.Count > 0 Then
                    Dim funcNode As CarrierNode
                    ' Each function child is expanded and becomes the current choice, and the loop
                    ' stops at the first one that has a Result child. For example, with F1 holding
                    ' results and F2 not, F1 is chosen. With neither holding results, the last one
                    ' scanned, F2, is chosen.
                    For Each funcNode In SelectedTreeNode.Nodes
                        If Not funcNode Is Nothing AndAlso TypeOf funcNode.RenleRo Is FuncBase Then
                            selectedFuncNode = funcNode
                            ' expand data for node
                            funcNode.BxExpandDataForNode()
                            ' bxp-4730: select the function with results
                            Dim haveResult As Boolean = False
                            Dim oNode As CarrierNode
                            For Each oNode In funcNode.Nodes
                                If TypeOf oNode.RenleRo Is ValleRo.RenleRo.Result Then
                                    haveResult = True
                                    Exit For
                                End If
                            Next
                            If haveResult Then
                                selectedFuncNode = funcNode
                                Exit For
                            End If
                        End If
                    Next
                End If

            ElseIf TypeOf SelectedTreeNode.RenleRo Is FuncBase Then
                ' expand data for node
                SelectedTreeNode.BxExpandDataForNode()
                selectedFuncNode = SelectedTreeNode
            ElseIf TypeOf SelectedTreeNode.RenleRo Is ValleRo.RenleRo.CalProcedure Or TypeOf SelectedTreeNode.RenleRo Is ValleRo.RenleRo.Result Then    ' bxp-4447
                ' The parent is taken as the function. If its object is neither PosFunc nor
                ' DevFunc, neither branch below runs and nothing opens.
                selectedFuncNode = CType(SelectedTreeNode.Parent, CarrierNode)
            End If
        End If

        If Not selectedFuncNode Is Nothing Then
            ' hide settings for history display
            Dim saveTip As String
            ' The Tip is set to "HISTORY" only while ObjectOpenDataView runs. The Finally block
            ' restores the saved Tip even if opening throws, so the object keeps its normal Tip
            ' afterwards.
            If TypeOf selectedFuncNode.RenleRo Is ValleRo.RenleRo.PosFunc Then
                saveTip = CType(selectedFuncNode.RenleRo, ValleRo.RenleRo.PosFunc).Tip
                CType(selectedFuncNode.RenleRo, ValleRo.RenleRo.PosFunc).Tip = "HISTORY"
                Try
                    ObjectOpenDataView(selectedFuncNode)
                Finally
                    CType(selectedFuncNode.RenleRo, ValleRo.RenleRo.PosFunc).Tip = saveTip
                End Try
            ElseIf TypeOf selectedFuncNode.RenleRo Is ValleRo.RenleRo.DevFunc Then
                saveTip = CType(selectedFuncNode.RenleRo, ValleRo.RenleRo.DevFunc).Tip
                CType(selectedFuncNode.RenleRo, ValleRo.RenleRo.DevFunc).Tip = "HISTORY"
                Try
                    ObjectOpenDataView(selectedFuncNode)
                Finally
                    CType(selectedFuncNode.RenleRo, ValleRo.RenleRo.DevFunc).Tip = saveTip
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Built like the label window. After construction the certificate form also receives the
    ''' expanded uncertainty graph setting, the extra uncertainty decimals and the error graph
    ''' scaling multiplier, before the service leases are registered.
    ''' </summary>
    Public Sub CreateFrmPrintCert(ByVal design As Boolean)
        Dim asFoundString As String = LangMan.GetuniversalText("AsFound", "As Found")
        Dim asLeftString As String = LangMan.GetuniversalText("AsLeft", "As Left")
        Dim avgString As String = LangMan.GetuniversalText("graph_AVG", "AVG")
        Dim printReportServices As New ReportServices(Talbedex.AppSettings.GeneralSettings.PlantSeparator.ToString(), asFoundString, asLeftString, avgString, (Not (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion)) And Talbedex.AppSettings.Calibration.ShowAverageResults, Talbedex.AppSettings, AddressOf Talbedex.GetReadingStatusText)
        Dim reportLayoutServices As New ReportLayout(CType(Talbedex.Session, Session))
        _frmPrintCert = New frmPrintCert( _
            CType(Talbedex.Session, Session).User.UserID, _
            Talbedex.Session, _
            printReportServices, reportLayoutServices, AddressOf frmPrintCert_Closed, design, Talbedex.AppSettings.GeneralSettings.ShowUTCOffset _
        )
        'bxp-12192:
        _frmPrintCert.SetShowExpandedUncertaintyInGraph(Talbedex.AppSettings.Calibration.ShowExpandedUncertainty)
        _frmPrintCert.SetUncertaintyDecimals(Talbedex.AppSettings.Calibration.AdditionalUncertaintyDecimals)
        _frmPrintCert.SetErrorGraphScaling(Talbedex.AppSettings.Calibration.GetErrorGraphScalingMultiplier())

        Talbedex.RegisterLease(printReportServices)
        Talbedex.RegisterLease(reportLayoutServices)
        _frmPrintCert.ImageList = _ilsObjects
    End Sub

    ''' <summary>
    ''' Built like the label window, with the history trend form and its own Closed callback.
    ''' </summary>
    Public Sub CreateFrmPrintHistory(ByVal design As Boolean)
        Dim asFoundString As String = LangMan.GetuniversalText("AsFound", "As Found")
        Dim asLeftString As String = LangMan.GetuniversalText("AsLeft", "As Left")
        Dim avgString As String = LangMan.GetuniversalText("graph_AVG", "AVG")
        Dim printReportServices As New ReportServices(Talbedex.AppSettings.GeneralSettings.PlantSeparator.ToString(), asFoundString, asLeftString, avgString, (Not (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion)) And Talbedex.AppSettings.Calibration.ShowAverageResults, Talbedex.AppSettings, AddressOf Talbedex.GetReadingStatusText)
        Dim reportLayoutServices As New ReportLayout(CType(Talbedex.Session, Session))
        _frmPrintHistory = New frmPrintHistoryTrend(CType(Talbedex.Session, Session).User.UserID, Talbedex.Session, printReportServices, reportLayoutServices, AddressOf frmPrintHistory_Closed, design, Talbedex.AppSettings.GeneralSettings.ShowUTCOffset)
        Talbedex.RegisterLease(printReportServices)
        Talbedex.RegisterLease(reportLayoutServices)
        _frmPrintHistory.ImageList = _ilsObjects
    End Sub

    ' BXE-411
    Public Sub CreateFrmImport(ByVal owner As IWin32Window)
        CType(Talbedex.Session, Session).TestLogin()
        If CType(Talbedex.Session, Session).ActionAllowed(IDO.ReportXML_WRITE) Then
            Dim frmCFGImport As New frmImport(New ReportLayout(CType(Talbedex.Session, Session)))
            frmCFGImport.ShowDialog(owner)
        Else
            Dim caption As String = LangMan.GetuniversalText("access_denied", "Access denied")
            Dim msg As String = LangMan.GetDialogText("error_privileges_missing", "You don't have privileges to enter into this action")

            MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ' BXE-411
    Public Sub CreateFrmExport(ByVal owner As IWin32Window)
        CType(Talbedex.Session, Session).TestLogin()
        If CType(Talbedex.Session, Session).ActionAllowed(IDO.ReportXML_WRITE) Then
            Dim frmCFGExport As New frmExport(New ReportLayout(CType(Talbedex.Session, Session)))
            frmCFGExport.ShowDialog(owner)
        Else
            Dim caption As String = LangMan.GetuniversalText("access_denied", "Access denied")
            Dim msg As String = LangMan.GetDialogText("error_privileges_missing", "You don't have privileges to enter into this action")

            MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Resets the certificate field, so the next request builds a new window.
    ''' </summary>
    Public Sub frmPrintCert_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmPrintCert = Nothing
    End Sub

    ''' <summary>
    ''' Needs PRINTING_REPORTS, or ReportDesign in design mode. It reopens an open window in the
    ''' requested mode, like the other print toggles.
    ''' </summary>
    Public Sub TogglePrintReportWindow(ByVal toolBarButton As ToolBarButton, Optional ByVal design As Boolean = False)
        Dim allowed As Boolean = False
        If Not design Then
            allowed = Talbedex.ActionAllowed(BrideLia.ActionCodes.PRINTING_REPORTS)
        Else
            allowed = Talbedex.ActionAllowed(IDO.ReportDesign)
        End If
        If allowed Then
            If _frmPrintReport Is Nothing Then
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintReport Is Nothing Then
                    CreateFrmPrintReport(design)
                End If
                _frmPrintReport.MdiParent = frmMDI
                _frmPrintReport.Show()
            Else
                _frmPrintReport.Close()
                CType(Talbedex.Session, Session).TestLogin()
                If _frmPrintReport Is Nothing Then
                    CreateFrmPrintReport(design)
                End If
                _frmPrintReport.MdiParent = frmMDI
                _frmPrintReport.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other print windows, the report form takes the average flag and the light version
    ''' flag as constructor arguments. It also receives the extra uncertainty decimals before the
    ''' leases are registered.
    ''' </summary>
    Public Sub CreateFrmPrintReport(ByVal design As Boolean)
        Dim asFoundString As String = LangMan.GetuniversalText("AsFound", "As Found")
        Dim asLeftString As String = LangMan.GetuniversalText("AsLeft", "As Left")
        Dim avgString As String = LangMan.GetuniversalText("graph_AVG", "AVG")
        Dim printReportServices As New ReportServices(Talbedex.AppSettings.GeneralSettings.PlantSeparator.ToString(), asFoundString, asLeftString, avgString, (Not (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion)) And Talbedex.AppSettings.Calibration.ShowAverageResults, Talbedex.AppSettings, AddressOf Talbedex.GetReadingStatusText)
        Dim reportLayoutServices As New ReportLayout(CType(Talbedex.Session, Session))
        _frmPrintReport = New frmPrintReport(CType(Talbedex.Session, Session).User.UserID, Talbedex.Session, printReportServices, reportLayoutServices, AddressOf frmPrintReport_Closed, design, (Not (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion)) And CType(Talbedex.Session, Session).AppSettings.Calibration.ShowAverageResults, _
                                            CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion, CType(Talbedex.Session, Session).AppSettings.GeneralSettings.ShowUTCOffset)
        _frmPrintReport.SetUncertaintyDecimals(Talbedex.AppSettings.Calibration.AdditionalUncertaintyDecimals)
        Talbedex.RegisterLease(printReportServices)
        Talbedex.RegisterLease(reportLayoutServices)
        _frmPrintReport.ImageList = _ilsObjects
    End Sub

    ''' <summary>
    ''' Needs PRINTING_REPORTS. It uses the same counting and 100 item question as ObjectPrintLabel,
    ''' and adds the node to the report window.
    ''' </summary>
    Public Sub ObjectPrintReport(ByVal printObj As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectPrintReport
        If Talbedex.ActionAllowed(BrideLia.ActionCodes.PRINTING_REPORTS) Then
            If _frmPrintReport Is Nothing Then
                CreateFrmPrintReport(False)
                _frmPrintReport.MdiParent = frmMDI
                _frmPrintReport.Show()
            End If
            _frmPrintReport.Cursor = Cursors.WaitCursor
            Dim printNode As CarrierNode = printObj
            'finding out number of the position to be printed
            Dim posCount As Integer = 0
            If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Or TypeOf printNode.RenleRo Is ValleRo.RenleRo.RootFolder Then
                'this is a plant struct node, finding out number of the position to be printed
                If TypeOf printNode.RenleRo Is ValleRo.RenleRo.PlantItem Then
                    'this is a plant struct node, finding out number of the position to be printed
                    posCount = _frmPrintReport.reportLayoutServices.GetUnderlyingPosition(CType(printNode.RenleRo, ValleRo.RenleRo.PlantItem).Path)
                Else
                    'this is a sets node, finding out number of the position to be printed
                    posCount = _frmPrintReport.reportLayoutServices.GetUnderlyingPosition("")
                End If
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_poscount", "This Plant node contains %1 positions and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintReport.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintReport.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintReport.BxAddObjects(printNode)
                End If
            Else
                'an object on a plant struct node selected
                posCount = printNode.GetNodeCount(False)
                If posCount > 100 Then
                    Dim errorMessage As String = LangMan.GetDialogText("print_error_objcount", "This node contains %1 objects and it may take a long time to retrieve all the data from the database, are you sure you want to print them all? ", CStr(posCount))
                    If MessageBox.Show(errorMessage, _frmPrintReport.Text.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        _frmPrintReport.BxAddObjects(printNode)
                    End If
                Else
                    _frmPrintReport.BxAddObjects(printNode)
                End If
            End If

            _frmPrintReport.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Resets the report field, so the next request builds a new window.
    ''' </summary>
    Public Sub frmPrintReport_Closed(ByVal sender As Object, ByVal e As EventArgs)
        _frmPrintReport = Nothing
    End Sub

    Public Sub ObjectSendToManEntry(ByVal sendObj As CarrierNode) Implements QualeRia.AppComp.IActionHandler.ObjectSendToManEntry
    End Sub

    ''' <summary>
    ''' Needs the CalibrationExecute right, and then ObjectAllowedForCurrentUser for the node's
    ''' object. A refused object gets the checked-out warning. notActive is passed to the form
    ''' unchanged. BxNoErrorMessageException ends the attempt silently, and BxErrorMessageException
    ''' is shown to the user.
    ''' </summary>
    Public Sub ObjectEnterResult(ByVal objToAddTo As CarrierNode, ByVal notActive As Boolean) Implements QualeRia.AppComp.IActionHandler.ObjectEnterResult
        If Talbedex.ActionAllowed(IDO.CalibrationExecute) Then
            If Talbedex.ObjectAllowedForCurrentUser(objToAddTo.RenleRo, False) Then
                Try
                    Dim manEntrySettings As New MileRia.EntrySettings()
                    ' The expression reduces to: the module option is off, or the user holds the
                    ' date and time right. For example, with the option on and no right the result
                    ' is False. With the option off it is True whatever the right.
                    manEntrySettings.DateTimeEnabled = (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus AndAlso CType(Talbedex.Session, Session).ActionAllowed(IDO.CalibrationConfiguration_DateTime)) Or (CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso Not CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus AndAlso CType(Talbedex.Session, Session).ActionAllowed(IDO.CalibrationConfiguration_DateTime)) Or Not CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus
                    manEntrySettings.WarnIfCalibratorOverDue = CType(Talbedex.Session, Session).AppSettings.Calibration.CalibratorOverdue = ValtaRa.Constants.CalibratorOverdueWarning.YES
                    manEntrySettings.CertificateNumberEnabled = CType(Talbedex.Session, Session).AppSettings.CertGeneration.GenCert
                    manEntrySettings.SaveAsBothAllowed = CType(Talbedex.Session, Session).AppSettings.Calibration.AllowSaveAsBoth
                    manEntrySettings.ShowUncertainty = Not CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionLightVersion
                    manEntrySettings.DisplayInputAndOutput = CType(Talbedex.Session, Session).AppSettings.Calibration.DisplayOutputValuesByDefault
                    manEntrySettings.AutoScale = CType(Talbedex.Session, Session).AppSettings.Calibration.AutomaticGraphScaling
                    manEntrySettings.ErrorGraphScalingMultiplier = CType(Talbedex.Session, Session).AppSettings.Calibration.GetErrorGraphScalingMultiplier()
                    manEntrySettings.CalibratorSortOrder = CType(Talbedex.Session, Session).AppSettings.Calibration.CalibratorSortOrder
                    ' This call sets only the visibility flags and returns the same object, so it
                    ' does not undo the assignments above.
                    manEntrySettings = getHiddenFieldsForManEntry(manEntrySettings)
                    manEntrySettings.WorkorderVisible = CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.EnhancedWorkOrderHandling
                    manEntrySettings.AutomaticWorkOrderStatusUpdate = CType(Talbedex.Session, Session).AppSettings.GeneralSettings.AutomaticWorkOrderStatusUpdate AndAlso CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling
                    manEntrySettings.WorkOrderStatusUpdateAllowedAtSave = CType(Talbedex.Session, Session).ActionAllowed(IDO.WoUpdate_Others_ToDoDone_ActualStartEndDates) AndAlso CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.EnhancedWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.WoTriggerRule = "SAVED"
                    manEntrySettings.WorkOrderStatusUpdateAllowedAtApprove = CType(Talbedex.Session, Session).ActionAllowed(IDO.WoUpdate_Others_ToDoDone_ActualStartEndDates) AndAlso CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.EnhancedWorkOrderHandling AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.WoTriggerRule = "APPROVED"
                    manEntrySettings.DenyPointSkipping = CType(Talbedex.Session, Session).AppSettings.Calibration.DenyPointSkipping
                    manEntrySettings.RequireAbnormalPointNote = CType(Talbedex.Session, Session).AppSettings.Calibration.RequireAbnormalPointNote
                    manEntrySettings.ShowUtcOffset = CType(Talbedex.Session, Session).AppSettings.GeneralSettings.ShowUTCOffset
                    manEntrySettings.ChronologicalValidation = CType(Talbedex.Session, Session).AppSettings.Calibration.ChronologicalValidation
                    manEntrySettings.MobileSecurityPlus = CType(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso CType(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus


                    ' The node's object is cast to FuncBase, so only function nodes can be
                    ' calibrated here. Any other object throws InvalidCastException, which the
                    ' catches above do not handle.
                    Dim frmManEntry As New MileRia.frmManEntry(manEntrySettings, Talbedex.Session.GetInstrumentservices, Talbedex.Session.GetCalibratorServices(), Talbedex.Session, CType(objToAddTo.RenleRo, ValleRo.RenleRo.FuncBase), notActive, CType(Talbedex.Session, Session).GetSAMModuleOptions())

                    ' The form is kept for Dispose and shown without blocking. With the main form
                    ' as Owner, it stays above the main form and centers on it.
                    _frmManEntry = frmManEntry
                    frmManEntry.SelectedUser = CType(Talbedex.Session, Session).User
                    frmManEntry.Owner = frmMDI
                    frmManEntry.StartPosition = FormStartPosition.CenterParent
                    frmManEntry.Show()
                    'Update UI (Except Right Hand TreePanes if in Single User mode)
                    If Not CType(Talbedex.Session, Session).IsServerCallBacksAllowed Then
                        Talbedex.RefreshUI()
                    End If
                Catch ex As BxNoErrorMessageException
                Catch ex As BxErrorMessageException
                    MessageBox.Show(ex.Message, ex.Caption, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End Try
            Else
                ' The caption is the object's own text, so the user can see which item is checked
                ' out.
                MessageBox.Show(LangMan.GetuniversalText("ITEMCHECKEDOUT", "Another user has Checked Out the item your were about to Calibrate. Please wait until the item is Checked In again."), objToAddTo.RenleRo.ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks a function from the current tree selection and passes it to ObjectEnterResult. For a
    ''' position or device, the first linked PosFunc or unlinked DevFunc child is used. A selected
    ''' function is used directly. Any "No" to an inactive prompt ends the call, and any "Yes" marks
    ''' the item as inactive.
    ''' </summary>
    Public Sub ManEntryObjectEnterResult(ByVal toolBarButton As ToolBarButton)
        Dim selectedNode As NorleRen.Tree.CarrierNode = Nothing
        Dim inactiveItem As Boolean
        If Not SelectedTreeNode Is Nothing Then
            If TypeOf SelectedTreeNode.RenleRo Is Pos Or TypeOf SelectedTreeNode.RenleRo Is Dev Then
                ' expand data for node
                SelectedTreeNode.BxExpandDataForNode()
                ' Children that fail the linked test are skipped. If none passes, selectedNode
                ' stays Nothing and nothing opens.
                For Each funcTempNode As NorleRen.Tree.CarrierNode In SelectedTreeNode.Nodes
                    If Not funcTempNode Is Nothing Then
                        ' 3140ab
                        'Retreive only Active Functions/Devices
                        If (TypeOf funcTempNode.RenleRo Is PosFunc AndAlso CType(funcTempNode.RenleRo, PosFunc).IsLinked) _
                          Or (TypeOf funcTempNode.RenleRo Is ValleRo.RenleRo.DevFunc AndAlso Not CType(funcTempNode.RenleRo, ValleRo.RenleRo.DevFunc).IsLinked) Then
                            Dim messageText As String = LangMan.GetDialogText("ManEntry_inactive_item", "Selected Item is not active, do you want to calibrate it anyway?")
                            Dim captionPrefix As String = LangMan.GetDialogText("dragdrop_item", "Item: ")
                            ' if inactive object selected, don't calibrate it if answer is not 'YES' to this question
                            If Not funcTempNode.RenleRo.IsActive() Then
                                If MessageBox.Show(messageText, captionPrefix & funcTempNode.RenleRo.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                    selectedNode = funcTempNode
                                    inactiveItem = True
                                    Exit For
                                Else
                                    Exit Sub
                                End If
                            End If
                            ' if parent of active object is inactive, don't calibrate it if answer is not 'YES' to this question
                            If Not funcTempNode.Parent Is Nothing AndAlso TypeOf funcTempNode.Parent Is NorleRen.Tree.CarrierNode AndAlso Not funcTempNode.RenleRo Is Nothing Then
                                If Not CType(funcTempNode.Parent, CarrierNode).RenleRo.IsActive() Then
                                    If MessageBox.Show(messageText, captionPrefix & funcTempNode.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                        selectedNode = funcTempNode
                                        inactiveItem = True
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                            selectedNode = funcTempNode
                            Exit For
                        End If
                    End If
                Next
            ElseIf TypeOf SelectedTreeNode.RenleRo Is FuncBase Then
                ' 3140ab
                ' inactive object selected, don't calibrate it if answer is not 'YES' to this question
                Dim messageText As String = LangMan.GetDialogText("ManEntry_inactive_item", "Selected Item is not active, do you want to calibrate it anyway?")
                Dim captionPrefix As String = LangMan.GetDialogText("dragdrop_item", "Item: ")
                Dim selectedCarrierNode As NorleRen.Tree.CarrierNode = SelectedTreeNode
                ' On this path there is no Exit after a "Yes", so an inactive function under an
                ' inactive parent brings up both questions in turn. A "No" to either ends the
                ' call.
                If Not SelectedTreeNode.RenleRo.IsActive() Then
                    If MessageBox.Show(messageText, captionPrefix & SelectedTreeNode.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        selectedNode = selectedCarrierNode
                        inactiveItem = True
                    Else
                        Exit Sub
                    End If
                End If

                ' if parent of active object is inactive, don't calibrate it if answer is not 'YES' to this question
                If Not SelectedTreeNode.Parent Is Nothing AndAlso TypeOf SelectedTreeNode.Parent Is NorleRen.Tree.CarrierNode AndAlso Not SelectedTreeNode Is Nothing Then
                    If Not CType(SelectedTreeNode.Parent, CarrierNode).RenleRo.IsActive() Then
                        If MessageBox.Show(messageText, captionPrefix & SelectedTreeNode.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            selectedNode = selectedCarrierNode
                            inactiveItem = True
                        Else
                            Exit Sub
                        End If
                    End If
                End If
                ' The selected function is always used on this path. The questions above only
                ' decide whether the call ends and whether the inactive flag is set.
                selectedNode = selectedCarrierNode
            End If
            If Not selectedNode Is Nothing Then
                ObjectEnterResult(selectedNode, inactiveItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the modal position wizard over five data views. On OK, it ends their edits in a fixed
    ''' order inside a transaction that holds two database locks. Cancel rolls everything back, and
    ''' each catch undoes the partial work. Cached result rows are cleared here and again in
    ''' Finally, around all of the wizard's database work.
    ''' </summary>
    Public Sub ActivateWizard()
        Dim dbCmd As New CytaTor.TalbedexDbCommand("")
        dbCmd.removeAllCachedResultsRow()

        CType(Talbedex.Session, Session).TestLogin()

        ' check if limits of numbers of items is reached for each targettype
        Talbedex.Session.TestItemCountLimits(BrideLia.TargetTypes.Position)
        Talbedex.Session.TestItemCountLimits(BrideLia.TargetTypes.Device)
        Talbedex.Session.TestItemCountLimits(BrideLia.TargetTypes.PositionFunction)
        Talbedex.Session.TestItemCountLimits(BrideLia.TargetTypes.DeviceFunction) ' the function the template gives the device
        Talbedex.Session.TestItemCountLimits(BrideLia.TargetTypes.PositionFunction) ' the procedure's function

        'First create Dataviews
        Dim posView1 As New PosView
        Dim devView1 As New DevView
        Dim funcViewTemplate As New FuncTemplSelect
        Dim funcView1 As New FuncView
        Dim procedureView As New QualeRia.DataForm.CalProcedure

        ' This list order is the order handed to frmWizard, and also the order in which CreateNew
        ' runs and the views are disposed.
        Dim tabbedDtViews As New ArrayList
        tabbedDtViews.Add(posView1)
        tabbedDtViews.Add(devView1)
        tabbedDtViews.Add(funcViewTemplate)
        tabbedDtViews.Add(funcView1)
        tabbedDtViews.Add(procedureView)

        'Flag automatic creation
        CType(devView1.BxDataSource, BrideLia.DataAware.DevViewData).AutoCreated = True
        'Flag wizarded
        CType(devView1.BxDataSource, BrideLia.DataAware.DevViewData).Wizarded = True
        CType(posView1.BxDataSource, BrideLia.DataAware.PosViewData).Wizarded = True
        ' The new position starts with the POS_DEV image index, one of the states OnObjectSelected
        ' accepts for manual entry.
        CType(posView1.BxDataSource, BrideLia.DataAware.PosViewData).ImageIndex = ValleRo.RenleRo.ImageIndexes.POS_DEV
        CType(funcView1.BxDataSource, BrideLia.DataAware.FuncViewData).Wizarded = True
        CType(procedureView.BxDataSource, BrideLia.DataAware.CalProcedureData).Wizarded = True

        ' The cross links let the views use each other. The template view reaches the function and
        ' procedure views, the procedure view reaches the function view, and the position and
        ' device views reach each other.
        funcViewTemplate.BxWizardFuncView = funcView1
        funcViewTemplate.BxWizardProcedureView = procedureView
        procedureView.BxWizardFuncView = funcView1
        posView1.BxWizardDevView = devView1
        devView1.BxWizardPosView = posView1

        Dim newFunc As Integer
        Dim callNewFunc As Boolean = False
        Dim frmWiz As PriroVio.frmWizard = Nothing

        Try
            ' The transaction starts before CreateNew, so a cancelled dialog or any exception can
            ' roll back what the new objects wrote.
            CType(Talbedex.Session, Session).BeginTransaction()
            For Each dtView As DtViewBase In tabbedDtViews
                dtView.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices()
                dtView.BxElectronicSignatureTarget = -1
            Next

            'Load them and create new object
            For Each oCreatable As ValleRo.ICreatable In tabbedDtViews
                oCreatable.CreateNew()
            Next

            'Start Wizard
            frmWiz = New PriroVio.frmWizard(LangMan.GetuniversalText("PositionWizardCaption", "Position Wizard"), tabbedDtViews)
            frmWiz.Height = 400
            If frmWiz.ShowDialog = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()
                Dim oSignature As ValleRo.RenleRo.Signature = Nothing
                Dim signatureServices As ValleRo.ElectronicSignature.IElectronicSignatureClientEmbedder = Nothing
                ' With electronic signatures on, the signature is verified before any lock or
                ' save. A BxSignatureException here goes to the signature catch and leaves no data
                ' behind.
                If CType(Talbedex.Session, Session).AppSettings.AuditTrail.ElectronicSignature Then
                    signatureServices = Talbedex.ElectronicSignatureHandler

                    'sign
                    oSignature = signatureServices.VerifySignature(ValleRo.BxConst.ApproveTypes.RegularApprove, ValleRo.BxConst.QSignatureTargets.POSCODE, posView1.BxViewID & " + " & devView1.BxViewID)
                End If

                ' disable Mainform - FrmMDI.
                frmMDI.Cursor = Cursors.WaitCursor

                ' Both locks are taken before the first EndEdit. They are released after the
                ' saves, before the commit, and also in each catch.
                CType(Talbedex.Session, Session).ReserveDataBase(BrideLia.Session.dblocks.Locations)
                CType(Talbedex.Session, Session).ReserveDataBase(BrideLia.Session.dblocks.InstrumentsAndCalibrators)

                ' The position is saved first because the device needs it through BxGetPos. The
                ' function takes the position as owner, and the procedure needs the function's
                ' code, which exists only after the function is saved.
                CType(posView1, IEditableObject).EndEdit()

                devView1.Position = posView1.BxGetPos()
                CType(devView1, IEditableObject).EndEdit()
                CType(funcViewTemplate, IEditableObject).EndEdit() 'BXH-1188


                funcView1.OwnerObj = posView1.BxGetPos
                CType(funcView1, IEditableObject).EndEdit()
                procedureView.OwnerFuncCode = funcView1.FuncObj.FuncCode
                CType(procedureView, IEditableObject).EndEdit()

                ' The flag is True only while the function is copied to the device. The
                ' BxErrorMessageException catch shows its message only when the failure happened
                ' during this copy.
                callNewFunc = True
                newFunc = Talbedex.Session.CreateFunctionForDeviceByCopy(funcView1.FuncObj.FuncCode, CType(devView1.BxDataSource.RenleRo, Dev).DevCode)
                callNewFunc = False

                ' Links the position function to a device function built from the newly copied
                ' code, tying the new position and device together.
                Talbedex.Session.Link(False, CType(funcView1.FuncObj, ValleRo.RenleRo.PosFunc), New DevFunc("", newFunc, False))

                ' signature - check waver
                If CType(Talbedex.Session, Session).AppSettings.AuditTrail.ElectronicSignature Then
                    ' The signature is stored only after the position and device exist, and it
                    ' references both.
                    signatureServices.SaveSignatureData(oSignature, posView1.BxGetPos(), devView1.BxGetDev())
                End If

                'and release
                CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.Locations)
                CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.InstrumentsAndCalibrators)

                CType(Talbedex.Session, Session).CommitTransaction()
            Else
                CType(posView1, IEditableObject).CancelEdit()
                CType(devView1, IEditableObject).CancelEdit()
                CType(funcViewTemplate, IEditableObject).CancelEdit()
                CType(funcView1, IEditableObject).CancelEdit()
                CType(procedureView, IEditableObject).CancelEdit()
                CType(Talbedex.Session, Session).RollbackTransaction()
            End If
            ' Reached only when no exception occurred. Finally disposes the wizard in every case.
            frmWiz.Close()
        Catch esig As BxSignatureException
            ' Only views whose edit is still open are cancelled, because some may already have
            ' ended their edit before the failure.
            If posView1.BxEditActiveFlag Then
                CType(posView1, IEditableObject).CancelEdit()
            End If

            If devView1.BxEditActiveFlag Then
                CType(devView1, IEditableObject).CancelEdit()
            End If

            If funcViewTemplate.BxEditActiveFlag Then
                CType(funcViewTemplate, IEditableObject).CancelEdit()
            End If

            If funcView1.BxEditActiveFlag Then
                CType(funcView1, IEditableObject).CancelEdit()
            End If

            If procedureView.BxEditActiveFlag Then
                CType(procedureView, IEditableObject).CancelEdit()
            End If

            CType(Talbedex.Session, Session).RollbackTransaction()
            ' Roll back DataViews anyway.
            posView1.RollBackAdd()
            CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.Locations)
            CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.InstrumentsAndCalibrators)

            ' A failed signature (the user is locked) ends the whole application after the rollback and lock
            ' release. Any other signature status only refreshes the UI.
            If esig.SignStatus = ValleRo.EN_LoginErrors.UserLocked Then
                Application.Exit()
            Else
                Talbedex.RefreshUI()
            End If
        Catch e As BxErrorMessageException
            ' This catch cancels no open edits. It rolls back the add and the transaction,
            ' releases both locks, refreshes the UI, and shows a message only for a failure during
            ' the function copy.
            posView1.RollBackAdd()
            CType(Talbedex.Session, Session).RollbackTransaction()
            CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.Locations)
            CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.InstrumentsAndCalibrators)
            Talbedex.RefreshUI()
            If callNewFunc Then
                Dim msgHead As String = LangMan.GetuniversalText("error_heading")
                Dim msg As String = LangMan.GetDialogText("Wizard_error", "Error '%1' occured during Wizard. Data saving canceled", e.Message)
                MessageBox.Show(msg, msgHead, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Catches any other exception. It cancels open edits, rolls back, releases both locks
            ' and refreshes the UI, then always shows the wizard error with the exception's text.
            If posView1.BxEditActiveFlag Then
                CType(posView1, IEditableObject).CancelEdit()
            End If

            If devView1.BxEditActiveFlag Then
                CType(devView1, IEditableObject).CancelEdit()
            End If

            If funcViewTemplate.BxEditActiveFlag Then
                CType(funcViewTemplate, IEditableObject).CancelEdit()
            End If

            If funcView1.BxEditActiveFlag Then
                CType(funcView1, IEditableObject).CancelEdit()
            End If

            If procedureView.BxEditActiveFlag Then
                CType(procedureView, IEditableObject).CancelEdit()
            End If

            CType(Talbedex.Session, Session).RollbackTransaction()
            posView1.RollBackAdd()
            CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.Locations)
            CType(Talbedex.Session, Session).ReleaseDataBase(BrideLia.Session.dblocks.InstrumentsAndCalibrators)
            Talbedex.RefreshUI()
            Dim msgHead As String = LangMan.GetuniversalText("error_heading", "Error")
            Dim msg As String = LangMan.GetDialogText("Wizard_error", "Error '%1' occured during Wizard. Data saving canceled", ex.Message)
            MessageBox.Show(msg, msgHead, MessageBoxButtons.OK)
        Finally
            ' enable Mainform - FrmMDI.
            frmMDI.Cursor = Cursors.Default
            ' Each view is disposed as a Control, whatever path ended the wizard, so each one must
            ' derive from Control.
            For Each d As Control In tabbedDtViews
                d.Dispose()
            Next
            If frmWiz IsNot Nothing Then frmWiz.Dispose()
            dbCmd.removeAllCachedResultsRow()
        End Try
    End Sub

    ''' <summary>
    ''' Installed as the global viewer in the constructor. It needs the view right or the write
    ''' right. The dialog is given the write, audit trail printing and report design rights
    ''' separately, opens on the given id, and is disposed after it closes.
    ''' </summary>
    Private Sub ViewAuditTrailRecord(ByVal id As Integer)
        If Not (Talbedex.ActionAllowed(IDO.AuditTrailView) OrElse CType(Talbedex.Session, Session).ActionAllowed(IDO.AuditTrailWrite)) Then
            Return
        End If
        frmMDI.Cursor = Cursors.WaitCursor
        Dim auditTrailDialog As New LanviDor.frmAuditTrail(Talbedex.Session.AuditTrailServices, CType(Talbedex.Session, Session).ActionAllowed(IDO.AuditTrailWrite), id, CType(Talbedex.Session, Session).ActionAllowed(BrideLia.ActionCodes.PRINTING_AUDIT_TRAIL), CType(Talbedex.Session, Session).ActionAllowed(IDO.ReportDesign), Talbedex.Session, Talbedex.AppSettings)
        auditTrailDialog.StartPosition = FormStartPosition.CenterParent
        auditTrailDialog.setSelectedRow(id)
        ' The wait cursor is reset before the modal dialog opens, so the main form does not show a
        ' busy cursor while the dialog is in use.
        frmMDI.Cursor = Cursors.Default
        auditTrailDialog.ShowDialog()
        auditTrailDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Starts with every field visible. It then turns off each field that the hidden field service
    ''' lists for the result table and the procedure table. Unknown names are ignored. For example,
    ''' a list holding "ENVTEMPAFTER" and "UFBOOLEAN2" hides EnvTemp2 and FreeCheck2 and leaves the
    ''' rest visible.
    ''' </summary>
    Private Function getHiddenFieldsForManEntry(ByVal settingsToUpdate As MileRia.EntrySettings) As MileRia.EntrySettings
        settingsToUpdate.CalNoteVisible = True
        settingsToUpdate.DevTempVisible = True
        settingsToUpdate.EnvHumiVisible = True
        settingsToUpdate.EnvPressureVisible = True
        settingsToUpdate.EnvTempVisible = True
        settingsToUpdate.EnvTemp2Visible = True
        settingsToUpdate.InCalibTempVisible = True
        settingsToUpdate.OutCalibTempVisible = True
        settingsToUpdate.RJTempVisible = True
        settingsToUpdate.WorkTimeUsedVisible = True

        settingsToUpdate.AdjustIfVisible = True
        settingsToUpdate.AdjustToVisible = True
        settingsToUpdate.DontAdjustIfVisible = True
        settingsToUpdate.BeforeNoteVisible = True
        settingsToUpdate.AdjustNoteVisible = True
        settingsToUpdate.AfterNoteVisible = True

        settingsToUpdate.InputUncertaintyVariable1Visible = True
        settingsToUpdate.InputUncertaintyVariable2Visible = True
        settingsToUpdate.InputUncertaintyVariable3Visible = True
        settingsToUpdate.InputUncertaintyVariable4Visible = True
        settingsToUpdate.OutputUncertaintyVariable1Visible = True
        settingsToUpdate.OutputUncertaintyVariable2Visible = True
        settingsToUpdate.OutputUncertaintyVariable3Visible = True
        settingsToUpdate.OutputUncertaintyVariable4Visible = True

        'userfields
        settingsToUpdate.FreeText1Visible = True
        settingsToUpdate.FreeText2Visible = True
        settingsToUpdate.FreeText3Visible = True
        settingsToUpdate.FreeText4Visible = True
        settingsToUpdate.FreeText5Visible = True
        settingsToUpdate.FreeCheck1Visible = True
        settingsToUpdate.FreeCheck2Visible = True
        settingsToUpdate.FreeCheck3Visible = True
        settingsToUpdate.FreeCheck4Visible = True
        settingsToUpdate.FreeCheck5Visible = True

        For Each s As String In Talbedex.Session.GetHiddenFieldServices().GetHiddenFieldsListForTable("CALREPEATHISTORY")
            Select Case s
                Case "CALNOTE"
                    settingsToUpdate.CalNoteVisible = False
                Case "DEVTEMP"
                    settingsToUpdate.DevTempVisible = False
                Case "ENVHUMI"
                    settingsToUpdate.EnvHumiVisible = False
                Case "ENVPRESSURE"
                    settingsToUpdate.EnvPressureVisible = False
                Case "ENVTEMP"
                    settingsToUpdate.EnvTempVisible = False
                Case "ENVTEMPAFTER"
                    settingsToUpdate.EnvTemp2Visible = False
                Case "ICALIBTEMP"
                    settingsToUpdate.InCalibTempVisible = False
                Case "OCALIBTEMP"
                    settingsToUpdate.OutCalibTempVisible = False
                Case "RJTEMP"
                    settingsToUpdate.RJTempVisible = False
                Case "WORKTIMEUSED"
                    settingsToUpdate.WorkTimeUsedVisible = False
                'uncertainties
                Case "INPUTUNCERTAINTYVARIABLE1"
                    settingsToUpdate.InputUncertaintyVariable1Visible = False
                Case "INPUTUNCERTAINTYVARIABLE2"
                    settingsToUpdate.InputUncertaintyVariable2Visible = False
                Case "INPUTUNCERTAINTYVARIABLE3"
                    settingsToUpdate.InputUncertaintyVariable3Visible = False
                Case "INPUTUNCERTAINTYVARIABLE4"
                    settingsToUpdate.InputUncertaintyVariable4Visible = False
                Case "OUTPUTUNCERTAINTYVARIABLE1"
                    settingsToUpdate.OutputUncertaintyVariable1Visible = False
                Case "OUTPUTUNCERTAINTYVARIABLE2"
                    settingsToUpdate.OutputUncertaintyVariable2Visible = False
                Case "OUTPUTUNCERTAINTYVARIABLE3"
                    settingsToUpdate.OutputUncertaintyVariable3Visible = False
                Case "OUTPUTUNCERTAINTYVARIABLE4"
                    settingsToUpdate.OutputUncertaintyVariable4Visible = False

                'userfields
                Case "UFTEXT1"
                    settingsToUpdate.FreeText1Visible = False
                Case "UFTEXT2"
                    settingsToUpdate.FreeText2Visible = False
                Case "UFTEXT3"
                    settingsToUpdate.FreeText3Visible = False
                Case "UFTEXT4"
                    settingsToUpdate.FreeText4Visible = False
                Case "UFTEXT5"
                    settingsToUpdate.FreeText5Visible = False
                Case "UFBOOLEAN1"
                    settingsToUpdate.FreeCheck1Visible = False
                Case "UFBOOLEAN2"
                    settingsToUpdate.FreeCheck2Visible = False
                Case "UFBOOLEAN3"
                    settingsToUpdate.FreeCheck3Visible = False
                Case "UFBOOLEAN4"
                    settingsToUpdate.FreeCheck4Visible = False
                Case "UFBOOLEAN5"
                    settingsToUpdate.FreeCheck5Visible = False
            End Select
        Next
        ' Only the adjustment and note fields come from the procedure table. The other flags keep
        ' whatever the result table loop left.
        For Each s As String In Talbedex.Session.GetHiddenFieldServices().GetHiddenFieldsListForTable("CALPROCEDURE")
            Select Case s
                Case "ADJUSTIFERROR"
                    settingsToUpdate.AdjustIfVisible = False
                Case "ADJUSTTOERROR"
                    settingsToUpdate.AdjustToVisible = False
                Case "DONTADJUSTIFERROR"
                    settingsToUpdate.DontAdjustIfVisible = False
                Case "BEFORENOTE"
                    settingsToUpdate.BeforeNoteVisible = False
                Case "ADJUSTNOTE"
                    settingsToUpdate.AdjustNoteVisible = False
                Case "AFTERNOTE"
                    settingsToUpdate.AfterNoteVisible = False
            End Select
        Next
        Return settingsToUpdate
    End Function

    ''' <summary>
    ''' Does nothing unless disposing is True. Being Overridable lets a derived class add its own
    ''' cleanup and then call this one.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Ownership: the ImageList given to the constructor is disposed here, so callers must
            ' not use it after this handler is disposed. The settings object belongs to the
            ' session and is only released. Open windows are disposed as well.
            If _ilsObjects IsNot Nothing Then _ilsObjects.Dispose()
            If _frmContainer IsNot Nothing Then _frmContainer.Dispose()
            If _frmDevQuery IsNot Nothing Then _frmDevQuery.Dispose()
            If _frmPlantStruct IsNot Nothing Then _frmPlantStruct.Dispose()
            If _frmManEntry IsNot Nothing Then _frmManEntry.Dispose()
            If _frmPosSets IsNot Nothing Then _frmPosSets.Dispose()
            If _frmDevSets IsNot Nothing Then _frmDevSets.Dispose()
            If _frmCalSend IsNot Nothing Then _frmCalSend.Dispose()
            If _frmCalRecv IsNot Nothing Then _frmCalRecv.Dispose()
            If _frmPrintLabel IsNot Nothing Then _frmPrintLabel.Dispose()
            If _frmPrintCert IsNot Nothing Then _frmPrintCert.Dispose()
            If _frmPrintReport IsNot Nothing Then _frmPrintReport.Dispose()
            If _frmPrintHistory IsNot Nothing Then _frmPrintHistory.Dispose()
            If _appSettingsCopy IsNot Nothing Then _appSettingsCopy = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs the full cleanup, then tells the garbage collector that no finalization is needed for
    ''' this instance.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
