' Edits one calibrator record on a data-bound form, keeping a computed due date, an accessibility
' list and linked documents alongside the bound fields. The constructor connects the form to the
' session and fills the unit, model and hierarchy lists. CreateNew or BeginEdit record the active
' flag as a baseline. EndEdit validates, runs the base save, and only afterwards saves
' accessibility and document links, which need the saved record's code. Three change handlers
' recompute the due date from calibration date, interval and unit, while the accessibility popup
' and the model add-new dialog share the image list supplied through ImageList.
Imports QualeRia.AppComp
Imports ValtaRa
Imports ValleRo
Imports BrideLia
Imports BrideLia.DataAware
Imports AlmeTor
Imports RenmeNia

Namespace DataForm

    ''' <summary>
    ''' Delete comes from IDeletable and runs its own confirmations before calling the data
    ''' component's Delete.
    ''' </summary>
    Public Class CalibView
        Implements IDeletable

        ''' <summary>
        ''' Raised at the end of CreateNew, when a new record is started, not when it is saved.
        ''' </summary>
        Public Event BxCalibratorAdded()
        ''' <summary>
        ''' Last item seen in cboCalModel's SelectedValueChanged; it is used to put the selection
        ''' back when adding a new model is cancelled or fails, and is Nothing until the first
        ''' selection.
        ''' </summary>
        Private selectedCalModel As Object

        ''' <summary>
        ''' Image list handed to the add-new dialog and to every accessibility form; it is whatever
        ''' the owner set through ImageList, possibly Nothing.
        ''' </summary>
        Private _ImageList As System.Windows.Forms.ImageList
        ''' <summary>
        ''' Combo from outside this view, set through CalModel; when present, CreateNew copies its
        ''' selected model into cboCalModel and locks that combo.
        ''' </summary>
        Private _CalModel As DtComboBox
        Private _SelectedCalibrator As System.Windows.Forms.TreeNode

        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Session is assigned first, before the list sources below are taken from
            ' CalibViewData1.
            CalibViewData1.Session = Talbedex.Session

            'Set up list sources
            cboCalPeriod.BxListSource = CalibViewData1.CalibrationPeriodUnitList
            cboCalModel.BxListSource = CalibViewData1.CalModelManufList

            cboHierarchy.BxListSource = CalibViewData1.HierarchyList

            'prevent the user from selecting a future date
            DtCalibrationDate.MaxDate = Date.Today

            ' The accessibility text box and its button show only with view permission;
            ' SetAccessibilityPermission later decides whether the box is read-only.
            txtAccessibility.Visible = CalibViewData1.IsAccessibilityViewAllowed
            butAccessibility.Visible = txtAccessibility.Visible
            ' Document links appear only when the session allows action -551.
            DocumentLinkView.Visible = CType(Talbedex.Session, BrideLia.Session).ActionAllowed(-551)

            ' Layout is rebuilt last, after all the visibility settings above are applied.
            BxReCreateLayout()
        End Sub

        ''' <summary>
        ''' Refreshes bound controls through the base, then the document link list for the loaded
        ''' calibrator; with no calibrator loaded the link list keeps its previous parent.
        ''' </summary>
        Public Overrides Sub BxUpdateFromSource()
            MyBase.BxUpdateFromSource()
            If Not CalibViewData1.CalibObj Is Nothing Then
                DocumentLinkView.parentCode = CalibViewData1.CalibObj.DbCode
                DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.Calibrator
                DocumentLinkView.BxUpdateFromSource()
            End If
            ' A new record has no stored accessibility to show, so only existing records read it;
            ' CreateNew has already cleared the text.
            If Not BxAddNewFlag Then
                'render accessibility
                txtAccessibility.Text = CalibViewData1.CalibratorAccessibility()
            End If
        End Sub

        ''' <summary>
        ''' Starts a new calibrator record. Accessibility is cleared before the base call, and the
        ''' document links are reset to parent code 0 because the record has no database code until
        ''' EndEdit saves it.
        ''' </summary>
        Public Overrides Sub CreateNew()
            'set accessibility reset
            txtAccessibility.Text = ""
            MyBase.CreateNew()
            ' Example: opened with a CalModel combo showing model X, the new calibrator starts on
            ' model X and the user cannot change it.
            If Not _CalModel Is Nothing Then
                cboCalModel.SelectedItem = _CalModel.SelectedItem
                cboCalModel.Enabled = False
            End If

            SetAccessibilityPermission()
            ' Baseline for the activation change check in EndEdit and
            ' chkActivecal_CheckedChanged.
            origIsActive = chkActiveCal.Checked
            ' False is passed here, while EndEdit passes True only when the active check box
            ' differs from the baseline recorded just above.
            CalibViewData1.UpdateModuleActivation(False)

            DocumentLinkView.parentCode = 0
            DocumentLinkView.BxUpdateFromSource()
            RaiseEvent BxCalibratorAdded()
        End Sub

        ''' <summary>
        ''' Starts editing an existing record with the same permission and activation baseline
        ''' set-up as CreateNew.
        ''' </summary>
        Public Overrides Sub BeginEdit()
            MyBase.BeginEdit()

            SetAccessibilityPermission()
            origIsActive = chkActiveCal.Checked
            CalibViewData1.UpdateModuleActivation(False)

        End Sub

        ''' <summary>
        ''' Saves the record. Order matters: validation and the due-within warning can throw before
        ''' anything is saved, the activation update is requested before the base save, and
        ''' accessibility and document links are saved after it, once the calibrator has a code.
        ''' </summary>
        Public Overrides Sub EndEdit()
            If Not BxIsDataValid() Then
                ' The exception is marked as message-handled and leaves EndEdit before any save.
                Throw New ValleRo.BxInvalidDataException("", "", "") With {.MessageHandled = True}
            End If

            ' The warning check runs only with a numeric interval and a chosen unit. Both sides
            ' are converted to days: if the due-within option comes to 30 days and the entered
            ' interval to 14, 30 > 14 and the user is asked; equal values pass silently.
            If txtCalPeriod.Text.Trim.Length > 0 AndAlso IsNumeric(txtCalPeriod.Text) AndAlso cboCalPeriod.SelectedItem IsNot Nothing Then
                If Talbedex.Session.AppSettings.ConvertToDays(Talbedex.Session.AppSettings.DueForCalibratorCalibration.Interval, _
                                Talbedex.Session.AppSettings.DueForCalibratorCalibration.IntervalUnit) > _
                            Talbedex.Session.AppSettings.ConvertToDays(CInt(txtCalPeriod.Text), CType(cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode) Then
                    Dim dueDateViolationCaptionText As String = TalbedexLang.LangMan.GetuniversalText("DueWithinViolation_caption", "Due within period violation")
                    Dim dueDateViolationText As String = TalbedexLang.LangMan.GetDialogText("DueWithinViolation_message", "Calibration Interval is shorter than Due within period defined in Options. This is not recommended, because it can generate wrong due date if calibrations are not saved in chronological order. Do you want to continue saving?")
                    If MessageBox.Show(dueDateViolationText, dueDateViolationCaptionText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                        ' Throwing before MyBase.EndEdit keeps the record in edit mode and saves
                        ' nothing.
                        Throw New ValleRo.BxInvalidDataException("", "", "") With {.MessageHandled = True}
                    End If
                End If
            End If

            ' Captured before the base save, so it records whether the record was an existing one
            ' when saving began; it is passed to SaveCalibratorAccessibility.
            Dim bNeedToSave As Boolean = Not BxAddNewFlag
            ' Only a real change of the active flag, measured against the baseline from CreateNew
            ' or BeginEdit, asks for module activation to be updated.
            If Not chkActiveCal.Checked = origIsActive Then
                CalibViewData1.UpdateModuleActivation(True)
            End If
            MyBase.EndEdit()

            ''save accessibility permission
            Dim dbAccessibility As String = CalibViewData1.CalibratorAccessibility()

            ' The form is built but never shown, with editing off; it only turns
            ' txtAccessibility.Text into a code list and a list string, and is disposed right
            ' after.
            frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, False)
            Dim accListcode As ArrayList = frmAccessibilitySelect.AccessibilityCodeList
            Dim accList As String = frmAccessibilitySelect.AccessibilityList
            frmAccessibilitySelect.Dispose()

            ' The stored string is compared with the parsed one, so an unchanged accessibility
            ' causes no save.
            If Not dbAccessibility.Equals(accList) Then
                'Code and List differ. Save them
                CalibViewData1.SaveCalibratorAccessibility(accListcode, bNeedToSave, lblAccessibility.Text, dbAccessibility, accList)
            End If


            ' The code is read after the base save. For a new record, parentCode stays 0 from
            ' CreateNew until this line.
            If Not CalibViewData1.CalibObj Is Nothing Then
                DocumentLinkView.parentCode = CalibViewData1.CalibObj.DbCode
            End If
            DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.Calibrator
            ' Document links are saved only when the link view reports changes, then reloaded so
            ' the view shows the saved state.
            If DocumentLinkView.DocumentDataChanged Then
                DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList, _
                                                        DocumentLinkView.GetUpdateDocumentLinkList, _
                                                        DocumentLinkView.GetAddDocumentLinkList, _
                                                        DocumentLinkView.GetFriendlyName, _
                                                        CalibViewData1.GetObjectKeyFieldValue, _
                                                        DocumentLinkView.GetBeforeDocumentList, _
                                                        DocumentLinkView.GetAfterDocumentList)

                DocumentLinkView.BxUpdateFromSource()
            End If

        End Sub

        ''' <summary>
        ''' The model combo is reloaded from its source before the base cancel restores the bound
        ''' values.
        ''' </summary>
        Public Overrides Sub CancelEdit()
            cboCalModel.BxUpdateFromSource()
            MyBase.CancelEdit()
        End Sub

        ''' <summary>
        ''' Passed unchanged to frmAddNew and frmAccessibilitySelect.
        ''' </summary>
        Public Property ImageList() As System.Windows.Forms.ImageList
            Get
                Return _ImageList
            End Get
            Set(ByVal value As System.Windows.Forms.ImageList)
                _ImageList = value
            End Set
        End Property

        ''' <summary>
        ''' Optional outside model combo; CreateNew takes its selection and disables cboCalModel
        ''' when it is set.
        ''' </summary>
        Public Property CalModel() As DtComboBox
            Get
                Return _CalModel
            End Get
            Set(ByVal value As DtComboBox)
                _CalModel = value
            End Set
        End Property

        Public Property SelectedCalibrator() As System.Windows.Forms.TreeNode
            Get
                Return _SelectedCalibrator
            End Get
            Set(ByVal value As System.Windows.Forms.TreeNode)
                _SelectedCalibrator = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only only when accessibility can be viewed but not edited. Without view permission
        ''' ReadOnly stays False, but the constructor has hidden the box.
        ''' </summary>
        Public Sub SetAccessibilityPermission()
            txtAccessibility.ReadOnly = CalibViewData1.IsAccessibilityViewAllowed AndAlso Not CalibViewData1.IsAccessibilityEditAllowed
        End Sub

        ''' <summary>
        ''' The three handlers below share one guard and one calculation, so changing the date, the
        ''' interval or the unit each recomputes the due date. Nothing is updated when a field is
        ''' empty, the date is invalid, or the interval is non-numeric, negative or above
        ''' Short.MaxValue (32767); that limit keeps CInt in range.
        ''' </summary>
        Private Sub DtCalibrationDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtCalibrationDate.TextChanged
            If Me.DtCalibrationDate.Text.Length = 0 OrElse _
                txtCalPeriod.Text.Length = 0 OrElse _
                Me.cboCalPeriod.SelectedItem Is Nothing OrElse _
                Not IsDate(Me.DtCalibrationDate.Text) OrElse _
                Not IsNumeric(Me.txtCalPeriod.Text) OrElse CDbl(Me.txtCalPeriod.Text) < 0 OrElse _
                CDbl(Me.txtCalPeriod.Text) > Short.MaxValue Then Return


            ' Fractions pass the guard: an interval text of "2.6" is rounded by CInt to 3 before
            ' the interval is built.
            Dim ti As ValtaRa.TimeInterval = New ValtaRa.TimeInterval(CInt(txtCalPeriod.Text), _
                       CType(cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, _
                       CDate(Me.DtCalibrationDate.Text))

            ' The due date is written as text in the current culture's short date format.
            Me.DtDueDate.Text = ti.EndDate.ToShortDateString

        End Sub

        ''' <summary>
        ''' Same guard and calculation as the calibration date handler; the two range tests appear
        ''' in the opposite order with the same effect.
        ''' </summary>
        Private Sub txtCalPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCalPeriod.TextChanged
            If Me.DtCalibrationDate.Text.Length = 0 OrElse _
                txtCalPeriod.Text.Length = 0 OrElse _
                Me.cboCalPeriod.SelectedItem Is Nothing OrElse _
                Not IsDate(Me.DtCalibrationDate.Text) OrElse _
                Not IsNumeric(Me.txtCalPeriod.Text) OrElse CDbl(Me.txtCalPeriod.Text) > Short.MaxValue OrElse _
                CDbl(Me.txtCalPeriod.Text) < 0 Then Return

            Dim ti As ValtaRa.TimeInterval = New ValtaRa.TimeInterval(CInt(txtCalPeriod.Text), _
                       CType(cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, _
                       CDate(Me.DtCalibrationDate.Text))

            Me.DtDueDate.Text = ti.EndDate.ToShortDateString

        End Sub

        ''' <summary>
        ''' Same guard and calculation again, triggered by choosing another interval unit.
        ''' </summary>
        Private Sub cboCalPeriod_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCalPeriod.SelectedValueChanged
            If Me.DtCalibrationDate.Text.Length = 0 OrElse _
                txtCalPeriod.Text.Length = 0 OrElse _
                Me.cboCalPeriod.SelectedItem Is Nothing OrElse _
                Not IsDate(Me.DtCalibrationDate.Text) OrElse _
                Not IsNumeric(Me.txtCalPeriod.Text) OrElse CDbl(Me.txtCalPeriod.Text) < 0 OrElse _
                CDbl(Me.txtCalPeriod.Text) > Short.MaxValue Then Return

            Dim ti As ValtaRa.TimeInterval = New ValtaRa.TimeInterval(CInt(txtCalPeriod.Text), _
                       CType(cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, _
                       CDate(Me.DtCalibrationDate.Text))

            Me.DtDueDate.Text = ti.EndDate.ToShortDateString

        End Sub

        ''' <summary>
        ''' Handles the combo's add-new entry by opening the model editor in a modal dialog. OK
        ''' reloads the list and selects the new model; cancelling restores the previous index from
        ''' selectedCalModel, or -1 if there was none; an ApplicationException restores the previous
        ''' item. The view and the dialog are disposed on every path.
        ''' </summary>
        Private Sub cboCalModel_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCalModel.BxAddNewSelected
            Dim modelView As CalibModelView = New CalibModelView(CalibModelView.ViewModes.ADD_NEW)
            Dim addNewForm As frmAddNew = Nothing
            Try
                Try
                    ' In client-server mode the combo's DiscardUpdate is set before the dialog
                    ' opens.
                    If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
                        Me.cboCalModel.DiscardUpdate = True
                    End If
                    addNewForm = New frmAddNew(modelView, _ImageList)

                    If addNewForm.ShowDialog() = DialogResult.OK Then
                        cboCalModel.BxUpdateFromSource()
                        cboCalModel.SelectedItem = modelView.BxCalibModelObj
                    Else
                        ' restore combo index if AddNew is aborted. 
                        Dim oldIndex As Integer
                        If selectedCalModel Is Nothing Then
                            oldIndex = -1
                        Else
                            ' IndexOf gives -1 if the old model is no longer in the list, which
                            ' clears the selection.
                            oldIndex = cboCalModel.Items.IndexOf(selectedCalModel)
                        End If
                        cboCalModel.SelectedIndex = oldIndex
                    End If
                Catch ex As ApplicationException
                    ' Restore index if AddNew failed ( calib model code already is used)
                    cboCalModel.SelectedItem = selectedCalModel
                End Try
            Finally
                If Not modelView Is Nothing Then
                    modelView.Dispose()
                End If
                If Not addNewForm Is Nothing Then
                    addNewForm.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Tracks every selection, so the restore in the add-new handler returns to the latest one.
        ''' </summary>
        Private Sub cboCalModel_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCalModel.SelectedValueChanged
            selectedCalModel = cboCalModel.SelectedItem
        End Sub

        ''' <summary>
        ''' Every unbound field is reported as handled and its value is not stored;
        ''' BxRequestUnboundValue below answers Nothing for every field, and the two friendly-value
        ''' functions defer to the base.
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
        ''' Deletes only after ConfirmDelete. A calibrator that is a recommended calibrator
        ''' elsewhere needs a second Yes, and answering No leaves it in place. A
        ''' BxNoErrorMessageException is shown in an error box whose caption names the item; OleDb
        ''' exceptions are passed up to the caller.
        ''' </summary>
        Public Sub Delete() Implements IDeletable.Delete
            If ConfirmDelete() Then
                Try
                    'additional check if the calibrator is the recommended calibrator for any other metrology
                    If CalibViewData1.IsRecommendedCalibrator(CalibViewData1.CalibObj) Then
                        'ask confirmation

                        Dim msgTitle As String = TalbedexLang.LangMan.GetuniversalText("delete_cal", "Delete Calibrator")
                        Dim msgText As String = TalbedexLang.LangMan.GetDialogText("sure_delete_cal", "The selected '%1' is set as an recommended calibrator, Are you still sure you want to delete this calibrator ?", CalibViewData1.CalibObj.ToString)

                        If MessageBox.Show(msgText, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            'delete
                            CalibViewData1.Delete()
                        End If
                    Else
                        CalibViewData1.Delete()
                    End If
                Catch ex As BxNoErrorMessageException
                    MessageBox.Show(ex.Message, TalbedexLang.LangMan.GetDialogText("err_deleting_item", "Error deleting item %1.", CalibViewData1.CalibObj.ToString), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Catch exs As OleDb.OleDbException
                    Throw exs
                End Try
            End If

        End Sub

        ''' <summary>
        ''' INTERVALUNITCODE gets the localised label defaulting to Calibration Interval Unit; other
        ''' fields fall back to the base name.
        ''' </summary>
        Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
            If sField = "INTERVALUNITCODE" Then
                Return TalbedexLang.LangMan.GetuniversalText("Calibration_Period_Unit", "Calibration Interval Unit")
            Else
                Return MyBase.GetFriendlyNameByField(sTable, sField)
            End If
        End Function

        ''' <summary>
        ''' The view's display name is the localised form text, defaulting to Calibrator.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return TalbedexLang.LangMan.GetFormText("CalibView", "Calibrator", CType(1, TalbedexLang.LangMan.ReturnTextTypes))
        End Function

        ''' <summary>
        ''' Active flag as it was when CreateNew or BeginEdit ran; EndEdit and the check box handler
        ''' compare against it.
        ''' </summary>
        Dim origIsActive As Boolean

        ''' <summary>
        ''' Asks for confirmation only while editing and only when the box moves away from the
        ''' baseline. Answering No sets it back, which raises this event again, but the box then
        ''' equals the baseline, so no second prompt appears. Switching back to the baseline value
        ''' never prompts.
        ''' </summary>
        Private Sub chkActivecal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActiveCal.CheckedChanged
            If BxEditActiveFlag AndAlso (chkActiveCal.Checked <> origIsActive) Then

                Dim msgTitle As String = TalbedexLang.LangMan.GetuniversalText("Activation_change", "Activation change")
                Dim msgText As String = TalbedexLang.LangMan.GetDialogText("Calibrator_Activation_change_confirm", "Changing this activation will also correspondingly change the activation for all installed calibrator modules. Do you want to change the activation?")

                If MessageBox.Show(msgText, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    chkActiveCal.Checked = origIsActive
                End If
            End If
        End Sub

        ''' <summary>
        ''' Shared by the popup from butAccessibility and the parsing form in EndEdit; each use
        ''' replaces the previous instance.
        ''' </summary>
        Private frmAccessibilitySelect As AppComp.frmAccessibilitySelect

        ''' <summary>
        ''' Opens a non-modal popup under the button; editing inside it is allowed only with edit
        ''' permission and while the record is being edited.
        ''' </summary>
        Private Sub butAccessibility_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butAccessibility.Click
            'Display form 
            frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, CalibViewData1.IsAccessibilityEditAllowed And Me.BxEditActiveFlag)

            With frmAccessibilitySelect
                .StartPosition = FormStartPosition.Manual
                ' Geometry example: text box at screen X 100, width 200, and the button 3 pixels
                ' to its right at X 303, width 20. Width becomes 203, X = 303 - 203 = 100, aligned
                ' with the text box, and the later width of 223 ends at 323, the button's right
                ' edge.
                .Width = txtAccessibility.Width + 3
                .Location = New Point(PointToScreen(butAccessibility.Location).X - .Size.Width, PointToScreen(butAccessibility.Location).Y + Me.butAccessibility.Size.Height)
                .Width += butAccessibility.Width
                .Opacity = 0.4
                .Show()

                ' The Deactivate handler is attached after Show, so moving focus elsewhere ends
                ' the popup.
                AddHandler frmAccessibilitySelect.Deactivate, AddressOf DeactivateAccessibilityEventHandler
            End With

        End Sub

        ''' <summary>
        ''' Runs when the popup loses focus: its list is copied back only if it reports ok, and it
        ''' is closed and disposed either way.
        ''' </summary>
        Sub DeactivateAccessibilityEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
            If frmAccessibilitySelect.ok Then
                txtAccessibility.Text = frmAccessibilitySelect.AccessibilityList
                frmAccessibilitySelect.Close()
                frmAccessibilitySelect.Dispose()
            Else
                frmAccessibilitySelect.Close()
                frmAccessibilitySelect.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' The button follows the label's visibility, so hiding the label hides the button too.
        ''' </summary>
        Private Sub lblAccessibility_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAccessibility.VisibleChanged
            butAccessibility.Visible = lblAccessibility.Visible
        End Sub

        ''' <summary>
        ''' Keeps the button 3 pixels right of the text box, the same gap the popup width in
        ''' butAccessibility_Click allows for.
        ''' </summary>
        Private Sub txtAccessibility_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccessibility.SizeChanged
            butAccessibility.Left = txtAccessibility.Left + txtAccessibility.Width + 3
        End Sub
    End Class

End Namespace
