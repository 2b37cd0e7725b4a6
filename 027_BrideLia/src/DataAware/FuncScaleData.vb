' Loads, checks and saves the scale settings of one function as a single FUNCSCALE row. The work
' goes through a dalFunctionScale data layer that the constructor creates and stores in the base
' class's _dal field. The base form calls ExecuteQuery to load or create the row, ValidateChanges
' to check the values from the UI, and StoreChanges to write them back. FuncScaleCode is kept in
' the shared _bxBaseObj as a ListObj code, and FuncCode identifies the function that owns the
' scale. When an edit is saved, the values are also copied to the linked function's scale row, and
' error limits are reapplied to the procedures of both functions.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Collections.Generic
Imports FensaVik
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa


Namespace DataAware
''' <summary>
''' Class that represents the scale data of one Function.
''' </summary>
Public NotInheritable Class FuncScaleData
    Inherits DataFormBase

    ''' <summary>
    ''' Gives a typed view of the base _dal field through a DirectCast, so reading it throws
    ''' InvalidCastException if _dal holds any other type; every dataset and adapter access in this
    ''' class goes through it.
    ''' </summary>
    Friend Property _dalFunctionScale() As dalFunctionScale
        Get
            Return DirectCast(_dal, dalFunctionScale)
        End Get
        Set(ByVal value As dalFunctionScale)
            _dal = value
        End Set
    End Property

    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal session As DataAwareSession)
        MyBase.New(session)
        ' Created here because GetDataSet, ExecuteQuery, StoreChanges and Dispose use the data
        ' layer without checking for Nothing.
        _dalFunctionScale = New dalFunctionScale
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Only runs on an explicit dispose; the base Dispose is still called afterwards in
            ' both cases.
            _dalFunctionScale.Dispose()   ' Release managed resources.
        End If
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' Forwards to the base Session unchanged; Browsable(False) only hides it from designer
    ''' property grids.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Session() As DataAwareSession
        Get
            Return MyBase.Session
        End Get
        Set(ByVal value As DataAwareSession)
            MyBase.Session = value
        End Set
    End Property

    ''' <summary>
    ''' retrieves the DataSet of dalFunctionScale related to this object.
    ''' </summary>
    ''' <returns>the dalFunctionScale.DsFunctionScale dataset filled according to the IODbObjects which request data.</returns>
    Protected Overrides Function GetDataSet() As System.Data.DataSet
        ' Returns the same dataset that ExecuteQuery fills and StoreChanges saves, so UI bindings
        ' see the row this object works on.
        Return _dalFunctionScale.DsFunctionScale
    End Function

    ''' <summary>
    ''' Performs a check if this datatypeis handled by this form.
    ''' </summary>
    ''' <remarks>Throws an exception if datatype not handled by class.</remarks>
    Protected Overrides Sub TypeSupported(ByVal renleRo As ValleRo.RenleRo.Base)
        ' no checks since no paramters
    End Sub

    ''' <summary>
    ''' The getter casts _bxBaseObj to ListObj, so it must be set, by this setter or by
    ''' StoreChanges, before READ or EDIT queries run; the setter replaces the object with a
    ''' nameless ListObj that carries only the code.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property FuncScaleCode() As Integer
        Get
            Return CType(_bxBaseObj, ListObj).DbCode
        End Get
        Set(ByVal Value As Integer)
            _bxBaseObj = New ListObj("", Value)
        End Set
    End Property

    ''' <summary>
    ''' The owning function's code: it goes into the placeholder row when no scale exists, and it
    ''' drives the owner lookup, the linked-function sync and the procedure updates.
    ''' </summary>
    Private _FuncCode As Integer
    <System.ComponentModel.Browsable(False)> _
    Public Property FuncCode() As Integer
        Get
            Return _FuncCode
        End Get
        Set(ByVal Value As Integer)
            _FuncCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads a scale by code into its own short-lived data layer, leaving this object's dataset and
    ''' _bxBaseObj unchanged; the collection is built before the Using block disposes that layer.
    ''' </summary>
    Public Function GetFuncScaleTemplateData(ByVal scaleCode As Integer) As TableDataCollection

        Using dalFuncScale As New dalFunctionScale
            ' The new data layer gets the session's database settings before its adapter is used.
            dalFuncScale.SetDbParameters(_session)

            With dalFuncScale.daFunctionScale
                .SelectCommand.Parameters("CODE").Value = scaleCode
                .Fill(dalFuncScale.DsFunctionScale, "FUNCSCALE")
            End With

            Return New TableDataCollection(dalFuncScale.DsFunctionScale)
        End Using

    End Function

    ''' <summary>
    ''' Fetches the data for memory being UI or business object based
    ''' </summary>
    Protected Overrides Sub ExecuteQuery(ByVal currentState As DataFormBase.States)

        ' ADD_NEW adds one blank row and queries nothing; READ and EDIT load by FuncScaleCode; any
        ' other state throws NotSupportedException.
        If currentState = States.ADD_NEW Then
            ' just create 1 row for func scale
            Dim row As dsFunctionScale.FUNCSCALERow = _dalFunctionScale.DsFunctionScale.FUNCSCALE.NewFUNCSCALERow
            _dalFunctionScale.DsFunctionScale.FUNCSCALE.AddFUNCSCALERow(row)

        ElseIf currentState = States.READ Or currentState = States.EDIT Then
            ' The CODE parameter comes from FuncScaleCode, so a READ or EDIT issued before that
            ' property is set fails in its getter.
            With _dalFunctionScale.daFunctionScale
                .SelectCommand.Parameters("CODE").Value = FuncScaleCode
                .Fill(_dalFunctionScale.DsFunctionScale, "FUNCSCALE")
            End With

            '           If the data doesn't exist in the FuncScale table but exist in the Function Table
            If _dalFunctionScale.DsFunctionScale.FUNCSCALE.DataSet.Tables(0).Rows.Count = 0 Then
                ' When no scale row matches, a blank row tied to FuncCode is added, so the form
                ' always has a row to edit and the save inserts it; for example, function 12 with
                ' no scale gets one new row with FUNCCODE 12.
                Dim row As dsFunctionScale.FUNCSCALERow = _dalFunctionScale.DsFunctionScale.FUNCSCALE.NewFUNCSCALERow
                row.FUNCCODE = FuncCode

                _dalFunctionScale.DsFunctionScale.FUNCSCALE.AddFUNCSCALERow(row)

            End If

        Else
            Throw New System.NotSupportedException
        End If
    End Sub

    ''' <summary>
    ''' SCALEDIVISION sets how many divisions are checked: division 1's actual and verification
    ''' fields are always checked, and each higher count adds the next division's pair plus its
    ''' range. For example, 3 checks divisions 1 to 3 and the ranges SCALEDIVISION1RANGE0 to
    ''' SCALEDIVISION3RANGE0, and ignores the division 4 fields. The first field that fails throws
    ''' BxInvalidDataException, naming that column with the localized message.
    ''' </summary>
    Protected Overrides Sub ValidateChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)
        Dim scaledivision, ter_scaledivision1, ver_scaledivision1, ter_scaledivision2, ver_scaledivision2, range, range2 As String
        Dim ter_scaledivision3, ver_scaledivision3, ter_scaledivision4, ver_scaledivision4, sc_div4_range As String
        ' A DBNull value becomes an empty string here, which IsNumeric rejects.
        scaledivision = dataFromUI("FUNCSCALE")("SCALEDIVISION").ToString()
        If Not IsNumeric(scaledivision) Then
            Throw New BxInvalidDataException("FUNCSCALE", "SCALEDIVISION", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
        End If

        ter_scaledivision1 = dataFromUI("FUNCSCALE")("ACTUALSCALEDIVISION1").ToString()
        ver_scaledivision1 = dataFromUI("FUNCSCALE")("VERIFICATIONSCALEDIVISION1").ToString()

        If Not IsNumeric(ter_scaledivision1) Then
            Throw New BxInvalidDataException("FUNCSCALE", "ACTUALSCALEDIVISION1", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
        End If
        If Not IsNumeric(ver_scaledivision1) Then
            Throw New BxInvalidDataException("FUNCSCALE", "VERIFICATIONSCALEDIVISION1", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
        End If

        ' The count is compared only after it has passed IsNumeric, so the conversion to Integer
        ' does not fail on text.
        If CType(scaledivision, Integer) > 1 Then
            ter_scaledivision2 = dataFromUI("FUNCSCALE")("ACTUALSCALEDIVISION2").ToString()
            ver_scaledivision2 = dataFromUI("FUNCSCALE")("VERIFICATIONSCALEDIVISION2").ToString()
            range = dataFromUI("FUNCSCALE")("SCALEDIVISION1RANGE0").ToString()
            range2 = dataFromUI("FUNCSCALE")("SCALEDIVISION2RANGE0").ToString()

            If Not IsNumeric(ter_scaledivision2) Then
                Throw New BxInvalidDataException("FUNCSCALE", "ACTUALSCALEDIVISION2", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(ver_scaledivision2) Then
                Throw New BxInvalidDataException("FUNCSCALE", "VERIFICATIONSCALEDIVISION2", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(range) Then
                Throw New BxInvalidDataException("FUNCSCALE", "SCALEDIVISION1RANGE0", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(range2) Then
                Throw New BxInvalidDataException("FUNCSCALE", "SCALEDIVISION2RANGE0", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
        End If
        ' sc_div4_range holds the division 3 range here; the division 4 block below overwrites it.
        If CType(scaledivision, Integer) > 2 Then
            ter_scaledivision3 = dataFromUI("FUNCSCALE")("ACTUALSCALEDIVISION3").ToString()
            ver_scaledivision3 = dataFromUI("FUNCSCALE")("VERIFICATIONSCALEDIVISION3").ToString()
            sc_div4_range = dataFromUI("FUNCSCALE")("SCALEDIVISION3RANGE0").ToString()
            If Not IsNumeric(ter_scaledivision3) Then
                Throw New BxInvalidDataException("FUNCSCALE", "ACTUALSCALEDIVISION3", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(ver_scaledivision3) Then
                Throw New BxInvalidDataException("FUNCSCALE", "VERIFICATIONSCALEDIVISION3", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(sc_div4_range) Then
                Throw New BxInvalidDataException("FUNCSCALE", "SCALEDIVISION3RANGE0", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
        End If
        ' No check applies above four divisions, so a count of 5 or more validates the same as 4.
        If CType(scaledivision, Integer) > 3 Then
            ter_scaledivision4 = dataFromUI("FUNCSCALE")("ACTUALSCALEDIVISION4").ToString()
            ver_scaledivision4 = dataFromUI("FUNCSCALE")("VERIFICATIONSCALEDIVISION4").ToString()
            sc_div4_range = dataFromUI("FUNCSCALE")("SCALEDIVISION4RANGE0").ToString()
            If Not IsNumeric(ter_scaledivision4) Then
                Throw New BxInvalidDataException("FUNCSCALE", "ACTUALSCALEDIVISION4", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(ver_scaledivision4) Then
                Throw New BxInvalidDataException("FUNCSCALE", "VERIFICATIONSCALEDIVISION4", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
            If Not IsNumeric(sc_div4_range) Then
                Throw New BxInvalidDataException("FUNCSCALE", "SCALEDIVISION4RANGE0", _session.UIText.GetMessageText("err_numeric_value_needed", "Field not allowed to be empty and it must have numeric value."))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the data from memory (UI or Datatypes) to the database.
    ''' </summary>
    Protected Overrides Sub StoreChanges(ByVal dataFromUI As TableDataCollection, ByVal currentState As DataFormBase.States)

        ' The UI values must be copied into the dataset first, because the adapter's Update only
        ' writes what the dataset holds.
        dataFromUI("FUNCSCALE").UpdateToDataSet(_dalFunctionScale.DsFunctionScale)

        Try
            _dalFunctionScale.daFunctionScale.Update(_dalFunctionScale.DsFunctionScale, "FUNCSCALE")

            If currentState = States.ADD_NEW Then
                ' After an insert, the generated CODE is read on the same connection and
                ' transaction, then the dataset is cleared and reloaded by that code, so row 0
                ' carries the key the next line reads.
                Dim FuncScaleCode As Integer = Helpers.GetCodeForLastAddedRecord("FUNCSCALE", "CODE", _session.DbConnection, _session.DbTransaction)
                _dalFunctionScale.DsFunctionScale.Clear()
                _dalFunctionScale.daFunctionScale.SelectCommand.Parameters("CODE").Value = FuncScaleCode
                _dalFunctionScale.daFunctionScale.Fill(_dalFunctionScale.DsFunctionScale, "FUNCSCALE")
            End If

            ' Points _bxBaseObj at the saved row, so FuncScaleCode now returns its code; this
            ' needs at least one FUNCSCALE row in the dataset.
            _bxBaseObj = New ListObj("", _dalFunctionScale.DsFunctionScale.FUNCSCALE(0).CODE)

            '' link calibration procedure scale when the function has related function created 
            If currentState = States.EDIT Then
                ' get function owner (pos/dev)
                Dim owner As Base = Nothing
                ' The owner's type decides which list the linked function is searched in: Pos
                ' passes True and Dev passes False. Any other owner leaves LinkedFuncCode as
                ' Nothing, which skips both the sync and the linked procedure update.
                owner = _session.DbhFunction.GetFuncOwner(FuncCode)
                Dim LinkedFuncCode As Object = Nothing
                If TypeOf (owner) Is Pos Then
                    'get linked function code of the current function in Device function list
                    LinkedFuncCode = _session.DbhFunction.GetLinkedFuncCode(True, FuncCode)

                ElseIf TypeOf (owner) Is Dev Then
                    'get linked function code of the current function in Positioner function list
                    LinkedFuncCode = _session.DbhFunction.GetLinkedFuncCode(False, FuncCode)
                End If

                ' Loads the linked function's scale rows with a separate OleDb adapter on the
                ' session's connection and transaction, so the copy is part of the same
                ' transaction as the main save.
                If Not LinkedFuncCode Is Nothing Then
                    Dim dsLinkedFuncScale As New FensaVik.dsFunctionScale
                    Dim daLinkedFuncScale As New System.Data.OleDb.OleDbDataAdapter
                    With daLinkedFuncScale
                        .SelectCommand = New OleDb.OleDbCommand("SELECT * FROM FUNCSCALE WHERE (FUNCCODE = ?)", _session.DbConnection, _session.DbTransaction)
                        .SelectCommand.Parameters.AddWithValue("FUNCCODE", CInt(LinkedFuncCode))

                        .Fill(dsLinkedFuncScale, "FUNCSCALE")
                    End With

                    ' The command builder generates the insert and update commands that
                    ' daLinkedFuncScale.Update needs, from the SELECT statement.
                    Dim objCmdBuilder As New OleDb.OleDbCommandBuilder(daLinkedFuncScale)
                    ' Copying starts at column index 2, so columns 0 and 1 of the linked row keep
                    ' their own values.
                    Const fieldNameColumn As Integer = 2

                    ' If the linked function has no scale yet, a row carrying its FUNCCODE is
                    ' added, so the Update below inserts it.
                    If dsLinkedFuncScale.Tables.Item("FUNCSCALE").Rows.Count = 0 Then
                        Dim LinkedRow As dsFunctionScale.FUNCSCALERow = dsLinkedFuncScale.FUNCSCALE.NewFUNCSCALERow
                        LinkedRow.FUNCCODE = CInt(LinkedFuncCode)
                        dsLinkedFuncScale.FUNCSCALE.AddFUNCSCALERow(LinkedRow)
                    End If

                    Dim i As Integer
                    ' Copies row 0 column by column by index, skipping any index this object's
                    ' table lacks; for example, with 20 linked columns and 18 source columns,
                    ' indices 2 to 17 are copied.
                    For i = fieldNameColumn To dsLinkedFuncScale.Tables.Item("FUNCSCALE").Columns.Count - 1
                        If _dalFunctionScale.DsFunctionScale.FUNCSCALE.Columns.Count > i Then
                            dsLinkedFuncScale.Tables.Item("FUNCSCALE").Rows.Item(0).Item(i) = _dalFunctionScale.DsFunctionScale.FUNCSCALE.Item(0).Item(i)
                        End If
                    Next
                    daLinkedFuncScale.Update(dsLinkedFuncScale, "FUNCSCALE")
                End If

                ' Only for a scale function: each linked procedure with a non-zero code gets its
                ' error limits recomputed from the function core, and the audit flag follows the
                ' application setting.
                If _session.DbhFunction.IsFunctionScale(FuncCode) Then
                    Dim ProcedureCodes As ArrayList = _session.DbhFunction.GetFunctionProcedureCode(FuncCode)
                    If Not ProcedureCodes Is Nothing Then
                        For Each ProcedureCode As Integer In ProcedureCodes
                            If ProcedureCode <> 0 Then
                                _session.DbhCalProcedure.SetErrorLimitsToProcedure(ProcedureCode, _session.DbhFunction.GetFunctionCore(FuncCode), Session.AppSettings.AuditTrail.Enabled)
                            End If
                        Next
                    End If
                End If


                ' The linked function's procedures are updated the same way, but always with
                ' auditing turned off.
                If Not LinkedFuncCode Is Nothing Then
                    If _session.DbhFunction.IsFunctionScale(CType(LinkedFuncCode, Integer)) Then
                        Dim ProcedureCodes As ArrayList = _session.DbhFunction.GetFunctionProcedureCode(CType(LinkedFuncCode, Integer))
                        If Not ProcedureCodes Is Nothing Then
                            For Each ProcedureCode As Integer In ProcedureCodes
                                If ProcedureCode <> 0 Then
                                    _session.DbhCalProcedure.SetErrorLimitsToProcedure(ProcedureCode, _session.DbhFunction.GetFunctionCore(CType(LinkedFuncCode, Integer)), False)
                                End If
                            Next
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Builds a function object that matches the owner: PosFunc for a Pos owner, DevFunc for a Dev
    ''' owner, and TemplFunc when the owner is anything else or Nothing. DbhFunction then derives
    ''' the key text from that object.
    ''' </summary>
    Public Overrides Function GetObjectKeyFieldValue() As String
        Dim Func As FuncBase
        Dim owner As Base
        owner = Me.Session.DbhFunction.GetFuncOwner(Me.FuncCode)
        If Not owner Is Nothing And TypeOf (owner) Is Pos Then
            Func = New PosFunc("", FuncCode, False)
        ElseIf Not owner Is Nothing And TypeOf (owner) Is Dev Then
            Func = New DevFunc("", FuncCode, False)
        Else
            Func = New TemplFunc("", FuncCode)
        End If
        Return Me.Session.DbhFunction.ObjectKeyFieldValue(Func, Me.Session)
    End Function

    ''' <summary>
    ''' Overriding the lease manager for marshalled object to maintain the object alive when using remoting.
    ''' </summary>
    Overrides Function InitializeLifetimeService() As Object
        Dim lease As System.Runtime.Remoting.Lifetime.ILease
        lease = CType(MyBase.InitializeLifetimeService(), System.Runtime.Remoting.Lifetime.ILease)
        ' Lease times can only be changed while the lease is in its Initial state. Here the lease
        ' lasts 1200 minutes (20 hours) at first, each call renews it to at least 120 minutes, and
        ' sponsors get 30 seconds to respond.
        If lease.CurrentState = System.Runtime.Remoting.Lifetime.LeaseState.Initial Then
            lease.InitialLeaseTime = TimeSpan.FromMinutes(1200)
            lease.SponsorshipTimeout = TimeSpan.FromSeconds(30)
            lease.RenewOnCallTime = TimeSpan.FromMinutes(120)
        End If
        Return lease
    End Function


End Class
End Namespace
