' Writes one database row for each averaged result point of a calibration repeat through prepared
' OleDb insert commands. Switch instruments store a set point and a reset point per row, and other
' instruments store an input and an output reading. Before each row is bound, any missing or zero
' module uncertainty is rebuilt: the code looks up each measurement module through the
' _calibratorList field and GetMeasModule, then combines the results with
' instruFunc.ErrCalculation into an uncertainty and an expanded uncertainty. These results are
' written back onto the result point objects, so the caller's calnResult is changed as a side
' effect. The caller supplies the connection and the optional transaction, and each row is
' executed at once inside that transaction.
Imports System.Data.OleDb
Imports AldeNex

Imports ValtaRa.Constants
Imports ValtaRa

Partial Public Class DbIOResult
    Inherits System.ComponentModel.Component


#Region "insert calibration result"

#Region "insert average points"

    ''' <summary>Inserts average result points.</summary>
    ''' <param name="connection">Connection to database.</param>
    ''' <param name="transaction">Transaction to database or nothing.</param>
    Private Sub InsertAverageResultPoints(ByVal bOld As Boolean, _
                                          ByVal calnResult As CalnRepeatResult, _
                                          ByVal repeatCode As Integer, _
                                          ByVal instruFunc As InstrumentFunction, _
                                          ByVal connection As IDbConnection, _
                                          ByVal transaction As IDbTransaction)
        ' Switch results hold ResultPointSwitch items and all other results hold ResultPointXmtr
        ' items. The typed For Each below casts every element, so a list holding the other kind
        ' throws an InvalidCastException before anything is bound for that point.
        If calnResult.IsSwitch Then

            '+++ SWITCH INSTRUMENT (LIKE ISC) +++
            Dim cmd As OleDbCommand
            ' bOld selects the OlderThanELVILIX27 command. With that command every *RESOL parameter
            ' for errors, deviations and dead band is left unwritten; each "If Not bOld" below
            ' depends on this.
            If bOld Then
                cmd = cmdInsertOlderThanELVILIX27SwitchAveragePoint
            Else
                ' The switch command in its current form, with a resolution column beside each
                ' error, deviation and dead band value.
                cmd = cmdInsertSwitchAveragePoint
            End If

            Helpers.ClearParameters(cmdInsertSwitchAveragePoint.Parameters)
            ' One command object is reused for every point. Binding it to the caller's connection
            ' and transaction means each row of this call goes through the same transaction, or
            ' through none when transaction is Nothing.
            cmd.Connection = connection
            cmd.Transaction = transaction

            ' Each point passes through three phases in a fixed order: set point uncertainties,
            ' then reset point uncertainties, then binding and execution. The binding reads the
            ' ModuleUncertainty and ExpandedUncertainty values that the first two phases write
            ' back onto rp.
            For Each rp As ResultPointSwitch In calnResult.ResultPoints
                ' This Try guards only the set point uncertainty work. Any exception leaves
                ' SetExpandedUncertainty as NaN, and the row is still bound and inserted below.
                Try
                    '+++ Update uncertainty and expanded uncertainty of setpoint +++
                    Dim setPointError As Value

                    ' Rebuild when no list exists yet, or when the list is non-empty, its first
                    ' entry reads 0 and a calibrator list is available. Examples: a list of [0.0]
                    ' with _calibratorList set is rebuilt; [0.003] is kept; an empty list is kept,
                    ' because Count > 0 is false; Nothing is always rebuilt, even without a
                    ' calibrator list.
                    If rp.SetPoint.ModuleUncertainty Is Nothing OrElse (rp.SetPoint.ModuleUncertainty.Count > 0 AndAlso rp.SetPoint.ModuleUncertainty.Item(0).Reading = 0 And _calibratorList IsNot Nothing) Then
                        ' Any failure during the lookup or the combination is caught below, so one
                        ' bad module never stops the insert of this point.
                        Try
                            ' The old entries are discarded before the lookup. The new list is
                            ' stored on rp.SetPoint itself, so it persists on the caller's result
                            ' object.
                            rp.SetPoint.ModuleUncertainty = New List(Of Value)
                            ' The lookup needs both the calibrator IDs and the module IDs. If
                            ' either is missing, the Else branch stores a NaN uncertainty and a
                            ' single NaN module entry.
                            If rp.SetPoint.CalibratorID IsNot Nothing And rp.SetPoint.ModuleID IsNot Nothing Then
                                If rp.SetPoint.ModuleID IsNot Nothing Then
                                    If rp.SetPoint.ModuleID.Count > 0 Then
                                        ' Each module ID is tried against the calibrator IDs in
                                        ' order. Exit For leaves only the inner calibrator loop,
                                        ' so each module contributes at most one entry. Example:
                                        ' modules [M1, M2] with calibrators [C1, C2] where C1 has
                                        ' no M1: M1 is resolved through C2, and M2 through C1.
                                        For Each modID As ModuleID In rp.SetPoint.ModuleID
                                            For Each calID As CalibratorID In rp.SetPoint.CalibratorID
                                                ' A module that cannot be found comes back as
                                                ' Nothing. That calibrator is skipped, and the loop
                                                ' moves on to the next calibrator ID for the same
                                                ' module.
                                                Dim measModule As MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)

                                                If measModule IsNot Nothing Then
                                                    ' Exclusion applies only when the point uses more
                                                    ' than one module. Example: two module IDs with
                                                    ' ExcludeUncertainty set on the model give bExclude
                                                    ' = True, and nothing is added for that module. With
                                                    ' one module ID, 1 > 1 is False, so the flag is
                                                    ' ignored.
                                                    Dim bExclude As Boolean = rp.SetPoint.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty
                                                    ' The module's uncertainty is taken at the set point
                                                    ' value, expressed in the input unit, using the
                                                    ' input calibrator temperature and the RJ
                                                    ' temperature, with the current time for both date
                                                    ' arguments. The result is converted back to the
                                                    ' input unit and unwrapped to a plain Value.
                                                    Dim refUncertainty As Value = measModule.GetUncertaintyValue(instruFunc.Input, _
                                                                                                                 New QuantityValue(instruFunc.Input.Unit, _
                                                                                                                                   rp.SetPoint.Value), _
                                                                                                                 calnResult.InCalibratorTemp, _
                                                                                                                 calnResult.RJTemp, _
                                                                                                                 Date.Now, _
                                                                                                                 Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                                                    ' When the first query gives an illegal value and
                                                    ' the input uses one of these three IO methods, the
                                                    ' query is repeated with the method set to
                                                    ' UNDEFINED. GetUncertaintyValue reads the method
                                                    ' from instruFunc.Input, so it can take a different
                                                    ' path on the second query.
                                                    If refUncertainty.IsIllegalValue AndAlso (instruFunc.Input.DataIOMethod = IOMethods.PreCalibrated Or instruFunc.Input.DataIOMethod = IOMethods.FixedValue Or instruFunc.Input.DataIOMethod = IOMethods.Conventional) Then
                                                        ' instruFunc is shared by every point of this call
                                                        ' and by the caller. The original method is saved
                                                        ' here and put back after the second query, so later
                                                        ' points and later code see it unchanged.
                                                        Dim backupDataIOMethod As IOMethods = instruFunc.Input.DataIOMethod
                                                        instruFunc.Input.DataIOMethod = IOMethods.UNDEFINED
                                                        refUncertainty = measModule.GetUncertaintyValue(instruFunc.Input, _
                                                                                                        New QuantityValue(instruFunc.Input.Unit, _
                                                                                                                          rp.SetPoint.Value), _
                                                                                                        calnResult.InCalibratorTemp, _
                                                                                                        calnResult.RJTemp, _
                                                                                                        Date.Now, _
                                                                                                        Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                                                        instruFunc.Input.DataIOMethod = backupDataIOMethod
                                                    End If
                                                    ' Both branches leave the calibrator loop once a
                                                    ' module has been found. An excluded module or an
                                                    ' illegal value adds no entry, so the list can end
                                                    ' up shorter than the number of module IDs, or even
                                                    ' empty.
                                                    If bExclude OrElse refUncertainty.IsIllegalValue Then
                                                        Exit For
                                                    Else
                                                        ' Only a legal uncertainty becomes an entry. Because
                                                        ' the list was just rebuilt, its first entry is what
                                                        ' the zero and illegal checks further down look at.
                                                        rp.SetPoint.ModuleUncertainty.Add(refUncertainty)
                                                        Exit For
                                                    End If
                                                End If
                                            Next calID
                                        Next modID
                                    End If
                                End If
                                ' Combines the collected module entries with the result's input
                                ' uncertainty into the set point uncertainty. The third argument,
                                ' the resolution term, is NaN on the switch path; the transmitter
                                ' output path passes a resolution value there instead.
                                rp.SetPoint.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, _
                                                                                                rp.SetPoint.ModuleUncertainty, _
                                                                                                New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                                calnResult.InputUncertainty, _
                                                                                                rp.SetPoint.ReadingStatus, _
                                                                                                calnResult.GetEventResult.RoundAwayFromZero)
                            Else
                                ' The IDs are missing, so the uncertainty is marked as NaN. The
                                ' single NaN entry makes the module uncertainty check below write
                                ' a null.
                                rp.SetPoint.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                                rp.SetPoint.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                            End If
                        Catch
                            If rp.SetPoint.ModuleUncertainty Is Nothing Then
                                rp.SetPoint.ModuleUncertainty = New List(Of Value)
                            End If
                            ' The NaN entry is appended after any entries that were already added.
                            ' Example: module 1 adds 0.01 and module 2 then throws, giving [0.01,
                            ' NaN].
                            rp.SetPoint.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                        End Try
                    End If

                    ' The repeatability formula picks which spread enters the expanded
                    ' uncertainty. AVERAGE uses the standard deviation of the average, RESULTS
                    ' uses the plain standard deviation, and any other formula passes NaN.
                    If instruFunc.RepeatabilityFormula = RepeatabilityFormula.AVERAGE Then
                        setPointError = rp.AbsoluteSetStandardDeviationOfAverage
                    ElseIf instruFunc.RepeatabilityFormula = RepeatabilityFormula.RESULTS Then
                        setPointError = rp.AbsoluteSetStandardDeviation
                    Else
                        setPointError = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                    End If

                    ' The expanded uncertainty is computed only when the set point has module IDs;
                    ' calibrator IDs are not checked here. Without module IDs it is NaN and is
                    ' stored as null below.
                    If rp.SetPoint.ModuleID IsNot Nothing AndAlso rp.SetPoint.ModuleID.Count > 0 Then
                        ' SwitchExpandedUncertainty combines the set point, the input uncertainty
                        ' and the chosen spread. Its raw reading is passed through rp.Error with
                        ' the display error type, then wrapped in a Value that uses the event's
                        ' rounding mode.
                        rp.SetExpandedUncertainty = New Value(rp.Error(True, _
                                                                       instruFunc.ErrCalculation.DisplayErrorType, _
                                                                       instruFunc.ErrCalculation.SwitchExpandedUncertainty(True, _
                                                                                                                           rp.SetPoint, _
                                                                                                                           calnResult.InputUncertainty, _
                                                                                                                           setPointError).RawReading), _
                                                              calnResult.GetEventResult.RoundAwayFromZero)
                    Else
                        rp.SetExpandedUncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                    End If
                Catch
                    ' If SwitchExpandedUncertainty, rp.Error or the spread property throws, the
                    ' set side still reaches the insert with a NaN expanded uncertainty.
                    rp.SetExpandedUncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                End Try

                ' The reset point repeats the set point steps. It differs only in the reset
                ' fields, in using OutputUncertainty for the combined and expanded values, and in
                ' the reset spread. Module lookups still use instruFunc.Input, its unit and
                ' InCalibratorTemp.
                Try
                    '+++ Update uncertainty and expanded uncertainty of resetpoint +++
                    Dim resetPointError As Value

                    ' The same rebuild rule as for the set point, applied to the reset point's own
                    ' list.
                    If rp.ResetPoint.ModuleUncertainty Is Nothing OrElse (rp.ResetPoint.ModuleUncertainty.Count > 0 AndAlso rp.ResetPoint.ModuleUncertainty.Item(0).Reading = 0 And _calibratorList IsNot Nothing) Then
                        Try
                            rp.ResetPoint.ModuleUncertainty = New List(Of Value)
                            If rp.ResetPoint.CalibratorID IsNot Nothing And rp.ResetPoint.ModuleID IsNot Nothing Then
                                If rp.ResetPoint.ModuleID IsNot Nothing Then
                                    If rp.ResetPoint.ModuleID.Count > 0 Then
                                        For Each modID As ModuleID In rp.ResetPoint.ModuleID
                                            For Each calID As CalibratorID In rp.ResetPoint.CalibratorID
                                                ' The lookup is done per reset point, so a module
                                                ' shared with the set point is looked up again here.
                                                Dim measModule As MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)

                                                If measModule IsNot Nothing Then
                                                    ' The same rule as for the set point: exclusion only
                                                    ' takes effect when the reset point lists more than
                                                    ' one module ID.
                                                    Dim bExclude As Boolean = rp.ResetPoint.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty
                                                    Dim refUncertainty As Value = measModule.GetUncertaintyValue(instruFunc.Input, _
                                                                                                                 New QuantityValue(instruFunc.Input.Unit, _
                                                                                                                                   rp.ResetPoint.Value), _
                                                                                                                 calnResult.InCalibratorTemp, _
                                                                                                                 calnResult.RJTemp, _
                                                                                                                 Date.Now, _
                                                                                                                 Date.Now).GetNewUnit(instruFunc.Input.Unit).Value

                                                    ' The same fallback as for the set point. The reset
                                                    ' value is queried again with the input IO method
                                                    ' set to UNDEFINED, and the method is put back
                                                    ' afterwards.
                                                    If refUncertainty.IsIllegalValue AndAlso (instruFunc.Input.DataIOMethod = IOMethods.PreCalibrated Or instruFunc.Input.DataIOMethod = IOMethods.FixedValue Or instruFunc.Input.DataIOMethod = IOMethods.Conventional) Then
                                                        Dim backupDataIOMethod As IOMethods = instruFunc.Input.DataIOMethod
                                                        instruFunc.Input.DataIOMethod = IOMethods.UNDEFINED
                                                        refUncertainty = measModule.GetUncertaintyValue(instruFunc.Input, _
                                                                                                        New QuantityValue(instruFunc.Input.Unit, _
                                                                                                                          rp.ResetPoint.Value), _
                                                                                                        calnResult.InCalibratorTemp, _
                                                                                                        calnResult.RJTemp, _
                                                                                                        Date.Now, _
                                                                                                        Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                                                        instruFunc.Input.DataIOMethod = backupDataIOMethod
                                                    End If
                                                    ' Exclusion and illegal values add nothing here
                                                    ' either, so an empty list is possible when every
                                                    ' module is skipped.
                                                    If bExclude OrElse refUncertainty.IsIllegalValue Then
                                                        Exit For
                                                    Else
                                                        rp.ResetPoint.ModuleUncertainty.Add(refUncertainty)
                                                        Exit For
                                                    End If
                                                End If
                                            Next calID
                                        Next modID
                                    End If
                                End If
                                ' The reset uncertainty combines the module entries with
                                ' calnResult.OutputUncertainty, where the set point used
                                ' InputUncertainty.
                                rp.ResetPoint.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, _
                                                            rp.ResetPoint.ModuleUncertainty, _
                                                            New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                            calnResult.OutputUncertainty, _
                                                            rp.ResetPoint.ReadingStatus, _
                                                            calnResult.GetEventResult.RoundAwayFromZero)
                            Else
                                ' No IDs on the reset point gives a NaN uncertainty and a single
                                ' NaN module entry, which is written as null below.
                                rp.ResetPoint.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                                rp.ResetPoint.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                            End If
                        Catch
                            ' The same recovery as on the set side: the list is created if needed,
                            ' NaN is appended, and Uncertainty is left as it was.
                            If rp.ResetPoint.ModuleUncertainty Is Nothing Then
                                rp.ResetPoint.ModuleUncertainty = New List(Of Value)
                            End If
                            rp.ResetPoint.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                        End Try
                    End If

                    ' The reset spread follows the same formula choice as the set spread. It uses
                    ' the reset standard deviations, and NaN for any other formula.
                    If instruFunc.RepeatabilityFormula = RepeatabilityFormula.AVERAGE Then
                        resetPointError = rp.AbsoluteResetStandardDeviationOfAverage
                    ElseIf instruFunc.RepeatabilityFormula = RepeatabilityFormula.RESULTS Then
                        resetPointError = rp.AbsoluteResetStandardDeviation
                    Else
                        resetPointError = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                    End If

                    ' As on the set side, only the reset module IDs decide whether an expanded
                    ' uncertainty is computed.
                    If rp.ResetPoint.ModuleID IsNot Nothing AndAlso rp.ResetPoint.ModuleID.Count > 0 Then
                        ' Uses the reset point, the output uncertainty and the reset spread. The
                        ' display error conversion and the rounding mode are the same as on the
                        ' set side.
                        rp.ResetExpandedUncertainty = New Value(rp.Error(True, _
                                                                         instruFunc.ErrCalculation.DisplayErrorType, _
                                                                         (instruFunc.ErrCalculation.SwitchExpandedUncertainty(True, _
                                                                                                                              rp.ResetPoint, _
                                                                                                                              calnResult.OutputUncertainty, _
                                                                                                                              resetPointError)).RawReading), _
                                                                calnResult.GetEventResult.RoundAwayFromZero)
                    Else
                        rp.ResetExpandedUncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                    End If
                Catch
                    ' A failure while computing the reset uncertainty leaves the reset expanded
                    ' uncertainty as NaN, and the row is still inserted.
                    rp.ResetExpandedUncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                End Try

                ' Every parameter set below is looked up by name. OleDbParameterCollection.Item
                ' throws for a name that does not exist, so these names must match the parameters
                ' of the command picked above.
                With cmd
                    ' Every row written in this call gets the same repeatCode.
                    .Parameters.Item("AVERAGEREPEATCODE").Value = repeatCode

                    '+++ SET POINT
                    If Not rp.SetPoint.Value.IsIllegalValue AndAlso rp.SetPoint.ReadingStatus = ReadingStatuses.NoError Then
                        ' A value and its resolution are written as a pair, and only for a legal
                        ' reading whose status is NoError. Otherwise both columns become null, so
                        ' a partial pair is never stored.
                        .Parameters.Item("SETVALUE").Value = rp.SetPoint.Value.RawReading
                        .Parameters.Item("SETRESOL").Value = rp.SetPoint.Value.Resolution
                    Else
                        .Parameters.Item("SETVALUE").Value = DBNull.Value
                        .Parameters.Item("SETRESOL").Value = DBNull.Value
                    End If
                    ' Null is written when there is no list, the list is empty, or its first entry
                    ' is illegal or exactly 0. Only Item(0) is tested. Example: [0.02, 0.01] is
                    ' written as a combined value, while [0.0, 0.05] is written as null.
                    If rp.SetPoint.ModuleUncertainty Is Nothing OrElse rp.SetPoint.ModuleUncertainty.Count = 0 OrElse rp.SetPoint.ModuleUncertainty.Item(0).IsIllegalValue OrElse rp.SetPoint.ModuleUncertainty.Item(0).RawReading = 0.0 Then
                        .Parameters.Item("SETMODULEUNCERTAINTY").Value = DBNull.Value
                    Else
                        If instruFunc.ErrCalculation.Uncertainty(True, rp.SetPoint.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.SetPoint.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero).IsIllegalValue Then
                            .Parameters.Item("SETMODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            ' The same Uncertainty call is made a second time, and its Value
                            ' object, not its RawReading, is assigned to the parameter.
                            .Parameters.Item("SETMODULEUNCERTAINTY").Value = instruFunc.ErrCalculation.Uncertainty(True, rp.SetPoint.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.SetPoint.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero)
                        End If
                    End If

                    ' The expanded uncertainty computed earlier is stored as its raw reading, or
                    ' as null when illegal. A NaN left by the Catch blocks ends up here.
                    If rp.SetExpandedUncertainty.IsIllegalValue Then
                        .Parameters.Item("SETEXPANDEDUNCERTAINTY").Value = DBNull.Value
                    Else
                        .Parameters.Item("SETEXPANDEDUNCERTAINTY").Value = rp.SetExpandedUncertainty.RawReading
                    End If
                    ' The error calculation flag is always written as 1 for switch rows.
                    .Parameters.Item("SETERRCALC").Value = 1
                    ' The deviation properties are read inside a Try. If reading one throws, both
                    ' of its columns become null and the rest of the row is still bound.
                    Try
                        ' Every measured quantity from here on uses the same pattern. An illegal
                        ' value gives nulls. The current schema with a defined resolution gets the
                        ' raw reading and its resolution. An undefined resolution gets the Value
                        ' object itself and a null resolution. When bOld is set, only the Value
                        ' object is assigned.
                        If rp.AbsSetPointDeviation.IsIllegalValue Then
                            .Parameters.Item("ABSOLUTESETERROR").Value = DBNull.Value
                            If Not bOld Then .Parameters.Item("ABSOLUTESETERRORRESOL").Value = DBNull.Value
                        ElseIf Not bOld Then
                            If Not rp.AbsSetPointDeviation.UndefinedResolution Then
                                .Parameters.Item("ABSOLUTESETERROR").Value = rp.AbsSetPointDeviation.RawReading
                                .Parameters.Item("ABSOLUTESETERRORRESOL").Value = rp.AbsSetPointDeviation.Resolution
                            Else
                                .Parameters.Item("ABSOLUTESETERROR").Value = rp.AbsSetPointDeviation
                                .Parameters.Item("ABSOLUTESETERRORRESOL").Value = DBNull.Value
                            End If
                        Else
                            .Parameters.Item("ABSOLUTESETERROR").Value = rp.AbsSetPointDeviation
                        End If
                    Catch
                        .Parameters.Item("ABSOLUTESETERROR").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTESETERRORRESOL").Value = DBNull.Value
                    End Try
                    ' The signed set point deviation is handled like the absolute one above,
                    ' including the Try that nulls both columns if reading the property throws.
                    Try
                        If rp.SetPointDeviation.IsIllegalValue Then
                            .Parameters.Item("SETERRORVALUE").Value = DBNull.Value
                            If Not bOld Then .Parameters.Item("SETERRORVALUERESOL").Value = DBNull.Value
                        ElseIf Not bOld Then
                            If Not rp.SetPointDeviation.UndefinedResolution Then
                                .Parameters.Item("SETERRORVALUE").Value = rp.SetPointDeviation.RawReading
                                .Parameters.Item("SETERRORVALUERESOL").Value = rp.SetPointDeviation.Resolution
                            Else
                                .Parameters.Item("SETERRORVALUE").Value = rp.SetPointDeviation
                                .Parameters.Item("SETERRORVALUERESOL").Value = DBNull.Value
                            End If
                        Else
                            .Parameters.Item("SETERRORVALUE").Value = rp.SetPointDeviation
                        End If
                    Catch
                        .Parameters.Item("SETERRORVALUE").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("SETERRORVALUERESOL").Value = DBNull.Value
                    End Try
                    ' The pass flag is read without a Try, so an exception from SetPointPassed
                    ' leaves this method. Rows already executed by this call stay in the caller's
                    ' transaction.
                    .Parameters.Item("SETPASSED").Value = rp.SetPointPassed
                    ' The standard deviation fields have no Try around them. Only their
                    ' IsIllegalValue and UndefinedResolution checks decide between null, the raw
                    ' reading and the Value object.
                    If rp.AbsoluteSetStandardDeviation.IsIllegalValue Then
                        .Parameters.Item("ABSOLUTESETSTDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTESETSTDDEVRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.AbsoluteSetStandardDeviation.UndefinedResolution Then
                            .Parameters.Item("ABSOLUTESETSTDDEVIATION").Value = rp.AbsoluteSetStandardDeviation.RawReading
                            .Parameters.Item("ABSOLUTESETSTDDEVRESOL").Value = rp.AbsoluteSetStandardDeviation.Resolution
                        Else
                            .Parameters.Item("ABSOLUTESETSTDDEVIATION").Value = rp.AbsoluteSetStandardDeviation
                            .Parameters.Item("ABSOLUTESETSTDDEVRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("ABSOLUTESETSTDDEVIATION").Value = rp.AbsoluteSetStandardDeviation
                    End If
                    ' The relative standard deviation of the set readings uses the same null,
                    ' raw-plus-resolution or object pattern.
                    If rp.SetStandardDeviation.IsIllegalValue Then
                        .Parameters.Item("SETSTDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("SETSTDDEVIATIONRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.SetStandardDeviation.UndefinedResolution Then
                            .Parameters.Item("SETSTDDEVIATION").Value = rp.SetStandardDeviation.RawReading
                            .Parameters.Item("SETSTDDEVIATIONRESOL").Value = rp.SetStandardDeviation.Resolution
                        Else
                            .Parameters.Item("SETSTDDEVIATION").Value = rp.SetStandardDeviation
                            .Parameters.Item("SETSTDDEVIATIONRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("SETSTDDEVIATION").Value = rp.SetStandardDeviation
                    End If
                    If rp.AbsoluteSetStandardDeviationOfAverage.IsIllegalValue Then
                        .Parameters.Item("ABSOLUTESETSTDDEVOFAVERAGE").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTESETSTDDEVOFAVGRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.AbsoluteSetStandardDeviationOfAverage.UndefinedResolution Then
                            .Parameters.Item("ABSOLUTESETSTDDEVOFAVERAGE").Value = rp.AbsoluteSetStandardDeviationOfAverage.RawReading
                            .Parameters.Item("ABSOLUTESETSTDDEVOFAVGRESOL").Value = rp.AbsoluteSetStandardDeviationOfAverage.Resolution
                        Else
                            .Parameters.Item("ABSOLUTESETSTDDEVOFAVERAGE").Value = rp.AbsoluteSetStandardDeviationOfAverage
                            .Parameters.Item("ABSOLUTESETSTDDEVOFAVGRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("ABSOLUTESETSTDDEVOFAVERAGE").Value = rp.AbsoluteSetStandardDeviationOfAverage
                    End If

                    '+++ RESET POINT +++
                    If Not rp.ResetPoint.Value.IsIllegalValue AndAlso rp.ResetPoint.ReadingStatus = 0 Then
                        ' The reset value pair follows the same all-or-null rule as the set value.
                        ' Here the reading status is tested against 0.
                        .Parameters.Item("RESETVALUE").Value = rp.ResetPoint.Value.RawReading
                        .Parameters.Item("RESETRESOL").Value = rp.ResetPoint.Value.Resolution
                    Else
                        .Parameters.Item("RESETVALUE").Value = DBNull.Value
                        .Parameters.Item("RESETRESOL").Value = DBNull.Value
                    End If
                    ' The same null rule as for the set module uncertainty: no list, an empty
                    ' list, or a first entry that is illegal or exactly zero gives null.
                    If rp.ResetPoint.ModuleUncertainty Is Nothing OrElse rp.ResetPoint.ModuleUncertainty.Count = 0 OrElse rp.ResetPoint.ModuleUncertainty.Item(0).IsIllegalValue OrElse rp.ResetPoint.ModuleUncertainty.Item(0).RawReading = 0.0 Then
                        .Parameters.Item("RESETMODULEUNCERTAINTY").Value = DBNull.Value
                    Else
                        If instruFunc.ErrCalculation.Uncertainty(True, rp.ResetPoint.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.ResetPoint.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero).IsIllegalValue Then
                            .Parameters.Item("RESETMODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            .Parameters.Item("RESETMODULEUNCERTAINTY").Value = instruFunc.ErrCalculation.Uncertainty(True, rp.ResetPoint.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.ResetPoint.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero)
                        End If
                    End If
                    ' The reset expanded uncertainty from the second phase is written as its raw
                    ' reading, or as null.
                    If rp.ResetExpandedUncertainty.IsIllegalValue Then
                        .Parameters.Item("RESETEXPANDEDUNCERTAINTY").Value = DBNull.Value
                    Else
                        .Parameters.Item("RESETEXPANDEDUNCERTAINTY").Value = rp.ResetExpandedUncertainty.RawReading
                    End If
                    ' The reset error calculation flag is always 1, like the set flag.
                    .Parameters.Item("RESETERRCALC").Value = 1
                    ' The reset deviations get the same Try protection as the set deviations, so a
                    ' throwing property only nulls its own columns.
                    Try
                        If rp.AbsResetPointDeviation.IsIllegalValue Then
                            .Parameters.Item("ABSOLUTERESETERROR").Value = DBNull.Value
                            If Not bOld Then .Parameters.Item("ABSOLUTERESETERRORRESOL").Value = DBNull.Value
                        ElseIf Not bOld Then
                            If Not rp.AbsResetPointDeviation.UndefinedResolution Then
                                .Parameters.Item("ABSOLUTERESETERROR").Value = rp.AbsResetPointDeviation.RawReading
                                .Parameters.Item("ABSOLUTERESETERRORRESOL").Value = rp.AbsResetPointDeviation.Resolution
                            Else
                                .Parameters.Item("ABSOLUTERESETERROR").Value = rp.AbsResetPointDeviation
                                .Parameters.Item("ABSOLUTERESETERRORRESOL").Value = DBNull.Value
                            End If
                        Else
                            .Parameters.Item("ABSOLUTERESETERROR").Value = rp.AbsResetPointDeviation
                        End If
                    Catch
                        .Parameters.Item("ABSOLUTERESETERROR").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTERESETERRORRESOL").Value = DBNull.Value
                    End Try
                    Try
                        If rp.ResetPointDeviation.IsIllegalValue Then
                            .Parameters.Item("RESETERRORVALUE").Value = DBNull.Value
                            If Not bOld Then .Parameters.Item("RESETERRORVALUERESOL").Value = DBNull.Value
                        ElseIf Not bOld Then
                            If Not rp.ResetPointDeviation.UndefinedResolution Then
                                .Parameters.Item("RESETERRORVALUE").Value = rp.ResetPointDeviation.RawReading
                                .Parameters.Item("RESETERRORVALUERESOL").Value = rp.ResetPointDeviation.Resolution
                            Else
                                .Parameters.Item("RESETERRORVALUE").Value = rp.ResetPointDeviation
                                .Parameters.Item("RESETERRORVALUERESOL").Value = DBNull.Value
                            End If
                        Else
                            .Parameters.Item("RESETERRORVALUE").Value = rp.ResetPointDeviation
                        End If
                    Catch
                        .Parameters.Item("RESETERRORVALUE").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("RESETERRORVALUERESOL").Value = DBNull.Value
                    End Try
                    ' The reset pass flag has no Try, so an exception here stops the whole loop.
                    .Parameters.Item("RESETPASSED").Value = rp.ResetPointPassed
                    ' The reset standard deviations follow the set side's pattern and have no Try
                    ' either.
                    If rp.AbsoluteResetStandardDeviation.IsIllegalValue Then
                        .Parameters.Item("ABSOLUTERESETSTDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTERESETSTDDEVRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.AbsoluteResetStandardDeviation.UndefinedResolution Then
                            .Parameters.Item("ABSOLUTERESETSTDDEVIATION").Value = rp.AbsoluteResetStandardDeviation.RawReading
                            .Parameters.Item("ABSOLUTERESETSTDDEVRESOL").Value = rp.AbsoluteResetStandardDeviation.Resolution
                        Else
                            .Parameters.Item("ABSOLUTERESETSTDDEVIATION").Value = rp.AbsoluteResetStandardDeviation
                            .Parameters.Item("ABSOLUTERESETSTDDEVRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("ABSOLUTERESETSTDDEVIATION").Value = rp.AbsoluteResetStandardDeviation
                    End If

                    If rp.ResetStandardDeviation.IsIllegalValue Then
                        .Parameters.Item("RESETSTDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("RESETSTDDEVIATIONRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.ResetStandardDeviation.UndefinedResolution Then
                            .Parameters.Item("RESETSTDDEVIATION").Value = rp.ResetStandardDeviation.RawReading
                            .Parameters.Item("RESETSTDDEVIATIONRESOL").Value = rp.ResetStandardDeviation.Resolution
                        Else
                            .Parameters.Item("RESETSTDDEVIATION").Value = rp.ResetStandardDeviation
                            .Parameters.Item("RESETSTDDEVIATIONRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("RESETSTDDEVIATION").Value = rp.ResetStandardDeviation
                    End If

                    If rp.AbsoluteResetStandardDeviationOfAverage.IsIllegalValue Then
                        .Parameters.Item("ABSOLUTERESETSTDDEVOFAVERAGE").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTERESETSTDDEVOFAVGRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.AbsoluteResetStandardDeviationOfAverage.UndefinedResolution Then
                            .Parameters.Item("ABSOLUTERESETSTDDEVOFAVERAGE").Value = rp.AbsoluteResetStandardDeviationOfAverage.RawReading
                            .Parameters.Item("ABSOLUTERESETSTDDEVOFAVGRESOL").Value = rp.AbsoluteResetStandardDeviationOfAverage.Resolution
                        Else
                            .Parameters.Item("ABSOLUTERESETSTDDEVOFAVERAGE").Value = rp.AbsoluteResetStandardDeviationOfAverage
                            .Parameters.Item("ABSOLUTERESETSTDDEVOFAVGRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("ABSOLUTERESETSTDDEVOFAVERAGE").Value = rp.AbsoluteResetStandardDeviationOfAverage
                    End If

                    ' The dead band is a single value per switch point, not split into set and
                    ' reset, and uses the same pattern.
                    If rp.DeadBand.IsIllegalValue Then
                        .Parameters.Item("DEADBAND").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("DEADBANDRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.DeadBand.UndefinedResolution Then
                            .Parameters.Item("DEADBAND").Value = rp.DeadBand.RawReading
                            .Parameters.Item("DEADBANDRESOL").Value = rp.DeadBand.Resolution
                        Else
                            .Parameters.Item("DEADBAND").Value = rp.DeadBand
                            .Parameters.Item("DEADBANDRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("DEADBAND").Value = rp.DeadBand
                    End If

                    ' The dead band's standard deviation is the last column of a switch row. With
                    ' bOld set, no resolution column is touched.
                    If rp.DeadBandStandardDeviation.IsIllegalValue Then
                        .Parameters.Item("DEADBANDSTDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("DEADBANDSTDDEVIATIONRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.DeadBandStandardDeviation.UndefinedResolution Then
                            .Parameters.Item("DEADBANDSTDDEVIATION").Value = rp.DeadBandStandardDeviation.RawReading
                            .Parameters.Item("DEADBANDSTDDEVIATIONRESOL").Value = rp.DeadBandStandardDeviation.Resolution
                        Else
                            .Parameters.Item("DEADBANDSTDDEVIATION").Value = rp.DeadBandStandardDeviation
                            .Parameters.Item("DEADBANDSTDDEVIATIONRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("DEADBANDSTDDEVIATION").Value = rp.DeadBandStandardDeviation
                    End If
                End With
                ' One insert per result point, run as soon as its parameters are bound. A failure
                ' here is not caught, so it ends the method and leaves the earlier rows to the
                ' caller's transaction.
                cmd.ExecuteNonQuery()
            Next 'rp
        Else

            '+++ INSTRUMENT WITHOUT SWITCH FUNCTION (TT, ET, PT) +++
            Dim cmd As OleDbCommand
            ' bOld picks the OlderThanELVILIX27 transmitter command, and the same rule holds: its
            ' *RESOL parameters are never written.
            If bOld Then
                cmd = cmdInsertOlderThanELVILIX27AveragePoint
            Else
                ' The transmitter command in its current form, which has resolution columns.
                cmd = cmdInsertAveragePoint
            End If
            Helpers.ClearParameters(cmdInsertAveragePoint.Parameters)
            ' As on the switch path, the caller's connection and optional transaction are attached
            ' once and reused for every row.
            cmd.Connection = connection
            cmd.Transaction = transaction
            ' Binding starts at once for each point. The uncertainty rebuild on this path happens
            ' in the middle of the With block, before the module and expanded uncertainty columns
            ' are set.
            For Each rp As ResultPointXmtr In calnResult.ResultPoints
                With cmd
                    ' The same repeatCode links every transmitter row of this call.
                    .Parameters.Item("AVERAGEREPEATCODE").Value = repeatCode

                    '+++ INPUT +++
                    If Not rp.InputVar.Value.IsIllegalValue AndAlso rp.InputVar.ReadingStatus = ReadingStatuses.NoError Then
                        ' The input reading and its resolution are written together only for a
                        ' legal NoError reading; otherwise both are null.
                        .Parameters.Item("INPUT").Value = rp.InputVar.Value.RawReading
                        .Parameters.Item("INPUTRESOL").Value = rp.InputVar.Value.Resolution
                    Else
                        .Parameters.Item("INPUT").Value = DBNull.Value
                        .Parameters.Item("INPUTRESOL").Value = DBNull.Value
                    End If

                    '+++ OUTPUT +++
                    If Not rp.OutputVar.Value.IsIllegalValue AndAlso rp.OutputVar.ReadingStatus = ReadingStatuses.NoError Then
                        ' The output pair follows the same rule, using the output's own reading
                        ' status.
                        .Parameters.Item("OUTPUT").Value = rp.OutputVar.Value.RawReading
                        .Parameters.Item("OUTPUTRESOL").Value = rp.OutputVar.Value.Resolution
                    Else
                        .Parameters.Item("OUTPUT").Value = DBNull.Value
                        .Parameters.Item("OUTPUTRESOL").Value = DBNull.Value
                    End If

                    '+++ ERROR +++
                    .Parameters.Item("ERRCALC").Value = 1
                    ' The displayed error uses the shared pattern: null when illegal, raw reading
                    ' plus resolution, the object with a null resolution, or the object alone when
                    ' bOld is set. If reading it throws, the Catch nulls both columns.
                    Try
                        If rp.DispError.IsIllegalValue Then
                            .Parameters.Item("ERRORVALUE").Value = DBNull.Value
                            If Not bOld Then .Parameters.Item("ERRORVALUERESOL").Value = DBNull.Value
                        ElseIf Not bOld Then
                            If Not rp.DispError.UndefinedResolution Then
                                .Parameters.Item("ERRORVALUE").Value = rp.DispError.RawReading
                                .Parameters.Item("ERRORVALUERESOL").Value = rp.DispError.Resolution
                            Else
                                .Parameters.Item("ERRORVALUE").Value = rp.DispError
                                .Parameters.Item("ERRORVALUERESOL").Value = DBNull.Value
                            End If
                        Else
                            .Parameters.Item("ERRORVALUE").Value = rp.DispError
                        End If
                    Catch
                        .Parameters.Item("ERRORVALUE").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ERRORVALUERESOL").Value = DBNull.Value
                    End Try
                    ' The absolute error uses the same pattern and the same Try protection as the
                    ' displayed error.
                    Try
                        If rp.AbsError.IsIllegalValue Then
                            .Parameters.Item("ABSOLUTEERROR").Value = DBNull.Value
                            If Not bOld Then .Parameters.Item("ABSOLUTEERRORRESOL").Value = DBNull.Value
                        ElseIf Not bOld Then
                            If Not rp.AbsError.UndefinedResolution Then
                                .Parameters.Item("ABSOLUTEERROR").Value = rp.AbsError.RawReading
                                .Parameters.Item("ABSOLUTEERRORRESOL").Value = rp.AbsError.Resolution
                            Else
                                .Parameters.Item("ABSOLUTEERROR").Value = rp.AbsError
                                .Parameters.Item("ABSOLUTEERRORRESOL").Value = DBNull.Value
                            End If
                        Else
                            .Parameters.Item("ABSOLUTEERROR").Value = rp.AbsError
                        End If
                    Catch
                        .Parameters.Item("ABSOLUTEERROR").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTEERRORRESOL").Value = DBNull.Value
                    End Try
                    Try
                        ' If computing Passed throws, the point is stored as passed, because the
                        ' Catch writes True.
                        .Parameters.Item("POINTPASSED").Value = rp.Passed
                    Catch
                        .Parameters.Item("POINTPASSED").Value = True
                    End Try

                    ' This Try covers the rebuild of both uncertainties and the expanded
                    ' uncertainty. If anything escapes the inner handlers, only
                    ' ExpandedUncertainty becomes NaN, and the columns bound below still use
                    ' whatever the points hold.
                    Try
                        Dim stdDeviationAverage As Value
                        ' Unlike the switch path, the rebuild depends on the existing Uncertainty
                        ' and not on the module list. It needs a NoError input, an uncertainty
                        ' reading of exactly 0 and a calibrator list. Example: Uncertainty 0.0 is
                        ' rebuilt, while 0.05 keeps both Uncertainty and ModuleUncertainty
                        ' unchanged.
                        If rp.InputVar.ReadingStatus = ReadingStatuses.NoError AndAlso rp.InputVar.Uncertainty.Reading = 0.0 And _calibratorList IsNot Nothing Then
                            Try
                                rp.InputVar.ModuleUncertainty = New List(Of Value)
                                ' The input needs both ID collections. If either is missing,
                                ' Uncertainty becomes NaN and a single NaN entry is added.
                                If rp.InputVar.CalibratorID IsNot Nothing And rp.InputVar.ModuleID IsNot Nothing Then
                                    If rp.InputVar.ModuleID IsNot Nothing Then
                                        If rp.InputVar.ModuleID.Count > 0 Then
                                            For Each modID As ModuleID In rp.InputVar.ModuleID
                                                For Each calID As CalibratorID In rp.InputVar.CalibratorID
                                                    Dim measModule As MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)

                                                    If measModule IsNot Nothing Then
                                                        Dim bExclude As Boolean = rp.InputVar.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty
                                                        ' The same module query as on the switch path, at
                                                        ' the input reading and with the input calibrator
                                                        ' temperature. The result is converted back to the
                                                        ' input unit.
                                                        Dim refUncertainty As Value = measModule.GetUncertaintyValue(instruFunc.Input, _
                                                                                                                     New QuantityValue(instruFunc.Input.Unit, _
                                                                                                                                       rp.InputVar.Value), _
                                                                                                                     calnResult.InCalibratorTemp, _
                                                                                                                     calnResult.RJTemp, _
                                                                                                                     Date.Now, _
                                                                                                                     Date.Now).GetNewUnit(instruFunc.Input.Unit).Value

                                                        ' The retry rule for an illegal result matches the
                                                        ' switch path: PreCalibrated, FixedValue and
                                                        ' Conventional inputs are queried again as
                                                        ' UNDEFINED, and the method is then put back.
                                                        If refUncertainty.IsIllegalValue AndAlso (instruFunc.Input.DataIOMethod = IOMethods.PreCalibrated Or instruFunc.Input.DataIOMethod = IOMethods.FixedValue Or instruFunc.Input.DataIOMethod = IOMethods.Conventional) Then
                                                            Dim backupDataIOMethod As IOMethods = instruFunc.Input.DataIOMethod
                                                            instruFunc.Input.DataIOMethod = IOMethods.UNDEFINED
                                                            refUncertainty = measModule.GetUncertaintyValue(instruFunc.Input, _
                                                                                                            New QuantityValue(instruFunc.Input.Unit, _
                                                                                                                              rp.InputVar.Value), _
                                                                                                            calnResult.InCalibratorTemp, _
                                                                                                            calnResult.RJTemp, _
                                                                                                            Date.Now, _
                                                                                                            Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                                                            instruFunc.Input.DataIOMethod = backupDataIOMethod
                                                        End If

                                                        ' Excluded modules add nothing. Here, unlike the
                                                        ' switch path, an illegal result still takes a slot
                                                        ' as a NaN entry. Example: one module with an
                                                        ' illegal uncertainty gives [NaN], so the module
                                                        ' uncertainty column becomes null.
                                                        If bExclude Then
                                                            Exit For 'exclude Calibrator
                                                        ElseIf Not refUncertainty.IsIllegalValue Then
                                                            rp.InputVar.ModuleUncertainty.Add(refUncertainty)
                                                            Exit For
                                                        Else
                                                            rp.InputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                                                            Exit For
                                                        End If
                                                    End If
                                                Next calID
                                            Next modID
                                        End If
                                    End If
                                    ' The input uncertainty combines the module entries with
                                    ' calnResult.InputUncertainty, with no resolution term.
                                    rp.InputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, _
                                                                                                    rp.InputVar.ModuleUncertainty, _
                                                                                                    New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                                    calnResult.InputUncertainty, _
                                                                                                    rp.InputVar.ReadingStatus, _
                                                                                                    calnResult.GetEventResult.RoundAwayFromZero)
                                Else
                                    rp.InputVar.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                                    rp.InputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                                End If

                            Catch
                                ' Any failure during the input rebuild sets Uncertainty to NaN and
                                ' appends a NaN entry after whatever had been collected so far.
                                rp.InputVar.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                                rp.InputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                            End Try
                        End If
                        ' The output is rebuilt under the same conditions, checked against the
                        ' output's own status and uncertainty.
                        If rp.OutputVar.ReadingStatus = ReadingStatuses.NoError AndAlso rp.OutputVar.Uncertainty.Reading = 0.0 And _calibratorList IsNot Nothing Then
                            Try
                                rp.OutputVar.ModuleUncertainty = New List(Of Value)
                                If rp.OutputVar.CalibratorID IsNot Nothing And rp.OutputVar.ModuleID IsNot Nothing Then
                                    If rp.OutputVar.ModuleID IsNot Nothing Then
                                        If rp.OutputVar.ModuleID.Count > 0 Then
                                            For Each modID As ModuleID In rp.OutputVar.ModuleID
                                                For Each calID As CalibratorID In rp.OutputVar.CalibratorID
                                                    Dim measModule As MeasModule = Nothing
                                                    ' GetMeasModule gets the caller's connection and
                                                    ' transaction, as on the input side.
                                                    measModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                                                    If measModule IsNot Nothing Then
                                                        Dim bExclude As Boolean = rp.OutputVar.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty
                                                        ' Output modules are queried with instruFunc.Output,
                                                        ' its unit and OutCalibratorTemp at the output
                                                        ' reading.
                                                        Dim refUncertainty As Value = measModule.GetUncertaintyValue(instruFunc.Output, New QuantityValue(instruFunc.Output.Unit, rp.OutputVar.Value), calnResult.OutCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Output.Unit).Value

                                                        If refUncertainty.IsIllegalValue AndAlso instruFunc.Output.DataIOMethod = IOMethods.PreCalibrated Then
                                                            instruFunc.Output.DataIOMethod = IOMethods.UNDEFINED
                                                            refUncertainty = measModule.GetUncertaintyValue(instruFunc.Output, _
                                                                                                            New QuantityValue(instruFunc.Output.Unit, _
                                                                                                                              rp.OutputVar.Value), _
                                                                                                            calnResult.OutCalibratorTemp, _
                                                                                                            calnResult.RJTemp, _
                                                                                                            Date.Now, _
                                                                                                            Date.Now).GetNewUnit(instruFunc.Output.Unit).Value
                                                            instruFunc.Output.DataIOMethod = IOMethods.PreCalibrated
                                                        End If

                                                        ' The same rule as on the input side: skip excluded
                                                        ' modules, add legal values, and record illegal ones
                                                        ' as NaN entries.
                                                        If bExclude Then
                                                            Exit For 'exclude Calibrator
                                                        ElseIf Not refUncertainty.IsIllegalValue Then
                                                            rp.OutputVar.ModuleUncertainty.Add(refUncertainty)
                                                            Exit For
                                                        Else
                                                            rp.OutputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                                                            Exit For
                                                        End If
                                                    End If
                                                Next calID
                                            Next modID
                                        End If
                                    End If
                                    ' For analog variable, digital variable and pulse outputs, a
                                    ' resolution term is added to the output uncertainty.
                                    If instruFunc.Output.Category = Constants.Categories.AnalogVariable Or instruFunc.Output.Category = Constants.Categories.DigitalVariable Or instruFunc.Output.Category = Constants.Categories.Pulse Then
                                        Dim rResult As Value
                                        ' The required resolution of the output is used when one
                                        ' is defined. Otherwise a Value is built from the output
                                        ' reading's precision string, so the term follows the
                                        ' displayed precision of that reading.
                                        If instruFunc.Output.RequiredResolutionDefined Then
                                            rResult = New Value(instruFunc.Output.RequiredResolution, calnResult.GetEventResult.RoundAwayFromZero)
                                        Else
                                            rResult = New Value(rp.OutputVar.Value.ToPrecisionString, calnResult.GetEventResult.RoundAwayFromZero)
                                        End If
                                        ' Combines the module entries, the resolution term and
                                        ' calnResult.OutputUncertainty into the output
                                        ' uncertainty.
                                        rp.OutputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, _
                                                                                                         rp.OutputVar.ModuleUncertainty, _
                                                                                                         rResult, _
                                                                                                         calnResult.OutputUncertainty, _
                                                                                                         rp.OutputVar.ReadingStatus, _
                                                                                                         calnResult.GetEventResult.RoundAwayFromZero)

                                    Else
                                        ' Outputs of other categories have no resolution term; NaN
                                        ' is passed in its place, as on the input side.
                                        rp.OutputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, _
                                                                                                         rp.OutputVar.ModuleUncertainty, _
                                                                                                         New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                                         calnResult.OutputUncertainty, _
                                                                                                         rp.OutputVar.ReadingStatus, _
                                                                                                         calnResult.GetEventResult.RoundAwayFromZero)

                                    End If
                                Else
                                    ' Even without IDs, these categories still get an uncertainty
                                    ' computed from a single NaN module entry plus the resolution
                                    ' term, instead of being forced to NaN.
                                    If instruFunc.Output.Category = Constants.Categories.AnalogVariable Or instruFunc.Output.Category = Constants.Categories.DigitalVariable Or instruFunc.Output.Category = Constants.Categories.Pulse Then
                                        rp.OutputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                                        Dim rResult As Value
                                        If instruFunc.Output.RequiredResolutionDefined Then
                                            rResult = New Value(instruFunc.Output.RequiredResolution, calnResult.GetEventResult.RoundAwayFromZero)
                                        Else
                                            rResult = New Value(rp.OutputVar.Value.ToPrecisionString, calnResult.GetEventResult.RoundAwayFromZero)
                                        End If
                                        rp.OutputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, _
                                                                                                         rp.OutputVar.ModuleUncertainty, _
                                                                                                         rResult, _
                                                                                                         calnResult.OutputUncertainty, _
                                                                                                         rp.OutputVar.ReadingStatus, _
                                                                                                         calnResult.GetEventResult.RoundAwayFromZero)

                                    Else
                                        ' Other categories without IDs get a NaN uncertainty and a
                                        ' single NaN module entry, which is later written as null.
                                        rp.OutputVar.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                                        rp.OutputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                                    End If
                                End If

                            Catch
                                ' An output failure mirrors the input Catch: Uncertainty becomes
                                ' NaN and a NaN entry is appended.
                                rp.OutputVar.Uncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                                rp.OutputVar.ModuleUncertainty.Add(New Value(Double.NaN, Value.UseAwayFromZeroRounding))
                            End Try
                        End If

                        ' The spread for the expanded uncertainty is chosen by the same formula
                        ' rule as for switch points. AVERAGE uses the standard deviation of the
                        ' average, RESULTS uses the standard deviation, and anything else gives
                        ' NaN.
                        If instruFunc.RepeatabilityFormula = RepeatabilityFormula.AVERAGE Then
                            stdDeviationAverage = rp.AbsoluteStandardDeviationOfAverage
                        ElseIf instruFunc.RepeatabilityFormula = RepeatabilityFormula.RESULTS Then
                            stdDeviationAverage = rp.AbsoluteStandardDeviation
                        Else
                            stdDeviationAverage = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                        End If

                        ' And binds tighter than Or in Visual Basic, so this means (input has
                        ' neither ID) Or (output has neither ID). Example: the input has a
                        ' calibrator ID but no module ID, and the output has neither, so the
                        ' result is NaN. If each side has at least one ID, the value is computed.
                        If rp.InputVar.CalibratorID Is Nothing And rp.InputVar.ModuleID Is Nothing Or rp.OutputVar.CalibratorID Is Nothing And rp.OutputVar.ModuleID Is Nothing Then
                            rp.ExpandedUncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                        Else
                            ' ExpandedUncertainty combines both readings, both result
                            ' uncertainties and the chosen spread. Its raw reading is passed
                            ' through rp.Error with the display error type and wrapped using the
                            ' event's rounding mode.
                            rp.ExpandedUncertainty = New Value(rp.Error(instruFunc.ErrCalculation.DisplayErrorType, instruFunc.ErrCalculation.ExpandedUncertainty(rp.InputVar, rp.OutputVar, calnResult.InputUncertainty, calnResult.OutputUncertainty, stdDeviationAverage).RawReading), calnResult.GetEventResult.RoundAwayFromZero)
                        End If
                    Catch
                        ' If any step in the uncertainty block throws, including the rebuilds, the
                        ' expanded uncertainty ends up as NaN and is written as null below.
                        rp.ExpandedUncertainty = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
                    End Try

                    '+++ MODULE UNCERTAINTIES +++

                    If rp.InputVar.ModuleUncertainty Is Nothing OrElse rp.InputVar.ModuleUncertainty.Count = 0 OrElse rp.InputVar.ModuleUncertainty.Item(0).IsIllegalValue OrElse rp.InputVar.ModuleUncertainty.Item(0).RawReading = 0.0 Then
                        ' This null is written for an input module list that is missing or empty,
                        ' or whose first entry is illegal or exactly 0. Only the first entry is
                        ' tested.
                        .Parameters.Item("IMODULEUNCERTAINTY").Value = DBNull.Value
                    Else
                        ' Passing Nothing for the result uncertainty makes this column the
                        ' combination of the input's module entries alone. The value is computed
                        ' twice, and the second time its Value object is assigned.
                        If instruFunc.ErrCalculation.Uncertainty(True, rp.InputVar.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.InputVar.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero).IsIllegalValue Then
                            .Parameters.Item("IMODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            .Parameters.Item("IMODULEUNCERTAINTY").Value = instruFunc.ErrCalculation.Uncertainty(True, rp.InputVar.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.InputVar.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero)
                        End If


                    End If

                    ' The output module uncertainty uses the same null rule, applied to
                    ' rp.OutputVar's list.
                    If rp.OutputVar.ModuleUncertainty Is Nothing OrElse rp.OutputVar.ModuleUncertainty.Count = 0 OrElse rp.OutputVar.ModuleUncertainty.Item(0).IsIllegalValue OrElse rp.OutputVar.ModuleUncertainty.Item(0).RawReading = 0.0 Then
                        .Parameters.Item("OMODULEUNCERTAINTY").Value = DBNull.Value
                    Else
                        If instruFunc.ErrCalculation.Uncertainty(True, rp.OutputVar.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.InputVar.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero).IsIllegalValue Then
                            .Parameters.Item("OMODULEUNCERTAINTY").Value = DBNull.Value
                        Else
                            ' As for the input, the Value object returned by Uncertainty is
                            ' assigned, not its RawReading.
                            .Parameters.Item("OMODULEUNCERTAINTY").Value = instruFunc.ErrCalculation.Uncertainty(True, rp.OutputVar.ModuleUncertainty, New Value(Double.NaN, Value.UseAwayFromZeroRounding), Nothing, rp.InputVar.ReadingStatus, calnResult.GetEventResult.RoundAwayFromZero)
                        End If
                    End If
                    ' Written as the raw reading of the expanded uncertainty, or as null when the
                    ' value is illegal, including the NaN cases above.
                    If rp.ExpandedUncertainty.IsIllegalValue Then
                        .Parameters.Item("EXPANDEDUNCERTAINTY").Value = DBNull.Value
                    Else
                        .Parameters.Item("EXPANDEDUNCERTAINTY").Value = rp.ExpandedUncertainty.RawReading
                    End If

                    ' The standard deviations have no Try around them, so an exception from one of
                    ' these properties ends the method before this row is executed.
                    If rp.AbsoluteStandardDeviation.IsIllegalValue Then
                        .Parameters.Item("ABSOLUTESTDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTESTDDEVIATIONRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.AbsoluteStandardDeviation.UndefinedResolution Then
                            .Parameters.Item("ABSOLUTESTDDEVIATION").Value = rp.AbsoluteStandardDeviation.RawReading
                            .Parameters.Item("ABSOLUTESTDDEVIATIONRESOL").Value = rp.AbsoluteStandardDeviation.Resolution
                        Else
                            .Parameters.Item("ABSOLUTESTDDEVIATION").Value = rp.AbsoluteStandardDeviation
                            .Parameters.Item("ABSOLUTESTDDEVIATIONRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("ABSOLUTESTDDEVIATION").Value = rp.AbsoluteStandardDeviation
                    End If

                    ' The relative standard deviation follows the same null, raw-plus-resolution
                    ' or object pattern.
                    If rp.StandardDeviation.IsIllegalValue Then
                        .Parameters.Item("STDDEVIATION").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("STDDEVIATIONRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.StandardDeviation.UndefinedResolution Then
                            .Parameters.Item("STDDEVIATION").Value = rp.StandardDeviation.RawReading
                            .Parameters.Item("STDDEVIATIONRESOL").Value = rp.StandardDeviation.Resolution
                        Else
                            .Parameters.Item("STDDEVIATION").Value = rp.StandardDeviation
                            .Parameters.Item("STDDEVIATIONRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("STDDEVIATION").Value = rp.StandardDeviation
                    End If

                    If rp.AbsoluteStandardDeviationOfAverage.IsIllegalValue Then
                        .Parameters.Item("ABSOLUTESTDDEVIATIONOFAVERAGE").Value = DBNull.Value
                        If Not bOld Then .Parameters.Item("ABSOLUTESTDDEVOFAVGRESOL").Value = DBNull.Value
                    ElseIf Not bOld Then
                        If Not rp.AbsoluteStandardDeviationOfAverage.UndefinedResolution Then
                            .Parameters.Item("ABSOLUTESTDDEVIATIONOFAVERAGE").Value = rp.AbsoluteStandardDeviationOfAverage.RawReading
                            .Parameters.Item("ABSOLUTESTDDEVOFAVGRESOL").Value = rp.AbsoluteStandardDeviationOfAverage.Resolution
                        Else
                            .Parameters.Item("ABSOLUTESTDDEVIATIONOFAVERAGE").Value = rp.AbsoluteStandardDeviationOfAverage
                            .Parameters.Item("ABSOLUTESTDDEVOFAVGRESOL").Value = DBNull.Value
                        End If
                    Else
                        .Parameters.Item("ABSOLUTESTDDEVIATIONOFAVERAGE").Value = rp.AbsoluteStandardDeviationOfAverage
                    End If
                End With
                ' Executes the transmitter row for this point. Like the switch insert, it is not
                ' wrapped in a Try, so a database error ends the loop.
                cmd.ExecuteNonQuery()
            Next 'rp
        End If
    End Sub

#End Region 'insert average points

#End Region 'insert calibration results

End Class
