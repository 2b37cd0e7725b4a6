Option Strict On
Imports AlmeTor
Imports ValtaRa
Imports ValtaRa.BxConst
Imports ValleRo
Imports ValleRo.RenleRo
Imports TalbedexLang
Imports System.Threading
Imports System.Text
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Lifetime

Partial Public Class DtViewBase
    Inherits JalriZo.DtViewBase
    Implements IEditable, ICreatable, ISponsor, IDataAwareClientControl
    ''' <summary>
    ''' Holds the data last loaded from the source. UpdateDataFromFields writes control values
    ''' back into it. It is Nothing until the first load.
    ''' </summary>
    Private _tableDatas As TableDataCollection

    'registration of child Controls
    Friend _dtControls As New IDtControlCollection
    Private _BxExternalDataValidator As ExternalValidatorDelegate

    Private _uIEditHandler As IUIEditHandler
    Private selectedControl As ICtrl

    <System.ComponentModel.Browsable(False)>
    Public Property BxExternalDataValidator As ExternalValidatorDelegate
        Get
            Return _BxExternalDataValidator
        End Get
        Set(value As ExternalValidatorDelegate)
            _BxExternalDataValidator = value
            ' Only direct child views get the value. Each child's setter passes it on, so the
            ' whole tree below follows. Views added after the assignment do not get it.
            For Each c As Control In Me.Controls
                If TypeOf c Is DtViewBase Then
                    DirectCast(c, DtViewBase).BxExternalDataValidator = value
                End If
            Next
        End Set
    End Property

    Public Overridable Sub BxEnterUIEditMode(uIEditHandler As IUIEditHandler)
        Me._uIEditHandler = uIEditHandler

        For Each ctrl As Control In Me.Controls
            ' Only direct children are wired, once each however often this is called.
            RemoveHandler ctrl.Click, AddressOf Control_Click
            AddHandler ctrl.Click, AddressOf Control_Click
        Next
    End Sub

    Private Sub Control_Click(sender As Object, e As EventArgs)
        ChangeSelectedControl(DirectCast(sender, Control))
    End Sub

    Private Sub ChangeSelectedControl(ctrl As Control)
        If TypeOf ctrl Is ILabel Then
            If selectedControl IsNot Nothing Then
                selectedControl.BxLabelField.SetNormalLook()
            End If

            selectedControl = GetControlByLabel(DirectCast(ctrl, ILabel))

            If selectedControl IsNot Nothing Then
                selectedControl.BxLabelField.SetSelectedLook()
            End If
        End If

        ' Clicks on non-label controls keep the previous selection but still notify the
        ' handler. When no control owns the clicked label, Nothing is passed.
        _uIEditHandler.BxOnSelect(DirectCast(selectedControl, Control))
    End Sub

    Private Function GetControlByLabel(lbl As ILabel) As ICtrl
        For Each ctrl As ICtrl In Me._dtControls
            ' Matches by label instance, returning the first control that owns it.
            If ctrl.BxLabelField Is lbl Then
                Return ctrl
            End If
        Next

        Return Nothing
    End Function

    Private _HiddenFieldServices As IHiddenFieldServices
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description("Methods providing hiding data.")>
    Public Property HiddenFieldServices As IHiddenFieldServices
        Get
            Return _HiddenFieldServices
        End Get
        Set(value As IHiddenFieldServices)
            _HiddenFieldServices = value
            Me.fieldHidingUpToDate = False
        End Set
    End Property


    Private fieldHidingUpToDate As Boolean

    ''' <summary>
    ''' Reload hidding fields
    ''' </summary>
    Public Sub HideUserDefinedHiddenFields()
        Me.fieldHidingUpToDate = False
        Me.HideUserDefinedHiddenFieldsIfNeeded()
    End Sub

    Friend Sub HideUserDefinedHiddenFieldsIfNeeded()
        If (Me._HiddenFieldServices IsNot Nothing AndAlso Not Me.fieldHidingUpToDate) Then
            'View rebuild can occur when changing hide field on one control field. 
            'So, we need to only process hiding once per table encounterred.
            Dim allHiddenTableId = New ArrayList()
            For Each dtCtrl As IDtControl In Me._dtControls
                ' A table is processed once however many controls use it. The service is
                ' queried once per distinct table id.
                If Not allHiddenTableId.Contains(dtCtrl.BxTableId) Then
                    Dim allHiddenFieldId = Me._HiddenFieldServices.GetHiddenFieldsListForTable(dtCtrl.BxTableId)

                    For Each dtCtrlSub As IDtControl In Me._dtControls
                        If dtCtrlSub.BxTableId.Length > 0 AndAlso dtCtrlSub.BxFieldId.Length > 0 _
                            AndAlso ((dtCtrlSub.BxTableId = dtCtrl.BxTableId) _
                            And allHiddenFieldId.Contains(dtCtrlSub.BxFieldId)) Then

                            ' This pass only hides. Making a field visible again is left to
                            ' other code, such as ShowOnlyImportantFields, which sets
                            ' visibility first and then reapplies hiding.
                            DirectCast(dtCtrlSub, Control).Visible = False
                        End If
                    Next

                    allHiddenTableId.Add(dtCtrl.BxTableId)
                End If
            Next
            ' A relayout is signalled whenever at least one table was looked at, even if no
            ' field ended up hidden.
            If (allHiddenTableId.Count > 0) Then
                Me.BxSignalReCreateLayout()
            End If
        End If
        ' This is set even when no service is attached. Assigning HiddenFieldServices resets
        ' the flag, so the next load applies hiding.
        Me.fieldHidingUpToDate = True
    End Sub

    Private Sub SetControlsVisibility(sTable As String, sField As String, visible As Boolean)
        For Each dtCtrl As IDtControl In Me._dtControls
            'still need to match: table & field
            If (dtCtrl.BxTableId = sTable AndAlso dtCtrl.BxFieldId = sField) Then
                DirectCast(dtCtrl, Control).Visible = visible
            End If
        Next
    End Sub


    Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
        Me.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Window)

        CaptColor = Color.FromArgb(242, 242, 242)
    End Sub

    Public Overridable Function EditAllowed() As Boolean Implements IEditable.EditAllowed
        If Me._BxDataSource Is Nothing Then Return False
        Return Me._BxDataSource.EditAllowed
    End Function

    Public Overridable Function AddAllowed() As Boolean Implements IEditable.AddAllowed
        If Me._BxDataSource Is Nothing Then Return False
        Return Me._BxDataSource.AddAllowed
    End Function

    Public Overridable Function DeleteAllowed() As Boolean Implements IEditable.DeleteAllowed
        If Me._BxDataSource Is Nothing Then Return False
        Return Me._BxDataSource.DeleteAllowed
    End Function

    ''' <summary>
    ''' Start edit on the data source
    ''' </summary>
    Public Overridable Sub BeginEdit() Implements IEditable.BeginEdit
        'if a datasource is connected then begin edit on it and let the update propagate
        If Not Me._BxDataSource Is Nothing Then
            ' The data source must also implement IEditableObject, or CType throws before any
            ' control is touched.
            Dim item As System.ComponentModel.IEditableObject = CType(Me._BxDataSource, System.ComponentModel.IEditableObject)
            item.BeginEdit()
        End If

        ' This runs even without a data source, so subviews and field hiding are still
        ' refreshed.
        BxUpdateFromSource()
        'enable the edit on the control
        EnableEditOnControls()
        'give the focus to the control
        Me.Select()

        bEditActiveFlag = True

        ' call the subviews
        BxSubViewBeginEdit()
    End Sub

    ''' <summary>
    ''' Call BeginEdit for subview by using recursive function
    ''' </summary>
    Protected Overridable Sub BxSubViewBeginEdit()
        For Each item As Object In Me.Controls
            If TypeOf item Is DtViewBase Then
                If DirectCast(item, DtViewBase).BxParentControlled Then
                    ' Subviews start editing after this view, and only those marked
                    ' BxParentControlled.
                    DirectCast(item, DtViewBase).BeginEdit()
                End If
            End If
        Next
    End Sub

    Public Overridable Sub CreateNew() Implements ICreatable.CreateNew
        ' The flag is raised before the Try so that both catch paths can lower it.
        ' bEditActiveFlag is set only when every step succeeded.
        bAddNewFlag = True
        Try

            'if a datasource is connected then begin edit on it and let the update propagate
            If Not Me._BxDataSource Is Nothing Then
                ' The data source must also implement ICreatable. Otherwise CType throws, and
                ' the general catch resets the flag and rethrows.
                Dim item As ICreatable = CType(Me._BxDataSource, ICreatable)
                item.CreateNew()
                BxUpdateFromSource()
            End If

            'enable the edit on the control
            EnableEditOnControls()
            'give the focus to the control
            Me.Select()

            bEditActiveFlag = True

            ' call the subviews
            BxSubViewCreateNew()
        Catch ex As BxErrorMessageException
            Dim val As String = LangMan.GetuniversalText("access_denied", "Access denied")
            Dim msg As String = ex.ToString()
            ' The message text is the full exception string. Controls are made read-only again
            ' before the rethrow.
            MessageBox.Show(Me, msg, val, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DisableEditOnControls()
            bAddNewFlag = False
            Throw ex
        Catch ex As Exception
            bAddNewFlag = False
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Call CreateNew for subview by using recursive function
    ''' </summary>
    Protected Overridable Sub BxSubViewCreateNew()
        For Each item As Object In Me.Controls
            If TypeOf item Is DtViewBase Then
                If DirectCast(item, DtViewBase).BxParentControlled Then
                    DirectCast(item, DtViewBase).CreateNew()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pass the data from the controls to the source and end edit on the source
    ''' </summary>
    Public Overridable Sub EndEdit() Implements IEditable.EndEdit
        'call the ednedit for the subviews
        BxSubViewEndEdit()
        Try
            'collect data from the controls
            If Me._BxDataSource IsNot Nothing Then
                Try
                    UpdateDataFromFields()
                Catch ex As Exception
                    ' when fails than start edit on subviews and throw the exception
                    BxSubViewBeginEdit()
                    Throw ex
                End Try

                ' This throw comes before the inner Try, so subviews are reopened here before
                ' it. A Nothing validator skips the check.
                If Not _BxExternalDataValidator Is Nothing AndAlso Not _BxExternalDataValidator(_tableDatas, IsAutoPosSubView()) Then
                    BxSubViewBeginEdit()
                    Throw New ValleRo.BxErrorMessageException("Data could not be properly validated.", "Application Error")
                End If
                Try
                    Me._BxDataSource.ValidateChanges(Me._tableDatas)
                    ' create the change description
                    For Each data As TableData In Me._tableDatas
                        For f As Integer = 0 To data.Count - 1
                            If data.IsChanged(f) Then
                                Dim ci As New TableData.ChangeInfo
                                ci.FriendlyName = GetFriendlyNameByField(data.TableName, data.ItemName(f))
                                ci.FriendlyValue = GetFriendlyValueByField(data.TableName, data.ItemName(f))
                                ci.OldFriendlyValue = GetOldFriendlyValueByField(data.TableName, data.ItemName(f), data.OldValue(f))
                                ' Only changes whose displayed text differs get a ChangeInfo.
                                ' For example, with old value 5 and a combo whose item with
                                ' DbCode 5 shows "Red", and current text "Red", nothing is
                                ' logged even though IsChanged is true.
                                If Not ci.FriendlyValue.Equals(ci.OldFriendlyValue) Then
                                    data.SetChangeInfo(f, ci)
                                End If
                            End If
                        Next
                    Next
                    Dim approvalSignature As Signature = Nothing
                    ' -1 is the "no signature" default set on the field. The signature is
                    ' asked for after validation and before SetChanges, so invalid data never
                    ' prompts for one and nothing is written without it. A
                    ' BxSignatureException from here reaches the outer catch, which cancels
                    ' the whole edit.
                    If _BxElectronicSignatureTarget <> -1 AndAlso Not _BxElectronicSignatureClientEmbedder Is Nothing Then
                        approvalSignature = _BxElectronicSignatureClientEmbedder.VerifySignature(BxConst.ApproveTypes.Write, _BxElectronicSignatureTarget, _BxViewID)
                    End If

                    ' The wait cursor is reset both by the inner catch and by the Finally.
                    Me.Cursor = Cursors.WaitCursor
                    Me._BxDataSource.SetChanges(Me._tableDatas)
                    CType(Me._BxDataSource, System.ComponentModel.IEditableObject).EndEdit()
                    If approvalSignature IsNot Nothing Then
                        ' Signature data is stored only after the source has accepted and
                        ' ended the edit, so a failed save leaves no signature record.
                        _BxElectronicSignatureClientEmbedder.SaveSignatureData(approvalSignature, Me.BxDataSource.RenleRo, Nothing)
                    End If

                Catch ex As Exception
                    BxSubViewBeginEdit()
                    Me.Cursor = Cursors.Default
                    Throw ex
                End Try
            End If
            ' disable edit on controls
            DisableEditOnControls()
            ' Both flags are cleared only after a successful commit. After any exception the
            ' edit stays active, so the user can correct the data or cancel.
            bEditActiveFlag = False
            bAddNewFlag = False

        Catch obj As BxInvalidDataException
            strCaption = LangMan.GetuniversalText("invalid_data", "Invalid Data")
            strMessage = obj.ToString()
            ' The box is posted to the UI thread so that this method can go on to select the view,
            ' focus the bad field and rethrow without waiting for the user to close it. The
            ' text and caption are copied now, so a later failure cannot change them.
            Dim boxMessage As String = strMessage
            Dim boxCaption As String = strCaption
            Me.BeginInvoke(New MethodInvoker(Sub() MessageBox.Show(Me, boxMessage, boxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)))
            Me.Select()
            SetFocusOnField(obj.Table, obj.Field)
            ' The flag is set before rethrowing, so it travels with the exception and tells
            ' handlers up the chain that the box has already been shown.
            obj.MessageHandled = True

            Throw obj

        Catch obj As BxSignatureException
            ' Unlike invalid data, which keeps the edit open for correction, a signature
            ' failure discards the edit in this view and its subviews.
            CancelEdit()
            Throw obj
        Finally
            Me.Cursor = Cursors.Default   ' Finally clause was made necessary by the addition (because of electr signatures) of several 'throw's in the Try block, instead of leaving the method

        End Try
    End Sub

    Private strMessage As String
    Private strCaption As String
    Private Sub SecondaryMessageThread()
        MessageBox.Show(Me, strMessage, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub


    ''' <summary>
    ''' Call EndEdit for subview by using recursive function
    ''' </summary>
    Protected Overridable Sub BxSubViewEndEdit()
        For Each item As Object In Me.Controls
            If TypeOf item Is DtViewBase Then
                If DirectCast(item, DtViewBase).BxParentControlled Then
                    DirectCast(item, DtViewBase).EndEdit()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Check if the data is valid for update
    ''' </summary>
    Public Overridable Function BxIsDataValid() As Boolean
        Dim retval = True

        Try
            'collect data to be passed
            If Me._BxDataSource IsNot Nothing Then
                ' This check writes the control values into _tableDatas even though it saves
                ' nothing. Only this view is checked, and its subviews are not.
                UpdateDataFromFields()
                Me._BxDataSource.ValidateChanges(Me._tableDatas)
            End If
        Catch boblo As BxInvalidDataException

            Dim boxCaption = LangMan.GetuniversalText("invalid_data", "Invalid Data")
            Dim boxMessage = boblo.ToString()
            ' Unlike EndEdit, the box is shown modally here before focus moves. Exceptions
            ' other than BxInvalidDataException propagate.
            System.Windows.Forms.MessageBox.Show(Me, boxMessage, boxCaption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Me.Select()
            SetFocusOnField(boblo.Table, boblo.Field)
            retval = False
        End Try

        Return retval
    End Function


    ''' <summary>
    ''' Cancel the current edit if any
    ''' </summary>
    Public Overridable Sub CancelEdit() Implements IEditable.CancelEdit
        ' Without an active edit this does nothing, so calling it again after EndEdit or
        ' CancelEdit leaves the view untouched.
        If bEditActiveFlag Then
            BxSubViewCancelEdit()
            bEditActiveFlag = False
            bAddNewFlag = False
            'cancel the edit on the datasource (if any)
            If Not Me._BxDataSource Is Nothing Then
                CType(Me._BxDataSource, System.ComponentModel.IEditableObject).CancelEdit()
                Try
                    ' update the data from the source
                    BxUpdateFromSource()
                Catch ex As BxNoDataExeption
                    ClearControls()
                Catch ex As BxErrorMessageException
                    ClearControls()
                End Try
            End If


            'Disable the edit on the control
            DisableEditOnControls()
        End If
    End Sub


    ''' <summary>
    ''' Cancel edit for subview by using recursive function
    ''' </summary>
    Protected Overridable Sub BxSubViewCancelEdit()
        For Each item As Object In Me.Controls
            If TypeOf item Is DtViewBase Then
                If DirectCast(item, DtViewBase).BxParentControlled Then
                    DirectCast(item, DtViewBase).CancelEdit()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ask for the delete confirmation
    ''' </summary>
    Public Function ConfirmDelete() As Boolean
        Dim confirmCaption = LangMan.GetuniversalText("delete_confirmation", "Delete Confirmation")
        ' Requires a data source with RenleRo set. %1 takes the caption and %2 the object text.
        Dim confirmMessage = LangMan.GetDialogText("are_you_sure", "Are you sure you want to delete %1: %2", BxCaption, BxDataSource.RenleRo.ToString())

        If MessageBox.Show(Me, confirmMessage, confirmCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Change the edit active flag
    ''' </summary>
    Public Sub setEditActiveFlag(ByVal editFlag As Boolean)
        ' Only the flag changes. Control editability is left as it is.
        bEditActiveFlag = editFlag
    End Sub

    Private _BxParentControlled As Boolean
    <System.ComponentModel.Description("If true, parent take care of actions like initializing edit (BxBeginEdit) etc.")> _
    Public Property BxParentControlled() As Boolean
        Get
            Return _BxParentControlled
        End Get
        Set(ByVal Value As Boolean)
            _BxParentControlled = Value
        End Set
    End Property

    Private _BxHelpURL As String
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The URL for some page in the helpfile")> _
    Public Property BxHelpURL() As String
        Get
            Return _BxHelpURL
        End Get
        Set(ByVal Value As String)
            _BxHelpURL = Value
        End Set
    End Property

    Private bEditActiveFlag As Boolean
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Is BeginEdit() called and not yet closed with cancel or end.")> _
    Public ReadOnly Property BxEditActiveFlag() As Boolean
        Get
            Return bEditActiveFlag
        End Get
    End Property

    Private bAddNewFlag As Boolean

    Public ReadOnly Property BxAddNewFlag() As Boolean
        Get
            Return bAddNewFlag
        End Get
    End Property

    Private _BxViewID As String

    Public Property BxViewID() As String
        Get
            Return _BxViewID
        End Get

        Set(ByVal value As String)
            _BxViewID = value
        End Set
    End Property

    Private exCount As Integer = 0

    ''' <summary>
    ''' Enable the edit on the controls
    ''' </summary>
    Protected Sub EnableEditOnControls()
        SetAllBxEditableTo(True)
    End Sub

    ''' <summary>
    ''' Disable the edit on the controls
    ''' </summary>
    Protected Sub DisableEditOnControls()
        SetAllBxEditableTo(False)
    End Sub

    Private Sub SetAllBxEditableTo(val As Boolean)
        For Each dtCtrl As IDtControl In Me._dtControls
            dtCtrl.BxEditable = val
        Next
    End Sub
    ''' <summary>
    ''' Enable possibility proprely set "Enabled" property for Controls like: NumericUpDown
    ''' </summary>
    Protected Sub MakeAllControlsEnabled()
        For Each baseCtrl As IDtControl In Me._dtControls
            DirectCast(baseCtrl, System.Windows.Forms.Control).Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Updates to the current controls with data from the data source. 
    '''   Do this with when you have thrown away or don't mind anything done in the controls on the form.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub BxUpdateFromSource()
        Me.HideUserDefinedHiddenFieldsIfNeeded()
        ' update the source for the subview
        BxSubViewUpdateFromSource()

        If Not Me._BxDataSource Is Nothing Then
            ' get the data from the datasource
            Me._tableDatas = Me._BxDataSource.GetData()

            BxUpdateControlsWithData(Me._tableDatas)
        End If

        exCount = 0
    End Sub

    ''' <summary>
    ''' Update the source for the subview by using recursive function
    ''' </summary>
    Protected Overridable Sub BxSubViewUpdateFromSource()
        For Each item As Object In Me.Controls
            If TypeOf item Is DtViewBase Then
                If DirectCast(item, DtViewBase).BxParentControlled Then
                    DirectCast(item, DtViewBase).BxUpdateFromSource()
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Update the fields bound to the datasource with the new data
    ''' </summary>
    ''' <param name="tableDatas">the data to pass to the fields</param>
    Public Overridable Sub BxRefreshWithData(ByVal tableDatas As TableDataCollection)
        BxUpdateControlsWithData(tableDatas)
    End Sub

    ''' <summary>
    ''' Set a specified DtObj and get data from database for it. This function must be called before connect this Dtview to a datasource.
    ''' </summary>
    ''' <remarks>
    ''' If you want to show data in this Dtview you must set the right Dtobj with this function before connect this to the datasource.
    ''' </remarks>
    Public Overridable Sub BxSetObjAndGetData(ByVal renleRo As RenleRo.Base)
        ' Without a data source the object is not stored and nothing is loaded.
        If Not Me._BxDataSource Is Nothing Then
            Me._BxDataSource.RenleRo = renleRo
            BxUpdateFromSource()
        End If
    End Sub

    ''' <summary>
    ''' Every DtViewBase must have a BxClear function that can clear all the fields bound to the form.
    ''' </summary>
    Public Overridable Sub BxClear()
        BxSubViewClear()
        ' Subviews are cleared before this view's own controls.
        For Each dtCtrl As IDtControl In Me._dtControls
            dtCtrl.BxClear()
        Next
    End Sub

    ''' <summary>
    ''' Clear the subviews by using recursive function
    ''' </summary>
    Protected Overridable Sub BxSubViewClear()
        For Each item As Object In Me.Controls
            If TypeOf item Is DtViewBase Then
                If DirectCast(item, DtViewBase).BxParentControlled Then
                    DirectCast(item, DtViewBase).BxClear()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Modify the visibility of the fields in order to show only the inserted ones
    ''' </summary>
    Public Overridable Sub ShowOnlyImportantFields()
        Dim ctrl As Control

        For Each ctrl In Me.Controls
            If TypeOf ctrl Is IFieldClass Then
                ctrl.Visible = DirectCast(ctrl, IFieldClass).BxImportant
            Else
                ' Any control that is not a field is hidden, and labels are shown again only
                ' for important fields.
                ctrl.Visible = False
                If TypeOf ctrl Is AlmeTor.Label Then
                    Dim associeteFldCtrl As Control = DirectCast(Me.GetControlByLabel(DirectCast(ctrl, ILabel)), Control)
                    If associeteFldCtrl IsNot Nothing AndAlso TypeOf associeteFldCtrl Is IFieldClass Then
                        If (DirectCast(associeteFldCtrl, IFieldClass).BxImportant) Then
                            ' The label copies its field's Visible as it stands at this point.
                            ' The result depends on whether the field came earlier in
                            ' Controls.
                            ctrl.Visible = associeteFldCtrl.Visible
                        End If
                    End If
                End If
            End If
        Next

        ' Hiding is forced to run again because the loop above may have made a user-hidden
        ' important field visible.
        Me.fieldHidingUpToDate = False
        Me.HideUserDefinedHiddenFieldsIfNeeded()
    End Sub

    ''' <summary>
    ''' The data source associated with the controls on this form. 
    '''   A data source is a component providing data for the controls linked to it.
    '''   Data is also automatically updated to the source when changed.
    ''' </summary>
    Private _BxDataSource As IDtViewDataSource
    <System.ComponentModel.Description("The data source associated with the controls on this form. " & _
        "A data source is a component providing data for the controls linked to it. " & _
        "Data is also automatically updated to the source when changed.")> _
    Public Overridable Property BxDataSource() As IDtViewDataSource
        Get
            Return Me._BxDataSource
        End Get
        Set(ByVal Value As IDtViewDataSource)
            Me._BxDataSource = Value

            If Not Me._BxDataSource Is Nothing Then
                ' register the client at the datasource

                CType(Me._BxDataSource, IDataAware).RegisterClient(Me)
                'runtime only
                Try
                    ' The view sponsors the remote source's lease, so the source stays alive
                    ' while the view exists. A source that is not a MarshalByRefObject fails
                    ' the DirectCast, and that exception is ignored.
                    Dim lease As ILease = DirectCast(RemotingServices.GetLifetimeService(DirectCast(Me._BxDataSource, MarshalByRefObject)), ILease)
                    If lease IsNot Nothing Then
                        lease.Register(Me)
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    Private _BxElectronicSignatureTarget As BxConst.QSignatureTargets = CType(-1, BxConst.QSignatureTargets)
    Public Property BxElectronicSignatureTarget() As BxConst.QSignatureTargets
        Get
            Return _BxElectronicSignatureTarget
        End Get
        Set(ByVal value As BxConst.QSignatureTargets)
            _BxElectronicSignatureTarget = value
        End Set
    End Property

    Private _BxElectronicSignatureClientEmbedder As ElectronicSignature.IElectronicSignatureClientEmbedder
    Public Property BxElectronicSignatureClientEmbedder() As ElectronicSignature.IElectronicSignatureClientEmbedder
        Get
            Return Me._BxElectronicSignatureClientEmbedder
        End Get
        Set(ByVal value As ElectronicSignature.IElectronicSignatureClientEmbedder)
            Me._BxElectronicSignatureClientEmbedder = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Controls stay Enabled, and read-only state comes only from BxEditable, which follows
        ' whether an edit is already active at load.
        MakeAllControlsEnabled()
        SetAllBxEditableTo(Me.bEditActiveFlag)

        ' Nothing when no direct child has TabIndex 0.
        Me.ActiveControl = GetControlWithTabIndexZero()
    End Sub

    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        MyBase.OnBackColorChanged(e)

        For Each c As Control In Me.Controls
            If TypeOf c Is DtViewBase Then
                ' Setting a child's color raises its own OnBackColorChanged, so the color
                ' cascades down nested views.
                c.BackColor = Me.BackColor
            End If
        Next

    End Sub

    Private Function GetControlWithTabIndexZero() As Control
        For Each ctrl As Control In Me.Controls
            If ctrl.TabIndex = 0 Then
                Return ctrl
            End If
        Next

        Return Nothing
    End Function

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)

        If TypeOf e.Control Is IDtControl Then
            _dtControls.Add(CType(e.Control, IDtControl))
        End If

        If TypeOf e.Control Is DtViewBase Then
            ' The extra controls come from this view's own BxGetSubViews override, not from
            ' the view just added. The Contains check keeps a control from being registered
            ' twice.
            Dim subViews As IDtControl() = BxGetSubViews()
            If subViews IsNot Nothing Then
                For Each subView As IDtControl In subViews
                    If Not _dtControls.Contains(subView) Then
                        _dtControls.Add(subView)
                    End If
                Next
            End If
        End If
    End Sub

    Protected Overrides Sub OnControlRemoved(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlRemoved(e)

        ' Only the removed control itself is unregistered. Entries added through BxGetSubViews
        ' stay in _dtControls.
        If TypeOf e.Control Is IDtControl Then
            _dtControls.Remove(CType(e.Control, IDtControl))
        End If

    End Sub

    Private Sub ClearControls()
        For Each dtCtrl As IDtControl In Me._dtControls
            ' Sets Nothing rather than calling BxClear, and subviews are not touched.
            dtCtrl.BxSetData(Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Update the fields linked to the datasource
    ''' </summary>
    ''' <param name="tableDatas">the data to pass to the fields</param>
    Private Sub BxUpdateControlsWithData(ByVal tableDatas As TableDataCollection)
        Dim controlsFound As Boolean = False
        ' for each data in table data
        Dim data As TableData
        For Each data In tableDatas
            For f As Integer = 0 To data.Count - 1
                controlsFound = True
                BxUpdateControlWithData(data.TableName, data.ItemName(f), data(f), data.MaxLength(f))
            Next
        Next
        ' An empty collection, or tables with no items, count as a missing object. CancelEdit
        ' relies on this exception to clear the controls instead.
        If Not controlsFound Then Throw New ValleRo.BxErrorMessageException(TalbedexLang.LangMan.GetuniversalText("Object_not_found", "Object not found from the database."))
    End Sub

    ''' <summary>
    ''' Update a field bound to the datasource with the new data. Often this is called from a datachanged event that wil give you the new data.
    ''' </summary>
    ''' <param name="sTable">The table to which the data changed belongs</param>
    ''' <param name="sField">The field to which the data changed belongs</param>
    ''' <param name="data">The new data</param>
    Public Sub BxUpdateControlWithData(ByVal sTable As String, ByVal sField As String, ByVal data As Object)
        BxUpdateControlWithData(sTable, sField, data, Nothing)
    End Sub

    ''' <summary>
    ''' Update a field bound to the datasource with the new data. Often this is called from a datachanged event that wil give you the new data.
    ''' </summary>
    ''' <param name="sTable">The table to which the data changed belongs</param>
    ''' <param name="sField">The field to which the data changed belongs</param>
    ''' <param name="data">The new data</param>
    ''' <param name="maxLength">Is max possible lenght of value int database or Nothing</param>
    Private Sub BxUpdateControlWithData(ByVal sTable As String, ByVal sField As String, ByVal data As Object, maxLength As Object)
        Dim afterUpdate As Boolean = False
        ' search for controls bound to the data

        For Each dtCtrl As IDtControl In Me._dtControls
            ' Every control bound to the same table and field gets the data, not just the
            ' first one.
            If (dtCtrl.BxFieldId = sField AndAlso dtCtrl.BxTableId = sTable) Then
                afterUpdate = True
                'MAX LENGHT MODIFY
                '-1 MEANS: NOT SET
                If maxLength IsNot Nothing Then
                    ' -1 means the length is not set, and so does Nothing, in which case the
                    ' control's limit is left as is.
                    Dim workVal As Integer = CType(maxLength, Integer)   ' we should re-use maxLenght value, because the cast count like a boxing!!!
                    If (workVal <> -1) Then
                        dtCtrl.BxSetMaxLength(workVal)
                    End If
                End If
                dtCtrl.BxSetData(data)
            End If
        Next

        If Not afterUpdate Then
            ' Data with no bound control must be taken by a BxHandleUnboundData override.
            ' Otherwise the load stops with an exception that names the table and field.
            If Not BxHandleUnboundData(sTable, sField, data) Then
                Dim resSb = New StringBuilder
                resSb.Append(Me.ToString & " can't find any control bound to: ")
                resSb.Append(sTable & "." & sField & vbCrLf)
                resSb.Append("Data: " & data.ToString() & vbCrLf)
                resSb.Append(vbCrLf)
                resSb.Append("In order to correct this error you have either to add a field bound to the data or override the BxHandleUnboundData() method.")

                Throw New NotImplementedException(resSb.ToString())
            End If
        End If
    End Sub


    ''' <summary>
    ''' Collect data from the fields. This must be called on endEdit() to update the data source with last changes.
    ''' In short, update data ti lowest level, all resulting errors can be thrown up to root EditForm, 
    ''' here this assure that the current focues on the validation error will resachive the first possible input way.
    ''' </summary>
    Private Sub UpdateDataFromFields()
        For Each data As TableData In Me._tableDatas
            For f As Integer = 0 To data.Count - 1
                Dim dataValue As Object = Nothing
                Dim labelText As String = Nothing
                ' Fields with no control and no unbound value keep the value already held in
                ' _tableDatas.
                If GetDataForField(data.TableName, data.ItemName(f), labelText, dataValue) Then
                    Try
                        ' Conversion failures from the setter become BxInvalidDataException
                        ' carrying table and field, so EndEdit and BxIsDataValid can focus the
                        ' offending control.
                        data(f) = dataValue
                    Catch e As ArgumentOutOfRangeException
                        Throw New BxInvalidDataException(data.TableName, data.ItemName(f), e.Message)
                    Catch e As FormatException
                        If (labelText Is Nothing) Then
                            Throw New BxInvalidDataException(data.TableName, data.ItemName(f), TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type."))
                        Else
                            Dim msg As String = TalbedexLang.LangMan.GetDialogText("wrong_data2", "Wrong data! The data entered in the field '%1' cannot be formatted to correct type.", labelText)
                            Throw New BxInvalidDataException(data.TableName, data.ItemName(f), msg)
                        End If
                    Catch e As OverflowException
                        If (labelText Is Nothing) Then
                            Throw New BxInvalidDataException(data.TableName, data.ItemName(f), TalbedexLang.LangMan.GetDialogText("Illegal_value", "Illegal data! The data entered in field is out of the accepted range."))
                        Else
                            Dim msg As String = TalbedexLang.LangMan.GetDialogText("Illegal_value2", "Illegal data! The data entered in the field '%1' is out of the accepted range.", labelText)
                            Throw New BxInvalidDataException(data.TableName, data.ItemName(f), msg)
                        End If
                    End Try
                End If
            Next
        Next
    End Sub

    'returns true if a control for this field was found, false if not.
    Private Function GetDataForField(ByVal sTable As String, ByVal sField As String, ByRef labelTextOut As String, ByRef dataOut As Object) As Boolean
        For Each dtCtrl As IDtControl In Me._dtControls
            If (dtCtrl.BxFieldId = sField And dtCtrl.BxTableId = sTable) Then
                ' Label text is taken only from a WinForms Label. Otherwise the caller uses
                ' the message variant without a field name.
                If (TypeOf dtCtrl Is ICtrl AndAlso DirectCast(dtCtrl, ICtrl).BxLabelField IsNot Nothing AndAlso TypeOf DirectCast(dtCtrl, ICtrl).BxLabelField Is System.Windows.Forms.Label) Then
                    Dim bxLabel As ILabel = DirectCast(dtCtrl, ICtrl).BxLabelField
                    labelTextOut = CType(bxLabel, System.Windows.Forms.Label).Text
                End If
                dataOut = dtCtrl.BxGetData()
                Return True
            End If
        Next
        Dim unboundData As Object = Me.BxRequestUnboundValue(sTable, sField)
        ' Nothing means "not supplied", so an unbound field cannot be set to Nothing through
        ' BxRequestUnboundValue.
        If (unboundData IsNot Nothing) Then
            dataOut = unboundData    ' maybe unsafe , not aware where BxGetData() use to get data, but ok
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overridable Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        For Each dtCtrl As IDtControl In Me._dtControls
            If (dtCtrl.BxFieldId = sField And dtCtrl.BxTableId = sTable) Then
                ' A matching control that is not an ICtrl is skipped and the search goes on.
                ' An ICtrl without a label yields empty text.
                If (TypeOf dtCtrl Is ICtrl) Then
                    Dim bxLabel = DirectCast(dtCtrl, ICtrl).BxLabelField
                    If bxLabel IsNot Nothing Then
                        Return DirectCast(bxLabel, System.Windows.Forms.Control).Text
                    End If
                    Return ""
                End If
            End If
        Next
        Return ""
    End Function

    Private Function GetFriendlyValueByField(ByVal sTable As String, ByVal sField As String) As String
        For Each dtCtrl As IDtControl In Me._dtControls
            If (dtCtrl.BxFieldId = sField And dtCtrl.BxTableId = sTable) Then
                If (TypeOf dtCtrl Is System.Windows.Forms.CheckBox) Then
                    ' ToString gives "True" or "False", the same text the old value produces.
                    Return DirectCast(dtCtrl, System.Windows.Forms.CheckBox).Checked.ToString()
                Else
                    Return DirectCast(dtCtrl, Control).Text
                End If
            End If
        Next
        Return BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    'this function returns a friendly string that represents the old value. Oly in a combobox there is possible the "old" version of the data is a LangIndipObj with his LangIndep value
    Private Function GetOldFriendlyValueByField(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        For Each dtCtrl As IDtControl In Me._dtControls
            ' use the first control bound with the field 
            If (dtCtrl.BxFieldId = sField And dtCtrl.BxTableId = sTable) Then
                If TypeOf dtCtrl Is ComboBox Then
                    If TypeOf val Is Integer Then
                        For f As Integer = 0 To DirectCast(dtCtrl, ComboBox).Items.Count - 1
                            ' exclude the fake data
                            If Not TypeOf (DirectCast(dtCtrl, ComboBox).Items(f)) Is DtComboBox.NothingItem AndAlso Not TypeOf (DirectCast(dtCtrl, ComboBox).Items(f)) Is DtComboBox.AddNewItem Then
                                If DirectCast(DirectCast(dtCtrl, ComboBox).Items(f), ListObj).DbCode = CInt(val) Then
                                    Return DirectCast(DirectCast(dtCtrl, ComboBox).Items(f), ListObj).ToString()
                                End If
                            Else
                                Continue For
                            End If
                        Next
                        ' search in all other data outside combos handled by this method
                        Return BxRequestUnboundOldFriendlyValue(sTable, sField, val)
                    End If
                ElseIf (TypeOf dtCtrl Is System.Windows.Forms.CheckBox) Then
                    ' Check boxes log "True" or "False", matching GetFriendlyValueByField.
                    Return CBool(val).ToString()
                End If
                Return CStr(val)
            End If
        Next
        Return BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function

    ''' <summary>
    ''' Set Focus on the control bound with the specified field
    ''' </summary>
    ''' <param name="sTable"></param>
    ''' <param name="sField"></param>
    Private Sub SetFocusOnField(ByVal sTable As String, ByVal sField As String)
        For Each dtCtrl As IDtControl In Me._dtControls
            ' Stops at the first bound control, unlike the update, which sets them all.
            If (dtCtrl.BxFieldId = sField And dtCtrl.BxTableId = sTable) Then
                DirectCast(dtCtrl, Control).Focus()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' There is currently no automated update of dataaware controls.
    ''' </summary>
    <System.Runtime.Remoting.Messaging.OneWay()> _
    Private Sub ForceUpdate() Implements IDataAwareClientControl.ForceUpdate
        ' As a OneWay call, this exception is not returned to the remote caller.
        Throw New System.NotImplementedException
    End Sub

    ''' <summary>
    ''' Renew the lease for another 120 seconds
    ''' </summary>
    Function Renewal(ByVal lease As ILease) As System.TimeSpan Implements ISponsor.Renewal
        Console.WriteLine(Me.ToString & " Renewal() " & Date.Now)
        ' Each renewal asked by the lease manager extends the source's lease by 120 seconds.
        Return System.TimeSpan.FromSeconds(120)
    End Function

    Public Overrides Function InitializeLifetimeService() As Object
        ' Returning Nothing gives this view's own remoting lease no expiry, so callbacks from
        ' the registered data source keep reaching it.
        Return Nothing
    End Function

#Region "Unbound data: metodi"

    Protected Sub BxSetUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object)
        ' _tableDatas must already be loaded by BxUpdateFromSource, and the table and field
        ' must exist in it.
        _tableDatas(sTable)(sField) = value
    End Sub

    Protected Function BxGetUnboundData(ByVal sTable As String, ByVal sField As String) As Object
        Return _tableDatas(sTable)(sField)
    End Function

    ''' <summary>
    ''' This method is called by BxUpdateControlWithData() when it is called with data that is not bound to some control.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns>Return true if the data is handled by something written in the user code. If it returns false the current behavior is to throw an exception that you have not user this code.</returns>
    ''' <remarks></remarks>
    Protected Overridable Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        ' The default refuses all unbound data, which makes BxUpdateControlWithData throw.
        Return False
    End Function

    ''' <summary>
    ''' Return the new unbound data
    ''' </summary>
    ''' <remarks>This method can be overrided in each dtview where you want
    ''' handle unbound field</remarks>
    Protected Overridable Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' If you updating unbound data you need returns correct value 
    ''' as friendlyValue for log
    ''' </summary>
    ''' <returns>Return friendly value as string</returns>
    ''' <remarks></remarks>
    Protected Overridable Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Dim v As Object = BxRequestUnboundValue(sTable, sField)
        If Not v Is Nothing Then
            Return v.ToString
        End If
        Return ""
    End Function

    ''' <summary>
    ''' If are you modify a unbound field be sury what this methid return you old value like a string.
    ''' </summary>
    Protected Overridable Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If Not val Is Nothing Then
            Return val.ToString
        End If
        Return ""
    End Function

#End Region

    Public Overridable Function BxGetSubViews() As IDtControl()
        ' Nothing means there are no extra controls to register.
        Return Nothing
    End Function

    Public Overridable Sub AfterTransactionProcessing() Implements IEditable.AfterTransactionProcessing
    End Sub

End Class
