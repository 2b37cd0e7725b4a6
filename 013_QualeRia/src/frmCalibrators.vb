' Maintains calibrators, their modules and module ranges. Each tab of TabControl1 has a tree
' filled from a query chosen in a combo box. Selecting a node reaches ObjectSelected, which loads
' the object into one of three data views docked in panContainer and hands that view to
' EditButtonBar1 for editing. The button bar's BxEditActivated and BxEditEnded events set and
' clear _bEdit. While it is set, tree selection, tab switching and most menus are locked.
' curCalibrator and curCalModule carry the last selected objects into the add, copy and
' module-install actions, which open modal dialogs and then rebuild both trees.
Option Explicit On

Imports ValleRo.RenleRo
Imports BrideLia.DataTree
Imports JalriZo
Imports JalriZo.Button
Imports JalriZo.GeneralTexts
Imports QualeRia.DataForm.CalibView


''' <summary>
''' Implements ITreeHandler so both trees can report node selection back to this form through
''' BxTreeHandler.
''' </summary>
Public Class frmCalibrators
    Implements NorleRen.Tree.ITreeHandler


    ''' <summary>
    ''' Mirrors the button bar's edit state. While True, ObjectSelected and TabControl1_Click return
    ''' at once, so the object in the open view cannot be swapped out mid-edit.
    ''' </summary>
    Private _bEdit As Boolean = False
    ''' <summary>
    ''' Name of the list that started the most recent drag. Each DragDrop handler compares it with
    ''' the other list's name, so a drop back onto the source list does nothing.
    ''' </summary>
    Private DragDropSender As String

    ''' <summary>
    ''' Created on the first module or range selection and reused afterwards. Menu handlers also ask
    ''' its CalibModuleViewData1 whether a range may be added to the current module.
    ''' </summary>
    Private CalModuleDataView As QualeRia.DataForm.CalModuleView
    ''' <summary>
    ''' Created on the first range selection and reused; DeleteItem calls its Delete when a range is
    ''' selected.
    ''' </summary>
    Private CalRangeDataView As QualeRia.DataForm.CalModuleRangeView


#Region "   data view element"

    ''' <summary>
    ''' Declared WithEvents so CalibratorDataView_BxCalibratorAdded can handle its BxCalibratorAdded
    ''' event.
    ''' </summary>
    Private WithEvents CalibratorDataView As QualeRia.DataForm.CalibView

    ''' <summary>
    ''' TabControl1 index saved when editing starts; TabControl1_SelectedIndexChanged restores it
    ''' while the trees are locked.
    ''' </summary>
    Private Tab1Page As Integer
    ''' <summary>
    ''' Options handed to the calibrator detection dialog and the options dialog.
    ''' </summary>
    Private _Options As VeltaRia.TOptions
    ''' <summary>
    ''' Localized default prompt captured in New(). An exception message may overwrite the label, so
    ''' this value is put back when a node of no supported type is selected.
    ''' </summary>
    Private sErrorText As String
    ''' <summary>
    ''' Shared image list given to every view, tree and list the form creates.
    ''' </summary>
    Private _ImageList As System.Windows.Forms.ImageList
#End Region

    ''' <summary>
    ''' Calls New() first, so the designer controls and localized texts exist. Each tree is then
    ''' prepared in the same order: freeze updates, attach the session, bind its query combo, pick
    ''' the default query and apply it, attach this form as handler, and load the tree. The query
    ''' must be set before the first BxUpdateFromSource, or the tree would load without one.
    ''' </summary>
    Public Sub New(ByVal ilsObjects As ImageList, ByVal options As VeltaRia.TOptions)
        Me.New()
        Me._ImageList = ilsObjects
        Me._Options = options

        Me.CalibratorsTreeView1.FreezeUpdates()
        Me.CalibratorsTreeView1.Session = Talbedex.Session


        Me.cboCalibratorQuery.ImageList = ilsObjects

        ' The combo lists the query objects owned by the tree view source, so the selected item is
        ' the same instance the tree later receives as its Query.
        Me.cboCalibratorQuery.BxListSource = Me.CalibratorsTreeView1.CalibratorQueryList
        Me.cboCalibratorQuery.BxUpdateFromSource()

        Me.cboCalibratorQuery.SelectedItem = Me.CalibratorsTreeView1.CalibratorQueryList.GetDefaultQuery()


        ' SelectionChangeCommitted is raised only by user action, not by setting SelectedItem in
        ' code, so the handler is called directly to push the default query into the tree. If the
        ' default is a due-within query, its date dialog opens during construction.
        Me.cboCalibratorQuery_SelectionChangeCommitted(Me, New EventArgs)

        Me.treeCalibrator.ImageList = ilsObjects
        ' From here on, node selections in this tree arrive in ObjectSelected.
        Me.treeCalibrator.BxTreeHandler = Me
        Me.CalibratorsTreeView1.AllowUpdates(False)
        Me.treeCalibrator.BxUpdateFromSource(True)

        Me.CalibratorModulesTreeView1.FreezeUpdates()
        Me.CalibratorModulesTreeView1.Session = Talbedex.Session

        Me.cboModuleQuery.ImageList = ilsObjects

        Me.cboModuleQuery.BxListSource = Me.CalibratorModulesTreeView1.CalibratorModuleQueryList
        Me.cboModuleQuery.BxUpdateFromSource()

        Me.cboModuleQuery.SelectedItem = Me.CalibratorModulesTreeView1.CalibratorModuleQueryList.GetDefaultQuery()

        ' Same step as for the calibrator combo: pushes the default module query into
        ' CalibratorModulesTreeView1 before the tree first loads.
        Me.cboModuleQuery_SelectionChangeCommitted(Me, New EventArgs)

        Me.treeCalModule.ImageList = ilsObjects
        Me.treeCalModule.BxTreeHandler = Me
        Me.CalibratorModulesTreeView1.AllowUpdates(False)
        Me.treeCalModule.BxUpdateFromSource(True)

        Me.CompatibleModulesList1.Session = Talbedex.Session

        Me.FreeModulesBxListView.SmallImageList = ilsObjects

        Me.ModuleByCalibratorList1.Session = Talbedex.Session

        Me.InstalledModBxListView.SmallImageList = ilsObjects

        Me.EditButtonBar1.HelpURL = Me.BxHelpURL


        ' Selects the first child of the root node. Each level is checked, so an empty tree or a
        ' root with no children leaves nothing selected.
        If Me.treeCalibrator.Nodes.Count > 0 Then
            If Me.treeCalibrator.Nodes(0).Nodes.Count > 0 Then
                If Not (Me.treeCalibrator.Nodes(0).FirstNode Is Nothing) Then
                    Me.treeCalibrator.SelectedNode = Me.treeCalibrator.Nodes(0).FirstNode
                End If
            End If
        End If
        If Me.treeCalModule.Nodes.Count > 0 Then
            If Me.treeCalModule.Nodes(0).Nodes.Count > 0 Then
                If Not (Me.treeCalModule.Nodes(0).FirstNode Is Nothing) Then
                    Me.treeCalModule.SelectedNode = Me.treeCalModule.Nodes(0).FirstNode
                End If
            End If
        End If


        ' The button and the menu item both depend on ActionAllowed(-3502). SetMenuState later
        ' recomputes the button and also disables it during editing.
        Me.butDetectCal.Enabled = Talbedex.Session.ActionAllowed(-3502)

        Me.mnuToolsDetectCalibrator.Enabled = Talbedex.Session.ActionAllowed(-3502)

        Me.treeCalibrator.Select()


    End Sub

    ''' <summary>
    ''' Designer constructor. Each GetFormText or GetMenuText call passes a lookup key and the
    ''' English text used as fallback. Main-menu items and their popup twins share one key, so both
    ''' always show the same caption.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.TabCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "tabCalibrator", "Calibrators", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.TabModule.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "tabModule", "Modules", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.TabData.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "TabData", "Properties", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.TabInstallModules.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "TabInstallModules", "Installed Modules", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)

        'menu items
        Me.mnuFile.Text = TalbedexLang.LangMan.GetMenuText("mnuFile", "&File", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNew.Text = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.MenuItemNew.Text = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "&Delete", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.MenuItemDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "&Delete", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.MenuItemCopy.Text = TalbedexLang.LangMan.GetMenuText("mnuCopy", "Copy...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuCopy.Text = TalbedexLang.LangMan.GetMenuText("mnuCopy", "Copy...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuEdit.Text = TalbedexLang.LangMan.GetMenuText("mnuEditRecord", "&Edit Record", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuCancel.Text = TalbedexLang.LangMan.GetMenuText("mnuCancel", "C&ancel Record", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuSave.Text = TalbedexLang.LangMan.GetMenuText("mnuSave", "&Save Record", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuClose.Text = TalbedexLang.LangMan.GetMenuText("mnuClose", "&Close", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuHelp.Text = TalbedexLang.LangMan.GetMenuText("mnuHelp", "&Help", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuTools.Text = TalbedexLang.LangMan.GetMenuText("mnuTools", "&Tools", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuToolsOptions.Text = TalbedexLang.LangMan.GetMenuText("mnuToolsOptions", "&Options...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuToolsRefresh.Text = TalbedexLang.LangMan.GetMenuText("mnuToolsRefresh", "&Refresh", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)

        Me.mnuDatabase.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuDatabase", "&Database", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNewCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuNewCalibrator", "&Calibrator...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNewItemCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuNewCalibrator", "&Calibrator...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNewModule.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuNewModule", "&Module...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNewItemModule.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuNewModule", "&Module...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNewModuleRange.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuNewModuleRange", "Module &Range...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuNewItemModuleRange.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuNewModuleRange", "Module &Range...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuDBCalibratorManufacturers.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuDBCalibratorManufacturers", "Calibrator &Manufacturers...", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        Me.mnuToolsDetectCalibrator.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "mnuToolsDetectCalibrator", "&Detect Calibrator", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)


        Me.lblErrorMessage.Text = TalbedexLang.LangMan.GetFormText("frmCalibrators", "lblErrorMessage", "Pick from the list an Item to be viewed", TalbedexLang.LangMan.ReturnTextTypes.NORMAL)
        ' Kept so ObjectSelected can restore the default prompt after an error message replaced
        ' the label text.
        Me.sErrorText = Me.lblErrorMessage.Text
        ' The form opens in browse state, with Save and Cancel disabled and the other main menus
        ' enabled.
        SetMenuState(False)
    End Sub

#Region "   Tree Proc"
    ''' <summary>
    ''' Chooses the branch by the runtime type of the node's object. A Calibrator loads CalibView
    ''' and the install-modules tab. A CalModule or CalModuleRange loads its view without that tab.
    ''' Any other object shows the prompt label. In each branch a BxErrorMessageException shows its
    ''' message and detaches the button bar from every view, so nothing can be edited. At the end
    ''' panContainer is visible exactly when the message label is hidden.
    ''' </summary>
    Public Sub ObjectSelected(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectSelected
        ' Ignored while editing, so the object held by the open view cannot change under the user.
        If _bEdit Then Exit Sub
        If Not carrierNode Is Nothing Then

            Try
                Cursor.Current = Cursors.WaitCursor

                ' Cleared first so a failed load, or a node of another type, leaves no stale
                ' current object. The menu and popup handlers test curCalModule to decide whether
                ' range items appear.
                Me.curCalModule = Nothing
                Me.curCalibrator = Nothing

                Me.TabInstallModules.Visible = False

                If TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Calibrator Then

                    ' TabControl2 holds TabData plus, optionally, TabInstallModules. A count below
                    ' 2 means a module or range selection removed the install tab earlier, so it
                    ' is added back.
                    If Me.TabControl2.Controls.Count < 2 Then
                        Me.TabControl2.Controls.Add(Me.TabInstallModules)
                    End If
                    ' Both module lists get the calibrator before the view loads, so the
                    ' BxUpdateFromSource calls below read lists bound to the new calibrator.
                    Me.ModuleByCalibratorList1.Calibrator = CType(carrierNode.RenleRo, Calibrator)
                    Me.CompatibleModulesList1.Calibrator = CType(carrierNode.RenleRo, Calibrator)

                    ' The view is created and docked only once; later selections reuse it through
                    ' BxSetObjAndGetData.
                    If CalibratorDataView Is Nothing Then
                        Me.CalibratorDataView = New QualeRia.DataForm.CalibView()
                        CalibratorDataView.ImageList = Me._ImageList
                        ShowView(CalibratorDataView)
                    End If


                    Try
                        CalibratorDataView.BxSetObjAndGetData(CType(carrierNode.RenleRo, Calibrator))
                        lblErrorMessage.Visible = False
                        CalibratorDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = CalibratorDataView

                        ' Set only after the data loaded without error, so a failed load leaves
                        ' curCalibrator Nothing.
                        Me.curCalibrator = CType(carrierNode.RenleRo, Calibrator)
                        Me.TabInstallModules.Visible = True

                        Me.InstalledModBxListView.BxUpdateFromSource()
                        Me.FreeModulesBxListView.BxUpdateFromSource()
                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.CalModule Then
                    ' Modules have no installed-module page, so TabData is selected and the
                    ' install tab is removed if present.
                    TabControl2.SelectedTab = TabData
                    If TabControl2.Controls.Count > 1 Then
                        Me.TabControl2.Controls.Remove(Me.TabInstallModules)
                    End If
                    If CalModuleDataView Is Nothing Then
                        Me.CalModuleDataView = New QualeRia.DataForm.CalModuleView(QualeRia.DataForm.CalModuleView.ViewModes.MAINT_EDIT)
                        CalModuleDataView.ImageList = Me._ImageList
                        ShowView(CalModuleDataView)
                    End If

                    Try
                        ' If the parent node holds a Calibrator, as when a module is opened under
                        ' a calibrator in the calibrator tree, that calibrator becomes current and
                        ' is passed to the view. Otherwise curCalibrator stays Nothing from the
                        ' reset above.
                        If Not carrierNode.Parent Is Nothing Then
                            If TypeOf CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo Is Calibrator Then
                                Me.curCalibrator = CType(CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, Calibrator)
                            End If
                        End If

                        CalModuleDataView.Calibrator = Me.curCalibrator
                        CalModuleDataView.BxSetObjAndGetData(CType(carrierNode.RenleRo, CalModule))
                        lblErrorMessage.Visible = False
                        CalModuleDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = CalModuleDataView

                        ' curCalModule is set only after the view loaded successfully.
                        Me.curCalModule = CType(carrierNode.RenleRo, CalModule)

                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try
                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.CalModuleRange Then
                    TabControl2.SelectedTab = TabData
                    If TabControl2.Controls.Count > 1 Then
                        Me.TabControl2.Controls.Remove(Me.TabInstallModules)
                    End If
                    ' When CalModuleDataView does not exist yet, it is created here and loaded
                    ' with the parent module. It then exists when the menu handlers query
                    ' IsModuleRangeAddingAllowed with curCalModule set to that module. If the view
                    ' already exists, it keeps whatever module it last loaded.
                    If CalModuleDataView Is Nothing Then
                        Me.CalModuleDataView = New QualeRia.DataForm.CalModuleView(QualeRia.DataForm.CalModuleView.ViewModes.MAINT_EDIT)
                        CalModuleDataView.ImageList = Me._ImageList
                        ShowView(CalModuleDataView)
                        If Not carrierNode.Parent Is Nothing Then
                            If TypeOf CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo Is CalModule Then
                                CalModuleDataView.BxSetObjAndGetData(CType(CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, CalModule))
                            End If
                        End If
                    End If
                    If CalRangeDataView Is Nothing Then
                        Me.CalRangeDataView = New QualeRia.DataForm.CalModuleRangeView
                        ShowView(CalRangeDataView)
                    End If
                    Try
                        ' The range view receives the node object without a cast; its own type
                        ' check happens inside BxSetObjAndGetData.
                        CalRangeDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                        lblErrorMessage.Visible = False
                        CalRangeDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = CalRangeDataView
                        ' Expects the range node's parent to be a CarrierNode holding a CalModule.
                        ' That module becomes current, which enables the add-range menu items.
                        Me.curCalModule = CType(CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, CalModule)
                        CalRangeDataView.calModobj = Me.curCalModule

                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try
                Else
                    ' Root, query or other nodes show the default prompt, and the button bar gets
                    ' no editable view.
                    TabControl2.SelectedTab = TabData
                    If TabControl2.Controls.Count > 1 Then
                        Me.TabControl2.Controls.Remove(Me.TabInstallModules)
                    End If
                    lblErrorMessage.Text = sErrorText
                    lblErrorMessage.Visible = True
                    EditButtonBar1.BxEditableObject = Nothing
                End If
                ' Exactly one of the data panel and the message label is visible.
                Me.panContainer.Visible = Not lblErrorMessage.Visible
                ' Each selection leaves module swapping disabled; only BxEditActivated turns it
                ' back on.
                Me.BxChangeLayout(False)
            Finally
                ' Restores the cursor even if an exception other than BxErrorMessageException
                ' leaves the method.
                Cursor.Current = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Double click, focus gained and focus lost are required by ITreeHandler but need no action
    ''' here.
    ''' </summary>
    Public Sub ObjectDoubleClick(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectDoubleClick

    End Sub

    Public Sub ObjectGotFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectGotFocus

    End Sub

    Public Sub ObjectLostFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectLostFocus

    End Sub
#End Region '   Tree Proc complete

    ''' <summary>
    ''' Gives a newly created view the session's hidden-field services and docks it to fill
    ''' panContainer. All views share that panel, so each branch of ObjectSelected calls
    ''' BringToFront to show the active one.
    ''' </summary>
    Private Sub ShowView(ByVal ctrlBase As RenmeNia.DtViewBase)
        ctrlBase.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices
        ctrlBase.Parent = Me.panContainer
        ctrlBase.Dock = DockStyle.Fill
        ctrlBase.Show()
    End Sub

    ''' <summary>
    ''' Enters edit state. Both trees refuse selection, the module lists accept drops and buttons,
    ''' and the current TabControl1 page is saved so tab changes can be reverted.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditActivated
        SetMenuState(True)
        Me.treeCalibrator.BxSelectEnabled = False
        Me.treeCalModule.BxSelectEnabled = False
        Me.BxChangeLayout(True)
        Me.Tab1Page = Me.TabControl1.SelectedIndex
        _bEdit = True
    End Sub

    ''' <summary>
    ''' Leaves edit state and rebuilds both trees, so saved or cancelled changes appear. The tree on
    ''' the active tab is rebuilt last; if its selection was lost, the root node is selected, which
    ''' loads the root's view state through ObjectSelected.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditEnded
        Dim obj As ValleRo.RenleRo.Base = Nothing
        Dim trvDataView As NorleRen.Tree.EllaLinTreeView = Nothing

        _bEdit = False

        SetMenuState(False)

        Me.treeCalibrator.BxSelectEnabled = True
        Me.treeCalModule.BxSelectEnabled = True

        Me.BxChangeLayout(False)

        Dim trvTreeNo As NorleRen.Tree.EllaLinTreeView
        ' The tree on the active tab is the one whose view was edited; the other tree is only
        ' refreshed.
        If TabControl1.SelectedTab Is TabCalibrator Then
            trvDataView = Me.treeCalibrator
            trvTreeNo = Me.treeCalModule
        Else
            trvDataView = Me.treeCalModule
            trvTreeNo = Me.treeCalibrator
        End If

        If TypeOf trvDataView.BxSelectedObject Is Calibrator Then
            If Not CalibratorDataView Is Nothing Then
                obj = CalibratorDataView.CalibViewData1.CalibObj
            End If
        ElseIf TypeOf trvDataView.BxSelectedObject Is CalModule Then
            If Not CalModuleDataView Is Nothing Then
                obj = CalModuleDataView.CalibModuleViewData1.CalModuleObj
            End If
        ElseIf TypeOf trvDataView.BxSelectedObject Is CalModuleRange Then
            If Not CalRangeDataView Is Nothing Then
                obj = CalRangeDataView.CalibModuleRangeViewData1.RenleRo
            End If
        End If

        ' The inactive tree is rebuilt first, so the active tree's rebuild and reselection come
        ' last.
        trvTreeNo.BxUpdateFromSource(True)

        trvDataView.BxUpdateFromSource(True)

        ' A rebuild can drop the selection, for example after the edited object was removed.
        ' Falling back to the root avoids leaving the view without a node.
        If trvDataView.SelectedNode Is Nothing Then
            If trvDataView.Nodes.Count > 0 AndAlso Not (trvDataView.Nodes(0) Is Nothing) Then
                trvDataView.SelectedNode = trvDataView.Nodes(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' After a delete, re-runs the tab click logic so the view shows whatever the active tree now
    ''' has selected.
    ''' </summary>
    Private Sub EditButtonBar1_BxObjectDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxObjectDeleted
        TabControl1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The Enabled check matters because double click and drop also call this handler. The button
    ''' is enabled only by BxChangeLayout(True) when editing starts. Each selected free module is
    ''' attached to the current calibrator, then the lists and trees are reloaded once.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
        If Me.butAdd.Enabled Then
            If FreeModulesBxListView.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            Dim Item As ValleRo.RenleRo.Base

            ' BxGetSelectedItems returns data objects, not ListViewItems, so each one is cast to
            ' CalModule.
            For Each Item In Me.FreeModulesBxListView.BxGetSelectedItems()
                ModuleByCalibratorList1.AddModuleToCalibrator(CType(Item, ValleRo.RenleRo.CalModule))
            Next Item

            Me.RefreshModuleInCalibrator()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of butAdd_Click: detaches each selected installed module from the current calibrator,
    ''' then refreshes. With nothing selected it returns before any refresh.
    ''' </summary>
    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        If Me.butRemove.Enabled Then
            If InstalledModBxListView.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            Dim Item As ValleRo.RenleRo.Base
            For Each Item In Me.InstalledModBxListView.BxGetSelectedItems()
                ModuleByCalibratorList1.RemoveModuleFromCalibrator(CType(Item, ValleRo.RenleRo.CalModule))
            Next Item
            Me.RefreshModuleInCalibrator()
        End If
    End Sub

    ''' <summary>
    ''' Reloads both lists, then the trees. RefreshTrees does nothing while the button bar is in
    ''' EDIT state, so in that state only the lists change.
    ''' </summary>
    Private Sub RefreshModuleInCalibrator()
        Me.InstalledModBxListView.BxUpdateFromSource()
        Me.FreeModulesBxListView.BxUpdateFromSource()
        RefreshTrees()
    End Sub

    Private Sub FreeModulesBxListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreeModulesBxListView.DoubleClick
        Me.butAdd_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Starts a Move drag of the selected items only while adding is enabled, and records which
    ''' list started it for the DragDrop handlers.
    ''' </summary>
    Private Sub FreeModulesBxListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles FreeModulesBxListView.ItemDrag
        If Me.butAdd.Enabled Then
            DragDropSender = "FreeModulesBxListView"
            Dim drgdrop As DragDropEffects
            drgdrop = FreeModulesBxListView.DoDragDrop(FreeModulesBxListView.SelectedItems, DragDropEffects.Move)
        End If
    End Sub

    ''' <summary>
    ''' Accepts a Move only while adding is enabled. Outside editing, AllowDrop is also False, set
    ''' by BxChangeLayout.
    ''' </summary>
    Private Sub FreeModulesBxListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FreeModulesBxListView.DragEnter
        If Me.butAdd.Enabled Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' A drop here means removal, but only for a drag that began in the installed list. The removal
    ''' uses that list's current selection rather than the dragged data.
    ''' </summary>
    Private Sub FreeModulesBxListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FreeModulesBxListView.DragDrop
        If DragDropSender = "InstalledModBxListView" Then butRemove_Click(sender, e)
    End Sub

    Private Sub InstalledModBxListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstalledModBxListView.DoubleClick
        butRemove_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same as the free-list drag, gated on the remove button instead.
    ''' </summary>
    Private Sub InstalledModBxListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles InstalledModBxListView.ItemDrag
        If Me.butRemove.Enabled Then
            DragDropSender = "InstalledModBxListView"
            Dim drgdrop As DragDropEffects
            drgdrop = InstalledModBxListView.DoDragDrop(InstalledModBxListView.SelectedItems, DragDropEffects.Move)
        End If
    End Sub

    Private Sub InstalledModBxListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles InstalledModBxListView.DragEnter
        If Me.butRemove.Enabled Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' Dropping a drag from the free list installs the selected free modules; a drag from this list
    ''' itself is ignored.
    ''' </summary>
    Private Sub InstalledModBxListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles InstalledModBxListView.DragDrop
        If DragDropSender = "FreeModulesBxListView" Then butAdd_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Re-runs ObjectSelected for the node already selected in the active tab's tree, so the data
    ''' view matches the visible tree, then focuses that tree. DeleteItem's follow-up and the
    ''' options handler reuse it.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If _bEdit Then Exit Sub

        If Me.TabControl1.SelectedTab Is Me.tabCalibrator Then
            ObjectSelected(Me.treeCalibrator.BxSelectedCarrierNode)
            Me.treeCalibrator.Select()
        ElseIf Me.TabControl1.SelectedTab Is Me.tabModule Then
            ObjectSelected(Me.treeCalModule.BxSelectedCarrierNode)
            Me.treeCalModule.Select()
        End If
    End Sub

    ''' <summary>
    ''' While the trees are locked, switching to another tab is undone by restoring the index saved
    ''' at edit start. Only treeCalibrator is checked, because BxEditActivated and BxEditEnded
    ''' always set both trees' BxSelectEnabled together.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Not treeCalibrator.BxSelectEnabled Then
            TabControl1.SelectedIndex = Tab1Page
        End If
    End Sub

    ''' <summary>
    ''' Hides the install-modules tab unless the checked tree's selected object is a Calibrator.
    ''' With no root node, or a Nothing root, it stays hidden.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.SelectedIndexChanged
        Me.TabInstallModules.Visible = False
        If TabControl1.SelectedTab Is tabCalibrator Then
            If treeCalibrator.Nodes.Count > 0 Then
                If treeCalibrator.Nodes(0) Is Nothing Then
                Else
                    If TypeOf treeCalibrator.BxSelectedObject Is Calibrator Then
                        Me.TabInstallModules.Visible = True
                    End If
                End If
            End If
        Else
            If treeCalModule.Nodes.Count > 0 Then
                If treeCalModule.Nodes(0) Is Nothing Then
                Else
                    If TypeOf treeCalModule.BxSelectedObject Is Calibrator Then
                        Me.TabInstallModules.Visible = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits TabControl2 into two equal lists with the buttons between them. Example: a width of
    ''' 600 and a button width of 40 give list widths of 300 - 20 - 18 = 262, buttons at left 278,
    ''' and the right list at 262 + 40 + 24 = 326. CInt rounds halves to even, so 301 / 2 gives 150.
    ''' </summary>
    Private Sub TabControl2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl2.SizeChanged
        FreeModulesBxListView.Width = CInt(Me.TabControl2.Width / 2) - CInt(Me.butAdd.Width / 2) - 18
        InstalledModBxListView.Width = FreeModulesBxListView.Width
        butAdd.Left = FreeModulesBxListView.Width + 16
        butRemove.Left = butAdd.Left
        InstalledModBxListView.Left = FreeModulesBxListView.Width + butAdd.Width + 24
        lblModules.Left = InstalledModBxListView.Left
    End Sub

    ''' <summary>
    ''' The range item appears only when a module is current and its view allows another range.
    ''' AndAlso keeps CalModuleDataView from being read when curCalModule is Nothing.
    ''' </summary>
    Private Sub mnuNew_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNew.Popup
        Me.mnuNewModuleRange.Visible = Not Me.curCalModule Is Nothing AndAlso Me.CalModuleDataView.CalibModuleViewData1.IsModuleRangeAddingAllowed()
    End Sub

    ''' <summary>
    ''' Recomputes File menu states on each opening. Copy applies only to a Calibrator selected in
    ''' the calibrator tree. Delete and Edit are disabled on query nodes. The New menu is ANDed with
    ''' its current state, so the disabling done by SetMenuState during editing still holds.
    ''' </summary>
    Private Sub mnuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Popup
        Dim carrierObject As ValleRo.RenleRo.Base = Nothing

        If TabControl1.SelectedTab Is tabCalibrator AndAlso Not IsNothing(treeCalibrator.SelectedNode) Then
            carrierObject = CType(treeCalibrator.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo
            If Not IsNothing(carrierObject) AndAlso TypeOf carrierObject Is Calibrator Then
                Me.mnuCopy.Enabled = Talbedex.Session.ActionAllowed(-3502)
            Else
                Me.mnuCopy.Enabled = False
            End If
        ElseIf TabControl1.SelectedTab Is tabModule AndAlso Not IsNothing(treeCalModule.SelectedNode) Then
            carrierObject = CType(treeCalModule.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo
            Me.mnuCopy.Enabled = False
        Else
            Me.mnuCopy.Enabled = False
        End If
        mnuNew.Enabled = mnuNew.Enabled And Talbedex.Session.ActionAllowed(-3502)

        If Not IsNothing(carrierObject) And TypeOf carrierObject Is QueryBase Then
            mnuDelete.Enabled = False
            mnuEdit.Enabled = False
        Else
            ' Outside editing, Delete follows ActionAllowed(-3504) and Edit follows
            ' ActionAllowed(-3503).
            mnuDelete.Enabled = Not _bEdit And Talbedex.Session.ActionAllowed(-3504)

            mnuEdit.Enabled = Not _bEdit And Talbedex.Session.ActionAllowed(-3503)

        End If
        ' Copy is always off during an edit, whatever the branches above set.
        If _bEdit Then mnuCopy.Enabled = False

    End Sub

    Private Sub mnuNewCalibrator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewCalibrator.Click
        Me.AddCalibrator()
    End Sub

    Private Sub mnuNewModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewModule.Click
        ' A module created from the main menu must not be tied to the last selected calibrator,
        ' and AddModule(False) also skips the link step.
        Me.curCalibrator = Nothing
        Me.AddModule(False)
    End Sub

    Private Sub mnuNewModuleRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewModuleRange.Click
        Me.mnuNewItemModuleRange_Click(sender, e)
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Me.DeleteItem()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On a right click outside editing, the node under the pointer is selected first, then the
    ''' popup items are shown to match. Add Calibrator is shown. Add Range follows the current
    ''' module's permission. Copy is shown only when no module is current. During editing only Copy
    ''' is hidden; mnuPopTree_Popup hides the rest.
    ''' </summary>
    Private Sub treeCalibrator_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeCalibrator.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Not _bEdit Then
            Dim treePoint As New Point(e.X, e.Y)
            If Not (Me.treeCalibrator.GetNodeAt(treePoint)) Is Nothing Then
                Me.treeCalibrator.SelectedNode = Me.treeCalibrator.GetNodeAt(treePoint)
            End If
            Me.mnuNewItemCalibrator.Visible = True
            If Not (Me.curCalModule Is Nothing) Then
                Me.mnuNewItemModuleRange.Visible = Me.CalModuleDataView.CalibModuleViewData1.IsModuleRangeAddingAllowed()
                Me.MenuItemCopy.Visible = False
            Else
                Me.mnuNewItemModuleRange.Visible = False
                Me.MenuItemCopy.Visible = True
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right And _bEdit Then
            Me.MenuItemCopy.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The module tree's popup never offers Add Calibrator or Copy. Add Range follows the current
    ''' module as in the calibrator tree.
    ''' </summary>
    Private Sub treeCalModule_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeCalModule.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If _bEdit Then Exit Sub
            Dim treePoint As New Point(e.X, e.Y)
            If Not (Me.treeCalModule.GetNodeAt(treePoint)) Is Nothing Then
                Me.treeCalModule.SelectedNode = Me.treeCalModule.GetNodeAt(treePoint)
            End If
            Me.mnuNewItemCalibrator.Visible = False
            Me.MenuItemCopy.Visible = False
            If Not (Me.curCalModule Is Nothing) Then
                Me.mnuNewItemModuleRange.Visible = Me.CalModuleDataView.CalibModuleViewData1.IsModuleRangeAddingAllowed()
            Else
                Me.mnuNewItemModuleRange.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every item except Add Range is hidden during editing; Add Range keeps the visibility set by
    ''' the MouseDown handlers. Items are found by comparing against the known items' Index
    ''' positions. The add items follow ActionAllowed(-3502) and Delete follows
    ''' ActionAllowed(-3504).
    ''' </summary>
    Private Sub mnuPopTree_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopTree.Popup
        Dim cItem As MenuItem
        For Each cItem In Me.mnuPopTree.MenuItems()
            If Me.mnuPopTree.MenuItems(mnuNewItemModuleRange.Index) Is cItem Then
            Else
                cItem.Visible = Not _bEdit
            End If
            If Me.mnuPopTree.MenuItems(mnuNewItemModuleRange.Index) Is cItem Then
                cItem.Enabled = Talbedex.Session.ActionAllowed(-3502)
            End If
            If Me.mnuPopTree.MenuItems(mnuNewItemCalibrator.Index) Is cItem Then
                cItem.Enabled = Talbedex.Session.ActionAllowed(-3502)
            End If
            If Me.mnuPopTree.MenuItems(mnuNewItemModule.Index) Is cItem Then
                cItem.Enabled = Talbedex.Session.ActionAllowed(-3502)
            End If
            If Me.mnuPopTree.MenuItems(MenuItemDelete.Index) Is cItem Then
                cItem.Enabled = Talbedex.Session.ActionAllowed(-3504)
            End If
        Next cItem
    End Sub

    Private Sub MenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDelete.Click
        Me.DeleteItem()
    End Sub

    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        Me.CopyCalibrator()
    End Sub

    ''' <summary>
    ''' Shows a new-module view inside the modal frmAddNew. On OK from the tree popup (popup True),
    ''' a module that is not external is linked to curCalibrator, if one is set. Both trees are then
    ''' rebuilt, and on the module tab the new module is selected. An ApplicationException is
    ''' swallowed, and both forms are disposed on every path.
    ''' </summary>
    Private Sub AddModule(ByVal popup As Boolean)

        Dim frmModule As New QualeRia.DataForm.CalModuleView(QualeRia.DataForm.CalModuleView.ViewModes.ADD_NEW)
        frmModule.ImageList = Me._ImageList
        frmModule.Calibrator = Me.curCalibrator

        Dim frmAddModule As QualeRia.DataForm.frmAddNew = Nothing

        Try
            frmAddModule = New QualeRia.DataForm.frmAddNew(frmModule)
            Dim res As DialogResult = frmAddModule.ShowDialog()

            If res = DialogResult.OK Then
                If popup Then
                    If Not frmModule.BxCalModuleObj.IsExternal And Not Me.curCalibrator Is Nothing Then
                        Me.CalibratorsTreeView1.AddModuleToCalibrator(frmModule.BxCalModuleObj, Me.curCalibrator)
                    End If
                End If


                ' On the calibrator tab the calibrator tree is rebuilt last; on the module tab the
                ' module tree is rebuilt last, then the new module is selected in it.
                If TabControl1.SelectedTab Is tabCalibrator Then
                    Me.treeCalModule.BxUpdateFromSource(True)
                    Me.treeCalibrator.BxUpdateFromSource(True)
                Else
                    Me.treeCalibrator.BxUpdateFromSource(True)
                    Me.treeCalModule.BxUpdateFromSource(False)

                    Me.treeCalModule.BxSelectedObject = CType(frmModule.CalibModuleViewData1.CalModuleObj, ValleRo.RenleRo.Base)
                End If

            Else
            End If

        Catch ex As ApplicationException

        Finally
            If frmModule IsNot Nothing Then
                frmModule.Dispose()
            End If

            If frmAddModule IsNot Nothing Then
                frmAddModule.Dispose()
            End If
        End Try

    End Sub

#Region "CopyCalibrator"
    ''' <summary>
    ''' Copies the calibrator selected in the calibrator tree. Its full specs are loaded through the
    ''' calibrator services and deep-copied. A serial number is asked for the copy and then for each
    ''' non-external module of the original. Each serial dialog receives the shared dicSerialNbr,
    ''' which collects the new modules and is finally passed to AddCalibratorToDatabase. Any dialog
    ''' answer other than OK or Ignore for an internal module aborts without saving. Afterwards the
    ''' trees reload, and the copy is selected if found, else the original.
    ''' </summary>
    Private Sub CopyCalibrator()
        Dim calibratorToCopy As ValleRo.RenleRo.Base
        Dim frmSerialSet As frmSerialNumber = Nothing
        Dim strOldCal As String
        Dim strNewCal As String
        Dim ok As Boolean
        Dim curTreeNode As NorleRen.Tree.CarrierNode

        Try
            If Me.TabControl1.SelectedTab Is Me.tabCalibrator Then
                calibratorToCopy = CType(Me.treeCalibrator.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo
            Else
                calibratorToCopy = Nothing
            End If

            ' Module nodes and an empty selection reach no further than this check;
            ' calibratorToCopy is Nothing or not a Calibrator.
            If Not IsNothing(calibratorToCopy) AndAlso TypeOf calibratorToCopy Is Calibrator Then

                Dim calibratorServices As ValleRo.ICalibratorServices = Talbedex.Session.GetCalibratorServices
                ' The calibrator is looked up through its ListObj code, and that ID supplies both
                ' the specs and, later, the Model of the copy.
                Dim calibratorID As ValtaRa.CalibratorID = calibratorServices.GetCalibratorIDByCalCode(CType(calibratorToCopy, ListObj).Code)
                Dim calibratorOld As PrivoTia.BxCalibrator = New PrivoTia.BxCalibrator
                calibratorOld = CType(calibratorServices.GetCalibratorsSpecs(calibratorID, True, True), PrivoTia.BxCalibrator)
                ' Deep copy, so the new calibrator's serial, model and module list can change
                ' while calibratorOld keeps the original modules for the loop and its name for
                ' reselection.
                Dim calibratorNew As PrivoTia.BxCalibrator = CType(ValtaRa.ObjCloner.DeepCopy(calibratorOld), PrivoTia.BxCalibrator)
                Dim dicSerialNbr As New Dictionary(Of String, Integer)

                ok = True

                frmSerialSet = New frmSerialNumber(calibratorNew, calibratorServices, dicSerialNbr)
                If (DialogResult.OK = frmSerialSet.ShowDialog) Then

                    calibratorNew.SerialNbr = frmSerialSet.txtSerialNumber.Text
                    CType(calibratorNew, PrivoTia.BxCalibrator).Model = calibratorID.ModelID

                    'Here I set the serial and model of the module
                    calibratorNew.IOModules.Clear()
                    Dim addModule As PrivoTia.BxModule

                    Dim frm As frmSerialNumber = Nothing
                    Dim exitValue As DialogResult = DialogResult.None
                    ' Example with three modules: A internal answered OK, B external, C internal
                    ' answered Ignore. Only A's copy is added. Had C been cancelled, ok becomes
                    ' False, the loop stops, and nothing is written. External modules open no
                    ' dialog and pass both tests.
                    For Each addModule In calibratorOld.IOModules
                        If Not addModule.External Then
                            frm = New frmSerialNumber(addModule, calibratorServices, dicSerialNbr)
                            exitValue = frm.ShowDialog()
                        End If

                        If Not addModule.External AndAlso exitValue = DialogResult.OK Then
                            Dim newModule As PrivoTia.BxModule = CType(ValtaRa.ObjCloner.DeepCopy(addModule), PrivoTia.BxModule)
                            newModule.Model.Model = addModule.Model.Model
                            newModule.SerialNbr = frm.txtSerialNumber.Text
                            ' Keyed by the new module's ToString and mapped to its DbCode.
                            ' Dictionary.Add throws ArgumentException on a duplicate key; that is
                            ' not an ApplicationException, so it leaves this method.
                            dicSerialNbr.Add(newModule.ToString(), newModule.DbCode)
                            calibratorNew.IOModules.Add(newModule)
                        ElseIf Not (exitValue = DialogResult.Ignore Or addModule.External) Then
                            ok = False
                            Exit For
                        End If
                    Next
                    If Not frm Is Nothing Then
                        frm.Dispose()
                    End If

                    If ok Then
                        calibratorServices.AddCalibratorToDatabase(calibratorNew, dicSerialNbr)
                    End If
                End If

                ' Both trees reload even when the copy was cancelled, so the search below runs
                ' against current data.
                Me.treeCalModule.BxUpdateFromSource(True)
                Me.treeCalibrator.BxUpdateFromSource(False)

                ' Built as "Model - Serial" to match Calibrator.ToString in the tree. Both sides
                ' are uppercased, so the match ignores case.
                strNewCal = calibratorNew.Model + " - " + calibratorNew.SerialNbr
                strOldCal = calibratorOld.Model + " - " + calibratorOld.SerialNbr

                ' A node matching the copy is expanded and selected and ends the search. A node
                ' matching the original is selected but the search goes on, so a copy found later
                ' still wins. If nothing was saved, the original stays selected. This step expects
                ' the tree to have a root node.
                For Each curTreeNode In Me.treeCalibrator.Nodes(0).Nodes
                    If TypeOf curTreeNode.RenleRo Is ValleRo.RenleRo.Calibrator AndAlso ((CType(curTreeNode.RenleRo, ValleRo.RenleRo.Calibrator)).ToString).ToUpper = strNewCal.ToUpper Then
                        curTreeNode.Expand()
                        Me.treeCalibrator.SelectedNode = curTreeNode
                        Exit For
                    ElseIf TypeOf curTreeNode.RenleRo Is ValleRo.RenleRo.Calibrator AndAlso ((CType(curTreeNode.RenleRo, ValleRo.RenleRo.Calibrator)).ToString).ToUpper = strOldCal.ToUpper Then
                        Me.treeCalibrator.SelectedNode = curTreeNode
                    End If
                Next



            End If

        Catch ex As ApplicationException
            ' nothing
        Finally
            If Not frmSerialSet Is Nothing Then
                frmSerialSet.Dispose()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Shows a new calibrator view in the modal frmAddNew. On OK, both trees are rebuilt. On the
    ''' calibrator tab the new calibrator is then selected; on the module tab only the rebuild
    ''' happens. An ApplicationException is swallowed, and both forms are disposed.
    ''' </summary>
    Private Sub AddCalibrator()
        Dim viewCalibrator As New QualeRia.DataForm.CalibView()
        viewCalibrator.ImageList = Me._ImageList
        Dim frmAddCalibrator As QualeRia.DataForm.frmAddNew = Nothing

        Try
            frmAddCalibrator = New QualeRia.DataForm.frmAddNew(viewCalibrator)

            If frmAddCalibrator.ShowDialog() = DialogResult.OK Then

                If Me.TabControl1.SelectedTab Is Me.tabCalibrator Then
                    Me.treeCalModule.BxUpdateFromSource(True)
                    Me.treeCalibrator.BxUpdateFromSource(False)

                    Me.treeCalibrator.BxSelectedObject = viewCalibrator.CalibViewData1.CalibObj

                Else
                    Me.treeCalibrator.BxUpdateFromSource(True)

                    Me.treeCalModule.BxUpdateFromSource(True)
                End If

            Else
            End If

        Catch ex As ApplicationException

        Finally
            If viewCalibrator IsNot Nothing Then
                viewCalibrator.Dispose()
            End If

            If frmAddCalibrator IsNot Nothing Then
                frmAddCalibrator.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the object selected in the active tab's tree inside a session transaction. The data
    ''' view matching the object's type does the work, which relies on ObjectSelected having loaded
    ''' that same object into the view. Any exception rolls back a pending transaction and is
    ''' rethrown. The trees are refreshed in every case.
    ''' </summary>
    Private Sub DeleteItem()
        Try
            Talbedex.Session.BeginTransaction(BrideLia.Session.Islationlevel.DEFAULT_LEVEL)
            Dim carrierObject As ValleRo.RenleRo.Base
            ' Now the tab from wich the object will come depends on the selected Tab
            If Me.TabControl1.SelectedTab Is Me.tabCalibrator Then
                ' With no node selected, the cast yields Nothing and reading RenleRo throws. The
                ' Catch then rolls back the transaction.
                carrierObject = CType(Me.treeCalibrator.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo

            Else
                carrierObject = CType(Me.treeCalModule.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo
            End If

            ' Nodes of other types, such as queries, delete nothing, and the empty transaction is
            ' committed.
            If TypeOf carrierObject Is Calibrator Then
                CalibratorDataView.Delete()
            ElseIf TypeOf carrierObject Is CalModule Then
                CalModuleDataView.Delete()
            ElseIf TypeOf carrierObject Is CalModuleRange Then
                CalRangeDataView.Delete()
            End If

            Talbedex.Session.CommitTransaction()

        Catch ex As Exception

            If Talbedex.Session.IsTransactionPending Then
                Talbedex.Session.RollbackTransaction()
            End If

            Throw ex

        Finally
            RefreshTrees()

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds both trees only when the button bar is not in EDIT state, so an open edit is never
    ''' reloaded underneath. The tree on the active tab is always rebuilt last.
    ''' </summary>
    Private Sub RefreshTrees()
        If Not Me.EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            If Me.TabControl1.SelectedTab Is Me.tabCalibrator Then
                Me.treeCalModule.BxUpdateFromSource(True)
                Me.treeCalibrator.BxUpdateFromSource(True)
            Else
                Me.treeCalibrator.BxUpdateFromSource(True)
                Me.treeCalModule.BxUpdateFromSource(True)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Module from the last successful module or range selection; the add-range actions and popup
    ''' visibility depend on it.
    ''' </summary>
    Private curCalModule As CalModule
    ''' <summary>
    ''' Calibrator from the last successful calibrator selection, or the parent of a selected
    ''' module. AddModule reads it to link new modules.
    ''' </summary>
    Private curCalibrator As ValleRo.RenleRo.Calibrator

    Private Sub butDetectCal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDetectCal.Click
        DetectCalibrator()
    End Sub

    ''' <summary>
    ''' Runs the modal detection dialog and reloads both trees whatever it returned. If a calibrator
    ''' was detected, a "ModelID - SerialNumber" text is built and compared, ignoring case, with the
    ''' ToString of each calibrator under the root. The first match is expanded and selected. Any
    ''' exception while matching is swallowed, and the dialog is disposed afterwards.
    ''' </summary>
    Private Sub DetectCalibrator()
        Dim detect As CalteRix.frmCalDetect
        Dim calibratorId As String

        detect = New CalteRix.frmCalDetect(Talbedex.Session.InstrumentServices, Talbedex.Session.GetCalibratorServices, Me._Options)

        detect.ShowDialog()

        Me.treeCalModule.BxUpdateFromSource(False)
        Me.treeCalibrator.BxUpdateFromSource(False)

        Try
            If Not detect.DetectedCalibrator Is Nothing Then
                calibratorId = detect.DetectedCalibrator().GetCalibratorID().ModelID + " - " + detect.DetectedCalibrator().GetCalibratorID().SerialNumber

                If Me.treeCalibrator.Nodes.Count > 0 AndAlso Me.treeCalibrator.Nodes(0).Nodes.Count > 0 Then
                    Dim curTreeNode As NorleRen.Tree.CarrierNode
                    For Each curTreeNode In Me.treeCalibrator.Nodes(0).Nodes
                        If TypeOf curTreeNode.RenleRo Is ValleRo.RenleRo.Calibrator AndAlso ((CType(curTreeNode.RenleRo, ValleRo.RenleRo.Calibrator)).ToString).ToUpper = calibratorId.ToUpper Then
                            curTreeNode.Expand()
                            Me.treeCalibrator.SelectedNode = curTreeNode
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch

        End Try

        detect.Dispose()

    End Sub

    ''' <summary>
    ''' A freshly added calibrator has no installed-module page yet, so the tab is removed whenever
    ''' it is present.
    ''' </summary>
    Private Sub CalibratorDataView_BxCalibratorAdded() Handles CalibratorDataView.BxCalibratorAdded
        If Me.TabControl2.Controls.Count > 1 Then
            Me.TabControl2.Controls.Remove(Me.TabInstallModules)
        End If
    End Sub


    Private Sub cboCalibratorQuery_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCalibratorQuery.SelectionChangeCommitted
        DoCalibratorDueWithin()
    End Sub

    ''' <summary>
    ''' A due-within query needs a date range first. If the user cancels that dialog, the combo goes
    ''' back to the tree's current query, so the combo and the tree stay in agreement. Any other
    ''' query is applied directly.
    ''' </summary>
    Public Sub DoCalibratorDueWithin()
        Dim sel As QueryBase = CType(Me.cboCalibratorQuery.SelectedItem, QueryBase)

        If TypeOf sel Is ElreTix.Calibrator.QueryDueCalibratorWithin Then
            If Not Me.DueCalibratorWithin(CType(sel, ElreTix.Calibrator.QueryDueCalibratorWithin)) Then
                Me.cboCalibratorQuery.SelectedItem = Me.CalibratorsTreeView1.Query
            End If
        Else
            Me.CalibratorsTreeView1.Query = sel
        End If
    End Sub


    ''' <summary>
    ''' Pre-fills the dialog with the query's dates. On OK, the new dates are written into the query
    ''' object and that object is set as the tree's Query. The query is the combo's own list item,
    ''' so the dates persist for the next opening. Returns False on cancel, leaving the query and
    ''' the tree untouched.
    ''' </summary>
    Private Function DueCalibratorWithin(ByRef queryBase As ElreTix.Calibrator.QueryDueCalibratorWithin) As Boolean
        Dim qDue As New QualeRia.DataForm.frmQueryDueWithin
        qDue.FromDate = queryBase.FromDate
        qDue.ToDate = queryBase.ToDate

        Dim res As Boolean = False

        If qDue.ShowDialog() = DialogResult.OK Then
            queryBase.FromDate = qDue.FromDate
            queryBase.ToDate = qDue.ToDate
            CalibratorsTreeView1.Query = queryBase
            res = True
        End If

        Return res
    End Function

    Private Sub cboModuleQuery_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboModuleQuery.SelectionChangeCommitted
        DoModuleDueWithin()
    End Sub

    ''' <summary>
    ''' Module counterpart of DoCalibratorDueWithin, driving CalibratorModulesTreeView1 from
    ''' cboModuleQuery.
    ''' </summary>
    Public Sub DoModuleDueWithin()
        Dim sel As QueryBase = CType(Me.cboModuleQuery.SelectedItem, QueryBase)

        If TypeOf sel Is ElreTix.Calibrator.QueryDueModuleWithin Then
            If Not Me.DueModuleWithin(CType(sel, ElreTix.Calibrator.QueryDueModuleWithin)) Then
                Me.cboModuleQuery.SelectedItem = Me.CalibratorModulesTreeView1.Query
            End If
        Else
            Me.CalibratorModulesTreeView1.Query = sel
        End If
    End Sub

    ''' <summary>
    ''' Same date dialog flow as DueCalibratorWithin, applied to the module tree's query.
    ''' </summary>
    Private Function DueModuleWithin(ByRef queryBase As ElreTix.Calibrator.QueryDueModuleWithin) As Boolean
        Dim qDue As New QualeRia.DataForm.frmQueryDueWithin

        qDue.FromDate = queryBase.FromDate
        qDue.ToDate = queryBase.ToDate

        Dim res As Boolean = False

        If qDue.ShowDialog() = DialogResult.OK Then
            queryBase.FromDate = qDue.FromDate
            queryBase.ToDate = qDue.ToDate
            CalibratorModulesTreeView1.Query = queryBase
            res = True
        End If

        Return res
    End Function

    ''' <summary>
    ''' Single switch for module swapping. It sets drop acceptance on both lists and the enabled
    ''' state of both buttons; the handlers check those buttons before acting.
    ''' </summary>
    Private Sub BxChangeLayout(ByVal bState As Boolean)
        'Free modules
        Me.FreeModulesBxListView.AllowDrop = bState
        'Installed modules
        Me.InstalledModBxListView.AllowDrop = bState

        'Button add
        Me.butAdd.Enabled = bState
        ' Button remove
        Me.butRemove.Enabled = bState
    End Sub

    ''' <summary>
    ''' After the options dialog closes, both tree sources are signalled and the current view is
    ''' reloaded through TabControl1_Click, so changed options show at once.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsOptions.Click
        Dim frm As New frmOptions(Settings.CALIBRATORDUE, Me._Options)
        frm.ShowDialog(Me)
        frm.Dispose()
        Me.CalibratorsTreeView1.SignalUpdate()
        Me.CalibratorModulesTreeView1.SignalUpdate()

        Me.TabControl1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Closing is refused with a beep while the button bar is in EDIT state. The base call comes
    ''' after setting Cancel, so Closing handlers see the refusal.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            e.Cancel = True

            Beep()

        End If
        MyBase.OnClosing(e)

    End Sub

    ''' <summary>
    ''' Opens the manufacturer and model maintenance dialog only if ActionAllowed(-2190) holds, then
    ''' refreshes the trees; otherwise a localized access-denied message is shown.
    ''' </summary>
    Private Sub mnuDBCalibratorManufacturers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDBCalibratorManufacturers.Click
        If Talbedex.Session.ActionAllowed(-2190) Then

            Dim dbMan As New frmManufModels(BrideLia.DataAware.ManufModelTreeView.States.CAL_MOD, Me.treeCalibrator.ImageList)
            dbMan.ShowDialog(Me)
            dbMan.Dispose()

            RefreshTrees()
        Else
            Dim Title As String = TalbedexLang.LangMan.GetuniversalText("access_denied", "Access denied")
            Dim Message As String = TalbedexLang.LangMan.GetDialogText("error_privileges_missing", "You don't have privileges to enter into this action")
            MessageBox.Show(Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub mnuToolsDetectCalibrator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsDetectCalibrator.Click
        DetectCalibrator()
    End Sub

    Private Sub mnuNewItemCalibrator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewItemCalibrator.Click
        AddCalibrator()
    End Sub

    Private Sub mnuNewItemModule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewItemModule.Click
        AddModule(True)
    End Sub

    ''' <summary>
    ''' Needs a current module whose view allows another range; otherwise it only beeps. calModobj
    ''' is assigned before ShowDialog so the new range belongs to that module. On OK both trees are
    ''' rebuilt, the active tab's tree last. An ApplicationException is swallowed, and both forms
    ''' are disposed.
    ''' </summary>
    Private Sub mnuNewItemModuleRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewItemModuleRange.Click
        If Not Me.curCalModule Is Nothing AndAlso Me.CalModuleDataView.CalibModuleViewData1.IsModuleRangeAddingAllowed Then

            Dim frmModuleRange As New QualeRia.DataForm.CalModuleRangeView()

            Dim frmAddModuleRange As QualeRia.DataForm.frmAddNew = Nothing
            Try
                frmAddModuleRange = New QualeRia.DataForm.frmAddNew(frmModuleRange)
                frmModuleRange.calModobj = Me.curCalModule

                Dim res As DialogResult = frmAddModuleRange.ShowDialog()

                If res = DialogResult.OK Then
                    If TabControl1.SelectedTab Is Me.tabCalibrator Then
                        Me.treeCalModule.BxUpdateFromSource(True)
                        Me.treeCalibrator.BxUpdateFromSource(True)
                    Else
                        Me.treeCalibrator.BxUpdateFromSource(True)
                        Me.treeCalModule.BxUpdateFromSource(True)
                    End If
                Else
                End If

            Catch ex As ApplicationException

            Finally
                If frmModuleRange IsNot Nothing Then
                    frmModuleRange.Dispose()
                End If

                If frmAddModuleRange IsNot Nothing Then
                    frmAddModuleRange.Dispose()
                End If
            End Try

        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Menu commands go through the button bar, so BxEditActivated and BxEditEnded fire exactly as
    ''' they do for its own buttons.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Me.EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.EDIT)
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Me.EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.SAVE)
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        Me.EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.CANCEL)
    End Sub


    ''' <summary>
    ''' In edit state only Save and Cancel are enabled among the main menus listed here. The
    ''' manufacturers item ignores the edit state and depends only on ActionAllowed(-2190), and the
    ''' detect button needs both no edit and ActionAllowed(-3502).
    ''' </summary>
    Private Sub SetMenuState(ByVal bEdit As Boolean)
        Me.mnuNew.Enabled = Not (bEdit)
        Me.mnuDelete.Enabled = Not (bEdit)
        Me.mnuEdit.Enabled = Not (bEdit)
        Me.mnuSave.Enabled = bEdit
        Me.mnuCancel.Enabled = bEdit
        Me.mnuClose.Enabled = Not (bEdit)
        Me.mnuTools.Enabled = Not (bEdit)
        Me.mnuDatabase.Enabled = Not bEdit
        Me.mnuDBCalibratorManufacturers.Enabled = Talbedex.Session.ActionAllowed(-2190)
        Me.butDetectCal.Enabled = (Not bEdit) AndAlso Talbedex.Session.ActionAllowed(-3502)
    End Sub

    ''' <summary>
    ''' Bare control used only as the owner argument for Help.ShowHelp.
    ''' </summary>
    Private helpOwner As New Control

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' The help file path is built from the application's startup folder, and BxHelpURL selects
        ' the topic, the same URL given to the button bar.
        System.Windows.Forms.Help.ShowHelp(helpOwner, ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath), Me.BxHelpURL)
    End Sub

    Private Sub mnuToolsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRefresh.Click
        ' Same refresh as after database changes; it does nothing while the button bar is in EDIT
        ' state.
        RefreshTrees()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        CopyCalibrator()
    End Sub

End Class
