' Loads one user's PERSON row and stores a changed password, then records it in the password
' history. ExecuteQuery fills DsUser1 through dalUser.daUser using the user's DbCode, and only for
' READ or EDIT. StoreChanges copies the UI data into that dataset, sends it through the same
' adapter and passes either the regular or the mobile password to UpdatePasswordHistory, as
' StoreMobilePassword selects. UsedPassword lets the caller check a candidate against the history
' before storing. Editing needs the USER_AND_USER_GROUP_MAINTAIN action.
Imports ValleRo.RenleRo
Imports FensaVik
Imports FensaVik.DbhUser

Namespace DataAware

    ' ''' <summary>
    ' ''' Concrete Data form base class for Change password form.
    ' ''' </summary>
    Public NotInheritable Class PasswordViewData
        Inherits DataFormBase

#Region "Properties"
        ''' <summary>
        ''' Selects which PERSON columns StoreChanges writes to the password history. False by
        ''' default, which means the regular password.
        ''' </summary>
        Private _StoreMobilePassword As Boolean
        Public Property StoreMobilePassword As Boolean
            Get
                Return Me._StoreMobilePassword
            End Get
            Set(value As Boolean)
                Me._StoreMobilePassword = value
            End Set
        End Property
#End Region

#Region "Methods"

        ' Added in order to possibly customize the UserView by inheritance.
        Protected Overrides Sub TypeSupported(ByVal renleRo As Base)
            If TypeOf renleRo Is User = False Then Throw New NotSupportedException(Me.GetType().ToString & " can't handle objects of type" & renleRo.GetType().ToString)
        End Sub

        ''' <summary>
        ''' Keeps the data access object in the base field _dal. GetDataSet, ExecuteQuery and
        ''' StoreChanges all read it, so it must be set; both constructors do this.
        ''' </summary>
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

        Property UserObj() As User
            Get
                ' Held in the base field _bxBaseObj. ExecuteQuery reads its DbCode, so it must be
                ' set before a READ or EDIT query.
                Return _bxBaseObj
            End Get
            Set
                _bxBaseObj = Value
            End Set
        End Property

        Public Sub New(ByVal session As DataAwareSession)
            MyBase.New(session)
            dalUser = New FensaVik.dalUser()
        End Sub

        Public Sub New()
            ' Leaves the session as Nothing; EditAllowed and StoreChanges read _session.
            Me.New(Nothing)
        End Sub

        Public Overrides Function EditAllowed() As Boolean
            Return _session.ActionAllowed(ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
        End Function

        Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)
            If currentState = States.ADD_NEW Then
                ' ADD_NEW is refused, so this form only loads an existing user.
                Throw New NotSupportedException("Action not supported.")
            ElseIf currentState = States.READ Or currentState = States.EDIT Then
                With dalUser.daUser
                    .SelectCommand.Parameters.Item("CODE").Value = UserObj.DbCode()
                    .Fill(dalUser.DsUser1, "PERSON")
                End With
            Else
                Throw New NotSupportedException
            End If
        End Sub

        Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
        End Sub

        Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)

            Dim iCodeLastAddedRecord As Integer

            Try
                ' The UI's PERSON data is copied into DsUser1 before the adapter writes it to the
                ' database.
                dataFromUI("PERSON").UpdateToDataset(dalUser.DsUser1)
                dalUser.daUser.Update(dalUser.DsUser1)
                If currentState = States.ADD_NEW Then
                    ' Reads the newest CODE through the session's connection and transaction, then
                    ' clears and refills DsUser1 so that row 0 is the stored record.
                    iCodeLastAddedRecord = Helpers.GetCodeForLastAddedRecord("PERSON", "CODE", _session.DbConnection, _session.DbTransaction)
                    dalUser.DsUser1.Clear()
                    dalUser.daUser.SelectCommand.Parameters.Item("CODE").Value = iCodeLastAddedRecord
                    dalUser.daUser.Fill(dalUser.DsUser1, "PERSON") ' the record that just been added shall be filled to dataset.
                End If

                ' Row 0 of PERSON is taken as the user. The regular password goes with Nothing as
                ' the salt and False; the mobile password goes with its salt and True.
                If Not StoreMobilePassword Then
                    UpdatePasswordHistory(dalUser.DsUser1.PERSON(0).PERSONCODE, dalUser.DsUser1.PERSON(0).PASSWORD, Nothing, False, _session)
                Else
                    UpdatePasswordHistory(dalUser.DsUser1.PERSON(0).PERSONCODE, dalUser.DsUser1.PERSON(0).MOBILEPASSWORD, dalUser.DsUser1.PERSON(0).MOBILEPASSWORDSALT, True, _session)
                End If
            Catch ex As OleDb.OleDbException
                Throw ex
            End Try

        End Sub
        Public Overrides Function GetObjectKeyFieldValue() As String
            Return Session.DbhUser.ObjectKeyFieldValue(UserObj, _session)
        End Function

        ''' <summary>
        ''' Lets the caller test a candidate against earlier passwords before saving. The mobile
        ''' check also passes the session's database GUID.
        ''' </summary>
        Public Function UsedPassword(ByVal user As User, ByVal sNewPassword As String, ByVal mobilePassword As Boolean) As Boolean
            If Not mobilePassword Then
                Return Session.DbhUser.GetIfUsedPassword(user, sNewPassword)
            Else
                Return Session.DbhUser.GetIfUsedMobilePassword(user, sNewPassword, _session.GetDatabaseGuid())
            End If

        End Function


#End Region

    End Class
End Namespace
