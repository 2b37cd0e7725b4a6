' Edits one calibrator module record in a data-bound view. Combo boxes take their lists from
' CalibModuleViewData1, and choosing a manufacturer filters and reloads the module model list. The
' due date is recomputed from the calibration date, interval and unit, and accessibility is picked
' in a popup selector. A dialog can add a new module model. SelectedModuleModel remembers the
' model choice so it can be restored after reloads, and _Calibrator and _BxViewMode together
' decide whether the manufacturer combo shows. EndEdit validates, warns about the interval, calls
' the base save, then saves accessibility and document links, in that order.
Imports BrideLia
Imports RenmeNia
Imports AlmeTor
Imports TalbedexLang
Imports ValleRo.RenleRo
Imports ValtaRa
Imports ValtaRa.Constants
Imports BrideLia.DataAware
Imports TalbedexLang.LangMan
Imports ValleRo

Namespace DataForm
Public Class CalModuleView
    Implements ValleRo.IDeletable

    ''' <summary>
    ''' Last item chosen in cboModuleModel, kept up to date by cboModuleModel_SelectedValueChanged.
    ''' It is cleared on BxUpdateFromSource and put back after the model list is reloaded or the
    ''' add-new dialog is cancelled.
    ''' </summary>
    Private SelectedModuleModel As Object
    ''' <summary>
    ''' Passed to the accessibility selector and the add-new form; set only through the ImageList
    ''' property.
    ''' </summary>
    Private _ImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' When set, new records inherit accessibility from it and the manufacturer combo is hidden in
    ''' ADD_NEW mode. New module models are marked as weighing when its image index is WEIGHT_SET.
    ''' </summary>
    Private _Calibrator As ValleRo.RenleRo.Calibrator
    ''' <summary>
    ''' Shared by the popup in butAccessibility_Click and the save in EndEdit; each of them replaces
    ''' the reference with a new instance.
    ''' </summary>
    Private frmAccessibilitySelect As AppComp.frmAccessibilitySelect
#Region " Constructor"
    ''' <summary>
    ''' Runs the parameterless constructor first so the controls exist, then writes the field
    ''' directly, which skips the property setter, so InitViewMode is called here by hand.
    ''' </summary>
    Public Sub New(ByVal viewMode As ViewModes)
        Me.New()
        Me._BxViewMode = viewMode
        InitViewMode()
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        Me.CalibModuleViewData1.Session = Talbedex.Session

        ' The module model list is later narrowed by manufacturer in
        ' cboManufacturer_SelectedValueChanged.
        Me.cboCalPeriod.BxListSource = Me.CalibModuleViewData1.CalibrationPeriodUnitList
        Me.cboModuleModel.BxListSource = Me.CalibModuleViewData1.CalModuleModelList
        Me.cboManufacturer.BxListSource = Me.CalibModuleViewData1.ManufacturerList
        cboCommProtocol.BxListSource = Me.CalibModuleViewData1.CommProtocolList

        ' Keeps the calibration date from being set later than today.
        DtCalibrationDate.MaxDate = System.DateTime.Today

        ' The accessibility box and its button appear only when viewing is allowed; afterwards
        ' lblAccessibility_VisibleChanged ties the button to the label instead.
        txtAccessibility.Visible = CalibModuleViewData1.IsAccessibilityViewAllowed()
        butAccessibility.Visible = txtAccessibility.Visible()

        ' The document link panel is shown only when the session allows the DOCUMENT_LINK_VIEW
        ' action.
        Me.DocumentLinkView.Visible = CType(Talbedex.Session, BrideLia.Session).ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LINK_VIEW)

        ' Layout is rebuilt after the visibility changes above.
        BxReCreateLayout()

    End Sub
#End Region


#Region " Overrides"

    ''' <summary>
    ''' Selections and the remembered model are cleared before the base reload, so the manufacturer
    ''' change handler cannot restore a model left over from the previous record.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        Me.cboManufacturer.SelectedItem = Nothing
        Me.cboModuleModel.SelectedItem = Nothing
        Me.SelectedModuleModel = Nothing
        MyBase.BxUpdateFromSource()
        If Not Me.BxAddNewFlag Then
            txtAccessibility.Text = Me.CalibModuleViewData1.ModuleAccessibility()
        ElseIf Me.BxAddNewFlag Then
            ' New record: accessibility is inherited from the owning calibrator, or left empty
            ' when there is none.
            If Calibrator Is Nothing Then
                txtAccessibility.Text = ""
            Else
                txtAccessibility.Text = CalibModuleViewData1.InheritCalibratorAccessibility(Calibrator.DbCode)
            End If
        End If

        ' Document links are loaded only when a module object exists, keyed by its DbCode and the
        ' CALMODULE parent type.
        If Not CalibModuleViewData1.CalModuleObj Is Nothing Then
            DocumentLinkView.parentCode = CalibModuleViewData1.CalModuleObj.DbCode
            DocumentLinkView.parentTypeCode = Constants.ParentTypes.CALMODULE
            DocumentLinkView.BxUpdateFromSource()
        End If


    End Sub

    ''' <summary>
    ''' Clears accessibility and reloads the links with parentCode 0 before the base creates the
    ''' record, so the previous record's links do not carry over.
    ''' </summary>
    Public Overrides Sub CreateNew()
        txtAccessibility.Text = ""
        DocumentLinkView.parentCode = 0

        DocumentLinkView.BxUpdateFromSource()

        MyBase.CreateNew()

        Me.SetAccessibilityPermission()
    End Sub

    ''' <summary>
    ''' Permission is reapplied each time editing starts, because the base edit may change the box's
    ''' state.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.SetAccessibilityPermission()
    End Sub

    Public Overrides Sub CancelEdit()
        cboModuleModel.BxUpdateFromSource()
        MyBase.CancelEdit()
    End Sub

    ''' <summary>
    ''' Order matters: validation and the interval warning can abort the save, and accessibility and
    ''' document links are saved only after MyBase.EndEdit succeeds.
    ''' </summary>
    Public Overrides Sub EndEdit()
        If Not BxIsDataValid() Then
            ' Thrown with MessageHandled set to True, which ends the save before anything is
            ' written.
            Dim ex As New ValleRo.BxInvalidDataException("", "", "")
            ex.MessageHandled = True
            Throw ex
        End If

        'Is calibration interval shorter than due within period?
        If Me.txtCalPeriod.Text.Trim.Length > 0 AndAlso _
            IsNumeric(Me.txtCalPeriod.Text) AndAlso _
            Not (Me.cboCalPeriod.SelectedItem Is Nothing) Then

            ' Both periods are converted to days before comparing. If the due-within setting
            ' converts to 30 days and an interval of 2 weeks to 14, then 30 > 14 and the warning
            ' appears. The check is skipped when the interval is blank or non-numeric or no unit
            ' is chosen, and CInt rounds a fractional interval.
            If Talbedex.Session.AppSettings.ConvertToDays(Talbedex.Session.AppSettings.DueForCalibratorCalibration.Interval, Talbedex.Session.AppSettings.DueForCalibratorCalibration.IntervalUnit) > _
                Talbedex.Session.AppSettings.ConvertToDays(CInt(Me.txtCalPeriod.Text), CType(Me.cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode) Then
                Dim caption As String = LangMan.GetuniversalText("DueWithinViolation_caption", "Due within period violation")
                Dim msg As String = LangMan.GetDialogText("DueWithinViolation_message", "Calibration Interval is shorter than Due within period defined in Options. This is not recommended, because it can generate wrong due date if calibrations are not saved in chronological order. Do you want to continue saving?")
                Dim proceed As DialogResult = MessageBox.Show(msg, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                ' No aborts the save with a handled exception; Yes carries on to the base save.
                If proceed = DialogResult.No Then
                    Dim ex As New ValleRo.BxInvalidDataException("", "", "")
                    ex.MessageHandled = True
                    Throw ex
                End If
            End If
        End If

        ' Holds True when the record being saved was not new. It is read before MyBase.EndEdit
        ' runs, so it reflects the state at the start of the save, and it is passed on to the
        ' accessibility save.
        Dim addFlag As Boolean = Not BxAddNewFlag
        MyBase.EndEdit()


        'Save Accessibility data
        Dim currentAccessibility As String = Me.CalibModuleViewData1.ModuleAccessibility()

        ' The selector is built from the current text but never shown. It serves only to turn that
        ' text into a code list and a list string.
        frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, Me.txtAccessibility.Text, False)

        Dim newAccessibilityListCode As ArrayList = frmAccessibilitySelect.AccessibilityCodeList()
        Dim newAccessibility As String = frmAccessibilitySelect.AccessibilityList()
        frmAccessibilitySelect.Dispose()
        ' Saved only when the string differs from the stored one, together with the old and new
        ' values and the label text.
        If Not currentAccessibility.Equals(newAccessibility) Then
            CalibModuleViewData1.SaveModuleAccessibility(newAccessibilityListCode, addFlag, Me.lblAccessibility.Text, currentAccessibility, newAccessibility)

        End If

        ' Takes the module's DbCode after the base save, replacing the 0 that CreateNew set for a
        ' new record.
        If Not CalibModuleViewData1.CalModuleObj Is Nothing Then
            Me.DocumentLinkView.parentCode = CalibModuleViewData1.CalModuleObj.DbCode
        End If
        Me.DocumentLinkView.parentTypeCode = Constants.ParentTypes.CALMODULE

        ' Links are written only when changed, with their delete, update and add lists plus before
        ' and after snapshots, and then reloaded.
        If DocumentLinkView.DocumentDataChanged() Then
            DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList(), DocumentLinkView.GetUpdateDocumentLinkList(), DocumentLinkView.GetAddDocumentLinkList(), DocumentLinkView.GetFriendlyName(), Me.CalibModuleViewData1.GetObjectKeyFieldValue(), DocumentLinkView.GetBeforeDocumentList(), DocumentLinkView.GetAfterDocumentList())
            DocumentLinkView.BxUpdateFromSource()
        End If

    End Sub
#End Region

    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return Me._ImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            Me._ImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' ReadOnly is True only when viewing is allowed but editing is not; without view rights it is
    ''' False, but the box is hidden by the constructor.
    ''' </summary>
    Public Sub SetAccessibilityPermission()
        txtAccessibility.ReadOnly = CalibModuleViewData1.IsAccessibilityViewAllowed() AndAlso
            Not CalibModuleViewData1.IsAccessibilityEditAllowed()
    End Sub

    ''' <summary>
    ''' Setting a calibrator passes it to the data object and reapplies the view mode, which may
    ''' hide the manufacturer combo.
    ''' </summary>
    Public Property Calibrator() As ValleRo.RenleRo.Calibrator
        Get
            Return Me._Calibrator
        End Get
        Set(ByVal Value As ValleRo.RenleRo.Calibrator)
            Me._Calibrator = Value
            CalibModuleViewData1.Calibrator = Me._Calibrator
            InitViewMode()
        End Set
    End Property

    Public Enum ViewModes
        ADD_NEW
        MAINT_EDIT
    End Enum

    Private _BxViewMode As ViewModes
    ''' <summary>
    ''' Unlike the constructor, the setter reapplies the view mode straight away.
    ''' </summary>
    Public Property BxViewMode() As ViewModes
        Get
            Return _BxViewMode
        End Get
        Set(ByVal Value As ViewModes)
            _BxViewMode = Value
            InitViewMode()
        End Set
    End Property

    ''' <summary>
    ''' The manufacturer combo is hidden only in ADD_NEW mode with a calibrator set. For example,
    ''' ADD_NEW with no calibrator, or MAINT_EDIT with one, shows it.
    ''' </summary>
    Private Sub InitViewMode()
        If _BxViewMode = ViewModes.ADD_NEW And Not _Calibrator Is Nothing Then
            Me.cboManufacturer.Visible = False
        Else
            Me.cboManufacturer.Visible = True
        End If
        BxReCreateLayout()
    End Sub

    ''' <summary>
    ''' Exposes the module object currently held by the view's data.
    ''' </summary>
    Public ReadOnly Property BxCalModuleObj() As ValleRo.RenleRo.CalModule
        Get
            Return Me.CalibModuleViewData1.CalModuleObj
        End Get
    End Property

    ''' <summary>
    ''' Filters the model list by the chosen manufacturer, or clears the filter, then reloads the
    ''' model combo and reselects the remembered model.
    ''' </summary>
    Private Sub cboManufacturer_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboManufacturer.SelectedValueChanged
        If Not Me.cboManufacturer.SelectedItem Is Nothing Then
            Me.CalibModuleViewData1.CalModuleModelList.Manufacturer = CType(cboManufacturer.SelectedItem, ValleRo.RenleRo.ListObj)
        Else
            Me.CalibModuleViewData1.CalModuleModelList.Manufacturer = Nothing
        End If
        Me.cboModuleModel.BxUpdateFromSource()
        Me.cboModuleModel.SelectedItem = SelectedModuleModel

        ' If that leaves no model selected for a saved module (DbCode not 0) and the list has
        ' items, the module's own model is looked up and matched by DbCode. If nothing matches,
        ' the combo stays unselected.
        If Not Me.cboManufacturer.SelectedItem Is Nothing AndAlso _
            Me.cboModuleModel.SelectedItem Is Nothing AndAlso _
            Not Me.CalibModuleViewData1.CalModuleObj Is Nothing AndAlso _
            Not Me.CalibModuleViewData1.CalModuleObj.DbCode = 0 AndAlso _
            cboModuleModel.Items.Count > 0 Then
            Dim modelObj As ValleRo.RenleRo.CalModuleModel = Me.CalibModuleViewData1.GetModuleModel(Me.CalibModuleViewData1.CalModuleObj.DbCode)
            If Not modelObj Is Nothing Then
                For Each Item As Object In Me.cboModuleModel.Items
                    If TypeOf Item Is ValleRo.RenleRo.CalModuleModel Then
                        If CType(Item, ValleRo.RenleRo.CalModuleModel).DbCode = modelObj.DbCode Then
                            Me.cboModuleModel.SelectedItem = Item
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

    End Sub

    Private Sub cboModuleModel_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModuleModel.SelectedValueChanged
        SelectedModuleModel = Me.cboModuleModel.SelectedItem
    End Sub

    ''' <summary>
    ''' Recomputes the due date from the calibration date, interval and unit. It exits quietly while
    ''' any of them is missing or invalid, or the interval is negative or above Short.MaxValue
    ''' (32767); for example "40000" leaves the due date unchanged.
    ''' </summary>
    Private Sub txtCalPeriod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCalPeriod.TextChanged
        If DtCalibrationDate.Text.Length = 0 OrElse _
        Me.txtCalPeriod.Text.Length = 0 OrElse _
        Me.cboCalPeriod.SelectedItem Is Nothing OrElse _
        Not IsDate(DtCalibrationDate.Text) OrElse _
        Not IsNumeric(Me.txtCalPeriod.Text) OrElse _
        CDbl(Me.txtCalPeriod.Text) < 0 OrElse CDbl(Me.txtCalPeriod.Text) > Short.MaxValue Then Exit Sub

        Dim interval As New TimeInterval(CInt(Me.txtCalPeriod.Text), CType(Me.cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, CDate(DtCalibrationDate.Text))
        DtDueDate.Text = interval.EndDate.ToShortDateString
    End Sub

    ''' <summary>
    ''' Same guard and calculation as txtCalPeriod_TextChanged, so a change of unit also updates the
    ''' due date.
    ''' </summary>
    Private Sub cboCalPeriod_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCalPeriod.SelectedValueChanged
        If DtCalibrationDate.Text.Length = 0 OrElse _
        Me.txtCalPeriod.Text.Length = 0 OrElse _
        Me.cboCalPeriod.SelectedItem Is Nothing OrElse _
        Not IsDate(DtCalibrationDate.Text) OrElse _
        Not IsNumeric(Me.txtCalPeriod.Text) OrElse _
        CDbl(Me.txtCalPeriod.Text) < 0 OrElse CDbl(Me.txtCalPeriod.Text) > Short.MaxValue Then Exit Sub

        Dim interval As New TimeInterval(CInt(Me.txtCalPeriod.Text), CType(Me.cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, CDate(DtCalibrationDate.Text))
        DtDueDate.Text = interval.EndDate.ToShortDateString
    End Sub

    ''' <summary>
    ''' Same guard and calculation again, run when the calibration date changes.
    ''' </summary>
    Private Sub DtCalibrationDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtCalibrationDate.TextChanged
        If DtCalibrationDate.Text.Length = 0 OrElse _
        Me.txtCalPeriod.Text.Length = 0 OrElse _
        Me.cboCalPeriod.SelectedItem Is Nothing OrElse _
        Not IsDate(DtCalibrationDate.Text) OrElse _
        Not IsNumeric(Me.txtCalPeriod.Text) OrElse _
        CDbl(Me.txtCalPeriod.Text) < 0 OrElse CDbl(Me.txtCalPeriod.Text) > Short.MaxValue Then Exit Sub

        Dim interval As New TimeInterval(CInt(Me.txtCalPeriod.Text), CType(Me.cboCalPeriod.SelectedItem, ValleRo.RenleRo.ListObj).DbCode, CDate(DtCalibrationDate.Text))
        DtDueDate.Text = interval.EndDate.ToShortDateString
    End Sub

    ''' <summary>
    ''' Opens a module model view in ADD_NEW mode inside frmAddNew, with the current manufacturer
    ''' preselected.
    ''' </summary>
    Private Sub cboModuleModel_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboModuleModel.BxAddNewSelected
        Dim modelModuleModelView As New CalModuleModelView(CalModuleModelView.ViewModes.ADD_NEW)
        Dim addNewFrm As frmAddNew = Nothing
        Try
            Try
                ' Set only in CLIENT_SERVER mode, before the dialog opens.
                If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then Me.cboModuleModel.DiscardUpdate = True

                addNewFrm = New frmAddNew(modelModuleModelView, _ImageList)
                If Not Me.cboManufacturer.SelectedItem Is Nothing Then
                    modelModuleModelView.BxSelectedManufacturer = CType(cboManufacturer.SelectedItem, ValleRo.RenleRo.ListObj)
                Else
                    modelModuleModelView.BxSelectedManufacturer = Nothing
                End If
                If Not Me._Calibrator Is Nothing Then
                    If Me._Calibrator.ImageIndex = ValleRo.RenleRo.ImageIndexes.WEIGHT_SET Then
                        'Set module as Weighing
                        modelModuleModelView.IsWeighing = True
                    End If
                End If

                ' On OK with a calibrator, the new model is added against the calibrator's model,
                ' and a BxInvalidOperationExeption from that is ignored so the lists still reload.
                ' Both combos then select what the dialog chose.
                If addNewFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not Me._Calibrator Is Nothing Then
                        Try
                            modelModuleModelView.addNew(Me.CalibModuleViewData1.GetCalibratorModel(Me._Calibrator))
                        Catch ex As ValleRo.BxInvalidOperationExeption
                        End Try
                        Me.cboModuleModel.BxUpdateFromSource()
                    Else
                        Me.cboModuleModel.BxUpdateFromSource()
                    End If
                    Me.cboManufacturer.BxUpdateFromSource()
                    Me.cboManufacturer.SelectedItem = modelModuleModelView.BxSelectedManufacturer
                    Me.cboModuleModel.SelectedItem = modelModuleModelView.BxCalModuleModelObj
                Else
                    ' Cancel, like an ApplicationException below, restores the model selected
                    ' before the add-new entry was picked.
                    Me.cboModuleModel.SelectedItem = Me.SelectedModuleModel
                End If
            Catch ex As ApplicationException
                Me.cboModuleModel.SelectedItem = Me.SelectedModuleModel
            End Try
        Finally
            ' Both the view and the form are disposed whether the dialog succeeded, was cancelled
            ' or threw.
            If Not modelModuleModelView Is Nothing Then modelModuleModelView.Dispose()
            If Not addNewFrm Is Nothing Then addNewFrm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Unbound fields are reported as handled, and unbound values come back as Nothing.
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
    ''' Deletes only after ConfirmDelete returns True; an OleDbException reaches the caller.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Me.ConfirmDelete() Then
            Try
                Me.CalibModuleViewData1.Delete()
            Catch ex As System.Data.OleDb.OleDbException
                Throw ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' INTERVALUNITCODE gets a localized name; every other field uses the base name.
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        If sField = "INTERVALUNITCODE" Then
            Return LangMan.GetuniversalText("Calibration_Period_Unit", "Calibration Interval Unit")
        Else
            Return MyBase.GetFriendlyNameByField(sTable, sField)
        End If
    End Function

    ''' <summary>
    ''' Localized title used when the view is shown as text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("CalModuleView", "Calibrator Module")
    End Function

    ''' <summary>
    ''' The popup is editable only when edit rights exist and the base edit is active, and And
    ''' evaluates both sides. For a 200 px box and a 20 px button, it starts 203 px left of the
    ''' button and is widened to 223, so its right edge lines up with the button's. Its Deactivate
    ''' handler is attached after Show.
    ''' </summary>
    Private Sub butAccessibility_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butAccessibility.Click

        frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, CalibModuleViewData1.IsAccessibilityEditAllowed() And MyBase.BxEditActiveFlag)

        With frmAccessibilitySelect
            .StartPosition = FormStartPosition.Manual
            .Width = Me.txtAccessibility.Width + 3
            .Location = New Point(Me.PointToScreen(Me.butAccessibility.Location).X - .Size.Width, Me.PointToScreen(Me.butAccessibility.Location).Y + Me.butAccessibility.Size.Height)
            .Width += Me.butAccessibility.Width
            .Opacity = 0.4
            .Show()
            AddHandler frmAccessibilitySelect.Deactivate, AddressOf DeactivateAccessibilityEventHandler

        End With

    End Sub

    ''' <summary>
    ''' When the popup loses focus, its list is copied into the text box only if it reports ok. It
    ''' is closed and disposed either way, and nothing is saved until EndEdit.
    ''' </summary>
    Public Sub DeactivateAccessibilityEventHandler(ByVal sender As Object, ByVal e As EventArgs)

        If Me.frmAccessibilitySelect.ok Then
            txtAccessibility.Text = frmAccessibilitySelect.AccessibilityList
            Me.frmAccessibilitySelect.Close()
            Me.frmAccessibilitySelect.Dispose()
        Else
            Me.frmAccessibilitySelect.Close()
            Me.frmAccessibilitySelect.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the button's visibility tied to the label's.
    ''' </summary>
    Private Sub lblAccessibility_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAccessibility.VisibleChanged
        butAccessibility.Visible = lblAccessibility.Visible()
    End Sub

    ''' <summary>
    ''' Keeps the button 3 px to the right of the text box, the same gap that butAccessibility_Click
    ''' adds to the popup width.
    ''' </summary>
    Private Sub txtAccessibility_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccessibility.SizeChanged
        Me.butAccessibility.Left = Me.txtAccessibility.Left + Me.txtAccessibility.Width + 3
    End Sub
End Class
End Namespace
