' Maintains manufacturers and their models in one of two modes, device or calibrator, chosen when
' the form is constructed. A tree lists the records. The tree calls back into ObjectSelected,
' which loads the chosen record into one of four detail views; each view is created on first use
' and docked in panContainer, and the shown view is handed to EditButtonBar1. The bar's edit-start
' and edit-end events toggle _bEdit, the menus and tree selection. On edit end the tree is
' reloaded and the edited record is selected again. New records go through modal frmAddNew dialogs
' that get a fresh view each time, and deletion goes to the cached view matching the selected
' node's type.
Imports BrideLia.DataAware.ManufModelTreeView

Public Class frmManufModels
    Inherits JalriZo.Form
    Implements NorleRen.Tree.ITreeHandler

    ''' <summary>
    ''' Set once in the parameterized constructor. It decides which "new" items are visible, the
    ''' title and help topic, and whether Delete and Edit also need Session.ActionAllowed(-2190) in
    ''' CAL_MOD mode.
    ''' </summary>
    Private _windowMode As States
    ''' <summary>
    ''' True between BxEditActivated and BxEditEnded. While set, ObjectSelected ignores tree
    ''' callbacks, the context menu shows no items and right-clicks do not move the selection.
    ''' </summary>
    Private _bEdit As Boolean = False
    ''' <summary>
    ''' These four views start as Nothing and are each created the first time a node of the matching
    ''' type is selected, then reused for the life of the form. EditButtonBar1_BxEditEnded and
    ''' DeleteItem read whichever one matches the selected node.
    ''' </summary>
    Dim manufacturDataView As QualeRia.DataForm.ManufacturView
    Dim modelDataView As QualeRia.DataForm.ModelView
    Dim calibratorModelDataView As QualeRia.DataForm.CalibModelView
    Dim calModuleModelDataView As QualeRia.DataForm.CalModuleModelView
    ''' <summary>
    ''' Holds the localized prompt captured in the parameterless constructor. The exception branches
    ''' of ObjectSelected overwrite lblErrorMessage.Text, so this copy is used to restore the prompt
    ''' when an unsupported node is selected.
    ''' </summary>
    Dim _sErrorText As String
    ''' <summary>
    ''' Set by ObjectSelected to the selected manufacturer, or to the manufacturer parent of a
    ''' selected model. The Add*Model methods pass it to their dialogs as the preset manufacturer.
    ''' </summary>
    Dim curManufacturer As ValleRo.RenleRo.Manufacturer

    ''' <summary>
    ''' Chains to the parameterless constructor first, so the controls exist and their texts are
    ''' localized before the mode adjusts them. SetMenuState(False) then puts the menus in the
    ''' browsing state.
    ''' </summary>
    Public Sub New(ByVal state As States, ByVal ilsObjects As System.Windows.Forms.ImageList)
        Me.New()
        _windowMode = state
        SetMenuState(False)

        ' Only DEV and CAL_MOD are handled. Any other States value keeps the designer's menu
        ' visibility and title.
        Select Case state
            Case States.DEV
                mnuNewDeviceModel.Visible = True
                mnuNewCalibratorModuleModel.Visible = False
                mnuNewCalibratorModel.Visible = False
                mnuNewItemDeviceModel.Visible = True
                mnuNewItemCalibratorModel.Visible = False
                mnuNewItemCalibratorModuleModel.Visible = False

                Me.Text = TalbedexLang.LangMan.GetuniversalText("frmManufModels_DEV", "Device Manufacturers")
                Me.sTextId = "frmManufModels_DEV"
                mnuNewManufacturer.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewDeviceManufacturer", "Device Manufacturer...")
                mnuNewItemManufacturer.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewDeviceManufacturer", "Device Manufacturer...")
                ' DEV takes the form's own BxHelpURL while CAL_MOD uses a fixed topic.
                ' mnuHelp_Click reads whichever value is stored on the edit bar.
                Me.EditButtonBar1.HelpURL = Me.BxHelpURL

            Case States.CAL_MOD
                mnuNewCalibratorModuleModel.Visible = True
                mnuNewCalibratorModel.Visible = True
                mnuNewDeviceModel.Visible = False
                mnuNewItemDeviceModel.Visible = False
                mnuNewItemCalibratorModel.Visible = True
                mnuNewItemCalibratorModuleModel.Visible = True

                Me.Text = TalbedexLang.LangMan.GetuniversalText("frmManufModels_CAL_MOD", "Calibrator Manufacturers")
                Me.sTextId = "frmManufModels_CAL_MOD"
                mnuNewManufacturer.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewCalibratorManufacturer", "Calibrator Manufacturer...")
                mnuNewItemManufacturer.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewCalibratorManufacturer", "Calibrator Manufacturer...")
                Me.EditButtonBar1.HelpURL = "WordDocuments\calibratormanufacturers.htm"

        End Select

        ' The tree source gets its mode and session here, before the tree is filled for the first
        ' time below.
        ManufModelTreeView1.State = state
        ManufModelTreeView1.Session = Talbedex.Session
        treeManufModel.ImageList = ilsObjects
        ' Registering the form as handler routes the tree's node callbacks into ObjectSelected and
        ' the no-op members of the interface.
        treeManufModel.BxTreeHandler = Me
        treeManufModel.BxUpdateFromSource()
        ' Selecting the first root node right after loading makes ObjectSelected show a detail
        ' view at once. An empty tree leaves nothing selected.
        If treeManufModel.Nodes.Count > 0 Then
            If treeManufModel.Nodes(0) IsNot Nothing Then
                treeManufModel.SelectedNode = treeManufModel.Nodes(0)
            End If
        End If
        ' Gives the tree keyboard focus when the form opens.
        treeManufModel.Select()

    End Sub

    ''' <summary>
    ''' Runs the designer setup and localizes the shared menu texts. The public constructor calls it
    ''' before applying the mode.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.mnuFile.Text = TalbedexLang.LangMan.GetMenuText("mnuFile", "&File")
        Me.mnuNew.Text = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New")
        ' The main menu and the tree's context menu use the same text keys, so each pair of items
        ' shows the same caption.
        Me.MenuItemNew.Text = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New")
        Me.mnuDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "&Delete")
        Me.MenuItemDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "&Delete")
        Me.mnuEdit.Text = TalbedexLang.LangMan.GetMenuText("mnuEditRecord", "&Edit Record")
        Me.mnuCancel.Text = TalbedexLang.LangMan.GetMenuText("mnuCancel", "C&ancel Record")
        Me.mnuSave.Text = TalbedexLang.LangMan.GetMenuText("mnuSave", "&Save Record")
        Me.mnuClose.Text = TalbedexLang.LangMan.GetMenuText("mnuClose", "&Close")
        Me.mnuTools.Text = TalbedexLang.LangMan.GetMenuText("mnuTools", "&Tools")
        Me.mnuToolsRefresh.Text = TalbedexLang.LangMan.GetMenuText("mnuToolsRefresh", "&Refresh")
        Me.mnuHelp.Text = TalbedexLang.LangMan.GetMenuText("mnuHelp", "&Help")

        Me.mnuNewDeviceModel.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewDeviceModel", "&Device Model...")
        Me.mnuNewItemDeviceModel.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewDeviceModel", "&Device Model...")
        Me.mnuNewCalibratorModel.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewCalibratorModel", "&Calibrator Model...")
        Me.mnuNewItemCalibratorModel.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewCalibratorModel", "&Calibrator Model...")
        Me.mnuNewCalibratorModuleModel.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewModuleModel", "Calibrator &Module Model...")
        Me.mnuNewItemCalibratorModuleModel.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "mnuNewModuleModel", "Calibrator &Module Model...")
        Me.lblErrorMessage.Text = TalbedexLang.LangMan.GetFormText("frmManufModels", "lblErrorMessage", "Pick from the list an Item to be viewed")
        _sErrorText = Me.lblErrorMessage.Text


    End Sub
#Region "Treeobject handling: object selected"

    ''' <summary>
    ''' No-op members required by ITreeHandler. The form reacts only to selection.
    ''' </summary>
    Public Sub ObjectDoubleClick(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectDoubleClick
        'do nothing
    End Sub

    Public Sub ObjectGotFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectGotFocus
        'do nothing
    End Sub

    Public Sub ObjectLostFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectLostFocus
        'do nothing
    End Sub

    ''' <summary>
    ''' Ignores callbacks while editing, because the tree is locked and the shown view holds unsaved
    ''' changes. Otherwise it clears curManufacturer and chooses a branch by the runtime type of the
    ''' node's RenleRo. Each branch creates its view if needed, loads the record, brings the view to
    ''' the front and makes it the edit bar's target. A BxErrorMessageException during loading shows
    ''' its message and clears the target, leaving nothing editable. The cursor is restored in
    ''' Finally whether or not loading failed.
    ''' </summary>
    Public Overloads Sub ObjectSelected(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectSelected
        If _bEdit Then
            Return
        End If
        If carrierNode IsNot Nothing Then
            Try
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                curManufacturer = Nothing
                panContainer.Visible = True

                ' A selected manufacturer becomes curManufacturer only after its data has loaded
                ' without an exception.
                If TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Manufacturer Then
                    If manufacturDataView Is Nothing Then
                        manufacturDataView = New QualeRia.DataForm.ManufacturView()
                        ' ShowView runs only when the view is created. Later selections reuse the
                        ' docked control, and BringToFront picks which of up to four stacked views
                        ' is visible.
                        ShowView(manufacturDataView)
                    End If
                    Try
                        manufacturDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                        Me.lblErrorMessage.Visible = False
                        manufacturDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = manufacturDataView
                        curManufacturer = carrierNode.RenleRo
                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try

                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.Model Then
                    If modelDataView Is Nothing Then
                        modelDataView = New QualeRia.DataForm.ModelView(QualeRia.DataForm.ModelView.ViewModes.MAINT_EDIT)
                        ShowView(modelDataView)
                    End If
                    Try
                        modelDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                        Me.lblErrorMessage.Visible = False
                        modelDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = modelDataView
                        'set current manufacturer (parent node)
                        If carrierNode.Parent IsNot Nothing AndAlso TypeOf DirectCast(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.Manufacturer Then
                            curManufacturer = DirectCast(DirectCast(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, ValleRo.RenleRo.Manufacturer)
                        End If
                        modelDataView.ModelViewData1.Manufacturer = curManufacturer

                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try

                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.CalibratorModel Then

                    If calibratorModelDataView Is Nothing Then
                        calibratorModelDataView = New QualeRia.DataForm.CalibModelView(QualeRia.DataForm.CalibModelView.ViewModes.MAINT_EDIT)
                        ShowView(calibratorModelDataView)
                        ' The two calibrator view types get the tree's ImageList after docking.
                        ' The manufacturer and device model views do not.
                        calibratorModelDataView.ImageList = treeManufModel.ImageList
                    End If
                    Try
                        calibratorModelDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                        Me.lblErrorMessage.Visible = False
                        calibratorModelDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = calibratorModelDataView
                        'set current manufacturer (parent node)
                        If carrierNode.Parent IsNot Nothing AndAlso TypeOf DirectCast(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.Manufacturer Then
                            curManufacturer = DirectCast(DirectCast(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, ValleRo.RenleRo.Manufacturer)
                        End If
                        calibratorModelDataView.CalibModelViewData1.Manufacturer = curManufacturer
                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try


                ElseIf TypeOf carrierNode.RenleRo Is ValleRo.RenleRo.CalModuleModel Then

                    If calModuleModelDataView Is Nothing Then
                        calModuleModelDataView = New QualeRia.DataForm.CalModuleModelView(QualeRia.DataForm.CalModuleModelView.ViewModes.MAINT_EDIT)
                        ShowView(calModuleModelDataView)
                        calModuleModelDataView.ImageList = treeManufModel.ImageList
                    End If
                    Try
                        calModuleModelDataView.BxSetObjAndGetData(carrierNode.RenleRo)
                        Me.lblErrorMessage.Visible = False
                        calModuleModelDataView.BringToFront()
                        EditButtonBar1.BxEditableObject = calModuleModelDataView
                        'set current manufacturer (parent node)
                        If carrierNode.Parent IsNot Nothing AndAlso TypeOf DirectCast(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.Manufacturer Then
                            curManufacturer = DirectCast(DirectCast(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, ValleRo.RenleRo.Manufacturer)
                        End If
                        calModuleModelDataView.CalibModuleModelViewData1.Manufacturer = curManufacturer
                    Catch ex As ValleRo.BxErrorMessageException
                        lblErrorMessage.Text = ex.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try

                Else
                    ' Any other node type hides the detail panel and brings back the original
                    ' prompt, which an earlier load error may have replaced.
                    lblErrorMessage.Text = _sErrorText
                    panContainer.Visible = False
                    lblErrorMessage.Visible = True
                    EditButtonBar1.BxEditableObject = Nothing
                End If
            Finally
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Gives a view the session's hidden-field services, parents it to panContainer and fills it so
    ''' it covers the other stacked views.
    ''' </summary>
    Private Sub ShowView(ByVal ctrlBase As RenmeNia.DtViewBase)
        ctrlBase.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices()
        ctrlBase.Parent = Me.panContainer
        ctrlBase.Dock = DockStyle.Fill
        ctrlBase.Show()
    End Sub

#End Region


    ''' <summary>
    ''' Entering edit mode disables browsing menus and tree selection. _bEdit also makes
    ''' ObjectSelected and the context menu stand down.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditActivated
        SetMenuState(True)
        treeManufModel.BxSelectEnabled = False
        _bEdit = True
    End Sub

    ''' <summary>
    ''' Leaves edit mode, then takes the edited object from the view that matches the tree's
    ''' selected object before the tree is reloaded. Assigning that object back to BxSelectedObject
    ''' selects its node again in the refreshed tree. If that leaves no node selected, the first
    ''' root node is chosen so a view is shown.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditEnded
        Dim objNewSelection As ValleRo.RenleRo.Base
        _bEdit = False
        SetMenuState(False)
        treeManufModel.BxSelectEnabled = True

        'Object has been edited, need to update it.
        objNewSelection = Nothing
        ' Tree selection was disabled during the edit, so the selected object's type still matches
        ' the view that was being edited.
        If TypeOf treeManufModel.BxSelectedObject Is ValleRo.RenleRo.Manufacturer Then
            objNewSelection = manufacturDataView.ManufacturViewData1.ManufacturObj

        ElseIf TypeOf treeManufModel.BxSelectedObject Is ValleRo.RenleRo.Model Then
            objNewSelection = CType(modelDataView.ModelViewData1.ModelObj, ValleRo.RenleRo.Model)

        ElseIf TypeOf treeManufModel.BxSelectedObject Is ValleRo.RenleRo.CalibratorModel Then
            objNewSelection = calibratorModelDataView.CalibModelViewData1.CalibModelObj

        ElseIf TypeOf treeManufModel.BxSelectedObject Is ValleRo.RenleRo.CalModuleModel Then
            objNewSelection = calModuleModelDataView.CalibModuleModelViewData1.CalibModuleModelObj

        End If

        ' Edits and successful adds reload with False. Cancelled adds, errors, deletes and Refresh
        ' pass True.
        treeManufModel.BxUpdateFromSource(False)

        treeManufModel.BxSelectedObject = objNewSelection
        If treeManufModel.SelectedNode Is Nothing Then
            If treeManufModel.Nodes.Count > 0 Then
                If treeManufModel.Nodes(0) IsNot Nothing Then
                    treeManufModel.SelectedNode = treeManufModel.Nodes(0)
                End If
            End If
        End If
    End Sub


    Private Sub mnuNewManufacturer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewManufacturer.Click
        AddManufacturer()
    End Sub

    ''' <summary>
    ''' The main menu's new-model handlers clear curManufacturer, so their dialogs start with no
    ''' preset manufacturer. The context-menu handlers further down keep it, so a model added from a
    ''' right-click inherits the manufacturer of the clicked node.
    ''' </summary>
    Private Sub mnuNewDeviceModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewDeviceModel.Click

        curManufacturer = Nothing
        AddDeviceModel()
    End Sub

    Private Sub mnuNewCalibratorModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewCalibratorModel.Click
        curManufacturer = Nothing
        AddCalibratorModel()
    End Sub


    Private Sub mnuNewModuleModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewCalibratorModuleModel.Click
        curManufacturer = Nothing
        AddModuleModel()

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteItem()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hides every context item while editing. In CAL_MOD mode the context Delete is also disabled
    ''' unless ActionAllowed(-2190) passes, mirroring SetMenuState. In DEV mode its enabled state is
    ''' left untouched.
    ''' </summary>
    Private Sub mnuPopTree_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopTree.Popup
        For Each oItem As MenuItem In mnuPopTree.MenuItems
            oItem.Visible = Not _bEdit
        Next
        If _windowMode = States.CAL_MOD Then
            MenuItemDelete.Enabled = (Not _bEdit AndAlso Talbedex.Session.ActionAllowed(-2190))
        End If
    End Sub

    Private Sub MenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDelete.Click
        DeleteItem()
    End Sub

#Region "    Add / update / remove models and manufacturers"
    ''' <summary>
    ''' Shows a fresh view inside a modal frmAddNew. On OK the tree reloads and selects the new
    ''' object, which is read from the view before Finally disposes it. Cancel or an
    ''' ApplicationException only reloads the tree, and the view and dialog are disposed either way.
    ''' </summary>
    Private Sub AddManufacturer()
        'Add a new manufacturer:

        Dim frmAdd As QualeRia.DataForm.frmAddNew

        Dim manufacturView As New QualeRia.DataForm.ManufacturView()

        Try
            frmAdd = New QualeRia.DataForm.frmAddNew(manufacturView)
            If frmAdd.ShowDialog() = DialogResult.OK Then
                treeManufModel.bxUpdateFromSource(False)
                treeManufModel.BxSelectedObject = manufacturView.ManufacturViewData1.ManufacturObj

            Else
                treeManufModel.BxUpdateFromSource(True)
            End If

        Catch ex As ApplicationException
            treeManufModel.BxUpdateFromSource(True)
        Finally
            If manufacturView IsNot Nothing Then manufacturView.Dispose()
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same dialog pattern as AddManufacturer, but the view is opened in ADD_NEW mode and preset
    ''' with curManufacturer. The new ModelObj is selected on OK.
    ''' </summary>
    Private Sub AddDeviceModel()
        'Add a new device model:

        Dim modelView As New QualeRia.DataForm.ModelView(QualeRia.DataForm.ModelView.ViewModes.ADD_NEW)
        modelView.ModelViewData1.Manufacturer = curManufacturer

        Dim frmAdd As QualeRia.DataForm.frmAddNew

        Try
            frmAdd = New QualeRia.DataForm.frmAddNew(modelView)
            If frmAdd.ShowDialog() = DialogResult.OK Then
                treeManufModel.bxUpdateFromSource(False)
                treeManufModel.BxSelectedObject = modelView.ModelViewData1.ModelObj
            Else
                treeManufModel.BxUpdateFromSource(True)
            End If

        Catch ex As ApplicationException
            treeManufModel.BxUpdateFromSource(True)
        Finally
            If modelView IsNot Nothing Then modelView.Dispose()
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try
    End Sub
    Private Sub AddCalibratorModel()
        'Add a new calibrator model:
        Dim calibModelView As New QualeRia.DataForm.CalibModelView(QualeRia.DataForm.CalibModelView.ViewModes.ADD_NEW)
        calibModelView.CalibModelViewData1.Manufacturer = curManufacturer

        Dim frmAdd As QualeRia.DataForm.frmAddNew

        Try
            ' The calibrator dialogs also receive the tree's ImageList, matching the image setup
            ' of the cached calibrator views.
            frmAdd = New QualeRia.DataForm.frmAddNew(calibModelView, treeManufModel.ImageList)
            If frmAdd.ShowDialog() = DialogResult.OK Then
                treeManufModel.bxUpdateFromSource(False)
                treeManufModel.BxSelectedObject = calibModelView.CalibModelViewData1.CalibModelObj
            Else
                treeManufModel.BxUpdateFromSource(True)
            End If

        Catch ex As ApplicationException
            treeManufModel.BxUpdateFromSource(True)
        Finally
            If calibModelView IsNot Nothing Then calibModelView.Dispose()
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try
    End Sub
    Private Sub AddModuleModel()
        'Add a new calibrator module model:
        Dim calModuleModelView As New QualeRia.DataForm.CalModuleModelView(QualeRia.DataForm.CalModuleModelView.ViewModes.ADD_NEW)
        calModuleModelView.CalibModuleModelViewData1.Manufacturer = curManufacturer

        Dim frmAdd As QualeRia.DataForm.frmAddNew
        Try
            frmAdd = New QualeRia.DataForm.frmAddNew(calModuleModelView, treeManufModel.ImageList)
            If frmAdd.ShowDialog() = DialogResult.OK Then
                treeManufModel.BxUpdateFromSource(False)
                treeManufModel.BxSelectedObject = calModuleModelView.CalibModuleModelViewData1.CalibModuleModelObj
            Else
                treeManufModel.BxUpdateFromSource(True)
            End If

        Catch ex As ApplicationException
            treeManufModel.BxUpdateFromSource(True)
        Finally
            If calModuleModelView IsNot Nothing Then calModuleModelView.Dispose()
            If frmAdd IsNot Nothing Then frmAdd.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Chooses a branch by the selected node's object type and calls Delete on the cached view of
    ''' that type. That view was filled with this node's object when ObjectSelected ran for it. The
    ''' tree is reloaded afterwards whatever the branch did.
    ''' </summary>
    Private Sub DeleteItem()
        If treeManufModel.SelectedNode IsNot Nothing Then
            If TypeOf DirectCast(treeManufModel.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.Manufacturer Then
                manufacturDataView.Delete()
            ElseIf TypeOf DirectCast(treeManufModel.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.Model Then
                modelDataView.Delete()
            ElseIf TypeOf DirectCast(treeManufModel.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.CalibratorModel Then
                calibratorModelDataView.Delete()
            ElseIf TypeOf DirectCast(treeManufModel.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is ValleRo.RenleRo.CalModuleModel Then
                calModuleModelDataView.Delete()
            End If

            treeManufModel.BxUpdateFromSource(True)
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Cancels closing and beeps while the edit bar is in EDIT state, so unsaved changes cannot be
    ''' dropped by closing. The base call still runs so Closing subscribers see the Cancel flag.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            e.Cancel = True
            Beep()
        End If

        MyBase.OnClosing(e)
    End Sub


    ''' <summary>
    ''' Unlike the main-menu handler, this keeps curManufacturer, so the dialog is preset with the
    ''' manufacturer of the selected node.
    ''' </summary>
    Private Sub mnuNewItemDeviceModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewItemDeviceModel.Click
        AddDeviceModel()
    End Sub

    Private Sub mnuNewItemCalibratorModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewItemCalibratorModel.Click
        AddCalibratorModel()
    End Sub

    Private Sub mnuNewItemCalibratorModuleModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewItemCalibratorModuleModel.Click
        AddModuleModel()

    End Sub

    Private Sub mnuNewItemManufacturer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewItemManufacturer.Click
        AddManufacturer()
    End Sub

    ''' <summary>
    ''' The menu Edit, Save and Cancel items act through the edit bar's programmed button clicks, so
    ''' menu and bar share one path.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.EDIT)
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.SAVE)
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.CANCEL)
    End Sub

    ''' <summary>
    ''' With bEdit True only Save and Cancel are enabled. With False, New, Delete, Edit and Close
    ''' are enabled, and in CAL_MOD mode Delete and Edit also need ActionAllowed(-2190). For
    ''' example, in CAL_MOD mode with that action refused and bEdit False, New and Close are enabled
    ''' while Delete, Edit, Save and Cancel are disabled.
    ''' </summary>
    Private Sub SetMenuState(ByVal bEdit As Boolean)
        mnuNew.Enabled = Not bEdit
        If _windowMode = States.CAL_MOD Then
            mnuDelete.Enabled = (Not bEdit AndAlso Talbedex.Session.ActionAllowed(-2190))
        Else
            mnuDelete.Enabled = Not bEdit
        End If
        If _windowMode = States.CAL_MOD Then
            mnuEdit.Enabled = (Not bEdit AndAlso Talbedex.Session.ActionAllowed(-2190))
        Else
            mnuEdit.Enabled = Not bEdit
        End If
        mnuSave.Enabled = bEdit
        mnuCancel.Enabled = bEdit
        mnuClose.Enabled = Not bEdit

    End Sub

    ''' <summary>
    ''' Created lazily on the first Help click and then reused as the parent passed to ShowHelp.
    ''' </summary>
    Private _ctrlHelp As Control

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' ShowHelp is given a Control, created once per form, as parent. The topic comes from the edit bar's HelpURL,
        ' chosen per mode in the constructor.
        If _ctrlHelp Is Nothing Then _ctrlHelp = New Control
        ' The help file path is built from the application's startup folder, and the topic is the
        ' edit bar's HelpURL set in the constructor.
        System.Windows.Forms.Help.ShowHelp(_ctrlHelp, ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath), Me.EditButtonBar1.HelpURL)
    End Sub

    ''' <summary>
    ''' A right-click selects the node under the pointer before the context menu opens, so Delete
    ''' and New act on the clicked node. While editing the selection is left alone.
    ''' </summary>
    Private Sub treeManufModel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeManufModel.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Not _bEdit Then
            Dim p As New Point(e.X, e.Y)
            If treeManufModel.GetNodeAt(p) IsNot Nothing Then
                If treeManufModel.GetNodeAt(p) IsNot treeManufModel.SelectedNode Then
                    treeManufModel.SelectedNode = treeManufModel.GetNodeAt(p)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the whole tree from its source on request, passing True.
    ''' </summary>
    Private Sub mnuToolsRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsRefresh.Click
        treeManufModel.BxUpdateFromSource(True)
    End Sub
End Class
