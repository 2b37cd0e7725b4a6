' Stores the result points of one calibration repeat within the caller's connection and
' transaction, by one of four paths: switch set/reset points, scale points, checklist groups with
' items, or regular input/output points. The switch and regular paths walk the points twice, first
' gathering calibrator and module identities for two batched DataSet loads, then completing
' missing uncertainties, executing the prepared point insert and adding reference rows. Reference
' rows find their point through SELECT MAX(CODE), and checklist items use a code read back after
' their group insert, so each child must be written right after its parent. Missing references
' throw only under _calRefOption.
Imports BwDbCache.DaoDbOleDbUtils

Partial Public Class DbIOResult
  Inherits System.ComponentModel.Component

  ''' <summary>
  ''' Writes every point of calnResult under repeatCode, the value stored in the REPEATCODE column
  ''' of each point or group row. Every command, whether a prepared member or one built here, runs
  ''' on the given connection and transaction, so all rows stand or fall with the caller's commit.
  ''' instruFunc supplies units and ErrCalculation, and its DataIOMethod is switched briefly during
  ''' uncertainty retries. eventResult supplies rounding, the averaged repeats and, for scales, the
  ''' procedure and sibling repeats. Nothing is rolled back here: an exception leaves rows already
  ''' written inside the open transaction.
  ''' </summary>
  Private Sub InsertResultPoints(ByVal user As ValleRo.RenleRo.User, ByVal eventResult As ValtaRa.EventResult, ByVal calnResult As ValtaRa.CalnRepeatResult, ByVal repeatCode As Integer, ByVal instruFunc As ValtaRa.InstrumentFunction, ByVal connection As System.Data.IDbConnection, ByVal transaction As System.Data.IDbTransaction)

    ' Passed unchanged to every GetValidCalibrators call in the first passes, and True only for
    ' the two device save sources. The reference-model rewriting further down keys on a different
    ' source, MultiCalibratorTransmitter, so this flag plays no part in it.
    Dim bRemoveIllegalReferences As Boolean = False
    bRemoveIllegalReferences = calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorSwitchDevice _
      Or calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitterDevice

    ' Only the first two entries of this list are ever searched, matched by CalnPhase, for the
    ' standard deviation that feeds the expanded uncertainties. With an empty list, a single entry
    ' that does not match, or a match only from the third entry on, the deviation stays NaN.
    Dim average As ValtaRa.CalnRepeatResultList = eventResult.AverageResultList

    ' On a switch result each point has a SetPoint and a ResetPoint, each with CalibratorID and
    ' ModuleID lists that the code pairs by index: entry i of one list belongs with entry i of the
    ' other. Every rewrite below keeps that pairing by taking IndexOf in one list and writing at
    ' that index in the other, and the reference rows later rely on the same order.
    If calnResult.IsSwitch Then

      Dim resultPoint As ValtaRa.ResultPointSwitch
      Dim parameters As System.Data.OleDb.OleDbParameterCollection = cmdInsertSwitchResultPoint.Parameters
      ' Cleared once before the point loop rather than per point. Every named parameter this
      ' branch uses is assigned on each point, in both arms of its If, so no value from a previous
      ' point can carry over into the next row.
      AldeNex.Helpers.ClearParameters(parameters)
      ' The command object is a member reused across calls, so the caller's connection and
      ' transaction are attached before any point is executed on it.
      cmdInsertSwitchResultPoint.Connection = connection
      cmdInsertSwitchResultPoint.Transaction = transaction

      ' First pass: every calibrator and module identity the points refer to is collected here so
      ' their codes can be loaded in two batches once the loop ends. Single adds are guarded by
      ' Contains, but the AddRange calls are not, so both lists may hold repeats.
      Dim calList As New ArrayList
      Dim modList As New ArrayList

      For Each resultPoint In calnResult.ResultPoints

        If resultPoint.SetPoint.CalibratorID IsNot Nothing Then
          ' Only what GetValidCalibrators returns is batched; the point's own CalibratorID list is
          ' not changed at this step.
          calList.AddRange(GetValidCalibrators(resultPoint.SetPoint.CalibratorID, bRemoveIllegalReferences))
        End If

        If resultPoint.SetPoint.ModuleID IsNot Nothing Then
          ' bUseModel becomes False as soon as any calibrator in CalibratorID is a reference-model
          ' controller while saving as MultiCalibratorTransmitter; the pairs are then left alone
          ' and CollectUsedModules picks the modules to batch. This loop reads CalibratorID
          ' without testing it for Nothing, so a set point with a ModuleID list needs a
          ' CalibratorID list too.
          Dim bUseModel As Boolean = True
          Dim calID As ValtaRa.CalibratorID
          For Each calID In resultPoint.SetPoint.CalibratorID
            If IsReferenceModelController(calID.ModelID) Then
              If calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                bUseModel = False
              End If
            End If
          Next

          If bUseModel Then

            If resultPoint.SetPoint.ModuleID IsNot Nothing Then
              Dim modID As ValtaRa.ModuleID
              ' A module whose own model is a reference-model controller is turned into a
              ' calibrator identity with the same model, serial number and manufacturer, which
              ' replaces the calibrator at the module's index. Example: ModuleID [M0, R1] with R1
              ' a controller sets CalibratorID(1) to the identity built from R1 and batches it as
              ' a calibrator, while M0 is batched as a module. Modules without a serial number are
              ' neither converted nor batched.
              For Each modID In resultPoint.SetPoint.ModuleID
                If modID IsNot Nothing Then
                  If modID.SerialNumber IsNot Nothing Then
                    If IsReferenceModelController(modID.ModelID) AndAlso calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                      'Me module is a ET call add it to the calID or modID list
                      Dim refCalID As New ValtaRa.CalibratorID
                      refCalID.ModelID = modID.ModelID
                      refCalID.SerialNumber = modID.SerialNumber
                      refCalID.Manufacturer = modID.Manufacturer
                      ' Writing at the module's index requires CalibratorID to be at least as long
                      ' as ModuleID; whatever calibrator sat at that position is overwritten.
                      resultPoint.SetPoint.CalibratorID(resultPoint.SetPoint.ModuleID.IndexOf(modID)) = refCalID
                      ' ArrayList.Contains compares with Equals, so a freshly built identity
                      ' counts as already present only when CalibratorID compares by content.
                      If Not calList.Contains(refCalID) Then calList.Add(refCalID)
                    Else
                      If Not modList.Contains(modID) Then modList.Add(modID)
                    End If
                  End If
                End If
              Next
            End If

            ' Second half of the pairing. Since bUseModel is only True when no original calibrator
            ' qualified, the controllers met here are the identities just built from modules. Each
            ' gets the first module connected to it in the database, written at its own index. If
            ' none is connected, the whole ModuleID list is dropped, which later sends the point
            ' to calibrator-only reference rows and the NaN case of the uncertainty step, or to
            ' ReferenceRequired under _calRefOption.
            If resultPoint.SetPoint.CalibratorID IsNot Nothing Then
              For Each calID In resultPoint.SetPoint.CalibratorID
                Dim modID As ValtaRa.ModuleID = Nothing
                If IsReferenceModelController(calID.ModelID) AndAlso calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                  modID = _dbIOCalibrator.GetFirstConnectedCalModulFromCalID(calID, connection, transaction)
                  If modID Is Nothing Then
                    resultPoint.SetPoint.ModuleID = Nothing
                  Else
                    resultPoint.SetPoint.ModuleID(resultPoint.SetPoint.CalibratorID.IndexOf(calID)) = modID
                  End If
                End If
                ' modID stays Nothing for calibrators that are not controllers, so only modules
                ' found by the lookup are batched here.
                If modID IsNot Nothing AndAlso Not modList.Contains(modID) Then modList.Add(modID)
              Next

            End If

          Else
            ' With a controller calibrator already in the pair, no pair is rewritten and
            ' CollectUsedModules decides which of the point's modules are batched.
            If resultPoint.SetPoint.ModuleID IsNot Nothing Then modList.AddRange(CollectUsedModules(resultPoint.SetPoint.ModuleID))
          End If

        End If

        ' The reset side repeats the set-side gathering with the ResetPoint lists, including the
        ' in-place rewriting of its pairs, and feeds the same calList and modList.
        If resultPoint.ResetPoint.CalibratorID IsNot Nothing Then
          calList.AddRange(GetValidCalibrators(resultPoint.ResetPoint.CalibratorID, bRemoveIllegalReferences))
        End If

        If resultPoint.ResetPoint.ModuleID IsNot Nothing Then
          ' As on the set side, a reset point with a ModuleID list must also carry a CalibratorID
          ' list, since this loop does not test it for Nothing.
          Dim bUseModel As Boolean = True
          Dim calID As ValtaRa.CalibratorID
          For Each calID In resultPoint.ResetPoint.CalibratorID
            If IsReferenceModelController(calID.ModelID) Then
              If calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                bUseModel = False
              End If
            End If
          Next

          If bUseModel Then

            If resultPoint.ResetPoint.ModuleID IsNot Nothing Then
              Dim modID As ValtaRa.ModuleID
              For Each modID In resultPoint.ResetPoint.ModuleID
                If modID IsNot Nothing Then
                  If modID.SerialNumber IsNot Nothing Then
                    If IsReferenceModelController(modID.ModelID) AndAlso calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                      'Me module is a ET call add it to the calID or modID list
                      Dim refCalID As New ValtaRa.CalibratorID
                      refCalID.ModelID = modID.ModelID
                      refCalID.SerialNumber = modID.SerialNumber
                      refCalID.Manufacturer = modID.Manufacturer
                      ' The rewrite changes the reset point's own lists, so the second pass, the
                      ' validation and the reference rows all see the converted pair rather than
                      ' the original one.
                      resultPoint.ResetPoint.CalibratorID(resultPoint.ResetPoint.ModuleID.IndexOf(modID)) = refCalID
                      If Not calList.Contains(refCalID) Then calList.Add(refCalID)
                    Else
                      If Not modList.Contains(modID) Then modList.Add(modID)
                    End If
                  End If
                End If
              Next
            End If

            If resultPoint.ResetPoint.CalibratorID IsNot Nothing Then
              For Each calID In resultPoint.ResetPoint.CalibratorID
                Dim modID As ValtaRa.ModuleID = Nothing
                If IsReferenceModelController(calID.ModelID) AndAlso calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                  modID = _dbIOCalibrator.GetFirstConnectedCalModulFromCalID(calID, connection, transaction)
                  If modID Is Nothing Then
                    resultPoint.ResetPoint.ModuleID = Nothing
                  Else
                    resultPoint.ResetPoint.ModuleID(resultPoint.ResetPoint.CalibratorID.IndexOf(calID)) = modID
                  End If
                End If
                If modID IsNot Nothing AndAlso Not modList.Contains(modID) Then modList.Add(modID)
              Next

            End If

          Else
            If resultPoint.ResetPoint.ModuleID IsNot Nothing Then modList.AddRange(CollectUsedModules(resultPoint.ResetPoint.ModuleID))
          End If

        End If

      Next

      ' The batches are loaded only after the first pass because that pass can rewrite the very ID
      ' lists they are built from. Both DataSets are then handed to GetCalCodeFromCalID,
      ' GetModuleModelCode, IsExternal and GetCalModuleCodeFromCalID in the second pass, while
      ' GetCalibratorCodeFromModID is called without either.
      Dim calDs As DataSet = _dbIOCalibrator.GetAllCalCodeFromCalID(user, calList, connection, transaction)
      Dim modDs As DataSet = _dbIOCalibrator.GetAllCalModuleCodeFromCalID(user, modList, connection, transaction)

      ' Second pass, per point: validate references, complete missing uncertainties, insert the
      ' point row and then its reference rows. The reference rows of a point must follow its own
      ' insert, not the next point's, because they link through the largest CODE.
      For Each resultPoint In calnResult.ResultPoints

        ' Under _calRefOption a point that is not skipped needs at least one calibrator and one
        ' module on both the set and the reset side. Example: complete set references with an
        ' empty ResetPoint.ModuleID throw ReferenceRequired before this point's row is written,
        ' while the rows of earlier points stay in the transaction.
        If _calRefOption AndAlso Not resultPoint.IsSkipped Then
          If (resultPoint.SetPoint.CalibratorID Is Nothing _
          Or (resultPoint.SetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.SetPoint.CalibratorID.Count < 1)) _
          Or (resultPoint.SetPoint.ModuleID Is Nothing _
            Or (resultPoint.SetPoint.ModuleID IsNot Nothing AndAlso resultPoint.SetPoint.ModuleID.Count < 1)) _
          Or (resultPoint.ResetPoint.CalibratorID Is Nothing _
          Or (resultPoint.ResetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.ResetPoint.CalibratorID.Count < 1)) _
          Or (resultPoint.ResetPoint.ModuleID Is Nothing _
            Or (resultPoint.ResetPoint.ModuleID IsNot Nothing AndAlso resultPoint.ResetPoint.ModuleID.Count < 1)) Then
            Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("ReferenceRequired", "Calibrator and module reference is required for each testpoint!"))
          End If
        End If

        ' Runs only for an error-free reading whose Uncertainty.Reading is still 0.0, and only
        ' when _calibratorList is loaded; a point that already carries a nonzero uncertainty keeps
        ' it. ModuleUncertainty starts from a new empty list, so any earlier entries are
        ' discarded.
        If resultPoint.SetPoint.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError AndAlso resultPoint.SetPoint.Uncertainty.Reading = 0.0 AndAlso _calibratorList IsNot Nothing Then
          Try
            resultPoint.SetPoint.ModuleUncertainty = New List(Of ValtaRa.Value)
            If resultPoint.SetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.SetPoint.ModuleID IsNot Nothing Then
              ' Modules form the outer loop and calibrators the inner one: for each module the
              ' calibrators are tried in order until GetMeasModule returns something for the pair,
              ' and Exit For then moves on to the next module.
              For Each modID As ValtaRa.ModuleID In resultPoint.SetPoint.ModuleID
                For Each calID As ValtaRa.CalibratorID In resultPoint.SetPoint.CalibratorID
                  ' GetMeasModule receives the calibrator resolved from _calibratorList together
                  ' with the module identity; a Nothing result counts as a miss on this calibrator
                  ' and is handled in the Else branch.
                  Dim calModule As ValtaRa.MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                  If calModule IsNot Nothing Then
                    ' This module's value is replaced by a zero placeholder in ModuleUncertainty
                    ' when it is illegal, or when the point has more than one module and this
                    ' module's model has ExcludeUncertainty set. The placeholder keeps the list
                    ' aligned with ModuleID and adds nothing to Uncertainty. With a single module
                    ' a legal value is always counted.
                    Dim bOnlyOneUncertainty As Boolean = resultPoint.SetPoint.ModuleID.Count > 1 And calModule.Model.ExcludeUncertainty
                    ' Evaluated at the set value in the input unit, with
                    ' calnResult.InCalibratorTemp and RJTemp, and converted back to the input unit
                    ' by GetNewUnit before its Value is taken.
                    Dim moduleInputUncertainty As ValtaRa.Value = calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.SetPoint.Value), calnResult.InCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                    ' An illegal result for a Fixed, Dialog or FromCodeList input is retried
                    ' with DataIOMethod set to MEASURED. instruFunc is shared by every point and by
                    ' the caller, so the original method must be written back right after the
                    ' retry.
                    If moduleInputUncertainty.IsIllegalValue AndAlso (instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.Fixed _
                      OrElse instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.Dialog _
                      OrElse instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.FromCodeList) Then
                      Dim method As ValtaRa.Constants.IOMethods = instruFunc.Input.DataIOMethod
                      instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.MEASURED
                      moduleInputUncertainty = calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.SetPoint.Value), calnResult.InCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                      instruFunc.Input.DataIOMethod = method
                    End If
                    If Not bOnlyOneUncertainty AndAlso Not moduleInputUncertainty.IsIllegalValue Then
                      resultPoint.SetPoint.ModuleUncertainty.Add(moduleInputUncertainty)
                    Else
                      resultPoint.SetPoint.ModuleUncertainty.Add(New ValtaRa.Value(0.0, ValtaRa.Value.UseAwayFromZeroRounding))
                    End If
                    ' The total is recombined from the whole list after every module, with NaN
                    ' where the regular output path passes its resolution and with
                    ' calnResult.InputUncertainty, so after the loop it covers every module
                    ' processed. Example: modules M1 and M2 both found give two calls, the second
                    ' over both entries.
                    resultPoint.SetPoint.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, resultPoint.SetPoint.ModuleUncertainty, New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding), calnResult.InputUncertainty, resultPoint.SetPoint.ReadingStatus, eventResult.RoundAwayFromZero)
                    ' Exit For leaves only the calibrator loop; the module loop goes on, so every
                    ' module can add its own entry.
                    Exit For
                  Else
                    ' When no calibrator yields the module, only the miss on the last calibrator
                    ' records it: Uncertainty becomes NaN and one NaN entry keeps the list
                    ' aligned. IndexOf returns the first equal entry, so this test assumes
                    ' distinct calibrators. A later module that is found recombines the total and
                    ' replaces this NaN.
                    If resultPoint.SetPoint.CalibratorID.IndexOf(calID) = resultPoint.SetPoint.CalibratorID.Count - 1 Then
                      resultPoint.SetPoint.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                      resultPoint.SetPoint.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                    End If
                  End If 'If calModule IsNot Nothing Then
                Next
              Next
            Else
              ' Without either reference list the set uncertainty is NaN with a single NaN entry,
              ' and SETUNCERT is later written as DBNull.
              resultPoint.SetPoint.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              resultPoint.SetPoint.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
            End If
          Catch
            resultPoint.SetPoint.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
            resultPoint.SetPoint.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
          End Try
        End If

        ' Reset uncertainty follows the set-side steps: it is evaluated with the input function,
        ' the input unit and InCalibratorTemp at ResetPoint.Value, but combined with
        ' calnResult.OutputUncertainty instead of InputUncertainty.
        If resultPoint.ResetPoint.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError AndAlso resultPoint.ResetPoint.Uncertainty.Reading = 0.0 AndAlso _calibratorList IsNot Nothing Then
          Try
            resultPoint.ResetPoint.ModuleUncertainty = New List(Of ValtaRa.Value)
            If resultPoint.ResetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.ResetPoint.ModuleID IsNot Nothing Then
              For Each modID As ValtaRa.ModuleID In resultPoint.ResetPoint.ModuleID
                For Each calID As ValtaRa.CalibratorID In resultPoint.ResetPoint.CalibratorID
                  Dim calModule As ValtaRa.MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                  If calModule IsNot Nothing Then
                    Dim bOnlyOneUncertainty As Boolean = resultPoint.ResetPoint.ModuleID.Count > 1 And calModule.Model.ExcludeUncertainty
                    Dim moduleOutputUncertainty As ValtaRa.Value = calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.ResetPoint.Value), calnResult.InCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                    If moduleOutputUncertainty.IsIllegalValue AndAlso (instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.Fixed _
                      OrElse instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.Dialog _
                      OrElse instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.FromCodeList) Then
                      Dim method As ValtaRa.Constants.IOMethods = instruFunc.Input.DataIOMethod
                      instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.MEASURED
                      moduleOutputUncertainty = calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.ResetPoint.Value), calnResult.InCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                      instruFunc.Input.DataIOMethod = method
                    End If
                    If Not bOnlyOneUncertainty AndAlso Not moduleOutputUncertainty.IsIllegalValue Then
                      resultPoint.ResetPoint.ModuleUncertainty.Add(moduleOutputUncertainty)
                    Else
                      resultPoint.ResetPoint.ModuleUncertainty.Add(New ValtaRa.Value(0.0, ValtaRa.Value.UseAwayFromZeroRounding))
                    End If
                    ' The reset total uses calnResult.OutputUncertainty; otherwise the combination
                    ' matches the set point and is likewise recomputed after each module.
                    resultPoint.ResetPoint.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, resultPoint.ResetPoint.ModuleUncertainty, New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding), calnResult.OutputUncertainty, resultPoint.ResetPoint.ReadingStatus, eventResult.RoundAwayFromZero)
                    Exit For
                  Else
                    If resultPoint.ResetPoint.CalibratorID.IndexOf(calID) = resultPoint.ResetPoint.CalibratorID.Count - 1 Then
                      resultPoint.ResetPoint.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                      resultPoint.ResetPoint.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                    End If
                  End If 'If calModule IsNot Nothing Then
                Next
              Next
            Else
              resultPoint.ResetPoint.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              resultPoint.ResetPoint.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
            End If
          Catch
            resultPoint.ResetPoint.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
            resultPoint.ResetPoint.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
          End Try
        End If

        ' Point-row parameters are set by name on the shared command; each assignment replaces the
        ' previous point's value.
        cmdInsertSwitchResultPoint.Parameters("REPEATCODE").Value = repeatCode

        ' Value and resolution are stored only for an error-free reading; the status code is
        ' written next in every case, so a failed reading still leaves its status in the row.
        If resultPoint.SetPoint.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError Then
          cmdInsertSwitchResultPoint.Parameters("SETVALUE").Value = resultPoint.SetPoint.Value.RawReading
          cmdInsertSwitchResultPoint.Parameters("SETRESOL").Value = resultPoint.SetPoint.Value.Resolution
        Else
          cmdInsertSwitchResultPoint.Parameters("SETVALUE").Value = System.DBNull.Value
          cmdInsertSwitchResultPoint.Parameters("SETRESOL").Value = System.DBNull.Value
        End If

        cmdInsertSwitchResultPoint.Parameters("SETREADINGSTATUSCODE").Value = resultPoint.SetPoint.ReadingStatus

        ' Always DBNull on the point row; per-module uncertainties are kept in the reference rows
        ' instead.
        cmdInsertSwitchResultPoint.Parameters("SETMODULEUNCERTAINTY").Value = System.DBNull.Value

        ' A 0.0 uncertainty counts as absent and is stored as DBNull like an illegal one, the same
        ' 0.0 convention that decides above whether it is computed at all.
        If resultPoint.SetPoint.Uncertainty.IsIllegalValue OrElse resultPoint.SetPoint.Uncertainty.RawReading = 0.0 Then
          cmdInsertSwitchResultPoint.Parameters("SETUNCERT").Value = System.DBNull.Value
        Else
          cmdInsertSwitchResultPoint.Parameters("SETUNCERT").Value = resultPoint.SetPoint.Uncertainty.RawReading
        End If

        ' Declared once per point and reused by the reset calculation below, which reassigns it
        ' before use.
        Dim standardDeviation As ValtaRa.Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        Try
          ' Only the first two averaged repeats are candidates. Example: phases [A, B] with this
          ' repeat in phase B give index 1; three entries matching only in the third give -1 and a
          ' NaN deviation. For switches the deviation always comes from the entry's FirstPoint.
          Dim pointIndex As Integer = -1
          If average.Count > 0 Then
            If calnResult.CalnPhase = average(0).CalnPhase Then
              pointIndex = 0
            ElseIf average.Count > 1 AndAlso calnResult.CalnPhase = average(1).CalnPhase Then
              pointIndex = 1
            End If
          End If
          If pointIndex = 0 OrElse pointIndex = 1 Then
            ' The cast to ResultPointSwitch fails for any other point type; that failure lands in
            ' the Catch and the expanded uncertainty becomes NaN.
            standardDeviation = CType(average(pointIndex).ResultPoints.FirstPoint, ValtaRa.ResultPointSwitch).AbsoluteSetStandardDeviation
          Else
            standardDeviation = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
          End If
          ' SwitchExpandedUncertainty combines the set point, InputUncertainty and the deviation;
          ' its RawReading goes through resultPoint.Error with the display error type and is
          ' wrapped as a Value rounded per the event. Any failure yields NaN and so DBNull.
          resultPoint.SetExpandedUncertainty = New ValtaRa.Value(resultPoint.Error(True, instruFunc.ErrCalculation.DisplayErrorType,
                                                                                         instruFunc.ErrCalculation.SwitchExpandedUncertainty(True, resultPoint.SetPoint, calnResult.InputUncertainty, standardDeviation).RawReading),
                                                                                         eventResult.RoundAwayFromZero)
        Catch
          resultPoint.SetExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        End Try
        ' Only IsIllegalValue is tested here, without the 0.0 check applied to SETUNCERT.
        If resultPoint.SetExpandedUncertainty.IsIllegalValue Then
          cmdInsertSwitchResultPoint.Parameters("SETEXPANDEDUNCERTAINTY").Value = System.DBNull.Value
        Else
          cmdInsertSwitchResultPoint.Parameters("SETEXPANDEDUNCERTAINTY").Value = resultPoint.SetExpandedUncertainty.RawReading
        End If

        ' AbsSetPointDeviation is read without a Try, unlike the signed deviation further down.
        If resultPoint.AbsSetPointDeviation.IsIllegalValue Then
          cmdInsertSwitchResultPoint.Parameters("ABSOLUTESETERROR").Value = System.DBNull.Value
        Else
          cmdInsertSwitchResultPoint.Parameters("ABSOLUTESETERROR").Value = resultPoint.AbsSetPointDeviation.RawReading
        End If
        ' A Stability of 0 is stored as Undefined. Any other number is cast to
        ' CalnPntStabilityModes, and since an enum conversion does not check range, an unlisted
        ' number is stored as it is.
        If resultPoint.SetPoint.Stability = 0 Then
          cmdInsertSwitchResultPoint.Parameters("SETSTABILITY").Value = ValtaRa.Constants.CalnPntStabilityModes.Undefined
        Else
          cmdInsertSwitchResultPoint.Parameters("SETSTABILITY").Value = CType(resultPoint.SetPoint.Stability, ValtaRa.Constants.CalnPntStabilityModes)
        End If

        ' Written as the constant 1 for every switch point, on both the set and the reset side.
        cmdInsertSwitchResultPoint.Parameters("SETERRCALC").Value = 1

        ' Reading SetPointDeviation may throw, so value and resolution are set, or nulled,
        ' together as a pair.
        Try
          If resultPoint.SetPointDeviation.IsIllegalValue Then
            cmdInsertSwitchResultPoint.Parameters("SETERRORVALUE").Value = System.DBNull.Value
            cmdInsertSwitchResultPoint.Parameters("SETERRORVALUERESOL").Value = System.DBNull.Value
          Else
            cmdInsertSwitchResultPoint.Parameters("SETERRORVALUE").Value = resultPoint.SetPointDeviation.RawReading
            cmdInsertSwitchResultPoint.Parameters("SETERRORVALUERESOL").Value = resultPoint.SetPointDeviation.Resolution
          End If
        Catch
          cmdInsertSwitchResultPoint.Parameters("SETERRORVALUE").Value = System.DBNull.Value
          cmdInsertSwitchResultPoint.Parameters("SETERRORVALUERESOL").Value = System.DBNull.Value
        End Try

        ' SetPointPassed is read without a Try, so an exception from it propagates to the caller.
        cmdInsertSwitchResultPoint.Parameters("SETPASSED").Value = resultPoint.SetPointPassed

        ' Reset-side columns mirror the set side, using ResetPoint, the reset deviations and
        ' ResetPointPassed.
        If resultPoint.ResetPoint.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError Then
          cmdInsertSwitchResultPoint.Parameters("RESETVALUE").Value = resultPoint.ResetPoint.Value.RawReading
          cmdInsertSwitchResultPoint.Parameters("RESETRESOL").Value = resultPoint.ResetPoint.Value.Resolution
        Else
          cmdInsertSwitchResultPoint.Parameters("RESETVALUE").Value = System.DBNull.Value
          cmdInsertSwitchResultPoint.Parameters("RESETRESOL").Value = System.DBNull.Value
        End If

        cmdInsertSwitchResultPoint.Parameters("RESETREADINGSTATUSCODE").Value = resultPoint.ResetPoint.ReadingStatus

        ' Like SETMODULEUNCERTAINTY, always DBNull on the point row.
        cmdInsertSwitchResultPoint.Parameters("RESETMODULEUNCERTAINTY").Value = System.DBNull.Value

        If resultPoint.ResetPoint.Uncertainty.IsIllegalValue OrElse resultPoint.ResetPoint.Uncertainty.RawReading = 0.0 Then
          cmdInsertSwitchResultPoint.Parameters("RESETUNCERT").Value = System.DBNull.Value
        Else
          cmdInsertSwitchResultPoint.Parameters("RESETUNCERT").Value = resultPoint.ResetPoint.Uncertainty.RawReading
        End If

        ' The reset deviation comes from the same averaged entry, but from
        ' AbsoluteResetStandardDeviation of its FirstPoint. The combination uses
        ' OutputUncertainty, and Error receives False where the set side passes True.
        Try
          Dim pointIndex As Integer = -1
          If average.Count > 0 Then
            If calnResult.CalnPhase = average(0).CalnPhase Then
              pointIndex = 0
            ElseIf average.Count > 1 AndAlso calnResult.CalnPhase = average(1).CalnPhase Then
              pointIndex = 1
            End If
          End If
          If pointIndex = 0 OrElse pointIndex = 1 Then
            standardDeviation = CType(average(pointIndex).ResultPoints.FirstPoint, ValtaRa.ResultPointSwitch).AbsoluteResetStandardDeviation
          Else
            standardDeviation = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
          End If
          resultPoint.ResetExpandedUncertainty = New ValtaRa.Value(resultPoint.Error(False, instruFunc.ErrCalculation.DisplayErrorType,
                                                                                           instruFunc.ErrCalculation.SwitchExpandedUncertainty(True, resultPoint.ResetPoint, calnResult.OutputUncertainty, standardDeviation).RawReading),
                                                                                           eventResult.RoundAwayFromZero)
        Catch
          resultPoint.ResetExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
        End Try
        If resultPoint.ResetExpandedUncertainty.IsIllegalValue Then
          cmdInsertSwitchResultPoint.Parameters("RESETEXPANDEDUNCERTAINTY").Value = System.DBNull.Value
        Else
          cmdInsertSwitchResultPoint.Parameters("RESETEXPANDEDUNCERTAINTY").Value = resultPoint.ResetExpandedUncertainty.RawReading
        End If

        If resultPoint.AbsResetPointDeviation.IsIllegalValue Then
          cmdInsertSwitchResultPoint.Parameters("ABSOLUTERESETERROR").Value = System.DBNull.Value
        Else
          cmdInsertSwitchResultPoint.Parameters("ABSOLUTERESETERROR").Value = resultPoint.AbsResetPointDeviation.RawReading
        End If

        If resultPoint.ResetPoint.Stability = 0 Then
          cmdInsertSwitchResultPoint.Parameters("RESETSTABILITY").Value = ValtaRa.Constants.CalnPntStabilityModes.Undefined
        Else
          cmdInsertSwitchResultPoint.Parameters("RESETSTABILITY").Value = CType(resultPoint.ResetPoint.Stability, ValtaRa.Constants.CalnPntStabilityModes)
        End If

        cmdInsertSwitchResultPoint.Parameters("RESETERRCALC").Value = 1

        ' Both reset error columns fall back to DBNull together when ResetPointDeviation is
        ' illegal or its getter throws.
        Try
          If resultPoint.ResetPointDeviation.IsIllegalValue Then
            cmdInsertSwitchResultPoint.Parameters("RESETERRORVALUE").Value = System.DBNull.Value
            cmdInsertSwitchResultPoint.Parameters("RESETERRORVALUERESOL").Value = System.DBNull.Value
          Else
            cmdInsertSwitchResultPoint.Parameters("RESETERRORVALUE").Value = resultPoint.ResetPointDeviation.RawReading
            cmdInsertSwitchResultPoint.Parameters("RESETERRORVALUERESOL").Value = resultPoint.ResetPointDeviation.Resolution
          End If
        Catch
          cmdInsertSwitchResultPoint.Parameters("RESETERRORVALUE").Value = System.DBNull.Value
          cmdInsertSwitchResultPoint.Parameters("RESETERRORVALUERESOL").Value = System.DBNull.Value
        End Try

        cmdInsertSwitchResultPoint.Parameters("RESETPASSED").Value = resultPoint.ResetPointPassed

        ' Nothing and an empty remark are both stored as DBNull.
        If resultPoint.Remark IsNot Nothing AndAlso resultPoint.Remark.Length > 0 Then
          cmdInsertSwitchResultPoint.Parameters("REMARK").Value = resultPoint.Remark
        Else
          cmdInsertSwitchResultPoint.Parameters("REMARK").Value = System.DBNull.Value
        End If

        ' The point row must be inserted before the reference rows below, which take the largest
        ' CODE in SWITCHRESULTPOINT as this point's code.
        cmdInsertSwitchResultPoint.ExecuteNonQuery()

        ' Both SQL forms link each reference row to MAX(CODE) of SWITCHRESULTPOINT, the row just
        ' inserted as long as no higher code appears in between; Oracle gets a scalar subquery
        ' inside VALUES, other databases an INSERT ... SELECT. OleDb binds '?' markers by
        ' position, so each command below must add ISSETPOINT, CALIBRATORCODE, CALMODULECODE and
        ' MODULEUNCERTAINTY in exactly this order; the parameter names play no part in matching.
        Dim sb As New System.Text.StringBuilder
        If ValleRo.Helpers.IsOracle Then
          sb.Append("INSERT INTO SWITCHRESULTPOINTREFERENCES(SWITCHRESULTPOINTCODE, ISSETPOINT, CALIBRATORCODE, CALMODULECODE, MODULEUNCERTAINTY) VALUES ((SELECT MAX(CODE) FROM SWITCHRESULTPOINT),(?),(?),(?),(?))")
        Else
          sb.Append("INSERT INTO SWITCHRESULTPOINTREFERENCES(SWITCHRESULTPOINTCODE, ISSETPOINT, CALIBRATORCODE, CALMODULECODE, MODULEUNCERTAINTY) SELECT MAX(CODE),?,?,?,? FROM SWITCHRESULTPOINT")
        End If

        ' With modules, each module gets a row with the code of its owning calibrator, and every
        ' calibrator code no module row claimed gets a calibrator-only row afterwards. Example:
        ' calibrator codes 10 and 20 with one module owned by 10 give a module row carrying 10 and
        ' then a row for 20 with no module.
        If resultPoint.SetPoint.ModuleID IsNot Nothing Then

          ' All calibrator codes of the set point, looked up through calDs; under _calRefOption a
          ' missing code throws, otherwise that calibrator simply gets no row of its own.
          Dim calCodesToSave As New ArrayList
          For Each calID As ValtaRa.CalibratorID In resultPoint.SetPoint.CalibratorID
            Dim calCode As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
            If calCode IsNot Nothing AndAlso calCode IsNot System.DBNull.Value Then
              calCodesToSave.Add(calCode)
            ElseIf _calRefOption AndAlso (calCode Is Nothing Or calCode Is System.DBNull.Value) AndAlso resultPoint.SetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.SetPoint.CalibratorID.Count > 0 Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
            End If
          Next

          For Each modID As ValtaRa.ModuleID In resultPoint.SetPoint.ModuleID
            Dim cmd As System.Data.IDbCommand
            ' A fresh command per row, bound to the caller's connection and transaction; the casts
            ' require both to be OleDb objects.
            cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
            Dim pISSETPOINTID As New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.Integer)
            pISSETPOINTID.Value = 1
            cmd.Parameters.Add(pISSETPOINTID)
            ' The calibrator code comes from the module's own lookup, not from its paired
            ' CalibratorID entry. An external module model without such a code is stored with
            ' CALIBRATORCODE DBNull; otherwise the code is bound as returned and removed from
            ' calCodesToSave so that calibrator is not written a second time.
            Dim retVal As Object = _dbIOCalibrator.GetCalibratorCodeFromModID(modID, connection, transaction)
            Dim modelCode As Integer = _dbIOCalibrator.GetModuleModelCode(modID.ModelID, modID.Manufacturer, connection, transaction, modID.SerialNumber, modDs)
            ' GetModuleModelCode runs for every module, while IsExternal is evaluated only when no
            ' calibrator code was found, since AndAlso stops at the first False.
            If (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso _dbIOCalibrator.IsExternal(modelCode, connection, transaction, modDs) Then
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = System.DBNull.Value
              cmd.Parameters.Add(pCALIBRATORCODE)
            Else
              ' The check also requires CalibratorID to be non-empty, so a module with no owning
              ' calibrator throws only when the point lists calibrators.
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.SetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.SetPoint.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
              End If
              ' ArrayList.Remove drops the first element equal to retVal and ignores a missing
              ' one. Boxed numbers are equal only when type and value both match, so both lookups
              ' must return the code in the same numeric type for the removal to take effect.
              calCodesToSave.Remove(retVal)
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = retVal
              cmd.Parameters.Add(pCALIBRATORCODE)
            End If
            ' retVal is reused for the module's own code, looked up through modDs.
            retVal = _dbIOCalibrator.GetCalModuleCodeFromCalID(modID, connection, transaction, modDs)

            ' Under _calRefOption a module without a module code throws; without the option its
            ' missing code is bound as returned.
            If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.SetPoint.ModuleID IsNot Nothing AndAlso resultPoint.SetPoint.ModuleID.Count > 0 Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
            End If
            Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
            pCALMODULECODE.Value = retVal
            cmd.Parameters.Add(pCALMODULECODE)

            ' The module's uncertainty is picked by its position in ModuleID, relying on the list
            ' built above having one entry per module in the same order. An empty list, a position
            ' past its end or an illegal entry gives DBNull; only IsIllegalValue is tested, not
            ' 0.0. Example: ModuleID [M0, M1] with entries [0.02, an illegal value] stores 0.02
            ' for M0 and DBNull for M1.
            If resultPoint.SetPoint.ModuleUncertainty Is Nothing OrElse resultPoint.SetPoint.ModuleUncertainty.Count = 0 Then
              Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
              pMODULEUNCERTAINTY.Value = System.DBNull.Value
              cmd.Parameters.Add(pMODULEUNCERTAINTY)
            Else
              If resultPoint.SetPoint.ModuleUncertainty Is Nothing Then
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              ElseIf resultPoint.SetPoint.ModuleID.IndexOf(modID) >= resultPoint.SetPoint.ModuleUncertainty.Count OrElse resultPoint.SetPoint.ModuleUncertainty(resultPoint.SetPoint.ModuleID.IndexOf(modID)).IsIllegalValue Then
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              Else
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                ' The Value object itself is bound here, not its RawReading.
                pMODULEUNCERTAINTY.Value = resultPoint.SetPoint.ModuleUncertainty(resultPoint.SetPoint.ModuleID.IndexOf(modID))
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              End If
            End If

            cmd.ExecuteNonQuery()
          Next

          ' Calibrators no module row claimed are stored as calibrator-only rows with ISSETPOINT 1
          ' and both module columns DBNull.
          If calCodesToSave.Count > 0 Then
            For Each calCode As Object In calCodesToSave
              Dim cmd As System.Data.IDbCommand
              ' Each calibrator-only row gets its own command, with the same positional parameter
              ' order as the module rows.
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim pISSETPOINTID As New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.Integer)
              pISSETPOINTID.Value = 1
              cmd.Parameters.Add(pISSETPOINTID)
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = calCode
              cmd.Parameters.Add(pCALIBRATORCODE)
              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = System.DBNull.Value
              cmd.Parameters.Add(pCALMODULECODE)

              Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
              pMODULEUNCERTAINTY.Value = System.DBNull.Value
              cmd.Parameters.Add(pMODULEUNCERTAINTY)

              cmd.ExecuteNonQuery()
            Next
          End If
        ElseIf resultPoint.SetPoint.CalibratorID IsNot Nothing Then
          ' Without a module list every set calibrator gets one row with module code and module
          ' uncertainty DBNull; this is also where a point lands when the first pass dropped its
          ' ModuleID list.
          For Each calID As ValtaRa.CalibratorID In resultPoint.SetPoint.CalibratorID
            Dim cmd As System.Data.IDbCommand
            cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
            Dim pISSETPOINTID As New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.Integer)
            pISSETPOINTID.Value = 1
            cmd.Parameters.Add(pISSETPOINTID)
            Dim retVal As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
            If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.SetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.SetPoint.CalibratorID.Count > 0 Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
            End If
            Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
            pCALIBRATORCODE.Value = retVal
            cmd.Parameters.Add(pCALIBRATORCODE)
            Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
            pCALMODULECODE.Value = System.DBNull.Value
            cmd.Parameters.Add(pCALMODULECODE)
            Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
            pMODULEUNCERTAINTY.Value = System.DBNull.Value
            cmd.Parameters.Add(pMODULEUNCERTAINTY)

            cmd.ExecuteNonQuery()
          Next
        End If

        ' Reset references follow the same rules with ISSETPOINT 0, using the reset lists and
        ' ResetPoint.ModuleUncertainty, and they are written after all set references of the
        ' point.
        If resultPoint.ResetPoint.ModuleID IsNot Nothing Then

          Dim calCodesToSave As New ArrayList
          For Each calID As ValtaRa.CalibratorID In resultPoint.ResetPoint.CalibratorID
            Dim calCode As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
            If calCode IsNot Nothing AndAlso calCode IsNot System.DBNull.Value Then
              calCodesToSave.Add(calCode)
            ElseIf _calRefOption AndAlso (calCode Is Nothing Or calCode Is System.DBNull.Value) AndAlso resultPoint.ResetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.ResetPoint.CalibratorID.Count > 0 Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
            End If
          Next

          For Each modID As ValtaRa.ModuleID In resultPoint.ResetPoint.ModuleID
            Dim cmd As System.Data.IDbCommand
            cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
            Dim pISSETPOINTID As New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.Integer)
            ' ISSETPOINT 0 distinguishes these reset rows from the set rows in the same reference
            ' table.
            pISSETPOINTID.Value = 0
            cmd.Parameters.Add(pISSETPOINTID)
            Dim retVal As Object = _dbIOCalibrator.GetCalibratorCodeFromModID(modID, connection, transaction)
            Dim modelCode As Integer = _dbIOCalibrator.GetModuleModelCode(modID.ModelID, modID.Manufacturer, connection, transaction, modID.SerialNumber, modDs)
            If (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso _dbIOCalibrator.IsExternal(modelCode, connection, transaction, modDs) Then
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = System.DBNull.Value
              cmd.Parameters.Add(pCALIBRATORCODE)
            Else
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.ResetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.ResetPoint.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
              End If
              ' Same removal as on the set side, against this reset side's own calCodesToSave.
              calCodesToSave.Remove(retVal)
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = retVal
              cmd.Parameters.Add(pCALIBRATORCODE)
            End If

            retVal = _dbIOCalibrator.GetCalModuleCodeFromCalID(modID, connection, transaction, modDs)
            If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.ResetPoint.ModuleID IsNot Nothing AndAlso resultPoint.ResetPoint.ModuleID.Count > 0 Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
            End If
            Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
            pCALMODULECODE.Value = retVal
            cmd.Parameters.Add(pCALMODULECODE)
            If resultPoint.ResetPoint.ModuleUncertainty Is Nothing OrElse resultPoint.ResetPoint.ModuleUncertainty.Count = 0 Then
              Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
              pMODULEUNCERTAINTY.Value = System.DBNull.Value
              cmd.Parameters.Add(pMODULEUNCERTAINTY)
            Else
              If resultPoint.ResetPoint.ModuleUncertainty Is Nothing Then
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              ElseIf resultPoint.ResetPoint.ModuleID.IndexOf(modID) >= resultPoint.ResetPoint.ModuleUncertainty.Count OrElse resultPoint.ResetPoint.ModuleUncertainty(resultPoint.ResetPoint.ModuleID.IndexOf(modID)).IsIllegalValue Then
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              Else
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = resultPoint.ResetPoint.ModuleUncertainty(resultPoint.ResetPoint.ModuleID.IndexOf(modID))
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              End If
            End If
            cmd.ExecuteNonQuery()
          Next

          If calCodesToSave.Count > 0 Then
            For Each calCode As Object In calCodesToSave
              Dim cmd As System.Data.IDbCommand
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim pISSETPOINTID As New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.Integer)
              pISSETPOINTID.Value = 0
              cmd.Parameters.Add(pISSETPOINTID)
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = calCode
              cmd.Parameters.Add(pCALIBRATORCODE)
              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = System.DBNull.Value
              cmd.Parameters.Add(pCALMODULECODE)
              Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
              pMODULEUNCERTAINTY.Value = System.DBNull.Value
              cmd.Parameters.Add(pMODULEUNCERTAINTY)

              cmd.ExecuteNonQuery()
            Next
          End If
        ElseIf resultPoint.ResetPoint.CalibratorID IsNot Nothing Then
          ' Reset calibrators without a module list each get a row with DBNull module columns.
          For Each calID As ValtaRa.CalibratorID In resultPoint.ResetPoint.CalibratorID
            Dim cmd As System.Data.IDbCommand
            cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
            Dim pISSETPOINTID As New System.Data.OleDb.OleDbParameter("ISSETPOINT", System.Data.OleDb.OleDbType.Integer)
            pISSETPOINTID.Value = 0
            cmd.Parameters.Add(pISSETPOINTID)
            Dim retVal As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
            If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.ResetPoint.CalibratorID IsNot Nothing AndAlso resultPoint.ResetPoint.CalibratorID.Count > 0 Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
            End If
            Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
            pCALIBRATORCODE.Value = retVal
            cmd.Parameters.Add(pCALIBRATORCODE)
            Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
            pCALMODULECODE.Value = System.DBNull.Value
            cmd.Parameters.Add(pCALMODULECODE)
            Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
            pMODULEUNCERTAINTY.Value = System.DBNull.Value
            cmd.Parameters.Add(pMODULEUNCERTAINTY)

            cmd.ExecuteNonQuery()
          Next
        End If

      Next

    Else
      ' Scale points use their own command, derive their uncertainties partly from sibling repeats
      ' and link weights instead of calibrator reference rows; no batched DataSets are loaded on
      ' this path.
      If calnResult.IsScale Then

        Dim parameters As System.Data.OleDb.OleDbParameterCollection = cmdInsertScalePoint.Parameters
        ' Cleared once before the loop; each point overwrites every parameter used below.
        AldeNex.Helpers.ClearParameters(parameters)

        cmdInsertScalePoint.Connection = connection
        cmdInsertScalePoint.Transaction = transaction

        ' The repeats in eventResult.Repeats with the same phase supply eccentricity,
        ' repeatability and hysteresis data. When several repeats of one type share the phase, the
        ' last one wins; a missing type leaves its variable Nothing and skips that component
        ' below.
        Dim iRepeatType As ValtaRa.CalnRepeatResult = Nothing
        Dim ecRepeatType As ValtaRa.CalnRepeatResult = Nothing
        Dim hyRepeatType As ValtaRa.CalnRepeatResult = Nothing
        Dim calnRepeatResult As ValtaRa.CalnRepeatResult

        For Each calnRepeatResult In eventResult.Repeats
          If calnResult.CalnPhase = calnRepeatResult.CalnPhase AndAlso calnRepeatResult.RepeatType = ValtaRa.Constants.RepeatTypes.Eccentricity Then
            ecRepeatType = calnRepeatResult
          ElseIf calnResult.CalnPhase = calnRepeatResult.CalnPhase AndAlso calnRepeatResult.RepeatType = ValtaRa.Constants.RepeatTypes.Repeatability Then
            iRepeatType = calnRepeatResult
          ElseIf calnResult.CalnPhase = calnRepeatResult.CalnPhase AndAlso calnRepeatResult.RepeatType = ValtaRa.Constants.RepeatTypes.DetermineHysteresis Then
            hyRepeatType = calnRepeatResult
          End If
        Next

        ' Each scale point first completes its input and output uncertainties, then writes its row
        ' and finally its weight rows.
        For Each resultPoint As ValtaRa.ResultPointScale In calnResult.ResultPoints

          ' Input uncertainty is recomputed when the reading has no error and its uncertainty is
          ' illegal or 0.0, while the switch and regular paths test only for 0.0. The two
          ' ScaleLoadUncertainty calls share the module list: with 0.0 and Nothing they give the
          ' module part, with the substitution load uncertainty and calnResult.InputUncertainty
          ' they give the total.
          If (resultPoint.InputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError AndAlso (resultPoint.InputVar.Uncertainty.IsIllegalValue Or resultPoint.InputVar.Uncertainty.Reading = 0.0)) AndAlso _calibratorList IsNot Nothing Then
            Try
              ' Each module adds the value from the first calibrator holding it, and a module
              ' found on none adds nothing, so this list is not aligned with ModuleID. On scale
              ' points ModuleUncertainty is a single Value, not a list.
              Dim inputUncertaintyList As New ArrayList
              If resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.ModuleID IsNot Nothing Then
                For Each modID As ValtaRa.ModuleID In resultPoint.InputVar.ModuleID
                  For Each calID As ValtaRa.CalibratorID In resultPoint.InputVar.CalibratorID
                    Dim calModule As ValtaRa.MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                    If calModule IsNot Nothing Then
                      ' Both temperature arguments are Nothing for scale points; the value is
                      ' taken at the input reading in the input unit.
                      inputUncertaintyList.Add(calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.InputVar.Value), Nothing, Nothing, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value)
                      Exit For
                    End If
                  Next
                Next
                resultPoint.InputVar.ModuleUncertainty = instruFunc.ErrCalculation.ScaleLoadUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, inputUncertaintyList, 0.0, Nothing, eventResult.RoundAwayFromZero)
                resultPoint.InputVar.Uncertainty = instruFunc.ErrCalculation.ScaleLoadUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, inputUncertaintyList, resultPoint.SubstitutionLoadUncertainty.RawReading, calnResult.InputUncertainty, eventResult.RoundAwayFromZero)
              Else
                ' Without reference lists the total is still computed, from an empty module list
                ' plus the substitution and input uncertainties, while the module part is NaN and
                ' later stored as DBNull.
                resultPoint.InputVar.Uncertainty = instruFunc.ErrCalculation.ScaleLoadUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, inputUncertaintyList, resultPoint.SubstitutionLoadUncertainty.RawReading, calnResult.InputUncertainty, eventResult.RoundAwayFromZero)
                resultPoint.InputVar.ModuleUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              End If

            Catch
              ' A failure marks both input values NaN; the row is still written, with them as
              ' DBNull.
              resultPoint.InputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              resultPoint.InputVar.ModuleUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
            End Try
          End If

          ' Output components are recomputed only for an error-free reading whose uncertainty is
          ' illegal or 0.0. Each repeat-based component is set only when its sibling repeat was
          ' found; otherwise the point keeps its current value.
          If resultPoint.OutputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError Then
            If resultPoint.OutputVar.Uncertainty.IsIllegalValue Or resultPoint.OutputVar.Uncertainty.Reading = 0.0 Then
              ' These components use eventResult.InstruFunction's ErrCalculation, while the
              ' display uncertainty below uses the instruFunc argument.
              If ecRepeatType IsNot Nothing Then resultPoint.EccentricityUncertainty = eventResult.InstruFunction.ErrCalculation.ScaleEccentricityUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, ecRepeatType, eventResult.RoundAwayFromZero)
              ' The repeatability component is the only one here computed without the event's
              ' rounding flag.
              If iRepeatType IsNot Nothing Then resultPoint.RepeatabilityUncertainty = eventResult.InstruFunction.ErrCalculation.ScaleRepeatabilityUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, iRepeatType)
              If hyRepeatType IsNot Nothing Then resultPoint.HysteresisUncertainty = eventResult.InstruFunction.ErrCalculation.ScaleHysteresisUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, hyRepeatType, eventResult.RoundAwayFromZero)
              ' Resolution components exist only for DigitalReadOut and CircularScale outputs;
              ' other categories get NaN, stored as DBNull. All components are assigned onto
              ' resultPoint before ScaleDisplayUncertainty is handed that same point.
              If eventResult.InstruFunction.Output.Category = ValtaRa.Constants.Categories.DigitalReadOut _
                Or eventResult.InstruFunction.Output.Category = ValtaRa.Constants.Categories.CircularScale Then
                resultPoint.NoLoadResolutionUncertainty = eventResult.InstruFunction.ErrCalculation.ScaleNoLoadResolutionUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, eventResult.RoundAwayFromZero)
                resultPoint.LoadResolutionUncertainty = eventResult.InstruFunction.ErrCalculation.ScaleLoadResolutionUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, eventResult.RoundAwayFromZero)
              Else
                resultPoint.NoLoadResolutionUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                resultPoint.LoadResolutionUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              End If

              Try
                ' A failing display calculation sets both the output uncertainty and the output
                ' module uncertainty to NaN.
                resultPoint.OutputVar.Uncertainty = instruFunc.ErrCalculation.ScaleDisplayUncertainty(CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale), resultPoint, calnResult.OutputUncertainty, eventResult.RoundAwayFromZero)
              Catch
                resultPoint.OutputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                resultPoint.OutputVar.ModuleUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              End Try
            End If
          End If

          ' Scale row parameters; point number and centric flag are copied as they are.
          cmdInsertScalePoint.Parameters("REPEATCODE").Value = repeatCode
          cmdInsertScalePoint.Parameters("POINTNO").Value = resultPoint.PointNumber
          cmdInsertScalePoint.Parameters("CENTRICPOINT").Value = resultPoint.IsCentricPoint

          ' Tare, substitution load, its uncertainty and additional weight are bound as Value
          ' objects rather than RawReading, and an illegal or 0.0 value becomes DBNull. Example: a
          ' point without tare, 0.0, gets TAREWEIGHT = DBNull.
          If resultPoint.TareWeight.IsIllegalValue OrElse resultPoint.TareWeight.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("TAREWEIGHT").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("TAREWEIGHT").Value = resultPoint.TareWeight
          End If

          If resultPoint.SubstitutionLoad.IsIllegalValue OrElse resultPoint.SubstitutionLoad.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("SUBSTITUTIONLOAD").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("SUBSTITUTIONLOAD").Value = resultPoint.SubstitutionLoad
          End If

          If resultPoint.SubstitutionLoadUncertainty.IsIllegalValue OrElse resultPoint.SubstitutionLoadUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("SUBSTITUTIONLOADUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("SUBSTITUTIONLOADUNCERTAINTY").Value = resultPoint.SubstitutionLoadUncertainty
          End If

          If resultPoint.AdditionalWeight.IsIllegalValue OrElse resultPoint.AdditionalWeight.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("ADDITIONALWEIGHT").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("ADDITIONALWEIGHT").Value = resultPoint.AdditionalWeight
          End If

          ' Value and resolution are stored only for an error-free status and a legal value; the
          ' status code is written in every case.
          If resultPoint.InputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError And Not resultPoint.InputVar.Value.IsIllegalValue Then
            cmdInsertScalePoint.Parameters("INPUT").Value = resultPoint.InputVar.Value.RawReading
            cmdInsertScalePoint.Parameters("INPUTRESOL").Value = resultPoint.InputVar.Value.Resolution
          Else
            cmdInsertScalePoint.Parameters("INPUT").Value = System.DBNull.Value
            cmdInsertScalePoint.Parameters("INPUTRESOL").Value = System.DBNull.Value
          End If

          cmdInsertScalePoint.Parameters("INPUTREADINGSTATUSCODE").Value = resultPoint.InputVar.ReadingStatus

          ' IWEIGHTUNCERTAINTY receives the module part from the first ScaleLoadUncertainty call,
          ' IUNCERT the total from the second.
          If resultPoint.InputVar.ModuleUncertainty.IsIllegalValue OrElse resultPoint.InputVar.ModuleUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("IWEIGHTUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("IWEIGHTUNCERTAINTY").Value = resultPoint.InputVar.ModuleUncertainty.RawReading
          End If

          If resultPoint.InputVar.Uncertainty.IsIllegalValue OrElse resultPoint.InputVar.Uncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("IUNCERT").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("IUNCERT").Value = resultPoint.InputVar.Uncertainty.RawReading
          End If

          ' Scale points keep no input stability or corrected input: stability is always Undefined
          ' and both corrected columns DBNull.
          cmdInsertScalePoint.Parameters("INPUTSTABILITY").Value = ValtaRa.Constants.CalnPntStabilityModes.Undefined
          cmdInsertScalePoint.Parameters("CORRECTINPUT").Value = System.DBNull.Value
          cmdInsertScalePoint.Parameters("CORRECTINPUTRESOL").Value = System.DBNull.Value

          ' Same rule for the output: value and resolution need an error-free status and a legal
          ' value.
          If resultPoint.OutputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError And Not resultPoint.OutputVar.Value.IsIllegalValue Then
            cmdInsertScalePoint.Parameters("OUTPUT").Value = resultPoint.OutputVar.Value.RawReading
            cmdInsertScalePoint.Parameters("OUTPUTRESOL").Value = resultPoint.OutputVar.Value.Resolution
          Else
            cmdInsertScalePoint.Parameters("OUTPUT").Value = System.DBNull.Value
            cmdInsertScalePoint.Parameters("OUTPUTRESOL").Value = System.DBNull.Value
          End If

          cmdInsertScalePoint.Parameters("OUTPUTREADINGSTATUSCODE").Value = resultPoint.OutputVar.ReadingStatus

          ' The no-load component has its own column, while RESOLUTIONUNCERTAINTY receives the
          ' load component.
          If resultPoint.NoLoadResolutionUncertainty.IsIllegalValue OrElse resultPoint.NoLoadResolutionUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("NOLOADRESOLUTIONUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("NOLOADRESOLUTIONUNCERTAINTY").Value = resultPoint.NoLoadResolutionUncertainty
          End If

          If resultPoint.LoadResolutionUncertainty.IsIllegalValue OrElse resultPoint.LoadResolutionUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("RESOLUTIONUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("RESOLUTIONUNCERTAINTY").Value = resultPoint.LoadResolutionUncertainty
          End If

          ' OUNCERT stores the display uncertainty completed above, or DBNull when it is illegal
          ' or 0.0.
          If resultPoint.OutputVar.Uncertainty.IsIllegalValue OrElse resultPoint.OutputVar.Uncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("OUNCERT").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("OUNCERT").Value = resultPoint.OutputVar.Uncertainty.RawReading
          End If

          ' Output stability follows the same 0-to-Undefined mapping as the switch columns.
          If resultPoint.OutputVar.Stability = 0 Then
            cmdInsertScalePoint.Parameters("OUTPUTSTABILITY").Value = ValtaRa.Constants.CalnPntStabilityModes.Undefined
          Else
            cmdInsertScalePoint.Parameters("OUTPUTSTABILITY").Value = CType(resultPoint.OutputVar.Stability, ValtaRa.Constants.CalnPntStabilityModes)
          End If

          ' Only IsIllegalValue is tested, so a 0.0 correction is not nulled.
          If resultPoint.CorrectedOutput.IsIllegalValue Then
            cmdInsertScalePoint.Parameters("CORRECTOUTPUT").Value = System.DBNull.Value
            cmdInsertScalePoint.Parameters("CORRECTOUTPUTRESOL").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("CORRECTOUTPUT").Value = resultPoint.CorrectedOutput.RawReading
            cmdInsertScalePoint.Parameters("CORRECTOUTPUTRESOL").Value = resultPoint.CorrectedOutput.Resolution
          End If

          'if repeatability test use alternate error calculation
          Try
            ' The USP41 value is used only for a Repeatability repeat whose procedure has
            ' USP41RepeatabilityTest set; every other case stores DispError. The procedure cast
            ' and the getters sit inside the Try, so any failure nulls both columns together.
            If calnResult.RepeatType = ValtaRa.Constants.RepeatTypes.Repeatability AndAlso CType(eventResult.CalnProcedure, ValtaRa.CalnProcedureScale).USP41RepeatabilityTest Then
              If resultPoint.USP41AccuracyDispError.IsIllegalValue Then
                cmdInsertScalePoint.Parameters("ERRORVALUE").Value = System.DBNull.Value
                cmdInsertScalePoint.Parameters("ERRORVALUERESOL").Value = System.DBNull.Value
              Else
                cmdInsertScalePoint.Parameters("ERRORVALUE").Value = resultPoint.USP41AccuracyDispError.RawReading
                cmdInsertScalePoint.Parameters("ERRORVALUERESOL").Value = resultPoint.USP41AccuracyDispError.Resolution
              End If
            ElseIf resultPoint.DispError.IsIllegalValue Then
              cmdInsertScalePoint.Parameters("ERRORVALUE").Value = System.DBNull.Value
              cmdInsertScalePoint.Parameters("ERRORVALUERESOL").Value = System.DBNull.Value
            Else
              cmdInsertScalePoint.Parameters("ERRORVALUE").Value = resultPoint.DispError.RawReading
              cmdInsertScalePoint.Parameters("ERRORVALUERESOL").Value = resultPoint.DispError.Resolution
            End If
          Catch
            cmdInsertScalePoint.Parameters("ERRORVALUE").Value = System.DBNull.Value
            cmdInsertScalePoint.Parameters("ERRORVALUERESOL").Value = System.DBNull.Value
          End Try

          Try
            ' AbsError is bound as its Value object; a failing getter gives DBNull.
            If resultPoint.AbsError.IsIllegalValue Then
              cmdInsertScalePoint.Parameters("ABSOLUTEERROR").Value = System.DBNull.Value
            Else
              cmdInsertScalePoint.Parameters("ABSOLUTEERROR").Value = resultPoint.AbsError
            End If
          Catch
            cmdInsertScalePoint.Parameters("ABSOLUTEERROR").Value = System.DBNull.Value
          End Try
          ' A Passed getter that throws stores False instead of aborting the save.
          Try
            cmdInsertScalePoint.Parameters("POINTPASSED").Value = resultPoint.Passed
          Catch
            cmdInsertScalePoint.Parameters("POINTPASSED").Value = False
          End Try

          ' Eccentricity, repeatability and hysteresis components are bound as Value objects
          ' unless illegal or 0.0.
          If resultPoint.EccentricityUncertainty.IsIllegalValue OrElse resultPoint.EccentricityUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("ECCENTRICITYUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("ECCENTRICITYUNCERTAINTY").Value = resultPoint.EccentricityUncertainty
          End If

          If resultPoint.RepeatabilityUncertainty.IsIllegalValue OrElse resultPoint.RepeatabilityUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("REPEATABILITYUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("REPEATABILITYUNCERTAINTY").Value = resultPoint.RepeatabilityUncertainty
          End If

          If resultPoint.HysteresisUncertainty.IsIllegalValue OrElse resultPoint.HysteresisUncertainty.RawReading = 0.0 Then
            cmdInsertScalePoint.Parameters("HYSTERESISUNCERTAINTY").Value = System.DBNull.Value
          Else
            cmdInsertScalePoint.Parameters("HYSTERESISUNCERTAINTY").Value = resultPoint.HysteresisUncertainty
          End If

          ' ScaleExpandedUncertainty combines input and output variables; its result is cast to
          ' Double, passed through resultPoint.Error with the display error type and rounded per
          ' the event. A failure gives NaN, and NaN or 0.0 is stored as DBNull.
          Try
            resultPoint.ExpandedUncertainty = New ValtaRa.Value(resultPoint.Error(instruFunc.ErrCalculation.DisplayErrorType, CType(instruFunc.ErrCalculation.ScaleExpandedUncertainty(resultPoint.InputVar, resultPoint.OutputVar), Double)), eventResult.RoundAwayFromZero)
          Catch
            resultPoint.ExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
          End Try
          Try
            If resultPoint.ExpandedUncertainty.IsIllegalValue OrElse resultPoint.ExpandedUncertainty.RawReading = 0.0 Then
              cmdInsertScalePoint.Parameters("EXPANDEDUNCERTAINTY").Value = System.DBNull.Value
            Else
              cmdInsertScalePoint.Parameters("EXPANDEDUNCERTAINTY").Value = resultPoint.ExpandedUncertainty.RawReading
            End If
          Catch
            cmdInsertScalePoint.Parameters("EXPANDEDUNCERTAINTY").Value = System.DBNull.Value
          End Try

          ' ERRCALC is the constant 1 and the three user values are always DBNull on scale rows.
          cmdInsertScalePoint.Parameters("ERRCALC").Value = 1

          cmdInsertScalePoint.Parameters("USERVALUE1").Value = System.DBNull.Value
          cmdInsertScalePoint.Parameters("USERVALUE2").Value = System.DBNull.Value
          cmdInsertScalePoint.Parameters("USERVALUE3").Value = System.DBNull.Value

          If resultPoint.Remark IsNot Nothing AndAlso resultPoint.Remark.Length > 0 Then
            cmdInsertScalePoint.Parameters("REMARK").Value = resultPoint.Remark
          Else
            cmdInsertScalePoint.Parameters("REMARK").Value = System.DBNull.Value
          End If

          ' The SCALEWEIGHT rows written next link to this row through MAX(CODE) of
          ' SCALERESULTPOINT, so they must directly follow this insert.
          cmdInsertScalePoint.ExecuteNonQuery()

          ' Same dialect split as the other link inserts; the two '?' markers bind by position,
          ' WEIGHTSETCODE first, then WEIGHTCODE.
          Dim sb As New System.Text.StringBuilder
          If ValleRo.Helpers.IsOracle Then
            sb.Append("INSERT INTO SCALEWEIGHT (SCALERESULTPOINTCODE, WEIGHTSETCODE, WEIGHTCODE) VALUES ((SELECT MAX(CODE) FROM SCALERESULTPOINT),(?),(?))")
          Else
            sb.Append("INSERT INTO SCALEWEIGHT (SCALERESULTPOINTCODE, WEIGHTSETCODE, WEIGHTCODE) SELECT MAX(CODE),?,? FROM SCALERESULTPOINT")
          End If


          ' One weight row per input module: the set code comes from the module's calibrator
          ' lookup and the weight code from the module lookup. Output modules, and input
          ' calibrators without modules, get no rows.
          If resultPoint.InputVar.ModuleID IsNot Nothing Then
            For Each modID As ValtaRa.ModuleID In resultPoint.InputVar.ModuleID
              Dim cmd As System.Data.IDbCommand
              ' Each weight row gets its own command on the caller's connection and transaction.
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim retVal As Object = _dbIOCalibrator.GetCalibratorCodeFromModID(modID, connection, transaction)
              ' Under _calRefOption a missing set code throws only when the point also lists
              ' calibrators; otherwise it is bound as returned.
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("WeightReferenceNotFound", "%1 S/N %2: Weight reference not found in database!", modID.ModelID, modID.SerialNumber))
              End If
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("WEIGHTSETCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = retVal
              cmd.Parameters.Add(pCALIBRATORCODE)
              ' Unlike the reference rows, this module lookup gets Nothing for the DataSet, as no
              ' batch was loaded on the scale path.
              retVal = _dbIOCalibrator.GetCalModuleCodeFromCalID(modID, connection, transaction, Nothing)
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.InputVar.ModuleID IsNot Nothing AndAlso resultPoint.InputVar.ModuleID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("WeightReferenceNotFound", "%1 S/N %2: Weight reference not found in database!", modID.ModelID, modID.SerialNumber))
              End If
              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("WEIGHTCODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = retVal
              cmd.Parameters.Add(pCALMODULECODE)
              cmd.ExecuteNonQuery()
            Next

          End If
        Next

      ElseIf calnResult.IsCheckList Then

        ' Checklist results: one row per group, then one per item carrying that group's code; no
        ' uncertainties or references apply.
        cmdInsertCheckListGroupResult.Connection = connection
        cmdInsertCheckListGroupResult.Transaction = transaction

        For Each checkListGroupResult As ValtaRa.ResultCheckListGroup In calnResult.ResultPoints
          Dim parameters As System.Data.OleDb.OleDbParameterCollection = cmdInsertCheckListGroupResult.Parameters
          ' Unlike the other paths, parameters are cleared for every group and again for every
          ' item before being filled.
          AldeNex.Helpers.ClearParameters(parameters)
          cmdInsertCheckListGroupResult.Parameters("REPEATCODE").Value = repeatCode
          cmdInsertCheckListGroupResult.Parameters("GROUPORDERINDEX").Value = checkListGroupResult.Index
          ' In Visual Basic, = compares a String with Nothing as if it were empty, so both Nothing
          ' and an empty name are stored as DBNull, as are the empty item texts below.
          If checkListGroupResult.Name = Nothing Or checkListGroupResult.Name = "" Then
            cmdInsertCheckListGroupResult.Parameters("GROUPNAME").Value = System.DBNull.Value
          Else
            cmdInsertCheckListGroupResult.Parameters("GROUPNAME").Value = checkListGroupResult.Name
          End If
          ' The group row must exist before its code is read back and before any of its items are
          ' inserted.
          cmdInsertCheckListGroupResult.ExecuteNonQuery()

          ' The code of the group just inserted is read with a separate scalar query on the same
          ' transaction. It must run directly after the group insert and before the next group is
          ' added, since every item of this group takes whatever code it returns.
          cmdSelectLastCheckListGroupResultCode.Connection = connection
          cmdSelectLastCheckListGroupResultCode.Transaction = transaction
          Dim iCheckListGroupResultCode As Integer = CType(cmdSelectLastCheckListGroupResultCode.ExecuteScalar, Integer)

          For Each checkListItemResult As ValtaRa.ResultCheckListItem In checkListGroupResult.ResultCheckListItems

            Dim parametersp As System.Data.OleDb.OleDbParameterCollection = cmdInsertCheckListItemResult.Parameters
            AldeNex.Helpers.ClearParameters(parametersp)
            cmdInsertCheckListItemResult.Connection = connection
            cmdInsertCheckListItemResult.Transaction = transaction
            ' Every item of the group carries iCheckListGroupResultCode; Index and Status are
            ' copied as they are.
            cmdInsertCheckListItemResult.Parameters("CHECKLISTGROUPRESULTCODE").Value = iCheckListGroupResultCode
            cmdInsertCheckListItemResult.Parameters("ITEMINDEX").Value = checkListItemResult.Index
            If checkListItemResult.ID = Nothing Or checkListItemResult.ID = "" Then
              cmdInsertCheckListItemResult.Parameters("ID").Value = System.DBNull.Value
            Else
              cmdInsertCheckListItemResult.Parameters("ID").Value = checkListItemResult.ID
            End If
            cmdInsertCheckListItemResult.Parameters("STATUSCODE").Value = checkListItemResult.Status
            If checkListItemResult.Description = Nothing Or checkListItemResult.Description = "" Then
              cmdInsertCheckListItemResult.Parameters("DESCRIPTION").Value = System.DBNull.Value
            Else
              cmdInsertCheckListItemResult.Parameters("DESCRIPTION").Value = checkListItemResult.Description
            End If
            If checkListItemResult.Note = Nothing Or checkListItemResult.Note = "" Then
              cmdInsertCheckListItemResult.Parameters("NOTE").Value = System.DBNull.Value
            Else
              cmdInsertCheckListItemResult.Parameters("NOTE").Value = checkListItemResult.Note
            End If
            ' One insert per item, all sharing the group code read above.
            cmdInsertCheckListItemResult.ExecuteNonQuery()
          Next

        Next

      Else

        ' Regular points: the same two-pass structure as the switch path, with InputVar in place
        ' of SetPoint and OutputVar in place of ResetPoint, and reference rows linked to
        ' REGULARRESULTPOINT.
        Dim parameters As System.Data.OleDb.OleDbParameterCollection = cmdInsertResultPoint.Parameters
        AldeNex.Helpers.ClearParameters(parameters)

        cmdInsertResultPoint.Connection = connection
        cmdInsertResultPoint.Transaction = transaction

        Dim resultPoint As ValtaRa.ResultPointXmtr
        Dim calList As New ArrayList
        Dim modList As New ArrayList

        ' Only the input side gets the reference-model rewriting of its pairs; output references
        ' are batched as they stand through GetValidCalibrators and CollectUsedModules.
        For Each resultPoint In calnResult.ResultPoints
          If resultPoint.InputVar.CalibratorID IsNot Nothing Then
            calList.AddRange(GetValidCalibrators(resultPoint.InputVar.CalibratorID, bRemoveIllegalReferences))
          End If

          ' Same pairing rules as the switch set point: a controller module becomes a calibrator
          ' identity at its index, and each such calibrator then receives its first connected
          ' module or drops the whole ModuleID list.
          If resultPoint.InputVar.ModuleID IsNot Nothing Then
            Dim bUseModel As Boolean = True
            Dim calID As ValtaRa.CalibratorID
            For Each calID In resultPoint.InputVar.CalibratorID
              If IsReferenceModelController(calID.ModelID) Then
                If calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                  bUseModel = False
                End If
              End If
            Next

            If bUseModel Then

              If resultPoint.InputVar.ModuleID IsNot Nothing Then
                Dim modID As ValtaRa.ModuleID
                For Each modID In resultPoint.InputVar.ModuleID
                  If modID IsNot Nothing Then
                    If modID.SerialNumber IsNot Nothing Then
                      If IsReferenceModelController(modID.ModelID) AndAlso calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                        Dim refCalID As New ValtaRa.CalibratorID
                        refCalID.ModelID = modID.ModelID
                        refCalID.SerialNumber = modID.SerialNumber
                        refCalID.Manufacturer = modID.Manufacturer
                        ' As on the switch path, the index replacement requires CalibratorID to be
                        ' at least as long as ModuleID.
                        resultPoint.InputVar.CalibratorID(resultPoint.InputVar.ModuleID.IndexOf(modID)) = refCalID
                        If Not calList.Contains(refCalID) Then calList.Add(refCalID)
                      Else
                        If Not modList.Contains(modID) Then modList.Add(modID)
                      End If
                    End If
                  End If
                Next
              End If

              If resultPoint.InputVar.CalibratorID IsNot Nothing Then
                For Each calID In resultPoint.InputVar.CalibratorID
                  Dim modID As ValtaRa.ModuleID = Nothing
                  If IsReferenceModelController(calID.ModelID) AndAlso calnResult.SaveSource = ValtaRa.Constants.SaveSources.MultiCalibratorTransmitter Then
                    modID = _dbIOCalibrator.GetFirstConnectedCalModulFromCalID(calID, connection, transaction)
                    If modID Is Nothing Then
                      resultPoint.InputVar.ModuleID = Nothing
                    Else
                      resultPoint.InputVar.ModuleID(resultPoint.InputVar.CalibratorID.IndexOf(calID)) = modID
                    End If
                  End If
                  If modID IsNot Nothing AndAlso Not modList.Contains(modID) Then modList.Add(modID)
                Next
              End If

            Else
              If resultPoint.InputVar.ModuleID IsNot Nothing Then modList.AddRange(CollectUsedModules(resultPoint.InputVar.ModuleID))
            End If

          End If

          ' Output identities are batched without rewriting, and the output lists are used as
          ' given in all later steps.
          If resultPoint.OutputVar.CalibratorID IsNot Nothing Then
            calList.AddRange(GetValidCalibrators(resultPoint.OutputVar.CalibratorID, bRemoveIllegalReferences))
          End If

          If resultPoint.OutputVar.ModuleID IsNot Nothing Then
            modList.AddRange(CollectUsedModules(resultPoint.OutputVar.ModuleID))
          End If

        Next

        ' Batched once after the first pass, for the same reason as on the switch path.
        Dim calDs As DataSet = _dbIOCalibrator.GetAllCalCodeFromCalID(user, calList, connection, transaction)
        Dim modDs As DataSet = _dbIOCalibrator.GetAllCalModuleCodeFromCalID(user, modList, connection, transaction)

        For Each resultPoint In calnResult.ResultPoints

          ' The input always needs at least one calibrator and one module; output references are
          ' required only when the output category is neither DigitalReadOut nor CircularScale.
          ' Example: a digital readout with complete input references and none on the output
          ' passes, while the same point with another output category throws ReferenceRequired.
          If _calRefOption AndAlso Not resultPoint.IsSkipped Then
            If (resultPoint.InputVar.CalibratorID Is Nothing _
            Or (resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.CalibratorID.Count < 1)) _
            Or (resultPoint.InputVar.ModuleID Is Nothing _
              Or (resultPoint.InputVar.ModuleID IsNot Nothing AndAlso resultPoint.InputVar.ModuleID.Count < 1)) _
              Or (CInt(instruFunc.Output.Category) <> ValtaRa.Constants.Categories.DigitalReadOut _
              AndAlso CInt(instruFunc.Output.Category) <> ValtaRa.Constants.Categories.CircularScale _
              AndAlso ((resultPoint.OutputVar.CalibratorID Is Nothing _
                Or (resultPoint.OutputVar.CalibratorID IsNot Nothing AndAlso resultPoint.OutputVar.CalibratorID.Count < 1)) _
                Or (resultPoint.OutputVar.ModuleID Is Nothing _
                  Or (resultPoint.OutputVar.ModuleID IsNot Nothing AndAlso resultPoint.OutputVar.ModuleID.Count < 1)))) Then
              Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("ReferenceRequired", "Calibrator and module reference is required for each testpoint!"))
            End If
          End If

          ' Built as on the switch set point, except that the total is combined once after all
          ' modules. A NaN total set for an unmatched module inside the loop is therefore
          ' overwritten by that final combination, and only its NaN list entry remains.
          If resultPoint.InputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError AndAlso resultPoint.InputVar.Uncertainty.Reading = 0.0 AndAlso _calibratorList IsNot Nothing Then
            Try
              resultPoint.InputVar.ModuleUncertainty = New List(Of ValtaRa.Value)
              If resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.ModuleID IsNot Nothing Then
                For Each modID As ValtaRa.ModuleID In resultPoint.InputVar.ModuleID
                  For Each calID As ValtaRa.CalibratorID In resultPoint.InputVar.CalibratorID
                    ' For each module the calibrators are tried in order; each branch below ends
                    ' with Exit For, so the first calibrator holding the module decides its single
                    ' list entry.
                    Dim calModule As ValtaRa.MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                    If calModule IsNot Nothing Then
                      Dim bOnlyOneUncertainty As Boolean = resultPoint.InputVar.ModuleID.Count > 1 And calModule.Model.ExcludeUncertainty
                      Dim moduleInputUncertainty As ValtaRa.Value = calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.InputVar.Value), calnResult.InCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                      If moduleInputUncertainty.IsIllegalValue AndAlso (instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.Fixed _
                        OrElse instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.Dialog _
                        OrElse instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.FromCodeList) Then
                        Dim method As ValtaRa.Constants.IOMethods = instruFunc.Input.DataIOMethod
                        instruFunc.Input.DataIOMethod = ValtaRa.Constants.IOMethods.MEASURED
                        moduleInputUncertainty = calModule.GetUncertaintyValue(instruFunc.Input, New ValtaRa.QuantityValue(instruFunc.Input.Unit, resultPoint.InputVar.Value), calnResult.InCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Input.Unit).Value
                        instruFunc.Input.DataIOMethod = method
                      End If
                      ' An excluded module adds a zero placeholder, which keeps the list aligned
                      ' with ModuleID and adds nothing to Uncertainty. Any other module adds its
                      ' value, or a NaN placeholder when the value is illegal. The calibrator loop
                      ' stops after the first MeasModule found.
                      If bOnlyOneUncertainty Then
                        resultPoint.InputVar.ModuleUncertainty.Add(New ValtaRa.Value(0.0, ValtaRa.Value.UseAwayFromZeroRounding))
                        Exit For
                      Else
                        If Not moduleInputUncertainty.IsIllegalValue Then
                          resultPoint.InputVar.ModuleUncertainty.Add(moduleInputUncertainty)
                          Exit For
                        Else
                          resultPoint.InputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                          Exit For
                        End If
                      End If
                    Else
                      If resultPoint.InputVar.CalibratorID.IndexOf(calID) = resultPoint.InputVar.CalibratorID.Count - 1 Then
                        resultPoint.InputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                        resultPoint.InputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                      End If
                    End If 'If calModule IsNot Nothing Then
                  Next
                Next
                ' The list passed here holds one entry per module, a value, a 0.0 placeholder or
                ' NaN, combined with InputUncertainty and NaN in the resolution position.
                resultPoint.InputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, resultPoint.InputVar.ModuleUncertainty, New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding), calnResult.InputUncertainty, resultPoint.InputVar.ReadingStatus, eventResult.RoundAwayFromZero)
              Else
                resultPoint.InputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                resultPoint.InputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
              End If
            Catch
              resultPoint.InputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              resultPoint.InputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
            End Try
          End If

          ' Output uncertainty uses the output function and unit, calnResult.OutCalibratorTemp and
          ' OutputUncertainty instead of their input counterparts.
          If resultPoint.OutputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError AndAlso resultPoint.OutputVar.Uncertainty.Reading = 0.0 AndAlso _calibratorList IsNot Nothing Then
            Try
              resultPoint.OutputVar.ModuleUncertainty = New List(Of ValtaRa.Value)
              If resultPoint.OutputVar.CalibratorID IsNot Nothing AndAlso resultPoint.OutputVar.ModuleID IsNot Nothing Then
                For Each modID As ValtaRa.ModuleID In resultPoint.OutputVar.ModuleID
                  For Each calID As ValtaRa.CalibratorID In resultPoint.OutputVar.CalibratorID
                    Dim calModule As ValtaRa.MeasModule = GetMeasModule(_calibratorList.GetCalibratorByCalibratorID(calID), modID, connection, transaction)
                    If calModule IsNot Nothing Then
                      Dim bOnlyOneUncertainty As Boolean = resultPoint.OutputVar.ModuleID.Count > 1 And calModule.Model.ExcludeUncertainty
                      Dim moduleOutputUncertainty As ValtaRa.Value = calModule.GetUncertaintyValue(instruFunc.Output, New ValtaRa.QuantityValue(instruFunc.Output.Unit, resultPoint.OutputVar.Value), calnResult.OutCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Output.Unit).Value
                      ' For the output only a Fixed method is retried as MEASURED, and Fixed is
                      ' written back directly afterwards. instruFunc is shared, so that
                      ' write-back must stay right after the retry.
                      If moduleOutputUncertainty.IsIllegalValue AndAlso instruFunc.Output.DataIOMethod = ValtaRa.Constants.IOMethods.Fixed Then
                        instruFunc.Output.DataIOMethod = ValtaRa.Constants.IOMethods.MEASURED
                        moduleOutputUncertainty = calModule.GetUncertaintyValue(instruFunc.Output, New ValtaRa.QuantityValue(instruFunc.Output.Unit, resultPoint.OutputVar.Value), calnResult.OutCalibratorTemp, calnResult.RJTemp, Date.Now, Date.Now).GetNewUnit(instruFunc.Output.Unit).Value
                        instruFunc.Output.DataIOMethod = ValtaRa.Constants.IOMethods.Fixed
                      End If
                      If bOnlyOneUncertainty Then
                        resultPoint.OutputVar.ModuleUncertainty.Add(New ValtaRa.Value(0.0, ValtaRa.Value.UseAwayFromZeroRounding))
                        Exit For
                      Else
                        If Not moduleOutputUncertainty.IsIllegalValue Then
                          resultPoint.OutputVar.ModuleUncertainty.Add(moduleOutputUncertainty)
                          Exit For
                        Else
                          resultPoint.OutputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                          Exit For
                        End If
                      End If
                    Else
                      ' Unlike the input side, a module found on no calibrator leaves the total
                      ' untouched here; only a NaN entry is added, and the total is set after the
                      ' loops.
                      If resultPoint.OutputVar.CalibratorID.IndexOf(calID) = resultPoint.OutputVar.CalibratorID.Count - 1 Then
                        resultPoint.OutputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                      End If
                    End If 'If calModule IsNot Nothing Then
                  Next
                Next
                ' For DigitalReadOut, CircularScale and AnalogReadOut outputs the resolution
                ' enters the combination: the required resolution when defined, otherwise a Value
                ' built from the reading's precision string. Other categories pass NaN in that
                ' place.
                If CType(instruFunc.Output.Category, Integer) = ValtaRa.Constants.Categories.DigitalReadOut _
                  OrElse CType(instruFunc.Output.Category, Integer) = ValtaRa.Constants.Categories.CircularScale _
                  OrElse CType(instruFunc.Output.Category, Integer) = ValtaRa.Constants.Categories.AnalogReadOut Then
                  Dim resolution As ValtaRa.Value
                  If instruFunc.Output.RequiredResolutionDefined Then
                    resolution = New ValtaRa.Value(instruFunc.Output.RequiredResolution, eventResult.RoundAwayFromZero)
                  Else
                    resolution = New ValtaRa.Value(resultPoint.OutputVar.Value.ToPrecisionString, eventResult.RoundAwayFromZero)
                  End If
                  resultPoint.OutputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, resultPoint.OutputVar.ModuleUncertainty, resolution, calnResult.OutputUncertainty, resultPoint.OutputVar.ReadingStatus, eventResult.RoundAwayFromZero)
                Else
                  resultPoint.OutputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, resultPoint.OutputVar.ModuleUncertainty, New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding), calnResult.OutputUncertainty, resultPoint.OutputVar.ReadingStatus, eventResult.RoundAwayFromZero)
                End If
              Else
                ' Without reference lists a readout output still gets a total from resolution and
                ' OutputUncertainty over a single NaN module entry; any other category is NaN
                ' throughout.
                If CType(instruFunc.Output.Category, Integer) = ValtaRa.Constants.Categories.DigitalReadOut _
                  OrElse CType(instruFunc.Output.Category, Integer) = ValtaRa.Constants.Categories.CircularScale _
                  OrElse CType(instruFunc.Output.Category, Integer) = ValtaRa.Constants.Categories.AnalogReadOut Then
                  resultPoint.OutputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                  Dim resolution As ValtaRa.Value
                  If instruFunc.Output.RequiredResolutionDefined Then
                    resolution = New ValtaRa.Value(instruFunc.Output.RequiredResolution, eventResult.RoundAwayFromZero)
                  Else
                    resolution = New ValtaRa.Value(resultPoint.OutputVar.Value.ToPrecisionString, eventResult.RoundAwayFromZero)
                  End If
                  resultPoint.OutputVar.Uncertainty = instruFunc.ErrCalculation.Uncertainty(True, resultPoint.OutputVar.ModuleUncertainty, resolution, calnResult.OutputUncertainty, resultPoint.OutputVar.ReadingStatus, eventResult.RoundAwayFromZero)
                Else
                  resultPoint.OutputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                  resultPoint.OutputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
                End If
              End If
            Catch
              ' A failure marks the output uncertainty NaN and appends a NaN entry after any
              ' entries already added.
              resultPoint.OutputVar.Uncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
              resultPoint.OutputVar.ModuleUncertainty.Add(New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding))
            End Try
          End If 'if resultPoint.OutputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError AndAlso resultPoint.OutputVar.Uncertainty.Reading = 0.0 AndAlso _calibratorList IsNot Nothing Then

          ' Regular row parameters. IMODULEUNCERTAINTY and OMODULEUNCERTAINTY are always DBNull;
          ' per-module values are written to the reference rows instead.
          cmdInsertResultPoint.Parameters("REPEATCODE").Value = repeatCode

          If resultPoint.InputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError And Not resultPoint.InputVar.Value.IsIllegalValue Then
            cmdInsertResultPoint.Parameters("INPUT").Value = resultPoint.InputVar.Value.RawReading
            cmdInsertResultPoint.Parameters("INPUTRESOL").Value = resultPoint.InputVar.Value.Resolution
          Else
            cmdInsertResultPoint.Parameters("INPUT").Value = System.DBNull.Value
            cmdInsertResultPoint.Parameters("INPUTRESOL").Value = System.DBNull.Value
          End If

          cmdInsertResultPoint.Parameters("INPUTREADINGSTATUSCODE").Value = resultPoint.InputVar.ReadingStatus

          cmdInsertResultPoint.Parameters("IMODULEUNCERTAINTY").Value = System.DBNull.Value

          If resultPoint.InputVar.Uncertainty.IsIllegalValue OrElse resultPoint.InputVar.Uncertainty.RawReading = 0.0 Then
            cmdInsertResultPoint.Parameters("IUNCERT").Value = System.DBNull.Value
          Else
            cmdInsertResultPoint.Parameters("IUNCERT").Value = resultPoint.InputVar.Uncertainty.RawReading
          End If

          ' Stability 0 maps to Undefined, and corrected input and output are always DBNull on
          ' regular rows.
          If resultPoint.InputVar.Stability = 0 Then
            cmdInsertResultPoint.Parameters("INPUTSTABILITY").Value = ValtaRa.Constants.CalnPntStabilityModes.Undefined
          Else
            cmdInsertResultPoint.Parameters("INPUTSTABILITY").Value = CType(resultPoint.InputVar.Stability, ValtaRa.Constants.CalnPntStabilityModes)
          End If

          cmdInsertResultPoint.Parameters("CORRECTINPUT").Value = System.DBNull.Value
          cmdInsertResultPoint.Parameters("CORRECTINPUTRESOL").Value = System.DBNull.Value

          If resultPoint.OutputVar.ReadingStatus = ValtaRa.Constants.ReadingStatuses.NoError And Not resultPoint.OutputVar.Value.IsIllegalValue Then
            cmdInsertResultPoint.Parameters("OUTPUT").Value = resultPoint.OutputVar.Value.RawReading
            cmdInsertResultPoint.Parameters("OUTPUTRESOL").Value = resultPoint.OutputVar.Value.Resolution
          Else
            cmdInsertResultPoint.Parameters("OUTPUT").Value = System.DBNull.Value
            cmdInsertResultPoint.Parameters("OUTPUTRESOL").Value = System.DBNull.Value
          End If

          cmdInsertResultPoint.Parameters("OUTPUTREADINGSTATUSCODE").Value = resultPoint.OutputVar.ReadingStatus

          cmdInsertResultPoint.Parameters("OMODULEUNCERTAINTY").Value = System.DBNull.Value

          If resultPoint.OutputVar.Uncertainty.IsIllegalValue OrElse resultPoint.OutputVar.Uncertainty.RawReading = 0.0 Then
            cmdInsertResultPoint.Parameters("OUNCERT").Value = System.DBNull.Value
          Else
            cmdInsertResultPoint.Parameters("OUNCERT").Value = resultPoint.OutputVar.Uncertainty.RawReading
          End If

          ' Resolution uncertainty for DigitalReadOut and CircularScale outputs: the resolution
          ' divided by √12, the standard deviation of a uniform distribution that wide. Without a
          ' required resolution it is 10 to the power minus Resolution, read as a count of
          ' decimals: Resolution 3 gives 0.001 / 3.4641 ≈ 0.000289. A failure leaves resolution 0
          ' and stores 0; AnalogReadOut, which uses resolution above, gets DBNull here.
          If instruFunc.Output.Category = ValtaRa.Constants.Categories.DigitalReadOut _
            OrElse instruFunc.Output.Category = ValtaRa.Constants.Categories.CircularScale Then
            Dim resolution As Double = 0
            Try
              If instruFunc.Output.RequiredResolutionDefined Then
                resolution = instruFunc.Output.RequiredResolution
              Else
                resolution = System.Math.Pow(10, -resultPoint.OutputVar.Value.Resolution)
              End If
            Catch
            End Try
            cmdInsertResultPoint.Parameters("RESOLUTIONUNCERTAINTY").Value = resolution / Math.Sqrt(12)
          Else
            cmdInsertResultPoint.Parameters("RESOLUTIONUNCERTAINTY").Value = System.DBNull.Value
          End If

          If resultPoint.OutputVar.Stability = 0 Then
            cmdInsertResultPoint.Parameters("OUTPUTSTABILITY").Value = ValtaRa.Constants.CalnPntStabilityModes.Undefined
          Else
            cmdInsertResultPoint.Parameters("OUTPUTSTABILITY").Value = CType(resultPoint.OutputVar.Stability, ValtaRa.Constants.CalnPntStabilityModes)
          End If

          cmdInsertResultPoint.Parameters("CORRECTOUTPUT").Value = System.DBNull.Value
          cmdInsertResultPoint.Parameters("CORRECTOUTPUTRESOL").Value = System.DBNull.Value

          ' DispError and AbsError are each read inside a Try, so a throwing getter stores DBNull,
          ' and a throwing Passed stores False, without stopping the save.
          Try
            If resultPoint.DispError.IsIllegalValue Then
              cmdInsertResultPoint.Parameters("ERRORVALUE").Value = System.DBNull.Value
              cmdInsertResultPoint.Parameters("ERRORVALUERESOL").Value = System.DBNull.Value
            Else
              cmdInsertResultPoint.Parameters("ERRORVALUE").Value = resultPoint.DispError.RawReading
              cmdInsertResultPoint.Parameters("ERRORVALUERESOL").Value = resultPoint.DispError.Resolution
            End If
          Catch
            cmdInsertResultPoint.Parameters("ERRORVALUE").Value = System.DBNull.Value
            cmdInsertResultPoint.Parameters("ERRORVALUERESOL").Value = System.DBNull.Value
          End Try

          Try
            If resultPoint.AbsError.IsIllegalValue Then
              cmdInsertResultPoint.Parameters("ABSOLUTEERROR").Value = System.DBNull.Value
            Else
              cmdInsertResultPoint.Parameters("ABSOLUTEERROR").Value = resultPoint.AbsError
            End If
          Catch
            cmdInsertResultPoint.Parameters("ABSOLUTEERROR").Value = System.DBNull.Value
          End Try
          Try
            cmdInsertResultPoint.Parameters("POINTPASSED").Value = resultPoint.Passed
          Catch
            cmdInsertResultPoint.Parameters("POINTPASSED").Value = False
          End Try
          ' Standard deviation for the expanded uncertainty: in the matching averaged repeat, the
          ' point whose input RawReading lies closest to this point's input is chosen, the first
          ' one winning ties because the test is strictly less. Example: input 5.0 and averaged
          ' inputs 0, 4, 6, 10 give distances 5, 1, 1, 5, so the point at 4 is used. Without a
          ' phase match the deviation stays NaN.
          Try
            Dim standardDeviation As ValtaRa.Value = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
            Dim pointIndex As Integer = -1
            If average.Count > 0 Then
              If calnResult.CalnPhase = average(0).CalnPhase Then
                pointIndex = 0
              ElseIf average.Count > 1 AndAlso calnResult.CalnPhase = average(1).CalnPhase Then
                pointIndex = 1
              End If
            End If
            If pointIndex = 0 OrElse pointIndex = 1 Then
              Dim bFirstPoint As Boolean = True
              Dim dRawDiff As Double
              Dim selectedResultPoint As ValtaRa.ResultPointXmtr = Nothing
              Dim resultPointXmtr As ValtaRa.ResultPointXmtr
              For Each resultPointXmtr In average(pointIndex).ResultPoints
                If bFirstPoint Then
                  dRawDiff = resultPoint.InputVar.Value.RawReading - resultPointXmtr.InputVar.Value.RawReading
                  selectedResultPoint = resultPointXmtr
                  bFirstPoint = False
                ElseIf Math.Abs(resultPoint.InputVar.Value.RawReading - resultPointXmtr.InputVar.Value.RawReading) < Math.Abs(dRawDiff) Then
                  dRawDiff = resultPoint.InputVar.Value.RawReading - resultPointXmtr.InputVar.Value.RawReading
                  selectedResultPoint = resultPointXmtr
                End If
              Next
              ' With no point in the averaged entry, selectedResultPoint is still Nothing here and
              ' the Catch sets the expanded uncertainty to NaN.
              standardDeviation = selectedResultPoint.AbsoluteStandardDeviation
            End If
            ' ExpandedUncertainty combines both variables with InputUncertainty, OutputUncertainty
            ' and the chosen deviation; its RawReading goes through resultPoint.Error and is
            ' rounded per the event. Unlike the scale path, only illegal results become DBNull,
            ' without a 0.0 test.
            resultPoint.ExpandedUncertainty = New ValtaRa.Value(resultPoint.Error(instruFunc.ErrCalculation.DisplayErrorType,
                                                                                        instruFunc.ErrCalculation.ExpandedUncertainty(resultPoint.InputVar, resultPoint.OutputVar, calnResult.InputUncertainty, calnResult.OutputUncertainty, standardDeviation).RawReading),
                                                                                        eventResult.RoundAwayFromZero)
          Catch
            resultPoint.ExpandedUncertainty = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
          End Try
          Try
            If resultPoint.ExpandedUncertainty.IsIllegalValue Then
              cmdInsertResultPoint.Parameters("EXPANDEDUNCERTAINTY").Value = System.DBNull.Value
            Else
              cmdInsertResultPoint.Parameters("EXPANDEDUNCERTAINTY").Value = resultPoint.ExpandedUncertainty.RawReading
            End If
          Catch
            cmdInsertResultPoint.Parameters("EXPANDEDUNCERTAINTY").Value = System.DBNull.Value
          End Try
          ' ERRCALC is the constant 1 and the user values DBNull, as on scale rows.
          cmdInsertResultPoint.Parameters("ERRCALC").Value = 1

          cmdInsertResultPoint.Parameters("USERVALUE1").Value = System.DBNull.Value
          cmdInsertResultPoint.Parameters("USERVALUE2").Value = System.DBNull.Value
          cmdInsertResultPoint.Parameters("USERVALUE3").Value = System.DBNull.Value

          If resultPoint.Remark IsNot Nothing AndAlso resultPoint.Remark.Length > 0 Then
            cmdInsertResultPoint.Parameters("REMARK").Value = resultPoint.Remark
          Else
            cmdInsertResultPoint.Parameters("REMARK").Value = System.DBNull.Value
          End If
          ' The error limit is stored only for a valid point with a legal limit, the significance
          ' whenever it is legal.
          If resultPoint.IsValid AndAlso Not resultPoint.ErrorLimitAtCalibrationPoint.IsIllegalValue Then
            cmdInsertResultPoint.Parameters("ERRORLIMIT").Value = resultPoint.ErrorLimitAtCalibrationPoint.RawReading
          Else
            cmdInsertResultPoint.Parameters("ERRORLIMIT").Value = System.DBNull.Value
          End If
          If Not resultPoint.ErrorSignificance.IsIllegalValue Then
            cmdInsertResultPoint.Parameters("ERRORSIGNIFICANCE").Value = resultPoint.ErrorSignificance.RawReading
          Else
            cmdInsertResultPoint.Parameters("ERRORSIGNIFICANCE").Value = System.DBNull.Value
          End If
          ' The reference rows below take MAX(CODE) of REGULARRESULTPOINT as this point's code, so
          ' they must directly follow this insert.
          cmdInsertResultPoint.ExecuteNonQuery()

          ' Positional binding again: ISINPUTPOINT, CALIBRATORCODE, CALMODULECODE and
          ' MODULEUNCERTAINTY must be added in this order.
          Dim sb As New System.Text.StringBuilder
          If ValleRo.Helpers.IsOracle Then
            sb.Append("INSERT INTO REGULARRESULTPOINTREFERENCES(REGULARRESULTPOINTCODE, ISINPUTPOINT, CALIBRATORCODE, CALMODULECODE, MODULEUNCERTAINTY) VALUES ((SELECT MAX(CODE) FROM REGULARRESULTPOINT),(?),(?),(?),(?))")
          Else
            sb.Append("INSERT INTO REGULARRESULTPOINTREFERENCES(REGULARRESULTPOINTCODE, ISINPUTPOINT, CALIBRATORCODE, CALMODULECODE, MODULEUNCERTAINTY) SELECT max(CODE),?,?,?,? FROM REGULARRESULTPOINT")
          End If

          ' Input references follow the switch set-side rules with ISINPUTPOINT 1: a row per
          ' module with its owning calibrator code, or DBNull for an external model, then a row
          ' per unclaimed calibrator code; without a module list, one row per calibrator.
          If resultPoint.InputVar.ModuleID IsNot Nothing Then

            Dim calCodesToSave As New ArrayList
            For Each calID As ValtaRa.CalibratorID In resultPoint.InputVar.CalibratorID
              ' All input calibrator codes, looked up through calDs; under _calRefOption a missing
              ' code throws, otherwise that calibrator gets no row.
              Dim calCode As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
              If calCode IsNot Nothing AndAlso calCode IsNot System.DBNull.Value Then
                calCodesToSave.Add(calCode)
              ElseIf _calRefOption AndAlso (calCode Is Nothing Or calCode Is System.DBNull.Value) AndAlso resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
              End If
            Next

            For Each modID As ValtaRa.ModuleID In resultPoint.InputVar.ModuleID
              Dim cmd As System.Data.IDbCommand
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim pISINPUTPOINT As New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.TinyInt)
              pISINPUTPOINT.Value = 1
              cmd.Parameters.Add(pISINPUTPOINT)
              ' As on the switch path, the calibrator code comes from the module's own lookup, and
              ' an external model without one is stored with CALIBRATORCODE DBNull.
              Dim retVal As Object = _dbIOCalibrator.GetCalibratorCodeFromModID(modID, connection, transaction)
              Dim modelCode As Integer = _dbIOCalibrator.GetModuleModelCode(modID.ModelID, modID.Manufacturer, connection, transaction, modID.SerialNumber, modDs)
              If (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso _dbIOCalibrator.IsExternal(modelCode, connection, transaction, modDs) Then
                Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
                pCALIBRATORCODE.Value = System.DBNull.Value
                cmd.Parameters.Add(pCALIBRATORCODE)
              Else
                If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.CalibratorID.Count > 0 Then
                  Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
                End If
                ' Removes the module's calibrator from the pending calibrator-only rows, with the
                ' same type-and-value match as on the switch path.
                calCodesToSave.Remove(retVal)
                Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
                pCALIBRATORCODE.Value = retVal
                cmd.Parameters.Add(pCALIBRATORCODE)
              End If

              ' retVal is reused for the module code, which must exist under _calRefOption.
              retVal = _dbIOCalibrator.GetCalModuleCodeFromCalID(modID, connection, transaction, modDs)
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.InputVar.ModuleID IsNot Nothing AndAlso resultPoint.InputVar.ModuleID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
              End If

              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = retVal
              cmd.Parameters.Add(pCALMODULECODE)

              ' Module uncertainty is picked by the module's position in ModuleID, so it relies on
              ' the one-entry-per-module list built above; a missing list, a position past its end
              ' or an illegal entry gives DBNull.
              If resultPoint.InputVar.ModuleUncertainty Is Nothing OrElse resultPoint.InputVar.ModuleUncertainty.Count = 0 Then
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              Else
                If resultPoint.InputVar.ModuleUncertainty Is Nothing OrElse resultPoint.InputVar.ModuleID.IndexOf(modID) >= resultPoint.InputVar.ModuleUncertainty.Count OrElse resultPoint.InputVar.ModuleUncertainty(resultPoint.InputVar.ModuleID.IndexOf(modID)).IsIllegalValue Then
                  Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                  pMODULEUNCERTAINTY.Value = System.DBNull.Value
                  cmd.Parameters.Add(pMODULEUNCERTAINTY)
                Else
                  Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                  pMODULEUNCERTAINTY.Value = resultPoint.InputVar.ModuleUncertainty(resultPoint.InputVar.ModuleID.IndexOf(modID))
                  cmd.Parameters.Add(pMODULEUNCERTAINTY)
                End If
              End If

              ' One row per input module, each on a fresh command.
              cmd.ExecuteNonQuery()
            Next

            ' Calibrator codes no module row claimed become calibrator-only input rows.
            If calCodesToSave.Count > 0 Then
              For Each calCode As Object In calCodesToSave
                Dim cmd As System.Data.IDbCommand
                cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
                Dim pISINPUTPOINT As New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.Integer)
                pISINPUTPOINT.Value = 1
                cmd.Parameters.Add(pISINPUTPOINT)
                Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
                pCALIBRATORCODE.Value = calCode
                cmd.Parameters.Add(pCALIBRATORCODE)
                Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
                pCALMODULECODE.Value = System.DBNull.Value
                cmd.Parameters.Add(pCALMODULECODE)

                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)

                cmd.ExecuteNonQuery()
              Next
            End If
          ElseIf resultPoint.InputVar.CalibratorID IsNot Nothing Then
            ' Input calibrators without a module list each get a row with DBNull module columns.
            For Each calID As ValtaRa.CalibratorID In resultPoint.InputVar.CalibratorID
              Dim cmd As System.Data.IDbCommand
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim pISINPUTPOINT As New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.Integer)
              pISINPUTPOINT.Value = 1
              cmd.Parameters.Add(pISINPUTPOINT)
              Dim retVal As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.InputVar.CalibratorID IsNot Nothing AndAlso resultPoint.InputVar.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
              End If
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = retVal
              cmd.Parameters.Add(pCALIBRATORCODE)
              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = System.DBNull.Value
              cmd.Parameters.Add(pCALMODULECODE)
              Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
              pMODULEUNCERTAINTY.Value = System.DBNull.Value
              cmd.Parameters.Add(pMODULEUNCERTAINTY)

              cmd.ExecuteNonQuery()
            Next
          End If

          ' Output references mirror the input ones with ISINPUTPOINT 0, using OutputVar, its
          ' lists and its module uncertainties; they are written after all input references of the
          ' point.
          If resultPoint.OutputVar.ModuleID IsNot Nothing Then

            Dim calCodesToSave As New ArrayList
            For Each calID As ValtaRa.CalibratorID In resultPoint.OutputVar.CalibratorID
              ' Output calibrator codes are resolved through calDs like the input ones.
              Dim calCode As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
              If calCode IsNot Nothing AndAlso calCode IsNot System.DBNull.Value Then
                calCodesToSave.Add(calCode)
              ElseIf _calRefOption AndAlso (calCode Is Nothing Or calCode Is System.DBNull.Value) AndAlso resultPoint.OutputVar.CalibratorID IsNot Nothing AndAlso resultPoint.OutputVar.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
              End If
            Next

            For Each modID As ValtaRa.ModuleID In resultPoint.OutputVar.ModuleID

              Dim cmd As System.Data.IDbCommand
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim pISINPUTPOINT As New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.Integer)
              pISINPUTPOINT.Value = 0
              cmd.Parameters.Add(pISINPUTPOINT)

              ' Same owning-calibrator and external-model rules as the input module rows.
              Dim retVal As Object = _dbIOCalibrator.GetCalibratorCodeFromModID(modID, connection, transaction)
              Dim modelCode As Integer = _dbIOCalibrator.GetModuleModelCode(modID.ModelID, modID.Manufacturer, connection, transaction, modID.SerialNumber, modDs)
              If (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso _dbIOCalibrator.IsExternal(modelCode, connection, transaction, modDs) Then
                Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
                pCALIBRATORCODE.Value = System.DBNull.Value
                cmd.Parameters.Add(pCALIBRATORCODE)
              Else
                If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.OutputVar.CalibratorID IsNot Nothing AndAlso resultPoint.OutputVar.CalibratorID.Count > 0 Then
                  Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
                End If
                ' Same removal as on the input side, against the output side's own pending list.
                calCodesToSave.Remove(retVal)
                Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
                pCALIBRATORCODE.Value = retVal
                cmd.Parameters.Add(pCALIBRATORCODE)
              End If

              retVal = _dbIOCalibrator.GetCalModuleCodeFromCalID(modID, connection, transaction, modDs)
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.OutputVar.ModuleID IsNot Nothing AndAlso resultPoint.OutputVar.ModuleID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", modID.ModelID, modID.SerialNumber))
              End If
              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = retVal
              cmd.Parameters.Add(pCALMODULECODE)

              ' Picked by position in OutputVar.ModuleID, with the same DBNull rules as for input
              ' modules.
              If resultPoint.OutputVar.ModuleUncertainty Is Nothing OrElse resultPoint.OutputVar.ModuleUncertainty.Count = 0 Then
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)
              Else
                If resultPoint.OutputVar.ModuleUncertainty Is Nothing OrElse resultPoint.OutputVar.ModuleID.IndexOf(modID) >= resultPoint.OutputVar.ModuleUncertainty.Count OrElse resultPoint.OutputVar.ModuleUncertainty(resultPoint.OutputVar.ModuleID.IndexOf(modID)).IsIllegalValue Then
                  Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                  pMODULEUNCERTAINTY.Value = System.DBNull.Value
                  cmd.Parameters.Add(pMODULEUNCERTAINTY)
                Else
                  Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                  pMODULEUNCERTAINTY.Value = resultPoint.OutputVar.ModuleUncertainty(resultPoint.OutputVar.ModuleID.IndexOf(modID))
                  cmd.Parameters.Add(pMODULEUNCERTAINTY)
                End If
              End If

              cmd.ExecuteNonQuery()
            Next

            ' Calibrator-only output rows for codes that no module row claimed.
            If calCodesToSave.Count > 0 Then
              For Each calCode As Object In calCodesToSave
                Dim cmd As System.Data.IDbCommand
                cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
                Dim pISINPUTPOINT As New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.Integer)
                pISINPUTPOINT.Value = 0
                cmd.Parameters.Add(pISINPUTPOINT)
                Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
                pCALIBRATORCODE.Value = calCode
                cmd.Parameters.Add(pCALIBRATORCODE)
                Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
                pCALMODULECODE.Value = System.DBNull.Value
                cmd.Parameters.Add(pCALMODULECODE)
                Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
                pMODULEUNCERTAINTY.Value = System.DBNull.Value
                cmd.Parameters.Add(pMODULEUNCERTAINTY)

                cmd.ExecuteNonQuery()
              Next
            End If
          ElseIf resultPoint.OutputVar.CalibratorID IsNot Nothing Then
            ' Output calibrators without a module list each get a row with DBNull module columns.
            For Each calID As ValtaRa.CalibratorID In resultPoint.OutputVar.CalibratorID
              Dim cmd As System.Data.IDbCommand
              cmd = New System.Data.OleDb.OleDbCommand(sb.ToString, CType(connection, System.Data.OleDb.OleDbConnection), CType(transaction, System.Data.OleDb.OleDbTransaction))
              Dim pISINPUTPOINT As New System.Data.OleDb.OleDbParameter("ISINPUTPOINT", System.Data.OleDb.OleDbType.Integer)
              pISINPUTPOINT.Value = 0
              cmd.Parameters.Add(pISINPUTPOINT)
              Dim retVal As Object = _dbIOCalibrator.GetCalCodeFromCalID(calID, connection, transaction, calDs)
              If _calRefOption AndAlso (retVal Is Nothing OrElse retVal Is System.DBNull.Value) AndAlso resultPoint.OutputVar.CalibratorID IsNot Nothing AndAlso resultPoint.OutputVar.CalibratorID.Count > 0 Then
                Throw New System.Exception(TalbedexLang.LangMan.GetDialogText("CalModReferenceNotFound", "%1 S/N %2: Calibrator/Module reference not found in database!", calID.ModelID, calID.SerialNumber))
              End If
              Dim pCALIBRATORCODE As New System.Data.OleDb.OleDbParameter("CALIBRATORCODE", System.Data.OleDb.OleDbType.Integer)
              pCALIBRATORCODE.Value = retVal
              cmd.Parameters.Add(pCALIBRATORCODE)
              Dim pCALMODULECODE As New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.Integer)
              pCALMODULECODE.Value = System.DBNull.Value
              cmd.Parameters.Add(pCALMODULECODE)
              Dim pMODULEUNCERTAINTY As New System.Data.OleDb.OleDbParameter("MODULEUNCERTAINTY", System.Data.OleDb.OleDbType.Double)
              pMODULEUNCERTAINTY.Value = System.DBNull.Value
              cmd.Parameters.Add(pMODULEUNCERTAINTY)

              cmd.ExecuteNonQuery()
            Next
          End If
        Next

      End If 'If calnResult.IsScale() Then

    End If 'if calnResult.IsSwitch() Then

  End Sub

End Class
