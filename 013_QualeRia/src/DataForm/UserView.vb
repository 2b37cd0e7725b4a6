' Provides the editing view for one user record, built on a data-bound base view.
' BxUpdateFromSource refreshes the linked documents and the visibility of the mobile check boxes.
' Without LDAP it also sets the visibility and navigation chain of the password and release
' buttons, and it finishes by rebuilding the layout. CreateNew sets bPasswordRequired, and EndEdit
' refuses to save while it is set. butPassword_Click saves through the base class, opens
' frmPassword and clears the flag on OK. bNewUser lets CancelEdit delete a record that was saved
' only to reach the password dialog. The unbound PERSON.ATTEMPTCOUNT field drives the lock label
' and the release button.
Option Strict On
Option Explicit On

Imports BrideLia.DataAware
Imports System.ComponentModel
Imports BrideLia
Imports ValtaRa
Imports ValleRo
Imports ValleRo.RenleRo
Imports TalbedexLang.LangMan


Namespace DataForm
Public Class UserView
    Inherits RenmeNia.DtViewBase
    Implements IDeletable


    ''' <summary>
    ''' Raised by EndEdit only after the password check and the base save have both succeeded.
    ''' </summary>
    Public Event BxUserEndEdit()

    ''' <summary>
    ''' Raised by EndEdit after the password check passes and before the base save runs.
    ''' </summary>
    Public Event BxBeforeUserEndEdit()

    ''' <summary>
    ''' While True, EndEdit shows a warning and throws instead of saving.
    ''' </summary>
    Private bPasswordRequired As Boolean = False

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        ' The data component gets the shared session here, before any other member of this class
        ' reads UserViewData1.Session.
        UserViewData1.Session = Talbedex.Session


        'Formitum láthatóságának beállítása üzemeltetési jog alapján
        Me.DocumentLinkView.Visible = DirectCast(Talbedex.Session, Session).ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LINK_VIEW)

    End Sub

    ''' <summary>
    ''' True while a record that butPassword_Click saved during an add is still unconfirmed, and
    ''' CancelEdit deletes that record. EndEdit and CancelEdit reset it, and so do both failure
    ''' paths of the password button.
    ''' </summary>
    Private bNewUser As Boolean = False


    ''' <summary>
    ''' Runs the base refresh first so that UserViewData1.UserObj reflects the current record before
    ''' it is used below.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        MyBase.BxUpdateFromSource()

        ' With no user object loaded, the document link view keeps whatever parent it had before.
        If UserViewData1.UserObj IsNot Nothing Then
            Me.DocumentLinkView.parentCode = UserViewData1.UserObj.DbCode
            Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.PERSON
            Me.DocumentLinkView.BxUpdateFromSource()
        End If

        'Ha a dugdosi modul van mobil opcioval
        Dim bShowMobileCheckBoxes As Boolean = DirectCast(Talbedex.Session, Session).GetSAMModuleOptions.OptionMobileSecurityPlus AndAlso DirectCast(Talbedex.Session, Session).AppSettings.GeneralSettings.MobileSecurityPlus
        'Láthatósága állítása
        Me.chkMobileUser.Visible = bShowMobileCheckBoxes
        ' The boxes show only when the module option and the general setting are both on.
        Me.chkMobileSupervisor.Visible = bShowMobileCheckBoxes

        If Not DirectCast(UserViewData1.Session, Session).AppSettings.LDAP.UseLDAPAuthentication Then
            ' The password button applies only without LDAP. It appears when password security is
            ' on and editing is allowed, or when the shown user is the logged-in one. CreateNew
            ' repeats this condition for bPasswordRequired.
            If (DirectCast(UserViewData1.Session, Session).AppSettings.UserSecurity.Password AndAlso UserViewData1.EditAllowed) Or (UserViewData1.UserObj IsNot Nothing AndAlso UserViewData1.UserObj.DbCode = DirectCast(Talbedex.Session, Session).User.DbCode) Then
                'Ha van jelszó varázsló az felhasználó csoportok és jogosultságok menüben nem azt a gombot használják
                Me.butPassword.Visible = True

                ' The release button is taken out of the main chain and placed parallel to the
                ' password button. The intended order is txtNote, then butPassword, then
                ' DocumentLinkView. Each link is set only when it is empty, so a chain that was
                ' already built is kept on repeated refreshes.
                Me.butReleaseUser.BxPreviousField = Nothing
                Me.butReleaseUser.BxParallelField = Nothing
                If Me.butPassword.BxPreviousField Is Nothing Then
                    Me.butPassword.BxPreviousField = Me.txtNote
                End If
                If Me.butPassword.BxParallelField Is Nothing Then
                    Me.butPassword.BxParallelField = Me.butReleaseUser
                End If
                If Me.butReleaseUser.BxParallelParentField Is Nothing Then
                    Me.butReleaseUser.BxParallelParentField = Me.butPassword
                End If
                If Me.DocumentLinkView.BxPreviousField Is Nothing Then
                    Me.DocumentLinkView.BxPreviousField = Me.butPassword
                End If
            Else
                ' With the password button hidden, the chain becomes txtNote, then butReleaseUser,
                ' then DocumentLinkView.
                Me.butPassword.Visible = False
                Me.butPassword.BxPreviousField = Nothing
                Me.butPassword.BxParallelField = Nothing
                If Me.butReleaseUser.BxPreviousField Is Nothing Then
                    Me.butReleaseUser.BxPreviousField = Me.txtNote
                End If
                Me.butReleaseUser.BxParallelField = Nothing
                ' DocumentLinkView is also re-pointed when it still refers to the now hidden
                ' password button, which the check above would otherwise leave in place.
                If Me.DocumentLinkView.BxPreviousField Is Nothing OrElse Me.DocumentLinkView.BxPreviousField Is Me.butPassword Then
                    Me.DocumentLinkView.BxPreviousField = Me.butReleaseUser
                End If
            End If
        End If

        'Feloldja a 4000 karakteres korlátot
        Me.txtNote.MaxLength = 4000


        ' Rebuilt last, so that every visibility and chain change above is reflected in the
        ' layout.
        BxReCreateLayout()

    End Sub

    ''' <summary>
    ''' Runs the base class's new-record setup before preparing this view's own state.
    ''' </summary>
    Public Overrides Sub CreateNew()
        MyBase.CreateNew()

        ' Parent code 0 makes the link view show no documents of an earlier user, because the new
        ' record has no DbCode yet.
        Me.DocumentLinkView.parentCode = 0
        Me.DocumentLinkView.BxUpdateFromSource()

        ' The supervisor box can be edited only when the data component allows it, and EndEdit or
        ' CancelEdit re-enables it afterwards.
        Me.chkSupervisor.Enabled = UserViewData1.IsSupervisorEditAllowed
        'Ha van jelszó varázsló az felhasználó csoportok és jogosultságok menüben nem azt a gombot használják
        bPasswordRequired = (Not DirectCast(UserViewData1.Session, Session).AppSettings.LDAP.UseLDAPAuthentication) AndAlso _
            ((DirectCast(UserViewData1.Session, Session).AppSettings.UserSecurity.Password AndAlso UserViewData1.EditAllowed) OrElse _
            (UserViewData1.UserObj IsNot Nothing AndAlso UserViewData1.UserObj.DbCode = DirectCast(Talbedex.Session, Session).User.DbCode))


    End Sub

    Public Overrides Sub BeginEdit()

        MyBase.BeginEdit()
        Me.chkSupervisor.Enabled = UserViewData1.IsSupervisorEditAllowed

    End Sub

    ''' <summary>
    ''' Runs the base cancel first, then removes a record that the password button saved during this
    ''' add, then resets both flags.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()

        If bNewUser Then
            UserViewData1.Delete()
        End If
        bNewUser = False
        bPasswordRequired = False

        Me.chkSupervisor.Enabled = True

    End Sub

    Public Overrides Sub EndEdit()

        ' This is set in CreateNew when the password button applies. It is cleared only when the
        ' password dialog returns OK, or when the edit ends or is cancelled. So a new user cannot
        ' be saved until a password has been set.
        If bPasswordRequired Then
            ' Both texts come from the language manager, with the English strings as the fallback.
            Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("save_caption", "Save")
            Dim sMsg As String = TalbedexLang.LangMan.GetDialogText("password_required", "User must have password defined before it can be saved.")
            MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' MessageHandled is set because the warning has already been shown to the user.
            Dim BxEx As New BxInvalidDataException("", "", "")
            BxEx.MessageHandled = True
            Throw BxEx
        End If

        ' The order is: before event, base save, after event. If the base save throws, the after
        ' event and the document link save are skipped.
        RaiseEvent BxBeforeUserEndEdit()
        MyBase.EndEdit()

        RaiseEvent BxUserEndEdit()

        bNewUser = False
        ' A new user gets its DbCode only from the save, so the document links are re-parented
        ' here rather than keeping the 0 set in CreateNew.
        If UserViewData1.UserObj IsNot Nothing Then Me.DocumentLinkView.parentCode = UserViewData1.UserObj.DbCode
        Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.PERSON

        'Ha változtak dokumentum linkek, mentés az adatbázisba
        If DocumentLinkView.DocumentDataChanged Then

            ' Document link changes are saved only after the user record itself, keyed by the
            ' user's key field value, and the view is then reloaded from the database.
            DocumentLinkView.DocumentLinkList.SaveDocumentList(DocumentLinkView.GetDeleteDocumentLinkList, _
                                                               DocumentLinkView.GetUpdateDocumentLinkList, _
                                                               DocumentLinkView.GetAddDocumentLinkList, _
                                                               DocumentLinkView.GetFriendlyName, _
                                                               UserViewData1.GetObjectKeyFieldValue,
                                                               DocumentLinkView.GetBeforeDocumentList,
                                                               DocumentLinkView.GetAfterDocumentList)
            DocumentLinkView.BxUpdateFromSource()
        End If

        Me.chkSupervisor.Enabled = True

        ' Clearing the flag here also covers an edit in which the password dialog was never
        ' opened.
        bPasswordRequired = False


    End Sub

#Region "Password"
    ''' <summary>
    ''' When an edit is active, the record is saved first so that frmPassword gets a valid DbCode,
    ''' and edit mode is then re-entered. When no edit is active, the dialog opens directly on the
    ''' stored user.
    ''' </summary>
    Private Sub butPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPassword.Click

        If BxEditActiveFlag Then
            Try
                ' The record is saved below so that a new user has a DbCode for frmPassword. The
                ' flag lets CancelEdit delete that saved record if the user later cancels the
                ' add.
                If BxAddNewFlag Then bNewUser = True
                ' This calls the base save directly, which skips the password check in this
                ' class's EndEdit. Otherwise a new user could never reach the password dialog.
                MyBase.EndEdit()
                ' Commits the save at once and opens a new transaction, so the rest of the edit
                ' still runs inside a transaction.
                If DirectCast(UserViewData1.Session, Session).IsTransactionPending Then
                    DirectCast(UserViewData1.Session, Session).CommitTransaction()
                    DirectCast(UserViewData1.Session, Session).BeginTransaction()
                End If
                ' Re-enters edit mode through the base class, which skips this class's BeginEdit,
                ' so the supervisor box is set on the next line instead.
                MyBase.BeginEdit()
                Me.chkSupervisor.Enabled = UserViewData1.IsSupervisorEditAllowed
            Catch bEx As BxInvalidDataException
                ' A validation failure ends the click without showing the dialog, and the record
                ' is not marked as saved for CancelEdit.
                bNewUser = False
                Exit Sub
            Catch ex As Exception
                ' Any other error is shown in a message box before the click ends, and bNewUser is
                ' reset here too.
                MessageBox.Show(ex.Message.ToString, "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                bNewUser = False
                Exit Sub
            End Try
        End If


        Dim frmpass As New frmPassword(UserViewData1.UserObj.DbCode, Me.txtUserName.Text, Me.txtUserID.Text, False)
        frmpass.ShowDialog()
        ' Only an OK result clears the save block and commits the password change. Any other
        ' result leaves bPasswordRequired unchanged.
        If frmpass.DialogResult = DialogResult.OK Then
            bPasswordRequired = False
            If DirectCast(UserViewData1.Session, Session).IsTransactionPending Then
                DirectCast(UserViewData1.Session, Session).CommitTransaction()
                DirectCast(UserViewData1.Session, Session).BeginTransaction()
            End If

        End If
        ' The dialog is disposed on every path that reaches ShowDialog.
        frmpass.Dispose()

        Me.chkSupervisor.Enabled = True


        'Csak hogy a ha több jelszóváltoztatást végeznek egymás után, akkor ugyanúgy sorba legyen rendezve a lista
        MyBase.BxUpdateFromSource()
    End Sub



#End Region

    ''' <summary>
    ''' Every call returns True, whatever the field. Example: with user lock on, an allowed limit of
    ''' 3 and a value of 3, the lock label and the release button become visible.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        If (sTable = "PERSON") And (sField = "ATTEMPTCOUNT") Then
            ' Ha megváltozott a login próbálkozás, újra meg kell vizsgálni, hogy a user le van-e zárva.
            ' Ez akkor fordulhat elő, ha újra megnyitva az Opciók ablakot, hogy feloldottam-e.
            If (UserViewData1.EditAllowed) AndAlso (DirectCast(UserViewData1.Session, Session).AppSettings.UserSecurity.UserLock) AndAlso (CInt(value) >= DirectCast(UserViewData1.Session, Session).AppSettings.UserSecurity.IllegalLoginAttemps) Then
                Me.lblUserLocked.Visible = True
                Me.butReleaseUser.Visible = True
            Else
                Me.lblUserLocked.Visible = False
                Me.butReleaseUser.Visible = False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Yields 0 attempts only when the lock label is hidden, so after butReleaseUser hides it, the
    ''' count reads back as 0. Every other case yields Nothing.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        If (sTable = "PERSON") And (sField = "ATTEMPTCOUNT") Then
            ' Ha nincs läthatóan lezárva, akkor visszatér 0 próbálkozással
            If Not Me.lblUserLocked.Visible Then
                Return 0
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' ATTEMPTCOUNT gets an empty friendly text, and all other fields go to the base class.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
        If (sTable = "PERSON") And (sField = "ATTEMPTCOUNT") Then
            ' Nem változhat, ezért nincs KV érték.
            Return ""
        Else
            Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
        End If
    End Function

    ''' <summary>
    ''' Mirrors BxRequestUnboundFriendlyValue for the old value, so ATTEMPTCOUNT again gets an empty
    ''' text.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
        If (sTable = "PERSON") And (sField = "ATTEMPTCOUNT") Then
            ' Nem változhat, ezért nincs KV érték.
            Return ""
        Else
            Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
        End If
    End Function


    ''' <summary>
    ''' The checks run in order: the logged-in user is refused, a general confirmation follows, then
    ''' a supervisor warning. Next comes the last-supervisor block and then the reference warning,
    ''' with deletion only after all of them pass.
    ''' </summary>
    Public Sub Delete() Implements ValleRo.IDeletable.Delete
        If UserViewData1.IsLoggedUser(UserViewData1.UserObj) Then
            Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("delete_user", "Delete User")
            Dim sMsg As String = TalbedexLang.LangMan.GetDialogText("delete_not_allowed", "Currently logged user may not be deleted.")
            MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Hibaüzenet
        Else
            If (ConfirmDelete()) Then
                Try
                    If UserViewData1.IsSupervisor(UserViewData1.UserObj) Then
                        'aktuális felhasználó a legutolsó admin vagy supervisor
                        Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("delete_user", "Delete User")
                        Dim sMsg As String = TalbedexLang.LangMan.GetDialogText("sure_delete_supervisor", "The selected user '%1' is a supervisor. Are you still sure you want to delete this user?", UserViewData1.UserObj.ToString)
                        If MessageBox.Show(sMsg, sCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        Else
                            ' This check comes after the user has already agreed to delete a
                            ' supervisor.
                            If UserViewData1.IsLastSupervisor(UserViewData1.UserObj) Then
                                'utolsó supervisor nem törölhető
                                sCaption = TalbedexLang.LangMan.GetuniversalText("delete_user", "Delete User")
                                sMsg = TalbedexLang.LangMan.GetDialogText("last_supervisor", "The selected user '%1' is the last supervisor in the database. It can not be deleted.", UserViewData1.UserObj.ToString)
                                MessageBox.Show(sMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                        End If
                    End If

                    ' A nonzero result is a bit mask: bit 2^a is set when the user is referenced
                    ' from reference type a.
                    Dim nResult As Integer = UserViewData1.IsCurrentUserLinks(UserViewData1.UserObj)
                    If nResult <> 0 Then
                        Dim sText As String = ""
                        ' Walks the enum range from PLANT_NODE to QUERY and builds a
                        ' comma-separated list of the referenced types for the warning. Example:
                        ' with the bits for POSITION and QUERY set, it gives "Position, Query".
                        For a As Integer = EnumUserReferenceTypes.PLANT_NODE To EnumUserReferenceTypes.QUERY
                            If (nResult And CInt(2 ^ a)) = CInt(2 ^ a) Then
                                sText = sText & If(Len(sText) > 0, ", ", "")
                                Select Case a
                                    Case EnumUserReferenceTypes.PLANT_NODE
                                        sText = sText & TalbedexLang.LangMan.GetuniversalText("user_ref_plant_node", "Plant Node")
                                    Case EnumUserReferenceTypes.POSITION
                                        sText = sText & TalbedexLang.LangMan.GetuniversalText("user_ref_position", "Position")
                                    Case EnumUserReferenceTypes.DEVICE
                                        sText = sText & TalbedexLang.LangMan.GetuniversalText("user_ref_device", "Device")
                                    Case EnumUserReferenceTypes.PROCEDURE
                                        sText = sText & TalbedexLang.LangMan.GetuniversalText("user_ref_procedure", "Calibration Procedure")
                                    Case EnumUserReferenceTypes.QUERY
                                        sText = sText & TalbedexLang.LangMan.GetuniversalText("user_ref_query", "Query")
                                End Select
                            End If
                        Next

                        Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("delete_user", "Delete User")
                        Dim sMsg As String = TalbedexLang.LangMan.GetDialogText("sure_delete_user", "User '%1' is referenced from some %2. Are you still sure you want to delete this user?", UserViewData1.UserObj.ToString, Trim(sText))
                        ' Only Yes deletes. No and Cancel both leave the record as it is.
                        If MessageBox.Show(sMsg, sCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            UserViewData1.Delete()
                        End If
                    Else
                        ' With no references at all, the user is deleted without a further prompt.
                        UserViewData1.Delete()
                    End If
                Catch ex As System.Data.OleDb.OleDbException
                    ' Ha nincsen törölhetőség, hiba!
                    Throw ex
                End Try
            Else
                ' Törlés megszakítása!
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The lock is released in the database at once only when the view is not editing. While
    ''' editing, hiding the label makes BxRequestUnboundValue report 0 attempts for the save.
    ''' </summary>
    Private Sub butReleaseUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butReleaseUser.Click
        If Not Me.UserViewData1.IsEditing Then
            UserViewData1.ReleaseUserLock(UserViewData1.UserObj)
        End If
        Me.lblUserLocked.Visible = False
        Me.butReleaseUser.Visible = False
    End Sub

    ''' <summary>
    ''' Lets callers outside the class rebuild the layout, for example after changing field
    ''' visibility.
    ''' </summary>
    Public Sub BxRefreshLayout()
        BxReCreateLayout()
    End Sub

    ''' <summary>
    ''' Adds no behavior of its own and returns the base class's name.
    ''' </summary>
    Protected Overloads Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    ''' <summary>
    ''' The view's caption text comes from the form texts under the "UserView" key.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return GetFormText("UserView", "User", ReturnTextTypes.Caption)
    End Function

End Class
End Namespace
