' Stores the averaged results of a calibration event's repeats as rows in the caller's connection
' and transaction. For each repeat that has result points, one reusable insert command is filled
' by parameter name and executed. Its values come from environment readings, uncertainty
' variables, transmitter error figures and the pass flag. A scalar query run straight after reads
' back the new row's code, and InsertAverageResultPoints uses that code to store the repeat's
' points. A flag picks the older-database command, which gets no after-test environment
' temperature.
Option Strict On
Option Explicit On

Imports ValtaRa.Constants
Imports ValtaRa.EventResult
Imports AldeNex.Helpers.TextMessage
Imports ValtaRa.ResultPointsListXmtr
Imports System.ComponentModel
Imports System.Data.OleDb
Imports AldeNex.Helpers
Imports ValtaRa
Imports TalbedexLang

Partial Public Class DbIOResult
    Inherits Component


#Region "Xmtr"

    ''' <summary>
    ''' Inserts one average row per qualifying repeat in EventResult.AverageResultList, followed by
    ''' that repeat's points, all through the given connection and transaction, so a rollback by the
    ''' caller undoes every row written here. bOld True selects cmdInsertAverageRepeatOldDatabase
    ''' and skips the ENVTEMPAFTER pair; False uses cmdInsertAverageRepeat. EventCode goes into
    ''' every row as the link back to the event. Readings are stored as raw reading plus resolution,
    ''' or as the value alone when its resolution is undefined, or as NULL when missing or illegal.
    ''' </summary>
    Public Sub SaveAverageResult(ByVal bOld As Boolean, ByVal EventResult As ValtaRa.EventResult, ByVal EventCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction)

        Dim i As Integer
        ' Each entry is one repeat's averaged result, carrying its own phase, environment
        ' readings, uncertainties and result points; Item(i) is looked up afresh for every field
        ' below rather than held in a local.
        Dim CalnRepeatResultList As CalnRepeatResultList = EventResult.AverageResultList

        ' With no repeats nothing is prepared or executed, so this call leaves the Connection and
        ' Transaction of both commands unchanged.
        If CalnRepeatResultList.Count > 0 Then
            Dim _cmdInsertAverageRepeat As OleDbCommand
            ' Both commands are fields of this component and are reused across calls, so their
            ' Connection and Transaction are reassigned on every call before anything runs; OleDb
            ' requires a command's Transaction to match the pending transaction on its connection,
            ' otherwise execution throws.
            If bOld Then
                _cmdInsertAverageRepeat = cmdInsertAverageRepeatOldDatabase
            Else
                _cmdInsertAverageRepeat = cmdInsertAverageRepeat
            End If
            ' CType throws InvalidCastException if the caller passes a connection or transaction
            ' that is not an OleDb one, because these commands are OleDbCommand objects.
            _cmdInsertAverageRepeat.Connection = CType(connection, OleDbConnection)
            _cmdInsertAverageRepeat.Transaction = CType(transaction, OleDbTransaction)
            ' Called once before the loop rather than per repeat. Parameters are then addressed by
            ' name, and OleDbParameterCollection throws IndexOutOfRangeException for a name it
            ' does not hold, so every name used below must exist on the chosen command.
            AldeNex.Helpers.ClearParameters(_cmdInsertAverageRepeat.Parameters)
            ' Each iteration writes one average row and reads its code before moving on, so the
            ' code read back at the end of an iteration belongs to the row inserted in that same
            ' iteration.
            For i = 0 To CalnRepeatResultList.Count - 1
                ' Repeats without result points are skipped entirely: no average row, no code
                ' lookup and no InsertAverageResultPoints call.
                If CalnRepeatResultList.Item(i).ResultPoints.Count > 0 Then
                    With _cmdInsertAverageRepeat
                        ' The same EventCode goes on every row written by this call, tying all
                        ' repeats to the one event.
                        .Parameters("EVENTCODE").Value = EventCode
                        ' Stored as a Boolean: True only when the repeat's phase equals
                        ' CalnPhases.AsFound, False for every other phase.
                        .Parameters("ASFOUND").Value = CalnRepeatResultList.Item(i).CalnPhase.Equals(CalnPhases.AsFound)

                        ' Reset to NULL for each repeat because the temperature blocks below only
                        ' overwrite it when a legal reading has a nonzero unit code; without the
                        ' reset a previous repeat's unit would carry over. The last block with a
                        ' nonzero unit wins. The blocks run in this order: instrument,
                        ' environment, after-test environment (current layout only), input
                        ' calibrator, output calibrator. For example, instrument unit 5,
                        ' environment unit 0 and input calibrator unit 7 stores 7.
                        .Parameters("TEMPUNCODE").Value = DBNull.Value

                        ' Each temperature follows the same three-way rule: missing or illegal
                        ' gives NULL for both value and resolution; a defined resolution stores
                        ' RawReading and Resolution separately; an undefined resolution stores the
                        ' Value object itself with a NULL resolution.
                        If CalnRepeatResultList.Item(i).InstruTemp Is Nothing Then
                            .Parameters("DEVTEMP").Value = DBNull.Value
                            .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                        Else
                            ' The unit code is only considered inside this legal branch, so an
                            ' illegal reading never sets TEMPUNCODE.
                            If Not CalnRepeatResultList.Item(i).InstruTemp.Value.IsIllegalValue Then
                                If Not CalnRepeatResultList.Item(i).InstruTemp.Value.UndefinedResolution Then
                                    .Parameters("DEVTEMP").Value = CalnRepeatResultList.Item(i).InstruTemp.Value.RawReading
                                    .Parameters("DEVTEMPRESOL").Value = CalnRepeatResultList.Item(i).InstruTemp.Value.Resolution
                                Else
                                    ' Unlike the defined-resolution branch, the Value object
                                    ' itself is assigned here, not its RawReading.
                                    .Parameters("DEVTEMP").Value = CalnRepeatResultList.Item(i).InstruTemp.Value
                                    .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                                End If
                                ' A unit code of 0 counts as no unit and leaves TEMPUNCODE as it
                                ' was, either NULL or a code from an earlier block.
                                If CalnRepeatResultList.Item(i).InstruTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = CalnRepeatResultList.Item(i).InstruTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("DEVTEMP").Value = DBNull.Value
                                .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                            End If
                        End If

                        ' Environment temperature uses the same rule, and its nonzero unit code
                        ' replaces the instrument's in TEMPUNCODE.
                        If CalnRepeatResultList.Item(i).EnviTemp Is Nothing Then
                            .Parameters("ENVTEMP").Value = DBNull.Value
                            .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                        Else
                            If Not CalnRepeatResultList.Item(i).EnviTemp.Value.IsIllegalValue Then
                                If Not CalnRepeatResultList.Item(i).EnviTemp.Value.UndefinedResolution Then
                                    .Parameters("ENVTEMP").Value = CalnRepeatResultList.Item(i).EnviTemp.Value.RawReading
                                    .Parameters("ENVTEMPRESOL").Value = CalnRepeatResultList.Item(i).EnviTemp.Value.Resolution
                                Else
                                    .Parameters("ENVTEMP").Value = CalnRepeatResultList.Item(i).EnviTemp.Value
                                    .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                                End If
                                If CalnRepeatResultList.Item(i).EnviTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = CalnRepeatResultList.Item(i).EnviTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("ENVTEMP").Value = DBNull.Value
                                .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                            End If
                        End If

                        ' The after-test environment temperature is only written for the current
                        ' layout; with bOld these two parameters are never looked up, so the old
                        ' command does not need them.
                        If Not bOld Then
                            If CalnRepeatResultList.Item(i).EnviTemp2 Is Nothing Then
                                .Parameters("ENVTEMPAFTER").Value = DBNull.Value
                                .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                            Else
                                If Not CalnRepeatResultList.Item(i).EnviTemp2.Value.IsIllegalValue Then
                                    If Not CalnRepeatResultList.Item(i).EnviTemp2.Value.UndefinedResolution Then
                                        .Parameters("ENVTEMPAFTER").Value = CalnRepeatResultList.Item(i).EnviTemp2.Value.RawReading
                                        .Parameters("ENVTEMPAFTERRESOL").Value = CalnRepeatResultList.Item(i).EnviTemp2.Value.Resolution
                                    Else
                                        .Parameters("ENVTEMPAFTER").Value = CalnRepeatResultList.Item(i).EnviTemp2.Value
                                        .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                                    End If
                                    If CalnRepeatResultList.Item(i).EnviTemp2.Unit.UnitCode <> 0 Then
                                        .Parameters("TEMPUNCODE").Value = CalnRepeatResultList.Item(i).EnviTemp2.Unit.UnitCode
                                    End If
                                Else
                                    .Parameters("ENVTEMPAFTER").Value = DBNull.Value
                                    .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                                End If
                            End If
                        End If

                        ' Input calibrator temperature; its nonzero unit code replaces any code
                        ' set by the earlier temperature blocks.
                        If CalnRepeatResultList.Item(i).InCalibratorTemp Is Nothing Then
                            .Parameters("ICALIBTEMP").Value = DBNull.Value
                            .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                        Else

                            If Not CalnRepeatResultList.Item(i).InCalibratorTemp.Value.IsIllegalValue Then
                                If Not CalnRepeatResultList.Item(i).InCalibratorTemp.Value.UndefinedResolution Then
                                    .Parameters("ICALIBTEMP").Value = CalnRepeatResultList.Item(i).InCalibratorTemp.Value.RawReading
                                    .Parameters("ICALIBTEMPRESOL").Value = CalnRepeatResultList.Item(i).InCalibratorTemp.Value.Resolution
                                Else
                                    .Parameters("ICALIBTEMP").Value = CalnRepeatResultList.Item(i).InCalibratorTemp.Value
                                    .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                                End If

                                If CalnRepeatResultList.Item(i).InCalibratorTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = CalnRepeatResultList.Item(i).InCalibratorTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("ICALIBTEMP").Value = DBNull.Value
                                .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                            End If

                        End If


                        ' Output calibrator temperature is the last block that can set TEMPUNCODE,
                        ' so its nonzero unit code is the one stored whenever present.
                        If CalnRepeatResultList.Item(i).OutCalibratorTemp Is Nothing Then
                            .Parameters("OCALIBTEMP").Value = DBNull.Value
                            .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                        Else
                            If Not CalnRepeatResultList.Item(i).OutCalibratorTemp.Value.IsIllegalValue Then
                                If Not CalnRepeatResultList.Item(i).OutCalibratorTemp.Value.UndefinedResolution Then
                                    .Parameters("OCALIBTEMP").Value = CalnRepeatResultList.Item(i).OutCalibratorTemp.Value.RawReading
                                    .Parameters("OCALIBTEMPRESOL").Value = CalnRepeatResultList.Item(i).OutCalibratorTemp.Value.Resolution
                                Else
                                    .Parameters("OCALIBTEMP").Value = CalnRepeatResultList.Item(i).OutCalibratorTemp.Value
                                    .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                                End If
                                If CalnRepeatResultList.Item(i).OutCalibratorTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = CalnRepeatResultList.Item(i).OutCalibratorTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("OCALIBTEMP").Value = DBNull.Value
                                .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                            End If

                        End If


                        ' Humidity follows the same value and resolution rule but has no unit
                        ' column, so its unit never reaches TEMPUNCODE or any other parameter.
                        If CalnRepeatResultList.Item(i).EnviHumidity Is Nothing Then
                            .Parameters("ENVHUMI").Value = DBNull.Value
                            .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                        Else
                            If Not CalnRepeatResultList.Item(i).EnviHumidity.Value.IsIllegalValue Then
                                If Not CalnRepeatResultList.Item(i).EnviHumidity.Value.UndefinedResolution Then
                                    .Parameters("ENVHUMI").Value = CalnRepeatResultList.Item(i).EnviHumidity.Value.RawReading
                                    .Parameters("ENVHUMIRESOL").Value = CalnRepeatResultList.Item(i).EnviHumidity.Value.Resolution
                                Else
                                    .Parameters("ENVHUMI").Value = CalnRepeatResultList.Item(i).EnviHumidity.Value
                                    .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                                End If
                            Else
                                .Parameters("ENVHUMI").Value = DBNull.Value
                                .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                            End If
                        End If


                        ' Pressure has its own unit column, ENVPUNITCODE, instead of sharing
                        ' TEMPUNCODE; all three parameters are NULL when the reading is missing or
                        ' illegal.
                        If CalnRepeatResultList.Item(i).EnviPressure Is Nothing Then
                            .Parameters("ENVPRESSURE").Value = DBNull.Value
                            .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                            .Parameters("ENVPUNITCODE").Value = DBNull.Value
                        Else
                            If Not CalnRepeatResultList.Item(i).EnviPressure.Value.IsIllegalValue Then
                                If Not CalnRepeatResultList.Item(i).EnviPressure.Value.UndefinedResolution Then
                                    .Parameters("ENVPRESSURE").Value = CalnRepeatResultList.Item(i).EnviPressure.Value.RawReading
                                    .Parameters("ENVPRESSURERESOL").Value = CalnRepeatResultList.Item(i).EnviPressure.Value.Resolution
                                Else
                                    .Parameters("ENVPRESSURE").Value = CalnRepeatResultList.Item(i).EnviPressure.Value
                                    .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                End If
                                ' Unlike the temperature blocks, a zero unit code is written here
                                ' explicitly as NULL, because ENVPUNITCODE is not reset earlier in
                                ' the iteration.
                                If CalnRepeatResultList.Item(i).EnviPressure.Unit.UnitCode <> 0 Then
                                    .Parameters("ENVPUNITCODE").Value = CalnRepeatResultList.Item(i).EnviPressure.Unit.UnitCode
                                Else
                                    .Parameters("ENVPUNITCODE").Value = DBNull.Value
                                End If
                            Else
                                .Parameters("ENVPRESSURE").Value = DBNull.Value
                                .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                .Parameters("ENVPUNITCODE").Value = DBNull.Value
                            End If
                        End If


                        ' Reference junction temperature ends in the same three outcomes as the
                        ' other readings, written as an ElseIf chain, and never touches any unit
                        ' parameter.
                        If CalnRepeatResultList.Item(i).RJTemp Is Nothing Then
                            .Parameters("RJTEMP").Value = DBNull.Value
                            .Parameters("RJTEMPRESOL").Value = DBNull.Value
                        Else
                            ' The illegal check comes first, giving NULL for both parameters
                            ' before the resolution is tested.
                            If CalnRepeatResultList.Item(i).RJTemp.Value.IsIllegalValue Then
                                .Parameters("RJTEMP").Value = DBNull.Value
                                .Parameters("RJTEMPRESOL").Value = DBNull.Value
                            ElseIf Not CalnRepeatResultList.Item(i).RJTemp.Value.UndefinedResolution Then
                                .Parameters("RJTEMP").Value = CalnRepeatResultList.Item(i).RJTemp.Value.RawReading
                                .Parameters("RJTEMPRESOL").Value = CalnRepeatResultList.Item(i).RJTemp.Value.Resolution
                            Else
                                .Parameters("RJTEMP").Value = CalnRepeatResultList.Item(i).RJTemp.Value
                                .Parameters("RJTEMPRESOL").Value = DBNull.Value
                            End If
                        End If

                        ' Missing input uncertainty sets all four variables to NULL.
                        If CalnRepeatResultList.Item(i).InputUncertainty Is Nothing Then
                            .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                        Else
                            ' A variable is stored only when it is legal and nonzero. For example,
                            ' a Reading of 0.02 is stored, while a Reading of exactly 0 becomes
                            ' NULL, so a saved zero cannot be told apart from a missing value. Or
                            ' evaluates both sides, so Reading is also read when IsIllegalValue is
                            ' True.
                            If CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty1.IsIllegalValue _
                            Or CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty1.Reading = 0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE1").Value _
                                      = CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty1.Reading
                            End If
                            If CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty2.IsIllegalValue _
                            Or CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty2.Reading = 0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE2").Value _
                                      = CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty2.Reading
                            End If
                            If CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty3.IsIllegalValue _
                             Or CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty3.Reading = 0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE3").Value _
                                     = CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty3.Reading
                            End If
                            If CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty4.IsIllegalValue _
                             Or CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty4.Reading = 0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE4").Value _
                                    = CalnRepeatResultList.Item(i).InputUncertainty.Uncertainty4.Reading
                            End If
                        End If

                        ' Output uncertainty follows the same rule as input: all four NULL when
                        ' the object is missing, and each variable NULL when illegal or zero.
                        If CalnRepeatResultList.Item(i).OutputUncertainty Is Nothing Then
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                        Else
                            If CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty1.IsIllegalValue _
                             Or CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty1.Reading = 0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value _
                                     = CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty1.Reading
                            End If
                            If CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty2.IsIllegalValue _
                            Or CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty2.Reading = 0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value _
                                      = CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty2.Reading
                            End If
                            If CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty3.IsIllegalValue _
                             Or CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty3.Reading = 0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value _
                                     = CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty3.Reading
                            End If
                            If CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty4.IsIllegalValue _
                             Or CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty4.Reading = 0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value _
                                      = CalnRepeatResultList.Item(i).OutputUncertainty.Uncertainty4.Reading
                            End If
                        End If


                        ' The span, zero, hysteresis, non-linearity and maximum error figures are
                        ' only written for functions that are neither switch nor scale; for those
                        ' two kinds, none of these ten parameters is assigned in this iteration.
                        If Not EventResult.InstruFunction.IsSwitch AndAlso Not EventResult.InstruFunction.IsScale Then
                            ' CType to ResultPointsListXmtr throws InvalidCastException when the
                            ' repeat's points are another list type. The Catch turns that, or any
                            ' other failure reading SpanError, into NULL for both parameters
                            ' instead of aborting the save.
                            Try
                                If CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).SpanError.IsIllegalValue Then
                                    .Parameters("AVERAGESPANERROR").Value = DBNull.Value
                                    .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).SpanError.UndefinedResolution Then
                                        .Parameters("AVERAGESPANERROR").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).SpanError.RawReading
                                        .Parameters("AVERAGESPANERRORRESOL").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).SpanError.Resolution
                                    Else
                                        .Parameters("AVERAGESPANERROR").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).SpanError
                                        .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                            Catch
                                .Parameters("AVERAGESPANERROR").Value = DBNull.Value
                                .Parameters("AVERAGESPANERRORRESOL").Value = DBNull.Value
                            End Try


                            ' Each figure has its own Try, so a failure on one figure makes only
                            ' that pair NULL while the others are still stored.
                            Try
                                If CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).ZeroError.IsIllegalValue Then
                                    .Parameters("AVERAGEZEROERROR").Value = DBNull.Value
                                    .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).ZeroError.UndefinedResolution Then
                                        .Parameters("AVERAGEZEROERROR").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).ZeroError.RawReading
                                        .Parameters("AVERAGEZEROERRORRESOL").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).ZeroError.Resolution
                                    Else
                                        .Parameters("AVERAGEZEROERROR").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).ZeroError
                                        .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                            Catch
                                .Parameters("AVERAGEZEROERROR").Value = DBNull.Value
                                .Parameters("AVERAGEZEROERRORRESOL").Value = DBNull.Value
                            End Try

                            ' MaxHysteresis fills the MAXIMUMHYSTERESIS pair with the same
                            ' illegal, resolution and exception handling as the span error.
                            Try
                                If CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxHysteresis.IsIllegalValue Then
                                    .Parameters("MAXIMUMHYSTERESIS").Value = DBNull.Value
                                    .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxHysteresis.UndefinedResolution Then
                                        .Parameters("MAXIMUMHYSTERESIS").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxHysteresis.RawReading
                                        .Parameters("MAXIMUMHYSTERESISRESOL").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxHysteresis.Resolution
                                    Else
                                        .Parameters("MAXIMUMHYSTERESIS").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxHysteresis
                                        .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                                    End If
                                End If
                            Catch
                                .Parameters("MAXIMUMHYSTERESIS").Value = DBNull.Value
                                .Parameters("MAXIMUMHYSTERESISRESOL").Value = DBNull.Value
                            End Try

                            ' MaxNonConformity is stored in the MAXIMUMNONLINEARITY columns; the
                            ' property and column names differ, but the handling is the same.
                            Try
                                If CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxNonConformity.IsIllegalValue Then
                                    .Parameters("MAXIMUMNONLINEARITY").Value = DBNull.Value
                                    .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxNonConformity.UndefinedResolution Then
                                        .Parameters("MAXIMUMNONLINEARITY").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxNonConformity.RawReading
                                        .Parameters("MAXIMUMNONLINEARITYRESOL").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxNonConformity.Resolution
                                    Else
                                        .Parameters("MAXIMUMNONLINEARITY").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxNonConformity
                                        .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                                    End If
                                End If
                            Catch
                                .Parameters("MAXIMUMNONLINEARITY").Value = DBNull.Value
                                .Parameters("MAXIMUMNONLINEARITYRESOL").Value = DBNull.Value
                            End Try
                            ' MaxDispError fills the MAXERROR pair, the last of the transmitter
                            ' figures.
                            Try
                                If CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxDispError.IsIllegalValue Then
                                    .Parameters("MAXERROR").Value = DBNull.Value
                                    .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                Else
                                    If Not CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxDispError.UndefinedResolution Then
                                        .Parameters("MAXERROR").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxDispError.RawReading
                                        .Parameters("MAXERRORRESOL").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxDispError.Resolution
                                    Else
                                        .Parameters("MAXERROR").Value = CType(CalnRepeatResultList.Item(i).ResultPoints, ResultPointsListXmtr).MaxDispError
                                        .Parameters("MAXERRORRESOL").Value = DBNull.Value
                                    End If
                                End If
                            Catch
                                .Parameters("MAXERROR").Value = DBNull.Value
                                .Parameters("MAXERRORRESOL").Value = DBNull.Value
                            End Try
                        End If

                        ' If reading Passed throws, the row is saved as passed (True) rather than
                        ' failing the whole save.
                        Try
                            .Parameters("CALPASSED").Value = CalnRepeatResultList.Item(i).Passed
                        Catch
                            .Parameters("CALPASSED").Value = True
                        End Try

                        ' Runs the insert inside the caller's transaction. An exception here
                        ' propagates out of this method and leaves the remaining repeats unsaved;
                        ' no rollback happens in this method.
                        .ExecuteNonQuery()
                    End With

                    Dim AverageCode As Integer
                    ' The code lookup uses the same connection and transaction and runs right
                    ' after ExecuteNonQuery, so it can see the uncommitted row just inserted.
                    elvilixSelectNewAverageRepeatCode.Connection = CType(connection, OleDbConnection)
                    elvilixSelectNewAverageRepeatCode.Transaction = CType(transaction, OleDbTransaction)
                    ' CInt converts the scalar result to the new row's code; a DBNull result would
                    ' make it throw InvalidCastException.
                    AverageCode = CInt(elvilixSelectNewAverageRepeatCode.ExecuteScalar)


                    ' The new code links this repeat's individual points to its average row; bOld,
                    ' the instrument function, the connection and the transaction are passed on
                    ' unchanged, so the points go to the same layout within the same transaction.
                    Call InsertAverageResultPoints(bOld, CalnRepeatResultList.Item(i), AverageCode, EventResult.InstruFunction, connection, transaction)
                End If
            Next

        End If

    End Sub

#End Region

End Class
