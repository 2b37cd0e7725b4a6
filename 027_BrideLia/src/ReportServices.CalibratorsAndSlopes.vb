' Builds report values for a calibration procedure from database commands held by the component.
' One routine resolves a procedure code from a function code or a repeat code, runs a
' supervisor-wide or person-filtered query, and appends the joined calibrator list to a record
' array. Four slope routines share one pattern: they read the first input-role row and the first
' output-role row of nominal points for a key, take each row's RANGE100 minus RANGE0 as a span,
' store the spans and a lower bound in the class fields _inputspan, _outputspan and _rangelow, and
' divide one span by a transfer function of the other. Each slope routine returns 0 when
' _bCheckList or _bSwitch is set, and on any exception.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports DataAwareInterfaces
Imports ValleRo
Imports BrideLia.DataAware
Imports CommonInterface
Imports CytaTor
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Common.ServerConnection
Imports Aldero.SemanticAnalysis


Partial Public Class ReportServices
    Inherits Component
    Implements IReportServices

#Region " Component Designer generated code "
    
#Region "Database Command Declarations"
#End Region

#End Region

#Region "Command Methods"
    ''' <summary>
    ''' Appends one RECOMMENDEDCALIBRATORS record under Current.Procedure to recordArray and returns
    ''' that same list. When the calibrator query fails with an OleDbException, the record is still
    ''' added, with an empty string, so the field is present either way. Other exceptions propagate
    ''' to the caller after the Finally block runs.
    ''' </summary>
    Private Function GetRecommendedCalibrators(ByVal recordArray As ArrayList, ByVal funcCode As Integer, ByVal repeatCode As Integer, ByVal IsPos As Boolean, ByVal DataConnection As IDataConnection) As ArrayList
        Dim dataReader As IDataReader = Nothing
        Dim sRecomendedCalibrators As String = ""
        Dim sCaliibMask As String = ""
        Dim procedureCode As Integer
        ' The connection is narrowed to a DataAwareSession to reach the current user. This
        ' conversion sits outside the Try, so a connection of another type fails before any query
        ' runs.
        Dim dataAwareSession As DataAware.DataAwareSession = DataConnection
        Dim currentUser As ValleRo.RenleRo.User = dataAwareSession.User

        Try
            ' A zero funcCode skips this lookup. ExecuteScalar's result is converted to Integer,
            ' and a query with no row yields Nothing, which converts to 0. With both codes zero,
            ' procedureCode stays 0 and the calibrator query runs with that value.
            If funcCode <> 0 Then
                cmdGetProcCodeByFuncCode.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)
                cmdGetProcCodeByFuncCode.Parameters("FUNCCODE").Value = funcCode
                procedureCode = cmdGetProcCodeByFuncCode.ExecuteScalar
            End If
            ' When repeatCode is nonzero, its lookup replaces any code already found from
            ' funcCode. IsPos picks between the position-based and the device-based command.
            If repeatCode <> 0 Then
                Try
                    If IsPos Then  'Pos
                        Me.cmdGetProcCodeForPosByRepeatCode.Connection = DataConnection.DbConnection
                        Me.cmdGetProcCodeForPosByRepeatCode.Transaction = DataConnection.DbTransaction
                        Me.cmdGetProcCodeForPosByRepeatCode.Parameters("CODE").Value = repeatCode
                        procedureCode = Me.cmdGetProcCodeForPosByRepeatCode.ExecuteScalar
                    Else
                        Me.cmdGetProcCodeForDevByRepeatCode.Connection = DataConnection.DbConnection
                        Me.cmdGetProcCodeForDevByRepeatCode.Transaction = DataConnection.DbTransaction
                        Me.cmdGetProcCodeForDevByRepeatCode.Parameters("CODE").Value = repeatCode
                        procedureCode = Me.cmdGetProcCodeForDevByRepeatCode.ExecuteScalar
                    End If
                Catch
                    ' Any failure of the repeat lookup leaves procedureCode at 0, discarding a
                    ' code found from funcCode, so the calibrator query still runs.
                    procedureCode = 0
                End Try
            End If

            ' Supervisors get the recommended calibrators for the procedure with no person filter.
            ' Other users get the list filtered by their DbCode, passed as PERSONCODE.
            If currentUser.Supervisor Then
                Me.cmdGetRecommendedCalibrators.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)

                Me.cmdGetRecommendedCalibrators.Parameters("PROCEDURECODE").Value = procedureCode
                dataReader = Me.cmdGetRecommendedCalibrators.ExecuteReader(CommandBehavior.SingleResult)
            Else
                Me.cmdGetRecommendedCalibratorsByUser.TalbedexDbSetDbInfo(DataConnection.DbConnection, DataConnection.DbTransaction)

                Me.cmdGetRecommendedCalibratorsByUser.Parameters("PROCEDURECODE").Value = procedureCode
                Me.cmdGetRecommendedCalibratorsByUser.Parameters("PERSONCODE").Value = CType(currentUser, ValleRo.RenleRo.ListObj).DbCode
                dataReader = Me.cmdGetRecommendedCalibratorsByUser.ExecuteReader(CommandBehavior.SingleResult)
            End If
            ' Each row contributes at most one entry. CALMODEL is used when present; otherwise
            ' CALIBRATOR followed by " - " and SERNO, or CALIBRATOR alone when SERNO is null. A
            ' row with both CALMODEL and CALIBRATOR null adds nothing. Example: rows (null, "A",
            ' "12"), (null, "B", null) and ("M", …) give "A - 12, B, M".
            While dataReader.Read
                If dataReader("CALMODEL") Is DBNull.Value Then
                    If Not IsDBNull(dataReader("CALIBRATOR")) AndAlso Not IsDBNull(dataReader("SERNO")) Then
                        sRecomendedCalibrators = sRecomendedCalibrators & sCaliibMask & dataReader("CALIBRATOR").ToString() & " - " & dataReader("SERNO").ToString()
                    ElseIf Not IsDBNull(dataReader("CALIBRATOR")) Then
                        sRecomendedCalibrators = sRecomendedCalibrators & sCaliibMask & dataReader("CALIBRATOR").ToString()
                    End If
                Else
                    sRecomendedCalibrators = sRecomendedCalibrators & sCaliibMask & dataReader("CALMODEL").ToString
                End If
                ' The separator is empty before the first entry and ", " after it, so the list never
                ' starts with a comma.
                If sRecomendedCalibrators <> "" Then sCaliibMask = ", "
            End While
        Catch e As OleDb.OleDbException
            ' Only OleDbException is handled here. The field is still added, empty, and the
            ' Finally block closes the reader after this Return.
            recordArray.Add( _
                New ValleRo.BxData.RecordObj( _
                "Current.Procedure", _
                "RECOMMENDEDCALIBRATORS", _
                Type.GetType("System.String"), _
                "", 1))
            Return recordArray
        Finally
            ' The reader is still Nothing if the failure came before ExecuteReader, so it is
            ' checked before closing.
            If dataReader IsNot Nothing Then
                dataReader.Close()
            End If
        End Try
        ' Reached only when no exception occurred. The value is the joined list, or an empty
        ' string when no row produced an entry.
        recordArray.Add( _
                New ValleRo.BxData.RecordObj( _
                "Current.Procedure", _
                "RECOMMENDEDCALIBRATORS", _
                Type.GetType("System.String"), _
                sRecomendedCalibrators, 1))
        Return recordArray
    End Function


    ''' <summary>
    ''' Возвращает параметры отчетных форм
    ''' </summary>
    Public Function GetExportLayoutSettings(ByVal dataConnection As IDataConnection, ByVal repeatTypeCode As Integer) As OleDbDataReader Implements ValleRo.IReportServices.GetExportLayoutSettings
        ' Binds only the connection, not a transaction, and hands back an open reader, so the
        ' caller must read it and close it. Any exception yields Nothing, which callers must check
        ' for before reading.
        Try
            Me.cmdGetExportLayoutSettings.Connection = dataConnection.DbConnection
            Me.cmdGetExportLayoutSettings.Parameters("REPORTTYPECODE").Value = repeatTypeCode
            Return Me.cmdGetExportLayoutSettings.ExecuteReader(CommandBehavior.SingleResult)
        Catch
            Return Nothing
        End Try
       
    End Function

    ''' <summary>
    ''' Computes the slope for a nominal point code from its input-role and output-role rows in
    ''' cmdGetNominalTestPointsByCode. It returns 0 for code -1, when either flag is set, when both
    ''' spans are 0, when the transfer code is undefined or 0, and on any exception.
    ''' </summary>
    Private Function GetReportSlope(ByVal dataConnection As IDataConnection, ByVal nominalPointCode As Integer) As Double
        Try
            If nominalPointCode = -1 Or _bCheckList Or _bSwitch Then
                Return 0
            End If

            Dim _dataReaderNpInput As IDataReader = Nothing
            Dim inputSpan As Double
            Dim _dataReaderNpOutput As IDataReader = Nothing
            Dim outputSpan As Double

            ' The command runs with Nothing as the transaction. Only ENTITYROLECODE differs
            ' between this run and the output-role run below.
            Me.cmdGetNominalTestPointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdGetNominalTestPointsByCode.Parameters("CODE").Value = nominalPointCode
            Me.cmdGetNominalTestPointsByCode.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
            _dataReaderNpInput = Me.cmdGetNominalTestPointsByCode.ExecuteReader(CommandBehavior.SingleResult)

            Dim _signalInput0 As Double = 0
            If _dataReaderNpInput.Read() Then
                If Not IsDBNull(_dataReaderNpInput("RANGE0")) Then _signalInput0 = _dataReaderNpInput("RANGE0")
                Dim _signalInput100 As Double = 0
                If Not IsDBNull(_dataReaderNpInput("RANGE100")) Then _signalInput100 = _dataReaderNpInput("RANGE100")
                ' A null bound counts as 0. RANGE0 4 and RANGE100 20 give a span of 16, while
                ' RANGE0 4 with a null RANGE100 gives -4.
                inputSpan = _signalInput100 - _signalInput0
                ' Any further rows are drained without use, so only the first row's range counts.
                While _dataReaderNpInput.Read()
                End While
            End If
            ' The reader is closed before the same command is rebound and executed for the output
            ' role, so only one of its readers is open at a time.
            _dataReaderNpInput.Close()

            Me.cmdGetNominalTestPointsByCode.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdGetNominalTestPointsByCode.Parameters("CODE").Value = nominalPointCode
            Me.cmdGetNominalTestPointsByCode.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
            _dataReaderNpOutput = Me.cmdGetNominalTestPointsByCode.ExecuteReader(CommandBehavior.SingleResult)
            ' The transfer code defaults to UndefinedNonStandard and OUTPUTPOINTS to False. An
            ' empty output result or a null TRANSFCODE therefore ends in a 0 slope.
            Dim _transfCode As ValtaRa.Constants.TrFunTypes = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard
            Dim _signalOutput0 As Double = 0
            Dim _bPointsOnOutput As Boolean
            If _dataReaderNpOutput.Read() Then
                If Not IsDBNull(_dataReaderNpOutput("RANGE0")) Then _signalOutput0 = _dataReaderNpOutput("RANGE0")
                Dim _signalOutput100 As Double = 0
                If Not IsDBNull(_dataReaderNpOutput("RANGE100")) Then _signalOutput100 = _dataReaderNpOutput("RANGE100")
                outputSpan = _signalOutput100 - _signalOutput0
                If Not IsDBNull(_dataReaderNpOutput("TRANSFCODE")) Then _transfCode = _dataReaderNpOutput("TRANSFCODE")
                If Not IsDBNull(_dataReaderNpOutput("OUTPUTPOINTS")) Then _bPointsOnOutput = _dataReaderNpOutput("OUTPUTPOINTS")
                While _dataReaderNpOutput.Read()
                End While
            End If
            _dataReaderNpOutput.Close()

            ' The spans are stored before the zero checks, so _inputspan and _outputspan reflect
            ' this point even when the method returns 0. _rangelow is set only when a slope is
            ' actually computed.
            _inputspan = inputSpan
            _outputspan = outputSpan
            If inputSpan = 0 AndAlso outputSpan = 0 Then Return 0
            If _transfCode = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard Or _transfCode = 0 Then Return 0

            ' With points on the output, the slope is inputSpan over Pow2N of outputSpan, and the
            ' lower bound is the output RANGE0. Otherwise it is outputSpan over PowN2 of
            ' inputSpan, with the input RANGE0. Example: input 4..20 and output 0..100 with
            ' OUTPUTPOINTS False give 100 / PowN2(16, code) and _rangelow 4. Double division by 0
            ' gives Infinity or NaN rather than an exception, so the Catch does not turn a zero
            ' divisor into 0.
            If _bPointsOnOutput Then
                _rangelow = _signalOutput0
                Return inputSpan / ValtaRa.TrFunction.Pow2N(outputSpan, _transfCode)
            Else
                _rangelow = _signalInput0
                Return outputSpan / ValtaRa.TrFunction.PowN2(inputSpan, _transfCode)
            End If
        Catch
            ' Any exception, such as a failed cast of a column value, gives a slope of 0.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Performs the same computation as GetReportSlope, keyed by device code and device function
    ''' code through cmdGetDevCurNominalPoints. Any devCode of 0 or less returns 0, not only -1. The
    ''' field updates and the zero-return rules match GetReportSlope.
    ''' </summary>
    Private Function GetCurDevSlope(ByVal dataConnection As IDataConnection, ByVal devCode As Integer, ByVal devFuncCode As Integer) As Double
        Try
            If devCode <= 0 Or _bCheckList Or _bSwitch Then
                Return 0
            End If

            Dim _dataReaderNpInput As IDataReader = Nothing
            Dim inputSpan As Double
            Dim _dataReaderNpOutput As IDataReader = Nothing
            Dim outputSpan As Double

            ' Both role queries pass the same DEVCODE and FUNCCODE; only ENTITYROLECODE changes
            ' between the two runs.
            Me.cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = devCode
            Me.cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = devFuncCode
            Me.cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
            _dataReaderNpInput = Me.cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            Dim _signalInput0 As Double = 0
            If _dataReaderNpInput.Read() Then
                If Not IsDBNull(_dataReaderNpInput("RANGE0")) Then _signalInput0 = _dataReaderNpInput("RANGE0")
                Dim _signalInput100 As Double = 0
                If Not IsDBNull(_dataReaderNpInput("RANGE100")) Then _signalInput100 = _dataReaderNpInput("RANGE100")
                inputSpan = _signalInput100 - _signalInput0
                While _dataReaderNpInput.Read()
                End While
            End If
            ' Closed before the command is rerun for the output role.
            _dataReaderNpInput.Close()

            Me.cmdGetDevCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdGetDevCurNominalPoints.Parameters("DEVCODE").Value = devCode
            Me.cmdGetDevCurNominalPoints.Parameters("FUNCCODE").Value = devFuncCode
            Me.cmdGetDevCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
            _dataReaderNpOutput = Me.cmdGetDevCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)
            Dim _transfCode As ValtaRa.Constants.TrFunTypes = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard
            Dim _signalOutput0 As Double = 0
            Dim _bPointsOnOutput As Boolean
            If _dataReaderNpOutput.Read() Then
                If Not IsDBNull(_dataReaderNpOutput("RANGE0")) Then _signalOutput0 = _dataReaderNpOutput("RANGE0")
                Dim _signalOutput100 As Double = 0
                If Not IsDBNull(_dataReaderNpOutput("RANGE100")) Then _signalOutput100 = _dataReaderNpOutput("RANGE100")
                outputSpan = _signalOutput100 - _signalOutput0
                If Not IsDBNull(_dataReaderNpOutput("TRANSFCODE")) Then _transfCode = _dataReaderNpOutput("TRANSFCODE")
                If Not IsDBNull(_dataReaderNpOutput("OUTPUTPOINTS")) Then _bPointsOnOutput = _dataReaderNpOutput("OUTPUTPOINTS")
                While _dataReaderNpOutput.Read()
                End While
            End If
            _dataReaderNpOutput.Close()

            ' As in GetReportSlope, the spans are stored even when the checks below return 0.
            _inputspan = inputSpan
            _outputspan = outputSpan
            If inputSpan = 0 AndAlso outputSpan = 0 Then Return 0
            If _transfCode = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard Or _transfCode = 0 Then Return 0

            If _bPointsOnOutput Then
                _rangelow = _signalOutput0
                Return inputSpan / ValtaRa.TrFunction.Pow2N(outputSpan, _transfCode)
            Else
                _rangelow = _signalInput0
                Return outputSpan / ValtaRa.TrFunction.PowN2(inputSpan, _transfCode)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Position-based variant that reads cmdGetPosCurNominalPoints by POSCODE and FUNCCODE. Unlike
    ''' the two slope routines above, the field updates and the slope happen only inside the branch
    ''' where an output row exists. With no output row, _inputspan, _outputspan and _rangelow keep
    ''' their earlier values and 0 is returned.
    ''' </summary>
    Private Function GetCurPosSlope(ByVal dataConnection As IDataConnection, ByVal posCode As Integer, ByVal posFuncCode As Integer) As Double
        ' The readers are declared outside the Try so that the Catch can close whichever one is
        ' still open.
        Dim _dataReaderNpInput As IDataReader = Nothing
        Dim _dataReaderNpOutput As IDataReader = Nothing
        Try
            If posCode <= 0 Or _bCheckList Or _bSwitch Then
                Return 0
            End If

            Me.cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = posCode
            Me.cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = posFuncCode
            Me.cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
            _dataReaderNpInput = Me.cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            Dim inputSpan As Double
            Dim _signalInput0 As Double = 0
            If _dataReaderNpInput.Read() Then
                If Not IsDBNull(_dataReaderNpInput("RANGE0")) Then _signalInput0 = _dataReaderNpInput("RANGE0")
                Dim _signalInput100 As Double = 0
                If Not IsDBNull(_dataReaderNpInput("RANGE100")) Then _signalInput100 = _dataReaderNpInput("RANGE100")
                inputSpan = _signalInput100 - _signalInput0
                While _dataReaderNpInput.Read()
                End While
            End If
            _dataReaderNpInput.Close()

            Me.cmdGetPosCurNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdGetPosCurNominalPoints.Parameters("POSCODE").Value = posCode
            Me.cmdGetPosCurNominalPoints.Parameters("FUNCCODE").Value = posFuncCode
            Me.cmdGetPosCurNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
            _dataReaderNpOutput = Me.cmdGetPosCurNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            Dim outputSpan As Double
            Dim _transfCode As ValtaRa.Constants.TrFunTypes = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard
            Dim _signalOutput0 As Double = 0
            Dim bPointsOnOutput As Boolean
            If _dataReaderNpOutput.Read() Then
                If Not IsDBNull(_dataReaderNpOutput("RANGE0")) Then _signalOutput0 = _dataReaderNpOutput("RANGE0")
                Dim _signalOutput100 As Double = 0
                If Not IsDBNull(_dataReaderNpOutput("RANGE100")) Then _signalOutput100 = _dataReaderNpOutput("RANGE100")
                outputSpan = _signalOutput100 - _signalOutput0
                If Not IsDBNull(_dataReaderNpOutput("TRANSFCODE")) Then _transfCode = _dataReaderNpOutput("TRANSFCODE")
                If Not IsDBNull(_dataReaderNpOutput("OUTPUTPOINTS")) Then bPointsOnOutput = _dataReaderNpOutput("OUTPUTPOINTS")
                While _dataReaderNpOutput.Read()
                End While

                ' The output reader is closed before the slope is computed, so each return in this
                ' branch leaves it closed.
                If Not _dataReaderNpOutput.IsClosed Then _dataReaderNpOutput.Close()

                _inputspan = inputSpan
                _outputspan = outputSpan
                If inputSpan = 0 AndAlso outputSpan = 0 Then Return 0
                If _transfCode = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard Or _transfCode = 0 Then Return 0

                If bPointsOnOutput Then
                    _rangelow = _signalOutput0
                    Return inputSpan / ValtaRa.TrFunction.Pow2N(outputSpan, _transfCode)
                Else
                    _rangelow = _signalInput0
                    Return outputSpan / ValtaRa.TrFunction.PowN2(inputSpan, _transfCode)
                End If
            End If
            ' Reached only when the output query returned no row.
            If Not _dataReaderNpOutput.IsClosed Then _dataReaderNpOutput.Close()
            Return 0
        Catch ex As Exception
            ' Because the input reader is closed before the output command runs, a non-Nothing
            ' output reader means the failure happened during the output phase. Otherwise only the
            ' input reader can still be open.
            If _dataReaderNpOutput IsNot Nothing Then
                If Not _dataReaderNpOutput.IsClosed Then _dataReaderNpOutput.Close()
            ElseIf _dataReaderNpInput IsNot Nothing Then
                If Not _dataReaderNpInput.IsClosed Then _dataReaderNpInput.Close()
            End If
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Variant keyed by a repeat code through cmdSelResHisNominalPoints, returning 0 for code -1.
    ''' Its structure and reader cleanup match GetCurPosSlope, including leaving the stored fields
    ''' unchanged when no output row exists.
    ''' </summary>
    Private Function GetResHisSlope(ByVal dataConnection As IDataConnection, ByVal repeatCode As Integer) As Double
        Dim _dataReaderNpInput As IDataReader = Nothing
        Dim _dataReaderNpOutput As IDataReader = Nothing
        Try
            If repeatCode = -1 Or _bCheckList Or _bSwitch Then
                Return 0
            End If

            Dim inputSpan As Double

            ' Both runs pass Nothing as the transaction and differ only in ENTITYROLECODE.
            Me.cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
            Me.cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Input
            _dataReaderNpInput = Me.cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            Dim _signalInput0 As Double = 0
            If _dataReaderNpInput.Read() Then
                If Not IsDBNull(_dataReaderNpInput("RANGE0")) Then _signalInput0 = _dataReaderNpInput("RANGE0")
                Dim _signalInput100 As Double = 0
                If Not IsDBNull(_dataReaderNpInput("RANGE100")) Then _signalInput100 = _dataReaderNpInput("RANGE100")
                inputSpan = _signalInput100 - _signalInput0
                While _dataReaderNpInput.Read()
                End While
            End If
            _dataReaderNpInput.Close()

            Me.cmdSelResHisNominalPoints.TalbedexDbSetDbInfo(dataConnection.DbConnection, Nothing)
            Me.cmdSelResHisNominalPoints.Parameters("CODE").Value = repeatCode
            Me.cmdSelResHisNominalPoints.Parameters("ENTITYROLECODE").Value = ValtaRa.Constants.EntityRoles.Output
            _dataReaderNpOutput = Me.cmdSelResHisNominalPoints.ExecuteReader(CommandBehavior.SingleResult)

            Dim outputSpan As Double
            Dim _transfCode As ValtaRa.Constants.TrFunTypes = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard
            Dim _signalOutput0 As Double = 0
            Dim _bPointsOnOutput As Boolean
            If _dataReaderNpOutput.Read() Then
                If Not IsDBNull(_dataReaderNpOutput("RANGE0")) Then _signalOutput0 = _dataReaderNpOutput("RANGE0")
                Dim _signalOutput100 As Double = 0
                If Not IsDBNull(_dataReaderNpOutput("RANGE100")) Then _signalOutput100 = _dataReaderNpOutput("RANGE100")
                outputSpan = _signalOutput100 - _signalOutput0
                If Not IsDBNull(_dataReaderNpOutput("TRANSFCODE")) Then _transfCode = _dataReaderNpOutput("TRANSFCODE")
                If Not IsDBNull(_dataReaderNpOutput("OUTPUTPOINTS")) Then _bPointsOnOutput = _dataReaderNpOutput("OUTPUTPOINTS")
                While _dataReaderNpOutput.Read()
                End While
                ' Closing here, before the checks, means none of the returns below leave the
                ' output reader open.
                If Not _dataReaderNpOutput.IsClosed Then _dataReaderNpOutput.Close()

                _inputspan = inputSpan
                _outputspan = outputSpan
                If inputSpan = 0 AndAlso outputSpan = 0 Then Return 0
                If _transfCode = ValtaRa.Constants.TrFunTypes.UndefinedNonStandard Or _transfCode = 0 Then Return 0

                If _bPointsOnOutput Then
                    _rangelow = _signalOutput0
                    Return inputSpan / ValtaRa.TrFunction.Pow2N(outputSpan, _transfCode)
                Else
                    _rangelow = _signalInput0
                    Return outputSpan / ValtaRa.TrFunction.PowN2(inputSpan, _transfCode)
                End If
            End If
            ' No output row was found, so the reader is closed and 0 is returned without touching
            ' the stored spans.
            If Not _dataReaderNpOutput.IsClosed Then _dataReaderNpOutput.Close()
            Return 0
        Catch ex As Exception
            ' The same rule applies as in GetCurPosSlope: a non-Nothing output reader means the
            ' input reader was already closed.
            If _dataReaderNpOutput IsNot Nothing Then
                If Not _dataReaderNpOutput.IsClosed Then _dataReaderNpOutput.Close()
            ElseIf _dataReaderNpInput IsNot Nothing Then
                If Not _dataReaderNpInput.IsClosed Then _dataReaderNpInput.Close()
            End If
            Return 0
        End Try
    End Function
#End Region


End Class
