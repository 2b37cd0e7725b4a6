Imports System.ComponentModel
Imports ValleRo
Imports ValtaRa
Imports PrivoTia

Namespace DataAware
''' <summary>View of a result from History.EventHistory</summary>
Public NotInheritable Class ResultViewData
    Inherits DataFormBase
    Implements IDeletable


    Private _ResultEventName As String
    Private _EventTime As String
    Private _FuncAbbr As String

    Private _ownerFuncCode As Object


    Public Sub New(ByVal session As DataAwareSession)
        MyBase.New(session)
        dalEventHistory = New FensaVik.dalEventHistory
    End Sub

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Friend Property dalEventHistory() As FensaVik.dalEventHistory
        Get
            Return CType(_dal, FensaVik.dalEventHistory)
        End Get
        Set(ByVal value As FensaVik.dalEventHistory)
            _dal = value
        End Set
    End Property

    Protected Overrides Function GetDataSet() As DataSet
        Return dalEventHistory.DsEventHistory1
    End Function

    Protected Overrides Sub TypeSupported(ByVal renleRo As RenleRo.Base)
        If Not TypeOf renleRo Is RenleRo.Result Then
            Throw New NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & renleRo.GetType.ToString)
        End If

        If _session.ActionAllowed(ActionCodes.CALIBRATION_VIEW) = False And _
        _session.ActionAllowed(ActionCodes.CALIBRATION_EDIT) = False And _
        _session.ActionAllowed(ActionCodes.CALIBRATION_DELETE) = False And _
        _session.ActionAllowed(ActionCodes.MANUAL_CALIBRATION_DATA_ENTRY) = False Then _
         Throw New BxAccessDeniedException(_session.UIText)


    End Sub

    <Browsable(False)> Public Property ResultObj() As RenleRo.Result
        Get
            Return CType(_bxBaseObj, RenleRo.Result)
        End Get
        Set(ByVal Value As RenleRo.Result)
            _bxBaseObj = Value
        End Set
    End Property

    Public Property ResultEventName() As String
        Get
            Return _ResultEventName
        End Get
        Set(ByVal Value As String)
            _ResultEventName = Value
        End Set
    End Property

    Public Property EventTime() As String
        Get
            Return _EventTime
        End Get
        Set(ByVal Value As String)
            _EventTime = Value
        End Set
    End Property

    Public Property FuncAbbr() As String
        Get
            Return _FuncAbbr
        End Get
        Set(ByVal Value As String)
            _FuncAbbr = Value
        End Set
    End Property

    <Browsable(False)> Public Property OwnerFuncCode() As Object
        Get
            Return _ownerFuncCode
        End Get
        Set(ByVal Value As Object)

            _ownerFuncCode = Value

        End Set
    End Property

    Public Overrides Function EditAllowed() As Boolean

        Return _session.ActionAllowed(ActionCodes.CALIBRATION_EDIT) AndAlso
        Not ResultObj Is Nothing AndAlso
        CType(_ownerFuncCode, Integer) <> 0 AndAlso
        CType(_ownerFuncCode, Integer) <> Int32.MinValue AndAlso
        FensaVik.DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", CType(_ownerFuncCode, Int32), Me.Session.User.UserID, Me.Session) AndAlso
        Not ResultObj.ResultLockedStatus = ValleRo.RenleRo.ResultLockedStatus.LOCKED

    End Function

    Public Overrides Function DeleteAllowed() As Boolean

        Return _session.ActionAllowed(ActionCodes.CALIBRATION_DELETE) AndAlso
               Not ResultObj Is Nothing AndAlso
               CType(_ownerFuncCode, Integer) <> 0 AndAlso
               CType(_ownerFuncCode, Integer) <> Int32.MinValue AndAlso
               FensaVik.DbhGeneral.IsNotCheckedOutForOtherUser("FUNC", CType(_ownerFuncCode, Int32), Me.Session.User.UserID, Me.Session) AndAlso
               Not ResultObj.ResultLockedStatus = ValleRo.RenleRo.ResultLockedStatus.LOCKED

    End Function

    Public Overrides Function AddAllowed() As Boolean

        ' adding a result will be done from functionview
        Return False

    End Function

    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)

        Dim cmd As OleDb.OleDbDataAdapter

        If currentState = DataFormBase.States.ADD_NEW Then
            Throw New NotSupportedException
        ElseIf currentState = DataFormBase.States.READ Or currentState = DataFormBase.States.EDIT Then
            cmd = dalEventHistory.daEventHistory
            cmd.SelectCommand.Parameters("EVENTCODE").Value = ResultObj.EventCode
            cmd.Fill(dalEventHistory.DsEventHistory1, "EVENTHISTORY")
            cmd = Nothing
        Else
            Throw New NotSupportedException
        End If

    End Sub


    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, _
        ByVal currentState As DataFormBase.States)

        ' no validations

    End Sub

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, _
        ByVal currentState As DataFormBase.States)


        dataFromUI("EVENTHISTORY").UpdateToDataset(dalEventHistory.DsEventHistory1)

        Try
            dalEventHistory.daEventHistory.Update(dalEventHistory.DsEventHistory1)

            If currentState = DataFormBase.States.ADD_NEW Then
                Dim iCode As Integer ' hold the code of the last added entry for new result ID
                iCode = ValleRo.Helpers.GetCodeForLastAddedRecord("EVENTHISTORY", "EVENTCODE", _session.DbConnection, _session.DbTransaction)
                dalEventHistory.DsEventHistory1.Clear()
                dalEventHistory.daEventHistory.SelectCommand.Parameters("EVENTCODE").Value = iCode
                dalEventHistory.daEventHistory.Fill(dalEventHistory.DsEventHistory1, "EVENTHISTORY")
            End If
        Catch ex As Exception
            Throw ex
        End Try


        If currentState = DataFormBase.States.ADD_NEW Then
            _bxBaseObj = New RenleRo.Result("TODO:ResultText", dalEventHistory.DsEventHistory1.EVENTHISTORY(0).EVENTCODE)
        End If

    End Sub

    Public Function GetEventResult() As EventResult
        Return _session.InstrumentServices.GetEventResult(ResultObj.EventCode)
    End Function

    Public Sub UpdateResults(ByVal repeat As CalnRepeatResult)
        _session.InstrumentServices.UpdateResults(repeat)
    End Sub

    Public Function UpdateAverageResults(ByVal eventResult As EventResult) As EventResult
        Return _session.InstrumentServices.UpdateAverageResults(ResultObj.EventCode, eventResult)
    End Function

    Public Overrides Function GetObjectKeyFieldValue() As String
        ' return formatted string for key Field

        Return ResultObj.NamePrefix & "/" & _
               Me.FuncAbbr & "/" & _
               Me.EventTime
    End Function

    Public Function IsApproved() As Boolean
        ' returns true if the current result is marked as approved
        Return Session.DbhSignature.IsApproved(ResultObj.EventCode, _session)
    End Function


    Public Sub RemoveApprovals()
        ' remove all approvals for this result
        Session.DbhSignature.RemoveApprovals(ResultObj.EventCode, _session)

    End Sub

    Public Sub Delete() Implements IDeletable.Delete
        ' delete the result
        Session.DeleteObject(ResultObj)

    End Sub
End Class
End Namespace
