' Loads stored average calibration results for one event from the database and rebuilds them as
' repeat and point objects. It also provides small helpers that read measurement units and repeat
' history into datasets. GetAverageResults runs in two passes. It first reads the average-repeat
' rows into a CalnRepeatResultList and closes that reader. Then, for each repeat, it runs either
' the switch-point query or the transmitter-point query, keyed by the repeat's code. The command
' objects cmdSelectAverageRepeats, cmdSelectSwitchAveragePoints and cmdSelectAveragePoints belong
' to the class, and each call points them at the caller's connection and transaction again.
' SelectAllCalRepeatHistory produces the PRESSUNIT_* and TEMPUNIT_* column aliases that the
' repeat-reading code expects.
Option Strict On
Option Explicit On 

Imports ValtaRa
Imports AldeNex
Imports TalbedexLang.LangElement
Imports TalbedexLang.LangFallback
Imports TalbedexLang.LangGen
Imports System.Data.OleDb
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Text

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component

#Region " ADO.NET SQL Command Declaration "

#End Region

    ''' <summary>
    ''' Returns one CalnRepeatResult per row of the average-repeat query for eventCode, each with
    ''' its result points attached. When no row is found it returns Nothing rather than an empty
    ''' list, so callers must test for Nothing. eventResult.InstruFunction.IsSwitch decides both
    ''' which repeat constructor is used and which point query runs in the second pass.
    ''' </summary>
    Public Function GetAverageResults(ByVal eventResult As EventResult, ByVal eventCode As Integer, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction) As CalnRepeatResultList

        ' Repeats are collected here while the first reader is open; their points are added only
        ' after that reader has been closed.
        Dim averagerepeats As New CalnRepeatResultList(eventResult)

        'Select average repeat
        cmdSelectAverageRepeats.Connection = CType(connection, OleDbConnection) 'enable transaction processing

        ' When transaction is Nothing, the command's Transaction property is left as it was.
        If Not transaction Is Nothing Then
            cmdSelectAverageRepeats.Transaction = CType(transaction, System.Data.OleDb.OleDbTransaction)
        End If
        ' The EVENTCODE parameter is looked up by name, so it must already exist in the command's
        ' parameter collection or the indexer throws.
        cmdSelectAverageRepeats.Parameters("EVENTCODE").Value = eventCode

        Dim iRdr As System.Data.IDataReader
        ' SingleResult means only the first result set of the command is read.
        iRdr = cmdSelectAverageRepeats.ExecuteReader(CommandBehavior.SingleResult)

        While iRdr.Read()
            Dim rep As CalnRepeatResult

            ' Non-switch instruments get the five summary error values, each read from a value
            ' column paired with its resolution column. Switch instruments use the long
            ' constructor with every measurement argument Nothing; their data arrives in the
            ' second pass as set/reset points.
            If eventResult.InstruFunction.IsSwitch = False Then
                Dim maxerror As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "MAXERROR", "MAXERRORRESOL")
                Dim averagezeroerror As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "AVERAGEZEROERROR", "AVERAGEZEROERRORRESOL")
                Dim averagespanerror As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "AVERAGESPANERROR", "AVERAGESPANERRORRESOL")
                Dim maximumhysteresis As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "MAXIMUMHYSTERESIS", "MAXIMUMHYSTERESISRESOL")
                Dim maximumnonlinearity As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "MAXIMUMNONLINEARITY", "MAXIMUMNONLINEARITYRESOL")

                rep = New CalnRepeatResult(eventResult, _
                                            maxerror, _
                                            averagezeroerror, _
                                            averagespanerror, _
                                            maximumhysteresis, _
                                            maximumnonlinearity, _
                                            False, Constants.AdditionalErrorStatuses.NoAdditionalError)
            Else

                rep = New CalnRepeatResult(eventResult, _
                                           Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                           Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                           Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                           Nothing, Nothing, Nothing, Nothing, Nothing, _
                                           False, Constants.AdditionalErrorStatuses.NoAdditionalError)

            End If
            
            ' CODE becomes RepeatCode, which is later passed as AVERAGEREPEATCODE to fetch this
            ' repeat's points.
            rep.RepeatCode = ReadDb.GetInt32(iRdr, "CODE")
            Dim munit As ValtaRa.MeasUnit = Nothing
            ' Only a stored value of exactly 1 gives AsFound; 0 or any other number gives AsLeft.
            If ReadDb.GetInt32(iRdr, "ASFOUND") = 1 Then
                rep.CalnPhase = Constants.CalnPhases.AsFound
            Else
                rep.CalnPhase = Constants.CalnPhases.AsLeft
            End If

            'PRESSUNIT_QUANTITYCODE, PRESSUNIT_SYSTEMCODE, PRESSUNIT_SYMBOL, PRESSUNIT_FACTOR, PRESSUNIT_CONSTANT, PRESSUNIT_REFERUNITCODE
            munit = New ValtaRa.MeasUnit(ReadDb.GetInt32(iRdr, "PRESSUNIT_QUANTITYCODE"), _
                                               ReadDb.GetInt32(iRdr, "PRESSUNIT_SYSTEMCODE"), _
                                               ReadDb.GetString(iRdr, "PRESSUNIT_SYMBOL"), _
                                               ReadDb.GetDouble(iRdr, "PRESSUNIT_FACTOR"), _
                                               ReadDb.GetDouble(iRdr, "PRESSUNIT_CONSTANT"), _
                                               ReadDb.GetInt32(iRdr, "PRESSUNIT_REFERUNITCODE"))
            ' The environment pressure reading is paired with the unit built from the PRESSUNIT_*
            ' columns just above.
            Dim envipressure As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ENVPRESSURE", "ENVPRESSURERESOL")
            rep.EnviPressure = New QuantityValue(munit, envipressure)

            'TEMPUNIT_QUANTITYCODE, TEMPUNIT_REFERUNITCODE, TEMPUNIT_FACTOR, TEMPUNIT_CONSTANT, TEMPUNIT_SYSTEMCODE, TEMPUNIT_SYMBOL 
            munit = New ValtaRa.MeasUnit(ReadDb.GetInt32(iRdr, "TEMPUNIT_QUANTITYCODE"), _
                                               ReadDb.GetInt32(iRdr, "TEMPUNIT_SYSTEMCODE"), _
                                               ReadDb.GetString(iRdr, "TEMPUNIT_SYMBOL"), _
                                               ReadDb.GetDouble(iRdr, "TEMPUNIT_FACTOR"), _
                                               ReadDb.GetDouble(iRdr, "TEMPUNIT_CONSTANT"), _
                                               ReadDb.GetInt32(iRdr, "TEMPUNIT_REFERUNITCODE"))
            ' The single unit built from the TEMPUNIT_* columns is shared by all six temperature
            ' readings below: ENVTEMP, ENVTEMPAFTER, DEVTEMP, ICALIBTEMP, OCALIBTEMP and RJTEMP.
            Dim envitemp As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ENVTEMP", "ENVTEMPRESOL")
            rep.EnviTemp = New QuantityValue(munit, envitemp)
            Dim envitemp2 As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ENVTEMPAFTER", "ENVTEMPAFTERRESOL")
            rep.EnviTemp2 = New QuantityValue(munit, envitemp2)
            Dim instrutemp As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "DEVTEMP", "DEVTEMPRESOL")
            rep.InstruTemp = New QuantityValue(munit, instrutemp)
            Dim incalibtemp As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ICALIBTEMP", "ICALIBTEMPRESOL")
            rep.InCalibratorTemp = New QuantityValue(munit, incalibtemp)
            Dim outcalibtemp As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "OCALIBTEMP", "OCALIBTEMPRESOL")
            rep.OutCalibratorTemp = New QuantityValue(munit, outcalibtemp)
            Dim rjtemp As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "RJTEMP", "RJTEMPRESOL")
            rep.RJTemp = New QuantityValue(munit, rjtemp)
            Dim envihumid As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ENVHUMI", "ENVHUMIRESOL")
            ' Humidity uses the fixed Unit.Percent instead of a unit read from the row.
            rep.EnviHumidity = New QuantityValue(Unit.Percent, envihumid)

            ' The four input and four output uncertainty variables have no resolution column and
            ' are built from the plain double. The code dereferences InputUncertainty and
            ' OutputUncertainty directly, so a new repeat must already hold both objects.
            rep.InputUncertainty.Uncertainty1 = New Value(ReadDb.GetDouble(iRdr, "INPUTUNCERTAINTYVARIABLE1"), eventResult.RoundAwayFromZero)
            rep.InputUncertainty.Uncertainty2 = New Value(ReadDb.GetDouble(iRdr, "INPUTUNCERTAINTYVARIABLE2"), eventResult.RoundAwayFromZero)
            rep.InputUncertainty.Uncertainty3 = New Value(ReadDb.GetDouble(iRdr, "INPUTUNCERTAINTYVARIABLE3"), eventResult.RoundAwayFromZero)
            rep.InputUncertainty.Uncertainty4 = New Value(ReadDb.GetDouble(iRdr, "INPUTUNCERTAINTYVARIABLE4"), eventResult.RoundAwayFromZero)

            rep.OutputUncertainty.Uncertainty1 = New Value(ReadDb.GetDouble(iRdr, "OUTPUTUNCERTAINTYVARIABLE1"), eventResult.RoundAwayFromZero)
            rep.OutputUncertainty.Uncertainty2 = New Value(ReadDb.GetDouble(iRdr, "OUTPUTUNCERTAINTYVARIABLE2"), eventResult.RoundAwayFromZero)
            rep.OutputUncertainty.Uncertainty3 = New Value(ReadDb.GetDouble(iRdr, "OUTPUTUNCERTAINTYVARIABLE3"), eventResult.RoundAwayFromZero)
            rep.OutputUncertainty.Uncertainty4 = New Value(ReadDb.GetDouble(iRdr, "OUTPUTUNCERTAINTYVARIABLE4"), eventResult.RoundAwayFromZero)

            ' CALPASSED is read through ReadDb.GetBool and converted to a nullable Boolean for
            ' PassedDatabase.
            rep.PassedDatabase = CType(ReadDb.GetBool(iRdr, "CALPASSED"), System.Boolean?)

            averagerepeats.Add(rep)
        End While

        ' The first reader must be closed before the point commands run on the same connection,
        ' because an OleDb connection allows only one open DataReader at a time.
        iRdr.Close()

        ' Second pass: one point query per repeat, with only one reader open at any moment.
        If averagerepeats.Count > 0 Then

            For Each rep As CalnRepeatResult In averagerepeats
                ' The switch flag comes from eventResult, so every repeat in one call takes the
                ' same branch.
                If eventResult.InstruFunction.IsSwitch = True Then
                    'We need to set the Connection, otherwise the command uses the connection that is active in another DataReader                        
                    cmdSelectSwitchAveragePoints.Connection = CType(connection, OleDbConnection)
                    If Not transaction Is Nothing Then
                        cmdSelectSwitchAveragePoints.Transaction = CType(transaction, System.Data.OleDb.OleDbTransaction)
                    End If

                    ' The repeat's own code selects only the points that belong to it.
                    cmdSelectSwitchAveragePoints.Parameters("AVERAGEREPEATCODE").Value = rep.RepeatCode
                    iRdr = cmdSelectSwitchAveragePoints.ExecuteReader(CommandBehavior.SingleResult)
                    While iRdr.Read()
                        Dim setmv As Value
                        Dim resetmv As Value

                        ' The set error value uses SETERRORVALUERESOL when that column is not
                        ' DBNull, and otherwise falls back to SETRESOL, the resolution of the set
                        ' value itself.
                        If IsDBNull(iRdr("SETERRORVALUERESOL")) = False Then
                            setmv = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "SETERRORVALUE", "SETERRORVALUERESOL")
                        Else
                            setmv = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "SETERRORVALUE", "SETRESOL")
                        End If

                        ' The reset error value follows the same rule, falling back to RESETRESOL.
                        If IsDBNull(iRdr("RESETERRORVALUERESOL")) = False Then
                            resetmv = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "RESETERRORVALUE", "RESETERRORVALUERESOL")
                        Else
                            resetmv = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "RESETERRORVALUE", "RESETRESOL")
                        End If

                        Dim deadband As Value = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "DEADBAND", "DEADBANDRESOL")
                        ' When the stored deadband resolution is undefined, the reading is
                        ' turned back into text and parsed. As with the deviation checks
                        ' below, it becomes 5 only when the text resolution is above 5, and
                        ' otherwise stays undefined.
                        If deadband.UndefinedResolution Then
                            Dim db As Double = deadband.Reading
                            Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)

                            ' Only the deadband's resolution is capped here; its reading is
                            ' untouched, and valdb is used only to measure the text and is then
                            ' dropped.
                            If valdb.Resolution > 5 Then
                                deadband.Resolution = 5
                            End If
                        End If

                        ' The point is created with its error values and pass flags first; the
                        ' remaining fields are filled in afterwards through LastPoint.
                        rep.ResultPoints.Add(New ResultPointPreDefCalcSwitch(eventResult, _
                                                                               setmv, resetmv, deadband, ReadDb.GetBool(iRdr, "SETPASSED"), ReadDb.GetBool(iRdr, "RESETPASSED")))
                        ' rep.ResultPoints must actually be a ResultPointsListSwitch, otherwise
                        ' CType throws InvalidCastException; LastPoint is the point added on the
                        ' line above.
                        With CType(rep.ResultPoints, ResultPointsListSwitch).LastPoint

                            ' The set value takes its resolution directly from the SETRESOL
                            ' column, not from text.
                            .SetPoint.Value = New Value(ReadDb.GetDouble(iRdr, "SETVALUE"), ReadDb.GetInt32(iRdr, "SETRESOL"), eventResult.RoundAwayFromZero)

                            ' The module uncertainty goes through CStr so its resolution comes
                            ' from the printed digits, and that resolution is capped at 5. The
                            ' list is created on first use and then appended to, so each database
                            ' row adds exactly one entry.
                            Dim setmodunc As New Value(CStr(ReadDb.GetDouble(iRdr, "SETMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
                            If setmodunc.Resolution > 5 Then setmodunc.Resolution = 5
                            If .SetPoint.ModuleUncertainty Is Nothing Then .SetPoint.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                            .SetPoint.ModuleUncertainty.Add(setmodunc)

                            ' The standard uncertainty is not stored in the row; it is set to NaN,
                            ' with Value.UseAwayFromZeroRounding rather than the event's rounding
                            ' flag.
                            .SetPoint.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

                            ' The expanded uncertainty is parsed from text and capped at 5, the
                            ' same way as the module uncertainty.
                            .SetExpandedUncertainty = New Value(CStr(ReadDb.GetDouble(iRdr, "SETEXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero)
                            If .SetExpandedUncertainty.Resolution > 5 Then .SetExpandedUncertainty.Resolution = 5

                            ' The reset side mirrors the set side field for field, using the
                            ' RESET* columns.
                            .ResetPoint.Value = New Value(ReadDb.GetDouble(iRdr, "RESETVALUE"), ReadDb.GetInt32(iRdr, "RESETRESOL"), eventResult.RoundAwayFromZero)

                            Dim resetmodunc As New Value(CStr(ReadDb.GetDouble(iRdr, "RESETMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
                            If resetmodunc.Resolution > 5 Then resetmodunc.Resolution = 5
                            If .ResetPoint.ModuleUncertainty Is Nothing Then .ResetPoint.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                            .ResetPoint.ModuleUncertainty.Add(resetmodunc)

                            .ResetPoint.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

                            .ResetExpandedUncertainty = New Value(CStr(ReadDb.GetDouble(iRdr, "RESETEXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero)
                            If .ResetExpandedUncertainty.Resolution > 5 Then .ResetExpandedUncertainty.Resolution = 5

                            ' Each of the five standard deviations below follows the deadband
                            ' rule. When the stored resolution is undefined, the reading is
                            ' printed and parsed, and the resolution becomes 5 only if that text
                            ' resolution exceeds 5.
                            .AbsoluteSetStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEVRESOL")

                            If .AbsoluteSetStandardDeviation.UndefinedResolution Then
                                Dim db As Double = .AbsoluteSetStandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)

                                If valdb.Resolution > 5 Then
                                    .AbsoluteSetStandardDeviation.Resolution = 5
                                End If
                            End If

                            .SetStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "SETSTDDEVIATION", "SETSTDDEVIATIONRESOL")

                            If .SetStandardDeviation.UndefinedResolution Then
                                Dim db As Double = .SetStandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)

                                If valdb.Resolution > 5 Then
                                    .SetStandardDeviation.Resolution = 5
                                End If
                            End If

                            .AbsoluteResetStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEVRESOL")

                            If .AbsoluteResetStandardDeviation.UndefinedResolution Then
                                Dim db As Double = .AbsoluteResetStandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)
                                If valdb.Resolution > 5 Then .AbsoluteResetStandardDeviation.Resolution = 5
                            End If

                            .ResetStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "RESETSTDDEVIATION", "RESETSTDDEVIATIONRESOL")

                            If .ResetStandardDeviation.UndefinedResolution Then
                                Dim db As Double = .ResetStandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)
                                If valdb.Resolution > 5 Then .ResetStandardDeviation.Resolution = 5
                            End If

                            .DeadBandStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "DEADBANDSTDDEVIATION", "DEADBANDSTDDEVIATIONRESOL")

                            If .DeadBandStandardDeviation.UndefinedResolution Then
                                Dim db As Double = .DeadBandStandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)
                                If valdb.Resolution > 5 Then .DeadBandStandardDeviation.Resolution = 5
                            End If

                        End With

                    End While
                    ' Closing here frees the connection for the next repeat's point query.
                    iRdr.Close()
                Else
                    'We need to set the Connection, otherwise the command uses the connection that is active in another DataReader                        
                    cmdSelectAveragePoints.Connection = CType(connection, OleDbConnection)
                    If Not transaction Is Nothing Then
                        cmdSelectAveragePoints.Transaction = CType(transaction, System.Data.OleDb.OleDbTransaction)
                    End If

                    ' The transmitter path is keyed the same way, by the repeat's code.
                    cmdSelectAveragePoints.Parameters("AVERAGEREPEATCODE").Value = rep.RepeatCode
                    iRdr = cmdSelectAveragePoints.ExecuteReader(CommandBehavior.SingleResult)
                    While iRdr.Read()
                        Dim averrorval As Value
                        ' When ERRORVALUERESOL is DBNull, the larger of INPUTRESOL and OUTPUTRESOL
                        ' is used instead. For example, input 3 and output 2 selects INPUTRESOL,
                        ' while a tie of 2 and 2 selects OUTPUTRESOL.
                        If IsDBNull(iRdr("ERRORVALUERESOL")) = False Then
                            averrorval = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ERRORVALUE", "ERRORVALUERESOL")
                        Else
                            'This should be removed after the update and check the output of the SP to fetch the proper errorvalue from resultready page
                            If ReadDb.GetInt32(iRdr, "INPUTRESOL") > ReadDb.GetInt32(iRdr, "OUTPUTRESOL") Then
                                averrorval = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ERRORVALUE", "INPUTRESOL")
                            Else
                                averrorval = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ERRORVALUE", "OUTPUTRESOL")
                            End If
                        End If

                        ' The expanded uncertainty's resolution is derived from its text and
                        ' capped at 5 before it is passed to the point constructor.
                        Dim expunc As New Value(CStr(ReadDb.GetDouble(iRdr, "EXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero)
                        If expunc.Resolution > 5 Then expunc.Resolution = 5

                        ' The last two constructor arguments are Nothing; the input and output
                        ' variables are filled through LastPoint right after.
                        rep.ResultPoints.Add(New ResultPointPreDefCalcXmtr(eventResult, averrorval, expunc, ReadDb.GetBool(iRdr, "POINTPASSED"), Nothing, Nothing))
                        ' This requires rep.ResultPoints to be a ResultPointsListXmtr, or the cast
                        ' throws; LastPoint is the point just added.
                        With CType(rep.ResultPoints, ResultPointsListXmtr).LastPoint

                            'Input
                            With .InputVar

                                ' The input value carries INPUTRESOL as its explicit resolution,
                                ' and the variable's own RoundAwayFromZero is then set to the
                                ' event's flag.
                                .Value = New Value(ReadDb.GetDouble(iRdr, "INPUT"), ReadDb.GetInt32(iRdr, "INPUTRESOL"), eventResult.RoundAwayFromZero)
                                .RoundAwayFromZero = eventResult.RoundAwayFromZero
                                Dim modunc As New Value(CStr(ReadDb.GetDouble(iRdr, "IMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
                                If modunc.Resolution > 5 Then modunc.Resolution = 5
                                If .ModuleUncertainty Is Nothing Then .ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                                .ModuleUncertainty.Add(modunc)
                                ' As on the switch path, the per-variable uncertainty is NaN and
                                ' is not read from the database.
                                .Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

                            End With

                            'Output
                            With .OutputVar
                                ' The output side repeats the input steps with the OUTPUT,
                                ' OUTPUTRESOL and OMODULEUNCERTAINTY columns.
                                .Value = New Value(ReadDb.GetDouble(iRdr, "OUTPUT"), ReadDb.GetInt32(iRdr, "OUTPUTRESOL"), eventResult.RoundAwayFromZero)

                                .RoundAwayFromZero = eventResult.RoundAwayFromZero
                                Dim modunc As New Value(CStr(ReadDb.GetDouble(iRdr, "OMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
                                If modunc.Resolution > 5 Then modunc.Resolution = 5
                                If .ModuleUncertainty Is Nothing Then .ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                                .ModuleUncertainty.Add(modunc)
                                .Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                            End With

                            ' The three deviations below use the same undefined-resolution check,
                            ' with a cap of 5.
                            .StandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "STDDEVIATION", "STDDEVIATIONRESOL")

                            If .StandardDeviation.UndefinedResolution Then
                                Dim db As Double = .StandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)
                                If valdb.Resolution > 5 Then .StandardDeviation.Resolution = 5
                            End If

                            .AbsoluteStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ABSOLUTESTDDEVIATION", "ABSOLUTESTDDEVIATIONRESOL")

                            If .AbsoluteStandardDeviation.UndefinedResolution Then
                                Dim db As Double = .AbsoluteStandardDeviation.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)
                                If valdb.Resolution > 5 Then .AbsoluteStandardDeviation.Resolution = 5
                            End If

                            ' Its resolution column name is abbreviated (ABSOLUTESTDDEVOFAVGRESOL)
                            ' and does not follow the value column's name.
                            .AbsoluteStandardDeviationOfAverage = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, iRdr, "ABSOLUTESTDDEVIATIONOFAVERAGE", "ABSOLUTESTDDEVOFAVGRESOL")

                            If .AbsoluteStandardDeviationOfAverage.UndefinedResolution Then
                                Dim db As Double = .AbsoluteStandardDeviationOfAverage.Reading
                                Dim valdb As Value = New Value(db.ToString, eventResult.RoundAwayFromZero)
                                If valdb.Resolution > 5 Then .AbsoluteStandardDeviationOfAverage.Resolution = 5
                            End If

                        End With

                    End While
                    ' The reader is closed before the loop moves on to the next repeat.
                    iRdr.Close()
                End If
            Next
        End If
        ' An empty result is reported as Nothing, never as an empty list.
        If averagerepeats.Count > 0 Then
            Return averagerepeats
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Copies the rows of the first table whose EVENTCODE matches eventCode into a new table and
    ''' returns a DataTableReader over it. The match compares text, so a stored 42 matches eventCode
    ''' 42. With no match, the reader has the same schema but no rows.
    ''' </summary>
    Public Function FindAndConvertDatasetToIDatareader(ByVal dsMultipleRows As DataSet, ByVal eventCode As Integer, ByVal connection As System.Data.IDbConnection) As System.Data.IDataReader

        'Return IDataReader
        Dim i As Integer = 0
        'variable to keep track of how many rows in the dataset will match the condition "eventCode"
        Dim j As Integer = 0

        'ArrayList to keep track of the rows that have the eventCode that matches the coditional
        Dim myRows As New ArrayList

        ' The dataset must hold at least one table with an EVENTCODE column; otherwise Tables(0)
        ' or the column lookup throws.
        For i = 0 To dsMultipleRows.Tables(0).Rows.Count - 1
            If dsMultipleRows.Tables(0).Rows(i)("EVENTCODE").ToString = eventCode.ToString Then
                'This row matches the condition.
                'Store the matching row number
                myRows.Add(i)
                'Keep track of how many rows match the criteria
                j = j + 1
            End If
        Next


        'Create a DataSet and a datatable object to store the matching rows
        Dim myMultiRowDataSet As New DataSet
        Dim myMultiRowDataTable As DataTable = dsMultipleRows.Tables(0)
        ' Clone copies only the schema, which ImportRow needs so that the imported rows keep the
        ' same columns.
        Dim myResultTable As DataTable = myMultiRowDataTable.Clone

        'Before importing a row, the schema needs to be cloned
        For i = 0 To j - 1
            ' j always equals myRows.Count, so each matching index is visited once, in the
            ' original row order.
            myResultTable.ImportRow(myMultiRowDataTable.Rows(CInt(myRows(i))))
        Next

        'Add the dataTable to the DataSet and call AcceptChanges
        myMultiRowDataSet.Tables.Add(myResultTable)
        ' AcceptChanges marks every imported row as Unchanged, whatever state it had in the source
        ' table.
        myMultiRowDataSet.AcceptChanges()

        'Create an IDataReader object with the myResultdatatable object
        Return myMultiRowDataSet.Tables(0).CreateDataReader()

    End Function

    ''' <summary>
    ''' Fills a dataset with every MEASUNIT row, with no filter. The connection must be an
    ''' OleDbConnection or the cast throws. Fill opens a closed connection and closes it again
    ''' afterwards.
    ''' </summary>
    Public Function QueryAllMeasUnitByDbCode(ByVal connection As System.Data.IDbConnection) As System.Data.DataSet
        'Retrieves all measUnits
        'For internal process only

        Dim sqlBuild As New StringBuilder()

        sqlBuild.Append("SELECT CODE, REFERUNITCODE, CONSTANT, FACTOR, UNITNAME, QUANTITYCODE, SYSTEMCODE ")
        sqlBuild.Append("FROM MEASUNIT ")

        Dim dsMeasUnits As New DataSet()
        Dim cmdMeasUnits As New OleDb.OleDbDataAdapter(sqlBuild.ToString(), CType(connection, OleDb.OleDbConnection))

        cmdMeasUnits.Fill(dsMeasUnits)
        ' The DataSet is disconnected from the adapter, so it stays usable after the adapter is
        ' disposed.
        cmdMeasUnits.Dispose()
        Return dsMeasUnits


    End Function

    ''' <summary>
    ''' Returns history rows for all event codes in eventList, together with the saver's name and
    ''' the pressure and temperature unit columns. These columns carry the same PRESSUNIT_* and
    ''' TEMPUNIT_* aliases that GetAverageResults reads. Each unit's UNITNAME is exposed as its
    ''' _SYMBOL column.
    ''' </summary>
    Public Function SelectAllCalRepeatHistory(ByVal eventList As ArrayList, ByVal connection As System.Data.IDbConnection) As System.Data.DataSet
        Dim sqlBuild As New StringBuilder()
        Dim eventCode As Integer
        Dim myCount As Integer = 0

        With sqlBuild
            'Select all column in CALREPEATHISTORY table
            .Append("SELECT CALREPEATHISTORY.*, PRESSUNIT.UNITNAME AS PRESSUNIT_SYMBOL, TEMPUNIT.UNITNAME AS TEMPUNIT_SYMBOL, SAVEBY.NAME AS SAVEBY, ")

            'Add MEASUNIT.* columns to the select criteria
            .Append("PRESSUNIT.QUANTITYCODE AS PRESSUNIT_QUANTITYCODE, PRESSUNIT.FACTOR AS PRESSUNIT_FACTOR, PRESSUNIT.CONSTANT AS PRESSUNIT_CONSTANT, " & _
            "PRESSUNIT.REFERUNITCODE AS PRESSUNIT_REFERUNITCODE, PRESSUNIT.SYSTEMCODE AS PRESSUNIT_SYSTEMCODE, ")

            .Append("TEMPUNIT.QUANTITYCODE AS TEMPUNIT_QUANTITYCODE, TEMPUNIT.REFERUNITCODE AS TEMPUNIT_REFERUNITCODE, TEMPUNIT.FACTOR AS TEMPUNIT_FACTOR, " & _
            "TEMPUNIT.CONSTANT AS TEMPUNIT_CONSTANT, TEMPUNIT.SYSTEMCODE AS TEMPUNIT_SYSTEMCODE ")


            .Append("FROM CALREPEATHISTORY ")
            ' Outer joins keep history rows that have no matching person or unit; the joined
            ' columns are then DBNull.
            .Append("LEFT OUTER JOIN PERSON SAVEBY ON CALREPEATHISTORY.SAVEDBYCODE = SAVEBY.CODE ")
            .Append("LEFT OUTER JOIN MEASUNIT TEMPUNIT ON CALREPEATHISTORY.TEMPUNCODE = TEMPUNIT.CODE ")
            .Append("LEFT OUTER JOIN MEASUNIT PRESSUNIT ON CALREPEATHISTORY.ENVPUNITCODE = PRESSUNIT.CODE ")

            ' Each element must convert to Integer or the loop throws. The first element opens the
            ' WHERE clause and the rest are joined with OR, so the list {5, 9} yields EVENTCODE =
            ' 5 OR EVENTCODE = 9. An empty list adds no WHERE clause, so every history row is
            ' returned.
            For Each eventCode In eventList
                If myCount = 0 Then
                    .Append("WHERE CALREPEATHISTORY.EVENTCODE = " + eventCode.ToString)
                Else
                    .Append(" OR CALREPEATHISTORY.EVENTCODE = " + eventCode.ToString)
                End If
                myCount += 1
            Next

            ' Rows are sorted by ASFOUND ascending and, within each value, by REPEATNO from
            ' highest to lowest.
            .Append(" ORDER BY CALREPEATHISTORY.ASFOUND, CALREPEATHISTORY.REPEATNO DESC")

        End With


        Dim ds As New DataSet()
        'Create commandAdaptor object fo CALREPEATHISTORY
        Dim cmd As New OleDb.OleDbDataAdapter(sqlBuild.ToString(), CType(connection, OleDb.OleDbConnection))
        ' Fill opens and closes the connection itself if it is closed, and the adapter is disposed
        ' right after.
        cmd.Fill(ds)
        cmd.Dispose()
        Return ds


    End Function

End Class 'DbIOResult
