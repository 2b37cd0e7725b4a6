' Writes the recalculated average repeat results of one calibration event back to the database and
' then reads them again. UpdateAverageResult gets refreshed repeat data from GetUpdatedRepeatData.
' For each average repeat that has result points, it fills and runs cmdUpdateAverageRepeat, looks
' up the repeat's code, works out whether key readings changed against the caller's result, and
' passes everything to UpdateAverageResultPoints. It then rebuilds the averages from the database.
' UpdateResult copies the event's signer into the result row, and InsertIntoEntityHistory copies
' one reader row into the entity history. Every command is a field of the class that is rebound to
' the caller's connection and transaction before use, so both must be OleDb objects from one open
' transaction.
Option Strict On
Option Explicit On

Imports ValtaRa
Imports ValtaRa.Constants
Imports ValtaRa.CalibratorList
Imports ValtaRa.CalnRepeatResult
Imports ValtaRa.CalnRepeatResultList
Imports ValtaRa.EventResult
Imports ValtaRa.EventResultWithCalPoints
Imports ValtaRa.EventResultWithAveragesCalculated
Imports ValtaRa.QuantityValue
Imports System.Data.OleDb
Imports TalbedexLang.Language
Imports AldeNex
Imports AldeNex.Helpers

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

#Region " Components "

#End Region ' Components

#Region " Public Members "

    ''' <summary>
    ''' Builds a Value from a reader row: the value column is always read, and the resolution column
    ''' decides which constructor is used. When the resolution column holds DBNull, the Value is
    ''' created without a resolution, which matches how UpdateAverageResultPoints-style writers in
    ''' this class store a null resolution column for readings whose resolution is undefined.
    ''' </summary>
    Public Function GetResultPropertyAsValue _
        (
            ByVal roundAwayFromZero As Boolean,
            ByVal dbReader As System.Data.IDataReader,
            ByVal valueField As String,
            ByVal resolField As String
        ) As Value
        ' Only the resolution column is tested for DBNull; the value column goes straight to
        ' ReadDb.GetDouble in both branches.
        If Not IsDBNull(dbReader.Item(resolField)) Then
            Return New Value _
                (ReadDb.GetDouble(dbReader, valueField), ReadDb.GetInt32(dbReader, resolField), roundAwayFromZero)
        Else
            Return New Value _
                    (ReadDb.GetDouble(dbReader, valueField), roundAwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Saves every average repeat of EventCode that has result points, then returns a new
    ''' EventResultWithAveragesCalculated whose averages are reloaded from the database. The result
    ''' is therefore what was stored, not the in-memory list. evResult is the caller's earlier
    ''' result; it is used only as the baseline for change detection, indexed in step with the
    ''' refreshed list.
    ''' </summary>
    Public Function UpdateAverageResult _
        (
            ByVal avgCalList As CalibratorList,
            ByVal EventCode As Integer,
            ByVal evResult As EventResult,
            ByVal connection As System.Data.IDbConnection,
            ByVal transaction As System.Data.IDbTransaction
        ) As EventResult

        ' updResult holds the freshly derived data that gets written. evResult is kept unchanged
        ' so old and new readings can be compared further down.
        Dim updResult As EventResult = GetUpdatedRepeatData(EventCode, evResult, connection, transaction)
        ' The loop below indexes evResult.AverageResultList with the same i as this list, so the
        ' caller's list must have at least as many entries in the same order. Otherwise the
        ' comparison throws or compares different repeats.
        Dim avgResultList As CalnRepeatResultList = updResult.AverageResultList

        ' Update average result points for EventCode, if derivable
        '
        If avgResultList.Count > 0 Then

            ' cmdUpdateAverageRepeat now contains the update command for average result points
            '
            ClearParameters(cmdUpdateAverageRepeat.Parameters)
            ' CType throws InvalidCastException if the caller passes a non-OleDb connection or
            ' transaction, so only OleDb objects work here.
            cmdUpdateAverageRepeat.Connection = CType(connection, OleDbConnection)
            cmdUpdateAverageRepeat.Transaction = CType(transaction, OleDbTransaction)

            ' Parameters are cleared once before the loop, not per repeat. Each repeat must
            ' therefore overwrite every parameter, which every branch below does, including
            ' resetting TEMPUNCODE.
            For i As Integer = 0 To avgResultList.Count - 1 Step 1
                ' A repeat without result points is skipped entirely: no row update, no
                ' repeat-code lookup and no point update.
                If avgResultList(i).ResultPoints.Count > 0 Then
                    ' The same EVENTCODE is set on each pass; the ASFOUND flag below is what tells
                    ' the phases apart in the update.
                    cmdUpdateAverageRepeat.Parameters("EVENTCODE").Value = EventCode

                    Dim repeatCode As Integer
                    ' repeatCode and hasChanged are filled in the second With block and handed to
                    ' UpdateAverageResultPoints.
                    Dim hasChanged As Boolean = False

                    With cmdUpdateAverageRepeat
                        ' Only the AsFound phase maps to 1; every other phase is stored as 0.
                        If avgResultList(i).CalnPhase.Equals(CalnPhases.AsFound) Then
                            .Parameters("ASFOUND").Value = 1
                        Else
                            .Parameters("ASFOUND").Value = 0
                        End If

                        ' TEMPUNCODE is reset here because each temperature block below writes it
                        ' only when its own unit code is non-zero. Without the reset, the previous
                        ' repeat's unit would stay. The last non-zero unit wins in the order
                        ' device, environment, environment-after, in-calibrator, out-calibrator.
                        ' For example, device unit 5 followed by environment unit 7 stores 7.
                        .Parameters("TEMPUNCODE").Value = DBNull.Value

                        ' Set DeviceTemp
                        If avgResultList(i).InstruTemp Is Nothing Then
                            ' A missing reading and an illegal reading are both stored as a NULL
                            ' value with a NULL resolution.
                            .Parameters("DEVTEMP").Value = DBNull.Value
                            .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                        Else
                            If Not avgResultList(i).InstruTemp.Value.IsIllegalValue Then
                                If Not avgResultList(i).InstruTemp.Value.UndefinedResolution Then
                                    ' With a defined resolution, the raw reading and its
                                    ' resolution are stored as a pair, so a reader can rebuild the
                                    ' Value with its resolution through GetResultPropertyAsValue.
                                    .Parameters("DEVTEMP").Value = avgResultList(i).InstruTemp.Value.RawReading
                                    .Parameters("DEVTEMPRESOL").Value = avgResultList(i).InstruTemp.Value.Resolution
                                Else
                                    ' Without a defined resolution, the Value object itself is
                                    ' handed to the parameter and the resolution column is set to
                                    ' NULL; on reading, a NULL resolution selects the constructor
                                    ' without resolution.
                                    .Parameters("DEVTEMP").Value = avgResultList(i).InstruTemp.Value
                                    .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                                End If

                                ' A unit code of 0 counts as no unit and leaves TEMPUNCODE as it
                                ' is.
                                If avgResultList(i).InstruTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = avgResultList(i).InstruTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("DEVTEMP").Value = DBNull.Value
                                .Parameters("DEVTEMPRESOL").Value = DBNull.Value
                            End If ' Not avgResultList[i].InstruTemp.Value.IsIllegalValue
                        End If ' avgResultList[i].InstruTemp is Nothing

                        ' Set EnviTemp
                        If avgResultList(i).EnviTemp Is Nothing Then
                            .Parameters("ENVTEMP").Value = DBNull.Value
                            .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                        Else
                            ' Same null, illegal and resolution rules as the device temperature. A
                            ' non-zero unit here replaces whatever unit the device temperature
                            ' set.
                            If Not avgResultList(i).EnviTemp.Value.IsIllegalValue Then
                                If Not avgResultList(i).EnviTemp.Value.UndefinedResolution Then
                                    .Parameters("ENVTEMP").Value = avgResultList(i).EnviTemp.Value.RawReading
                                    .Parameters("ENVTEMPRESOL").Value = avgResultList(i).EnviTemp.Value.Resolution
                                Else
                                    .Parameters("ENVTEMP").Value = avgResultList(i).EnviTemp.Value
                                    .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                                End If

                                If avgResultList(i).EnviTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = avgResultList(i).EnviTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("ENVTEMP").Value = DBNull.Value
                                .Parameters("ENVTEMPRESOL").Value = DBNull.Value
                            End If ' Not avgResultList[i].EnviTemp.Value.IsIllegalValue
                        End If ' avgResultList[i].EnviTemp is Nothing

                        ' Set EnviTempAfter
                        If avgResultList(i).EnviTemp2 Is Nothing Then
                            .Parameters("ENVTEMPAFTER").Value = DBNull.Value
                            .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                        Else
                            ' EnviTemp2 is written to the ENVTEMPAFTER columns with the same
                            ' rules, and its unit can again override TEMPUNCODE.
                            If Not avgResultList(i).EnviTemp2.Value.IsIllegalValue Then
                                If Not avgResultList(i).EnviTemp2.Value.UndefinedResolution Then
                                    .Parameters("ENVTEMPAFTER").Value = avgResultList(i).EnviTemp2.Value.RawReading
                                    .Parameters("ENVTEMPAFTERRESOL").Value = avgResultList(i).EnviTemp2.Value.Resolution
                                Else
                                    .Parameters("ENVTEMPAFTER").Value = avgResultList(i).EnviTemp2.Value
                                    .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                                End If

                                If avgResultList(i).EnviTemp2.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = avgResultList(i).EnviTemp2.Unit.UnitCode
                                End If
                            Else
                                .Parameters("ENVTEMPAFTER").Value = DBNull.Value
                                .Parameters("ENVTEMPAFTERRESOL").Value = DBNull.Value
                            End If ' Not avgResultList[i].EnviTemp2.Value.IsIllegalValue
                        End If ' avgResultList[i].EnviTemp2 is Nothing

                        ' Set InCalibratorTemp
                        If avgResultList(i).InCalibratorTemp Is Nothing Then
                            .Parameters("ICALIBTEMP").Value = DBNull.Value
                            .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                        Else
                            ' The in-calibrator temperature follows the same pattern; it is also
                            ' one of the readings compared for hasChanged below.
                            If Not avgResultList(i).InCalibratorTemp.Value.IsIllegalValue Then
                                If Not avgResultList(i).InCalibratorTemp.Value.UndefinedResolution Then
                                    .Parameters("ICALIBTEMP").Value = avgResultList(i).InCalibratorTemp.Value.RawReading
                                    .Parameters("ICALIBTEMPRESOL").Value = avgResultList(i).InCalibratorTemp.Value.Resolution
                                Else
                                    .Parameters("ICALIBTEMP").Value = avgResultList(i).InCalibratorTemp.Value
                                    .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                                End If

                                If avgResultList(i).InCalibratorTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = avgResultList(i).InCalibratorTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("ICALIBTEMP").Value = DBNull.Value
                                .Parameters("ICALIBTEMPRESOL").Value = DBNull.Value
                            End If ' Not avgResultList[i].InCalibratorTemp.Value.IsIllegalValue
                        End If ' avgResultList[i].InCalibratorTemp is Nothing

                        ' Set OutCalibratorTemp
                        If avgResultList(i).OutCalibratorTemp Is Nothing Then
                            .Parameters("OCALIBTEMP").Value = DBNull.Value
                            .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                        Else
                            ' The out-calibrator temperature is the last block that may set
                            ' TEMPUNCODE, so its non-zero unit takes precedence over all earlier
                            ' temperatures.
                            If Not avgResultList(i).OutCalibratorTemp.Value.IsIllegalValue Then
                                If Not avgResultList(i).OutCalibratorTemp.Value.UndefinedResolution Then
                                    .Parameters("OCALIBTEMP").Value = avgResultList(i).OutCalibratorTemp.Value.RawReading
                                    .Parameters("OCALIBTEMPRESOL").Value = avgResultList(i).OutCalibratorTemp.Value.Resolution
                                Else
                                    .Parameters("OCALIBTEMP").Value = avgResultList(i).OutCalibratorTemp.Value
                                    .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                                End If

                                If avgResultList(i).OutCalibratorTemp.Unit.UnitCode <> 0 Then
                                    .Parameters("TEMPUNCODE").Value = avgResultList(i).OutCalibratorTemp.Unit.UnitCode
                                End If
                            Else
                                .Parameters("OCALIBTEMP").Value = DBNull.Value
                                .Parameters("OCALIBTEMPRESOL").Value = DBNull.Value
                            End If ' Not avgResultList[i].OutCalibratorTemp.Value.IsIllegalValue
                        End If ' avgResultList[i].OutCalibratorTemp is Nothing

                        ' Set EnviHumidity
                        If avgResultList(i).EnviHumidity Is Nothing Then
                            ' Humidity has no unit column and never touches TEMPUNCODE.
                            .Parameters("ENVHUMI").Value = DBNull.Value
                            .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                        Else
                            If Not avgResultList(i).EnviHumidity.Value.IsIllegalValue Then
                                If Not avgResultList(i).EnviHumidity.Value.UndefinedResolution Then
                                    .Parameters("ENVHUMI").Value = avgResultList(i).EnviHumidity.Value.RawReading
                                    .Parameters("ENVHUMIRESOL").Value = avgResultList(i).EnviHumidity.Value.Resolution
                                Else
                                    .Parameters("ENVHUMI").Value = avgResultList(i).EnviHumidity.Value
                                    .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                                End If

                            Else
                                .Parameters("ENVHUMI").Value = DBNull.Value
                                .Parameters("ENVHUMIRESOL").Value = DBNull.Value
                            End If ' Not avgResultList[i].EnviHumidity.Value.IsIllegalValue
                        End If ' .EnviHumidity is Nothing

                        ' Set EnviPressure
                        If avgResultList(i).EnviPressure Is Nothing Then
                            ' Pressure has its own unit column, ENVPUNITCODE, which is set
                            ' explicitly in every branch, including NULL for a unit code of 0.
                            ' This differs from TEMPUNCODE, which keeps its earlier value.
                            .Parameters("ENVPRESSURE").Value = DBNull.Value
                            .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                            .Parameters("ENVPUNITCODE").Value = DBNull.Value
                        Else
                            ' The illegal-value test is written the other way round here, but the
                            ' outcome is the same: illegal means all three pressure columns are
                            ' NULL.
                            If avgResultList(i).EnviPressure.Value.IsIllegalValue Then
                                .Parameters("ENVPRESSURE").Value = DBNull.Value
                                .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                .Parameters("ENVPUNITCODE").Value = DBNull.Value
                            Else
                                If Not avgResultList(i).EnviPressure.Value.UndefinedResolution Then
                                    .Parameters("ENVPRESSURE").Value = avgResultList(i).EnviPressure.Value.RawReading
                                    .Parameters("ENVPRESSURERESOL").Value = avgResultList(i).EnviPressure.Value.Resolution
                                Else
                                    .Parameters("ENVPRESSURE").Value = avgResultList(i).EnviPressure.Value
                                    .Parameters("ENVPRESSURERESOL").Value = DBNull.Value
                                End If

                                If avgResultList(i).EnviPressure.Unit.UnitCode <> 0 Then
                                    .Parameters("ENVPUNITCODE").Value = avgResultList(i).EnviPressure.Unit.UnitCode
                                Else
                                    .Parameters("ENVPUNITCODE").Value = DBNull.Value
                                End If
                            End If ' avgResultList[i].EnviPressure.Value.IsIllegalValue
                        End If ' avgResultList[i].EnviPressure is Nothing

                        ' Set RJTemp
                        If (avgResultList(i).RJTemp Is Nothing) Then
                            ' The reference-junction temperature is stored without any unit
                            ' column.
                            .Parameters("RJTEMP").Value = DBNull.Value
                            .Parameters("RJTEMPRESOL").Value = DBNull.Value
                        Else
                            If avgResultList(i).RJTemp.Value.IsIllegalValue Then
                                .Parameters("RJTEMP").Value = DBNull.Value
                                .Parameters("RJTEMPRESOL").Value = DBNull.Value
                            Else
                                If Not avgResultList(i).RJTemp.Value.UndefinedResolution Then
                                    .Parameters("RJTEMP").Value = avgResultList(i).RJTemp.Value.RawReading
                                    .Parameters("RJTEMPRESOL").Value = avgResultList(i).RJTemp.Value.Resolution
                                Else
                                    .Parameters("RJTEMP").Value = avgResultList(i).RJTemp.Value
                                    .Parameters("RJTEMPRESOL").Value = DBNull.Value
                                End If
                            End If ' avgResultList[i].RJTemp.Value.IsIllegalValue
                        End If  ' avgResultList[i].RJTemp is Nothing

                        ' Set InputUncertainty
                        If avgResultList(i).InputUncertainty Is Nothing Then
                            ' The four input uncertainty components map to four columns; a missing
                            ' uncertainty object clears all four.
                            .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                        Else
                            ' An illegal value and a reading of exactly 0.0 both become NULL. This
                            ' matches getValue, which returns 0.0 for illegal values, so a NULL
                            ' and a zero compare as equal in the change check. Or evaluates both
                            ' operands, so Reading is read even when the value is illegal.
                            If avgResultList(i).InputUncertainty.Uncertainty1.IsIllegalValue Or _
                                avgResultList(i).InputUncertainty.Uncertainty1.Reading = 0.0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE1").Value = avgResultList(i).InputUncertainty.Uncertainty1.Reading
                            End If
                            If avgResultList(i).InputUncertainty.Uncertainty2.IsIllegalValue Or _
                                avgResultList(i).InputUncertainty.Uncertainty2.Reading = 0.0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE2").Value = avgResultList(i).InputUncertainty.Uncertainty2.Reading
                            End If
                            If avgResultList(i).InputUncertainty.Uncertainty3.IsIllegalValue Or _
                                avgResultList(i).InputUncertainty.Uncertainty3.Reading = 0.0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE3").Value = avgResultList(i).InputUncertainty.Uncertainty3.Reading
                            End If
                            If avgResultList(i).InputUncertainty.Uncertainty4.IsIllegalValue Or _
                                avgResultList(i).InputUncertainty.Uncertainty4.Reading = 0.0 Then
                                .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                            Else
                                .Parameters("INPUTUNCERTAINTYVARIABLE4").Value = avgResultList(i).InputUncertainty.Uncertainty4.Reading
                            End If
                        End If ' avgResultList[i].InputUncertainty is Nothing

                        ' Set OUTPUTUNCERTAINTY
                        If avgResultList(i).OutputUncertainty Is Nothing Then
                            ' The output uncertainties follow the same rules as the input ones: a
                            ' missing object, an illegal component or a 0.0 reading each give
                            ' NULL.
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                        Else
                            ' The first output component is treated like the input components, so
                            ' a genuine 0.0 uncertainty cannot be told apart from no value once
                            ' stored.
                            If avgResultList(i).OutputUncertainty.Uncertainty1.IsIllegalValue Or _
                                avgResultList(i).OutputUncertainty.Uncertainty1.Reading = 0.0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE1").Value = avgResultList(i).OutputUncertainty.Uncertainty1.Reading
                            End If
                            If avgResultList(i).OutputUncertainty.Uncertainty2.IsIllegalValue Or _
                                avgResultList(i).OutputUncertainty.Uncertainty2.Reading = 0.0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE2").Value = avgResultList(i).OutputUncertainty.Uncertainty2.Reading
                            End If
                            If avgResultList(i).OutputUncertainty.Uncertainty3.IsIllegalValue Or _
                                avgResultList(i).OutputUncertainty.Uncertainty3.Reading = 0.0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE3").Value = avgResultList(i).OutputUncertainty.Uncertainty3.Reading
                            End If
                            If avgResultList(i).OutputUncertainty.Uncertainty4.IsIllegalValue Or _
                                avgResultList(i).OutputUncertainty.Uncertainty4.Reading = 0.0 Then
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = DBNull.Value
                            Else
                                .Parameters("OUTPUTUNCERTAINTYVARIABLE4").Value = avgResultList(i).OutputUncertainty.Uncertainty4.Reading
                            End If
                        End If ' avgResultList[i].OutputUncertainty is Nothing

                        ' Execute command to make changes
                        .ExecuteNonQuery()
                    End With

                    ' After the row update, the repeat's code is fetched with the same EVENTCODE
                    ' and ASFOUND pair used for the update, inside the same transaction, so the
                    ' lookup sees the row just written.
                    With cmdGetAverageRepeatCodeByEventCode
                        .Connection = CType(connection, OleDbConnection)
                        .Transaction = CType(transaction, OleDbTransaction)
                        .Parameters("EVENTCODE").Value = EventCode

                        If avgResultList(i).CalnPhase.Equals(CalnPhases.AsFound) Then
                            .Parameters("ASFOUND").Value = 1
                        Else
                            .Parameters("ASFOUND").Value = 0
                        End If

                        ' If no row matches, ExecuteScalar returns Nothing and CType turns it into
                        ' 0. A DBNull result would instead raise InvalidCastException.
                        repeatCode = CType(.ExecuteScalar(), Integer)

                        ' hasChanged is reset on each repeat so one changed repeat does not mark
                        ' the later ones.
                        hasChanged = False
                        ' Compares 11 readings between the caller's earlier result and the
                        ' refreshed one: the in-calibrator, out-calibrator and reference-junction
                        ' temperatures plus the four input and four output uncertainties. A
                        ' missing object or illegal value counts as 0.0 on either side, so old
                        ' Nothing against new 0.0 is unchanged, while 20.1 against 20.2 is a
                        ' change. Comparisons use exact Double equality on Reading, not
                        ' RawReading. Device, environment, humidity and pressure readings are not
                        ' compared.
                        If _
                        getValue(evResult.AverageResultList(i).InCalibratorTemp) <> _
                            getValue(avgResultList(i).InCalibratorTemp) Or _
                        getValue(evResult.AverageResultList(i).OutCalibratorTemp) <> _
                            getValue(avgResultList(i).OutCalibratorTemp) Or _
                        getValue(evResult.AverageResultList(i).RJTemp) <> getValue(avgResultList(i).RJTemp) Or _
                        If(evResult.AverageResultList(i).InputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).InputUncertainty.Uncertainty1)) <> _
                            If(avgResultList(i).InputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).InputUncertainty.Uncertainty1)) Or _
                        If(evResult.AverageResultList(i).InputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).InputUncertainty.Uncertainty2)) <> _
                            If(avgResultList(i).InputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).InputUncertainty.Uncertainty2)) Or _
                        If(evResult.AverageResultList(i).InputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).InputUncertainty.Uncertainty3)) <> _
                            If(avgResultList(i).InputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).InputUncertainty.Uncertainty3)) Or _
                        If(evResult.AverageResultList(i).InputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).InputUncertainty.Uncertainty4)) <> _
                            If(avgResultList(i).InputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).InputUncertainty.Uncertainty4)) Or _
                        If(evResult.AverageResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).OutputUncertainty.Uncertainty1)) <> _
                            If(avgResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).OutputUncertainty.Uncertainty1)) Or _
                        If(evResult.AverageResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).OutputUncertainty.Uncertainty2)) <> _
                            If(avgResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).OutputUncertainty.Uncertainty2)) Or _
                        If(evResult.AverageResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).OutputUncertainty.Uncertainty3)) <> _
                            If(avgResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).OutputUncertainty.Uncertainty3)) Or _
                        If(evResult.AverageResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(evResult.AverageResultList(i).OutputUncertainty.Uncertainty4)) <> _
                            If(avgResultList(i).OutputUncertainty Is Nothing, 0.0, getValue(avgResultList(i).OutputUncertainty.Uncertainty4)) Then
                            ' This flag goes to UpdateAverageResultPoints together with the repeat
                            ' code, the calibrator list and the refreshed result.
                            hasChanged = True
                        End If

                        ' Update average result points
                        '
                        Me.UpdateAverageResultPoints(hasChanged, avgCalList, updResult, avgResultList(i), repeatCode, connection, transaction)

                    End With
                End If ' avgRepeatResults[i].ResponsePoints.Count > 0
            Next i
        End If ' avgRepeatResults.Count > 0

        ' A fresh result is always built, even when nothing was written. It reuses the refreshed
        ' procedure and repeats but takes no averages from memory.
        Dim newResult As EventResult = New EventResultWithAveragesCalculated(updResult.CalnProcedure)
        newResult.Repeats = updResult.Repeats
        ' The averages are reloaded from the database through GetAverageResults for the new
        ' object, within the same transaction, so the returned result reflects the rows just
        ' updated.
        newResult.AverageResultList = Me.GetAverageResults(newResult, EventCode, connection, transaction)

        Return newResult
    End Function

    ''' <summary>
    ''' Copies the event's signer into the result row. cmdSelectElecSignature reads the value for
    ''' eventCode, and cmdUpdateResult writes it as MADEBY. When the lookup finds no row,
    ''' ExecuteScalar returns Nothing, EventMadeBy stays Nothing and no update is run.
    ''' </summary>
    Public Function UpdateResult _
        (
            ByVal eventCode As Integer,
            ByVal connection As System.Data.IDbConnection,
            ByVal transaction As System.Data.IDbTransaction
        ) As Boolean

        Dim EventMadeBy As String
        With cmdSelectElecSignature
            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)
            .Parameters("EVENTCODE").Value = eventCode

            ' ExecuteScalar gives Nothing when there is no row but DBNull when the row has a null
            ' value. DBNull.ToString returns an empty string, which is later written as NULL.
            Dim madeByValue As Object = .ExecuteScalar()
            If Not madeByValue Is Nothing Then
                EventMadeBy = madeByValue.ToString()
            End If
        End With

        ' Parameters are cleared before the existence check, so they end up cleared even when no
        ' update follows.
        ClearParameters(cmdUpdateResult.Parameters)

        ' The update runs only when the signature query returned something, possibly an empty
        ' string.
        If Not EventMadeBy Is Nothing Then
            With cmdUpdateResult
                .Connection = CType(connection, OleDbConnection)
                .Transaction = CType(transaction, OleDbTransaction)

                .Parameters("EVENTCODE").Value = eventCode

                If Not EventMadeBy Is Nothing Then
                    ' An empty signer string, such as one produced from DBNull, is stored as NULL
                    ' rather than as an empty text.
                    If EventMadeBy.Length > 0 Then
                        .Parameters("MADEBY").Value = EventMadeBy
                    Else
                        .Parameters("MADEBY").Value = DBNull.Value
                    End If
                Else
                    .Parameters("MADEBY").Value = DBNull.Value
                End If

                .ExecuteNonQuery()
            End With
        End If
    End Function

#End Region ' Public Members

#Region " Private Members "

    ''' <summary>
    ''' Returns the interpreted Reading, not RawReading, so the change check works on the same scale
    ''' for both results; an illegal value collapses to 0.0.
    ''' </summary>
    Private Function getValue(ByVal tempValue As Value) As Double
        If tempValue.IsIllegalValue Then
            Return 0.0
        Else
            Return tempValue.Reading
        End If
    End Function

    ''' <summary>
    ''' Adds a Nothing check around the Value overload's rule, so a missing QuantityValue and an
    ''' illegal one both give 0.0, just as both are stored as NULL.
    ''' </summary>
    Private Function getValue(ByVal tempValue As QuantityValue) As Double
        If tempValue Is Nothing Then
            Return 0.0
        ElseIf tempValue.Value.IsIllegalValue Then
            Return 0.0
        Else
            Return tempValue.Value.Reading
        End If
    End Function

    ''' <summary>
    ''' Copies the reader's current row into a new entity history row for newEventCode. The reader
    ''' must already be positioned on a row, and it is closed here, so the caller cannot read
    ''' further from it.
    ''' </summary>
    Private Sub InsertIntoEntityHistory _
        (
            ByVal dbReader As System.Data.IDataReader,
            ByVal newEventCode As Integer,
            ByVal connection As System.Data.IDbConnection,
            ByVal transaction As System.Data.IDbTransaction
        )

        ' Parameters are cleared before each use because the command object is shared by every
        ' call.
        ClearParameters(cmdInsertEntityHistory.Parameters)
        With cmdInsertEntityHistory
            .Connection = CType(connection, OleDbConnection)
            .Transaction = CType(transaction, OleDbTransaction)

            ' REPEATCODE is always NULL, so the copied row belongs to the event as a whole, not to
            ' any repeat.
            .Parameters("EVENTCODE").Value = newEventCode
            .Parameters("REPEATCODE").Value = System.DBNull.Value
            ' Column values are copied as they are, DBNull included, with no conversion, so each
            ' parameter takes the reader's type and nullability.
            .Parameters("ENTITYROLECODE").Value = dbReader.Item("ENTITYROLECODE")
            .Parameters("CATEGORYCODE").Value = dbReader.Item("CATEGORYCODE")
            .Parameters("QUANTITYCODE").Value = dbReader.Item("QUANTITYCODE")
            .Parameters("RANGE0").Value = dbReader.Item("RANGE0")
            .Parameters("RANGE100").Value = dbReader.Item("RANGE100")
            .Parameters("RANGEUNITCODE").Value = dbReader.Item("RANGEUNITCODE")
            .Parameters("DIOMCODE").Value = dbReader.Item("DIOMCODE")
            .Parameters("PTYPECODE").Value = dbReader.Item("PTYPECODE")
            .Parameters("TEMPSCALECODE").Value = dbReader.Item("TEMPSCALECODE")
            .Parameters("STYPECODE").Value = dbReader.Item("STYPECODE")
            .Parameters("RJMODECODE").Value = dbReader.Item("RJMODECODE")
            .Parameters("RJVALUE").Value = dbReader.Item("RJVALUE")
            .Parameters("RJUNITCODE").Value = dbReader.Item("RJUNITCODE")
            .Parameters("WIRECOUNTCODE").Value = dbReader.Item("WIRECOUNTCODE")
            .Parameters("EXTSTYPECODE").Value = dbReader.Item("EXTSTYPECODE")
            .Parameters("EXTWIRECOUNTCODE").Value = dbReader.Item("EXTWIRECOUNTCODE")
            .Parameters("FREQTRIG").Value = dbReader.Item("FREQTRIG")
            .Parameters("FREQAMPLITUDE").Value = dbReader.Item("FREQAMPLITUDE")
            .Parameters("TRIGAMPLUNITCODE").Value = dbReader.Item("TRIGAMPLUNITCODE")
            .Parameters("WAVEFORMCODE").Value = dbReader.Item("WAVEFORMCODE")
            .Parameters("REQUIREDRESOLUTION").Value = dbReader.Item("REQUIREDRESOLUTION")
            .Parameters("FREQUENCYDUTYCYCLE").Value = dbReader.Item("FREQUENCYDUTYCYCLE")
            .Parameters("SWITCHINVERTOPENCLOSE").Value = dbReader.Item("SWITCHINVERTOPENCLOSE")
            .Parameters("MEASUREMENTCHANNEL").Value = dbReader.Item("MEASUREMENTCHANNEL")
            .Parameters("DIGITALINSTRUMENTDATA").Value = dbReader.Item("DIGITALINSTRUMENTDATA")
            .Parameters("CONTACTTYPECODE").Value = dbReader.Item("CONTACTTYPECODE")
            .Parameters("DIGITALVARIABLEINDEX").Value = dbReader.Item("DIGITALVARIABLEINDEX")

            ' Close reader before proceeding to execution
            dbReader.Close()

            ' Closing the reader first is required because an OleDb connection cannot run another
            ' command while a data reader on it is still open, and this insert shares the caller's
            ' connection.
            .ExecuteNonQuery()
        End With
    End Sub

#End Region ' Private Members

End Class
