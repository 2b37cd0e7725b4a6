' A partial Windows Forms control for viewing and editing one calibrator model, bound to a data
' component. It pairs a list of all calibrator module models with a list of the modules compatible
' with the current model, and lets the user move entries between them with buttons, double-clicks
' or drag and drop. CreateNew and BeginEdit turn moving on through BxChangeLayout, while
' BxUpdateFromSource, EndEdit and CancelEdit turn it off. EndEdit saves the compatible list and
' any document link changes for the model. The view mode, set in the constructor or through
' BxViewMode, decides whether the manufacturer combo is shown and whether the control is enabled.
Imports ValtaRa.Constants
Imports ValleRo.RenleRo
Imports FenlaTec.List
Imports TalbedexLang

Namespace DataForm
Partial Public Class CalibModelView
    Implements ValleRo.IDeletable

    ''' <summary>
    ''' Last manufacturer picked in the combo, kept by SelectedValueChanged so the add-new handler
    ''' can restore it when the dialog is cancelled or fails.
    ''' </summary>
    Private SelectedManuf As Object
	''' <summary>
	''' Name of the list view that started the current drag. Each drop handler acts only when the
	''' drag came from the other list, so dropping onto the source list does nothing.
	''' </summary>
	Private DragDropSender As String

	''' <summary>
	''' Runs the parameterless constructor first so the designer controls exist before InitViewMode
	''' touches cboManufacturer.
	''' </summary>
	Public Sub New(ByVal viewMode As ViewModes)
		MyClass.New()
		_BxViewMode = viewMode
		InitViewMode()
	End Sub

	''' <summary>
	''' Both list views share one image list: the setter assigns it to both, and the getter reads it
	''' back from the compatible list.
	''' </summary>
	Public Property ImageList() As System.Windows.Forms.ImageList
		Get
			Return CompatibleModulesBxListView.SmallImageList
		End Get
		Set(ByVal Value As System.Windows.Forms.ImageList)
			CompatibleModulesBxListView.SmallImageList = Value
			AllModulesEllaLinListView.SmallImageList = Value
		End Set
	End Property

	''' <summary>
	''' After designer setup, binds the data component to the session and the combo to its
	''' manufacturer list. The weight set checkbox and label appear only when the scale calibration
	''' option is on, and the document link view only when that action is allowed.
	''' </summary>
	Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

		CalibModelViewData1.Session = Talbedex.Session
		cboManufacturer.BxListSource = CalibModelViewData1.ManufacturerList

		chkWeightSet.Visible = CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions().OptionScaleCalibration
		lblWeightSet.Visible = CType(Talbedex.Session, BrideLia.Session).GetSAMModuleOptions().OptionScaleCalibration
        DocumentLinkView.Visible = CType(Talbedex.Session, BrideLia.Session).ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LINK_VIEW)

    End Sub

	''' <summary>
	''' The compatible list is filled only when a model is loaded, but the all-modules list is
	''' always filled. The communication labels follow the loaded model, and document links are tied
	''' to its DbCode. The view always ends read-only.
	''' </summary>
	Public Overrides Sub BxUpdateFromSource()
		MyBase.BxUpdateFromSource()
		If CalibModelViewData1.CalibModelObj IsNot Nothing Then
			CompatibleModulesBxListView.BxAddObjectRange(CalibModelViewData1.GetCompatibleCalibratorModuleModels(), True)
		End If
		AllModulesEllaLinListView.BxAddObjectRange(CalibModelViewData1.GetAllCalibratorModuleModels(), True)

		lblBatchComm.Visible = CalibModelViewData1.IsBatchCommunication(CalibModelViewData1.CalibModelObj)
		lblOnlineComm.Visible = CalibModelViewData1.IsOnlineCommunication(CalibModelViewData1.CalibModelObj)

		If Not CalibModelViewData1.CalibModelObj Is Nothing Then
			DocumentLinkView.parentCode = CalibModelViewData1.CalibModelObj.DbCode
			DocumentLinkView.parentTypeCode = ParentTypes.CALMODEL
			DocumentLinkView.BxUpdateFromSource()
		End If

		BxChangeLayout(False)
	End Sub

	''' <summary>
	''' Clears the compatible list and refreshes document links against code 0, so nothing from the
	''' previously shown model remains. The view then opens for editing.
	''' </summary>
	Public Overrides Sub CreateNew()
		MyBase.CreateNew()
		CompatibleModulesBxListView.Items.Clear()

		DocumentLinkView.parentCode = 0
		DocumentLinkView.BxUpdateFromSource()
		BxChangeLayout(True)
	End Sub

	Public Overrides Sub BeginEdit()
		MyBase.BeginEdit()
		BxChangeLayout(True)
	End Sub

	Public Overrides Sub EndEdit()
		MyBase.EndEdit()
		' Rebuilds the compatible set from the current list items rather than tracking changes.
		' Each carrier item's object is cast to CalModuleModel and collected into a typed array
		' for the data component.
		Dim aList As New ArrayList
		For Each ci As CarrierItem In CompatibleModulesBxListView.Items
			aList.Add(CType(ci.RenleRo, CalModuleModel))
		Next
		CalibModelViewData1.SaveModuleModelToCalibModel(CType(aList.ToArray(GetType(ValleRo.RenleRo.CalModuleModel)), ValleRo.RenleRo.CalModuleModel()))

		' parentCode is updated only when a model exists, but the parent type is always set before
		' any document save.
		If Not CalibModelViewData1.CalibModelObj Is Nothing Then
			DocumentLinkView.parentCode = CalibModelViewData1.CalibModelObj.DbCode
		End If

		DocumentLinkView.parentTypeCode = ParentTypes.CALMODEL

		' Document links are saved only if they changed. The save uses the delete, update and add
		' lists, the before and after snapshots and the model's key value, and the view is then
		' refreshed.
		If DocumentLinkView.DocumentDataChanged Then
			DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList, _
				DocumentLinkView.GetUpdateDocumentLinkList, DocumentLinkView.GetAddDocumentLinkList, _
				DocumentLinkView.GetFriendlyName, CalibModelViewData1.GetObjectKeyFieldValue, _
				DocumentLinkView.GetBeforeDocumentList, DocumentLinkView.GetAfterDocumentList)
			DocumentLinkView.BxUpdateFromSource()
		End If
		BxChangeLayout(False)
	End Sub

	''' <summary>
	''' The combo is reloaded from its source before the base cancel runs.
	''' </summary>
	Public Overrides Sub CancelEdit()
		cboManufacturer.BxUpdateFromSource()
		MyBase.CancelEdit()
		BxChangeLayout(False)
	End Sub

	''' <summary>
	''' One switch for edit mode. The add and remove handlers and both drag starts check butAdd or
	''' butRemove Enabled, so False blocks every move between the lists.
	''' </summary>
	Private Sub BxChangeLayout(ByVal bState As Boolean)
		CompatibleModulesBxListView.AllowDrop = bState
		AllModulesEllaLinListView.AllowDrop = bState
		butAdd.Enabled = bState
		butRemove.Enabled = bState
	End Sub

	Public ReadOnly Property BxCalibModelObj() As ValleRo.RenleRo.CalibratorModel
		Get
			Return CalibModelViewData1.CalibModelObj
		End Get
	End Property

	Private _BxViewMode As ViewModes
	Public Property BxViewMode() As ViewModes
		Set(ByVal Value As ViewModes)
			_BxViewMode = Value
			InitViewMode()
		End Set
		Get
			Return _BxViewMode
		End Get
	End Property

	''' <summary>
	''' Enabled is reset to True first so that leaving VIEW_ONLY re-enables the control. A mode not
	''' listed below leaves the combo's visibility unchanged.
	''' </summary>
	Private Sub InitViewMode()
		Me.Enabled = True
		Select Case _BxViewMode
			Case ViewModes.VIEW_ONLY
				cboManufacturer.Visible = False
				Me.Enabled = False
			Case ViewModes.MAINT_EDIT
				cboManufacturer.Visible = False
			Case ViewModes.ADD_NEW
				cboManufacturer.Visible = True
		End Select
		BxReCreateLayout()
	End Sub

	Public Enum ViewModes As Integer
		VIEW_ONLY = 0
		ADD_NEW = 1
		MAINT_EDIT = 2
	End Enum

	''' <summary>
	''' After confirmation, a model used by a calibrator is refused with a warning, and Exit Try
	''' skips the delete. A recommended model needs a second Yes before deletion; any other model is
	''' deleted directly. OleDb errors are passed on to the caller.
	''' </summary>
	Public Sub Delete() Implements ValleRo.IDeletable.Delete
		If ConfirmDelete() Then
			Try
				Dim Caption As String
				Dim Message As String
				'check if calibrator model have calibrator defined.
				If CalibModelViewData1.ModelInCalibrator(CalibModelViewData1.CalibModelObj) Then
					Caption = LangMan.GetuniversalText("delete_calibmodel", "Delete Calibrator Model") ' "Delete Calibrator Model"
					Message = LangMan.GetDialogText("model_in_calibrator", "The selected calibrator model '%1' is having calibrator defined. It can not be deleted.", _
					CalibModelViewData1.CalibModelObj.ToString)
					MessageBox.Show(Message, Caption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					Exit Try
				End If

				'calibrator model is a recommended calibrator model
				If CalibModelViewData1.IsRecommendedCalibratorModel(CalibModelViewData1.CalibModelObj) Then
					Caption = LangMan.GetuniversalText("delete_calibmodel", "Delete Calibrator Model") ' "Delete Calibrator Model"
					Message = LangMan.GetDialogText("sure_delete_calmodel", "The selected '%1' is set as an recommended calibrator model, Are you still sure you want to delete this calibrator model?", _
					CalibModelViewData1.CalibModelObj.ToString)
					If MessageBox.Show(Message, Caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
						CalibModelViewData1.Delete()
					End If
				Else
					'delete normal calibrator model
					CalibModelViewData1.Delete()
				End If
			Catch excp As OleDb.OleDbException
				Throw excp
			End Try
		End If
	End Sub

	''' <summary>
	''' Opens a modal add-manufacturer form. In client-server mode the combo's DiscardUpdate is set
	''' first. On OK the list is reloaded and the new manufacturer selected. Both the view and the
	''' form are disposed in every case.
	''' </summary>
	Private Sub cboManufacturer_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboManufacturer.BxAddNewSelected
		Dim oView As ManufacturView
		oView = New ManufacturView
		Dim aForm As frmAddNew = Nothing
		Try
			If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
				cboManufacturer.DiscardUpdate = True
			End If
			aForm = New frmAddNew(oView)
			If aForm.ShowDialog = DialogResult.OK Then
				cboManufacturer.BxUpdateFromSource()
				cboManufacturer.SelectedItem = oView.BxManufacturObj
			Else
				' Restores the earlier choice by index. For example, a manufacturer at position 3
				' gives i = 3, while no earlier choice gives -1, which clears the selection.
				Dim i As Integer
				If SelectedManuf Is Nothing Then
					i = -1
				Else
					i = cboManufacturer.Items.IndexOf(SelectedManuf)
				End If
				cboManufacturer.SelectedIndex = i
			End If
		Catch excp As ApplicationException
			cboManufacturer.SelectedItem = SelectedManuf
		Finally
			If oView IsNot Nothing Then
				oView.Dispose()
			End If

			If aForm IsNot Nothing Then
				aForm.Dispose()
			End If
		End Try
	End Sub

	Private Sub cboManufacturer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboManufacturer.SelectedValueChanged
		SelectedManuf = cboManufacturer.SelectedItem
	End Sub

	''' <summary>
	''' Every unbound field is reported as handled, and every unbound value request gets Nothing.
	''' </summary>
	Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
		Return True
	End Function

	Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
		Return Nothing
	End Function

	Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
		Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
	End Function

	Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
		Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
	End Function

	''' <summary>
	''' Pending models to add. The list is filled from the current selection only when empty, and
	''' cleared after each pass.
	''' </summary>
	Private addObjArr As New ArrayList
	Private Sub butAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butAdd.Click
		' Runs only in edit mode and only when something is selected or pending.
		If butAdd.Enabled AndAlso ((AllModulesEllaLinListView.SelectedItems.Count <> 0) Or (addObjArr.Count <> 0)) Then
			If addObjArr.Count = 0 Then
				addObjArr.AddRange(AllModulesEllaLinListView.BxGetSelectedItems())
			End If
			For Each o As ValleRo.RenleRo.CalModuleModel In addObjArr
				'only add to list when the item haven't been added.
				Dim bExist As Boolean = False
				For Each ci As CarrierItem In CompatibleModulesBxListView.Items
					' Skips duplicates by Equals. For example, with A and B selected and A already
					' compatible, only B is added.
					If (CType(ci.RenleRo, CalModuleModel)).Equals(o) Then
						bExist = True
						Exit For
					End If
				Next
				If bExist = False Then
					CompatibleModulesBxListView.BxAddObject(o)
				End If
			Next
			addObjArr.Clear()
		End If
	End Sub

	''' <summary>
	''' Removes every selected entry from the compatible list. Removed models are saved only when
	''' EndEdit runs.
	''' </summary>
	Private Sub butRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRemove.Click
		If butRemove.Enabled AndAlso (CompatibleModulesBxListView.SelectedItems.Count <> 0) Then
			For Each lvi As ListViewItem In CompatibleModulesBxListView.SelectedItems
				CompatibleModulesBxListView.Items.Remove(lvi)
			Next
		End If
	End Sub

	Private Sub CompatibleModulesBxListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompatibleModulesBxListView.DoubleClick
		butRemove_Click(sender, e)
	End Sub

	''' <summary>
	''' The dragged selection is not read at drop time. The drop handlers simply call add or remove,
	''' which work on the current selection.
	''' </summary>
	Private Sub CompatibleModulesBxListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles CompatibleModulesBxListView.ItemDrag
		If butRemove.Enabled Then
			DragDropSender = "CompatibleModulesBxListView"
			Dim result As DragDropEffects = CompatibleModulesBxListView.DoDragDrop(CompatibleModulesBxListView.SelectedItems, DragDropEffects.Move)
		End If
	End Sub

	Private Sub CompatibleModulesBxListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CompatibleModulesBxListView.DragEnter
		If butRemove.Enabled Then e.Effect = DragDropEffects.Move
	End Sub

	Private Sub CompatibleModulesBxListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CompatibleModulesBxListView.DragDrop
		If (DragDropSender = "AllModulesEllaLinListView") Then
			butAdd_Click(sender, e)
		End If
	End Sub

	Private Sub AllModulesEllaLinListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllModulesEllaLinListView.DoubleClick
		butAdd_Click(sender, e)
	End Sub

	Private Sub AllModulesEllaLinListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles AllModulesEllaLinListView.ItemDrag
		If butAdd.Enabled Then
			DragDropSender = "AllModulesEllaLinListView"
			Dim result As DragDropEffects = AllModulesEllaLinListView.DoDragDrop(AllModulesEllaLinListView.SelectedItems, DragDropEffects.Move)
		End If
	End Sub

	Private Sub AllModulesEllaLinListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllModulesEllaLinListView.DragEnter
		If butAdd.Enabled Then e.Effect = DragDropEffects.Move
	End Sub

	Private Sub AllModulesEllaLinListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles AllModulesEllaLinListView.DragDrop
		If (DragDropSender = "CompatibleModulesBxListView") Then
			butRemove_Click(sender, e)
		End If
	End Sub

	Private Sub CalibModelView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
		' Splits the width between the two lists around the button column. For example, a width of
		' 600 and a button 80 wide give (600 - 80 - 32) / 2 = 244 per list. The gaps on each side
		' of the buttons are 8.
		AllModulesEllaLinListView.Width = CInt((Me.Width - butAdd.Width - 32) / 2)
		lblAllModules.Width = AllModulesEllaLinListView.Width
		CompatibleModulesBxListView.Width = AllModulesEllaLinListView.Width
		lblCompatibleModules.Width = CompatibleModulesBxListView.Width

		butAdd.Left = AllModulesEllaLinListView.Left + AllModulesEllaLinListView.Width + 8
		butRemove.Left = butAdd.Left
		CompatibleModulesBxListView.Left = butAdd.Left + butAdd.Width + 8
		lblCompatibleModules.Left = CompatibleModulesBxListView.Left

		' Lists fill the height down to the document link view, leaving a margin of 12.
		AllModulesEllaLinListView.Height = Me.Height - AllModulesEllaLinListView.Top - Me.DocumentLinkView.Height - 12
		CompatibleModulesBxListView.Height = AllModulesEllaLinListView.Height
	End Sub

	Private Sub AllModulesEllaLinListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllModulesEllaLinListView.Resize
		' Stretches the single column to the list's client width so it fills the list.
		ColumnHeader1.Width = CType(sender, BxObjectListView).ClientSize.Width
	End Sub

	Private Sub CompatibleModulesBxListView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompatibleModulesBxListView.Resize
		ColumnHeader2.Width = CType(sender, BxObjectListView).ClientSize.Width
	End Sub

	Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
		Return MyBase.GetFriendlyNameByField(sTable, sField)
	End Function

	''' <summary>
	''' Returns the localized form title, with "Calibrator model" as the default.
	''' </summary>
	Public Overrides Function ToString() As String
		Return LangMan.GetFormText("CalibModelView", "Calibrator model", TalbedexLang.LangMan.ReturnTextTypes.DEF)
	End Function
End Class
End Namespace
