' A Windows Forms window that shows a tree of function templates and their calibration procedures,
' and shows the selected item in a matching data view docked in a container panel. The tree calls
' back into the form through ITreeHandler, and ObjectSelected loads the chosen object into its
' view and hands that view to the edit button bar. The edit bar's activated and ended events flip
' bEdit, which locks tree selection, menus and the popup menu until editing ends; the tree is then
' reloaded and the edited object reselected. New function templates are added inside a session
' transaction that is committed only when the add dialog returns OK.
Imports ValleRo
Imports ValleRo.Helpers
Imports TalbedexLang.LangMan

Imports NorleRen
Imports NorleRen.Tree

Imports ValtaRa
Imports ValtaRa.Bx
Imports RalvaRa
Imports BrideLia
Imports BrideLia.DataAware
Imports CytaTor

Imports RenmeNia

Public Class frmFuncTemplate
    Inherits JalriZo.Form
    Implements ITreeHandler

    ''' <summary>
    ''' True from BxEditActivated until BxEditEnded; while set, ObjectSelected returns at once and
    ''' the tree popup menu hides all of its items.
    ''' </summary>
    Private bEdit As Boolean = False
    ''' <summary>
    ''' Created on the first function selection and reused for every later one; its FuncViewData1
    ''' also carries the template flag and template code used when a procedure is selected.
    ''' </summary>
    Private functionDataView As DataForm.FuncView
    Private procedureDataView As DataForm.CalProcedure
    Private sErrorText As String
    ''' <summary>
    ''' Backing field for the shared Session property.
    ''' </summary>
    Private Shared _session As DataAwareSession

    ''' <summary>
    ''' Used only to switch window painting off and back on around the view swap in ObjectSelected,
    ''' so the panel is not repainted while views change.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage( _
   ByVal hWnd As IntPtr, _
   ByVal wMsg As Integer, _
   ByVal wParam As IntPtr, _
   ByVal lParam As IntPtr) As IntPtr
    End Function
    ' Call the SendMessage...
    Private Const WM_SETREDRAW As Integer = 11

    ''' <summary>
    ''' Builds the designer controls, replaces menu captions with looked-up texts, and starts the
    ''' menus in view mode; the public constructor chains here.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mnuFile.Text = GetMenuText("mnuFile", "&File", ReturnTextTypes.TitlePlusHotKeyText)
        ' Menu bar items and popup items with the same role use the same lookup key, so both
        ' always show the same caption.
        mnuNew.Text = GetMenuText("mnuNew", "&New", ReturnTextTypes.TitlePlusHotKeyText)
        mnuItemNew.Text = GetMenuText("mnuNew", "&New", ReturnTextTypes.TitlePlusHotKeyText)
        mnuCopy.Text = GetMenuText("mnuCopy", "Copy...", ReturnTextTypes.TitlePlusHotKeyText)
        MenuItemCopy.Text = GetMenuText("mnuCopy", "Copy...", ReturnTextTypes.TitlePlusHotKeyText)
        mnuDelete.Text = GetMenuText("mnuDelete", "&Delete", ReturnTextTypes.TitlePlusHotKeyText)
        MenuItemDelete.Text = GetMenuText("mnuDelete", "&Delete", ReturnTextTypes.TitlePlusHotKeyText)
        mnuEdit.Text = GetMenuText("mnuEditRecord", "&Edit Record", ReturnTextTypes.TitlePlusHotKeyText)
        mnuCancel.Text = GetMenuText("mnuCancel", "C&ancel Record", ReturnTextTypes.TitlePlusHotKeyText)
        mnuSave.Text = GetMenuText("mnuSave", "&Save Record", ReturnTextTypes.TitlePlusHotKeyText)
        mnuClose.Text = GetMenuText("mnuClose", "&Close", ReturnTextTypes.TitlePlusHotKeyText)
        mnuTools.Text = GetMenuText("mnuTools", "&Tools", ReturnTextTypes.TitlePlusHotKeyText)
        mnuToolsRefresh.Text = GetMenuText("mnuToolsRefresh", "&Refresh", ReturnTextTypes.TitlePlusHotKeyText)
        mnuHelp.Text = GetMenuText("mnuHelp", "&Help", ReturnTextTypes.TitlePlusHotKeyText)

        ' GetFormText keys by form name as well as item name; the literal is the fallback text.
        mnuNewFunction.Text = GetFormText("frmFuncTemplate", "mnuNewFunction", "&Function Template...", ReturnTextTypes.TitlePlusHotKeyText)
        mnuItemNewFunction.Text = GetFormText("frmFuncTemplate", "mnuNewFunction", "&Function Template...", ReturnTextTypes.TitlePlusHotKeyText)
        mnuNewProcedure.Text = GetFormText("frmFuncTemplate", "mnuNewProcedure", "Calibration &Procedure Template...", ReturnTextTypes.TitlePlusHotKeyText)
        mnuItemNewProcedure.Text = GetFormText("frmFuncTemplate", "mnuNewProcedure", "Calibration &Procedure Template...", ReturnTextTypes.TitlePlusHotKeyText)

        lblErrorMessage.Text = GetFormText("frmFuncTemplate", "lblErrorMessage", _
        "Pick from the list an Item to be viewed", _
        ReturnTextTypes.TitlePlusHotKeyText)
        ' The default prompt is kept here because error handling later overwrites the label, and
        ' ObjectSelected restores it from this field.
        sErrorText = lblErrorMessage.Text

        ' False means not editing: Copy, Delete, Edit and Close enabled, Save and Cancel disabled.
        SetMenuState(False)
    End Sub

    Public Overloads Shared ReadOnly Property Session() As DataAwareSession
        Get
            Return _session
        End Get
    End Property


    ''' <summary>
    ''' Connects the tree to the session, gives it the image list, registers this form as its
    ''' handler, fills the tree and selects the first root node.
    ''' </summary>
    Public Sub New(ByVal ilsObjects As ImageList)

        MyClass.New()

        Me.FuncTemplateTreeView1.Session = Talbedex.Session

        treeFuncTemplate.ImageList = ilsObjects

        ' The handler is registered before the tree is filled and a node is selected below, so
        ' that selection can be routed to this form's ObjectSelected.
        treeFuncTemplate.BxTreeHandler = Me

        treeFuncTemplate.BxUpdateFromSource()

        ' With an empty tree nothing is selected and the default prompt stays visible.
        If treeFuncTemplate.Nodes.Count > 0 AndAlso Not treeFuncTemplate.Nodes.Item(0) Is Nothing Then
            treeFuncTemplate.SelectedNode = treeFuncTemplate.Nodes.Item(0)
        End If
        treeFuncTemplate.Select()

    End Sub

    ''' <summary>
    ''' Required by ITreeHandler; double clicks and focus changes on tree objects have no effect in
    ''' this form.
    ''' </summary>
    Public Overloads Sub ObjectDoubleClick(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectDoubleClick

    End Sub

    Public Overloads Sub ObjectGotFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectGotFocus

    End Sub

    Public Overloads Sub ObjectLostFocus(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectLostFocus

    End Sub

    ''' <summary>
    ''' The function the current selection belongs to: the node's own object for a function, the
    ''' parent node's object for a procedure. addFunctionTemplate copies its FuncCode into a new
    ''' template.
    ''' </summary>
    Private curFunction As RenleRo.FuncBase

    ''' <summary>
    ''' Shows the view for the selected node. A function node fills functionDataView, a procedure
    ''' node fills procedureDataView, any other node shows the prompt. Painting is suspended and the
    ''' wait cursor shown for the whole call, and the Finally block restores both.
    ''' </summary>
    Public Overloads Sub ObjectSelected(ByVal carrierNode As NorleRen.Tree.CarrierNode) Implements NorleRen.Tree.ITreeHandler.ObjectSelected
        Dim dbCmd As New TalbedexDbCommand("")
        ' Cached result rows are cleared here and again in Finally, so the load below does not
        ' start from rows cached earlier and leaves none behind.
        dbCmd.removeAllCachedResultsRow()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Failures of SendMessage are ignored; the only effect is that the window repaints
            ' while the view changes.
            Try
                SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(0), IntPtr.Zero)
            Catch

            End Try

            ' Selection changes are ignored while a record is edited; Exit Sub inside Try still
            ' runs Finally, so painting and the cursor are restored.
            If bEdit = True Then Exit Sub

            If Not carrierNode Is Nothing Then
                ' Cleared first, so a selection that fails or is neither function nor procedure
                ' leaves no stale function behind.
                curFunction = Nothing
                If TypeOf carrierNode.RenleRo Is RenleRo.FuncBase Then
                    ' The view is created and docked only once; later selections just rebind its
                    ' data.
                    If functionDataView Is Nothing Then
                        functionDataView = New DataForm.FuncView()
                        ShowView(functionDataView)
                    End If

                    Try
                        functionDataView.FuncViewData1.FuncTemplate = True
                        functionDataView.BxSetObjAndGetData(CType(carrierNode.RenleRo, RenleRo.FuncBase))
                        lblErrorMessage.Visible = False
                        panContainer.Visible = True
                        functionDataView.BringToFront()

                        ' From here the edit bar's Edit, Save, Cancel and Delete act on this view.
                        EditButtonBar1.BxEditableObject = functionDataView

                        curFunction = CType(carrierNode.RenleRo, RenleRo.FuncBase)
                    Catch err As BxErrorMessageException
                        lblErrorMessage.Text = err.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try

                ElseIf TypeOf carrierNode.RenleRo Is RenleRo.CalProcedure Then
                    If procedureDataView Is Nothing Then
                        procedureDataView = New DataForm.CalProcedure(treeFuncTemplate.ImageList)
                        procedureDataView.IsFunctionTemplate = True
                        ShowView(procedureDataView)
                    End If

                    Try
                        functionDataView.FuncViewData1.FuncTemplate = True
                        ' A procedure's parent node is taken to hold its owning function, whose
                        ' FuncCode becomes the template code on the function view.
                        functionDataView.FuncViewData1.FuncTemplateCode = CType(CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, RenleRo.FuncBase).FuncCode
                        procedureDataView.BxSetObjAndGetData(CType(carrierNode.RenleRo, RenleRo.CalProcedure))
                        lblErrorMessage.Visible = False
                        panContainer.Visible = True
                        procedureDataView.BringToFront()

                        EditButtonBar1.BxEditableObject = procedureDataView

                        ' The parent is checked here before it is used for curFunction, which
                        ' stays Nothing if the parent is not a function.
                        If Not carrierNode.Parent Is Nothing AndAlso _
                        TypeOf CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.FuncBase Then
                            curFunction = CType(CType(carrierNode.Parent, NorleRen.Tree.CarrierNode).RenleRo, RenleRo.FuncBase)
                        End If

                        functionDataView.FuncViewData1.FuncObj = curFunction
                    Catch err As BxErrorMessageException
                        lblErrorMessage.Text = err.Message
                        lblErrorMessage.Visible = True
                        EditButtonBar1.BxEditableObject = Nothing
                    End Try
                Else
                    ' Nodes that are neither function nor procedure restore the default prompt and
                    ' hide the panel.
                    lblErrorMessage.Text = sErrorText
                    panContainer.Visible = False
                    lblErrorMessage.Visible = True
                    EditButtonBar1.BxEditableObject = Nothing
                End If
            End If
        Catch err As Exception
            ' Unlike the view-specific catches, any other error also hides the panel.
            lblErrorMessage.Text = err.Message
            panContainer.Visible = False
            lblErrorMessage.Visible = True
            EditButtonBar1.BxEditableObject = Nothing

        Finally
            dbCmd.removeAllCachedResultsRow()
            Try
                ' A wParam of -1 is nonzero and turns painting back on; Refresh then repaints what
                ' was skipped.
                SendMessage(Me.Handle, WM_SETREDRAW, New IntPtr(-1), IntPtr.Zero)
            Catch

            End Try
            Me.Refresh()
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Docks the view into panContainer so it fills the panel, after giving it the session's
    ''' hidden-field services.
    ''' </summary>
    Private Sub ShowView(ByVal ctrlBase As DtViewBase)
        ctrlBase.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices()
        ctrlBase.Parent = panContainer
        ctrlBase.Dock = DockStyle.Fill
        ctrlBase.Show()
    End Sub

    ''' <summary>
    ''' The tree is locked before bEdit is set, so no selection change can swap the view under an
    ''' open edit.
    ''' </summary>
    Private Sub EditButtonBar1_BxEditActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditActivated
        functionDataView.FuncViewData1.FuncTemplate = True
        SetMenuState(True)
        treeFuncTemplate.BxSelectEnabled = False
        bEdit = True
    End Sub

    Private Sub EditButtonBar1_BxEditEnded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxEditEnded
        ' Runs after save or cancel: unlocks the tree, reloads it and reselects the object that
        ' was being edited.
        bEdit = False
        SetMenuState(False)
        treeFuncTemplate.BxSelectEnabled = True

        ' The object is taken from the view before the reload, so it can be reselected in the
        ' reloaded tree.
        Dim selectedObject As RenleRo.Base = Nothing
        If TypeOf treeFuncTemplate.BxSelectedObject Is RenleRo.FuncBase Then
            If Not functionDataView Is Nothing Then
                selectedObject = functionDataView.FuncViewData1.FuncObj
            End If
        ElseIf TypeOf treeFuncTemplate.BxSelectedObject Is RenleRo.CalProcedure Then
            If Not procedureDataView Is Nothing Then
                selectedObject = procedureDataView.CalProcedureData1.CalProcedureObj
            End If
        End If

        treeFuncTemplate.BxUpdateFromSource(True)
        treeFuncTemplate.BxSelectedObject = selectedObject

        ' If the object is no longer found after the reload, for example after a delete, the first
        ' root node is selected instead.
        If treeFuncTemplate.SelectedNode Is Nothing Then
            If treeFuncTemplate.Nodes.Count > 0 AndAlso Not treeFuncTemplate.Nodes.Item(0) Is Nothing Then
                treeFuncTemplate.SelectedNode = treeFuncTemplate.Nodes.Item(0)
            End If
        End If

        ' Ends the template mode that BxEditActivated switched on.
        functionDataView.FuncViewData1.FuncTemplate = False
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteItem()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' While editing, every popup item is hidden. Otherwise New, Copy and MenuItem3 are shown only
    ''' on a TemplFunc node; with no selection only New is shown.
    ''' </summary>
    Private Sub mnuPopTree_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopTree.Popup

        Dim m As MenuItem
        For Each m In mnuPopTree.MenuItems
            m.Visible = Not bEdit
        Next
        If bEdit Then Exit Sub

        If treeFuncTemplate.SelectedNode Is Nothing = False Then
            mnuItemNew.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
            MenuItemCopy.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
            MenuItem3.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
        Else
            mnuItemNew.Visible = True
            MenuItemCopy.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' A TemplFunc node shows both entries, no selection shows only the new-function entry, and any
    ''' other node hides both.
    ''' </summary>
    Private Sub mnuItemNew_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItemNew.Popup

        If treeFuncTemplate.SelectedNode Is Nothing = False Then
            mnuItemNewFunction.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
            mnuItemNewProcedure.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
        Else
            mnuItemNewFunction.Visible = True
            mnuItemNewProcedure.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copy is offered only when a TemplFunc node is selected.
    ''' </summary>
    Private Sub mnuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Popup
        If treeFuncTemplate.SelectedNode Is Nothing = False Then
            mnuCopy.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
        Else
            mnuCopy.Visible = False
        End If
    End Sub

    Private Sub mnuNew_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNew.Popup

        If treeFuncTemplate.SelectedNode Is Nothing = False Then
            mnuNewFunction.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
            mnuNewProcedure.Visible = TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc
        Else
            mnuNewFunction.Visible = True
            mnuNewProcedure.Visible = False
        End If
    End Sub

    Private Sub MenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDelete.Click
        DeleteItem()
    End Sub

    ''' <summary>
    ''' Adds a function template through the add dialog inside a transaction opened at
    ''' ReadUncommitted. OK commits it, reloads the tree and selects the new object; Cancel rolls
    ''' back. On an exception any pending transaction is rolled back and the exception rethrown. The
    ''' view is disposed in every case.
    ''' </summary>
    Private Sub addFunctionTemplate()
        Dim cf As New DataForm.FuncView
        Dim bxsess As DataAwareSession = Talbedex.Session()
        bxsess.BeginTransaction(BrideLia.Session.Islationlevel.ReadUncommitted)

        Try
            cf.FuncViewData1.FuncTemplate = True
            cf.HiddenFieldServices = Talbedex.Session.GetHiddenFieldServices

            'When closing the new form, I pass the "cf" with all the modification
            cf.CreateNew()
            ' For Copy, curFunction is the selected function and its code becomes the new
            ' template's TemplateFuncCode; the New handlers clear curFunction first, so a new
            ' template starts without one.
            If Not curFunction Is Nothing Then
                cf.TemplateFuncCode = curFunction.FuncCode
            End If

            ' The True argument is passed to frmAddNew together with the view; the trailing
            ' comment says it hides the function code.
            Using f As New DataForm.frmAddNew(cf, True) 'Hide Function Code

                If f.ShowDialog() = DialogResult.OK Then
                    bxsess.CommitTransaction()
                    treeFuncTemplate.BxUpdateFromSource(False)
                    treeFuncTemplate.BxSelectedObject = cf.FuncObj
                Else
                    bxsess.RollbackTransaction()
                End If
            End Using

        Catch ex As Exception
            ' Rollback only while the transaction is still open, because the error may come after
            ' the commit, during the tree update.
            If bxsess.IsTransactionPending Then
                bxsess.RollbackTransaction()
            End If

            Throw ex

        Finally
            cf.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Deletes through the view already loaded by ObjectSelected, which holds the selected object,
    ''' then reloads the tree.
    ''' </summary>
    Private Sub DeleteItem()
        If treeFuncTemplate.SelectedNode Is Nothing = False Then
            If TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.TemplFunc Then
                functionDataView.Delete()
            ElseIf TypeOf CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo Is RenleRo.CalProcedure Then
                procedureDataView.Delete()
            End If
            treeFuncTemplate.BxUpdateFromSource(True)
        End If
    End Sub

    ''' <summary>
    ''' While the edit bar is in EDIT state the close is refused with a beep. The base call still
    ''' runs, so Closing handlers see the cancel and may also cancel.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            e.Cancel = True
            Beep()
        End If
        MyBase.OnClosing(e)

        ' e.Cancel is read after the base call because other handlers may have cancelled too;
        ' template state is cleared only when the form really closes.
        If Not e.Cancel AndAlso Not functionDataView Is Nothing AndAlso Not functionDataView.FuncViewData1 Is Nothing Then
            functionDataView.FuncViewData1.FuncTemplate = False
            functionDataView.FuncViewData1.FuncTemplateCode = Nothing
        End If
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click

        ' Edit is started only when a node is selected.
        If treeFuncTemplate.SelectedNode Is Nothing = False Then
            EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.EDIT)
        End If

    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click

        EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.SAVE)

    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        EditButtonBar1.ProgrammedButtonClick(EditButtonBar.EditButtons.CANCEL)
    End Sub

    ''' <summary>
    ''' The parameter hides the bEdit field; this method only sets menu enabling, and callers set
    ''' the field themselves.
    ''' </summary>
    Private Sub SetMenuState(ByVal bEdit As Boolean)
        mnuCopy.Enabled = Not bEdit
        mnuDelete.Enabled = Not bEdit
        mnuEdit.Enabled = Not bEdit
        mnuSave.Enabled = bEdit
        mnuCancel.Enabled = bEdit
        mnuClose.Enabled = Not bEdit
    End Sub

    ''' <summary>
    ''' Parent control passed to Help.ShowHelp.
    ''' </summary>
    Private mywin As New Control

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' The help file path is built from the application's startup folder, and BxHelpURL selects
        ' the topic.
        System.Windows.Forms.Help.ShowHelp(mywin, GenerateHelpFilePath(Application.StartupPath()), Me.BxHelpURL)
    End Sub

    ''' <summary>
    ''' A right click selects the node under the pointer, so the popup handlers, which read
    ''' SelectedNode, act on that node; skipped while editing because selection is locked.
    ''' </summary>
    Private Sub treeFuncTemplate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeFuncTemplate.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If bEdit = False Then
                Dim p As New Point(e.X, e.Y)
                If treeFuncTemplate.GetNodeAt(p) Is Nothing = False Then
                    If treeFuncTemplate.GetNodeAt(p) Is treeFuncTemplate.SelectedNode = False Then treeFuncTemplate.SelectedNode = treeFuncTemplate.GetNodeAt(p)
                End If
            End If
        End If

    End Sub

    Private Sub mnuToolsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRefresh.Click
        treeFuncTemplate.BxUpdateFromSource(True)
    End Sub

    ''' <summary>
    ''' Copy leaves curFunction in place, so the new template takes the selected function's code.
    ''' </summary>
    Private Sub MenuItemCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCopy.Click
        addFunctionTemplate()

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        addFunctionTemplate()
    End Sub

    Private Sub mnuItemNewFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemNewFunction.Click
        ' curFunction is cleared so the new template gets no template code, then restored
        ' afterwards if it is still Nothing.
        Dim savedFunction As RenleRo.FuncBase = curFunction
        curFunction = Nothing
        Try
            addFunctionTemplate()
        Finally
            If curFunction Is Nothing Then curFunction = savedFunction
        End Try
    End Sub

    Private Sub mnuNewFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewFunction.Click
        ' Same save, clear and restore of curFunction as the popup menu's New Function entry.
        Dim savedFunction As RenleRo.FuncBase = curFunction
        curFunction = Nothing
        Try
            addFunctionTemplate()
        Finally
            If curFunction Is Nothing Then curFunction = savedFunction
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the tree after the edit bar deletes an object, so the deleted node disappears.
    ''' </summary>
    Private Sub EditButtonBar1_BxObjectDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditButtonBar1.BxObjectDeleted
        treeFuncTemplate.BxUpdateFromSource(True)
    End Sub

    ''' <summary>
    ''' Opens the add dialog for a new calibration procedure owned by func's code and flagged as a
    ''' template. The tree is reloaded whatever the dialog returns, and both view and dialog are
    ''' disposed.
    ''' </summary>
    Private Sub AddCalProcedure(ByVal func As RenleRo.FuncBase)
        Dim dv As DataForm.CalProcedure
        dv = New DataForm.CalProcedure(treeFuncTemplate.ImageList)
        dv.OwnerFuncCode(True) = func.FuncCode
        dv.IsFunctionTemplate = True
        Dim a As DataForm.frmAddNew = Nothing
        Try
            a = New DataForm.frmAddNew(dv)
            a.ShowDialog()
            treeFuncTemplate.BxUpdateFromSource(True)

        Finally
            If Not dv Is Nothing Then dv.Dispose()
            If Not a Is Nothing Then a.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' This entry is shown only when the selected node holds a TemplFunc (see mnuItemNew_Popup);
    ''' that node's object is passed as the owning function.
    ''' </summary>
    Private Sub mnuItemNewProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemNewProcedure.Click
        AddCalProcedure(CType(CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo, RenleRo.FuncBase))
    End Sub

    ''' <summary>
    ''' Shown under the same TemplFunc rule by mnuNew_Popup; it passes the selected node's object
    ''' the same way.
    ''' </summary>
    Private Sub mnuNewProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewProcedure.Click
        AddCalProcedure(CType(CType(treeFuncTemplate.SelectedNode, NorleRen.Tree.CarrierNode).RenleRo, RenleRo.FuncBase))
    End Sub
End Class
