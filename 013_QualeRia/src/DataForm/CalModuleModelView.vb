' Edits one calibrator module model record: manufacturer and module type combos bound to lists on
' CalibModuleModelViewData1, a list of all calibrator models, a list of the ones compatible with
' this module model, and a document link panel. BxUpdateFromSource loads both lists and locks
' editing. CreateNew and BeginEdit unlock it through BxChangeLayout(True). EndEdit saves the
' compatible list and any changed document links, then locks again. The buttons, double-clicks and
' drag-and-drop move models between the lists, but only while editing, because each handler checks
' the Enabled state that BxChangeLayout sets. The view mode decides whether the manufacturer combo
' is shown and whether the whole control is enabled.
Imports BrideLia.DataAware
Imports BrideLia
Imports ValleRo
Imports ValleRo.RenleRo
Imports FenlaTec
Imports FenlaTec.List

Namespace DataForm
''' <summary>
''' Implements IDeletable so a host can call Delete, which refuses when the model is still used by a
''' module.
''' </summary>
Public Class CalModuleModelView
    Inherits RenmeNia.DtViewBase
    Implements ValleRo.IDeletable

    ''' <summary>
    ''' Last item selected in cboManufacturer, kept by SelectedValueChanged; the add-new handler
    ''' uses it to restore the selection when the dialog is cancelled or throws
    ''' ApplicationException.
    ''' </summary>
    Private SelectedManuf As Object

#Region "BxViewMode"
    ''' <summary>
    ''' InitViewMode maps each value to combo visibility and the control's Enabled state.
    ''' </summary>
    Public Enum ViewModes
        VIEW_ONLY = 0
        ADD_NEW = 1
        MAINT_EDIT = 2
    End Enum
    ''' <summary>
    ''' Changed only through the constructor or BxViewMode, and both rerun InitViewMode, so the
    ''' layout always matches the stored mode.
    ''' </summary>
    Private _BxViewMode As ViewModes
    ''' <summary>
    ''' Calls the parameterless constructor first so the designer controls exist before InitViewMode
    ''' sets their visibility.
    ''' </summary>
    Public Sub New(ByVal viewMode As ViewModes)
        Me.New()
        Me._BxViewMode = viewMode
        InitViewMode()
    End Sub
#End Region

    ''' <summary>
    ''' The getter reads only the compatible list's images; the setter gives both lists the same
    ''' ImageList so their icons match.
    ''' </summary>
    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return CType(Me.CompatibleCalibBxListView, System.Windows.Forms.ListView).SmallImageList
        End Get
        Set(ByVal ImgLst As System.Windows.Forms.ImageList)
            CType(Me.CompatibleCalibBxListView, System.Windows.Forms.ListView).SmallImageList = ImgLst
            CType(Me.AllCalibratorsEllaLinListView, System.Windows.Forms.ListView).SmallImageList = ImgLst
        End Set
    End Property

    ''' <summary>
    ''' The data object gets the session before the two combos are bound to its manufacturer and
    ''' module type lists; the document panel is shown only when the session allows
    ''' DOCUMENT_LINK_VIEW.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.CalibModuleModelViewData1.Session = Talbedex.Session

        Me.cboManufacturer.BxListSource = CType(Me.CalibModuleModelViewData1.ManufacturerList, IListDataSource)

        Me.cboModuleType.BxListSource = CalibModuleModelViewData1.ModuleTypeList

        ' Document Link
        Me.DocumentLinkView.Visible = CType(Talbedex.Session, Session).ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LINK_VIEW)

    End Sub

    ''' <summary>
    ''' The base refresh runs first and the forced module type for weighing is applied after it, so
    ''' the base refresh leaves that selection in place.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        MyBase.BxUpdateFromSource()
        If Me._IsWeighing Then
            Me.cboModuleType.SelectedItem = New ListObj("", 4096)
        End If

        ' The compatible list is filled only when a module model is loaded; for a new record it
        ' stays as CreateNew left it.
        If CalibModuleModelViewData1.CalibModuleModelObj IsNot Nothing Then
            Me.CompatibleCalibBxListView.BxAddObjectRange( _
            CalibModuleModelViewData1.GetCompatibleCalibratorModels(), True)
        End If

        'Document Link
        If (CalibModuleModelViewData1.CalibModuleModelObj IsNot Nothing) Then
            ' Points the document panel at this record's DbCode with the module-model parent type
            ' before refreshing, so it lists this record's documents.
            DocumentLinkView.parentCode = CalibModuleModelViewData1.CalibModuleModelObj.DbCode
            DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.MODULEMODEL
            DocumentLinkView.BxUpdateFromSource()
        End If


        ' Filled even when no model is loaded, so the choices are there for a new record.
        Me.AllCalibratorsEllaLinListView.BxAddObjectRange( _
        CalibModuleModelViewData1.GetAllCalibratorModels(), True)

        ' A refresh always ends in read mode; editing needs CreateNew or BeginEdit.
        Me.BxChangeLayout(False)

    End Sub

    ''' <summary>
    ''' Clears the compatible list so models from the previous record aren't carried into the new
    ''' one; parentCode 0 makes the document panel show no linked documents.
    ''' </summary>
    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        Me.CompatibleCalibBxListView.Items.Clear()

        DocumentLinkView.parentCode = 0
        DocumentLinkView.BxUpdateFromSource()

        Me.BxChangeLayout(True)

    End Sub

    ''' <summary>
    ''' Unlocks the lists and buttons after the base class has entered edit mode.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.BxChangeLayout(True)
    End Sub

    ''' <summary>
    ''' The base commit runs first. The compatible set is then rebuilt from the list items and saved
    ''' as a whole, so removals count as well; an empty list saves an empty array.
    ''' </summary>
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()

        Dim newList As New ArrayList
        Dim itm As FenlaTec.List.CarrierItem

        For Each itm In Me.CompatibleCalibBxListView.Items
            ' Each item's RenleRo must be a CalibratorModel or DirectCast throws and nothing is
            ' saved.
            newList.Add(DirectCast(itm.RenleRo, CalibratorModel))
        Next

        CalibModuleModelViewData1.SaveCalibModelToModuleModel( _
        DirectCast(newList.ToArray(GetType(CalibratorModel)), CalibratorModel()))

        'Document Link
        If (CalibModuleModelViewData1.CalibModuleModelObj IsNot Nothing) Then
            ' Read after the base EndEdit and the calibrator save, so it takes the DbCode of the
            ' object as it stands then.
            DocumentLinkView.parentCode = CalibModuleModelViewData1.CalibModuleModelObj.DbCode
        End If
        DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.MODULEMODEL

        ' Document links are written only when the panel reports changes; the panel is then
        ' refreshed to show the saved state.
        If (DocumentLinkView.DocumentDataChanged() = True) Then
            DocumentLinkView.DocumentLinkList.SaveDocumentList( _
                                                                                   DocumentLinkView.GetDeleteDocumentLinkList(), _
                                                                                   DocumentLinkView.GetUpdateDocumentLinkList(), _
                                                                                   DocumentLinkView.GetAddDocumentLinkList(), _
                                                                                   DocumentLinkView.GetFriendlyName(), _
                                                                                   CalibModuleModelViewData1.GetObjectKeyFieldValue(), _
                                                                                   DocumentLinkView.GetBeforeDocumentList(), _
                                                                                   DocumentLinkView.GetAfterDocumentList())
            DocumentLinkView.BxUpdateFromSource()
        End If

        Me.BxChangeLayout(False)

    End Sub
    ''' <summary>
    ''' The manufacturer combo is reloaded before the base cancel, then editing is locked.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        cboManufacturer.BxUpdateFromSource()
        MyBase.CancelEdit()
        Me.BxChangeLayout(False)
    End Sub

    ''' <summary>
    ''' One switch for editing. The add, remove, drag-start and drag-enter handlers all test butAdd
    ''' or butRemove.Enabled, so False blocks every change to the compatible list.
    ''' </summary>
    Private Sub BxChangeLayout(ByVal bState As Boolean)
        Me.AllCalibratorsEllaLinListView.AllowDrop = bState
        Me.CompatibleCalibBxListView.AllowDrop = bState

        Me.butAdd.Enabled = bState
        Me.butRemove.Enabled = bState

    End Sub
    ''' <summary>
    ''' Returns Nothing when no manufacturer is selected; a selected item that isn't a ListObj makes
    ''' CType throw.
    ''' </summary>
    Public Property BxSelectedManufacturer() As ListObj
        Get
            If Me.cboManufacturer.SelectedItem IsNot Nothing Then
                Return CType(Me.cboManufacturer.SelectedItem, ListObj)
            End If

            Return Nothing

        End Get
        Set(ByVal value As ListObj)
            Me.cboManufacturer.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the module type combo is forced in both the setter and BxUpdateFromSource.
    ''' </summary>
    Private _IsWeighing As Boolean = False
    ''' <summary>
    ''' Setting True selects the fixed module type item at once; setting False leaves the current
    ''' selection as it is.
    ''' </summary>
    Public Property IsWeighing() As Boolean
        Get
            Return _IsWeighing
        End Get
        Set(ByVal weighing As Boolean)
            _IsWeighing = weighing
            If (_IsWeighing = True) Then
                Me.cboModuleType.SelectedItem = New ListObj("", 4096)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The module model loaded in the data object, or Nothing before a record is loaded or created;
    ''' SaveMessage tests this.
    ''' </summary>
    Public ReadOnly Property BxCalModuleModelObj() As ValleRo.RenleRo.CalModuleModel
        Get
            Return CalibModuleModelViewData1.CalibModuleModelObj
        End Get
    End Property

    Public Property BxViewMode() As ViewModes
        Get
            Return Me._BxViewMode
        End Get
        Set(ByVal Value As ViewModes)
            Me._BxViewMode = Value
            InitViewMode()
        End Set
    End Property

    ''' <summary>
    ''' VIEW_ONLY disables the whole control. Only ADD_NEW shows the manufacturer combo. A value
    ''' outside the enum matches no case, but the base layout is still rebuilt after the visibility
    ''' changes.
    ''' </summary>
    Private Sub InitViewMode()

        Select Case Me._BxViewMode
            Case ViewModes.VIEW_ONLY
                Me.cboManufacturer.Visible = False
                Me.Enabled = False

            Case ViewModes.MAINT_EDIT
                Me.cboManufacturer.Visible = False
                Me.Enabled = True

            Case ViewModes.ADD_NEW
                Me.cboManufacturer.Visible = True
                Me.Enabled = True

        End Select

        MyBase.BxReCreateLayout()

    End Sub

    ''' <summary>
    ''' Nothing happens unless ConfirmDelete returns True. A model still used by a module gets a
    ''' warning and is not deleted. OleDbException is rethrown, and other exceptions propagate
    ''' anyway.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Me.ConfirmDelete Then
            Try
                If Me.CalibModuleModelViewData1.ModelInModule(Me.CalibModuleModelViewData1.CalibModuleModelObj) Then

                    '*** Module can't be deleted, because its used in module
                    Dim sCaption As String
                    Dim sMessage As String

                    ''' *** message localization
                    sCaption = TalbedexLang.LangMan.GetuniversalText("delete_modulemodel", "Delete Module Model")
                    ' %1 is filled with the module model's ToString text.
                    sMessage = TalbedexLang.LangMan.GetDialogText("model_in_module", _
                                                             "The selected module model '%1' is having module " _
                                                             & "defined. It can not be deleted.", _
                                                             Me.CalibModuleModelViewData1.CalibModuleModelObj.ToString())

                    MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                Else
                    Me.CalibModuleModelViewData1.Delete()
                End If
            Catch ex As System.Data.OleDb.OleDbException
                Throw ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens a modal dialog to add a manufacturer; in client-server mode the combo is first set to
    ''' DiscardUpdate. On OK the combo is reloaded so the new manufacturer is in its items, then
    ''' selected. On cancel the earlier choice is restored by index: nothing saved, or an item no
    ''' longer in the list, gives -1 and clears the selection. The view and form are disposed in
    ''' every case.
    ''' </summary>
    Private Sub cboManufacturer_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboManufacturer.BxAddNewSelected
        Dim manufacturView As New ManufacturView
        Dim frmAdd As frmAddNew = Nothing
        Try
            If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
                cboManufacturer.DiscardUpdate = True
            End If

            frmAdd = New frmAddNew(manufacturView)
            If frmAdd.ShowDialog() = DialogResult.OK Then
                cboManufacturer.BxUpdateFromSource()
                Me.cboManufacturer.SelectedItem = manufacturView.BxManufacturObj
            Else
                Dim selInd As Integer
                If SelectedManuf Is Nothing Then
                    selInd = -1
                Else
                    selInd = cboManufacturer.Items.IndexOf(SelectedManuf)
                End If
                cboManufacturer.SelectedIndex = selInd
            End If
        Catch ex As ApplicationException
            cboManufacturer.SelectedItem = SelectedManuf
        Finally
            If manufacturView IsNot Nothing Then
                manufacturView.Dispose()
            End If
            If Not (frmAdd Is Nothing) Then
                frmAdd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the restore point that the add-new handler uses.
    ''' </summary>
    Private Sub cboManufacturer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboManufacturer.SelectedValueChanged
        SelectedManuf = cboManufacturer.SelectedItem
    End Sub

    ''' <summary>
    ''' Reports every unbound field as handled without storing its value.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As System.String, ByVal sField As System.String, ByVal value As System.Object) As System.Boolean
        Return True
    End Function

    ''' <summary>
    ''' No unbound field has a value here.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As System.String, ByVal sField As System.String) As System.Object
        Return Nothing
    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As System.String, ByVal sField As System.String) As System.String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As System.String, ByVal sField As System.String, ByVal val As System.Object) As System.String
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function

    ''' <summary>
    ''' Models waiting to be added; it is filled from the left list's selection only when empty, and
    ''' cleared after each add.
    ''' </summary>
    Private addObjArr As New ArrayList

    ''' <summary>
    ''' Returns when nothing is selected and nothing is pending. Each pending model is added unless
    ''' an Equals match is already in the compatible list. Example: with B already compatible,
    ''' selecting A and B adds only A.
    ''' </summary>
    Private Sub butAdd_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles butAdd.Click
        If (butAdd.Enabled) Then
            If (Me.AllCalibratorsEllaLinListView.SelectedItems.Count = 0 And addObjArr.Count = 0) Then Return
            If (addObjArr.Count = 0) Then
                'get selected items - available module to add to calibrator 
                addObjArr.AddRange(Me.AllCalibratorsEllaLinListView.BxGetSelectedItems())
            End If

            'Make sure does not exist already
            Dim o As ValleRo.RenleRo.CalibratorModel
            Dim sl As FenlaTec.List.CarrierItem
            Dim bExistsAlready As Boolean
            For Each o In addObjArr
                bExistsAlready = False
                For Each sl In Me.CompatibleCalibBxListView.Items
                    If CType(sl.RenleRo, ValleRo.RenleRo.CalibratorModel).Equals(o) Then
                        bExistsAlready = True
                        Exit For
                    End If
                Next
                If Not bExistsAlready Then
                    Me.CompatibleCalibBxListView.BxAddObject(o)
                End If

            Next

            addObjArr.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Removes every selected item from the compatible list; the change is saved only at EndEdit.
    ''' </summary>
    Private Sub butRemove_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles butRemove.Click
        If (butRemove.Enabled) Then
            If (Me.CompatibleCalibBxListView.SelectedItems.Count = 0) Then Return

            Dim itm As ListViewItem
            For Each itm In Me.CompatibleCalibBxListView.SelectedItems
                Me.CompatibleCalibBxListView.Items.Remove(itm)
            Next
        End If
    End Sub
    ''' <summary>
    ''' A double-click removes the selection, the same as the Remove button.
    ''' </summary>
    Private Sub CompatibleCalibBxListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompatibleCalibBxListView.DoubleClick
        butRemove_Click(sender, e)
    End Sub
    ' Allow mouse drag-n-drop to handle assigning calibrators to module
    Dim DragDropSender As String
    ''' <summary>
    ''' DragDropSender records which list started the drag. Each DragDrop handler acts only when the
    ''' drag came from the other list, so dropping onto the same list does nothing. The handlers act
    ''' on the current selection and don't read the dragged data.
    ''' </summary>
    Private Sub CompatibleCalibBxListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles CompatibleCalibBxListView.ItemDrag
        If Me.butRemove.Enabled Then
            DragDropSender = "CompatibleCalibBxListView"
            Dim de As DragDropEffects = CompatibleCalibBxListView.DoDragDrop(Me.CompatibleCalibBxListView.SelectedItems, DragDropEffects.Move)
        End If
    End Sub
    Private Sub CompatibleCalibBxListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CompatibleCalibBxListView.DragEnter
        ' Drops are accepted only in edit mode; otherwise the effect stays None and the drop is
        ' refused.
        If Me.butRemove.Enabled Then e.Effect = DragDropEffects.Move
    End Sub
    ''' <summary>
    ''' A drag from the all-calibrators list adds its selection here.
    ''' </summary>
    Private Sub CompatibleCalibBxListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CompatibleCalibBxListView.DragDrop
        If DragDropSender = "AllCalibratorsEllaLinListView" Then
            butAdd_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' A double-click adds the selection, the same as the Add button.
    ''' </summary>
    Private Sub AllCalibratorsEllaLinListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllCalibratorsEllaLinListView.DoubleClick
        butAdd_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Drag starts only in edit mode, and the source name is recorded for the drop target.
    ''' </summary>
    Private Sub AllCalibratorsEllaLinListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles AllCalibratorsEllaLinListView.ItemDrag
        If Me.butAdd.Enabled Then
            DragDropSender = "AllCalibratorsEllaLinListView"
            Dim de As DragDropEffects = AllCalibratorsEllaLinListView.DoDragDrop(Me.AllCalibratorsEllaLinListView.SelectedItems, DragDropEffects.Move)
        End If
    End Sub
    Private Sub AllCalibratorsEllaLinListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllCalibratorsEllaLinListView.DragEnter
        ' Accepts a drop only while adding is enabled.
        If Me.butAdd.Enabled Then e.Effect = DragDropEffects.Move
    End Sub
    ''' <summary>
    ''' A drag from the compatible list, dropped here, removes its selection.
    ''' </summary>
    Private Sub AllCalibratorsEllaLinListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllCalibratorsEllaLinListView.DragDrop
        If DragDropSender = "CompatibleCalibBxListView" Then
            butRemove_Click(sender, e)
        End If
    End Sub

#Region "SaveMessage"
    ''' <summary>
    ''' Shows the must-save notice, with an empty title, only when no module model object exists
    ''' yet.
    ''' </summary>
    Private Sub SaveMessage()

        Dim MessageText As String
        Dim MessageCaption As String

        MessageText = TalbedexLang.LangMan.GetuniversalText( _
        "Must_Save_Text", _
        "You must Save before you can continue with" _
        & " this operation. Save first and then " _
        & "continue!")

        MessageCaption = TalbedexLang.LangMan.GetuniversalText( _
        "Must_Save_Caption", _
        "Save Operation")

        If Me.BxCalModuleModelObj Is Nothing Then
            MessageBox.Show(MessageText, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Splits the width between the two lists around the buttons, with 8-pixel gaps. Example: width
    ''' 501 and button width 40 give (501-40-32)/2 = 214.5, which CInt rounds to 214. The buttons
    ''' sit 8 pixels right of the left list, and the right list sits 8 pixels past the buttons.
    ''' Height leaves room for the document panel plus 12 pixels.
    ''' </summary>
    Private Sub CalModuleModelView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        '***EllipsesOn - Shrink it according to new size, to fit on the screen
        Me.AllCalibratorsEllaLinListView.Width = CInt((Me.Width - Me.butAdd.Width - 32) / 2)
        Me.lblAllCalibr.Width = Me.AllCalibratorsEllaLinListView.Width
        Me.CompatibleCalibBxListView.Width = Me.AllCalibratorsEllaLinListView.Width
        Me.lblCompatibleCalib.Width = Me.CompatibleCalibBxListView.Width

        Me.butAdd.Left = Me.AllCalibratorsEllaLinListView.Left + Me.AllCalibratorsEllaLinListView.Width + 8
        Me.butRemove.Left = Me.butAdd.Left
        Me.CompatibleCalibBxListView.Left = Me.butAdd.Left + Me.butAdd.Width + 8
        Me.lblCompatibleCalib.Left = Me.CompatibleCalibBxListView.Left
        Me.AllCalibratorsEllaLinListView.Height = Me.Height - Me.AllCalibratorsEllaLinListView.Top _
        - Me.DocumentLinkView.Height - 12
        Me.CompatibleCalibBxListView.Height = Me.AllCalibratorsEllaLinListView.Height
    End Sub


    ''' <summary>
    ''' Adds the model through the data object, then reloads everything so both lists show it.
    ''' </summary>
    Public Sub addNew(ByVal CalModel As ValleRo.RenleRo.CalibratorModel)
        CalibModuleModelViewData1.AddCalibModelToModuleModel(CalModel)
        BxUpdateFromSource()
    End Sub

    Private Sub CompatibleCalibBxListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompatibleCalibBxListView.Resize
        ' Keeps the column as wide as the list's client area when the list is resized by
        ' SizeChanged.
        ColumnHeader2.Width = DirectCast(sender, FenlaTec.List.BxObjectListView).ClientSize.Width
    End Sub

    Private Sub AllCalibratorsEllaLinListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllCalibratorsEllaLinListView.Resize
        ' Same as for the compatible list, for the all-calibrators column.
        ColumnHeader1.Width = DirectCast(sender, FenlaTec.List.BxObjectListView).ClientSize.Width
    End Sub

    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As System.String, ByVal sField As System.String) As System.String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    ''' <summary>
    ''' The localized form caption, not the record's name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return TalbedexLang.LangMan.GetFormText("CalModuleModelView", "Calibrator module model", TalbedexLang.LangMan.ReturnTextTypes.Caption)
    End Function

    ' The external module is not allowed when module type is Weighing Module 
    Private Sub cboModuleType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboModuleType.SelectedIndexChanged
        ' A Nothing selection goes to the Else branch and shows both controls. For a weighing
        ' module they are cleared before hiding, so hidden controls don't keep old values.
        If (Me.cboModuleType.SelectedItem IsNot Nothing) AndAlso CType(Me.cboModuleType.SelectedItem, ListObj).DbCode = ValtaRa.Constants.ModuleTypes.WEIGHT Then
            'when module type is weighing module deselect the external check box
            chkExternal.Checked = False
            chkExternal.Visible = False
            'clear the communication name
            txtCommName.Text = ""
            txtCommName.Visible = False
        Else
            chkExternal.Visible = True
            txtCommName.Visible = True
        End If
    End Sub
End Class
End Namespace
