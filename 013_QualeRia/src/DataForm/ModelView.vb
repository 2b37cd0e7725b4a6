' Implements a data-entry view for device models: a data component (ModelViewData1) supplies the
' model object and the manufacturer and process-connection lists, and a document-link sub-view
' shows and saves documents attached to the current model. The view mode set at construction or
' through BxViewMode hides or disables controls and then rebuilds the layout. Edit lifecycle
' overrides (CreateNew, EndEdit, CancelEdit, BxUpdateFromSource) call the base behaviour first and
' then point the link view at the current model's DbCode. Delete checks the model's references
' before removing it.
Imports RenmeNia
Imports TalbedexLang.LangMan
Imports SytaFen
Imports ValtaRa

Namespace DataForm

Partial Public Class ModelView
    Implements ValleRo.IDeletable

    ''' <summary>
    ''' Modes read by InitViewMode; ADD_NEW changes nothing, so it keeps the designer layout.
    ''' </summary>
    Public Enum ViewModes

        ' view only
        VIEW_ONLY

        ' add new device model
        ADD_NEW

        ' edit device model
        MAINT_EDIT
    End Enum

    ''' <summary>
    ''' Last item selected in the manufacturer combo, kept by SelectedValueChanged so a cancelled or
    ''' failed add-new can restore it.
    ''' </summary>
    Dim SelectedManuf As Object

    Public Sub New(ByVal viewMode As ModelView.ViewModes)
        ' Runs the parameterless constructor first, so every control exists before InitViewMode
        ' changes it.
        Me.New()
        _BxViewMode = viewMode
        Me.InitViewMode()

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ModelViewData1.Session = Talbedex.Session

        cboManufacturer.BxListSource = ModelViewData1.ManufacturerList
        cboProcessConn.BxListSource = ModelViewData1.ProcessConnectionList

        ' The link view's visibility follows the session's answer for action -551, which is
        ' checked only once, at construction.
        DocumentLinkView.Visible = DirectCast(Talbedex.Session, BrideLia.Session).ActionAllowed(-551)

    End Sub

    Public Overrides Sub CancelEdit()

        ' The manufacturer combo is reloaded before the base cancel, so it can list a manufacturer
        ' added during this edit.
        cboManufacturer.BxUpdateFromSource()
        MyBase.CancelEdit()

    End Sub

    Public Overrides Sub BxUpdateFromSource()

        MyBase.BxUpdateFromSource()

        ' With no model loaded, the link view keeps its previous parent and data.
        If Me.ModelViewData1.ModelObj IsNot Nothing Then
            DocumentLinkView.parentCode = Me.ModelViewData1.ModelObj.DbCode
            DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.MODEL
            DocumentLinkView.BxUpdateFromSource()
        End If


    End Sub

    Public Overrides Sub EndEdit()

        ' The base save runs first, so DbCode is read as it stands after the model is saved.
        MyBase.EndEdit()

        If ModelViewData1.ModelObj IsNot Nothing Then DocumentLinkView.parentCode = Me.ModelViewData1.ModelObj.DbCode
        DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.MODEL
        ' Document links are written only when the link view reports changes, and the view is then
        ' reloaded from the stored list.
        If DocumentLinkView.DocumentDataChanged Then
            DocumentLinkView.DocumentLinkList.SaveDocumentList( _
                    DocumentLinkView.GetDeleteDocumentLinkList(), DocumentLinkView.GetUpdateDocumentLinkList(), DocumentLinkView.GetAddDocumentLinkList(), _
                    DocumentLinkView.GetFriendlyName(), Me.ModelViewData1.GetObjectKeyFieldValue(), _
                    DocumentLinkView.GetBeforeDocumentList(), DocumentLinkView.GetAfterDocumentList())
            DocumentLinkView.BxUpdateFromSource()
        End If

    End Sub

    Public Overrides Sub CreateNew()
        MyBase.CreateNew()

        ' Parent code 0 detaches the link view from the previous model, so a new model starts with
        ' no documents shown.
        DocumentLinkView.parentCode = 0
        DocumentLinkView.BxUpdateFromSource()
    End Sub

    ''' <summary>
    ''' Defaults to VIEW_ONLY, the first enum value, but the parameterless constructor never calls
    ''' InitViewMode, so no controls are hidden until a mode is set.
    ''' </summary>
    Dim _BxViewMode As ViewModes

    Public Property BxViewMode() As ModelView.ViewModes
        Get
            Return _BxViewMode
        End Get
        Set(ByVal Value As ModelView.ViewModes)
            _BxViewMode = Value
            ' Assigning the mode reapplies it at once.
            Me.InitViewMode()
        End Set
    End Property

    Private Sub InitViewMode()

        ' Each case only hides or disables controls and none sets Visible or Enabled back to True,
        ' so a later switch from VIEW_ONLY to another mode leaves those controls hidden.
        Select Case _BxViewMode

            Case ViewModes.VIEW_ONLY
                ' view only

                txtModelId.Visible = False
                txtNote.Visible = False
                txtWeight.Visible = False
                txtOpHum.Visible = False
                txtOpTemp.Visible = False
                DocumentLinkView.Visible = False

                cboManufacturer.Visible = False
                ' The Simple style shows the process connection as a plain text field with no
                ' drop-down.
                cboProcessConn.DropDownStyle = ComboBoxStyle.Simple

                txtNote.Enabled = False
                txtProcessTemp.Enabled = False
                txtWettedParts.Enabled = False
                txtRangeabilit.Enabled = False
                txtModelName.Enabled = False
                txtModelId.Enabled = False

                txtWeight.Enabled = False
                txtOpHum.Enabled = False

            Case ViewModes.MAINT_EDIT
                ' edit device model
                cboManufacturer.Visible = False

            Case ViewModes.ADD_NEW
                ' add a new device model

        End Select

        ' Rebuilds the layout in every mode so that hidden controls leave no gaps.
        Me.BxReCreateLayout()

    End Sub

    Public ReadOnly Property BxModelObj() As ValleRo.RenleRo.ListObj
        Get
            Return ModelViewData1.ModelObj

        End Get
    End Property

    Private Sub cboManufacturer_BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboManufacturer.BxAddNewSelected

        ' add new manufacturer from within the model view

        Dim mv As DataForm.ManufacturView = New DataForm.ManufacturView
        Dim frm As DataForm.frmAddNew = Nothing
        Try

            ' Outside client/server mode the combo's update is left as it is.
            If Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER Then
                ' when working on client/server the new object will be incorporated into
                ' the combo box with the next combo.BxUpdateFromSource(), except for the current
                ' cancel-editing test-update loop, so we have to prohibit the test update-recursion:
                Me.cboManufacturer.DiscardUpdate = True

            End If

            frm = New DataForm.frmAddNew(mv)

            ' On OK the combo is reloaded so the new manufacturer is in its list before it is
            ' selected.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' new manufactur was created
                Me.cboManufacturer.BxUpdateFromSource()
                cboManufacturer.SelectedItem = mv.BxManufacturObj
            Else
                ' add new was canceled
                Dim idx As Integer
                ' If nothing was selected before, index -1 clears the selection and the add-new
                ' entry does not stay selected.
                If SelectedManuf Is Nothing Then
                    idx = -1
                Else
                    idx = cboManufacturer.Items.IndexOf(SelectedManuf)
                End If
                cboManufacturer.SelectedIndex = idx
            End If

        Catch ae As ApplicationException

            ' An ApplicationException from the add dialog is handled here by restoring the earlier
            ' selection, so it does not reach the caller.
            cboManufacturer.SelectedItem = SelectedManuf
        Finally
            ' Both the view and its dialog form are disposed on every path.
            If mv IsNot Nothing Then mv.Dispose()
            If frm IsNot Nothing Then frm.Dispose()

        End Try
    End Sub

    Private Sub cboManufacturer_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboManufacturer.SelectedValueChanged
        SelectedManuf = cboManufacturer.SelectedItem
    End Sub

    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        ' Reports every unbound field as handled, without storing the value.
        Return True
    End Function

    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        ' No unbound values are supplied, so Nothing is returned for every field.
        Return Nothing
    End Function


    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        ' not needed
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function

    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If ConfirmDelete() Then

            Try
                ' The result is a bit mask: bit value 2 marks device references and bit value 4
                ' marks position references.
                Dim iLinks As Integer = Me.ModelViewData1.IsCurrentModelLinks(Me.ModelViewData1.ModelObj)
                If iLinks <> 0 Then
                    ' there are references to this model
                    Dim sRefs As String = ""
                    Dim conj As String
                    Dim fixedLinks As Boolean = False
                    ' i = 1 tests mask 2 and i = 2 tests mask 4. For example, iLinks = 6 sets both
                    ' bits and builds "Device, Position", while iLinks = 4 builds only "Position".
                    For i As Integer = 1 To 2

                        If (iLinks And CInt(2 ^ i)) = CInt(2 ^ i) Then

                            ' A comma goes only between names, never before the first one.
                            If Len(sRefs) > 0 Then
                                conj = ", "
                            Else
                                conj = ""
                            End If

                            sRefs &= (conj)

                            Select Case i
                                Case 1
                                    sRefs &= (GetuniversalText("model_ref_device", "Device"))
                                    ' Only a device reference blocks deletion; position references
                                    ' alone lead to a confirmation prompt.
                                    fixedLinks = True
                                Case 2
                                    sRefs &= (GetuniversalText("model_ref_position", "Position"))
                            End Select
                        End If

                    Next

                    Dim sTitle As String = GetuniversalText("delete_model", "Delete Model")
                    ' A non-zero mask with neither bit set (for example 1) leaves sRefs empty and
                    ' fixedLinks False, so it also reaches the confirmation branch.
                    If fixedLinks Then
                        ' not possible to delete because device have hard reference to model
                        Dim sMsg As String = GetDialogText("cannot_delete_model", _
                           "Model '%1' is referenced from some %2. Model can't be deleted as long there are such devices defined in the database.", Me.ModelViewData1.ModelObj.ToString(), Trim(sRefs))
                        MessageBox.Show(sMsg, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        ' deletion possible, but will empty soft reference fields
                        Dim sMsg As String = GetDialogText("sure_delete_model", _
                        "Model '%1' is defined as recommended model for some positions. " & _
                        "Are you still sure you want to delete this model?", Me.ModelViewData1.ModelObj.ToString())

                        ' Only Yes deletes the model; No and Cancel both leave it in place.
                        If MessageBox.Show(sMsg, sTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Me.ModelViewData1.Delete()
                        End If
                    End If
                Else
                    Me.ModelViewData1.Delete()
                End If

            Catch sqlEx As System.Data.OleDb.OleDbException
                Throw sqlEx
            End Try

        End If

    End Sub

    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function
    Public Overrides Function ToString() As String

        ' Localized long caption for the view, which falls back to "Device model".
        Return GetFormText("ModelView", "Device model", ReturnTextTypes.LongText)
    End Function

End Class
End Namespace
