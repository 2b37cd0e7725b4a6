' Shows and edits one device record in a Windows Forms view. The combo boxes are bound to lists
' from DevViewData1. The edit cycle runs CreateNew or BeginEdit, then EndEdit or CancelEdit.
' BeginEdit records the original activation state and device ID, and EndEdit compares the current
' values against them to decide on follow-up work. EndEdit collects position signatures when
' accessibility changed, lets the base class save, then stores the signatures, renamed work
' orders, accessibility and document links. The same view also serves as a wizard step and as a
' filter container that adds approval and signature-status criteria.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports BrideLia.DataAware
Imports JalriZo
Imports RenmeNia
Imports AlmeTor
Imports PriroVio
Imports ValleRo.RenleRo
Imports ValleRo.BxConst
Imports ElreTix

Namespace DataForm
Partial Public Class DevView
    Inherits DtViewWithFilterBase
    Implements ValleRo.IDeletable, IWizardCtrl, ValleRo.IDescriptible

    ''' <summary>
    ''' Snapshot of chkActiveDev taken in CreateNew and BeginEdit. chkActiveDev_CheckedChanged
    ''' reverts to it, and EndEdit compares against it to decide whether
    ''' UpdateProcedureActivation(True) runs.
    ''' </summary>
    Private _origIsActive As Boolean
    ''' <summary>
    ''' Set by ActivateViewInWizard and cleared at the end of a successful EndEdit. While it is set,
    ''' the Position setter does not overwrite accessibility, and EndEdit skips the signature view's
    ''' EndEdit.
    ''' </summary>
    Private _bWizarded As Boolean
    ''' <summary>
    ''' Localized form title read once in the constructor. BxUpdateFromSource appends the
    ''' checked-out text to it.
    ''' </summary>
    Private _sBxCaption As String
    ''' <summary>
    ''' Rebuilt piece by piece by BxHandleUnboundData while the base BxUpdateFromSource runs. For
    ''' example, STATUS 1 gives "Checked Out by ", STATUSUSER "USER1" adds "USER1 / ", and
    ''' STATUSUTCTIME adds the formatted time.
    ''' </summary>
    Private _sCheckedBy As String
    ''' <summary>
    ''' Carries the STATUSTIME value until the STATUSUTCTIME callback formats it.
    ''' </summary>
    Private _statusTime As Date

#Region " Declarations "
    Dim _model As Model
    Dim _position As Pos = Nothing
    ''' <summary>
    ''' Device ID text captured in BeginEdit. EndEdit renames pending work orders when it differs
    ''' from the final ID.
    ''' </summary>
    Private _orgDevId As String = ""
    ''' <summary>
    ''' True while EndEdit runs, so that cboDeviceOwnerGroup_BxNothingSelected leaves the group
    ''' alone. It is reset both on success and in the exception path.
    ''' </summary>
    Private bEndingEdit As Boolean = False
#End Region

#Region " designer code "
    Sub New()

        InitializeComponent()

        ' The data object receives the session before its lists are handed to the combo boxes
        ' below.
        Me.DevViewData1.Session = Talbedex.Session

        Me.cboModel.BxListSource = Me.DevViewData1.ModelList
        Me.cboDeviceOwnerGroup.BxListSource = Me.DevViewData1.PersonGroupList
        Me.cboDeviceOwnerPerson.BxListSource = Me.DevViewData1.PersonList

        Me.BxElectronicSignatureTarget = ValleRo.BxConst.QSignatureTargets.DEVCODE

        Me.SignStatusList.Session = Talbedex.Session

        ' Sign. Object Visibility
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            Me.SignatureView1.ApproveType = ValleRo.BxConst.ApproveTypes.ApproveByDev
            Me.SignatureView1.Visible = True
        Else
            Me.SignatureView1.Visible = False
        End If
        ' Signing is enabled when either of the two action rights is granted.
        SignatureView1.SignButtonEnabled = Talbedex.Session.ActionAllowed(-7200) Or Talbedex.Session.ActionAllowed(-9320)

        'Document Link View
        Me.DocumentLinkView.Visible = Talbedex.Session.ActionAllowed(-551)

        'Accessibility visibility
        Me.txtAccessibility.Visible = Me.DevViewData1.IsAccessibilityViewAllowed
        ' The button follows the text box, so both appear or hide together.
        Me.butAccessibility.Visible = Me.txtAccessibility.Visible

        ' These filter-only controls stay hidden during normal editing.
        ' BxSetContainerInCreateFilterMode shows them.
        Me.chkApproved.Visible = False
        Me.cboSignStatus.Visible = False

        Me.chkCheckedOut.Visible = False
        ' Empty field and table IDs leave chkCheckedOut unbound outside filter mode. Filter mode
        ' binds it to DEVICE.STATUS.
        Me.chkCheckedOut.BxFieldId = ""
        Me.chkCheckedOut.BxTableId = ""

        Me._sBxCaption = TalbedexLang.LangMan.GetFormText("DevView", "Device", TalbedexLang.LangMan.ReturnTextTypes.FORM_TITLE)

        ' Rebuilds the layout after the visibility changes above.
        Me.BxReCreateLayout()
    End Sub

#End Region

#Region "Properties"

    Public Property Model() As Model
        Get
            Return _model
        End Get
        Set(ByVal Value As Model)
            _model = Value
            Me.cboModel.SelectedItem = _model
        End Set
    End Property

    Public Property Position() As Pos
        Get
            Return _position
        End Get
        Set(ByVal Value As Pos)
            _position = Value
            ' Outside the wizard, assigning a non-null position fills accessibility with the value
            ' inherited from its position code. In wizard mode, or for Nothing, the text box is
            ' left as it is.
            If Not _bWizarded AndAlso Not _position Is Nothing Then Me.txtAccessibility.Text = Me.DevViewData1.InheritPositionAccessibility(_position.PosCode)
        End Set
    End Property

    Public Property DeviceAccessibility() As String
        Get
            Return Me.txtAccessibility.Text
        End Get
        Set(ByVal Value As String)
            Me.txtAccessibility.Text = Value
        End Set
    End Property


    ''' <summary>
    ''' Clears _sCheckedBy before the base refresh, because the base refresh drives
    ''' BxHandleUnboundData, which rebuilds it. The caption is set last so it reflects the freshly
    ''' loaded status.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        _sCheckedBy = ""
        If Not Me.DevViewData1.DevObj Is Nothing Then
            Me.DocumentLinkView.parentCode = Me.DevViewData1.DevObj.DevCode
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.DEVICE
        End If
        MyBase.BxUpdateFromSource()
        ' In add-new mode, a position ID stored by SetPosIdCopy is written after the base refresh,
        ' so it is the device ID shown.
        If (Me.BxAddNewFlag AndAlso _sPosID.Length > 0) Then Me.txtDevID.Text = _sPosID
        ' An existing device shows its stored accessibility. A new device inherits from the
        ' assigned position, and a new device without a position keeps the current text.
        If Not Me.BxAddNewFlag Then
            Me.txtAccessibility.Text = Me.DevViewData1.DeviceAccessibility
        ElseIf Me.BxAddNewFlag AndAlso Not Me._position Is Nothing Then
            Me.txtAccessibility.Text = Me.DevViewData1.InheritPositionAccessibility(_position.PosCode)
        End If
        If Not Me.DevViewData1.DevObj Is Nothing Then
            If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
                Me.SignatureView1.dbCode = Me.DevViewData1.DevObj.DevCode
                Me.SignatureView1.BxUpdateFromSource()
            End If
        End If
        ' Example: with _sCheckedBy "Checked Out by USER1 / <time>", the caption becomes "Device
        ' [Checked Out by USER1 / <time>]". Otherwise the plain title is used.
        If Trim(_sCheckedBy).Length > 0 Then
            Me.BxCaption = _sBxCaption & " [" & _sCheckedBy & "]"
        Else
            Me.BxCaption = _sBxCaption
        End If
    End Sub

    ''' <summary>
    ''' Clears accessibility and points the document link view at parent code 0 before the base
    ''' creates the record. The signature view is then reset to dbCode 0 and put into edit mode.
    ''' </summary>
    Public Overrides Sub CreateNew()
        Me.txtAccessibility.Text = ""
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.BxUpdateFromSource()
        MyBase.CreateNew()
        Me.SetAccessibilityPermission()
        Me._origIsActive = Me.chkActiveDev.Checked
        ' Called with False here and in BeginEdit. EndEdit calls it with True only when the
        ' activation state changed.
        DevViewData1.UpdateProcedureActivation(False)
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            Me.SignatureView1.dbCode = 0
            Me.SignatureView1.BxUpdateFromSource()
            Me.SignatureView1.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' The base BeginEdit runs first so the checkbox values read below are those of the record
    ''' being edited.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ' This is the reference value used by chkActiveDev_CheckedChanged and EndEdit to detect
        ' a change of activation.
        Me._origIsActive = Me.chkActiveDev.Checked
        DevViewData1.UpdateProcedureActivation(False)

        Me.SetAccessibilityPermission()
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            Me.SignatureView1.BeginEdit()
        End If
        ' The activation box is locked only when the device is active and IsInstalledDevice
        ' reports it as installed. An inactive device can always be switched on. CancelEdit and
        ' EndEdit unlock the box again.
        Me.chkActiveDev.Enabled = Not Me.chkActiveDev.Checked OrElse Not Me.DevViewData1.IsInstalledDevice(Me.DevViewData1.DevObj)
        _orgDevId = Me.txtDevID.Text
    End Sub

    ''' <summary>
    ''' Reloads the model combo before the base cancel, then drops the wizard position state so the
    ''' next session starts empty.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        'wird abgrebrochen EndEdit wird nicht aufgerufen und bOK wird auch nicht auf False gesetzt wodurch bei einem erneuete öffnen des dialoges
        'die änderungen des letzten abgebrochenen Dialoges übenommen werden!!!
        Me.cboModel.BxUpdateFromSource()
        MyBase.CancelEdit()
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            Me.SignatureView1.CancelEdit()
        End If
        Me._position = Nothing
        _sPosID = ""
        Me.chkActiveDev.Enabled = True
    End Sub

    Public Overrides Sub EndEdit()
        bEndingEdit = True
        Try
            ' Holds the negation of BxAddNewFlag, read before MyBase.EndEdit runs, and is passed
            ' to SaveDeviceAccessibility.
            Dim _bNewDev As Boolean = Not MyBase.BxAddNewFlag
            Me.BxViewID = Me.txtDevID.Text

            '   bei einer Änderung der Aktivität, velangt der Mechanismuss dass die entsprechende 
            '   Operation an allen Prozeduren (und Positionen) wird ausgeführt wird, die an
            '   diesem Gerätobjekt gebunden sind.
            If Not Me.chkActiveDev.Checked = Me._origIsActive Then
                DevViewData1.UpdateProcedureActivation(True)
            End If

            Dim sAv As String
            Dim sAvCodes As ArrayList
            Dim sAvTexts As String
            ' Stored accessibility text as it was before saving. It is compared with the
            ' normalized text derived from the text box.
            sAv = Me.DevViewData1.DeviceAccessibility

            ' The accessibility form is created without being shown. It only converts the text box
            ' content into a code list and a normalized text, and is disposed right away.
            Me.frmAccessibilitySelect = New QualeRia.AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, False)
            sAvCodes = Me.frmAccessibilitySelect.AccessibilityCodeList
            sAvTexts = Me.frmAccessibilitySelect.AccessibilityList
            Me.frmAccessibilitySelect.Dispose()

            Dim result As ArrayList = Nothing
            Dim signatureList As New ArrayList
            ' sign. object
            If Not sAv.Equals(sAvTexts) And Not Me.BxAddNewFlag Then
                result = Me.DevViewData1.GetPositionCodesToSign()
                If result.Count > 0 Then
                    For Each i As Integer In result
                        If Not Me.BxElectronicSignatureClientEmbedder Is Nothing Then
                            signatureList.Add(Me.BxElectronicSignatureClientEmbedder.VerifySignature(ValleRo.BxConst.ApproveTypes.ApproveByDev, QSignatureTargets.POSCODE,
                             Me.DevViewData1.GetPositionID(i)))
                        End If
                    Next
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            ' Saves the device itself. Every step below runs only if this save returns without an
            ' exception.
            MyBase.EndEdit()

            ' Entries were added in the same order as result, so count pairs signature k with
            ' position code result(k). When the embedder was Nothing, the list is empty and this
            ' block is skipped.
            If signatureList.Count > 0 Then
                Dim count As Integer = 0
                For Each signatureObj As Signature In signatureList
                    Me.BxElectronicSignatureClientEmbedder.SaveSignatureData(signatureObj,
                                                                             New ValleRo.RenleRo.Pos("", CInt(result(count))), Nothing)
                    count = count + 1
                Next
            End If

            ' _orgDevId is captured in BeginEdit. A changed device ID is carried over to pending
            ' work orders under the new ID.
            If Not _orgDevId = Me.txtDevID.Text Then Me.DevViewData1.RenameDevicePendingWorkOrder(Me._orgDevId, Me.txtDevID.Text)

            ' Accessibility is saved only when the normalized text differs from the stored one.
            ' This covers new devices too.
            If Not sAv.Equals(sAvTexts) Then
                Me.DevViewData1.SaveDeviceAccessibility(sAvCodes,
                     _bNewDev,
                     Me.lblAccessibility.Text,
                     sAv, sAvTexts)
            End If
            If Not Me.DevViewData1.DevObj Is Nothing Then Me.DocumentLinkView.parentCode = Me.DevViewData1.DevObj.DevCode
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.DEVICE
            ' Document links are written only when the link view reports changes, and the view is
            ' then reloaded from the store.
            If Me.DocumentLinkView.DocumentDataChanged Then
                Me.DocumentLinkView.DocumentLinkList.SaveDocumentList(
                 Me.DocumentLinkView.GetDeleteDocumentLinkList,
                 Me.DocumentLinkView.GetUpdateDocumentLinkList,
                 Me.DocumentLinkView.GetAddDocumentLinkList,
                 Me.DocumentLinkView.GetFriendlyName,
                 Me.DevViewData1.GetObjectKeyFieldValue,
                 Me.DocumentLinkView.GetBeforeDocumentList, Me.DocumentLinkView.GetAfterDocumentList)
                Me.DocumentLinkView.BxUpdateFromSource()
            End If
            ' A wizard session leaves the signature view untouched.
            If Not _bWizarded Then
                If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
                    Me.SignatureView1.EndEdit()
                    Me.SignatureView1.BxUpdateFromSource()
                End If
            End If
            ' Per-session state is reset only on success. After a failure, the wizard flag,
            ' position and position ID stay as they were.
            _bWizarded = False
            bEndingEdit = False
            Me._position = Nothing
            _sPosID = ""
            Me.chkActiveDev.Enabled = True

        Catch ex As Exception
            ' Only the ending flag is reset before rethrowing. The Finally block restores the
            ' cursor in both paths.
            bEndingEdit = False
            Throw ex
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Overrides Sub BxClear()
        MyBase.BxClear()
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            Me.SignatureView1.BxClear()
        End If
    End Sub

#End Region

    Public Function BxGetDev() As ValleRo.RenleRo.Dev
        Return Me.DevViewData1.DevObj
    End Function

    Public Property ImageList() As ImageList

    Public Sub SetAccessibilityPermission()
        ' Read-only when viewing is allowed but editing is not. When viewing is not allowed the
        ' result is False, and the constructor has already hidden the box in that case.
        Me.txtAccessibility.ReadOnly = DevViewData1.IsAccessibilityViewAllowed() AndAlso Not DevViewData1.IsAccessibilityEditAllowed()
    End Sub

#Region " Add new List Items form "
    ''' <summary>
    ''' Execute adding of new model
    ''' </summary>
    Private Sub cboModel_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboModel.BxAddNewSelected
        ' Opens a modal add-new model dialog. On OK the model list is reloaded and the new model
        ' selected; on any other result the selection is cleared. DiscardUpdate is set before the
        ' dialog opens.
        Dim v As ModelView = New ModelView(ModelView.ViewModes.ADD_NEW)
        Dim frm As frmAddNew = Nothing
        Try
            Me.cboModel.DiscardUpdate = True
            frm = New frmAddNew(v)
            If frm.ShowDialog = DialogResult.OK Then
                Me.cboModel.BxUpdateFromSource()
                Me.cboModel.SelectedItem = v.BxModelObj
            Else
                Me.cboModel.SelectedIndex = -1
            End If
        Catch ex As System.Data.OleDb.OleDbException
            ' This one OLE DB error code is shown as a localized record-locked message. Every
            ' other OLE DB error is rethrown.
            If ex.ErrorCode = -2147217871 Then
                Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("save_failed_caption", "Saving error")
                Dim sText As String = TalbedexLang.LangMan.GetDialogText("RecordLocked", "Record is locked by another user.")
                MessageBox.Show(sText, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Throw ex
            End If
        Catch ex As ApplicationException
            'swallow all errors thrown by calling BxErrorhandler. error is already handled.
        Finally
            ' Both the view and the dialog are disposed on every path, including the rethrow.
            If Not v Is Nothing Then v.Dispose()
            If Not frm Is Nothing Then frm.Dispose()
        End Try
    End Sub

    Private Sub cboModel_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboModel.BxNothingSelected
    End Sub

#End Region

    ''' <summary>
    ''' Filter mode hides the editing-only controls and shows the filter controls. chkCheckedOut is
    ''' bound to DEVICE.STATUS so its state takes part in the query.
    ''' </summary>
    Public Overrides Sub BxSetContainerInCreateFilterMode()
        MyBase.BxSetContainerInCreateFilterMode()
        Me.txtAccessibility.Visible = False
        Me.butAccessibility.Visible = False
        Me.DocumentLinkView.Visible = False
        Me.SignatureView1.Visible = False

        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            Me.chkApproved.Visible = True
            Me.cboSignStatus.Visible = True
        End If

        Me.chkCheckedOut.Visible = True
        Me.chkCheckedOut.BxFieldId = "STATUS"
        Me.chkCheckedOut.BxTableId = "DEVICE"

        Me.BxReCreateLayout()
    End Sub

    ''' <summary>
    ''' Receives each unbound DEVICE field during the refresh and assembles _sCheckedBy from it. It
    ''' returns True for every table and field.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String,
        ByVal value As Object) As Boolean
        If sTable = "DEVICE" And sField = "STATUS" Then
            'Wenn Status = 0 leeren String für _sCheckedBy aus dem Record holen,
            'sonst Constant "Checked Out by " in String schreiben
            If Not value Is Nothing AndAlso CType(value, Integer) <> 0 Then
                _sCheckedBy = TalbedexLang.LangMan.GetuniversalText("checked_out_by", "Checked Out by ")
            Else
                _sCheckedBy = ""
            End If
        ElseIf sTable = "DEVICE" And sField = "STATUSUSER" Then
            If Not value Is Nothing Then _sCheckedBy &= RTrim(value.ToString) & " / "
        ElseIf sTable = "DEVICE" And sField = "STATUSTIME" Then
            If Not value Is Nothing Then
                _statusTime = CType(value, Date)
            End If
        ElseIf sTable = "DEVICE" And sField = "STATUSUTCTIME" Then
            ' Combines the local time saved from STATUSTIME with the UTC value. ShowUTCOffset
            ' decides whether the offset is displayed.
            If Not value Is Nothing Then _sCheckedBy &=
                RTrim(ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(_statusTime, CType(value, Date),
                                                                          Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset))
        End If
        Return True
    End Function

    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        ' The view supplies no unbound values of its own.
        Return Nothing
    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function

    ''' <summary>
    ''' Stops if the user declines. With electronic signatures enabled, the device is deleted only
    ''' when saving the signature for its DevCode succeeds; with signatures disabled, it is deleted
    ''' right away.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If Not Me.ConfirmDelete Then Exit Sub
        Dim bElectronicSignOK As Boolean = False
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            bElectronicSignOK = Talbedex.SaveElectronicSignature(ValleRo.BxConst.QSignatureTargets.DEVCODE, Me.DevViewData1.DevObj.DevCode, 0)
        Else
            bElectronicSignOK = True
        End If
        If bElectronicSignOK Then
            Me.DevViewData1.Delete()
        End If
    End Sub

    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        MyBase.ShowOnlyImportantFields()
        Dim hiddenFields As ArrayList = Me.HiddenFieldServices.GetHiddenFieldsListForTable("DEVICE")
        ' The accessibility controls are shown only when the field is not in the hidden list for
        ' DEVICE and viewing is allowed.
        Dim boolAccessibilityHidden As Boolean = hiddenFields.Contains("ACCESSIBILITY")
        Me.txtAccessibility.Visible = Not boolAccessibilityHidden And Me.DevViewData1.IsAccessibilityViewAllowed
        Me.butAccessibility.Visible = Not boolAccessibilityHidden And Me.DevViewData1.IsAccessibilityViewAllowed
    End Sub

#Region "Implementation of IWizardCtrl"

    Public Function IsComplete() As Boolean Implements IWizardCtrl.IsComplete
        ' Pushes the device ID and accessibility into the wizard's position view before
        ' validating. This lets the position step take the device's accessibility.
        Me.BxViewID = Me.txtDevID.Text
        If Not Me.BxWizardPosView Is Nothing Then
            Me.BxWizardPosView.PositionAccessibility = Me.txtAccessibility.Text
        End If
        Return Me.BxIsDataValid()
    End Function

    Public Sub ActivateViewInWizard() Implements IWizardCtrl.ActivateViewInWizard
        ' Marks the session as a wizard session, which EndEdit and the Position setter check.
        _bWizarded = True
        SetAccessibilityPermission()
    End Sub  'ActivateViewInWizard

    Public Property BxWizardPosView() As PosView

#End Region

#Region " methods for wizard functions "

    Private _sPosID As String = ""

    ''' <summary>
    ''' Besides filling the ID box, the value is remembered so that BxUpdateFromSource in add-new
    ''' mode writes it again. EndEdit and CancelEdit clear it.
    ''' </summary>
    Public Sub SetPosIdCopy(ByVal sPosId As String)
        Me.txtDevID.Text = sPosId
        _sPosID = sPosId
    End Sub  'SetPosIdCopy

#End Region

    Public Function GetDescription() As String Implements ValleRo.IDescriptible.GetDescription
        Return TalbedexLang.LangMan.GetToolTipText("device_description",
                                              "A device object is the physical device containing the function blocks to calibrate or maintain",
                                              TalbedexLang.LangMan.ReturnTextTypes.FORM_TITLE)
    End Function

    Private Sub cboDeviceOwnerGroup_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboDeviceOwnerGroup.SelectedValueChanged
        ' Both Nothing and the combo's NothingItem placeholder count as no group. The person combo
        ' is reloaded after every change of group.
        If Not Me.cboDeviceOwnerGroup.SelectedItem Is Nothing AndAlso Not TypeOf (Me.cboDeviceOwnerGroup.SelectedItem) Is RenmeNia.DtComboBox.NothingItem Then
            Me.DevViewData1.Group = CType(Me.cboDeviceOwnerGroup.SelectedItem, ValleRo.RenleRo.UserGroup)
        Else
            Me.DevViewData1.Group = Nothing
        End If
        Me.cboDeviceOwnerPerson.BxUpdateFromSource()
    End Sub

    Private Sub cboDeviceOwnerGroup_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDeviceOwnerGroup.BxNothingSelected
        ' Skipped while EndEdit runs, so a nothing-selected event raised during saving does not
        ' clear the group.
        If Not bEndingEdit Then
            Me.DevViewData1.Group = Nothing
            Me.cboDeviceOwnerPerson.BxUpdateFromSource()
        End If
    End Sub

    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    Public Overrides Function ToString() As String
        Return TalbedexLang.LangMan.GetFormText("DevView", "Device", TalbedexLang.LangMan.ReturnTextTypes.FORM_TITLE)
    End Function

    ''' <summary>
    ''' Acts only in edit mode, and only when the new state differs from the snapshot. If the device
    ''' has procedures and the procedure right is missing, it warns and reverts; otherwise it asks
    ''' for confirmation and reverts on No. A revert fires this handler again, but the state then
    ''' equals the snapshot, so there is no second prompt.
    ''' </summary>
    Private Sub chkActiveDev_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActiveDev.CheckedChanged
        If Not Me.BxEditActiveFlag Then Exit Sub
        If Not Me.chkActiveDev.Checked = Me._origIsActive Then
            Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("Activation_change", "Activation change")
            Dim sMessage As String
            If Talbedex.Session.DeviceHasProcedures(Me.DevViewData1.DevObj) Then
                If Not Talbedex.Session.ActionAllowed(-2150) Then
                    sMessage = TalbedexLang.LangMan.GetDialogText("PosDev_Activation_change_rights", "Changing this activation will also correspondingly change the activation for all underlying procedures. You do not have edit rights for procedure!")
                    MessageBox.Show(sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.chkActiveDev.Checked = Me._origIsActive
                    Exit Sub
                End If
            End If
            sMessage = TalbedexLang.LangMan.GetDialogText("PosDev_Activation_change_confirm", "Changing this activation will also correspondingly change the activation for all underlying procedures. Do you want to change the activation?")
            Dim drRes As DialogResult = MessageBox.Show(sMessage, sCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If drRes = DialogResult.No Then
                Me.chkActiveDev.Checked = Me._origIsActive
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts from the base criteria. When a query is set, it adds approval and signature-status
    ''' criteria and also writes them onto the query when that query is a position or device query.
    ''' </summary>
    Public Overrides Function BxGetFilterCriterias() As ValleRo.RenleRo.FilterCriteria()
        Dim pool As New ArrayList
        Dim crit As ValleRo.RenleRo.FilterCriteria()
        crit = MyBase.BxGetFilterCriterias
        If crit.Length > 0 Then pool.AddRange(crit)

        ' filter criteria for signature status
        If Not QueryToExecute Is Nothing Then
            ' The indeterminate state means approval is not filtered.
            If Not Me.chkApproved.CheckState = CheckState.Indeterminate Then
                ' The approved checkbox is not in Indeterminated mode
                Dim filterCriteria As New ValleRo.RenleRo.FilterCriteria("DevView", "chkApproved", Me.chkApproved.Checked)
                pool.Add(filterCriteria)
            End If
            If Not Me.cboSignStatus.SelectedItem Is Nothing AndAlso Not TypeOf (Me.cboSignStatus.SelectedItem) Is DtComboBox.NothingItem Then
                Dim filterCriteria As New ValleRo.RenleRo.FilterCriteria("DevView", "cboSignStatus", CType(Me.cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode)
                pool.Add(filterCriteria)
            End If
            If TypeOf (QueryToExecute) Is ElreTix.Position.QueryPosBase Then
                CType(QueryToExecute, ElreTix.Position.QueryPosBase).DEVApproved = Me.chkApproved.CheckState
                If Me.cboSignStatus.SelectedItem Is Nothing _
                    Or TypeOf (Me.cboSignStatus.SelectedItem) Is DtComboBox.NothingItem Then
                    ' Status code 0 stands for no signature-status selection.
                    CType(QueryToExecute, ElreTix.Position.QueryPosBase).DEVStatusCode = 0
                Else
                    CType(QueryToExecute, ElreTix.Position.QueryPosBase).DEVStatusCode = CType(Me.cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
                End If
            ElseIf TypeOf (QueryToExecute) Is ElreTix.Device.QueryDevBase Then
                CType(QueryToExecute, ElreTix.Device.QueryDevBase).DEVApproved = Me.chkApproved.CheckState
                If Me.cboSignStatus.SelectedItem Is Nothing _
                    Or TypeOf (Me.cboSignStatus.SelectedItem) Is DtComboBox.NothingItem Then
                    CType(QueryToExecute, ElreTix.Device.QueryDevBase).DEVStatusCode = 0
                Else
                    CType(QueryToExecute, ElreTix.Device.QueryDevBase).DEVStatusCode = CType(Me.cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
                End If
            End If
        End If


        ' Returns a typed array, which is empty when no criteria were collected.
        Return CType(pool.ToArray(GetType(ValleRo.RenleRo.FilterCriteria)), ValleRo.RenleRo.FilterCriteria())
    End Function

    Public Property QueryToExecute() As ValleRo.RenleRo.QueryBase

    Private frmAccessibilitySelect As QualeRia.AppComp.frmAccessibilitySelect
    Private Sub butAccessibility_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butAccessibility.Click

        ' The form opens editable only when accessibility editing is allowed and the view is in
        ' edit mode.
        frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text,
                        Me.DevViewData1.IsAccessibilityEditAllowed And Me.BxEditActiveFlag)

        With frmAccessibilitySelect
            .StartPosition = FormStartPosition.Manual
            .Width = txtAccessibility.Width
            ' The left edge is placed one text-box width to the left of the button, before the
            ' button's width is added. Example: with a 200 px text box and the button at screen
            ' (500, 300) with height 20, the form goes to (300, 320) and is 200 plus the button
            ' width wide.
            .Location = New Point(Me.PointToScreen(butAccessibility.Location).X _
                                                                      - .Size.Width,
                                  Me.PointToScreen(butAccessibility.Location).Y _
                                                                      + butAccessibility.Size.Height)
            .Width += butAccessibility.Width
            .Opacity = 0.4
            ' Shown without blocking, so closing is left to the Deactivate handler attached after
            ' Show.
            .Show()
            AddHandler frmAccessibilitySelect.Deactivate, AddressOf Me.DeactivateAccessibilityEventHandler
        End With
    End Sub

    Public Sub DeactivateAccessibilityEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When the popup loses focus, the selection is copied into the text box only if the form
        ' reports ok. The form is closed and disposed in both branches.
        If frmAccessibilitySelect.ok Then
            Me.txtAccessibility.Text = frmAccessibilitySelect.AccessibilityList
            frmAccessibilitySelect.Close()
            frmAccessibilitySelect.Dispose()
        Else
            frmAccessibilitySelect.Close()
            frmAccessibilitySelect.Dispose()
        End If
    End Sub

    Private Sub lblAccessibility_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAccessibility.VisibleChanged
        ' The button is shown or hidden together with the accessibility label.
        Me.butAccessibility.Visible = Me.lblAccessibility.Visible
    End Sub

    Private Sub txtAccessibility_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccessibility.SizeChanged
        ' Keeps the button 3 pixels to the right of the text box whenever the box is resized.
        Me.butAccessibility.Left = Me.txtAccessibility.Left + Me.txtAccessibility.Width + 3
    End Sub

    Public Function ShouldContainerAutoscroll() As Boolean Implements IWizardCtrl.ShouldContainerAutoscroll
        Return True
    End Function

End Class

End Namespace
