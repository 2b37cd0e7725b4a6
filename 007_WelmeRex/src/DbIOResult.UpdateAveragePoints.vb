' Rebuilds the averaged result points of one repeat, picked by repeatCode, from the database and
' writes recomputed uncertainties back into the same rows, all on the caller's connection and
' transaction. A switch branch (ResultPointSwitch, set and reset sides) and a ResultPointXmtr
' branch (input and output sides) follow the same sequence. Each branch optionally keeps the old
' points, clears calnResult.ResultPoints, reads every row into a new point while recording the
' row's CODE, closes the reader, then runs one update command per point. Module uncertainties come
' either from the stored columns or, when bChanged is set and a calibrator list is given, from
' fresh MeasModule evaluations driven by the calibrator and module IDs of the old points. During
' that evaluation eventResult's IO method may be switched and is then put back.
Imports System.Data.OleDb
Imports BwDbCache
Imports AldeNex
Imports ValtaRa
Imports ValtaRa.Constants

Partial Public Class DbIOResult
	Inherits System.ComponentModel.Component

#Region "Private Methods"

#Region "Read Methods"

  ''' <summary>
  ''' Replaces calnResult.ResultPoints in place and leaves the rows for repeatCode holding the
  ''' recomputed uncertainties; nothing is returned. When bChanged is True and avgCalList is not
  ''' Nothing, the rows must come back in the same order as the points held before the call and must
  ''' not outnumber them, because row n is paired with old point n through Count. eventResult
  ''' supplies rounding, units, IO method, repeatability formula and error calculation for every
  ''' point.
  ''' </summary>
  Private Sub UpdateAverageResultPoints(ByVal bChanged As Boolean, ByVal avgCalList As ValtaRa.CalibratorList, ByVal eventResult As EventResult, ByVal calnResult As CalnRepeatResult, ByVal repeatCode As Integer, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction)

    ' The switch branch reads and writes set and reset values per point. The Else branch handles
    ' ResultPointXmtr points with input and output values and a single expanded uncertainty.
    If (calnResult.IsSwitch) Then

      ' Holds the points that were in the list before it is cleared below, so their calibrator
      ' IDs, module IDs and values can still be read while the new points are built from the rows.
      Dim backupResultPoints As New ResultPointsListSwitch

      ' The old points are kept only when bChanged is set. Otherwise the list stays empty and is
      ' never indexed, because every lookup into it also requires bChanged.
      If bChanged Then
        For Each pt As ResultPointSwitch In calnResult.ResultPoints
          backupResultPoints.Add(pt)
        Next
      End If

      ' Cleared before reading so the list ends up with exactly one point per returned row, in row
      ' order, which the CODE lookup in the update loop depends on.
      calnResult.ResultPoints.Clear()

      ' The select is bound to the caller's connection and transaction so the read and the later
      ' updates run in the same transaction.
      Me.cmdSelectSwitchAveragePoints.Connection = connection
      Me.cmdSelectSwitchAveragePoints.Transaction = transaction
      Me.cmdSelectSwitchAveragePoints.Parameters("AVERAGEREPEATCODE").Value = repeatCode

      ' Count is the zero-based row number and indexes backupResultPoints to find the old point
      ' that matches the current row.
      Dim Count As Integer = 0

      ' SingleResult asks the provider for one result set only.
      Dim reader As IDataReader = Me.cmdSelectSwitchAveragePoints.ExecuteReader(CommandBehavior.SingleResult)
      ' Receives each row's CODE in read order, so index i of codeList and index i of
      ' calnResult.ResultPoints refer to the same row.
      Dim codeList As New ArrayList
      Try
        While reader.Read
          codeList.Add(reader("CODE"))
          ' The new point is built from eventResult and fetched back through LastPoint, which
          ' needs the list to be a ResultPointsListSwitch; CType throws if it is not.
          calnResult.ResultPoints.Add(New ResultPointSwitch(eventResult))
          Dim pt As ResultPointSwitch = CType(calnResult.ResultPoints, ResultPointsListSwitch).LastPoint

          Dim setPoint As Variable = pt.SetPoint
          ' The set value is built from the SETVALUE reading and its stored SETRESOL resolution,
          ' rounded as eventResult dictates.
          setPoint.Value = New ValtaRa.Value(ReadDb.GetDouble(reader, "SETVALUE"), ReadDb.GetInt32(reader, "SETRESOL"), eventResult.RoundAwayFromZero)
          Dim moduleUncertainty As ValtaRa.Value
          ' Recompute the module uncertainty only when the caller reports a change and supplies
          ' calibrators. In every other case the stored SETMODULEUNCERTAINTY column is used.
          If bChanged AndAlso avgCalList IsNot Nothing Then
            ' If either ID list is Nothing on the old point, recomputation adds no module
            ' uncertainty for this set point.
            If backupResultPoints(Count).SetPoint.CalibratorID IsNot Nothing AndAlso backupResultPoints(Count).SetPoint.ModuleID IsNot Nothing Then
              ' GUI update data changes

              For Each modID As ModuleID In backupResultPoints(Count).SetPoint.ModuleID
                ' Each module ID is tried against the calibrators in turn. The Exit For below
                ' leaves only this calibrator loop, so at most one uncertainty is added per module
                ' ID, taken from the first calibrator on which the module is found.
                For Each calID As CalibratorID In backupResultPoints(Count).SetPoint.CalibratorID
                  Dim measMod As ValtaRa.MeasModule = Nothing
                  ' GetMeasModule looks up module modID on the calibrator returned for calID. A
                  ' result of Nothing moves on to the next calibrator.
                  measMod = GetMeasModule(avgCalList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                  If measMod IsNot Nothing Then
                    ' Exclusion applies only when the new set point lists more than one module and
                    ' the module's model sets ExcludeUncertainty. For example, two module IDs with
                    ' ExcludeUncertainty True skip this module's contribution, while a single
                    ' module is never excluded this way. The VB And evaluates both operands.
                    Dim ExcludeModuleUncertainty As Boolean = setPoint.ModuleID.Count > 1 And measMod.Model.ExcludeUncertainty
                    ' The uncertainty is evaluated at the old point's set value in the input unit,
                    ' with calnResult.InCalibratorTemp, calnResult.RJTemp and the current time,
                    ' and the result is converted back to the input unit.
                    moduleUncertainty = measMod.GetUncertaintyValue( _
                                         eventResult.InstruFunction.Input, _
                                         New QuantityValue(eventResult.InstruFunction.Input.Unit, backupResultPoints(Count).SetPoint.Value), _
                                         calnResult.InCalibratorTemp, _
                                         calnResult.RJTemp, _
                                         DateTime.Now, _
                                         DateTime.Now _
                                       ).GetNewUnit(eventResult.InstruFunction.Input.Unit).Value
                    ' When the module returns no legal value for these IO methods, the input is
                    ' evaluated again with DataIOMethod set to MEASURED. The method is restored afterwards
                    ' because eventResult is shared by every point and by both halves of each point.
                    If moduleUncertainty.IsIllegalValue AndAlso (eventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED Or _
                                                                 eventResult.InstruFunction.Input.DataIOMethod = IOMethods.UserDefinedSelectionAndEntries Or _
                                                                 eventResult.InstruFunction.Input.DataIOMethod = IOMethods.KEYED) Then
                      ' use the Fixed or ScriptExpression instead
                      Dim IOmType = eventResult.InstruFunction.Input.DataIOMethod
                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.MEASURED
                      moduleUncertainty = measMod.GetUncertaintyValue( _
                              eventResult.InstruFunction.Input, _
                              New QuantityValue(eventResult.InstruFunction.Input.Unit, backupResultPoints(Count).SetPoint.Value), _
                              calnResult.InCalibratorTemp, _
                              calnResult.RJTemp, _
                              DateTime.Now, _
                              DateTime.Now _
                            ).GetNewUnit(eventResult.InstruFunction.Input.Unit).Value
                      eventResult.InstruFunction.Input.DataIOMethod = IOmType
                    End If
                    ' Only legal, non-excluded values are kept. The resolution is capped at 5, so
                    ' a value with resolution 7 is stored with resolution 5.
                    If Not moduleUncertainty.IsIllegalValue And Not ExcludeModuleUncertainty Then
                      If moduleUncertainty.Resolution > 5 Then moduleUncertainty.Resolution = 5
                      If setPoint.ModuleUncertainty Is Nothing Then setPoint.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                      setPoint.ModuleUncertainty.Add(moduleUncertainty)
                    End If
                    ' Reached as soon as a module was found, whether or not its value was kept.
                    Exit For
                  End If
                Next
              Next
            End If
          Else
            ' Without recomputation, the stored double is passed to Value in its string form with
            ' eventResult's rounding, and the resulting resolution is capped at 5 like the
            ' computed case.
            moduleUncertainty = New Value(CStr(ReadDb.GetDouble(reader, "SETMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
            If moduleUncertainty.Resolution > 5 Then moduleUncertainty.Resolution = 5
            If setPoint.ModuleUncertainty Is Nothing Then setPoint.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
            setPoint.ModuleUncertainty.Add(moduleUncertainty)
          End If
          ' The combined set uncertainty comes from ErrCalculation.Uncertainty, using the module
          ' uncertainties collected above, a NaN Value as the third argument, and
          ' calnResult.InputUncertainty.
          setPoint.Uncertainty = eventResult.InstruFunction.ErrCalculation.Uncertainty(True, _
                                                                                       setPoint.ModuleUncertainty, _
                                                                                       New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                       calnResult.InputUncertainty, _
                                                                                       setPoint.ReadingStatus, _
                                                                                       eventResult.RoundAwayFromZero)
          setPoint = Nothing

          ' GetResultPropertyAsValue builds the value from a reading column and a resolution
          ' column.
          pt.AbsoluteSetStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "ABSOLUTESETSTDDEVIATION", "ABSOLUTESETSTDDEVRESOL")
          ' When no resolution was stored, the reading is parsed again from its ToString form,
          ' which follows the current culture. If that gives a resolution above 5, the property's
          ' resolution is set to 5; otherwise it stays undefined.
          If pt.AbsoluteSetStandardDeviation.UndefinedResolution Then
            Dim reading As Double = pt.AbsoluteSetStandardDeviation.Reading
            Dim temp As New ValtaRa.Value(reading.ToString, eventResult.RoundAwayFromZero)
            If temp.Resolution > 5 Then pt.AbsoluteSetStandardDeviation.Resolution = 5
          End If

          pt.AbsoluteSetStandardDeviationOfAverage = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "ABSOLUTESETSTDDEVOFAVERAGE", "ABSOLUTESETSTDDEVOFAVGRESOL")
          If pt.AbsoluteSetStandardDeviationOfAverage.UndefinedResolution Then
            Dim reading As Double = pt.AbsoluteSetStandardDeviationOfAverage.Reading
            Dim temp As New ValtaRa.Value(reading.ToString, eventResult.RoundAwayFromZero)
            If temp.Resolution > 5 Then pt.AbsoluteSetStandardDeviationOfAverage.Resolution = 5
          End If

          ' The reset side repeats the set-side steps with the RESET columns and the old point's
          ' ResetPoint IDs and value.
          Dim resetPoint As Variable = pt.ResetPoint
          resetPoint.Value = New ValtaRa.Value(ReadDb.GetDouble(reader, "RESETVALUE"), ReadDb.GetInt32(reader, "RESETRESOL"), eventResult.RoundAwayFromZero)
          Dim resetModuleUncertainty As ValtaRa.Value
          ' Same rule as the set side: recompute only with bChanged and a calibrator list,
          ' otherwise read RESETMODULEUNCERTAINTY.
          If bChanged AndAlso avgCalList IsNot Nothing Then
            ' Missing calibrator or module IDs on the old reset point leave it without a
            ' recomputed module uncertainty.
            If backupResultPoints(Count).ResetPoint.CalibratorID IsNot Nothing AndAlso backupResultPoints(Count).ResetPoint.ModuleID IsNot Nothing Then
              ' GUI update data changes
              For Each modID As ModuleID In backupResultPoints(Count).ResetPoint.ModuleID
                For Each calID As CalibratorID In backupResultPoints(Count).ResetPoint.CalibratorID
                  Dim measMod As ValtaRa.MeasModule = Nothing
                  measMod = GetMeasModule(avgCalList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                  If measMod IsNot Nothing Then
                    ' Same exclusion rule as the set side, tested against the new reset point's
                    ' module count.
                    Dim ExcludeResetModuleUncertainty As Boolean = resetPoint.ModuleID.Count > 1 And measMod.Model.ExcludeUncertainty
                    resetModuleUncertainty = measMod.GetUncertaintyValue( _
                                              eventResult.InstruFunction.Input, _
                                              New QuantityValue(eventResult.InstruFunction.Input.Unit, backupResultPoints(Count).ResetPoint.Value), _
                                              calnResult.InCalibratorTemp, _
                                              calnResult.RJTemp, _
                                              DateTime.Now, _
                                              DateTime.Now _
                                             ).GetNewUnit(eventResult.InstruFunction.Input.Unit).Value
                    ' Same MEASURED fallback as on the set side, applied to the old reset value.
                    If resetModuleUncertainty.IsIllegalValue AndAlso (eventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED Or _
                                                                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.UserDefinedSelectionAndEntries Or _
                                                                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.KEYED) Then
                      ' use the Fixed or ScriptExpression instead
                      Dim IOmType = eventResult.InstruFunction.Input.DataIOMethod
                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.MEASURED
                      resetModuleUncertainty = measMod.GetUncertaintyValue( _
                                                    eventResult.InstruFunction.Input, _
                                                    New QuantityValue(eventResult.InstruFunction.Input.Unit, backupResultPoints(Count).ResetPoint.Value), _
                                                    calnResult.InCalibratorTemp, _
                                                    calnResult.RJTemp, _
                                                    DateTime.Now, _
                                                    DateTime.Now _
                                                   ).GetNewUnit(eventResult.InstruFunction.Input.Unit).Value
                      eventResult.InstruFunction.Input.DataIOMethod = IOmType
                    End If

                    If Not resetModuleUncertainty.IsIllegalValue And Not ExcludeResetModuleUncertainty Then
                      If resetModuleUncertainty.Resolution > 5 Then resetModuleUncertainty.Resolution = 5
                      If resetPoint.ModuleUncertainty Is Nothing Then resetPoint.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                      resetPoint.ModuleUncertainty.Add(resetModuleUncertainty)
                    End If
                    Exit For
                  End If
                Next
              Next
            End If
          Else
            ' Stored reset module uncertainty, taken through its string form and capped at
            ' resolution 5.
            resetModuleUncertainty = New Value(CStr(ReadDb.GetDouble(reader, "RESETMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
            If resetModuleUncertainty.Resolution > 5 Then resetModuleUncertainty.Resolution = 5
            If resetPoint.ModuleUncertainty Is Nothing Then resetPoint.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
            resetPoint.ModuleUncertainty.Add(resetModuleUncertainty)
          End If
          ' The reset uncertainty uses calnResult.OutputUncertainty, the same term as the reset
          ' expanded uncertainty below, where the set side uses InputUncertainty.
          resetPoint.Uncertainty = eventResult.InstruFunction.ErrCalculation.Uncertainty(True, _
                                                                                        resetPoint.ModuleUncertainty, _
                                                                                        New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                        calnResult.OutputUncertainty, _
                                                                                        resetPoint.ReadingStatus, _
                                                                                        eventResult.RoundAwayFromZero)

          resetPoint = Nothing

          ' Reset standard deviations get the same undefined-resolution handling as the set side.
          pt.AbsoluteResetStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "ABSOLUTERESETSTDDEVIATION", "ABSOLUTERESETSTDDEVRESOL")
          If pt.AbsoluteResetStandardDeviation.UndefinedResolution Then
            Dim reading As Double = pt.AbsoluteResetStandardDeviation.Reading
            Dim temp As New ValtaRa.Value(reading.ToString, eventResult.RoundAwayFromZero)
            If temp.Resolution > 5 Then pt.AbsoluteResetStandardDeviation.Resolution = 5
          End If

          pt.AbsoluteResetStandardDeviationOfAverage = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "ABSOLUTERESETSTDDEVOFAVERAGE", "ABSOLUTERESETSTDDEVOFAVGRESOL")
          If pt.AbsoluteResetStandardDeviationOfAverage.UndefinedResolution Then
            Dim reading As Double = pt.AbsoluteResetStandardDeviationOfAverage.Reading
            Dim temp As New ValtaRa.Value(reading.ToString, eventResult.RoundAwayFromZero)
            If temp.Resolution > 5 Then pt.AbsoluteResetStandardDeviationOfAverage.Resolution = 5
          End If

          pt = Nothing

          ' Advances in step with the rows so the next row pairs with the next old point.
          Count += 1

        End While
      Finally
        ' Closed in Finally, so an exception in any row still releases the reader. It is also
        ' closed before the update loop runs commands on the same connection and transaction.
        reader.Close()
      End Try

      ' Helpers.ClearParameters runs on the update command's parameters before each value is set
      ' by name below.
      Helpers.ClearParameters(Me.cmdUpdateSwitchAveragePoint.Parameters)
      Me.cmdUpdateSwitchAveragePoint.Connection = connection
      Me.cmdUpdateSwitchAveragePoint.Transaction = transaction
      ' Update result points
      For Each pt As ResultPointSwitch In calnResult.ResultPoints
        Dim StandardDeviationOfAverage As Value
        Try
          ' The repeatability formula picks which deviation feeds the expanded uncertainty.
          ' Calculated_Sn uses the deviation of the average, Calculated_S uses the plain
          ' deviation, and any other formula uses a NaN Value.
          If eventResult.InstruFunction.RepeatabilityFormula = RepeatabilityFormula.Calculated_Sn Then
            StandardDeviationOfAverage = pt.AbsoluteSetStandardDeviationOfAverage
          ElseIf eventResult.InstruFunction.RepeatabilityFormula = RepeatabilityFormula.Calculated_S Then
            StandardDeviationOfAverage = pt.AbsoluteSetStandardDeviation
          Else
            StandardDeviationOfAverage = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
          End If
          ' SwitchExpandedUncertainty is computed over the set point and
          ' calnResult.InputUncertainty. Its raw reading goes to pt.Error with True for the set
          ' side and the display error type, and the result is wrapped with eventResult's
          ' rounding.
          pt.SetExpandedUncertainty = New Value(pt.Error(True, eventResult.InstruFunction.ErrCalculation.DisplayErrorType, eventResult.InstruFunction.ErrCalculation.SwitchExpandedUncertainty(True, pt.SetPoint, calnResult.InputUncertainty, StandardDeviationOfAverage).RawReading), eventResult.RoundAwayFromZero)
        Catch
          ' Any exception leaves a NaN value for this point only; the remaining points are still
          ' computed and written.
          pt.SetExpandedUncertainty = New Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        End Try

        Dim ResetStandardDeviationOfAverage As Value
        Try
          If eventResult.InstruFunction.RepeatabilityFormula = RepeatabilityFormula.Calculated_Sn Then
            ResetStandardDeviationOfAverage = pt.AbsoluteResetStandardDeviationOfAverage
          ElseIf eventResult.InstruFunction.RepeatabilityFormula = RepeatabilityFormula.Calculated_S Then
            ResetStandardDeviationOfAverage = pt.AbsoluteResetStandardDeviation
          Else
            ResetStandardDeviationOfAverage = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
          End If
          ' The reset half passes False to pt.Error and uses the reset point with
          ' calnResult.OutputUncertainty.
          pt.ResetExpandedUncertainty = New Value(pt.Error(False, eventResult.InstruFunction.ErrCalculation.DisplayErrorType, eventResult.InstruFunction.ErrCalculation.SwitchExpandedUncertainty(True, pt.ResetPoint, calnResult.OutputUncertainty, ResetStandardDeviationOfAverage).RawReading), eventResult.RoundAwayFromZero)
        Catch
          ' Same NaN fallback as the set side.
          pt.ResetExpandedUncertainty = New Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        End Try

        With Me.cmdUpdateSwitchAveragePoint
          ' The CODE of this point's row, found through the point's position in the list, keys the
          ' update.
          .Parameters.Item("CODE").Value = codeList(calnResult.ResultPoints.IndexOf(pt))

          ' Illegal values are written as DBNull; otherwise the raw reading is stored. The
          ' SETMODULEUNCERTAINTY column receives the point's combined Uncertainty computed in the
          ' read loop.
          If pt.SetPoint.Uncertainty.IsIllegalValue Then
            .Parameters.Item("SETMODULEUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("SETMODULEUNCERTAINTY").Value = pt.SetPoint.Uncertainty.RawReading
          End If
          If pt.SetExpandedUncertainty.IsIllegalValue Then
            .Parameters.Item("SETEXPANDEDUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("SETEXPANDEDUNCERTAINTY").Value = pt.SetExpandedUncertainty.RawReading
          End If

          ' Same DBNull rule for the reset columns.
          If pt.ResetPoint.Uncertainty.IsIllegalValue Then
            .Parameters.Item("RESETMODULEUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("RESETMODULEUNCERTAINTY").Value = pt.ResetPoint.Uncertainty.RawReading
          End If
          If pt.ResetExpandedUncertainty.IsIllegalValue Then
            .Parameters.Item("RESETEXPANDEDUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("RESETEXPANDEDUNCERTAINTY").Value = pt.ResetExpandedUncertainty.RawReading
          End If
        End With
        ' One update per point, all inside the caller's transaction; this method neither commits
        ' nor rolls back.
        Me.cmdUpdateSwitchAveragePoint.ExecuteNonQuery()
      Next

    Else


      ' This branch mirrors the switch branch, with input and output variables and one expanded
      ' uncertainty per point.
      Dim backupResultPoints As New ResultPointsListXmtr

      If bChanged Then
        For Each pt As ResultPointXmtr In calnResult.ResultPoints
          backupResultPoints.Add(pt)
        Next
      End If

      ' Cleared so that point index and codeList index stay aligned with the rows.
      calnResult.ResultPoints.Clear()

      Me.cmdSelectAveragePoints.Connection = connection
      Me.cmdSelectAveragePoints.Transaction = transaction
      Me.cmdSelectAveragePoints.Parameters("AVERAGEREPEATCODE").Value = repeatCode

      Dim Count As Integer = 0

      ' Reads the rows for repeatCode through cmdSelectAveragePoints. Row n pairs with old point n
      ' when recomputing.
      Dim reader As IDataReader = Me.cmdSelectAveragePoints.ExecuteReader(CommandBehavior.SingleResult)
      Dim codeList As New ArrayList
      Try
        While reader.Read
          codeList.Add(reader("CODE"))
          ' LastPoint needs the list to be a ResultPointsListXmtr, or the CType throws.
          calnResult.ResultPoints.Add(New ResultPointXmtr(eventResult))
          Dim pt As ResultPointXmtr = CType(calnResult.ResultPoints, ResultPointsListXmtr).LastPoint

          Dim inputVar As Variable = pt.InputVar
          inputVar.Value = New ValtaRa.Value(ReadDb.GetDouble(reader, "INPUT"), ReadDb.GetInt32(reader, "INPUTRESOL"), eventResult.RoundAwayFromZero)
          ' Unlike the switch branch, the variable's own RoundAwayFromZero flag is also set from
          ' eventResult.
          inputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero
          Dim inputModuleUncertainty As ValtaRa.Value
          ' Recompute from the old point's calibrator and module IDs only when bChanged and
          ' avgCalList allow it; otherwise IMODULEUNCERTAINTY is read.
          If bChanged AndAlso avgCalList IsNot Nothing Then
            If backupResultPoints(Count).InputVar.CalibratorID IsNot Nothing AndAlso backupResultPoints(Count).InputVar.ModuleID IsNot Nothing Then
              ' GUI update data changes

              For Each modID As ModuleID In backupResultPoints(Count).InputVar.ModuleID
                For Each calID As CalibratorID In backupResultPoints(Count).InputVar.CalibratorID
                  Dim measMod As ValtaRa.MeasModule = Nothing
                  measMod = GetMeasModule(avgCalList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                  If measMod IsNot Nothing Then
                    ' Excludes this module only when the new input variable lists more than one
                    ' module and the model sets ExcludeUncertainty.
                    Dim ExcludeModuleUncertainty As Boolean = inputVar.ModuleID.Count > 1 And measMod.Model.ExcludeUncertainty
                    inputModuleUncertainty = measMod.GetUncertaintyValue( _
                                              eventResult.InstruFunction.Input, _
                                              New QuantityValue(eventResult.InstruFunction.Input.Unit, backupResultPoints(Count).InputVar.Value), _
                                              calnResult.InCalibratorTemp, _
                                              calnResult.RJTemp, _
                                              DateTime.Now, _
                                              DateTime.Now _
                                            ).GetNewUnit(eventResult.InstruFunction.Input.Unit).Value
                    ' The fallback to DataIOMethod MEASURED applies to the input side only for the
                    ' Illegal, user-defined and manual-entry methods. The original method is
                    ' restored after the second evaluation.
                    If inputModuleUncertainty.IsIllegalValue AndAlso (eventResult.InstruFunction.Input.DataIOMethod = IOMethods.UNDEFINED Or _
                                                                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.UserDefinedSelectionAndEntries Or _
                                                                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.KEYED) Then
                      ' use the Fixed or ScriptExpression Input instead
                      Dim IOmType = eventResult.InstruFunction.Input.DataIOMethod
                      eventResult.InstruFunction.Input.DataIOMethod = IOMethods.MEASURED
                      inputModuleUncertainty = measMod.GetUncertaintyValue( _
                                eventResult.InstruFunction.Input, _
                                New QuantityValue(eventResult.InstruFunction.Input.Unit, backupResultPoints(Count).InputVar.Value), _
                                calnResult.InCalibratorTemp, _
                                calnResult.RJTemp, _
                                DateTime.Now, _
                                DateTime.Now _
                              ).GetNewUnit(eventResult.InstruFunction.Input.Unit).Value
                      eventResult.InstruFunction.Input.DataIOMethod = IOmType
                    End If
                    ' Kept only when legal and not excluded, with resolution capped at 5.
                    If Not inputModuleUncertainty.IsIllegalValue And Not ExcludeModuleUncertainty Then
                      If inputModuleUncertainty.Resolution > 5 Then inputModuleUncertainty.Resolution = 5
                      If inputVar.ModuleUncertainty Is Nothing Then inputVar.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                      inputVar.ModuleUncertainty.Add(inputModuleUncertainty)
                    End If
                    ' Leaves the calibrator loop after the first calibrator on which the module
                    ' was found; the module loop goes on.
                    Exit For
                  End If
                Next
              Next
            End If
          Else
            ' Stored input module uncertainty, taken through its string form and capped at
            ' resolution 5.
            inputModuleUncertainty = New Value(CStr(ReadDb.GetDouble(reader, "IMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
            If inputModuleUncertainty.Resolution > 5 Then inputModuleUncertainty.Resolution = 5
            If inputVar.ModuleUncertainty Is Nothing Then inputVar.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
            inputVar.ModuleUncertainty.Add(inputModuleUncertainty)
          End If
          ' The input uncertainty combines its module uncertainties with
          ' calnResult.InputUncertainty.
          inputVar.Uncertainty = eventResult.InstruFunction.ErrCalculation.Uncertainty(True, _
                                                                                      inputVar.ModuleUncertainty, _
                                                                                      New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                      calnResult.InputUncertainty, _
                                                                                      inputVar.ReadingStatus, _
                                                                                      eventResult.RoundAwayFromZero)
          inputVar = Nothing

          Dim outputVar As Variable = pt.OutputVar
          ' The output side uses the OUTPUT columns, the Output unit and
          ' calnResult.OutCalibratorTemp in place of their input counterparts.
          outputVar.Value = New ValtaRa.Value(ReadDb.GetDouble(reader, "OUTPUT"), ReadDb.GetInt32(reader, "OUTPUTRESOL"), eventResult.RoundAwayFromZero)
          outputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero
          Dim outputModuleUncertainty As ValtaRa.Value
          If bChanged AndAlso avgCalList IsNot Nothing Then
            If backupResultPoints(Count).OutputVar.CalibratorID IsNot Nothing AndAlso backupResultPoints(Count).OutputVar.ModuleID IsNot Nothing Then
              ' GUI update data changes
              For Each modID As ModuleID In backupResultPoints(Count).OutputVar.ModuleID
                For Each calID As CalibratorID In backupResultPoints(Count).OutputVar.CalibratorID
                  Dim measMod As ValtaRa.MeasModule = Nothing
                  measMod = GetMeasModule(avgCalList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                  If measMod IsNot Nothing Then
                    Dim ExcludeModuleUncertainty As Boolean = outputVar.ModuleID.Count > 1 And measMod.Model.ExcludeUncertainty
                    ' Evaluated at the old output value in the output unit, with the output
                    ' calibrator temperature.
                    outputModuleUncertainty = measMod.GetUncertaintyValue( _
                                              eventResult.InstruFunction.Output, _
                                              New QuantityValue(eventResult.InstruFunction.Output.Unit, backupResultPoints(Count).OutputVar.Value), _
                                              calnResult.OutCalibratorTemp, _
                                              calnResult.RJTemp, _
                                              DateTime.Now, _
                                              DateTime.Now _
                                            ).GetNewUnit(eventResult.InstruFunction.Output.Unit).Value
                    ' On the output side only the Illegal IO method triggers the second evaluation.
                    ' Restoring IOMethods.UNDEFINED therefore puts back the value that was there
                    ' before.
                    If outputModuleUncertainty.IsIllegalValue AndAlso (eventResult.InstruFunction.Output.DataIOMethod = IOMethods.UNDEFINED) Then
                      ' use the Fixed or ScriptExpression instead
                      eventResult.InstruFunction.Output.DataIOMethod = IOMethods.MEASURED
                      outputModuleUncertainty = measMod.GetUncertaintyValue( _
                                  eventResult.InstruFunction.Output, _
                                  New QuantityValue(eventResult.InstruFunction.Output.Unit, backupResultPoints(Count).OutputVar.Value), _
                                  calnResult.OutCalibratorTemp, _
                                  calnResult.RJTemp, _
                                  DateTime.Now, _
                                  DateTime.Now _
                                ).GetNewUnit(eventResult.InstruFunction.Output.Unit).Value
                      eventResult.InstruFunction.Output.DataIOMethod = IOMethods.UNDEFINED
                    End If
                    ' Same keep rule and resolution cap as the input side.
                    If Not outputModuleUncertainty.IsIllegalValue And Not ExcludeModuleUncertainty Then
                      If outputModuleUncertainty.Resolution > 5 Then outputModuleUncertainty.Resolution = 5
                      If outputVar.ModuleUncertainty Is Nothing Then outputVar.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
                      outputVar.ModuleUncertainty.Add(outputModuleUncertainty)
                    End If
                    Exit For
                  End If
                Next
              Next
            End If
          Else
            ' Stored output module uncertainty, taken through its string form and capped at
            ' resolution 5.
            outputModuleUncertainty = New Value(CStr(ReadDb.GetDouble(reader, "OMODULEUNCERTAINTY")), eventResult.RoundAwayFromZero)
            If outputModuleUncertainty.Resolution > 5 Then outputModuleUncertainty.Resolution = 5
            If outputVar.ModuleUncertainty Is Nothing Then outputVar.ModuleUncertainty = New System.Collections.Generic.List(Of Value)
            outputVar.ModuleUncertainty.Add(outputModuleUncertainty)
          End If
          ' The output uncertainty combines its module uncertainties with
          ' calnResult.OutputUncertainty.
          outputVar.Uncertainty = eventResult.InstruFunction.ErrCalculation.Uncertainty(True, _
                                                                                      outputVar.ModuleUncertainty, _
                                                                                      New Value(Double.NaN, Value.UseAwayFromZeroRounding), _
                                                                                      calnResult.OutputUncertainty, _
                                                                                      outputVar.ReadingStatus, _
                                                                                      eventResult.RoundAwayFromZero)
          outputVar = Nothing

          ' Both deviation properties get the same undefined-resolution handling as in the switch
          ' branch.
          pt.AbsoluteStandardDeviation = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "ABSOLUTESTDDEVIATION", "ABSOLUTESTDDEVIATIONRESOL")
          If pt.AbsoluteStandardDeviation.UndefinedResolution Then
            Dim reading As Double = pt.AbsoluteStandardDeviation.Reading
            Dim temp As New ValtaRa.Value(reading.ToString, eventResult.RoundAwayFromZero)
            If temp.Resolution > 5 Then pt.AbsoluteStandardDeviation.Resolution = 5
          End If
          pt.AbsoluteStandardDeviationOfAverage = GetResultPropertyAsValue(eventResult.RoundAwayFromZero, reader, "ABSOLUTESTDDEVIATIONOFAVERAGE", "ABSOLUTESTDDEVOFAVGRESOL")
          If pt.AbsoluteStandardDeviationOfAverage.UndefinedResolution Then
            Dim reading As Double = pt.AbsoluteStandardDeviationOfAverage.Reading
            Dim temp As New ValtaRa.Value(reading.ToString, eventResult.RoundAwayFromZero)
            If temp.Resolution > 5 Then pt.AbsoluteStandardDeviationOfAverage.Resolution = 5
          End If

          pt = Nothing

          Count += 1

        End While
      Finally
        ' As in the switch branch, the reader is closed whether or not reading fails, and before
        ' the updates run.
        reader.Close()
      End Try

      ' Prepares the update command on the same connection and transaction as the select.
      Helpers.ClearParameters(Me.cmdUpdateAveragePoint.Parameters)
      Me.cmdUpdateAveragePoint.Connection = connection
      Me.cmdUpdateAveragePoint.Transaction = transaction
      ' Update result points
      For Each pt As ResultPointXmtr In calnResult.ResultPoints

        Dim StandardDeviationOfAverage As Value
        Try
          ' Same formula choice as the switch branch: Calculated_Sn, Calculated_S, or NaN for
          ' anything else.
          If eventResult.InstruFunction.RepeatabilityFormula = RepeatabilityFormula.Calculated_Sn Then
            StandardDeviationOfAverage = pt.AbsoluteStandardDeviationOfAverage
          ElseIf eventResult.InstruFunction.RepeatabilityFormula = RepeatabilityFormula.Calculated_S Then
            StandardDeviationOfAverage = pt.AbsoluteStandardDeviation
          Else
            StandardDeviationOfAverage = New Value(Double.NaN, Value.UseAwayFromZeroRounding)
          End If
          ' ExpandedUncertainty combines both variables, calnResult.InputUncertainty,
          ' calnResult.OutputUncertainty and the chosen deviation. Its raw reading goes to
          ' pt.Error with the display error type, and the result is wrapped with eventResult's
          ' rounding.
          pt.ExpandedUncertainty = New Value(pt.Error(eventResult.InstruFunction.ErrCalculation.DisplayErrorType, eventResult.InstruFunction.ErrCalculation.ExpandedUncertainty(pt.InputVar, pt.OutputVar, calnResult.InputUncertainty, calnResult.OutputUncertainty, StandardDeviationOfAverage).RawReading), eventResult.RoundAwayFromZero)
        Catch
          ' An exception leaves a NaN expanded uncertainty for this point only.
          pt.ExpandedUncertainty = New Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        End Try

        With Me.cmdUpdateAveragePoint
          ' The row's CODE is looked up by the point's index in the list.
          .Parameters.Item("CODE").Value = codeList(calnResult.ResultPoints.IndexOf(pt))

          ' Illegal values become DBNull. IMODULEUNCERTAINTY and OMODULEUNCERTAINTY receive the
          ' combined Uncertainty of each variable.
          If pt.InputVar.Uncertainty.IsIllegalValue Then
            .Parameters.Item("IMODULEUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("IMODULEUNCERTAINTY").Value = pt.InputVar.Uncertainty.RawReading
          End If

          If pt.OutputVar.Uncertainty.IsIllegalValue Then
            .Parameters.Item("OMODULEUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("OMODULEUNCERTAINTY").Value = pt.OutputVar.Uncertainty.RawReading
          End If
          If pt.ExpandedUncertainty.IsIllegalValue Then
            .Parameters.Item("EXPANDEDUNCERTAINTY").Value = DBNull.Value
          Else
            .Parameters.Item("EXPANDEDUNCERTAINTY").Value = pt.ExpandedUncertainty.RawReading
          End If
        End With
        ' One update per point in the caller's transaction; this method neither commits nor rolls
        ' back.
        Me.cmdUpdateAveragePoint.ExecuteNonQuery()
      Next

    End If

    ' The rebuilt calnResult.ResultPoints and the updated rows are the method's only results.
    Return
  End Sub

#End Region

#End Region

End Class
