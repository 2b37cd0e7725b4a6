' Recomputes the uncertainties of one repeat result after the user edits the form, taking one of
' three paths: switch, scale, or otherwise transmitter. It first compares the temperatures stored
' in RepeatResult with the form's text boxes. Only when one differs does it rebuild each point's
' module uncertainties through GetMeasModule and GetUncertaintyValue; otherwise the module
' uncertainties already stored on the points are reused. Input and output uncertainties from
' visible text boxes are written into RepeatResult before any point is recalculated, and each
' point's combined and expanded uncertainties then come from ErrCalculation, normalized to NaN or
' a fixed-decimal value. The updated result is finally passed to the SetDataToGrid and
' UpdateResults delegates.
#Region " Imports "

Imports ValtaRa
Imports ValtaRa.Constants
Imports BrideLia.WindowsAuthenticationLib
Imports RenmeNia.DtBase
Imports RenmeNia.DtComboBox
Imports RenmeNia.DtTextBox
Imports FenlaTec
Imports QualeRia.InstruFunction

#End Region

Namespace DataForm

  Partial Public Class ResultProperties
    Inherits RenmeNia.DtViewBase

#Region " Members: Uncertainties Recalculation "

#Region " Public Interface "

#Region " Sub:  RecalculateUncertainties() "

    ''' <summary>
    ''' Works on RepeatResult, the Input and Output descriptors and the form's text boxes.
    ''' AverageResults supplies only the temperature unit for non-scale instruments and the standard
    ''' deviations matched by CalnPhase. The Or in the test is not short-circuit, but neither
    ''' operand dereferences AverageResults. A scale passes the test even when AverageResults is
    ''' Nothing, and only the switch and transmitter paths read AverageResults, which the test
    ''' guarantees is set for them. When the test fails nothing is changed and neither delegate is
    ''' invoked.
    ''' </summary>
    Friend Sub RecalculateUncertainties(ByVal AverageResults As ValtaRa.CalnRepeatResultList)

      'Recalculate and update the result if repeat result or average result exists
      If Not AverageResults Is Nothing Or InstruFunction.IsScale Then

        ' TempChanged gates every module-uncertainty lookup below. While it stays False, each
        ' point keeps the ModuleUncertainty it already holds and only the final combination steps
        ' run.
        Dim TempChanged As Boolean = False
        ' Each temperature stays Nothing unless the temperatures changed and its own text box is
        ' non-blank. A Nothing here is handed straight to GetUncertaintyValue as the temperature
        ' argument.
        Dim InCalTemp As QuantityValue = Nothing
        Dim OutCalTemp As QuantityValue = Nothing
        Dim RJTemp As QuantityValue = Nothing

        'Check if temperature is changed.
        If getValue(RepeatResult.InCalibratorTemp) <> getValue(txtInCalTemp.Text) OrElse _
           getValue(RepeatResult.OutCalibratorTemp) <> getValue(txtOutCalTemp.Text) OrElse _
           getValue(RepeatResult.RJTemp) <> getValue(txtRJTemp.Text) _
        Then
          ' Reached when any one of the three stored temperatures differs from its text box after
          ' both sides go through getValue. Editing only the RJ temperature, say from 23 to 25,
          ' therefore still rebuilds every non-blank temperature below.
          TempChanged = True
          ' All three temperatures share this single unit, so the three text boxes are read in the
          ' same unit.
          Dim UnitToUse As MeasUnit = Nothing
          If InstruFunction.IsScale Then
            'We've to get the unit of temperature from the cboTempUnit, not from CalnResult.

            If Not TypeOf cboTempUnit.SelectedItem Is RenmeNia.DtComboBox.NothingItem AndAlso CType(cboTempUnit.SelectedItem, ValleRo.RenleRo.ListObj).Code <> 0 Then
              ' Only the five listed codes are recognised. DEG_C, DEG_F and K map to ready units
              ' from ValtaRa.Unit, while DEG_RA and DEG_RE are constructed here from numeric
              ' constants.
              Select Case CType(cboTempUnit.SelectedItem, ValleRo.RenleRo.ListObj).Code

                Case CInt(ValtaRa.Constants.Units.DEG_C)
                  UnitToUse = New MeasUnit(ValtaRa.Unit.C)
                Case CInt(ValtaRa.Constants.Units.DEG_F)
                  UnitToUse = New MeasUnit(ValtaRa.Unit.F)
                Case CInt(ValtaRa.Constants.Units.K)
                  UnitToUse = New MeasUnit(ValtaRa.Unit.K)
                Case CInt(ValtaRa.Constants.Units.DEG_RA)
                  ' Built from the pair 1.8 and 491.67, tied to DEG_C as the related unit, with
                  ' the combo item's text as its symbol; compare the DEG_C construction further
                  ' down, which passes a real symbol in the same position.
                  UnitToUse = New MeasUnit(ValtaRa.Constants.Quantities.TEMPERATURE, _
                                           ValtaRa.Constants.Units.DEG_RA, _
                                           cboTempUnit.SelectedItem.ToString, _
                                           1.8, 491.67, ValtaRa.Constants.Units.DEG_C)
                Case CInt(ValtaRa.Constants.Units.DEG_RE)
                  ' Same construction as the branch above, with 0.8 and 0 as its numeric pair and
                  ' the combo text as symbol.
                  UnitToUse = New MeasUnit(ValtaRa.Constants.Quantities.TEMPERATURE, _
                                           ValtaRa.Constants.Units.DEG_RE, _
                                           cboTempUnit.SelectedItem.ToString, _
                                           0.8, 0, ValtaRa.Constants.Units.DEG_C)
                Case Else
                  ' An unlisted code trips the assertion and still falls back to C, so UnitToUse
                  ' is never left Nothing in this branch.
                  Assert(False, cnAssertSwitchDefault)
                  UnitToUse = New MeasUnit(ValtaRa.Unit.C)
              End Select
            Else
              ' No selection (the NothingItem placeholder) or a selected code of 0 also falls back
              ' to C.
              UnitToUse = New MeasUnit(ValtaRa.Unit.C)
            End If

          Else
            ' For switches and transmitters the unit comes from the first calibration in
            ' AverageResults. The calibrator temperature's unit is used when its code is non-zero,
            ' else the RJ temperature's unit, else a DEG_C unit built with the pair 1 and 0 and
            ' the C symbol.
            If AverageResults.FirstCaln.InCalibratorTemp.UnitCode <> 0 Then
              UnitToUse = New MeasUnit(AverageResults.FirstCaln.InCalibratorTemp.Unit)
            ElseIf AverageResults.FirstCaln.RJTemp.UnitCode <> 0 Then
              UnitToUse = New MeasUnit(AverageResults.FirstCaln.RJTemp.Unit)
            Else
              UnitToUse = New MeasUnit(ValtaRa.Constants.Quantities.TEMPERATURE, _
                                       ValtaRa.Constants.Units.DEG_C, _
                                       ValtaRa.Unit.C.Symbol, _
                                       1, 0, ValtaRa.Constants.Units.DEG_C)
            End If

          End If


          'It is possible that user deletes the value or the current user is a technical user.
          If txtInCalTemp.Text.Trim.Length > 0 Then
            ' Each non-blank field is parsed into a Value with the form's rounding mode and tagged
            ' with UnitToUse; a blank one leaves its temperature Nothing.
            InCalTemp = New QuantityValue(UnitToUse, New Value(txtInCalTemp.Text, Me.IsRoundAwayFromZero))
          End If
          If txtOutCalTemp.Text.Trim.Length > 0 Then
            OutCalTemp = New QuantityValue(UnitToUse, New Value(txtOutCalTemp.Text, Me.IsRoundAwayFromZero))
          End If
          If txtRJTemp.Text.Trim.Length > 0 Then
            RJTemp = New QuantityValue(UnitToUse, New Value(txtRJTemp.Text, Me.IsRoundAwayFromZero))
          End If
        End If

        ' Only visible uncertainty boxes are copied into RepeatResult, and this happens before any
        ' point is recalculated, because the ErrCalculation calls below read
        ' RepeatResult.InputUncertainty and OutputUncertainty. Hidden boxes leave the stored value
        ' untouched, while a visible but blank box is still parsed and written.
        If txtInputUncert1.Visible Then
          RepeatResult.InputUncertainty.Uncertainty1 = New Value(txtInputUncert1.Text, Me.IsRoundAwayFromZero)
        End If
        If txtInputUncert2.Visible Then
          RepeatResult.InputUncertainty.Uncertainty2 = New Value(txtInputUncert2.Text, Me.IsRoundAwayFromZero)
        End If
        If txtInputUncert3.Visible Then
          RepeatResult.InputUncertainty.Uncertainty3 = New Value(txtInputUncert3.Text, Me.IsRoundAwayFromZero)
        End If
        If txtInputUncert4.Visible Then
          RepeatResult.InputUncertainty.Uncertainty4 = New Value(txtInputUncert4.Text, Me.IsRoundAwayFromZero)
        End If
        If txtOutputUncert1.Visible Then
          RepeatResult.OutputUncertainty.Uncertainty1 = New Value(txtOutputUncert1.Text, Me.IsRoundAwayFromZero)
        End If
        If txtOutputUncert2.Visible Then
          RepeatResult.OutputUncertainty.Uncertainty2 = New Value(txtOutputUncert2.Text, Me.IsRoundAwayFromZero)
        End If
        If txtOutputUncert3.Visible Then
          RepeatResult.OutputUncertainty.Uncertainty3 = New Value(txtOutputUncert3.Text, Me.IsRoundAwayFromZero)
        End If
        If txtOutputUncert4.Visible Then
          RepeatResult.OutputUncertainty.Uncertainty4 = New Value(txtOutputUncert4.Text, Me.IsRoundAwayFromZero)
        End If

        ' Exactly one of three branches runs. Each branch casts every entry of
        ' RepeatResult.ResultPoints to its own point type in For Each, so the list has to hold
        ' only that type or the cast throws.
        If InstruFunction.IsSwitch Then

          'For switch trips, we've the expanded uncertainties on both throttle and release, that come from the average result.
          Dim AbsoluteSetStandardDeviation As Value = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
          Dim AbsoluteResetStandardDeviation As Value = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

          ' AvgIdx picks the average result whose CalnPhase equals the repeat result's. Entry 0 is
          ' checked first, then entry 1; only these two entries are considered, and -1 means no
          ' match, which leaves the deviation NaN.
          Dim AvgIdx As Integer = -1

          If AverageResults.Count > 0 Then
            If RepeatResult.CalnPhase = AverageResults(0).CalnPhase Then
              AvgIdx = 0
            ElseIf AverageResults.Count > 1 Then
              If RepeatResult.CalnPhase = AverageResults(1).CalnPhase Then
                AvgIdx = 1
              End If
            End If
          End If

          ' The set deviation is read from the first result point of the matched average, cast to
          ' ResultPointSwitch; every switch point of this repeat shares that single value.
          If AvgIdx = 0 Or AvgIdx = 1 Then
            AbsoluteSetStandardDeviation = CType(AverageResults.Item(AvgIdx).ResultPoints.FirstPoint, ResultPointSwitch).AbsoluteSetStandardDeviation
          Else
            AbsoluteSetStandardDeviation = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
          End If

          ' The phase match is repeated for the reset deviation and yields the same index, because
          ' nothing in between changes RepeatResult.CalnPhase or AverageResults.
          AvgIdx = -1

          If AverageResults.Count > 0 Then
            If RepeatResult.CalnPhase = AverageResults(0).CalnPhase Then
              AvgIdx = 0
            ElseIf AverageResults.Count > 1 Then
              If RepeatResult.CalnPhase = AverageResults(1).CalnPhase Then
                AvgIdx = 1
              End If
            End If
          End If

          ' The reset deviation also comes from the first point of the matched average.
          If AvgIdx = 0 Or AvgIdx = 1 Then
            AbsoluteResetStandardDeviation = CType(AverageResults.Item(AvgIdx).ResultPoints.FirstPoint, ResultPointSwitch).AbsoluteResetStandardDeviation
          Else
            AbsoluteResetStandardDeviation = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
          End If

          'For switch trips, we've to add expanded uncertainties from the average to single item result.
          For Each CurrentResultPoint As ResultPointSwitch In RepeatResult.ResultPoints

            ' Collects freshly computed module uncertainties for the set point only; the reset
            ' point gets its own new list further down.
            Dim AdditionalUncertaintiesOfThisResult As New List(Of ValtaRa.Value)

            ' Module lookups run only after a temperature change, and only when the set point
            ' carries both a CalibratorID and a ModuleID collection; otherwise the set point keeps
            ' its stored module uncertainties.
            If TempChanged Then
              If Not CurrentResultPoint.SetPoint.CalibratorID Is Nothing AndAlso _
                 Not CurrentResultPoint.SetPoint.ModuleID Is Nothing _
              Then

                ' For each module ID the calibrator IDs are tried in order until GetMeasModule
                ' returns a module. Exit For leaves only the calibrator loop, so at most one
                ' uncertainty per module ID is gathered. With module IDs M1, M2 and calibrators
                ' C1, C2, where M1 is found under C2 and M2 under C1, two entries result: M1's,
                ' then M2's.
                For Each measModuleID As ModuleID In CurrentResultPoint.SetPoint.ModuleID
                  For Each calibratorID As CalibratorID In CurrentResultPoint.SetPoint.CalibratorID
                    Dim measModule As MeasModule = Nothing

                    ' A Nothing result moves on to the next calibrator ID for the same module ID.
                    measModule = GetMeasModule(calibratorID, measModuleID)

                    If Not measModule Is Nothing Then
                      ' A module whose model has ExcludeUncertainty set is left out only when the
                      ' point uses more than one module; a lone module is kept even if flagged.
                      ' Both operands of And are evaluated.
                      Dim currentvalueExcludedToCalculateAvgUncert As Boolean = _
                          CurrentResultPoint.SetPoint.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty

                      ' The set point's value is wrapped in the Input unit and evaluated with the
                      ' current calibrator and RJ temperatures, using the current time for both
                      ' date arguments. The result is converted back to the Input unit before its
                      ' Value is taken.
                      Dim currentuncertainty As Value = measModule.GetUncertaintyValue(Input, _
                                                                                       New QuantityValue(Input.Unit, _
                                                                                         CurrentResultPoint.SetPoint.Value), _
                                                                                       InCalTemp, RJTemp, _
                                                                                       Date.Now, Date.Now). _
                                                        GetNewUnit(Input.Unit).Value

                      'If an uncertainty of a module can NOT be determined
                      'based on current result, then the module is probably
                      'used only for setting at calibration. In such a case
                      'we can not determine its uncertainty at this point.
                      If currentuncertainty.IsIllegalValue AndAlso Not Input.DataIOMethod = IOMethods.WsBridge Then
                        ' Inputs read over WsBridge skip this retry, so their illegal value stands
                        ' and the module adds nothing to the list.
                        Dim DataIOMethodTemp As IOMethods
                        DataIOMethodTemp = Input.DataIOMethod
                        ' We set the DataIOmethod to none of the options that are checked in the GetUncertaintyValue method. 
                        ' By this we will always get the uncertainty even for setting modules, however, if the caller 
                        ' disables this case, this function will not add any uncertainty to it. 
                        Input.DataIOMethod = CType(-1, IOMethods)
                        currentuncertainty = measModule.GetUncertaintyValue(Input, _
                                                                                         New QuantityValue(Input.Unit, _
                                                                                           CurrentResultPoint.SetPoint.Value), _
                                                                                         InCalTemp, RJTemp, _
                                                                                         Date.Now, Date.Now). _
                                                          GetNewUnit(Input.Unit).Value
                        ' Restoring the saved method matters because Input is a member shared by
                        ' every later lookup in this method, including the reset pass and the
                        ' remaining points.
                        Input.DataIOMethod = DataIOMethodTemp
                      End If

                      ' An uncertainty that is still illegal after the retry, or that the
                      ' exclusion flag removes, is dropped. The module still counts as found, so
                      ' the calibrator loop ends either way.
                      If Not currentuncertainty.IsIllegalValue AndAlso _
                          Not currentvalueExcludedToCalculateAvgUncert _
                      Then
                        AdditionalUncertaintiesOfThisResult.Add(currentuncertainty)
                      End If

                      Exit For
                    End If
                  Next
                Next
              End If


              'The CurrentResultPoint has not the module uncertainty, when SetModuleUncertainty
              'Returns Nothing (areAllModulesVisible, aretheyConnected(CheckReadings), etc are False)
              'But AdditionlaResults may get value from CheckReadings using GetUncertaintyValue Function.
              If AdditionalUncertaintiesOfThisResult IsNot Nothing AndAlso _
                  AdditionalUncertaintiesOfThisResult.Count > 0 Then

                ' We SHOULD OVERRIDE the PREVIOUS VALUE. But it is override in SingleResult
                ' but NOT in AverageResult
                ' if the modules are NON-CONNECTED SO FAR the values were calculated
                ' by GetUncertaintyValue based on Last Reading are saved.
                CurrentResultPoint.SetPoint.ModuleUncertainty = _
                  AdditionalUncertaintiesOfThisResult
              End If
            End If


            ' Combines the set point's module uncertainties with the repeat-level input
            ' uncertainty. NaN fills the resolution argument; only the transmitter output side
            ' passes a real resolution there. When TempChanged is False, the module uncertainties
            ' are the ones already stored on the set point.
            CurrentResultPoint.SetPoint.Uncertainty = _
              ErrCalculation.Uncertainty(True, _
                           CurrentResultPoint.SetPoint.ModuleUncertainty, _
                           New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                           RepeatResult.InputUncertainty, _
                           CurrentResultPoint.SetPoint.ReadingStatus, _
                           Me.IsRoundAwayFromZero)

            ' This normalization follows every calculation in this method: an illegal result or a
            ' raw reading of exactly 0 becomes NaN, so a zero uncertainty is never stored as a
            ' number.
            If CurrentResultPoint.SetPoint.Uncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.SetPoint.Uncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.SetPoint.Uncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              ' Otherwise the raw reading is formatted to at most seven decimals and parsed back.
              ' For example, 0.012345678 becomes 0.0123457 and 0.5 stays 0.5, so the stored value
              ' carries that text's precision and the form's rounding mode.
              CurrentResultPoint.SetPoint.Uncertainty = _
                New Value(CurrentResultPoint.SetPoint.Uncertainty. _
                            RawReading.ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If

            ' The reset point repeats the set-point steps with its own module IDs, calibrator IDs
            ' and value. Like the set point, it evaluates modules against Input with InCalTemp and
            ' RJTemp.
            AdditionalUncertaintiesOfThisResult = New List(Of Value)
            ' Skipped when temperatures are unchanged, leaving the fresh list empty so the stored
            ' reset module uncertainties are kept.
            If TempChanged Then
              If Not CurrentResultPoint.ResetPoint.CalibratorID Is Nothing AndAlso _
             Not CurrentResultPoint.ResetPoint.ModuleID Is Nothing _
             Then
                For Each measModuleID As ModuleID In CurrentResultPoint.ResetPoint.ModuleID
                  For Each calibratorID As CalibratorID In CurrentResultPoint.ResetPoint.CalibratorID
                    Dim measModule As MeasModule = Nothing
                    measModule = GetMeasModule(calibratorID, measModuleID)
                    If Not measModule Is Nothing Then
                      Dim currentvalueExcludedToCalculateAvgUncert As Boolean = _
                          CurrentResultPoint.ResetPoint.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty

                      Dim currentuncertainty As Value = measModule.GetUncertaintyValue(Input, _
                                                                                       New QuantityValue(Input.Unit, _
                                                                                         CurrentResultPoint.ResetPoint.Value), _
                                                                                       InCalTemp, RJTemp, _
                                                                                       Date.Now, Date.Now). _
                                                        GetNewUnit(Input.Unit).Value

                      'If an uncertainty of a module can NOT be determined
                      'based on current result, then the module is probably
                      'used only for setting at calibration. In such a case
                      'we can not determine its uncertainty at this point.
                      If currentuncertainty.IsIllegalValue AndAlso Not Input.DataIOMethod = IOMethods.WsBridge Then
                        Dim DataIOMethodTemp As IOMethods
                        DataIOMethodTemp = Input.DataIOMethod
                        ' We set the DataIOmethod to none of the options that are checked in the GetUncertaintyValue method. 
                        ' By this we will always get the uncertainty even for setting modules, however, if the caller 
                        ' disables this case, this function will not add any uncertainty to it. 
                        Input.DataIOMethod = CType(-1, IOMethods)
                        currentuncertainty = measModule.GetUncertaintyValue(Input, _
                                                                                         New QuantityValue(Input.Unit, _
                                                                                           CurrentResultPoint.ResetPoint.Value), _
                                                                                         InCalTemp, RJTemp, _
                                                                                         Date.Now, Date.Now). _
                                                          GetNewUnit(Input.Unit).Value
                        Input.DataIOMethod = DataIOMethodTemp
                      End If

                      If Not currentuncertainty.IsIllegalValue AndAlso _
                          Not currentvalueExcludedToCalculateAvgUncert _
                      Then
                        AdditionalUncertaintiesOfThisResult.Add(currentuncertainty)
                      End If

                      Exit For
                    End If
                  Next
                Next
              End If

              If AdditionalUncertaintiesOfThisResult IsNot Nothing AndAlso AdditionalUncertaintiesOfThisResult.Count > 0 Then
                ' We SHOULD OVERRIDE the PREVIOUS VALUE. But it is override in SingleResult
                ' but NOT in AverageResult
                ' if the modules are NON-CONNECTED SO FAR the values were calculated
                ' by GetUncertaintyValue based on Last Reading are saved.
                CurrentResultPoint.ResetPoint.ModuleUncertainty = _
                  AdditionalUncertaintiesOfThisResult
              End If
            End If

            ' The reset uncertainty is combined with RepeatResult.OutputUncertainty, while the set
            ' uncertainty above used InputUncertainty.
            CurrentResultPoint.ResetPoint.Uncertainty = _
              ErrCalculation.Uncertainty(True, _
                           CurrentResultPoint.ResetPoint.ModuleUncertainty, _
                           New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                           RepeatResult.OutputUncertainty, _
                           CurrentResultPoint.ResetPoint.ReadingStatus, _
                           Me.IsRoundAwayFromZero)

            If CurrentResultPoint.ResetPoint.Uncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.ResetPoint.Uncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.ResetPoint.Uncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              CurrentResultPoint.ResetPoint.Uncertainty = _
                New Value(CurrentResultPoint.ResetPoint.Uncertainty. _
                            RawReading.ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If

            ' Built from the set point, the input uncertainty and the set deviation from the
            ' matched average. The raw result goes through the point's Error with True and
            ' ErrCalculation.DisplayErrorType before being wrapped as a Value and normalized.
            CurrentResultPoint.SetExpandedUncertainty = _
             New Value(CurrentResultPoint.Error(True, _
                                                ErrCalculation.DisplayErrorType, _
                                                ErrCalculation.SwitchExpandedUncertainty(True, _
                                                                                         CurrentResultPoint.SetPoint, _
                                                                                         RepeatResult.InputUncertainty, _
                                                                                         AbsoluteSetStandardDeviation). _
                                                RawReading), Me.IsRoundAwayFromZero)
            If CurrentResultPoint.SetExpandedUncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.SetExpandedUncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.SetExpandedUncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              CurrentResultPoint.SetExpandedUncertainty = _
                New Value(CurrentResultPoint.SetExpandedUncertainty. _
                            RawReading.ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If

            ' Same as the set case but with the reset point, the output uncertainty and the reset
            ' deviation, and with False as the first argument to Error.
            CurrentResultPoint.ResetExpandedUncertainty = _
              New Value(CurrentResultPoint.Error(False, _
                                                  ErrCalculation.DisplayErrorType, _
                                                  ErrCalculation.SwitchExpandedUncertainty(True, _
                                                                                           CurrentResultPoint.ResetPoint, _
                                                                                           RepeatResult.OutputUncertainty, _
                                                                                           AbsoluteResetStandardDeviation). _
                                RawReading), Me.IsRoundAwayFromZero)

            If CurrentResultPoint.ResetExpandedUncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.ResetExpandedUncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.ResetExpandedUncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              CurrentResultPoint.ResetExpandedUncertainty = _
               New Value(CurrentResultPoint.ResetExpandedUncertainty. _
                           RawReading.ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If
          Next

        ElseIf InstruFunction.IsScale Then

          ' On the scale path only InputVar is looked up against measurement modules; OutputVar
          ' gets its uncertainty from ScaleDisplayUncertainty alone.
          For Each CurrentResultPoint As ResultPointScale In RepeatResult.ResultPoints
            ' This ArrayList is passed to ScaleLoadUncertainty twice: once to derive the module
            ' uncertainty and again for the full input uncertainty.
            Dim uncertaintiesOfThreePointInput As New ArrayList

            ' Skipped when temperatures are unchanged, which leaves the list empty so the stored
            ' module uncertainty is used below.
            If TempChanged Then
              If Not CurrentResultPoint.InputVar.CalibratorID Is Nothing AndAlso _
             Not CurrentResultPoint.InputVar.ModuleID Is Nothing Then
                For Each measModuleID As ModuleID In CurrentResultPoint.InputVar.ModuleID
                  For Each calibratorID As CalibratorID In CurrentResultPoint.InputVar.CalibratorID
                    Dim measModule As MeasModule = Nothing
                    measModule = GetMeasModule(calibratorID, measModuleID)
                    If Not measModule Is Nothing Then
                      ' Here no exclusion flag, WsBridge retry or illegal-value check applies:
                      ' whatever GetUncertaintyValue returns is added, and the RJ temperature is
                      ' passed as Nothing.
                      uncertaintiesOfThreePointInput.Add( _
                        measModule.GetUncertaintyValue(Input, _
                                                       New QuantityValue(Input.Unit, _
                                                         CurrentResultPoint.InputVar.Value), _
                                                       InCalTemp, Nothing, _
                                                       Date.Now, Date.Now). _
                                       GetNewUnit(Input.Unit).Value)
                      Exit For
                    End If
                  Next
                Next
              End If
            End If

            ' With fresh values, InputVar.ModuleUncertainty is recomputed through
            ' ScaleLoadUncertainty with 0 as substitution uncertainty and no repeat-level input
            ' uncertainty, so it holds only the module part.
            If uncertaintiesOfThreePointInput IsNot Nothing AndAlso uncertaintiesOfThreePointInput.Count > 0 Then
              ' We SHOULD OVERRIDE the PREVIOUS VALUE. But it is override in SingleResult
              ' but NOT in AverageResult
              ' if the modules are NON-CONNECTED SO FAR the values were calculated
              ' by GetUncertaintyValue based on Last Reading are saved.
              CType(CurrentResultPoint, ResultPointScale).InputVar.ModuleUncertainty = _
                ErrCalculation.ScaleLoadUncertainty( _
                  CalnProcedure, CurrentResultPoint, uncertaintiesOfThreePointInput, _
                  0, Nothing, Me.IsRoundAwayFromZero)

            Else
              ' Without fresh values, the stored module uncertainty becomes the list's only entry,
              ' so the next call still receives a module part.
              uncertaintiesOfThreePointInput.Add( _
              CurrentResultPoint.InputVar.ModuleUncertainty)
            End If

            ' Full input uncertainty: the module part plus the point's substitution uncertainty
            ' and the repeat's input uncertainty, all combined by ScaleLoadUncertainty.
            CurrentResultPoint.InputVar.Uncertainty = _
              ErrCalculation.ScaleLoadUncertainty( _
                CalnProcedure, CurrentResultPoint, uncertaintiesOfThreePointInput, _
                CurrentResultPoint.SubstitutionLoadUncertainty.RawReading, _
                RepeatResult.InputUncertainty, Me.IsRoundAwayFromZero)

            ' ScaleLoadUncertainty must not return Nothing here, because the checks below read
            ' members of the result directly.
            Assert(Not IsNothing(CurrentResultPoint.InputVar.Uncertainty), cnAssertUnexpectedCondition)

            If CurrentResultPoint.InputVar.Uncertainty.IsIllegalValue OrElse _
                CurrentResultPoint.InputVar.Uncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.InputVar.Uncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else

              CurrentResultPoint.InputVar.Uncertainty = _
                New Value(CurrentResultPoint.InputVar.Uncertainty.RawReading. _
                  ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If

            ' The output side depends only on the procedure, the point and the repeat-level output
            ' uncertainty, so it is recalculated whether or not temperatures changed.
            CurrentResultPoint.OutputVar.Uncertainty = _
              ErrCalculation.ScaleDisplayUncertainty( _
                CalnProcedure, CurrentResultPoint, RepeatResult.OutputUncertainty, Me.IsRoundAwayFromZero)

            If CurrentResultPoint.OutputVar.Uncertainty.IsIllegalValue OrElse _
                CurrentResultPoint.OutputVar.Uncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.OutputVar.Uncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else

              CurrentResultPoint.OutputVar.Uncertainty = _
                New Value(CurrentResultPoint.OutputVar.Uncertainty.RawReading. _
                  ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If

            ' Uses the input and output uncertainties that were just normalized, so both must be
            ' set first. The result is converted to Double and passed to Error with the display
            ' error type.
            CurrentResultPoint.ExpandedUncertainty = _
             New Value(CurrentResultPoint.Error(ErrCalculation.DisplayErrorType, _
                                                CDbl(ErrCalculation.ScaleExpandedUncertainty(CurrentResultPoint.InputVar, CurrentResultPoint.OutputVar))), _
                                                Me.IsRoundAwayFromZero)
            If CurrentResultPoint.ExpandedUncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.ExpandedUncertainty.RawReading = 0D _
            Then
              CurrentResultPoint.ExpandedUncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              CurrentResultPoint.ExpandedUncertainty = _
                New Value(CurrentResultPoint.ExpandedUncertainty. _
                RawReading.ToString("0.#######"), Me.IsRoundAwayFromZero)
            End If

          Next

        Else

          ' Transmitter path: the input and output sides each gather module uncertainties and are
          ' then combined and normalized to five decimals rather than seven. The matched average's
          ' nearest point supplies the deviation for the expanded uncertainty.
          For Each CurrentResultPoint As ResultPointXmtr In RepeatResult.ResultPoints

            ' This list collects the input side's module uncertainties and is later replaced by a
            ' fresh list for the output side.
            Dim uncertaintiesOfThreePointInput As New List(Of Value)

            If TempChanged Then
              If Not CurrentResultPoint.InputVar.CalibratorID Is Nothing AndAlso _
                 Not CurrentResultPoint.InputVar.ModuleID Is Nothing _
              Then

                For Each measModuleID As ModuleID In CurrentResultPoint.InputVar.ModuleID
                  For Each calibratorID As CalibratorID In CurrentResultPoint.InputVar.CalibratorID
                    Dim measModule As MeasModule = Nothing

                    measModule = GetMeasModule(calibratorID, measModuleID)

                    If Not measModule Is Nothing Then
                      Dim currentvalueExcludedToCalculateAvgUncert As Boolean = _
                          CurrentResultPoint.InputVar.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty

                      Dim currentuncertainty As Value = measModule.GetUncertaintyValue(Input, _
                                                                                       New QuantityValue(Input.Unit, _
                                                                                       CurrentResultPoint.InputVar.Value), _
                                                                                       InCalTemp, RJTemp, _
                                                                                       Date.Now, Date.Now). _
                                                        GetNewUnit(Input.Unit).Value

                      'If an uncertainty of a module can NOT be determined
                      'based on current result, then the module is probably
                      'used only for setting at calibration. In such a case
                      'we can not determine its uncertainty at this point.
                      If currentuncertainty.IsIllegalValue AndAlso Not Input.DataIOMethod = IOMethods.WsBridge Then
                        Dim DataIOMethodTemp As IOMethods
                        DataIOMethodTemp = Input.DataIOMethod
                        ' We set the DataIOmethod to none of the options that are checked in the GetUncertaintyValue method. 
                        ' By this we will always get the uncertainty even for setting modules, however, if the caller 
                        ' disables this case, this function will not add any uncertainty to it. 
                        Input.DataIOMethod = CType(-1, IOMethods)
                        currentuncertainty = measModule.GetUncertaintyValue(Input, _
                                                                                         New QuantityValue(Input.Unit, _
                                                                                           CurrentResultPoint.InputVar.Value), _
                                                                                         InCalTemp, RJTemp, _
                                                                                         Date.Now, Date.Now). _
                                                          GetNewUnit(Input.Unit).Value
                        Input.DataIOMethod = DataIOMethodTemp
                      End If

                      If Not currentuncertainty.IsIllegalValue AndAlso _
                          Not currentvalueExcludedToCalculateAvgUncert _
                      Then
                        uncertaintiesOfThreePointInput.Add(currentuncertainty)
                      End If

                      Exit For
                    End If
                  Next
                Next
              End If

              'The CurrentResultPoint has not the module uncertainty, when SetModuleUncertainty
              'Returns Nothing (areAllModulesVisible, aretheyConnected(CheckReadings), etc are False)
              'But AdditionlaResults may get value from CheckReadings using GetUncertaintyValue Function.
              If uncertaintiesOfThreePointInput IsNot Nothing AndAlso _
                  uncertaintiesOfThreePointInput.Count > 0 Then

                ' We SHOULD OVERRIDE the PREVIOUS VALUE. But it is override in SingleResult
                ' but NOT in AverageResult
                ' if the modules are NON-CONNECTED SO FAR the values were calculated
                ' by GetUncertaintyValue based on Last Reading are saved.
                CType(CurrentResultPoint, ResultPointXmtr).InputVar.ModuleUncertainty = _
                  uncertaintiesOfThreePointInput
              End If
            End If

            ' Combined input uncertainty, with NaN as resolution; only the output side may supply
            ' one.
            CurrentResultPoint.InputVar.Uncertainty = _
              ErrCalculation.Uncertainty(True, _
                                         CurrentResultPoint.InputVar.ModuleUncertainty, _
                                         New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                         RepeatResult.InputUncertainty, _
                                         CurrentResultPoint.InputVar.ReadingStatus, _
                                         Me.IsRoundAwayFromZero)

            If CurrentResultPoint.InputVar.Uncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.InputVar.Uncertainty.RawReading = 0D Then
              CType(CurrentResultPoint, ResultPointXmtr).InputVar.Uncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              ' Five decimals here, so 0.0123456 is stored as 0.01235.
              CType(CurrentResultPoint, ResultPointXmtr).InputVar.Uncertainty = _
                New Value(CurrentResultPoint.InputVar. _
                            Uncertainty.RawReading.ToString("0.#####"), Me.IsRoundAwayFromZero)
            End If

            ' A fresh list for the output side keeps input-side values out of
            ' OutputVar.ModuleUncertainty.
            uncertaintiesOfThreePointInput = New List(Of Value)

            If TempChanged Then
              If Not CurrentResultPoint.OutputVar.CalibratorID Is Nothing AndAlso _
                 Not CurrentResultPoint.OutputVar.ModuleID Is Nothing Then

                For Each measModuleID As ModuleID In CurrentResultPoint.OutputVar.ModuleID
                  For Each calibratorID As CalibratorID In CurrentResultPoint.OutputVar.CalibratorID
                    Dim measModule As MeasModule = Nothing

                    measModule = GetMeasModule(calibratorID, measModuleID)

                    If Not measModule Is Nothing Then
                      Dim currentvalueExcludedToCalculateAvgUncert As Boolean = _
                          CurrentResultPoint.OutputVar.ModuleID.Count > 1 And measModule.Model.ExcludeUncertainty

                      ' Output modules are evaluated against the Output descriptor and OutCalTemp,
                      ' with RJTemp as on the input side. The WsBridge test and the temporary
                      ' DataIOMethod change below act on Output.
                      Dim currentuncertainty As Value = measModule.GetUncertaintyValue(Output, _
                                                                                       New QuantityValue(Output.Unit, _
                                                                                         CurrentResultPoint.OutputVar.Value), _
                                                                                         OutCalTemp, RJTemp, _
                                                                                         Date.Now, Date.Now). _
                                                        GetNewUnit(Output.Unit).Value

                      'If an uncertainty of a module can NOT be determined
                      'based on current result, then the module is probably
                      'used only for setting at calibration. In such a case
                      'we can not determine its uncertainty at this point.
                      If currentuncertainty.IsIllegalValue AndAlso Not Output.DataIOMethod = IOMethods.WsBridge Then
                        Dim DataIOMethodTemp As IOMethods
                        DataIOMethodTemp = Output.DataIOMethod
                        ' We set the DataIOmethod to none of the options that are checked in the GetUncertaintyValue method. 
                        ' By this we will always get the uncertainty even for setting modules, however, if the caller 
                        ' disables this case, this function will not add any uncertainty to it. 
                        Output.DataIOMethod = CType(-1, IOMethods)
                        currentuncertainty = measModule.GetUncertaintyValue(Output, _
                                                                                         New QuantityValue(Output.Unit, _
                                                                                           CurrentResultPoint.OutputVar.Value), _
                                                                                             OutCalTemp, RJTemp, _
                                                                                             Date.Now, Date.Now). _
                                                          GetNewUnit(Output.Unit).Value
                        Output.DataIOMethod = DataIOMethodTemp
                      End If

                      If Not currentuncertainty.IsIllegalValue AndAlso _
                          Not currentvalueExcludedToCalculateAvgUncert _
                      Then
                        uncertaintiesOfThreePointInput.Add(currentuncertainty)
                      End If

                      Exit For
                    End If
                  Next
                Next
              End If

              ' As on the input side, an empty list leaves the stored OutputVar.ModuleUncertainty
              ' in place, while a non-empty one replaces it entirely instead of being merged.
              If uncertaintiesOfThreePointInput IsNot Nothing AndAlso uncertaintiesOfThreePointInput.Count > 0 Then
                ' We SHOULD OVERRIDE the PREVIOUS VALUE. But it is override in SingleResult
                ' but NOT in AverageResult
                ' if the modules are NON-CONNECTED SO FAR the values were calculated
                ' by GetUncertaintyValue based on Last Reading are saved.
                CType(CurrentResultPoint, ResultPointXmtr).OutputVar.ModuleUncertainty = uncertaintiesOfThreePointInput
              End If
            End If

            'It is required to calculate the uncertainty based on one more decimal digit so
            'that resolution uncertainty is also summed up with other uncertainties. But it is possible
            'that user enters a round value like 100 which is interpreted as 100 +- 50 rather than
            '100+-0.5. We fix it here by trying to saving the real resolution (when it is defined).
            'NOTE: Insufficient resolution is a special case. The resolution should be affected by the uncertainties
            '      and billed to customer.
            If (Output.Category = Categories.CalnModelType AndAlso Output.DataIOMethod = IOMethods.WsBridge) OrElse _
               Output.Category = Categories.Physical Then

              Dim OutputResolution As Value

              ' A defined RequiredResolution takes precedence; otherwise the resolution is derived
              ' from the output value's ToPrecisionString text.
              If Output.RequiredResolutionDefined Then
                OutputResolution = New Value(Output.RequiredResolution, Me.IsRoundAwayFromZero)
              Else
                OutputResolution = New Value(CurrentResultPoint.OutputVar.Value.ToPrecisionString, Me.IsRoundAwayFromZero)
              End If

              CType(CurrentResultPoint, ResultPointXmtr).OutputVar.Uncertainty = _
                ErrCalculation.Uncertainty(True, _
                                           CurrentResultPoint.OutputVar.ModuleUncertainty, _
                                           OutputResolution, _
                                           RepeatResult.OutputUncertainty, _
                                           CurrentResultPoint.OutputVar.ReadingStatus, _
                                           Me.IsRoundAwayFromZero)
            Else
              ' Other output categories get NaN as resolution, just as the input side does.
              CType(CurrentResultPoint, ResultPointXmtr).OutputVar.Uncertainty = _
                ErrCalculation.Uncertainty(True, _
                                         CurrentResultPoint.OutputVar.ModuleUncertainty, _
                                         New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                         RepeatResult.OutputUncertainty, _
                                         CurrentResultPoint.OutputVar.ReadingStatus, _
                                         Me.IsRoundAwayFromZero)
            End If

            If CurrentResultPoint.OutputVar.Uncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.OutputVar.Uncertainty.RawReading = 0D _
            Then
              CType(CurrentResultPoint, ResultPointXmtr).OutputVar.Uncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              CType(CurrentResultPoint, ResultPointXmtr).OutputVar.Uncertainty = _
                New Value(CurrentResultPoint.OutputVar. _
                            Uncertainty.RawReading.ToString("0.#####"), Me.IsRoundAwayFromZero)
            End If

            ' The standard deviation stays NaN unless an average result with the same CalnPhase is
            ' found among the first two entries.
            Dim AbsoluteStandardDeviation As Value = New Value(Double.NaN, Value.UseAwayFromZeroRounding)

            Dim AvgIdx As Integer = -1

            If AverageResults.Count > 0 Then
              If RepeatResult.CalnPhase = AverageResults(0).CalnPhase Then
                AvgIdx = 0
              ElseIf AverageResults.Count > 1 Then
                If RepeatResult.CalnPhase = AverageResults(1).CalnPhase Then
                  AvgIdx = 1
                End If
              End If
            End If

            If AvgIdx = 0 Or AvgIdx = 1 Then
              ' Scans the matched average's points for the one whose input value is nearest the
              ' current point's input. With a current input of 50 and average inputs 0, 40 and
              ' 100, the deltas are 50, 10 and -50, so the point at 40 is chosen. A tie keeps the
              ' earlier point because the comparison is strictly less.
              Dim MinDelta As Double
              ' GotMin starts True so that the first average point seeds MinDelta and the
              ' candidate unconditionally.
              Dim GotMin As Boolean = True
              Dim ResultForAbsoluteStandardDeviation As ResultPointXmtr = Nothing


              For Each ResultPnt As ResultPointXmtr In AverageResults(AvgIdx).ResultPoints
                If GotMin Then
                  MinDelta = CurrentResultPoint.InputVar.Value.RawReading - ResultPnt.InputVar.Value.RawReading
                  ResultForAbsoluteStandardDeviation = ResultPnt
                  GotMin = False
                Else
                  If Math.Abs((CurrentResultPoint.InputVar.Value.RawReading - _
                               ResultPnt.InputVar.Value.RawReading)) < Math.Abs(MinDelta) Then
                    MinDelta = CurrentResultPoint.InputVar.Value.RawReading - ResultPnt.InputVar.Value.RawReading
                    ResultForAbsoluteStandardDeviation = ResultPnt
                  End If
                End If
              Next
              AbsoluteStandardDeviation = ResultForAbsoluteStandardDeviation.AbsoluteStandardDeviation
            End If


            ' Combines the input and output uncertainties with both repeat-level uncertainties and
            ' the nearest average point's deviation. The raw result passes through Error with the
            ' display error type before normalization.
            CType(CurrentResultPoint, ResultPointXmtr).ExpandedUncertainty = _
             New Value(CurrentResultPoint.Error(ErrCalculation.DisplayErrorType, _
                                                ErrCalculation.ExpandedUncertainty(CurrentResultPoint.InputVar, _
                                                                                   CurrentResultPoint.OutputVar, _
                                                                                   RepeatResult.InputUncertainty, _
                                                                                   RepeatResult.OutputUncertainty, _
                                                                                   AbsoluteStandardDeviation). _
              RawReading), Me.IsRoundAwayFromZero)
            If CurrentResultPoint.ExpandedUncertainty.IsIllegalValue OrElse _
               CurrentResultPoint.ExpandedUncertainty.RawReading = 0D _
            Then
              CType(CurrentResultPoint, ResultPointXmtr).ExpandedUncertainty = _
                New Value(Double.NaN, Value.UseAwayFromZeroRounding)
            Else
              ' Five decimals, matching the transmitter's input and output uncertainties.
              CType(CurrentResultPoint, ResultPointXmtr).ExpandedUncertainty = _
                New Value(CurrentResultPoint.ExpandedUncertainty. _
                            RawReading.ToString("0.#####"), Me.IsRoundAwayFromZero)
            End If

          Next
        End If

        ' The grid is refreshed from RepeatResult and CalnProcedure before UpdateResults receives
        ' the same result. Both calls run only when the recalculation above ran.
        SetDataToGrid.Invoke(RepeatResult, CalnProcedure, False)
        UpdateResults.Invoke(RepeatResult)
      End If

    End Sub
#End Region

#End Region

#End Region

  End Class

End Namespace
