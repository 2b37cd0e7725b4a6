' Lets the user browse and maintain the entries of a pick list chosen in cboPickList.
' UpdateListView reloads ObjectListView1 from PicListsList1 whenever the list, the edit mode or
' the data changes. EditButtonBar1 drives BeginEdit, EndEdit and CancelEdit through IEditable.
' Renames are checked and committed one at a time in AfterLabelEdit, which compares against the
' snapshot taken in BeginEdit. Deletion dispatches on the list's DbCode to a plain delete, an
' in-use warning, or a delete-or-replace dialog. The flags bEdit, bNew and bCancel are shared by
' these handlers, and updateMenu and updateButtons derive control states from them.
Option Explicit On 
Option Strict On
Imports ValleRo

Public Class frmPickLists
    Inherits JalriZo.Form
    Implements IEditable, IDeletable, ICreatable

    ''' <summary>
    ''' True only while CancelEdit runs, so AfterLabelEdit ignores labels that finish during a
    ''' cancel; it is also passed to every DeletePicklistItem call.
    ''' </summary>
    Dim bCancel As Boolean = False
    ''' <summary>
    ''' True from BeginEdit or CreateNew until EndEdit or CancelEdit; it hides the context menu and
    ''' disables New and the main menu entries.
    ''' </summary>
    Dim bEdit As Boolean = False
    ''' <summary>
    ''' Set by CreateNew so that AfterLabelEdit skips the concurrency check for an item that has no
    ''' earlier snapshot.
    ''' </summary>
    Dim bNew As Boolean = False

    Public Sub New(ByVal ilsObjects As System.Windows.Forms.ImageList)
        Me.New()

    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mnuFile.Text = TalbedexLang.LangMan.GetMenuText("mnuFile", "&File", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        ' The context-menu entries reuse the main-menu text keys, so both show the same localized
        ' label; the second argument is the fallback text.
        mnuNew.Text = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuItemNew.Text = TalbedexLang.LangMan.GetMenuText("mnuNew", "&New", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuEdit.Text = TalbedexLang.LangMan.GetMenuText("mnuEdit", "&Edit", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuItemEdit.Text = TalbedexLang.LangMan.GetMenuText("mnuEdit", "&Edit", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "&Delete", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuItemDelete.Text = TalbedexLang.LangMan.GetMenuText("mnuDelete", "&Delete", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuClose.Text = TalbedexLang.LangMan.GetMenuText("mnuClose", "&Close", TalbedexLang.LangMan.ReturnTextTypes.MenuText)
        mnuHelp.Text = TalbedexLang.LangMan.GetMenuText("mnuHelp", "&Help", TalbedexLang.LangMan.ReturnTextTypes.MenuText)

        ' The light-version flag comes from the session's module options and is handed to the list
        ' component before it is used.
        PicListsList1.ELVILIXLight = CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions.OptionLightVersion

        EditButtonBar1.BxEditableObject = Me 'The form implements the IEditable interface, the EditButtonBar changes into this forms editing modes


        PicListsList1.Session = Talbedex.Session


        ' Label editing stays off until edit mode. Multi-select lets Delete act on several items
        ' at once, and ascending sort puts a blank new item at the top.
        With ObjectListView1
            .View = View.Details
            .LabelEdit = False
            .CheckBoxes = False
            .FullRowSelect = True
            .GridLines = True
            .Sorting = SortOrder.Ascending
            .MultiSelect = True
            .BxShowPopUpMenu = False
        End With

        ' Selecting index 0 raises SelectedValueChanged, which loads the list view. This assumes
        ' the source supplies at least one list.
        cboPickList.BxUpdateFromSource()
        cboPickList.SelectedIndex = 0

        EditButtonBar1.HelpURL = BxHelpURL

        ' updateButtons reads the selected list's Code, so it must run after a list is selected.
        updateButtons()

    End Sub

    '##ModelId=410CBFA201C8
    Public Overridable Function EditAllowed() As Boolean Implements IEditable.EditAllowed
        ' Always allowed. AddAllowed and DeleteAllowed behave the same way; being Overridable, a
        ' derived form can restrict them.
        Return True
    End Function

    '##ModelId=410CBFB1019C
    Public Overridable Function AddAllowed() As Boolean Implements IEditable.AddAllowed
        Return True
    End Function

    '##ModelId=410CBFC002DF
    Public Overridable Function DeleteAllowed() As Boolean Implements IEditable.DeleteAllowed
        Return True
    End Function
    '************************************ interface implementation ICreatable
    '##ModelId=410CC019002F
    Dim OldPickList() As ValleRo.RenleRo.PickListObj
    Public Sub BeginEdit() Implements IEditable.BeginEdit
        ' Takes the snapshot before editing starts, then locks the list selector so the snapshot
        ' and the view stay on the same list.
        CType(Talbedex.Session, BrideLia.Session).TestLogin()
        OldPickList = PicListsList1.GetListContents(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj))
        ObjectListView1.LabelEdit = True
        ObjectListView1.Activation = ItemActivation.OneClick
        If Not ObjectListView1.FocusedItem Is Nothing Then
            ObjectListView1.FocusedItem.BeginEdit()
        End If
        cboPickList.Enabled = False
        UpdateListView()
        bEdit = True
        updateMenu()
        updateButtons()
        ' Discards anything pending on the session's transaction before edits begin; each rename
        ' later opens and commits its own transaction in AfterLabelEdit.
        CType(Talbedex.Session, BrideLia.Session).RollbackTransaction()
    End Sub

    '##ModelId=410CC02501DB
    Public Sub EndEdit() Implements IEditable.EndEdit
        ' Nothing is saved here, because every rename was already committed in AfterLabelEdit;
        ' this only resets the flags and reloads.
        CType(Talbedex.Session, BrideLia.Session).TestLogin()
        bEdit = False
        bNew = False
        ObjectListView1.LabelEdit = False
        UpdateListView()
        cboPickList.Enabled = True
        updateMenu()
        updateButtons()
    End Sub

    '##ModelId=410CC0310300
    Public Sub CancelEdit() Implements IEditable.CancelEdit
        ' Set first so that a label edit ending during the cancel, and the Delete below, both see
        ' the cancel state.
        bCancel = True
        CType(Talbedex.Session, BrideLia.Session).TestLogin()
        ' An unnamed item from CreateNew sorts to the top with empty text. If it is still blank,
        ' it is made the only selection and removed through Delete.
        If ObjectListView1.Items.Count > 0 Then
            If ObjectListView1.Items(0).Text = "" Then
                ObjectListView1.SelectedItems.Clear()
                ObjectListView1.Items(0).Selected = True
                Delete()
            End If
        End If
        bEdit = False
        bNew = False
        ObjectListView1.LabelEdit = False
        UpdateListView()
        updateMenu()
        updateButtons()
        cboPickList.Enabled = True
        ' Cleared last so that it covers the Delete and the reload above.
        bCancel = False
    End Sub
    '************************************ END interface implementation IEditable

    '##ModelId=410CC056031C
    Private Sub cboPickList_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPickList.SelectedValueChanged
        ' Switching lists reloads the items and re-evaluates New, which is disabled for lists with
        ' Code 5.
        UpdateListView()
        updateButtons()
    End Sub

    'fiegt objekte in der Liste ein
    '##ModelId=410CC06E03CA
    Private Sub UpdateListView()
        Dim oObject() As ValleRo.RenleRo.PickListObj
        Dim o As Object
        Dim iObject As Integer

        With ObjectListView1
            .Items.Clear()

            oObject = Nothing
            ' Contents are re-read from PicListsList1 on every call, so the view always shows
            ' stored data rather than earlier edits.
            oObject = PicListsList1.GetListContents(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj))
            ColumnHeader1.Text = cboPickList.Text

            iObject = 0
            ' BxAddObject returns the created ListViewItem. The object's Removed value is appended
            ' as text in the second column.
            For Each o In oObject
                CType(ObjectListView1.BxAddObject(oObject(iObject)), ListViewItem).SubItems.Add(oObject(iObject).Removed.ToString)
                iObject = iObject + 1
            Next o
        End With
    End Sub

    '##ModelId=410CC08C00FA
    Public Sub Delete() Implements IDeletable.Delete
        Dim iBxObject As Integer
        Dim oBxObject As ValleRo.RenleRo.Base
        Try
            If ObjectListView1.BxGetSelectedItems Is "0" Then
            Else
                ' Selected items are re-read by position on each pass. The view is reloaded only
                ' after the loop, so positions stay valid throughout.
                iBxObject = 0
                For Each oBxObject In ObjectListView1.BxGetSelectedItems

                    ' DbCode 0 only warns when the item is in use. Codes 1 and 2 offer delete or
                    ' replace. Codes 3 to 5 delete directly with no in-use handling here, and any
                    ' other code does nothing.
                    Select Case CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
                        Case 0
                            showMessageBox(iBxObject)
                        Case 2
                            showfrmMessage(iBxObject)
                        Case 1
                            showfrmMessage(iBxObject)
                        Case 3
                            PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(iBxObject), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.None, Nothing)
                        Case 4
                            PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(iBxObject), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.None, Nothing)
                        Case 5
                            PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(iBxObject), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.None, Nothing)
                    End Select

                    iBxObject = iBxObject + 1
                Next oBxObject

                ' The reload runs once after all selected items were processed, including those
                ' whose delete was declined.
                UpdateListView()
                updateButtons()
            End If
        Catch ex As ValleRo.BxErrorMessageException
            ' Errors reported as BxErrorMessageException end the loop; items processed before the
            ' error are not reloaded into view here.
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Tries a plain delete first; only an in-use DeletePickListException opens the dialog.
    ''' </summary>
    Private Sub showfrmMessage(ByVal itemIndex As Integer)
        Try
            PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(itemIndex), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.None, Nothing)
        Catch ex As BrideLia.PickListCalls.DeletePickListException
            Dim msgCombo As New frmMSGCombo(DirectCast(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj), CType(ObjectListView1.BxGetSelectedItems()(itemIndex), ValleRo.RenleRo.PickListObj))
            Dim result As DialogResult = msgCombo.ShowDialog(Me)

            ' OK deletes despite usage, Yes replaces usages with the item chosen in the dialog,
            ' and Cancel leaves the item untouched.
            If result = System.Windows.Forms.DialogResult.OK Then
                PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(itemIndex), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.DELETE, Nothing)
            ElseIf result = System.Windows.Forms.DialogResult.Yes Then
                PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(itemIndex), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.REPLACE, msgCombo.BxSelectedPickListItem)
            ElseIf result = System.Windows.Forms.DialogResult.Cancel Then
            End If
            ' A form shown with ShowDialog is not disposed on close, so it is released here.
            msgCombo.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Tries a plain delete; if the item is in use, the user is only told to unselect it where it
    ''' is used first.
    ''' </summary>
    Private Sub showMessageBox(ByVal itemIndex As Integer)
        Try
            PicListsList1.DeletePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(itemIndex), ValleRo.RenleRo.PickListObj), bCancel, BrideLia.PickListCalls.Actions.None, Nothing)
        Catch ex As BrideLia.PickListCalls.DeletePickListException
            Dim sTitle, sMsg As String
            sTitle = CType(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj), ValleRo.RenleRo.Base).ToString
            ' %1 is filled with the list name and %2 with the item name.
            sMsg = TalbedexLang.LangMan.GetDialogText("MSG_PICKLIST_IN_USE", "The selected %1 (%2) is in use! If you still want to delete this Item you first have to unselect it where it is used!", DirectCast(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj).ToString, DirectCast(ObjectListView1.BxGetSelectedItems()(itemIndex), ValleRo.RenleRo.PickListObj).ToString)
            MessageBox.Show(sMsg, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    '##ModelId=410CC0AE02D1
    Public Sub CreateNew() Implements ICreatable.CreateNew
        ' Label editing is enabled before the item is created so that editing can start on it at
        ' once.
        ObjectListView1.LabelEdit = True
        PicListsList1.NewPicklistItem()
        bEdit = True
        bNew = True
        UpdateListView()
        updateMenu()
        updateButtons()
        cboPickList.Enabled = False
        ' The new blank item sorts to the top, so row 0 is the item to name.
        ObjectListView1.Items(0).Selected = True
        ObjectListView1.Items(0).BeginEdit()
        ' Commits any transaction the creation left pending so the new item is stored before it is
        ' renamed.
        If CType(Talbedex.Session, BrideLia.Session).IsTransactionPending Then
            CType(Talbedex.Session, BrideLia.Session).CommitTransaction()
        End If
    End Sub

    '##ModelId=410CC0DA00E6
    '*******************************************update Listobjekte
    Private Sub ObjectListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjectListView1.SelectedIndexChanged
        updateButtons()
    End Sub

    '##ModelId=410CC0E9009F
    Private Sub updateButtons()

        If ObjectListView1.BxGetSelectedItems.Length = 0 Then
        Else
        End If


        ' New is disabled while editing and for lists with Code 5 (Code, not DbCode). Those lists
        ' also get the shorter 16-character name limit in AfterLabelEdit.
        If bEdit = True Or (CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj)).Code = 5 Then
            EditButtonBar1.BxNewEnabled = False
            mnuNew.Enabled = False
            mnuItemNew.Enabled = False
        Else
            EditButtonBar1.BxNewEnabled = True
            mnuNew.Enabled = True
            mnuItemNew.Enabled = True

        End If
    End Sub


    '##ModelId=410CC0FB003E
    Private Sub updateMenu()
        ' Every context-menu item is hidden during edit mode. The main menu entries, including
        ' Close, are disabled instead of hidden.
        Dim i As Integer = 0
        For Each item As MenuItem In ContextMenu1.MenuItems
            ContextMenu1.MenuItems.Item(i).Visible = Not bEdit
            i = i + 1
        Next

        mnuNew.Enabled = Not bEdit
        mnuEdit.Enabled = Not bEdit
        mnuDelete.Enabled = Not bEdit
        mnuClose.Enabled = Not bEdit

    End Sub

    ''' <summary>
    ''' Set by ObjectListView1_Click when the user agrees to update every record using the item,
    ''' then passed to UpdatePicklistItem for the rename.
    ''' </summary>
    Private _bMassUpdate As Boolean = False

    Private Sub ObjectListView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ObjectListView1.AfterLabelEdit
        ' A Nothing label means the edit ended without a new text, so nothing is stored.
        If bCancel Then
        ElseIf e.Label Is Nothing Then
        Else
            ' Names are truncated to 16 characters for Code 5 lists and to 64 otherwise; for
            ' example, a 70-character name keeps its first 64 characters.
            If (CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj)).Code = 5 Then
                If e.Label.Length > 16 Then
                    e = New LabelEditEventArgs(e.Item, e.Label.Substring(0, 16))
                End If
            Else
                If e.Label.Length > 64 Then
                    e = New LabelEditEventArgs(e.Item, e.Label.Substring(0, 64))
                End If

            End If

            'exit if item label already exists (except this edited item) 
            For Each item As ListViewItem In ObjectListView1.Items
                ' Any other row with the same text rejects the name. Editing restarts on the
                ' focused item so the user can retype it.
                If e.Label = item.Text And item.Index <> e.Item Then
                    Dim sMsg As String = TalbedexLang.LangMan.GetDialogText("MSG_PICKLIST_ITEM_EXIST", "'%1' already exists, please give another name!", e.Label)
                    System.Windows.Forms.MessageBox.Show(sMsg, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    e.CancelEdit = True
                    If ObjectListView1.LabelEdit Then
                        ObjectListView1.FocusedItem.BeginEdit()
                    End If
                    Return
                End If
            Next

            If ObjectListView1.SelectedItems.Count > 0 Then
                ' A write happens only when the label differs from the selected object's current
                ' text.
                If CType(CType(ObjectListView1.BxGetSelectedItems()(0), ValleRo.RenleRo.PickListObj), ValleRo.RenleRo.Base).ToString <> e.Label Then
                    If Not bNew Then
                        Dim ListitemNow() As ValleRo.RenleRo.PickListObj
                        ListitemNow = PicListsList1.GetListContents(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj))
                        ' A difference between the fresh read and the BeginEdit snapshot at this
                        ' index means the item changed after edit mode began, so the rename is
                        ' refused.
                        If CType(ListitemNow(e.Item), ValleRo.RenleRo.Base).ToString <> CType(OldPickList(e.Item), ValleRo.RenleRo.Base).ToString Then
                            Dim title As String = CType(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj), ValleRo.RenleRo.Base).ToString
                            Dim msg As String = PicListsList1.getConcurrencyMessage
                            MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.CancelEdit = True
                            bNew = False
                            Exit Sub
                        End If
                    End If

                    ' A new transaction is opened only when none is pending, and it is committed
                    ' right after the update, so each rename is stored by itself.
                    If Not CType(Talbedex.Session, BrideLia.Session).IsTransactionPending Then
                        CType(Talbedex.Session, BrideLia.Session).BeginTransaction(BrideLia.Session.Islationlevel.ReadCommitted)
                    End If
                    PicListsList1.UpdatePicklistItem(CType(ObjectListView1.BxGetSelectedItems()(0), ValleRo.RenleRo.PickListObj), e.Label, _bMassUpdate)
                    CType(Talbedex.Session, BrideLia.Session).CommitTransaction()
                End If
            End If
        End If
    End Sub


    '##ModelId=410CC11B02A0
    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub


    '##ModelId=410CC13601EA
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        ' Puts the button bar into edit state before creating the item, which OnClosing checks to
        ' block closing.
        EditButtonBar1.BxStartEdit()
        CreateNew()
    End Sub

    '##ModelId=410CC1440345
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        ' The button bar, bound to this form at construction, drives the form into edit mode from
        ' here.
        EditButtonBar1.BxStartEdit()
    End Sub

    '##ModelId=410CC14B03B9
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub

    '##ModelId=410CC15102E2
    Private Sub mnuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemNew.Click
        EditButtonBar1.BxStartEdit()
        CreateNew()
    End Sub

    '##ModelId=410CC155020D
    Private Sub mnuItemEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemEdit.Click
        EditButtonBar1.BxStartEdit()
    End Sub

    '##ModelId=410CC157004E
    Private Sub mnuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItemDelete.Click
        Delete()
    End Sub

    Private selected As ValleRo.RenleRo.PickListObj 'kann wahrscheinlich weg?

    '##ModelId=410CD3B60223
    Private Sub ObjectListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjectListView1.Click
        ' Clicks act only in edit mode. _bMassUpdate is reset on every click so that consent given
        ' for one item does not carry over to the next.
        If ObjectListView1.LabelEdit = True Then
            Dim Switch As Boolean = True
            _bMassUpdate = False
            ' The focused row is a CarrierItem whose RenleRo property holds the pick-list object
            ' to test for usage.
            If PicListsList1.PickListItemInUse(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, CType(CType(ObjectListView1.FocusedItem, FenlaTec.List.CarrierItem).RenleRo, ValleRo.RenleRo.PickListObj)) Then
                Dim sTitle As String = CType(CType(cboPickList.SelectedItem, ValleRo.RenleRo.ListObj), ValleRo.RenleRo.Base).ToString + ": " + CType(ObjectListView1.FocusedItem, FenlaTec.List.CarrierItem).RenleRo.ToString
                Dim sMsg As String = TalbedexLang.LangMan.GetDialogText("MSG_PICKLIST_USED", "The selected Item is in use. All records where this Item is in use will be updated (mass update). Do you want to update all records?")
                ' Answering No means no label edit is started, so the in-use item cannot be
                ' renamed.
                If MessageBox.Show(sMsg, sTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Switch = False
                Else
                    _bMassUpdate = True
                End If
            End If
            If Switch Then
                ObjectListView1.FocusedItem.BeginEdit()
            End If


        End If
    End Sub
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' The single column follows the form width, less a fixed 28 pixels.
        ColumnHeader1.Width = Me.Width - 28
    End Sub

    '##ModelId=410D4350023B
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' While the button bar is in EDIT state, closing is refused with a beep, so the user must
        ' end or cancel the edit first.
        If EditButtonBar1.BxState = EditButtonBar.States.EDIT Then
            e.Cancel = True
            Beep()
        End If
        MyBase.OnClosing(e)
    End Sub
    '############################################################################################

    '##ModelId=410E7519022C
    Private helpOwner As New Control

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' One Control, kept for the window's life, is used as the help parent, and the help file path
        ' is built from the startup folder.
        Help.ShowHelp(helpOwner, ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath), Me.BxHelpURL)
    End Sub


#Region "Abstract Methodes"

    ''' <summary>
    ''' Required by IEditable. This form has no extra work after a transaction.
    ''' </summary>
    Public Overridable Sub AfterTransactionProcessing() Implements IEditable.AfterTransactionProcessing
    End Sub

#End Region


End Class
