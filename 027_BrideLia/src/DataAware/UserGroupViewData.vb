' Binds one user group record to a data form, loading and saving its PERSONGROUP row through the
' dalUserGroup adapter and dataset. Add, edit and delete rights come from the session: supervisors
' only when site groups are enabled, otherwise a maintain-action permission. Saving runs
' ValidateChanges, then StoreChanges, which writes the row, rebuilds UserGroupObj from the stored
' row and writes audit entries. Before an edit is saved, callers fill the four OrigUIData lists so
' that changed permission and user checkboxes can be logged. UserGroupObj must be set before a
' READ or EDIT query, because the query filters on its DbCode.
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValleRo.DataAware
Imports System.Data

Imports System.Data.OleDb
Imports FensaVik
Imports System.Data.SqlClient

Namespace DataAware

    ''' <summary>
    ''' Handles only UserGroup objects, and its Delete is reached through IDeletable.
    ''' </summary>
    Public NotInheritable Class UserGroupViewData
        Inherits DataFormBase
        Implements IDeletable



        ''' <summary>
        ''' The new dalUserGroup is stored in the base _dal field through the shadowing property, so
        ''' GetDataSet, ExecuteQuery and StoreChanges all use this one instance.
        ''' </summary>
        Public Sub New(ByVal session As DataAwareSession)
            MyBase.New(session)

            dalUserGroup = New dalUserGroup
        End Sub


        ''' <summary>
        ''' Passes a Nothing session, but the permission checks, validation and saving all
        ''' dereference _session.
        ''' </summary>
        Public Sub New()
            Me.New(Nothing)

        End Sub


        ''' <summary>
        ''' Any Base that is not a UserGroup is rejected with a NotSupportedException that names
        ''' both this type and the rejected type.
        ''' </summary>
        Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
            If TypeOf renleRo Is UserGroup Then

            Else
                Throw New NotSupportedException(Me.GetType.ToString + " can't handle objects of type" + renleRo.GetType.ToString)
            End If

        End Sub


        ''' <summary>
        ''' Hidden from property browsers, and it is a typed view of _bxBaseObj. StoreChanges
        ''' replaces that object after every save.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property UserGroupObj() As UserGroup
            Get
                Return CType(_bxBaseObj, UserGroup)
            End Get
            Set(ByVal Value As UserGroup)
                _bxBaseObj = Value

            End Set
        End Property

        ''' <summary>
        ''' The same rule is repeated in AddAllowed and DeleteAllowed. With site groups on, only the
        ''' Supervisor flag counts and the action permission is ignored.
        ''' </summary>
        Public Overrides Function EditAllowed() As Boolean
            If _session.AppSettings.UserSecurity.SiteGroupEnabled Then
                Return _session.User.Supervisor
            Else
                Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
            End If
        End Function

        Public Overrides Function AddAllowed() As Boolean
            If _session.AppSettings.UserSecurity.SiteGroupEnabled Then
                Return _session.User.Supervisor
            Else
                Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
            End If
        End Function

        Public Overrides Function DeleteAllowed() As Boolean
            If _session.AppSettings.UserSecurity.SiteGroupEnabled Then
                Return _session.User.Supervisor
            Else
                Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
            End If
        End Function
        ''' <summary>
        ''' Snapshot of permission checkboxes as OrigUIData items taken before editing. StoreChanges
        ''' compares it with UIUserActions.
        ''' </summary>
        Private _UserActions As ArrayList
        Public Property UserActions() As ArrayList
        Get
            Return _UserActions
        End Get
        Set(ByVal Value As ArrayList)
            _UserActions = Value
        End Set
        End Property
        ''' <summary>
        ''' Permission checkboxes as the user left them, matched to UserActions by Code.
        ''' </summary>
        Private _UIUserActions As ArrayList
        Public Property UIUserActions() As ArrayList
        Get
            Return _UIUserActions
        End Get
        Set(ByVal Value As ArrayList)
            _UIUserActions = Value
        End Set
        End Property

        ''' <summary>
        ''' User-membership checkboxes as the user left them, matched to UserGroup by Code.
        ''' </summary>
        Private _UIUserGroup As ArrayList
        Public Property UIUserGroup() As ArrayList
        Get
            Return _UIUserGroup
        End Get
        Set(ByVal Value As ArrayList)
            _UIUserGroup = Value
        End Set
        End Property

        ''' <summary>
        ''' Snapshot of user-membership checkboxes taken before editing. It is unrelated to the
        ''' UserGroupObj property.
        ''' </summary>
        Private _UserGroup As ArrayList
        Public Property UserGroup() As ArrayList
        Get
            Return _UserGroup
        End Get
        Set(ByVal Value As ArrayList)
            _UserGroup = Value
        End Set
        End Property

        ''' <summary>
        ''' Immutable record of one checkbox: Code is the matching key, Checked is its state and Txt
        ''' becomes part of the audit field label.
        ''' </summary>
        <Serializable()> _
        Public Class OrigUIData
            Public ReadOnly Code As Integer
            Public ReadOnly Checked As Boolean
            Public ReadOnly Txt As String
            Public Sub New(ByVal code As Integer, ByVal [checked] As Boolean, ByVal txt As String)
                Me.Code = code
                Me.Checked = [checked]
                Me.Txt = txt
            End Sub
        End Class

        ''' <summary>
        ''' Shadows the base dal with a typed accessor over the same _dal field.
        ''' </summary>
        Friend Shadows Property dalUserGroup() As dalUserGroup
            Get
                Return CType(_dal, dalUserGroup)
            End Get
            Set(ByVal Value As dalUserGroup)
                _dal = Value
            End Set
        End Property

        Protected Overrides Function GetDataSet() As System.Data.DataSet
            Return dalUserGroup.DsUserGroup1

        End Function
        ''' <summary>
        ''' ADD_NEW appends a blank row with NAME set to "" so the form has a row to bind. READ and
        ''' EDIT fill PERSONGROUP for UserGroupObj.DbCode. Any other state throws.
        ''' </summary>
        Protected Overrides Sub ExecuteQuery(ByVal currentState As States)
            If currentState = States.ADD_NEW Then
                Dim NewPERSONGROUPRow As dsUserGroup.PERSONGROUPRow
                NewPERSONGROUPRow = dalUserGroup.DsUserGroup1.PERSONGROUP.NewPERSONGROUPRow

                NewPERSONGROUPRow.NAME = ""

                dalUserGroup.DsUserGroup1.PERSONGROUP.AddPERSONGROUPRow(NewPERSONGROUPRow)
            ElseIf currentState = States.READ Or currentState = States.EDIT Then

                With dalUserGroup.daUserGroup
                    .SelectCommand.Parameters("CODE").Value = UserGroupObj.DbCode
                    .Fill(DirectCast(dalUserGroup.DsUserGroup1, System.Data.DataSet), "PERSONGROUP")
                End With

            Else
                Throw New NotSupportedException()

            End If
        End Sub

        ''' <summary>
        ''' Runs three checks in order, and the first failure throws a BxInvalidDataException tied
        ''' to PERSONGROUP.NAME. For example, "A,B" passes the empty check, but InStr returns 2, so
        ''' it is rejected before the database lookup for duplicate names runs.
        ''' </summary>
        Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)


            If dataFromUI("PERSONGROUP")("NAME").ToString = "" Then
                Throw New BxInvalidDataException("PERSONGROUP", "NAME", _session.UIText.GetMessageText("err_empty_field", "Field not allowed to be empty."))
            End If
            If InStr(dataFromUI("PERSONGROUP")("NAME").ToString, ",") > 0 Then
                Throw New BxInvalidDataException("PERSONGROUP", "NAME", _session.UIText.GetMessageText("usergroupname_comma_not_allowed", "Field may not contain comma (,) because it is used as the separator character in Accessibility definitions."))
            End If
            If DbhUser.IsExistingGroupName(UserGroupObj, CStr(dataFromUI("PERSONGROUP")("NAME")), _session) Then
                Throw New BxInvalidDataException("PERSONGROUP", "NAME", _session.UIText.GetMessageText("usergroupname_already_exists", "User Group name already exists in the database. Enter new User Group Name"))
            End If
        End Sub

        Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As States)
            Dim uCode As Integer
            ' UI values are copied into the dataset first so that the adapter Update has changes
            ' to send.
            dataFromUI("PERSONGROUP").UpdateToDataset(dalUserGroup.DsUserGroup1)

            Try
                dalUserGroup.daUserGroup.Update(dalUserGroup.DsUserGroup1)

                If currentState = States.ADD_NEW Then
                    ' The new code is read on the session's own connection and transaction, so it
                    ' sees the row just inserted.
                    uCode = Helpers.GetCodeForLastAddedRecord("PERSONGROUP", "CODE", _session.DbConnection, _session.DbTransaction)

                    ' Clearing before the refill leaves only the reloaded record, so
                    ' PERSONGROUP(0) below is the stored group.
                    dalUserGroup.DsUserGroup1.Clear()
                    dalUserGroup.daUserGroup.SelectCommand.Parameters("CODE").Value = uCode
                    dalUserGroup.daUserGroup.Fill(dalUserGroup.DsUserGroup1, "PERSONGROUP")
                End If


            Catch ex As Exception
                Throw ex

            End Try

            ' After any save, UserGroupObj is rebuilt from row 0. SiteGroup is copied only when
            ' site groups are enabled.
            Me._bxBaseObj = New UserGroup(dalUserGroup.DsUserGroup1.PERSONGROUP(0).NAME, dalUserGroup.DsUserGroup1.PERSONGROUP(0).CODE)
            If Me.Session.AppSettings.UserSecurity.SiteGroupEnabled Then
                UserGroupObj.SiteGroup = dalUserGroup.DsUserGroup1.PERSONGROUP(0).ISSITEGROUP
            End If

            If currentState = States.ADD_NEW Then
                ' A new group gets a single Created entry with no field details.
                If Me.Session.AppSettings.AuditTrail.Enabled Then _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(UserGroupObj), Me.GetObjectKeyFieldValue, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("CREATED", "Created"), "", "", "", "", "", False, 0, False)

            ElseIf currentState = States.EDIT Then
                If Me.Session.AppSettings.AuditTrail.Enabled Then
                    Dim OrigUIData, UIData As UserGroupViewData.OrigUIData
                    ' For each pair of snapshot entries with equal Code but different Checked, one
                    ' Modified entry is logged with old and new values. For example, code 7
                    ' "Print" going from True to False logs "Permissions/Print", "True", "False".
                    ' Nothing is logged if either list is Nothing or empty, or for entries without
                    ' a Code match.
                    If Not _UserActions Is Nothing AndAlso _UserActions.Count > 0 Then
                        If Not _UIUserActions Is Nothing AndAlso _UIUserActions.Count > 0 Then
                            For Each OrigUIData In _UserActions
                                For Each UIData In _UIUserActions
                                    If OrigUIData.Code = UIData.Code Then
                                        If Not OrigUIData.Checked = UIData.Checked Then
                                            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(UserGroupObj), Me.GetObjectKeyFieldValue, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("Permissions", "Permissions") & "/" & OrigUIData.Txt, OrigUIData.Checked.ToString, UIData.Checked.ToString, False, 0, False)
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                    ' Same comparison for user membership, labelled with the Users text.
                    If Not _UserGroup Is Nothing AndAlso _UserGroup.Count > 0 Then
                        If Not _UIUserGroup Is Nothing AndAlso _UIUserGroup.Count > 0 Then
                            For Each OrigUIData In _UserGroup
                                For Each UIData In _UIUserGroup
                                    If OrigUIData.Code = UIData.Code Then
                                        If Not OrigUIData.Checked = UIData.Checked Then
                                            _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(UserGroupObj), Me.GetObjectKeyFieldValue, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("MODIFIED", "Modified"), "", "", Me.Session.UIText.GetuniversalText("Users", "Users") & "/" & OrigUIData.Txt, OrigUIData.Checked.ToString, UIData.Checked.ToString, False, 0, False)
                                        End If

                                    End If
                                Next
                            Next
                        End If
                    End If
                End If

            End If

        End Sub
        ''' <summary>
        ''' The key comes from DbhUser and is used as the object key in the create and modify audit
        ''' entries.
        ''' </summary>
        Public Overrides Function GetObjectKeyFieldValue() As String
            Return Me.Session.DbhUser.ObjectKeyFieldValue(UserGroupObj, _Session)
        End Function

        ''' <summary>
        ''' The audit entry is written before the group is removed, using UserGroupObj.ToString as
        ''' its key. The three views are then signalled so that they refresh.
        ''' </summary>
        Public Sub Delete() Implements IDeletable.Delete
            If Me.Session.AppSettings.AuditTrail.Enabled Then
                _session.DbhAuditTrail.ProcessAuditTrailLog(Me.Session.DbhAuditTrail.GetFriendlyObjectName(UserGroupObj), UserGroupObj.ToString, Me.Session.User.DbCode, "", Me.Session.UIText.GetuniversalText("DELETED", "Deleted"), "", "", "", "", "", False, 0, False)
            End If

            DbhUser.DeleteUserGroup(Me.UserGroupObj, _session)
            _session.SignalUpdateTo(GetType(UserTreeView))
            _session.SignalUpdateTo(GetType(UserGroupTreeView))

            _session.SignalUpdateTo(GetType(UserGroupList))
        End Sub

        ''' <summary>
        ''' Passes the given group, not necessarily the bound one, to DbhUser and returns its
        ''' Integer result unchanged.
        ''' </summary>
        Public Function IsCurrentUserGroupLinks(ByVal userGroup As UserGroup) As Integer
            Return DbhUser.GetIfCurrentUserLinks(userGroup, _Session)
        End Function

        ''' <summary>
        ''' Passes the given group to DbhUser's accessibility-link lookup and returns its Integer
        ''' result unchanged.
        ''' </summary>
        Public Function IsAccessibilityUserGroupLinks(ByVal userGroup As UserGroup) As Integer
            Return DbhUser.GetIfAccessibilityLinks(userGroup, _Session)
        End Function

    End Class


End Namespace
