' Loads the repeats of one calibration event into a new EventResult, together with their result
' points and the reference equipment behind each point. Repeat rows are read first through the
' caller's connection and transaction. That reader is closed, and then the points of each repeat
' are read on the same connection, using the switch query or the regular query depending on the
' procedure's instrument function. For each point, the reference rows are read over a second,
' separate connection, and each calibrator and module is looked up over a third, because the outer
' readers are still open while those inner queries run. Every Value created here carries the
' rounding flag copied from the incoming result, and the resolution of point-level uncertainties
' is capped at 5.
Option Compare Binary
Option Explicit On
Option Infer On
Option Strict On
Imports BwDbCache.Base
Imports BwDbCache.String
Imports ValtaRa
Imports AldeNex
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.Odbc
Imports System.Collections.Generic
Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

#Region "Fields"
#End Region

#Region "Private methods"

    ''' <summary>
    ''' Builds and returns a new EventResult rather than changing evResult; only its procedure and
    ''' rounding flag are taken over. The caller owns connection and transaction, which must be open
    ''' and usable by the OleDb commands because both are cast to OleDb types. This method does not
    ''' close or commit them; it only opens and closes its own two extra connections.
    ''' </summary>
    Private Function GetUpdatedRepeatData(ByVal EventCode As Integer,
                                 ByVal evResult As EventResult,
                                 ByVal connection As IDbConnection,
                                 ByVal transaction As IDbTransaction) As EventResult

        ' The three select commands are shared fields of the component, so their parameter
        ' collections go through Helpers.ClearParameters before this call binds its own values.
        Helpers.ClearParameters(cmdSelectCalRepeatHistoryInRepeatOrder.Parameters)
        Helpers.ClearParameters(cmdSelectSwitchResultPoint.Parameters)
        Helpers.ClearParameters(cmdSelectRegularResultPoint.Parameters)

        ' The new result is built from the same procedure as the input, so its InstruFunction,
        ' which chooses the switch or regular branch below, matches evResult's.
        Dim newEvResult As New EventResult(evResult.CalnProcedure)
        ' Copying the rounding flag first matters, because every Value built below reads
        ' newEvResult.RoundAwayFromZero; without this line all parsed values would use the new
        ' result's default rounding.
        newEvResult.RoundAwayFromZero = evResult.RoundAwayFromZero
        Dim newRepeat As CalnRepeatResult
        ' The CType casts throw InvalidCastException if the caller passes a connection or
        ' transaction that is not OleDb.
        cmdSelectCalRepeatHistoryInRepeatOrder.Connection = CType(connection, OleDbConnection)
        cmdSelectCalRepeatHistoryInRepeatOrder.Transaction = CType(transaction, OleDbTransaction)
        cmdSelectCalRepeatHistoryInRepeatOrder.Parameters("EVENTCODE").Value = EventCode
        ' This reader stays open for the whole repeat loop and is closed before the point queries
        ' reuse the same connection and transaction for their own readers.
        Dim dtrRepeat As IDataReader = cmdSelectCalRepeatHistoryInRepeatOrder.ExecuteReader(CommandBehavior.SingleResult)
        Do While (dtrRepeat.Read())

            ' Both branches are chosen from the same InstruFunction, so a single event never mixes
            ' switch and regular repeats.
            If (newEvResult.InstruFunction.IsSwitch) Then
                ' Each statistic is read as a value column paired with its own resolution column,
                ' and GetResultPropertyAsValue combines the two with the rounding flag into one
                ' Value.
                Dim swMaxSetPt As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXIMUMSETPOINT", "SWMAXIMUMSETPOINTRESOL")
                Dim swMaxResetPt As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXIMUMRESETPOINT", "SWMAXIMUMRESETPOINTRESOL")
                Dim swMaxSetErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXSETERR", "SWMAXSETERRRESOL")
                Dim swMaxResetErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXRESETERR", "SWMAXRESETERRRESOL")
                Dim swSetErrorAverage As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWAVGSETERROR", "SWAVGSETERRORRESOL")
                Dim swResetErrorAverage As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWAVGRESETERROR", "SWAVGRESETERRORRESOL")
                Dim swAverageSetPt As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWAVERAGESETPOINT", "SWAVERAGESETPOINTRESOL")
                Dim swAverageResetPt As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWAVERAGERESETPOINT", "SWAVERAGERESETPOINTRESOL")
                Dim swMinimumDeadBand As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMINIMUMDEADBAND", "SWMINIMUMDEADBANDRESOL")
                Dim swMaximumDeadBand As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXIMUMDEADBAND", "SWMAXIMUMDEADBANDRESOL")
                Dim swSetPointStdDev As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWSTDDEVSETPOINT", "SWSTDDEVSETPOINTRESOL")
                Dim swResetPointStdDev As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWSTDDEVRESETPOINT", "SWSTDDEVRESETPOINTRESOL")
                Dim swAverageDeadBand As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWAVERAGEDEADBAND", "SWAVERAGEDEADBANDRESOL")
                Dim swDeadBandStdDev As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWSTDDEVDEADBAND", "SWSTDDEVDEADBANDRESOL")
                Dim swMinimumSetPt As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMINIMUMSETPOINT", "SWMINIMUMSETPOINTRESOL")
                Dim swMinimumResetPt As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMINIMUMRESETPOINT", "SWMINIMUMRESETPOINTRESOL")
                Dim swMaxPosSetErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXPOSSETERR", "SWMAXPOSSETERRRESOL")
                Dim swmaxNegSetErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXNEGSETERR", "SWMAXNEGSETERRRESOL")
                Dim swMaxPosResetErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXPOSRESETERR", "SWMAXPOSRESETERRRESOL")
                Dim swMaxNegResetErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWMAXNEGRESETERR", "SWMAXNEGRESETERRRESOL")
                ' The three standard-error fields use column names that differ from their
                ' resolution columns ("AVERAGE" in the value column, "AVG" in the resolution
                ' column), so the two names of each pair must be kept separately in step with the
                ' query.
                Dim swSetPointStdErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINTRESOL")
                Dim swResetPointStdErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINTRESOL")
                Dim swDeadBandStdErr As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBANDRESOL")
                Dim inCompleteCalibration As Boolean = ReadDb.GetBool(dtrRepeat, "INCOMPLETECALIBRATION")
                ' The stored integer is cast straight to the enum; an integer with no matching
                ' member still converts and keeps its raw number.
                Dim additionalErrStatusCode As Constants.AdditionalErrorStatuses = CType(ReadDb.GetInt32(dtrRepeat, "ADDITIONALERRORSTATUSCODE"), Constants.AdditionalErrorStatuses)
                ' The CalnRepeatResult constructor takes these values by position, so the order
                ' here must match its parameter list exactly; swapping two Value arguments would
                ' compile silently.
                newRepeat = New CalnRepeatResult(newEvResult, swMaxSetPt, swMaxResetPt, swMaxSetErr, swMaxResetErr,
                                     swSetErrorAverage, swResetErrorAverage, swAverageSetPt, swAverageResetPt,
                                     swMinimumDeadBand, swMaximumDeadBand, swSetPointStdDev, swResetPointStdDev,
                                     swAverageDeadBand, swDeadBandStdDev, swMinimumSetPt, swMinimumResetPt,
                                     swMaxPosSetErr, swmaxNegSetErr, swMaxPosResetErr, swMaxNegResetErr, swSetPointStdErr, swResetPointStdErr, swDeadBandStdErr,
                                     inCompleteCalibration, additionalErrStatusCode)
            Else
                ' The regular branch reads only five summary statistics, plus the same completion
                ' flag and status code as the switch branch.
                Dim maxError As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "MAXERROR", "MAXERRORRESOL")
                Dim averageZeroError As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "AVERAGEZEROERROR", "AVERAGEZEROERRORRESOL")
                Dim averageSpanError As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "AVERAGESPANERROR", "AVERAGESPANERRORRESOL")
                Dim maxHysteresis As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "MAXIMUMHYSTERESIS", "MAXIMUMHYSTERESISRESOL")
                Dim maxNonLinearity As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "MAXIMUMNONLINEARITY", "MAXIMUMNONLINEARITYRESOL")
                Dim inCompleteCalibration As Boolean = ReadDb.GetBool(dtrRepeat, "INCOMPLETECALIBRATION")
                Dim additionalErrStatusCode As Constants.AdditionalErrorStatuses = CType(ReadDb.GetInt32(dtrRepeat, "ADDITIONALERRORSTATUSCODE"), Constants.AdditionalErrorStatuses)
                newRepeat = New CalnRepeatResult(newEvResult, maxError, averageZeroError, averageSpanError,
                                     maxHysteresis, maxNonLinearity, inCompleteCalibration, additionalErrStatusCode)
            End If

            ' mu is reassigned for each environmental quantity below; each reassignment replaces
            ' the unit used by the following QuantityValue.
            Dim mu As New MeasUnit
            ' RepeatCode is kept on the repeat because the point queries in the second phase bind
            ' it as their REPEATCODE parameter.
            newRepeat.RepeatCode = ReadDb.GetInt32(dtrRepeat, "CODE")
            ' Only a stored value of exactly 1 marks the repeat as as-found; 0, 2 or any other
            ' integer is treated as as-returned.
            If (ReadDb.GetInt32(dtrRepeat, "ASFOUND") = 1) Then
                newRepeat.CalnPhase = Constants.CalnPhases.AsFound
            Else
                newRepeat.CalnPhase = Constants.CalnPhases.AsReturned
            End If

            newRepeat.CalnTime = ReadDb.GetDateTime(dtrRepeat, "REPEATTIME")
            newRepeat.ShowDateOnly = ReadDb.GetBool(dtrRepeat, "SHOWDATEONLY")
            newRepeat.RepeatNr = ReadDb.GetInt32(dtrRepeat, "REPEATNO")
            newRepeat.TaskTime = ReadDb.GetDouble(dtrRepeat, "WORKTIMEUSED")

            ' Humidity always gets the percent unit, so no unit columns are read for it.
            Dim envirHumidity As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "ENVHUMI", "ENVHUMIRESOL")
            newRepeat.EnviHumidity = New QuantityValue(Unit.Percent, envirHumidity)
            ' The pressure unit is rebuilt from six columns of the same repeat row, so different
            ' repeats can carry different pressure units.
            mu = New MeasUnit(ReadDb.GetInt32(dtrRepeat, "PRESSUNIT_QUANTITYCODE"),
                              ReadDb.GetInt32(dtrRepeat, "PRESSUNIT_SYSTEMCODE"),
                              ReadDb.GetString(dtrRepeat, "PRESSUNIT_SYMBOL"),
                              ReadDb.GetDouble(dtrRepeat, "PRESSUNIT_FACTOR"),
                              ReadDb.GetDouble(dtrRepeat, "PRESSUNIT_CONSTANT"),
                              ReadDb.GetInt32(dtrRepeat, "PRESSUNIT_REFERUNITCODE"))
            Dim envirPressure As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "ENVPRESSURE", "ENVPRESSURERESOL")
            newRepeat.EnviPressure = New QuantityValue(mu, envirPressure)
            mu = New MeasUnit(ReadDb.GetInt32(dtrRepeat, "TEMPUNIT_QUANTITYCODE"),
                              ReadDb.GetInt32(dtrRepeat, "TEMPUNIT_SYSTEMCODE"),
                              ReadDb.GetString(dtrRepeat, "TEMPUNIT_SYMBOL"),
                              ReadDb.GetDouble(dtrRepeat, "TEMPUNIT_FACTOR"),
                              ReadDb.GetDouble(dtrRepeat, "TEMPUNIT_CONSTANT"),
                              ReadDb.GetInt32(dtrRepeat, "TEMPUNIT_REFERUNITCODE"))
            ' A temperature unit whose code comes back as 0 is replaced with a fixed Celsius unit,
            ' so the temperatures below never end up with an empty unit.
            If mu.UnitCode = 0 Then mu = New MeasUnit(-3, -10, "°C", 1.0, 0.0, -10)
            Dim envirTemp As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "ENVTEMP", "ENVTEMPRESOL")
            newRepeat.EnviTemp = New QuantityValue(mu, envirTemp)

            ' The unit is taken back from EnviTemp after the fallback above, so the after-test,
            ' instrument, calibrator and reference-junction temperatures all share exactly the
            ' unit of the first environment temperature.
            mu = newRepeat.EnviTemp.Unit '2020no07
            Dim envirTemp2 As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "ENVTEMPAFTER", "ENVTEMPAFTERRESOL")
            newRepeat.EnviTemp2 = New QuantityValue(mu, envirTemp2)

            Dim instrumentTemp As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "DEVTEMP", "DEVTEMPRESOL")
            newRepeat.InstruTemp = New QuantityValue(mu, instrumentTemp)
            Dim inCalibTemp As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "ICALIBTEMP", "ICALIBTEMPRESOL")
            newRepeat.InCalibratorTemp = New QuantityValue(mu, inCalibTemp)
            Dim outCalibTemp As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "OCALIBTEMP", "OCALIBTEMPRESOL")
            newRepeat.OutCalibratorTemp = New QuantityValue(mu, outCalibTemp)
            Dim rjTemp As Value = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrRepeat, "RJTEMP", "RJTEMPRESOL")
            newRepeat.RJTemp = New QuantityValue(mu, rjTemp)
            newRepeat.Technician = ReadDb.GetString(dtrRepeat, "MADEBY")
            newRepeat.Technician2 = ReadDb.GetString(dtrRepeat, "MADEBY2")
            newRepeat.TechnicianID = ReadDb.GetString(dtrRepeat, "MADEBYUSERID")
            newRepeat.TechnicianID2 = ReadDb.GetString(dtrRepeat, "MADEBYUSERID2")
            newRepeat.CalNote = ReadDb.GetString(dtrRepeat, "CALNOTE")

            ' The four input and four output uncertainty variables come from plain double columns
            ' with no resolution column, so they use Value's constructor without a resolution.
            newRepeat.InputUncertainty.Uncertainty1 = New Value(ReadDb.GetDouble(dtrRepeat, "INPUTUNCERTAINTYVARIABLE1"), newEvResult.RoundAwayFromZero)
            newRepeat.InputUncertainty.Uncertainty2 = New Value(ReadDb.GetDouble(dtrRepeat, "INPUTUNCERTAINTYVARIABLE2"), newEvResult.RoundAwayFromZero)
            newRepeat.InputUncertainty.Uncertainty3 = New Value(ReadDb.GetDouble(dtrRepeat, "INPUTUNCERTAINTYVARIABLE3"), newEvResult.RoundAwayFromZero)
            newRepeat.InputUncertainty.Uncertainty4 = New Value(ReadDb.GetDouble(dtrRepeat, "INPUTUNCERTAINTYVARIABLE4"), newEvResult.RoundAwayFromZero)
            newRepeat.OutputUncertainty.Uncertainty1 = New Value(ReadDb.GetDouble(dtrRepeat, "OUTPUTUNCERTAINTYVARIABLE1"), newEvResult.RoundAwayFromZero)
            newRepeat.OutputUncertainty.Uncertainty2 = New Value(ReadDb.GetDouble(dtrRepeat, "OUTPUTUNCERTAINTYVARIABLE2"), newEvResult.RoundAwayFromZero)
            newRepeat.OutputUncertainty.Uncertainty3 = New Value(ReadDb.GetDouble(dtrRepeat, "OUTPUTUNCERTAINTYVARIABLE3"), newEvResult.RoundAwayFromZero)
            newRepeat.OutputUncertainty.Uncertainty4 = New Value(ReadDb.GetDouble(dtrRepeat, "OUTPUTUNCERTAINTYVARIABLE4"), newEvResult.RoundAwayFromZero)
            ' Repeats are appended in the order the reader returns them, and the second phase
            ' walks them in that same order.
            newEvResult.Repeats.Add(newRepeat)

        Loop
        ' The repeat reader must be closed here, because the following point queries open new
        ' readers on the same connection and transaction.
        dtrRepeat.Close()
        ' Get Result and Reference points
        Dim newConnection As New OleDbConnection(_separateConnectionString)
        newConnection.Open()
        ' A third connection is used for the calibrator and module lookups, because a reference
        ' reader is still open on newConnection while each lookup runs.
        Dim newConnection1 As New OleDbConnection(_separateConnectionString)
        newConnection1.Open()
        ' The For Each reuses the newRepeat variable from the first phase, so after the loop it
        ' refers to the last repeat processed.
        For Each newRepeat In newEvResult.Repeats
            If newEvResult.InstruFunction.IsSwitch Then
                ' Connection and transaction are set again on each iteration because these shared
                ' command fields may have been pointed elsewhere between uses.
                cmdSelectSwitchResultPoint.Connection = CType(connection, OleDbConnection)
                cmdSelectSwitchResultPoint.Transaction = CType(transaction, OleDbTransaction)
                cmdSelectSwitchResultPoint.Parameters("REPEATCODE").Value = newRepeat.RepeatCode
                Dim dtrResultPt As IDataReader = cmdSelectSwitchResultPoint.ExecuteReader(CommandBehavior.SingleResult)
                Do While (dtrResultPt.Read())
                    Dim setErrorValue As Value
                    Dim resetErrorValue As Value
                    ' When a row has no resolution of its own for the set error, the resolution of
                    ' the set reading is used instead. The reset error on the next lines follows
                    ' the same rule.
                    If Not IsDBNull(dtrResultPt("SETERRORVALUERESOL")) Then
                        setErrorValue = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrResultPt, "SETERRORVALUE", "SETERRORVALUERESOL")
                    Else
                        setErrorValue = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrResultPt, "SETERRORVALUE", "SETRESOL")
                    End If
                    If Not IsDBNull(dtrResultPt("RESETERRORVALUERESOL")) Then
                        resetErrorValue = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrResultPt, "RESETERRORVALUE", "RESETERRORVALUERESOL")
                    Else
                        resetErrorValue = GetResultPropertyAsValue(newEvResult.RoundAwayFromZero, dtrResultPt, "RESETERRORVALUE", "RESETRESOL")
                    End If
                    ' The point is created with an empty Value as its third argument, and its set
                    ' and reset readings are filled in afterwards through LastPoint.
                    newRepeat.ResultPoints.Add(New ResultPointPreDefCalcSwitch(newEvResult, setErrorValue, resetErrorValue, New Value, ReadDb.GetBool(dtrResultPt, "SETPASSED"), ReadDb.GetBool(dtrResultPt, "RESETPASSED")))
                    ' CType throws if this repeat's ResultPoints is not a ResultPointsListSwitch.
                    ' LastPoint is expected to be the point just added above, which is how the
                    ' following assignments reach it.
                    Dim newSWResultPt As ResultPointSwitch = CType(newRepeat.ResultPoints, ResultPointsListSwitch).LastPoint
                    With newSWResultPt.SetPoint
                        ' The set reading uses the SETRESOL column as its resolution. That same
                        ' column also serves as the fallback resolution for the set error above.
                        .Value = New Value(ReadDb.GetDouble(dtrResultPt, "SETVALUE"), ReadDb.GetInt32(dtrResultPt, "SETRESOL"), newEvResult.RoundAwayFromZero)
                        .ReadingStatus = CType(ReadDb.GetInt32(dtrResultPt, "SETREADINGSTATUSCODE"), Constants.ReadingStatuses)
                        cmdGetSwitchReferences.Connection = newConnection
                        cmdGetSwitchReferences.Transaction = Nothing
                        ' The same point CODE is bound for both the set and the reset reference
                        ' queries; only ISSETPOINT, 1 here and 0 below, tells the two reference
                        ' sets apart.
                        cmdGetSwitchReferences.Parameters("SWITCHRESULTPOINTCODE").Value = ReadDb.GetInt32(dtrResultPt, "CODE")
                        cmdGetSwitchReferences.Parameters("ISSETPOINT").Value = 1
                        ' The reader on newConnection stays open while each row's calibrator and
                        ' module are looked up on newConnection1, which is why two separate
                        ' connections exist.
                        Dim dtrReferences As IDataReader = cmdGetSwitchReferences.ExecuteReader(CommandBehavior.SingleResult)
                        ' moduleUncertainty starts as an empty Value, and each reference row adds
                        ' its uncertainty with Value's + operator, so one row gives that row's
                        ' value and several rows give their combined total.
                        Dim moduleUncertainty As New Value
                        Dim calibratorIdList As New List(Of CalibratorID)
                        Dim moduleIdList As New List(Of ModuleID)
                        Do While dtrReferences.Read
                            ' The calibrator and module lists are filled in step, one entry each
                            ' per reference row, so index i of both lists describes the same
                            ' reference row; no rows leave both lists empty.
                            calibratorIdList.Add(_dbIOCalibrator.GetCalibratorIDByCalCode(ReadDb.GetInt32(dtrReferences, "CALIBRATORCODE"), newConnection1, Nothing))
                            moduleIdList.Add(_dbIOCalibrator.GetModuleIDByModCode(ReadDb.GetInt32(dtrReferences, "CALMODULECODE"), newConnection1, Nothing))
                            ' The uncertainty is turned into text with CStr before building the
                            ' Value, so its resolution comes from Value's string constructor and
                            ' not from a resolution column.
                            moduleUncertainty += New Value(CStr(ReadDb.GetDouble(dtrReferences,
                                                                            "MODULEUNCERTAINTY")),
                                                           newEvResult.RoundAwayFromZero)
                        Loop
                        dtrReferences.Close()
                        .CalibratorID = calibratorIdList
                        .ModuleID = moduleIdList
                        ' Uncertainty is rebuilt from its raw reading when its resolution exceeds
                        ' 5; for example, a resolution of 7 becomes 5, while a resolution of 3 is
                        ' left as it is.
                        If .Uncertainty.Resolution > 5 Then .Uncertainty = New Value(.Uncertainty.RawReading, 5, newEvResult.RoundAwayFromZero)
                        ' The summed module uncertainty is capped the same way, by setting
                        ' Resolution directly; 6 becomes 5.
                        If moduleUncertainty.Resolution > 5 Then moduleUncertainty.Resolution = 5
                        ' The list is created only when missing; each pass then appends one summed
                        ' uncertainty, so a freshly built point ends up with one entry.
                        If .ModuleUncertainty Is Nothing Then .ModuleUncertainty = New List(Of Value)
                        .ModuleUncertainty.Add(moduleUncertainty)
                    End With
                    With newSWResultPt
                        ' The set expanded uncertainty also goes through CStr and the string
                        ' constructor, and its resolution is capped at 5 on the next line.
                        .SetExpandedUncertainty = New Value(CStr(ReadDb.GetDouble(dtrResultPt, "SETEXPANDEDUNCERTAINTY")), newEvResult.RoundAwayFromZero)
                        If .SetExpandedUncertainty.Resolution > 5 Then .SetExpandedUncertainty.Resolution = 5
                        With .ResetPoint
                            ' The reset reading repeats the set-point steps: its own resolution
                            ' column, its reading status, and the reference query with ISSETPOINT
                            ' 0.
                            .Value = New Value(ReadDb.GetDouble(dtrResultPt, "RESETVALUE"), ReadDb.GetInt32(dtrResultPt, "RESETRESOL"), newEvResult.RoundAwayFromZero)
                            .ReadingStatus = CType(ReadDb.GetInt32(dtrResultPt, "RESETREADINGSTATUSCODE"), Constants.ReadingStatuses)
                            cmdGetSwitchReferences.Connection = newConnection
                            cmdGetSwitchReferences.Transaction = Nothing
                            cmdGetSwitchReferences.Parameters("SWITCHRESULTPOINTCODE").Value = ReadDb.GetInt32(dtrResultPt, "CODE")
                            cmdGetSwitchReferences.Parameters("ISSETPOINT").Value = 0
                            ' This reset reader also stays open on newConnection while its lookups
                            ' run on newConnection1.
                            Dim DtrResetReferences As IDataReader = cmdGetSwitchReferences.ExecuteReader(CommandBehavior.SingleResult)
                            Dim resetModuleUncertainty As New Value
                            Dim resetCalibratorIdList As New List(Of CalibratorID)
                            Dim resetModuleIdList As New List(Of ModuleID)
                            Do While DtrResetReferences.Read
                                resetCalibratorIdList.Add(_dbIOCalibrator.GetCalibratorIDByCalCode(ReadDb.GetInt32(DtrResetReferences, "CALIBRATORCODE"), newConnection1, Nothing))
                                resetModuleIdList.Add(_dbIOCalibrator.GetModuleIDByModCode(ReadDb.GetInt32(DtrResetReferences, "CALMODULECODE"), newConnection1, Nothing))
                                resetModuleUncertainty += New Value(CStr(ReadDb.GetDouble(DtrResetReferences,
                                                                                     "MODULEUNCERTAINTY")),
                                                                    newEvResult.RoundAwayFromZero)
                            Loop
                            DtrResetReferences.Close()
                            .CalibratorID = resetCalibratorIdList
                            .ModuleID = resetModuleIdList
                            ' The same limit of 5 applies to the reset reading's uncertainty and
                            ' to its summed module uncertainty.
                            If .Uncertainty.Resolution > 5 Then .Uncertainty = New Value(.Uncertainty.RawReading, 5, newEvResult.RoundAwayFromZero)
                            If resetModuleUncertainty.Resolution > 5 Then resetModuleUncertainty.Resolution = 5
                            If .ModuleUncertainty Is Nothing Then .ModuleUncertainty = New List(Of Value)
                            .ModuleUncertainty.Add(resetModuleUncertainty)
                        End With
                        ' The reset expanded uncertainty is parsed from text and capped at a
                        ' resolution of 5, matching the set side.
                        .ResetExpandedUncertainty = New Value(CStr(ReadDb.GetDouble(dtrResultPt, "RESETEXPANDEDUNCERTAINTY")), newEvResult.RoundAwayFromZero)
                        If .ResetExpandedUncertainty.Resolution > 5 Then .ResetExpandedUncertainty.Resolution = 5
                    End With
                Loop
                ' The point reader is closed before the next repeat runs the switch query again on
                ' the same connection.
                dtrResultPt.Close()
            Else    'TransmitterCalibration

                ' The regular branch repeats the switch pattern: points are read on the caller's
                ' connection, while references and lookups run on the two separate connections.
                cmdSelectRegularResultPoint.Connection = CType(connection, OleDbConnection)
                cmdSelectRegularResultPoint.Transaction = CType(transaction, OleDbTransaction)
                cmdSelectRegularResultPoint.Parameters("REPEATCODE").Value = newRepeat.RepeatCode
                Dim dtrResultPt As IDataReader = cmdSelectRegularResultPoint.ExecuteReader(CommandBehavior.SingleResult)
                Do While (dtrResultPt.Read())
                    Dim errorValue As Value
                    ' The error resolution comes from ERRORVALUERESOL when present. Otherwise it
                    ' falls back to the larger of the input and output resolutions; for example,
                    ' an input resolution of 2 and an output resolution of 3 give 3.
                    Dim errorValueResol As Integer = 0
                    If Not IsDBNull(dtrResultPt("ERRORVALUERESOL")) Then
                        errorValueResol = ReadDb.GetInt32(dtrResultPt, "ERRORVALUERESOL")
                    Else
                        errorValueResol = Math.Max(ReadDb.GetInt32(dtrResultPt, "INPUTRESOL"),
                                                   ReadDb.GetInt32(dtrResultPt, "OUTPUTRESOL"))
                    End If
                    errorValue = New Value(ReadDb.GetDouble(dtrResultPt, "ERRORVALUE"),
                                           errorValueResol,
                                           newEvResult.RoundAwayFromZero)
                    ' The expanded uncertainty takes its resolution from its text form and is
                    ' capped at 5 on the next line; a parsed resolution of 8 becomes 5.
                    Dim expandedUncertainty As New Value(CStr(ReadDb.GetDouble(dtrResultPt, "EXPANDEDUNCERTAINTY")),
                                                         newEvResult.RoundAwayFromZero)
                    If expandedUncertainty.Resolution > 5 Then expandedUncertainty.Resolution = 5
                    ' The error limit and significance are built without a resolution column,
                    ' using Value's constructor that takes only the number and the rounding flag.
                    newRepeat.ResultPoints.Add(New ResultPointPreDefCalcXmtr(newEvResult,
                                                                             errorValue,
                                                                             expandedUncertainty,
                                                                             ReadDb.GetBool(dtrResultPt, "POINTPASSED"),
                                                                             New Value(ReadDb.GetDouble(dtrResultPt, "ERRORLIMIT"), newEvResult.RoundAwayFromZero),
                                                                             New Value(ReadDb.GetDouble(dtrResultPt, "ERRORSIGNIFICANCE"), newEvResult.RoundAwayFromZero)))
                    ' CType throws if the repeat's list is not a ResultPointsListXmtr; LastPoint
                    ' gives the point just added so its input and output can be filled in.
                    Dim newResultPoint As ResultPointXmtr = CType(newRepeat.ResultPoints, ResultPointsListXmtr).LastPoint
                    With newResultPoint.InputVar
                        .Value = New Value(ReadDb.GetDouble(dtrResultPt, "INPUT"), ReadDb.GetInt32(dtrResultPt, "INPUTRESOL"), newEvResult.RoundAwayFromZero)
                        ' The rounding flag is set on the variable itself as well as on its Value,
                        ' so later calculations on the variable use the event's rounding rule.
                        .RoundAwayFromZero = newEvResult.RoundAwayFromZero
                        .ReadingStatus = CType(ReadDb.GetInt32(dtrResultPt, "INPUTREADINGSTATUSCODE"), Constants.ReadingStatuses)
                        cmdGetRegularReferences.Connection = newConnection
                        cmdGetRegularReferences.Transaction = Nothing
                        cmdGetRegularReferences.Parameters("REGULARRESULTPOINTCODE").Value = ReadDb.GetInt32(dtrResultPt, "CODE")
                        ' ISINPUTPOINT is 1 for the input references here and 0 for the output
                        ' references below; the point CODE bound is the same for both.
                        cmdGetRegularReferences.Parameters("ISINPUTPOINT").Value = 1
                        Dim dtrReferences As IDataReader = cmdGetRegularReferences.ExecuteReader(CommandBehavior.SingleResult)
                        Dim moduleUncertainty As New Value
                        Dim calibratorIdList As New List(Of CalibratorID)
                        Dim moduleIdList As New List(Of ModuleID)
                        ' Each reference row adds one calibrator ID, one module ID and its module
                        ' uncertainty to the running sum, as on the switch side.
                        Do While dtrReferences.Read
                            calibratorIdList.Add(_dbIOCalibrator.GetCalibratorIDByCalCode(ReadDb.GetInt32(dtrReferences, "CALIBRATORCODE"), newConnection1, Nothing))
                            moduleIdList.Add(_dbIOCalibrator.GetModuleIDByModCode(ReadDb.GetInt32(dtrReferences, "CALMODULECODE"), newConnection1, Nothing))
                            moduleUncertainty += New Value(CStr(ReadDb.GetDouble(dtrReferences,
                                                                            "MODULEUNCERTAINTY")),
                                                           newEvResult.RoundAwayFromZero)
                        Loop
                        dtrReferences.Close()
                        .CalibratorID = calibratorIdList
                        .ModuleID = moduleIdList
                        ' The input uncertainty and the summed module uncertainty are both limited
                        ' to a resolution of 5.
                        If .Uncertainty.Resolution > 5 Then .Uncertainty = New Value(.Uncertainty.RawReading, 5, newEvResult.RoundAwayFromZero)
                        If moduleUncertainty.Resolution > 5 Then moduleUncertainty.Resolution = 5
                        If .ModuleUncertainty Is Nothing Then .ModuleUncertainty = New List(Of Value)
                        .ModuleUncertainty.Add(moduleUncertainty)
                    End With
                    With newResultPoint.OutputVar
                        .Value = New Value(ReadDb.GetDouble(dtrResultPt, "OUTPUT"), ReadDb.GetInt32(dtrResultPt, "OUTPUTRESOL"), newEvResult.RoundAwayFromZero)
                        .RoundAwayFromZero = newEvResult.RoundAwayFromZero
                        .ReadingStatus = CType(ReadDb.GetInt32(dtrResultPt, "OUTPUTREADINGSTATUSCODE"), Constants.ReadingStatuses)
                        cmdGetRegularReferences.Connection = newConnection
                        cmdGetRegularReferences.Transaction = Nothing
                        cmdGetRegularReferences.Parameters("REGULARRESULTPOINTCODE").Value = ReadDb.GetInt32(dtrResultPt, "CODE")
                        cmdGetRegularReferences.Parameters("ISINPUTPOINT").Value = 0
                        ' The output references use a second reader on newConnection, opened only
                        ' after the input reader has been closed.
                        Dim dtrReferences As IDataReader = cmdGetRegularReferences.ExecuteReader(CommandBehavior.SingleResult)
                        Dim moduleUncertainty As New Value
                        Dim calibratorIdList As New List(Of CalibratorID)
                        Dim moduleIdList As New List(Of ModuleID)
                        Do While dtrReferences.Read
                            calibratorIdList.Add(_dbIOCalibrator.GetCalibratorIDByCalCode(ReadDb.GetInt32(dtrReferences, "CALIBRATORCODE"), newConnection1, Nothing))
                            moduleIdList.Add(_dbIOCalibrator.GetModuleIDByModCode(ReadDb.GetInt32(dtrReferences, "CALMODULECODE"), newConnection1, Nothing))
                            moduleUncertainty += New Value(CStr(ReadDb.GetDouble(dtrReferences,
                                                                            "MODULEUNCERTAINTY")),
                                                           newEvResult.RoundAwayFromZero)
                        Loop
                        dtrReferences.Close()
                        .CalibratorID = calibratorIdList
                        .ModuleID = moduleIdList
                        ' The output side applies the same resolution limit of 5 to its
                        ' uncertainty and to its summed module uncertainty.
                        If .Uncertainty.Resolution > 5 Then .Uncertainty = New Value(.Uncertainty.RawReading, 5, newEvResult.RoundAwayFromZero)
                        If moduleUncertainty.Resolution > 5 Then moduleUncertainty.Resolution = 5
                        If .ModuleUncertainty Is Nothing Then .ModuleUncertainty = New List(Of Value)
                        .ModuleUncertainty.Add(moduleUncertainty)
                    End With
                    ' The remark is read last, after both variables are filled, and stored on the
                    ' point itself.
                    newResultPoint.Remark = ReadDb.GetString(dtrResultPt, "REMARK")
                Loop
                ' The point reader is closed so the next repeat can open its own on the caller's
                ' connection.
                dtrResultPt.Close()
            End If

        Next
        ' Only the two connections opened by this method are closed and disposed here; the
        ' caller's connection and transaction are left open for the caller.
        newConnection.Close()
        newConnection.Dispose()
        newConnection1.Close()
        newConnection1.Dispose()
        ' The returned result holds every repeat, each with its points and references; an event
        ' with no repeat rows gives a result whose Repeats list is empty.
        Return newEvResult
    End Function

#End Region
End Class
