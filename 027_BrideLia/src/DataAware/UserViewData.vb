' Creates, edits and deletes one user held as a PERSON row, with validation, audit trail entries
' and refresh signals to other views. ExecuteQuery seeds a new row or loads the user by DbCode.
' ValidateChanges enforces the field and supervisor rules. On edit, when DbhUser.GetIfInResult is
' true, StoreChanges keeps the old row, marks it not newest and stores the edit as a new row with
' a new CODE. It then moves session links, password, group membership and document history from
' the old code to the new one. The caller fills BeforeEditUserList and AfterEditUserList before
' storing so that group changes get logged.
Imports System.Data
Imports ValleRo.RenleRo
Imports FensaVik
Imports FensaVik.DbhUser
Imports ValleRo

Namespace DataAware

    ' ''' <summary>
    ' ''' Concrete Data form base class for User form.
    ' ''' </summary>
    Public NotInheritable Class UserViewData

        Inherits DataFormBase

        Implements IDeletable

#Region "Properties"

        ' Stores the list of groups before edit
        Private _BeforeEditUserList As ArrayList

        ' Stores the list of groups after edit
        Private _AfterEditUserList As ArrayList

        ''' <summary>
        ''' Read-only snapshot of one group check box: its code, whether it was checked and its
        ''' display text. StoreChanges pairs before and after entries by Code and logs those whose
        ''' Checked differs.
        ''' </summary>
        <Serializable()>
        Public Class OrigUIData

            Public ReadOnly Code As Integer
            Public ReadOnly [Checked] As Boolean
            Public ReadOnly Txt As String

            Public Sub New(ByVal code As Integer, ByVal [checked] As Boolean, ByVal txt As String)
                Me.Code = code
                Me.Checked = [checked]
                Me.Txt = txt

            End Sub

        End Class

#End Region

#Region "Methods"

        ' Added in order to possibly customize the UserView by inheritance.
        Protected Overrides Sub TypeSupported(ByVal renleRo As Base)
            ' A Nothing argument is not a User and so reaches renleRo.GetType(), which throws.
            If TypeOf renleRo Is User = False Then Throw New NotSupportedException(Me.GetType().ToString & " can't handle objects of type" & renleRo.GetType().ToString)
        End Sub

        ''' <summary>
        ''' Hidden from design-time property grids. The value lives in the base field _bxBaseObj,
        ''' and ValidateChanges treats Nothing as a new user.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property UserObj() As User
            Get
                Return _bxBaseObj
            End Get
            Set
                _bxBaseObj = Value
            End Set
        End Property

        ''' <summary>
        ''' Edit, add and delete are all gated by the same action code.
        ''' </summary>
        Public Overrides Function EditAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
        End Function

        Public Overrides Function AddAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
        End Function

        Public Overrides Function DeleteAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
        End Function

#Region "Methods for the Audit Trail"

        ''' <summary>
        ''' Group snapshot taken before the edit. StoreChanges logs nothing when this list is
        ''' Nothing or empty.
        ''' </summary>
        Public Property BeforeEditUserList() As ArrayList
            Get
                Return _BeforeEditUserList
            End Get
            Set(ByVal Value As ArrayList)
                _BeforeEditUserList = Value
            End Set
        End Property

        ''' <summary>
        ''' Group snapshot after the edit. Entries with no matching Code in the before list are
        ''' never logged.
        ''' </summary>
        Public Property AfterEditUserList() As ArrayList
            Get
                Return _AfterEditUserList
            End Get
            Set(ByVal Value As ArrayList)
                _AfterEditUserList = Value
            End Set
        End Property

#End Region

#End Region
        Friend Property dalUser() As dalUser
            Get
                Return _dal
            End Get
            Set
                _dal = Value
            End Set
        End Property

        Protected Overrides Function GetDataSet() As DataSet
            Return dalUser.DsUser1
        End Function
        Public Sub New(ByVal session As DataAwareSession)
            MyBase.New(session)
            ' Each form gets its own dalUser, so its DsUser1 is not shared with other forms.
            dalUser = New FensaVik.dalUser()
        End Sub
        Public Sub New()
            Me.New(Nothing)
        End Sub

        ''' <summary>
        ''' Depends on the logged-in user's flag, not on the user being edited.
        ''' </summary>
        Public Function IsSupervisorEditAllowed() As Boolean
            Return Session.User.Supervisor
        End Function

        Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
            Dim drNewPersonRow As dsUser.PERSONRow

            'This code was up to now by LoadUser of User
            If currentState = States.ADD_NEW Then
                ' A new row starts with an empty name, a fixed PASSWORD value, today's date as
                ' LASTPWC, zero attempts, ISNEWEST 1 and REMOVED 0, so the typed columns hold
                ' values before the UI fills them.
                drNewPersonRow = dalUser.DsUser1.PERSON.NewPERSONRow()
                drNewPersonRow.NAME = ""
                drNewPersonRow.PASSWORD = "2jvs9a7uKs1yCo/ttUAQoC/SBmb="
                drNewPersonRow.LASTPWC = Today
                drNewPersonRow.ATTEMPTCOUNT = 0
                drNewPersonRow.ISNEWEST = 1
                drNewPersonRow.REMOVED = 0
                dalUser.DsUser1.PERSON.AddPERSONRow(drNewPersonRow)
            ElseIf currentState = States.READ Or currentState = States.EDIT Then
                With dalUser.daUser
                    ' Requires UserObj to be set for READ or EDIT; the PERSON table receives every
                    ' row the query returns for that CODE.
                    .SelectCommand.Parameters.Item("CODE").Value = UserObj.DbCode
                    .Fill(dalUser.DsUser1, "PERSON")
                End With
            Else
                Throw New NotSupportedException
            End If

        End Sub

        Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)

            ' Checks run in order and the first failure throws, so only one error reaches the UI.
            ' Each message comes from UIText, with the English text as fallback.
            If dataFromUI("PERSON")("NAME").ToString = "" Then
                Throw New BxInvalidDataException("PERSON", "NAME", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
            ElseIf dataFromUI("PERSON")("ID").ToString = "" Then
                Throw New BxInvalidDataException("PERSON", "ID", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
            ElseIf Session.DbhUser.IsExistingUserId(UserObj, CStr(dataFromUI("PERSON")("ID")), _session) Then
                Throw New BxInvalidDataException("PERSON", "ID", _session.UIText.GetMessageText("userid_already_exists", "User ID already exists in the database. Enter new User ID"))
            ElseIf CInt(dataFromUI("PERSON")("ISMOBILESUPERVISOR")) = 1 AndAlso CInt(dataFromUI("PERSON")("ISMOBILEUSER")) = 0 Then
                Throw New BxInvalidDataException("PERSON", "ISMOBILESUPERVISOR", _session.UIText.GetMessageText("err_supervisor_not_user", "A mobile supervisor need also to be an mobile user."))
            ElseIf CInt(dataFromUI("PERSON")("ISMOBILEUSER")) = 1 Then
                Dim userId As String = CStr(dataFromUI("PERSON")("ID"))
                If Not ValleRo.Helpers.IsTextMobileCompatiable(userId) Then
                    ' %1 in the message is filled with the allowed special characters from
                    ' ValleRo.Helpers.
                    Throw New BxInvalidDataException("PERSON", "ID", _session.UIText.GetMessageText("err_id_not_supported", "The User ID contains characters that aren't allowed for mobile users. The allowed characters are: %1", ValleRo.Helpers.GetSpecialCharactersString()))
                End If
            End If

            ' Reading a DBNull column of a typed row raises StrongTypingException. Catching it
            ' here means a stored ISSUPERVISOR of NULL skips the last-supervisor check.
            Try
                If UserObj IsNot Nothing Then '- not new user
                    If dalUser.DsUser1.PERSON(0).ISSUPERVISOR = 1 Then '-had been supervisor
                        If CBool(dataFromUI("PERSON")("ISSUPERVISOR")) = False Then '- no longer supervisor
                            ' Only a change from supervisor to non-supervisor is checked, so
                            ' demoting the last supervisor is refused.
                            If DbhUser.GetIfLastSupervisor(UserObj, _session) Then '- user is the last supervisor
                                Throw New BxInvalidDataException("PERSON", "ID", _session.UIText.GetMessageText("user_last_supervisor", "This User is the last supervisor and it can not be defined as non supervisor."))
                            End If
                        End If
                    End If
                End If
            Catch ex As StrongTypingException
                'Do Nothing
            End Try

        End Sub

        Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
            ' Create a new record for the user in the table PERSON
            ' because a modified record shall be considered as a new record.
            Dim bIfAddedNew As Boolean = False
            ' Holds the stored ISMOBILEUSER before the edit, or Nothing for DBNull. It stays False
            ' for ADD_NEW, which counts as not a mobile user below.
            Dim bIfMoblePasswordChanged As Object = False
            ' Captured before any row is appended, so it is the code the session user had before
            ' this save.
            Dim previousCode As Integer = dalUser.DsUser1.PERSON(0).CODE
            If currentState = DataFormBase.States.EDIT Then
                bIfMoblePasswordChanged = If(dalUser.DsUser1.Tables("PERSON").Rows(0)("ISMOBILEUSER") Is DBNull.Value, Nothing, dalUser.DsUser1.Tables("PERSON").Rows(0)("ISMOBILEUSER"))

                ' When versioning applies, the loaded row is kept with ISNEWEST 0 and a blank row
                ' is appended for the new values.
                If DbhUser.GetIfInResult(UserObj, _session) Then
                    bIfAddedNew = True
                    dalUser.DsUser1.PERSON(0).ISNEWEST = 0
                    Dim drNewPersonRow As dsUser.PERSONRow
                    drNewPersonRow = dalUser.DsUser1.PERSON.NewPERSONRow()
                    dalUser.DsUser1.PERSON.AddPERSONRow(drNewPersonRow)
                End If
            End If
            ' The UI always writes to the last row: index 0 for a plain edit or a new user, 1 when
            ' a version row was appended to one loaded row.
            Dim rowIndex As Integer = dalUser.DsUser1.PERSON.Count - 1
            dataFromUI("PERSON").UpdateToDataset(dalUser.DsUser1, rowIndex)
            dalUser.DsUser1.PERSON(rowIndex).ISNEWEST = 1

            ' Example: ISMOBILEUSER before Nothing or 0 and after 1 clears MOBILEPASSWORD and
            ' MOBILEPASSWORDDATE on the stored row. When it was already 1, both columns are left
            ' alone.
            Dim bIfMoblePasswordChanged2 As Object = If(dalUser.DsUser1.Tables("PERSON").Rows(rowIndex)("ISMOBILEUSER") Is DBNull.Value, Nothing, dalUser.DsUser1.Tables("PERSON").Rows(rowIndex)("ISMOBILEUSER"))
            'The Password of User must contain the date of change
            If (bIfMoblePasswordChanged2 IsNot Nothing AndAlso CBool(bIfMoblePasswordChanged2)) And
                ((bIfMoblePasswordChanged Is Nothing OrElse Not CBool(bIfMoblePasswordChanged))) Then
                Me.dalUser.DsUser1.Tables("PERSON").Rows(rowIndex)("MOBILEPASSWORDDATE") = DBNull.Value
                Me.dalUser.DsUser1.Tables("PERSON").Rows(rowIndex)("MOBILEPASSWORD") = DBNull.Value
            End If

            Try
                ' One Update sends both the modified old row and any appended row.
                dalUser.daUser.Update(dalUser.DsUser1)

                If currentState = States.ADD_NEW Or (currentState = States.EDIT And bIfAddedNew) Then
                    Dim iCodeLastAddedRecord As Integer
                    ' The newly inserted CODE is read within the session transaction, then DsUser1
                    ' is reloaded with just that record and rowIndex is recomputed for it.
                    iCodeLastAddedRecord = Helpers.GetCodeForLastAddedRecord("PERSON", "CODE", _session.DbConnection, _session.DbTransaction)
                    dalUser.DsUser1.Clear()
                    dalUser.daUser.SelectCommand.Parameters.Item("CODE").Value = iCodeLastAddedRecord
                    dalUser.daUser.Fill(dalUser.DsUser1, "PERSON") ' the record that just been added shall be filled to dataset.
                    rowIndex = dalUser.DsUser1.PERSON.Count - 1
                End If
            Catch ex As Exception
                Throw ex
            End Try

            ' For a new user that just been added, the PERSONCODE must be same as the CODE
            If currentState = States.ADD_NEW Then
                dalUser.DsUser1.PERSON(rowIndex).PERSONCODE = dalUser.DsUser1.PERSON(rowIndex).CODE
                ' A second Update is needed because CODE is known only after the insert and
                ' refill.
                dalUser.daUser.Update(dalUser.DsUser1)
            End If

            ' origUserObj keeps the old code for relinking. UserObj is rebuilt from the stored
            ' row, so later key lookups and audit entries use the new record.
            Dim origUserObj = UserObj '- snap the last UserObj
            UserObj = New User(dalUser.DsUser1.PERSON(rowIndex).NAME, dalUser.DsUser1.PERSON(rowIndex).CODE)

            'Update the user links in the current session if any changes.
            'User can change his own user details when out of a session.
            'User is always assigned a new code when he changes details. We must track him in active.
            'Also update the password if it was changed and update all the permantent references.
            If currentState = States.EDIT And bIfAddedNew Then
                Dim iCurrentUserID As Integer
                iCurrentUserID = IsCurrentUserLinks(origUserObj)
                ' IsCurrentUserLinks returns 0 when the old user has no current links, and then
                ' relinking is skipped.
                If iCurrentUserID <> 0 Then
                    DbhUser.UpdateCurrentUserLinks(iCurrentUserID, origUserObj, UserObj.DbCode, _session)
                End If
                DbhUser.UpdatePassword(origUserObj, UserObj.DbCode, _session)
                ' Mode 1 passes the old and the new user code, moving group memberships to the new
                ' record.
                DbhUser.UpdateUserInGroup(1, origUserObj.DbCode, UserObj.DbCode, _session)
                ' The document list also needs to be updated when directory changes
                ' (this function also updates history list)
                If origUserObj.DbCode <> UserObj.DbCode Then
                    DbhDocumentLink.CreateDocumentListHistory(origUserObj.DbCode, UserObj.DbCode, ValtaRa.Constants.ParentTypes.PERSON, _session)
                End If
            End If

            'update the current session user
            If currentState = States.EDIT AndAlso Session.User.DbCode = previousCode Then
                UserObj.Supervisor = If(dalUser.DsUser1.PERSON(rowIndex).ISSUPERVISOR = 1, True, False)
                UserObj.MobileUser = If(dalUser.DsUser1.PERSON(rowIndex).ISMOBILEUSER = 1, True, False)
                UserObj.UserID = dalUser.DsUser1.PERSON(rowIndex).ID
                ' reload the current user to get the current permissions
                Session.RefreshUserData(UserObj)
            End If

            'creates audit trail entry for new user added
            If currentState = States.ADD_NEW Then
                ' The key value comes from the rebuilt UserObj, so it names the stored record.
                If Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(UserObj), Me.GetObjectKeyFieldValue, Session.User.DbCode, "", Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)
                End If

            ElseIf currentState = States.EDIT Then

                'create audit trail entry for each group a user was added or removed from
                'get each UserOrigUIData pair from the audit trail list
                If Session.AppSettings.AuditTrail.Enabled Then

                    Dim iArrItemBeforeEdit As UserViewData.OrigUIData
                    Dim iArrItemAfterEdit As UserViewData.OrigUIData

                    ' Nested loops compare every before entry with every after entry. Example:
                    ' before {7, True, "Sales"} and after {7, False} log one Modified entry for
                    ' "Groups/Sales" with True and False.
                    If Not _AfterEditUserList Is Nothing AndAlso _AfterEditUserList.Count > 0 Then

                        If _BeforeEditUserList IsNot Nothing AndAlso _BeforeEditUserList.Count > 0 Then

                            'compare each UserOrigUIData pair and 
                            'create audit trail entry only for the check box that has been checked or unchecked
                            For Each iArrItemBeforeEdit In _BeforeEditUserList

                                For Each iArrItemAfterEdit In _AfterEditUserList

                                    If iArrItemBeforeEdit.Code = iArrItemAfterEdit.Code Then

                                        If iArrItemBeforeEdit.Checked <> iArrItemAfterEdit.Checked Then

                                            _session.DbhAuditTrail.ProcessAuditTrailLog(
                                                Session.DbhAuditTrail.GetFriendlyObjectName(UserObj),
                                                Me.GetObjectKeyFieldValue,
                                                Session.User.DbCode,
                                                "",
                                                Session.UIText.GetuniversalText("MODIFIED", "Modified"),
                                                "",
                                                "",
                                                Session.UIText.GetuniversalText("Groups", "Groups") & "/" & iArrItemBeforeEdit.Txt,
                                                iArrItemBeforeEdit.Checked.ToString(),
                                                iArrItemAfterEdit.Checked.ToString(),
                                                False, 0, False)
                                        End If
                                    End If
                                Next

                            Next

                        End If

                    End If

                End If

            End If

        End Sub

        Public Overrides Function GetObjectKeyFieldValue() As String
            Return Session.DbhUser.ObjectKeyFieldValue(UserObj, _session)
        End Function

        ''' <summary>
        ''' Does nothing while UserObj is Nothing. The audit entry is written before deletion and
        ''' uses UserObj.ToString as its key. Afterwards both tree views and GroupUserList are
        ''' signalled to refresh.
        ''' </summary>
        Public Sub Delete() Implements IDeletable.Delete

            If Not (UserObj Is Nothing) Then
                If Session.AppSettings.AuditTrail.Enabled Then
                    _session.DbhAuditTrail.ProcessAuditTrailLog(Session.DbhAuditTrail.GetFriendlyObjectName(UserObj), UserObj.ToString, Session.User.DbCode, "", Session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", "", "", "", False, 0, False)
                End If
                DeleteUser(UserObj, _session)

                _session.SignalUpdateTo(GetType(UserGroupTreeView))
                _session.SignalUpdateTo(GetType(UserTreeView))
                _session.SignalUpdateTo(GetType(GroupUserList))

            End If

        End Sub

        ''' <summary>
        ''' The returned integer is used by StoreChanges as an id, with 0 meaning no links.
        ''' </summary>
        Public Function IsCurrentUserLinks(ByVal user As User) As Integer
            Return DbhUser.GetIfCurrentUserLinks(user, _session)
        End Function

        Public Function IsSupervisor(ByVal user As User) As Boolean
            Return GetIfSupervisor(user, _session)
        End Function

        Public Function IsLastSupervisor(ByVal user As User) As Boolean
            Return GetIfLastSupervisor(user, _session)
        End Function

        Public Function IsLoggedUser(ByVal user As User) As Boolean
            ' Calls IsLoggedUser on BrideLia.Session with the user's code rather than going
            ' through this form's session instance.
            Return BrideLia.Session.IsLoggedUser(user.DbCode)
        End Function

        Public Sub ReleaseUserLock(ByVal user As User)
            ' After the lock is released only the two tree views are signalled, not GroupUserList.
            Session.DbhUser.ReleaseUserLock(user, _session)
            _session.SignalUpdateTo(GetType(UserGroupTreeView))
            _session.SignalUpdateTo(GetType(UserTreeView))
        End Sub

    End Class

End Namespace
