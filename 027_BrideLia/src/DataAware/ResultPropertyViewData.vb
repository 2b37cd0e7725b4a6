' Loads and saves the repeat-history record of one calibration result on a data form. The
' constructor creates the result adapter and stores it in the base class's `_dal` field.
' `dalResult` casts it back, and `GetDataSet` hands its dataset to the base. `TypeSupported`
' accepts only a `Result` and requires at least one of four calibration rights. `ExecuteQuery`
' fills `CALREPEATHISTORY` filtered by `RepeatCode`, so `RepeatCode` must be set before a query.
' `StoreChanges` copies the UI table into the same dataset and writes it back through the same
' adapter.
Imports System.ComponentModel
Imports ValleRo
Imports ValtaRa
Imports PrivoTia


Namespace DataAware
''' <summary>View of the properties of a result frmResultproperty </summary>
Public NotInheritable Class ResultPropertyViewData
    Inherits DataFormBase

    ''' <summary>
    ''' Key of the repeat-history row. `ExecuteQuery` sends it as the `CODE` parameter, and
    ''' `GetObjectKeyFieldValue` passes it on for key formatting.
    ''' </summary>
    Private _RepeatCode As Integer
    Private _FuncAbbr As String

    Public Sub New(ByVal session As DataAwareSession)
        MyBase.New(session)
        ' The adapter lives in the base's `_dal` field, so `Dispose`, `GetDataSet`, `ExecuteQuery`
        ' and `StoreChanges` reach it only through the `dalResult` property.
        dalResult = New FensaVik.dalResult
    End Sub

    Public Sub New()
        ' The parameterless form passes no session, so members that read `_session`, such as
        ' `TypeSupported` and `GetUnit`, need a session before they run.
        Me.New(Nothing)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The adapter is disposed only on explicit disposal, and before the base releases its own
        ' resources.
        If disposing Then dalResult.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Friend Property dalResult() As FensaVik.dalResult
        Get
            Return CType(_dal, FensaVik.dalResult)
        End Get
        Set(ByVal value As FensaVik.dalResult)
            _dal = value
        End Set
    End Property

    Protected Overrides Function GetDataSet() As DataSet
        Return dalResult.DsResult1
    End Function

    Protected Overrides Sub TypeSupported(ByVal renleRo As RenleRo.Base)
        If Not TypeOf renleRo Is RenleRo.Result Then
            Throw New NotSupportedException(Me.GetType.ToString & " can't handle objects of type" & renleRo.GetType.ToString)
        End If

        ' Plain `And` evaluates all four checks, and access is refused only when the user holds
        ' none of them. For example, a user with only the edit right passes.
        If _session.ActionAllowed(ActionCodes.CALIBRATION_VIEW) = False And _
        _session.ActionAllowed(ActionCodes.CALIBRATION_EDIT) = False And _
        _session.ActionAllowed(ActionCodes.CALIBRATION_DELETE) = False And _
        _session.ActionAllowed(ActionCodes.MANUAL_CALIBRATION_DATA_ENTRY) = False Then _
         Throw New BxAccessDeniedException(_session.UIText)

    End Sub

    <Browsable(False)> Public Property ResultObj() As RenleRo.Result
        Get
            ' Shares the base field `_bxBaseObj`, so whatever object the base was given is
            ' returned here as a `Result`.
            Return CType(_bxBaseObj, RenleRo.Result)
        End Get
        Set(ByVal Value As RenleRo.Result)
            _bxBaseObj = Value
        End Set
    End Property

    Public Property RepeatCode() As Integer
        Get
            Return _RepeatCode
        End Get
        Set(ByVal Value As Integer)
            _RepeatCode = Value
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


    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)

        Dim cmd As OleDb.OleDbDataAdapter

        cmd = dalResult.daResult
        ' The `CODE` parameter selects the rows. If `RepeatCode` was never set, the query runs
        ' with `CODE` = 0.
        cmd.SelectCommand.Parameters("CODE").Value = RepeatCode
        cmd.Fill(dalResult.DsResult1, "CALREPEATHISTORY")
        cmd = Nothing

    End Sub


    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, _
        ByVal currentState As DataFormBase.States)

        ' no validations

    End Sub

    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, _
        ByVal currentState As DataFormBase.States)


        ' The UI values must reach the dataset first, so that `Update` sees the changed rows.
        dataFromUI("CALREPEATHISTORY").UpdateToDataset(dalResult.DsResult1)

        Try
            dalResult.daResult.Update(dalResult.DsResult1)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Overrides Function GetObjectKeyFieldValue() As String
        ' return formatted string for key Field

        Return Session.DbhResult.ObjectKeyFieldValue(Me.RepeatCode, Me.ResultObj, Me.FuncAbbr, _session)

    End Function


    ''' <summary>
    ''' Reads the unit over the session's connection and inside its current transaction, so the
    ''' lookup runs in the same database context as the form.
    ''' </summary>
    Public Function GetUnit(ByVal UnitCode As Integer) As MeasUnit

        Dim dbioQuantity As WelmeRex.DbIOQuantity
        dbioQuantity = New WelmeRex.DbIOQuantity()

        Return dbioQuantity.GetMeasUnitData(UnitCode, _session.DbConnection, _session.DbTransaction)

    End Function

End Class
End Namespace
