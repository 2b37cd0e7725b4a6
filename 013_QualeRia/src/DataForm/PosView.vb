' Edits a single position record through the bound data component PosViewData1: it loads and saves
' the record, shows the plant as a path, handles the accessibility list, document links and
' electronic signatures, and asks for confirmation before deleting the position, optionally with
' its installed devices. CreateNew and BeginEdit record the original active state, permissions and
' position id. EndEdit later compares against these to flag procedure activation, rename pending
' work orders, collect device signatures and save the accessibility change. BxHandleUnboundData
' and BxRequestUnboundValue convert between the stored PLANTCODE and the plant path shown in
' txtPlant. The same view also serves as a filter panel, where it adds approval and sign-status
' criteria, and as a wizard page that passes the position id and accessibility on to a following
' device view.
#Region "Imports"

Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.BxConst
Imports RenmeNia
Imports TalbedexLang
Imports TalbedexLang.LangMan.ReturnTextTypes
Imports QualeRia.AppComp
Imports JalriZo
Imports ElreTix
Imports AlmeTor
Imports BrideLia
Imports BrideLia.DataAware
Imports PriroVio
#End Region

Namespace DataForm
Partial Public Class PosView
    Implements IDeletable, IDescriptible, PriroVio.IWizardCtrl

    ''' <summary>
    ''' Plant node the position belongs to. It is set by the constructor, the Plant property and the
    ''' plant picker, and is resolved again from txtPlant's text in BxRequestUnboundValue and
    ''' txtPlant_TextChanged.
    ''' </summary>
    Private _plantItem As PlantItem
    ''' <summary>
    ''' Active checkbox state taken at CreateNew or BeginEdit; chkActivePos_CheckedChanged reverts
    ''' to it and EndEdit compares against it.
    ''' </summary>
    Private _origIsActive As Boolean
    ''' <summary>
    ''' Set by ActivateViewInWizard and cleared at the end of a successful EndEdit.
    ''' </summary>
    Private _bWizarded As Boolean
    ''' <summary>
    ''' Caption text without the checked-out suffix, so BxUpdateFromSource can rebuild the caption
    ''' on every refresh without the suffixes piling up.
    ''' </summary>
    Private _sBxCaption As String
    ''' <summary>
    ''' Checked-out text built in pieces by BxHandleUnboundData, e.g. STATUS 1 gives "Checked Out by
    ''' ", then STATUSUSER "USER1" adds "USER1 / ", then STATUSUTCTIME adds the formatted time.
    ''' </summary>
    Private _sCheckedBy As String
    ''' <summary>
    ''' Holds STATUSTIME until STATUSUTCTIME arrives, because the formatted time needs both;
    ''' STATUSTIME must therefore be handled first for the shown time to match the record.
    ''' </summary>
    Private _statusTime As DateTime
    ''' <summary>
    ''' Position id text at BeginEdit, compared in EndEdit to decide whether pending work orders are
    ''' renamed; starts as an empty string.
    ''' </summary>
    Private _orgPosId As String = ""

    ''' <summary>
    ''' Runs the default constructor first so controls and list sources are set up, then keeps the
    ''' plant so a new position's PLANTCODE handling can show its path and inherit its
    ''' accessibility.
    ''' </summary>
    Public Sub New(ByVal plantItem As PlantItem)
        Me.New()
        _plantItem = plantItem
    End Sub

    ''' <summary>
    ''' Sets the data component's session and list sources before anything reads the combo lists,
    ''' then applies visibility from session settings and rights.
    ''' </summary>
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        '18.08 fix for mantis 4948
        PosViewData1.Session = Talbedex.Session

        ' The three recommended-model combos share ModelManufList, so NewModel reloads all three
        ' after a model is added.
        cboProMed.BxListSource = PosViewData1.ProcessMediumList
        cboProConn.BxListSource = PosViewData1.ProcessConnectionList
        cboRecMod1.BxListSource = PosViewData1.ModelManufList
        cboRecMod2.BxListSource = PosViewData1.ModelManufList
        cboRecMod3.BxListSource = PosViewData1.ModelManufList
        cboPositionOwnerGroup.BxListSource = PosViewData1.PersonGroupList
        cboPositionOwnerPerson.BxListSource = PosViewData1.PersonList

        ' Marks this view's signatures as position signatures; Delete and EndEdit use POSCODE and
        ' DEVCODE targets explicitly.
        Me.BxElectronicSignatureTarget = QSignatureTargets.POSCODE

        SignStatusList.Session = Talbedex.Session
        ' The signature view only appears when electronic signatures are switched on in the audit
        ' trail settings; every later signature call in this class checks the same setting.
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            SignatureView1.ApproveType = ApproveTypes.ACTIVATION
            SignatureView1.Visible = True
        Else
            SignatureView1.Visible = False
        End If
        ' Signing is allowed with either the position approve right or the signature view right.
        SignatureView1.SignButtonEnabled = (Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.POSITION_APPROVE) _
                                            Or Talbedex.Session.ActionAllowed(ValleRo.ActionLimitTypes.QMSVIEWSIGNATURE))
        Me.DocumentLinkView.Visible = Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LINK_VIEW)
        '26.11 changes for fref 3330
        txtAccessibility.Visible = PosViewData1.IsAccessibilityViewAllowed()
        ' The accessibility button follows the text box, which is visible only when the data
        ' component allows viewing accessibility.
        butAccessibility.Visible = txtAccessibility.Visible
        '01.04 changes for fref 3095
        chkApproved.Visible = False
        cboSignStatus.Visible = False
        chkCheckedOut.Visible = False
        chkCheckedOut.BxFieldId = ""
        chkCheckedOut.BxTableId = ""


        _sBxCaption = LangMan.GetFormText("PosView", "Position")
        ' Layout is rebuilt after the visibility changes above so hidden controls leave no gaps.
        Me.BxReCreateLayout()
    End Sub

#Region "Update, Add, Cancel, Save, Clear"

    ''' <summary>
    ''' Refreshes the view from the record, then sets the signature view and the caption.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()

        ' Cleared before the base refresh so that the STATUS fields handled in BxHandleUnboundData
        ' build the checked-out text from empty.
        _sCheckedBy = ""

        If Not (PosViewData1.PosObj Is Nothing) Then
            ' The document link view's parent is set before the base refresh so that it refers to
            ' the loaded position.
            Me.DocumentLinkView.parentCode = PosViewData1.PosObj.PosCode
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.POSITION
        End If

        MyBase.BxUpdateFromSource()

        '26.11 changes for fref 3330
        If Not BxAddNewFlag Then txtAccessibility.Text = PosViewData1.PositionAccessibility()

        If Not (PosViewData1.PosObj Is Nothing) Then
            ' The signature view is loaded for the position's code, and only while electronic
            ' signatures are enabled.
            If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
                SignatureView1.dbCode = PosViewData1.PosObj.PosCode
                SignatureView1.BxUpdateFromSource()
            End If
        End If

        '04.04 changes for fref 3095
        If Trim(_sCheckedBy).Length > 0 Then
            ' Gives e.g. "Position [Checked Out by USER1 / <time>]"; with no checkout the plain
            ' caption is restored.
            Me.BxCaption = _sBxCaption & " [" & _sCheckedBy & "]"
        Else
            Me.BxCaption = _sBxCaption
        End If


    End Sub

    ''' <summary>
    ''' Prepares an empty position: accessibility text is cleared before the base call so no
    ''' previous value is carried over. The original active state is recorded and procedure
    ''' activation is reset to not pending.
    ''' </summary>
    Public Overrides Sub CreateNew()
        txtAccessibility.Text = ""

        MyBase.CreateNew()

        Me.SetPlantEdition()
        Me.SetAccessibilityPermission()
        _origIsActive = chkActivePos.Checked
        PosViewData1.UpdateProcedureActivation(False)

        ' Parent code 0 stands for a position not yet saved; EndEdit sets the real code after the
        ' save.
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.BxUpdateFromSource()

        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            ' The signature view is likewise pointed at code 0 and put into edit mode for the new
            ' record.
            SignatureView1.dbCode = 0
            SignatureView1.BxUpdateFromSource()
            SignatureView1.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Base edit mode comes first, so the recorded active state and position id are the values
    ''' shown when editing starts.
    ''' </summary>
    Public Overrides Sub BeginEdit()

        MyBase.BeginEdit()

        _origIsActive = chkActivePos.Checked
        ' Resets any activation update flag from an earlier edit; EndEdit sets it again only if
        ' the state changed.
        PosViewData1.UpdateProcedureActivation(False)

        Me.SetPlantEdition()
        Me.SetAccessibilityPermission()

        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            SignatureView1.BeginEdit()
        End If

        ' Only BeginEdit records this; CreateNew leaves the previous value in place.
        _orgPosId = txtPosId.Text
    End Sub

    ''' <summary>
    ''' The three model combos are reloaded from their list source before the base cancel restores
    ''' the bound values.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        cboRecMod1.BxUpdateFromSource()
        cboRecMod2.BxUpdateFromSource()
        cboRecMod3.BxUpdateFromSource()
        MyBase.CancelEdit()

        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            SignatureView1.CancelEdit()
        End If

    End Sub

    ''' <summary>
    ''' True while EndEdit runs so cboPositionOwnerGroup_BxNothingSelected does not clear the owner
    ''' group in the middle of the save; it is reset on success and on error.
    ''' </summary>
    Dim bEndingEdit As Boolean = False

    ''' <summary>
    ''' Saves the edit in a fixed order: it collects device signatures before the base save, saves
    ''' them after it, then renames work orders, saves accessibility and document links, and finally
    ''' ends the signature view.
    ''' </summary>
    Public Overrides Sub EndEdit()
        bEndingEdit = True
        Try
            Dim bIsNew As Boolean
            bIsNew = Not Me.BxAddNewFlag

            ' The view id is taken from the id text box before saving.
            Me.BxViewID = txtPosId.Text
            ' Procedure activation is flagged for update only when the active state differs from
            ' the value captured in BeginEdit or CreateNew.
            If Not chkActivePos.Checked = _origIsActive Then PosViewData1.UpdateProcedureActivation(True)

            '26.11 changes for fref 3330
            Dim strAccessibility As String = PosViewData1.PositionAccessibility()
            ' The selector form is built only to turn the accessibility text into a list of codes
            ' and its own list text; it is never shown and is disposed straight away.
            ' strAccessibility is the stored value from the data component.
            frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, False)
            Dim lstAccessibility_Code As ArrayList = frmAccessibilitySelect.AccessibilityCodeList
            Dim strAccessibility_New As String = frmAccessibilitySelect.AccessibilityList
            frmAccessibilitySelect.Dispose()

            Dim lstDev As ArrayList = Nothing
            Dim alSignatures As New ArrayList

            '29.01 changes for fref 3311
            If Not strAccessibility.Equals(strAccessibility_New) And Not BxAddNewFlag Then
                ' On an existing position whose accessibility changed, a signature is verified for
                ' each device needing one. Signatures are collected only when a signature embedder
                ' is present.
                lstDev = PosViewData1.GetDeviceCodesToSign()

                If lstDev.Count > 0 Then
                    For Each dev As Integer In lstDev
                        If Not Me.BxElectronicSignatureClientEmbedder Is Nothing Then
                            alSignatures.Add(Me.BxElectronicSignatureClientEmbedder.VerifySignature(ApproveTypes.ACTIVATION, QSignatureTargets.DEVCODE, PosViewData1.GetDeviceID(dev)))
                        End If
                    Next
                End If
            End If

            ' The cursor set here is restored to the default in Finally, whether the save succeeds
            ' or fails.
            Me.Cursor = Cursors.WaitCursor
            MyBase.EndEdit()

            ' Signatures are saved only after the base save. Each is paired with the device code
            ' at the same position in lstDev, e.g. the second signature goes with lstDev(1).
            If alSignatures.Count > 0 Then
                Dim ctrlIndex As Integer = 0
                For Each sig As ValleRo.RenleRo.Signature In alSignatures
                    Me.BxElectronicSignatureClientEmbedder.SaveSignatureData(sig, New Dev("", CInt(lstDev(ctrlIndex))), Nothing)
                    ctrlIndex += 1
                Next
            End If

            '05.02 changes for fref 3359
            If Not (_orgPosId = txtPosId.Text) Then
                ' Runs when the id text differs from the one captured in BeginEdit, using the old
                ' and new ids.
                PosViewData1.RenamePositionPendingWorkOrder(_orgPosId, txtPosId.Text)
            End If

            ' Accessibility is saved only when the normalized new list differs from the stored
            ' one, passing the code list, the old and new texts and the label text.
            If Not strAccessibility.Equals(strAccessibility_New) Then PosViewData1.SavePositionAccessibility(lstAccessibility_Code, bIsNew, lblAccessibility.Text, strAccessibility, strAccessibility_New)
            ' A new position has a code only after the base save, so the document link parent is
            ' refreshed here.
            If Not (PosViewData1.PosObj Is Nothing) Then
                Me.DocumentLinkView.parentCode = PosViewData1.PosObj.PosCode
            End If
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.POSITION

            ' Document links are written only when the link view reports changes, then reloaded.
            If Me.DocumentLinkView.DocumentDataChanged Then
                Me.DocumentLinkView.DocumentLinkList.SaveDocumentList(Me.DocumentLinkView.GetDeleteDocumentLinkList, Me.DocumentLinkView.GetUpdateDocumentLinkList, Me.DocumentLinkView.GetAddDocumentLinkList, Me.DocumentLinkView.GetFriendlyName, PosViewData1.GetObjectKeyFieldValue, Me.DocumentLinkView.GetBeforeDocumentList, Me.DocumentLinkView.GetAfterDocumentList)
                Me.DocumentLinkView.BxUpdateFromSource()
            End If

            ' In wizard mode the signature view is not ended or refreshed.
            If Not Me._bWizarded Then
                If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
                    SignatureView1.EndEdit()
                    SignatureView1.BxUpdateFromSource()
                End If
            End If
            _bWizarded = False
            bEndingEdit = False
        Catch ex As Exception
            ' The flag is cleared before rethrowing so later group-combo events are handled
            ' normally again.
            bEndingEdit = False
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Example: view allowed and edit denied gives read-only; with view denied ReadOnly stays
    ''' False, but the constructor has already hidden the box.
    ''' </summary>
    Public Sub SetAccessibilityPermission()
        txtAccessibility.ReadOnly = PosViewData1.IsAccessibilityViewAllowed AndAlso Not PosViewData1.IsAccessibilityEditAllowed()
    End Sub

    Public Sub SetPlantEdition()
        ' The plant path can be typed only with the plant edit right.
        txtPlant.ReadOnly = Not PosViewData1.IsPlantEditAllowed
    End Sub

    ''' <summary>
    ''' The signature view is cleared together with the bound fields when signatures are enabled.
    ''' </summary>
    Public Overrides Sub BxClear()
        MyBase.BxClear()

        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            SignatureView1.BxClear()
        End If
    End Sub
#End Region

#Region " Public methods "
    ''' <summary>
    ''' Returns the position object currently held by the data component.
    ''' </summary>
    Public Function BxGetPos() As ValleRo.RenleRo.Pos
        Return PosViewData1.PosObj
    End Function

    Public Sub RollBackAdd()
        ' Rolls back the add of the position currently held by the data component.
        PosViewData1.RollBackAdd(PosViewData1.PosObj)
    End Sub

    ''' <summary>
    ''' After loading a record, the plant is read back from the data component so the plant picker
    ''' opens on the stored node.
    ''' </summary>
    Public Overloads Overrides Sub BxSetObjAndGetData(ByVal renleRo As ValleRo.RenleRo.Base)
        MyBase.BxSetObjAndGetData(renleRo)
        _plantItem = PosViewData1.GetPlantItem
    End Sub

#End Region

    ''' <summary>
    ''' Image list passed to the plant and accessibility selector forms.
    ''' </summary>
    Dim _ImageList As ImageList
    Public Property ImageList() As ImageList
        Get
            Return _ImageList
        End Get
        Set(value As ImageList)
            _ImageList = value
        End Set
    End Property

    Public Property PositionName() As String
        Get
            Return txtName.Text
        End Get
        Set(ByVal Value As String)
            txtName.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter expects a non-null item, since it reads DbCode to fill in the plant path.
    ''' </summary>
    Public Property Plant() As ValleRo.RenleRo.PlantItem
        Get
            Return _plantItem
        End Get
        Set(ByVal Value As ValleRo.RenleRo.PlantItem)
            _plantItem = Value
            txtPlant.Text = PosViewData1.GetPlantPath(_plantItem.DbCode)
        End Set
    End Property

    Public Property PositionAccessibility() As String
        Get
            Return txtAccessibility.Text
        End Get
        Set(ByVal Value As String)
            txtAccessibility.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaced by a new instance on each plant button click; DeactivateEventHandler reads
    ''' whichever instance is current.
    ''' </summary>
    Dim frmPlantSelect As New AppComp.frmPlantSelect(_ImageList, _plantItem, BxEditActiveFlag)

    ''' <summary>
    ''' Opens the plant picker as a non-modal popup under the button, and the choice is taken back
    ''' when the popup loses focus. Width W = txtPlant.Width and X = button X - W, then the width
    ''' grows by the button width, so the popup spans from W left of the button to the button's
    ''' right edge.
    ''' </summary>
    Private Sub butPlant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlant.Click
        ' With no plant known but a position loaded, the plant is read from the database so the
        ' picker starts on it.
        If _plantItem Is Nothing AndAlso Not PosViewData1.PosObj Is Nothing Then
            ' If there is a pos under cfg-edit check DB
            _plantItem = PosViewData1.GetPlantItem
        End If
        Me.Cursor = Cursors.WaitCursor
        frmPlantSelect = New AppComp.frmPlantSelect(_ImageList, _plantItem, BxEditActiveFlag)
        Me.Cursor = Cursors.Default
        With frmPlantSelect
            .StartPosition = System.Windows.Forms.FormStartPosition.Manual
            .Width = txtPlant.Width
            .Location = New Point(Me.PointToScreen(butPlant.Location).X - .Size.Width, Me.PointToScreen(butPlant.Location).Y + butPlant.Size.Height)
            .Width += butPlant.Width
            .Opacity = 0.4 'When .40 it's about 60% transparent
            .Show()
        End With
        ' A Deactivate handler is attached to each new picker instance.
        AddHandler frmPlantSelect.Deactivate, AddressOf DeactivateEventHandler
    End Sub
    Public Sub DeactivateEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only a confirmed pick changes the plant; a confirmed empty pick clears the path text.
        If frmPlantSelect.ok = True Then
            _plantItem = frmPlantSelect.BxSelectedPlantItem
            If Not (_plantItem Is Nothing) Then
                txtPlant.Text = PosViewData1.GetPlantPath(_plantItem.DbCode)
            Else
                txtPlant.Text = ""
            End If
            frmPlantSelect.Close()
            frmPlantSelect.Dispose()
        Else
            frmPlantSelect.Dispose()
        End If
    End Sub

#Region "Filter functionality"

    ''' <summary>
    ''' Switches the view into filter mode: plant, accessibility, document links and signature are
    ''' hidden. Approval filters are shown only with signatures enabled, and chkCheckedOut is bound
    ''' to POSITION.STATUS so it can filter on checkout.
    ''' </summary>
    Public Overrides Sub BxSetContainerInCreateFilterMode()
        MyBase.BxSetContainerInCreateFilterMode()

        txtPlant.Visible = False
        butPlant.Visible = False
        txtAccessibility.Visible = False
        butAccessibility.Visible = False
        Me.DocumentLinkView.Visible = False
        Me.SignatureView1.Visible = False

        '01.04 changes for fref 3095
        If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
            chkApproved.Visible = True
            cboSignStatus.Visible = True
        End If

        chkCheckedOut.Visible = True
        chkCheckedOut.BxFieldId = "STATUS"
        chkCheckedOut.BxTableId = "POSITION"

        Me.BxReCreateLayout()
    End Sub

#End Region

#Region "IUnboundControls implementation"

    ''' <summary>
    ''' Fills controls for fields that are not bound directly. In add-new mode PLANTCODE ignores the
    ''' incoming value and uses _plantItem, also inheriting its accessibility. Otherwise the path
    ''' comes from the stored code. Returns True for every field.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean

        If sTable = "POSITION" And sField = "PLANTCODE" Then
            If BxAddNewFlag Then
                If Not _plantItem Is Nothing Then
                    txtPlant.Text = PosViewData1.GetPlantPath(_plantItem.DbCode)
                    '26.11 changes for fref 3330
                    txtAccessibility.Text = PosViewData1.InheritPlantAccessibility(_plantItem.DbCode)
                Else
                    txtPlant.Text = ""
                End If
            Else
                txtPlant.Text = PosViewData1.GetPlantPath(CInt(value))
            End If
        ElseIf sTable = "POSITION" And sField = "STATUS" Then
            ' A non-zero status means checked out and starts the checked-out text; zero or Nothing
            ' clears it.
            If Not value Is Nothing AndAlso CType(value, Integer) <> 0 Then
                _sCheckedBy = LangMan.GetuniversalText("checked_out_by", "Checked Out by ")
            Else
                _sCheckedBy = ""
            End If
        ElseIf sTable = "POSITION" And sField = "STATUSUSER" Then
            ' The user name is appended with " / " as separator before the time.
            If Not value Is Nothing Then _sCheckedBy &= RTrim(value.ToString) & " / "
        ElseIf sTable = "POSITION" And sField = "STATUSTIME" Then
            If Not value Is Nothing Then _statusTime = CDate(value)
        ElseIf sTable = "POSITION" And sField = "STATUSUTCTIME" Then
            ' Appends the status time shown with or without the UTC offset, according to the
            ' general settings.
            If Not value Is Nothing Then _sCheckedBy &= RTrim(DateTimeHandler.ShowDateTimeWithUTCOffset(_statusTime, CDate(value), Talbedex.Session.AppSettings.GeneralSettings.ShowUTCOffset))
        End If

        Return True
    End Function

    ''' <summary>
    ''' Supplies PLANTCODE when saving by turning the path text back into a plant code. An empty
    ''' text clears the plant, writes DBNull and returns Nothing. A path that does not resolve moves
    ''' txtPlant to HELPER_FIELD_NAME and throws an invalid-data error for that field. Other fields
    ''' return Nothing.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object

        If sTable = "POSITION" And sField = "PLANTCODE" Then
            If txtPlant.Text.Length > 0 Then
                _plantItem = PosViewData1.GetPlantItem(txtPlant.Text)
                If Not _plantItem Is Nothing Then
                    Return _plantItem.DbCode
                Else
                    sField = "HELPER_FIELD_NAME"
                    txtPlant.BxFieldId = sField
                    Throw New ValleRo.BxInvalidDataException(sTable, sField, LangMan.GetDialogText("IncorrectPlantPath", "Incorrect Plant Path! Check that the Plant Path Separator Character is not included in the Plant Node Names."))
                End If
            Else
                _plantItem = Nothing
                Me.BxSetUnboundData("POSITION", "PLANTCODE", DBNull.Value)
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' The readable value of PLANTCODE is the path shown in txtPlant.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        If sTable = "POSITION" And sField = "PLANTCODE" Then
            Return txtPlant.Text
        Else
            Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
        End If
    End Function

    ''' <summary>
    ''' Turns the previous stored plant code into its path; a Nothing value goes to the base.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If sTable = "POSITION" And sField = "PLANTCODE" And Not val Is Nothing Then
            Return PosViewData1.GetPlantPath(CType(val, Integer))
        Else
            Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
        End If
    End Function

    Public Overrides Sub BxEnterUIEditMode(ByVal uIEditHandler As RenmeNia.IUIEditHandler)
        MyBase.BxEnterUIEditMode(uIEditHandler)
        ' The plant picker button is disabled while the UI is in UI edit mode.
        Me.butPlant.Enabled = False
    End Sub

#End Region

#Region "IDeletable impementation"

    ''' <summary>
    ''' Deletes the position after confirmation. Yes asks a second question only if devices are
    ''' installed, and OK deletes devices without asking. Any other result does nothing. Then it
    ''' checks the device delete right and collects the position signature and, when devices go too,
    ''' each device signature before deleting.
    ''' </summary>
    Public Sub Delete() Implements IDeletable.Delete

        Dim delDevices As Boolean = False

        'I've created a new message constant to be cabable to translate for all languages
        Dim sChk, sMsg As String
        sChk = LangMan.GetuniversalText("delete_confirmation", "Delete Confirmation")
        sMsg = LangMan.GetDialogText("position_delete_confirmation", "Are you sure you want to delete position %1? If you also want to delete all devices installed in this position, select Yes To All.", Me.BxDataSource.RenleRo.ToString)
        Dim bxMsgBox As New CalteRix.BxMessageBox(sChk, sMsg)
        Dim retDialog As DialogResult = bxMsgBox.ShowDialog(Me)
        If retDialog = Windows.Forms.DialogResult.Yes Or retDialog = Windows.Forms.DialogResult.OK Then

            Dim lstDev As ArrayList = Nothing
            ' The device list is fetched for both the device check and the per-device signatures.
            lstDev = PosViewData1.GetDeviceCodesToSign()
            If retDialog = Windows.Forms.DialogResult.Yes AndAlso lstDev.Count > 0 Then
                sChk = LangMan.GetuniversalText("delete_confirmation", "Delete Confirmation")
                sMsg = LangMan.GetDialogText("Installed_device_delete_confirmation", "Installed device found for this position. Do you want to delete all devices installed to this position?")
                If MessageBox.Show(Me, sMsg, sChk, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then delDevices = True

            ElseIf retDialog = Windows.Forms.DialogResult.OK Then
                delDevices = True
            End If
            ' Without the device delete right nothing is deleted, not even the position.
            If delDevices AndAlso Not Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.DEVICE_DELETE) Then
                sChk = LangMan.GetuniversalText("delete_item", "Delete item")
                sMsg = LangMan.GetDialogText("device_deletion_denied", "You are not allowed to delete devices. Operation Canceled.")
                MessageBox.Show(sMsg, sChk, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim bSave As Boolean = False
            If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature Then
                ' The position signature comes first; without signatures enabled the delete goes
                ' ahead directly.
                bSave = Talbedex.SaveElectronicSignature(QSignatureTargets.POSCODE, PosViewData1.PosObj.PosCode, 0)
            Else
                bSave = True
            End If

            If bSave Then
                If Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature AndAlso delDevices Then
                    'get the device codes which need a signature due to device delete
                    For Each dev As Integer In lstDev
                        ' Every device must be signed: once one signature fails, no more are
                        ' asked for and the delete does not run.
                        bSave = bSave AndAlso Talbedex.SaveElectronicSignature(QSignatureTargets.DEVCODE, dev, 0)
                    Next
                End If

                If bSave Then
                    ' The device flag is set on the data component before Delete runs.
                    PosViewData1.DeleteDevice = delDevices
                    PosViewData1.Delete()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accessibility controls are shown only when ACCESSIBILITY is not hidden for POSITION and
    ''' viewing is allowed; both must hold.
    ''' </summary>
    Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
        MyBase.ShowOnlyImportantFields()

        Dim bAccessibilityHidden As Boolean
        Dim alHiddenFields As ArrayList = Me.HiddenFieldServices.GetHiddenFieldsListForTable("POSITION")
        bAccessibilityHidden = alHiddenFields.Contains("ACCESSIBILITY")

        Me.txtAccessibility.Visible = Not bAccessibilityHidden And PosViewData1.IsAccessibilityViewAllowed()
        Me.butAccessibility.Visible = Not bAccessibilityHidden And PosViewData1.IsAccessibilityViewAllowed()
    End Sub

#End Region


#Region "IWizardCtrl implemetation"

    ''' <summary>
    ''' Validates the page before the wizard moves on. When valid, the position id is copied to the
    ''' following device view if CopyPosID is set, and the accessibility text is always passed on
    ''' when that view exists.
    ''' </summary>
    Public Function IsComplete() As Boolean Implements PriroVio.IWizardCtrl.IsComplete
        Me.BxViewID = txtPosId.Text
        If Me.BxIsDataValid() Then
            If PosViewData1.CopyPosID AndAlso Not (Me.BxWizardDevView Is Nothing) Then
                BxWizardDevView.SetPosIdCopy(txtPosId.Text)
            End If

            '29.11 changes for fref 3335
            If Not (Me.BxWizardDevView Is Nothing) Then
                BxWizardDevView.DeviceAccessibility = txtAccessibility.Text
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
        ' Makes the next EndEdit skip the signature view.
        _bWizarded = True
        ' Applies the plant and accessibility permissions as BeginEdit does.
        SetPlantEdition()
        SetAccessibilityPermission()
    End Sub

#End Region

#Region " Variables holding information between two View of the same type "

    ''' <summary>
    ''' Device view of the following wizard page; IsComplete pushes the position id and
    ''' accessibility into it.
    ''' </summary>
    Dim _BxWizardDevView As DevView
    Public Property BxWizardDevView() As DevView
        Get
            Return _BxWizardDevView
        End Get
        Set(ByVal Value As DevView)
            _BxWizardDevView = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns the localized tooltip text describing a position.
    ''' </summary>
    Public Function GetDescription() As String Implements IDescriptible.GetDescription

        Return LangMan.GetToolTipText("position_description", "A position is the installation point for a device")

    End Function

    ''' <summary>
    ''' Returns the same localized form text that is used as the caption base.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("PosView", "Position")
    End Function

    ''' <summary>
    ''' Gives readable labels for the three recommended-model code fields and PLANTCODE; all other
    ''' fields use the base labels.
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        If sField = "PRIMMODELCODE" Then
            Return LangMan.GetuniversalText("First_Recom_Model", "First Recommended Model")
        ElseIf sField = "SECNDMODELCODE" Then
            Return LangMan.GetuniversalText("Second_Recom_Model", "Second Recommended Model")
        ElseIf sField = "TERTMODELCODE" Then
            Return LangMan.GetuniversalText("Third_Recom_Model", "Third Recommended Model")
        ElseIf sField = "PLANTCODE" Then
            Return LangMan.GetuniversalText("Plant", "Plant")
        Else
            Return MyBase.GetFriendlyNameByField(sTable, sField)
        End If
    End Function

#Region "POSOWNER"

    Private Sub cboPositionOwnerGroup_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPositionOwnerGroup.SelectedValueChanged
        ' The "nothing" list item counts as no selection, like a null item.
        If Not cboPositionOwnerGroup.SelectedItem Is Nothing AndAlso Not TypeOf cboPositionOwnerGroup.SelectedItem Is RenmeNia.DtComboBox.NothingItem Then
            Me.PosViewData1.Group = CType(cboPositionOwnerGroup.SelectedItem, UserGroup)
        Else
            Me.PosViewData1.Group = Nothing
        End If
        ' The person combo is reloaded so its list follows the chosen group.
        cboPositionOwnerPerson.BxUpdateFromSource()
    End Sub

    ''' <summary>
    ''' Clears the owner group when the combo reports no selection and reloads the person list.
    ''' </summary>
    Private Sub cboPositionOwnerGroup_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPositionOwnerGroup.BxNothingSelected
        ' Skipped while EndEdit runs.
        If Not bEndingEdit Then
            Me.PosViewData1.Group = Nothing
            cboPositionOwnerPerson.BxUpdateFromSource()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Acts only during edit and when the state differs from the original one. If the position has
    ''' procedures, a user without procedure edit rights is reverted at once, and otherwise a No
    ''' answer reverts. Reverting raises this event again, but the state then equals _origIsActive,
    ''' so no second prompt appears.
    ''' </summary>
    Private Sub chkActivePos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivePos.CheckedChanged
        If BxEditActiveFlag AndAlso Not chkActivePos.Checked = _origIsActive Then
            Dim sChk As String = LangMan.GetuniversalText("Activation_change", "Activation change")
            Dim sMsg As String
            If Talbedex.Session.PositionHasProcedures(PosViewData1.PosObj) Then
                If Not Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.CALIBRATION_PROCEDURE_EDIT) Then
                    sMsg = LangMan.GetDialogText("PosDev_Activation_change_rights", "Changing this activation will also correspondingly change the activation for all underlying procedures. You do not have edit rights for procedure!")
                    MessageBox.Show(sMsg, sChk, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    chkActivePos.Checked = _origIsActive
                    Exit Sub
                End If
                sMsg = LangMan.GetDialogText("PosDev_Activation_change_confirm", "Changing this activation will also correspondingly change the activation for all underlying procedures. Do you want to change the activation?")
                If MessageBox.Show(sMsg, sChk, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then chkActivePos.Checked = _origIsActive
            End If
        End If
    End Sub

#Region "Recommended models, add new"

    ''' <summary>
    ''' Each recommended-model combo's add-new entry goes through NewModel with its own combo.
    ''' </summary>
    Private Sub cboRecMod1_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRecMod1.BxAddNewSelected
        NewModel(cboRecMod1)
    End Sub

    Private Sub cboRecMod2_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRecMod2.BxAddNewSelected
        NewModel(cboRecMod2)
    End Sub

    Private Sub cboRecMod3_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRecMod3.BxAddNewSelected
        NewModel(cboRecMod3)
    End Sub

    ''' <summary>
    ''' Shows a modal add-new model form. On OK, all three combos are reloaded with their selections
    ''' kept and the new model is selected in the calling combo. Cancel or an ApplicationException
    ''' clears the calling combo. The model view and the form are disposed in every case.
    ''' </summary>
    Private Sub NewModel(ByVal cboModel As DtComboBox)

        Dim mod_view As New ModelView(ModelView.ViewModes.ADD_NEW)
        Dim frm As frmAddNew = Nothing

        Try
            frm = New frmAddNew(mod_view)

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' All three are reloaded because they share one model list, so the new model
                ' appears in each.
                cboRecMod1.DiscardUpdate = True
                cboRecMod2.DiscardUpdate = True
                cboRecMod3.DiscardUpdate = True
                Dim presObj As Object

                presObj = cboRecMod1.SelectedItem
                cboRecMod1.BxUpdateFromSource()
                cboRecMod1.SelectedItem = presObj

                presObj = cboRecMod2.SelectedItem
                cboRecMod2.BxUpdateFromSource()
                cboRecMod2.SelectedItem = presObj

                presObj = cboRecMod3.SelectedItem
                cboRecMod3.BxUpdateFromSource()
                cboRecMod3.SelectedItem = presObj

                cboModel.SelectedItem = mod_view.BxModelObj
            Else
                cboModel.SelectedItem = Nothing
            End If
        Catch ex As ApplicationException
            cboModel.SelectedItem = Nothing
        Finally
            If Not (mod_view Is Nothing) Then mod_view.Dispose()
            If Not (frm Is Nothing) Then frm.Dispose()
        End Try
    End Sub

#End Region

#Region " Advanced Filter "

    ''' <summary>
    ''' Builds the filter criteria: base criteria, plus approval when the checkbox is not
    ''' indeterminate, plus sign status when a real item is chosen. The same values are also written
    ''' into the query object when it is a position or device query.
    ''' </summary>
    Public Overrides Function BxGetFilterCriterias() As FilterCriteria()
        Dim fltrArr As New ArrayList
        Dim tmpFltrArr() As FilterCriteria = MyBase.BxGetFilterCriterias
        If tmpFltrArr.Length > 0 Then fltrArr.AddRange(tmpFltrArr)
        Dim crit As FilterCriteria
        If chkApproved.CheckState <> CheckState.Indeterminate Then
            crit = New FilterCriteria("PosView", "chkApproved", chkApproved.Checked)
            fltrArr.Add(crit)
        End If
        If Not (cboSignStatus.SelectedItem Is Nothing) AndAlso Not TypeOf cboSignStatus.SelectedItem Is DtComboBox.NothingItem Then
            crit = New FilterCriteria("PosView", "cboSignStatus", CType(cboSignStatus.SelectedItem, ListObj).DbCode)
            fltrArr.Add(crit)
        End If

        ' Altering from QueryPosList core's query object is an ugly thing,
        ' but needed for historically reasons. Because: 
        ' During POS/DEV dead object reduction is said that QueryPosList
        ' and QueryDev should not return anything else than cls.Simple POSITION
        ' objects. For the filter ADV decison has been taken to split the
        ' queries, so that no new DAL methods returning POSITIONs for
        ' the core are needed. So QueryPosList.Query() returns proper objects,
        ' and if a modification is needed caused by ADV decision this last
        ' modification is done inside the View, away from the core. 
        ' But QueryDev is still enhanced with GIVErro.Init() core internals.

        If Not (QueryToExecute Is Nothing) AndAlso TypeOf QueryToExecute Is Position.QueryPosBase Then
            ' An indeterminate state is passed on as well, and status code 0 stands for no status
            ' selection.
            CType(QueryToExecute, Position.QueryPosBase).POSApproved = chkApproved.CheckState
            If cboSignStatus.SelectedItem Is Nothing Or TypeOf cboSignStatus.SelectedItem Is DtComboBox.NothingItem Then
                CType(QueryToExecute, Position.QueryPosBase).POSStatusCode = 0
            Else
                CType(QueryToExecute, Position.QueryPosBase).POSStatusCode = CType(cboSignStatus.SelectedItem, ListObj).DbCode
            End If
        ElseIf Not (QueryToExecute Is Nothing) AndAlso TypeOf QueryToExecute Is Device.QueryDevBase Then
            CType(QueryToExecute, Device.QueryDevBase).POSApproved = chkApproved.CheckState
            If cboSignStatus.SelectedItem Is Nothing Or TypeOf cboSignStatus.SelectedItem Is DtComboBox.NothingItem Then
                CType(QueryToExecute, Device.QueryDevBase).POSStatusCode = 0
            Else
                CType(QueryToExecute, Device.QueryDevBase).POSStatusCode = CType(cboSignStatus.SelectedItem, ListObj).DbCode
            End If
        End If

        Return CType(fltrArr.ToArray(GetType(FilterCriteria)), FilterCriteria())
    End Function

    ''' <summary>
    ''' Query object set by the caller, which BxGetFilterCriterias adjusts.
    ''' </summary>
    Dim _QueryToExecute As ValleRo.RenleRo.QueryBase
    Public Property QueryToExecute() As ValleRo.RenleRo.QueryBase
        Get
            Return _QueryToExecute
        End Get
        Set(ByVal value As ValleRo.RenleRo.QueryBase)
            _QueryToExecute = value
        End Set
    End Property

#End Region

#Region "Handle Access Authority"

    ''' <summary>
    ''' Shared by the accessibility popup and the parsing step in EndEdit.
    ''' </summary>
    Dim frmAccessibilitySelect As AppComp.frmAccessibilitySelect

    ''' <summary>
    ''' The popup is editable only with the edit right and while editing. Its placement is the same
    ''' as the plant picker: right-aligned with the button, directly below it.
    ''' </summary>
    Private Sub butAccessibility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAccessibility.Click
        frmAccessibilitySelect = New AppComp.frmAccessibilitySelect(_ImageList, txtAccessibility.Text, PosViewData1.IsAccessibilityEditAllowed And BxEditActiveFlag)
        With frmAccessibilitySelect
            .StartPosition = System.Windows.Forms.FormStartPosition.Manual
            .Width = txtAccessibility.Width
            .Location = New Point(Me.PointToScreen(butAccessibility.Location).X - .Size.Width, Me.PointToScreen(butAccessibility.Location).Y + butAccessibility.Size.Height)
            .Width += butAccessibility.Width
            .Opacity = 0.4 'When .40 it's about 60% transparent
            .Show()
        End With
        AddHandler frmAccessibilitySelect.Deactivate, AddressOf DeactivateAccessibilityEventHandler
    End Sub
    Public Sub DeactivateAccessibilityEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only a confirmed choice updates the text; the popup is closed and disposed in both
        ' branches.
        If frmAccessibilitySelect.ok = True Then
            txtAccessibility.Text = frmAccessibilitySelect.AccessibilityList
            frmAccessibilitySelect.Close()
            frmAccessibilitySelect.Dispose()
        Else
            frmAccessibilitySelect.Close()
            frmAccessibilitySelect.Dispose()
        End If
    End Sub

#End Region

#Region " Accessibility Resizing "

    Private Sub txtPlant_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlant.SizeChanged
        ' Keeps the plant button 3 pixels to the right of the text box whenever the box resizes.
        butPlant.Left = txtPlant.Left + txtPlant.Width + 3
    End Sub

    Private Sub txtPlant_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlant.TextChanged
        ' Just updates txtAccessibility when a new txtPlant Text
        ' is set while editing.

        If Me.BxEditActiveFlag Then
            If txtPlant.Text.Length > 0 Then
                ' Resolving the path also updates _plantItem; an unresolved or empty path clears
                ' the accessibility text.
                _plantItem = PosViewData1.GetPlantItem(txtPlant.Text)
                If Not _plantItem Is Nothing Then
                    '26.11 changes for fref 3330
                    txtAccessibility.Text = PosViewData1.InheritPlantAccessibility(_plantItem.DbCode)
                Else
                    txtAccessibility.Text = ""
                End If
            Else
                txtAccessibility.Text = ""
            End If
        End If
    End Sub

    Private Sub lblAccessibility_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAccessibility.VisibleChanged

        ' The accessibility button's visibility follows the label's.
        Me.butAccessibility.Visible = Me.lblAccessibility.Visible

    End Sub

    Private Sub txtAccessibility_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccessibility.SizeChanged

        ' Keeps the accessibility button 3 pixels right of its text box.
        Me.butAccessibility.Left = Me.txtAccessibility.Left + Me.txtAccessibility.Width + 3

    End Sub

#End Region

    ''' <summary>
    ''' This page always asks the wizard container to autoscroll.
    ''' </summary>
    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
        Return True
    End Function
    
End Class
End Namespace
