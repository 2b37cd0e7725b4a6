' Edits a user group in a form and keeps that group's linked documents in step with it. The
' constructor binds the data object to the session. It then shows or hides the site-group and
' document-link controls from session settings and permissions, and builds the layout. EndEdit
' raises a before event, commits the base edit, saves pending document-link changes against the
' group's DbCode under the PERSONGROUP parent type, and then raises an after event.
' BxUpdateFromSource and CreateNew repoint the document-link view at the current group or at code
' 0. Delete confirms, checks two bit-flag sets of references, and warns with a list of the
' referencing kinds before deleting.
Imports NorleRen
Imports RenmeNia
Imports JalriZo
Imports TalbedexLang
Imports ValleRo
Imports ValtaRa
Imports QualeRia.DataForm

Namespace DataForm
Public Class UserGroupView
    Implements IDeletable

    Public Event BxUserGroupEndEdit()
    Public Event BxUserGroupBeforeEndEdit()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The session must be set here, because the next lines read it back through
        ' UserGroupViewData1.
        UserGroupViewData1.Session = Talbedex.Session

        ' The cast to BrideLia.Session throws if the session is of another type; the label below
        ' simply mirrors the checkbox's visibility.
        chkIsSiteGroup.Visible = CType(UserGroupViewData1.Session, BrideLia.Session).AppSettings.UserSecurity.SiteGroupEnabled
        lblIsSiteGroup.Visible = chkIsSiteGroup.Visible

        'Add any initialization after the InitializeComponent() call

        DocumentLinkView.Visible = CType(Talbedex.Session, BrideLia.Session).ActionAllowed(-551)

        BxReCreateLayout()
    End Sub


    Public Overrides Sub EndEdit()
        ' The before event fires ahead of the base commit, so handlers still see the uncommitted
        ' edit.
        RaiseEvent BxUserGroupBeforeEndEdit()
        MyBase.EndEdit()
        ' If there is no group object, the document view keeps whatever parentCode it had from the
        ' last load.
        If UserGroupViewData1.UserGroupObj IsNot Nothing Then
            DocumentLinkView.parentCode = UserGroupViewData1.UserGroupObj.DbCode
        End If
        DocumentLinkView.parentTypeCode = Constants.ParentTypes.PERSONGROUP
        ' Document links are saved only when they changed; the view is then reloaded so it shows
        ' the stored state.
        If DocumentLinkView.DocumentDataChanged Then
            DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList, DocumentLinkView.GetUpdateDocumentLinkList _
                                                                            , DocumentLinkView.GetAddDocumentLinkList, DocumentLinkView.GetFriendlyName() _
                                                                            , UserGroupViewData1.GetObjectKeyFieldValue, _
                                                         DocumentLinkView.GetBeforeDocumentList, DocumentLinkView.GetAfterDocumentList)
            DocumentLinkView.BxUpdateFromSource()
        End If
        ' Raised on every EndEdit that gets this far, whether or not any documents were saved.
        RaiseEvent BxUserGroupEndEdit()
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        MyBase.BxUpdateFromSource()
        ' Without a group object, the document-link view is neither repointed nor refreshed.
        If UserGroupViewData1.UserGroupObj IsNot Nothing Then
            DocumentLinkView.parentCode = UserGroupViewData1.UserGroupObj.DbCode
            DocumentLinkView.parentTypeCode = Constants.ParentTypes.PERSONGROUP
            DocumentLinkView.BxUpdateFromSource()
        End If
    End Sub

    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        ' Resetting to 0 stops the document view from still showing the previously loaded group's
        ' links.
        DocumentLinkView.parentCode = 0
        DocumentLinkView.BxUpdateFromSource()
    End Sub

    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        ' Every unbound field is reported as handled, and the value is discarded.
        Return True
    End Function

    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        ' Unbound fields never supply a value.
        Return Nothing
    End Function

    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)

    End Function

    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
    End Function

    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        ' Nothing is checked or deleted unless the user confirms this first prompt.
        If ConfirmDelete() Then
            Try
                Dim UserGroupInUse, AccessScope As Integer
                ' Both lookups run up front, but a nonzero UserGroupInUse takes precedence and
                ' AccessScope is then ignored.
                UserGroupInUse = UserGroupViewData1.IsCurrentUserGroupLinks(UserGroupViewData1.UserGroupObj)
                AccessScope = UserGroupViewData1.IsAccessibilityUserGroupLinks(UserGroupViewData1.UserGroupObj)
                If UserGroupInUse <> 0 Then
                    Dim i As Integer
                    Dim resultStr As String = ""
                    ' Only the bits worth 2, 4 and 8 are tested. For example, with UserGroupInUse
                    ' = 10 (binary 1010), i=1 matches 2 and i=3 matches 8, so the list becomes
                    ' "Plant Node, Device".
                    For i = 1 To 3
                        If (UserGroupInUse And CInt(2 ^ i)) = CInt(2 ^ i) Then
                            ' The comma separator goes only before the second and later names.
                            resultStr &= If(Len(resultStr) > 0, ", ", "")
                            Select Case i
                                Case 1
                                    resultStr &= LangMan.GetuniversalText("user_ref_plant_node", "Plant Node")
                                Case 2
                                    resultStr &= LangMan.GetuniversalText("user_ref_position", "Position")
                                Case 3
                                    resultStr &= LangMan.GetuniversalText("user_ref_device", "Device")
                            End Select
                        End If
                    Next
                    Dim caption As String = LangMan.GetuniversalText("delete_usergroup", "Delete User Group")
                    ' %1 takes the group's text and %2 the joined list of referencing kinds.
                    Dim Message As String = LangMan.GetDialogText("sure_delete_usergroup", _
                                                                  "User Group '%1' referenced from some %2. Are you " & _
                                                                  "still sure you want to delete this user group?", _
                                                                  UserGroupViewData1.UserGroupObj.ToString, Trim(resultStr))
                    ' Only Yes deletes; No and Cancel both leave the group in place.
                    If MessageBox.Show(Message, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
                        UserGroupViewData1.Delete()
                    End If
                ElseIf AccessScope <> 0 Then
                    Dim i As Integer
                    Dim resultStr As String = ""
                    ' This uses the same scheme as above, extended to the bits worth 16 and 32 for
                    ' the calibrator and calibrator module.
                    For i = 1 To 5
                        If (AccessScope And CInt(2 ^ i)) = CInt(2 ^ i) Then
                            resultStr &= If(Len(resultStr) > 0, ", ", "")
                            Select Case i
                                Case 1
                                    resultStr &= LangMan.GetuniversalText("user_ref_plant_node", "Plant Node")
                                Case 2
                                    resultStr &= LangMan.GetuniversalText("user_ref_position", "Position")
                                Case 3
                                    resultStr &= LangMan.GetuniversalText("user_ref_device", "Device")
                                Case 4
                                    resultStr &= LangMan.GetuniversalText("user_ref_calibrator", "Calibrator")
                                Case 5
                                    resultStr &= LangMan.GetuniversalText("user_ref_calmodule", "Calibrator Module")
                            End Select
                        End If
                    Next
                    Dim caption As String = LangMan.GetuniversalText("delete_usergroup", "Delete User Group")
                    Dim Message As String = LangMan.GetDialogText("sure_delete_usergroup", _
                                                                  "User Group '%1' referenced from some %2. Are you " & _
                                                                  "still sure you want to delete this user group?", _
                                                                  UserGroupViewData1.UserGroupObj.ToString, Trim(resultStr))
                    If MessageBox.Show(Message, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = DialogResult.Yes Then
                        UserGroupViewData1.Delete()
                    End If
                Else
                    ' A group with neither kind of reference is deleted with no second prompt.
                    UserGroupViewData1.Delete()
                End If
            Catch ex As OleDb.OleDbException
                Throw ex
            End Try
        End If
    End Sub

    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("UserGroupView", "User Group", CType(1, LangMan.ReturnTextTypes))
    End Function

End Class
End Namespace
