' Registers one named value with the List & Label report engine for certificate printing, as a
' numeric variable and, for most names, as a companion text variable whose name ends in _STRING.
' The method first scales adjust-type values. It then forces repeat numbers of averaged results to
' 0, and otherwise picks a branch by exact name. Switch-point, minimum-weight, error,
' accuracy-limit and environment names get their text built through a Value object at a chosen
' resolution, while other names get the raw text only when IsStringVariableNeeded agrees. The
' resolution comes from PropertyResolutionExists when it reports one, then from form-level
' constants, then from a fixed fallback number. Rounding follows the form's _bRoundAwayFromZero,
' except for Current. names, which use the shared Value.UseAwayFromZeroRounding setting.
Imports ValleRo
Imports ValleRo.BxData
Imports ValleRo.RenleRo
Imports QualeRia.Types
Imports combit.ListLabel20
Imports ValtaRa
Imports TalbedexControls = FenlaTec
Imports TalbedexAppControls = FenlaTec.Defs
Imports TalbedexAppBxLibDef = ValleRo.BxLibDef
Imports FenlaTec.Language

Partial Public Class frmPrintCert : Inherits frmBase

   ''' <summary>
   ''' Called once per variable name, and sName picks the branch by exact, case-sensitive match.
   ''' sValue is the incoming text, node supplies the raw value that the formatting branches prefer,
   ''' and carrierItem is read only for the averaged-result check. Nothing is returned: every effect
   ''' is an addition to LL.Variables or, in one case, LL.Fields.
   ''' </summary>
   Private Sub DefineNumericStringVariables(ByVal sName As String, ByVal sValue As String, ByVal node As ValleRo.BxData.RecordObj, carrierItem As TalbedexControls.List.CarrierItem)
      ' Assigned in each formatting branch before its Resolution is set, so no path reads it
      ' unassigned.
      Dim vVariableValue As Value
      ' Passed to PropertyResolutionExists, and its value is applied only after that call returns
      ' True, so this MinValue start is never used as a resolution on the paths shown.
      Dim iVariableResolution As Integer = System.Int32.MinValue
      ' Adjust-type values are multiplied by 100 before anything is registered, so the numeric
      ' variable and every text form get the scaled figure. For example, "0.25" becomes "25".
      ' Blank input and the design sample "123" that stands in for an empty value skip the
      ' conversion, but any other non-numeric text makes the CType call throw.
      If sValue.Trim.Length > 0 AndAlso Not (node.Value Is Nothing OrElse node.Value.ToString = "") AndAlso (sName.Contains("ADJUSTTOERROR") Or sName.Contains("ADJUSTIFERROR") Or sName.Contains("DONTADJUSTIFERROR")) Then
         sValue = (CType(sValue, Double) * 100).ToString
      End If

      ' And does not short-circuit, so the cast and IsAverage run for every sName.
      ' carrierItem.RenleRo must therefore hold a Result on every call, or this line throws. For
      ' averaged results the repeat number is published as 0 in both forms.
      If (sName = "Calibration.Results.REPEATNO" Or sName = "Calibration.Results.Repeat1.REPEATNO" Or sName = "Calibration.Results.Repeat2.REPEATNO") And CType(carrierItem.RenleRo, Result).IsAverage Then
         ' Both the numeric variable and its _STRING twin are set here, so the name tests in the
         ' Else part never run for these three names when the result is averaged.
         LL.Variables.Add(sName, "0", LlFieldType.Numeric)
         LL.Variables.Add(sName & "_STRING", "0", LlFieldType.Text)
      Else
         ' The numeric variable is registered first with sValue as it stands after any scaling,
         ' even when blank; every branch below only decides the _STRING text or related text
         ' variables.
         LL.Variables.Add(sName, sValue, LlFieldType.Numeric)
         ' Exact-match list of minimum-weight, repeatability and switch-point names for the main
         ' result and both repeats. A match here uses the resolution cascade inside this branch.
         If sName = "Calibration.Results.SCAMINIMUMWEIGHTSTDDEVIATION" _
         Or sName = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" _
         Or sName = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" _
         Or sName = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" _
         Or sName = "Calibration.Results.SCATHEORETICALMINWEIGHT" _
         Or sName = "Calibration.Results.SCACALCULATEDMINWEIGHT" _
         Or sName = "Calibration.Results.SCAREPEATABILITYSTDDEVLIMIT" _
         Or sName = "Calibration.Results.SWSTDDEVSETPOINT" _
         Or sName = "Calibration.Results.SWSTDDEVOFAVERAGEDEADBAND" _
         Or sName = "Calibration.Results.SWSTDDEVOFAVERAGERESETPOINT" _
         Or sName = "Calibration.Results.SWSTDDEVDEADBAND" _
         Or sName = "Calibration.Results.SWSTDDEVOFAVERAGESETPOINT" _
         Or sName = "Calibration.Results.SCAREPEATABILITYSTDDEVIATION" _
         Or sName = "Calibration.Results.SWAVERAGEDEADBAND" _
         Or sName = "Calibration.Results.SWMINIMUMDEADBAND" _
         Or sName = "Calibration.Results.SWRESETPOINT" _
         Or sName = "Calibration.Results.SWMINIMUMSETPOINT" _
         Or sName = "Calibration.Results.SWSETPOINT" _
         Or sName = "Calibration.Results.SWMINIMUMRESETPOINT" _
         Or sName = "Calibration.Results.SWMINIMUMDEADBAND" _
         Or sName = "Calibration.Results.SWMAXIMUMSETPOINT" _
         Or sName = "Calibration.Results.SWAVERAGERESETPOINT" _
         Or sName = "Calibration.Results.SWAVERAGESETPOINT" _
         Or sName = "Calibration.Results.SWAVGRESETERROR" _
         Or sName = "Calibration.Results.SWMAXIMUMRESETPOINT" _
         Or sName = "Calibration.Results.SWAVGSETERROR" _
         Or sName = "Calibration.Results.SWMAXIMUMDEADBAND" _
         Or sName = "Calibration.Results.SWSTDDEVRESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SCAMINIMUMWEIGHTSTDDEVIATION" _
         Or sName = "Calibration.Results.Repeat1.SCAMINIMUMWEIGHTUNCERTAINTY" _
         Or sName = "Calibration.Results.Repeat1.SCATHEORETICALMINWEIGHT" _
         Or sName = "Calibration.Results.Repeat1.SCACALCULATEDMINWEIGHT" _
         Or sName = "Calibration.Results.Repeat1.SCAREPEATABILITYSTDDEVLIMIT" _
         Or sName = "Calibration.Results.Repeat1.SWSTDDEVSETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWSTDDEVOFAVERAGEDEADBAND" _
         Or sName = "Calibration.Results.Repeat1.SWSTDDEVOFAVERAGERESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWSTDDEVDEADBAND" _
         Or sName = "Calibration.Results.Repeat1.SWSTDDEVOFAVERAGESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SCAREPEATABILITYSTDDEVIATION" _
         Or sName = "Calibration.Results.Repeat1.SWAVERAGEDEADBAND" _
         Or sName = "Calibration.Results.Repeat1.SWMINIMUMDEADBAND" _
         Or sName = "Calibration.Results.Repeat1.SWRESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWMINIMUMSETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWSETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWMINIMUMRESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWMINIMUMDEADBAND" _
         Or sName = "Calibration.Results.Repeat1.SWMAXIMUMSETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWAVERAGERESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWAVERAGESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWAVGRESETERROR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXIMUMRESETPOINT" _
         Or sName = "Calibration.Results.Repeat1.SWAVGSETERROR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXIMUMDEADBAND" _
         Or sName = "Calibration.Results.Repeat1.SWSTDDEVRESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SCAMINIMUMWEIGHTSTDDEVIATION" _
         Or sName = "Calibration.Results.Repeat2.SCAMINIMUMWEIGHTUNCERTAINTY" _
         Or sName = "Calibration.Results.Repeat2.SCATHEORETICALMINWEIGHT" _
         Or sName = "Calibration.Results.Repeat2.SCACALCULATEDMINWEIGHT" _
         Or sName = "Calibration.Results.Repeat2.SCAREPEATABILITYSTDDEVLIMIT" _
         Or sName = "Calibration.Results.Repeat2.SWSTDDEVSETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWSTDDEVOFAVERAGEDEADBAND" _
         Or sName = "Calibration.Results.Repeat2.SWSTDDEVOFAVERAGERESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWSTDDEVDEADBAND" _
         Or sName = "Calibration.Results.Repeat2.SWSTDDEVOFAVERAGESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SCAREPEATABILITYSTDDEVIATION" _
         Or sName = "Calibration.Results.Repeat2.SWAVERAGEDEADBAND" _
         Or sName = "Calibration.Results.Repeat2.SWMINIMUMDEADBAND" _
         Or sName = "Calibration.Results.Repeat2.SWRESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWMINIMUMSETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWSETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWMINIMUMRESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWMINIMUMDEADBAND" _
         Or sName = "Calibration.Results.Repeat2.SWMAXIMUMSETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWAVERAGERESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWAVERAGESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWAVGRESETERROR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXIMUMRESETPOINT" _
         Or sName = "Calibration.Results.Repeat2.SWAVGSETERROR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXIMUMDEADBAND" _
         Or sName = "Calibration.Results.Repeat2.SWSTDDEVRESETPOINT" Then
            ' A blank sValue skips the Value object entirely and publishes the blank text as it
            ' is.
            If sValue <> "" Then
               ' The node's raw value wins over sValue whenever it has text, so the _STRING form
               ' is rebuilt from the stored number rather than from the incoming string. For
               ' example, a node holding 0.012345 is formatted at the chosen resolution even if
               ' sValue holds a shorter text. Node text that is not numeric makes this CType
               ' conversion throw.
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  ' Only Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT in the list above contains
                  ' "Current.", so it alone rounds by the shared Value.UseAwayFromZeroRounding
                  ' setting instead of this form's _bRoundAwayFromZero.
                  If sName.Contains("Current.") Then
                     vVariableValue = New Value(CType(node.Value, Double), Value.UseAwayFromZeroRounding)
                  Else
                     vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
                  End If
               Else
                  ' Same rounding choice as above, applied when the node holds nothing, so sValue
                  ' is handed to the Value constructor instead.
                  If sName.Contains("Current.") Then
                     vVariableValue = New Value(sValue, Value.UseAwayFromZeroRounding)
                  Else
                     vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
                  End If
               End If

               ' A resolution reported by PropertyResolutionExists overrides every constant below;
               ' the constants act only as fallbacks.
               If PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
                  vVariableValue.Resolution = iVariableResolution
               Else
                  ' The uncertainty result for the main run and both repeats shares one constant
                  ' with the Calibration.Procedure limit, so they print at the same resolution.
                  ' The Current.Procedure limit takes its own constant on the next test.
                  If (sName = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" Or sName = "Calibration.Results.Repeat1.SCAMINIMUMWEIGHTUNCERTAINTY" Or sName = "Calibration.Results.Repeat2.SCAMINIMUMWEIGHTUNCERTAINTY" Or _
               sName = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT") Then
                     vVariableValue.Resolution = CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                  ElseIf sName = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then
                     vVariableValue.Resolution = CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                  ElseIf (sName = "Calibration.Results.SCATHEORETICALMINWEIGHT" Or sName = "Calibration.Results.Repeat1.SCATHEORETICALMINWEIGHT" Or sName = "Calibration.Results.Repeat2.SCATHEORETICALMINWEIGHT") Then
                     vVariableValue.Resolution = CLB_SCATHEORETICALMINWEIGHTRESOL
                  ElseIf (sName = "Calibration.Results.SCACALCULATEDMINWEIGHT" Or sName = "Calibration.Results.Repeat1.SCACALCULATEDMINWEIGHT" Or sName = "Calibration.Results.Repeat2.SCACALCULATEDMINWEIGHT") Then
                     vVariableValue.Resolution = CLB_SCACALCULATEDMINWEIGHTRESOL
                  Else
                     ' Any other listed name without a property resolution, for example
                     ' Calibration.Results.SWSETPOINT, is formatted at resolution 5.
                     vVariableValue.Resolution = 5
                  End If
               End If
               ' Only the text form carries the resolution; the numeric variable registered
               ' earlier keeps sValue unchanged.
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               ' Blank input still defines the _STRING variable, so the template finds it empty
               ' rather than missing.
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If
         ElseIf sName = "Calibration.Results.SWMAXSETERR" _
         Or sName = "Calibration.Results.SWMAXRESETERR" _
         Or sName = "Calibration.Results.SWMAXPOSRESETERR" _
         Or sName = "Calibration.Results.SWMAXPOSSETERR" _
         Or sName = "Calibration.Results.SWMAXNEGRESETERR" _
         Or sName = "Calibration.Results.SWMAXNEGSETERR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXSETERR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXRESETERR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXPOSRESETERR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXPOSSETERR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXNEGRESETERR" _
         Or sName = "Calibration.Results.Repeat1.SWMAXNEGSETERR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXSETERR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXRESETERR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXPOSRESETERR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXPOSSETERR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXNEGRESETERR" _
         Or sName = "Calibration.Results.Repeat2.SWMAXNEGSETERR" Then
            ' Maximum, positive and negative switch errors follow the same node-first pattern but
            ' always use the form's rounding flag, since none of these names contains "Current.".
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If

               ' As in the other branches, a per-property resolution comes before the
               ' error-resolution constant.
               If PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
                  vVariableValue.Resolution = iVariableResolution
               Else
                  ' In Visual Basic, <> Nothing compares against the type's default value. An
                  ' unset constant (0 for a number, an empty string for a String) therefore falls
                  ' through to resolution 5.
                  If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                     ' CInt accepts a number or numeric text here; text that does not convert
                     ' makes this line throw.
                     vVariableValue.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                  Else
                     vVariableValue.Resolution = 5
                  End If
               End If
               ' The formatted text replaces sValue only in the _STRING variable; the numeric one
               ' was set before the branch.
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If

         ElseIf sName = "Calibration.Results.SCATHEORETICALMINWEIGHT" Or sName = "Calibration.Results.Repeat1.SCATHEORETICALMINWEIGHT" Or sName = "Calibration.Results.Repeat2.SCATHEORETICALMINWEIGHT" Then
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If

               If CLB_SCATHEORETICALMINWEIGHTRESOL <> Nothing Then
                  vVariableValue.Resolution = CLB_SCATHEORETICALMINWEIGHTRESOL
               Else
                  vVariableValue.Resolution = 3
               End If
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If
         ElseIf sName = "Calibration.Results.SCACALCULATEDMINWEIGHT" Or sName = "Calibration.Results.Repeat1.SCACALCULATEDMINWEIGHT" Or sName = "Calibration.Results.Repeat2.SCACALCULATEDMINWEIGHT" Then
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If

               If CLB_SCACALCULATEDMINWEIGHTRESOL <> Nothing Then
                  vVariableValue.Resolution = CLB_SCACALCULATEDMINWEIGHTRESOL
               Else
                  vVariableValue.Resolution = 3
               End If
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If
         ElseIf sName = "Calibration.Results.MAXERROR" Or sName = "Calibration.Results.Repeat1.MAXERROR" Or sName = "Calibration.Results.Repeat2.MAXERROR" Then
            ' Same node-first construction as the other branches. The resolution cascade matches
            ' the switch-error branch but falls back to 3 instead of 5.
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If

               If PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
                  vVariableValue.Resolution = iVariableResolution
               Else
                  If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                     vVariableValue.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                  Else
                     vVariableValue.Resolution = 3
                  End If
               End If

               ' When ScaleUSP41Repeatability is set and RepeatType is Repeatability, the maximum
               ' error is published as an accuracy error: the matching SCAMAXACCURACYERROR_STRING
               ' gets the text and the MAXERROR text is cleared. In every other case the reverse
               ' happens.
               If ScaleUSP41Repeatability AndAlso Me.RepeatType = ValtaRa.Constants.RepeatTypes.Repeatability Then
                  If sName.Contains("Repeat1") Then
                     ' Repeat1 and Repeat2 are tested by substring before the plain name, so
                     ' Calibration.Results.Repeat1.MAXERROR feeds the Repeat1 accuracy variable.
                     ' This text comes from sValue through Value.FormatByResolution at
                     ' CLB_SCAREPACCURACYLIMITRESOL, and sValue must convert to Double or the line
                     ' throws.
                     LL.Variables.Add("Calibration.Results.Repeat1.SCAMAXACCURACYERROR_STRING", Value.FormatByResolution(CType(sValue, Double), CLB_SCAREPACCURACYLIMITRESOL, Me._bRoundAwayFromZero), LlFieldType.Text)
                  ElseIf sName.Contains("Repeat2") Then
                     LL.Variables.Add("Calibration.Results.Repeat2.SCAMAXACCURACYERROR_STRING", Value.FormatByResolution(CType(sValue, Double), CLB_SCAREPACCURACYLIMITRESOL, Me._bRoundAwayFromZero), LlFieldType.Text)
                  Else
                     LL.Variables.Add("Calibration.Results.SCAMAXACCURACYERROR_STRING", Value.FormatByResolution(CType(sValue, Double), CLB_SCAREPACCURACYLIMITRESOL, Me._bRoundAwayFromZero), LlFieldType.Text)
                  End If
                  ' Registering Nothing leaves the MAXERROR text defined but empty, so the
                  ' template gets no MAXERROR text in this mode.
                  LL.Variables.Add(sName & "_STRING", Nothing, LlFieldType.Text)
               Else
                  ' Outside that mode the resolution chosen above applies.
                  LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
                  ' The matching accuracy variable is registered as Nothing, so the template finds
                  ' it defined but empty in this mode.
                  If sName.Contains("Repeat1") Then
                     LL.Variables.Add("Calibration.Results.Repeat1.SCAMAXACCURACYERROR_STRING", Nothing, LlFieldType.Text)
                  ElseIf sName.Contains("Repeat2") Then
                     LL.Variables.Add("Calibration.Results.Repeat2.SCAMAXACCURACYERROR_STRING", Nothing, LlFieldType.Text)
                  Else
                     LL.Variables.Add("Calibration.Results.SCAMAXACCURACYERROR_STRING", Nothing, LlFieldType.Text)
                  End If
               End If
            Else
               ' With no value, the blank text goes to MAXERROR and to both repeat accuracy
               ' variables, whichever of the three MAXERROR names arrived.
               ' Calibration.Results.MAXACCURACYERROR is added to LL.Fields rather than to the
               ' variables.
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
               LL.Fields.Add("Calibration.Results.MAXACCURACYERROR", sValue, LlFieldType.Text)
               LL.Variables.Add("Calibration.Results.Repeat1.SCAMAXACCURACYERROR_STRING", sValue, LlFieldType.Text)
               LL.Variables.Add("Calibration.Results.Repeat2.SCAMAXACCURACYERROR_STRING", sValue, LlFieldType.Text)
            End If

         ElseIf sName = "Calibration.Results.AVERAGESPANERROR" _
         Or sName = "Calibration.Results.AVERAGEZEROERROR" _
         Or sName = "Calibration.Results.MAXIMUMHYSTERESIS" _
         Or sName = "Calibration.Results.MAXIMUMNONLINEARITY" _
         Or sName = "Calibration.Results.Repeat1.AVERAGESPANERROR" _
         Or sName = "Calibration.Results.Repeat1.AVERAGEZEROERROR" _
         Or sName = "Calibration.Results.Repeat1.MAXIMUMHYSTERESIS" _
         Or sName = "Calibration.Results.Repeat1.MAXIMUMNONLINEARITY" _
         Or sName = "Calibration.Results.Repeat2.AVERAGESPANERROR" _
         Or sName = "Calibration.Results.Repeat2.AVERAGEZEROERROR" _
         Or sName = "Calibration.Results.Repeat2.MAXIMUMHYSTERESIS" _
         Or sName = "Calibration.Results.Repeat2.MAXIMUMNONLINEARITY" Then
            ' Span, zero, hysteresis and nonlinearity results use a property resolution when one
            ' exists and otherwise 3, with no constant in between.
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If

               ' The property resolution is the only override here, so changing the fallback means
               ' editing the 3 below.
               If PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
                  vVariableValue.Resolution = iVariableResolution
               Else
                  vVariableValue.Resolution = 3
               End If
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If

         ElseIf sName = "Calibration.Procedure.SCAREPACCURACYLIMIT" Then
            ' The Calibration and Current accuracy limits are handled alike except for rounding
            ' and constant. This one uses the form's flag and CLB_SCAREPACCURACYLIMITRESOL,
            ' falling back to 2.
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If

               If PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
                  vVariableValue.Resolution = iVariableResolution
               Else
                  ' The <> Nothing test treats a default-valued constant as unset, as in the error
                  ' branch above.
                  If CLB_SCAREPACCURACYLIMITRESOL <> Nothing Then
                     vVariableValue.Resolution = CLB_SCAREPACCURACYLIMITRESOL
                  Else
                     vVariableValue.Resolution = 2
                  End If
               End If
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If

         ElseIf sName = "Current.Procedure.SCAREPACCURACYLIMIT" Then
            ' The Current limit rounds by the shared Value.UseAwayFromZeroRounding setting and
            ' takes CUR_SCAREPACCURACYLIMITRESOL as its fallback before 2.
            If sValue <> "" Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Value.UseAwayFromZeroRounding)
               Else
                  vVariableValue = New Value(sValue, Value.UseAwayFromZeroRounding)
               End If

               If PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
                  vVariableValue.Resolution = iVariableResolution
               Else
                  If CUR_SCAREPACCURACYLIMITRESOL <> Nothing Then
                     vVariableValue.Resolution = CUR_SCAREPACCURACYLIMITRESOL
                  Else
                     vVariableValue.Resolution = 2
                  End If
               End If
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If

         ElseIf sName = "Calibration.Results.ICALIBTEMP" _
         Or sName = "Calibration.Results.OCALIBTEMP" _
         Or sName = "Calibration.Results.RJTEMP" _
         Or sName = "Calibration.Results.DEVTEMP" _
         Or sName = "Calibration.Results.ENVTEMP" _
         Or sName = "Calibration.Results.ENVHUMI" _
         Or sName = "Calibration.Results.ENVPRESSURE" _
         Or sName = "Calibration.Results.ENVTEMPAFTER" _
         Or sName = "Calibration.Results.Repeat1.ICALIBTEMP" _
         Or sName = "Calibration.Results.Repeat1.OCALIBTEMP" _
         Or sName = "Calibration.Results.Repeat1.RJTEMP" _
         Or sName = "Calibration.Results.Repeat1.DEVTEMP" _
         Or sName = "Calibration.Results.Repeat1.ENVTEMP" _
         Or sName = "Calibration.Results.Repeat1.ENVHUMI" _
         Or sName = "Calibration.Results.Repeat1.ENVPRESSURE" _
         Or sName = "Calibration.Results.Repeat1.ENVTEMPAFTER" _
         Or sName = "Calibration.Results.Repeat2.ICALIBTEMP" _
         Or sName = "Calibration.Results.Repeat2.OCALIBTEMP" _
         Or sName = "Calibration.Results.Repeat2.RJTEMP" _
         Or sName = "Calibration.Results.Repeat2.DEVTEMP" _
         Or sName = "Calibration.Results.Repeat2.ENVTEMP" _
         Or sName = "Calibration.Results.Repeat2.ENVHUMI" _
         Or sName = "Calibration.Results.Repeat2.ENVPRESSURE" _
         Or sName = "Calibration.Results.Repeat2.ENVTEMPAFTER" Then
            ' Temperature, humidity and pressure names are formatted only when a property
            ' resolution exists. There is no constant or fixed fallback, so without one the raw
            ' sValue becomes the text.
            If sValue <> "" AndAlso PropertyResolutionExists(sName, iVariableResolution, Nothing) Then
               If node.Value IsNot Nothing AndAlso node.Value.ToString.Length > 0 Then
                  vVariableValue = New Value(CType(node.Value, Double), Me._bRoundAwayFromZero)
               Else
                  vVariableValue = New Value(sValue, Me._bRoundAwayFromZero)
               End If
               ' Assigned without a further check because the AndAlso above already required
               ' PropertyResolutionExists to return True.
               vVariableValue.Resolution = iVariableResolution
               LL.Variables.Add(sName & "_STRING", vVariableValue.ToString(), LlFieldType.Text)
            Else
               ' Reached both for blank input and for a non-blank value with no property
               ' resolution, so in the second case the text is sValue unformatted.
               LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
            End If
         Else
            ' Every remaining name keeps its numeric variable, and gets a _STRING copy of sValue
            ' only when IsStringVariableNeeded returns True. Adjust-type names, scaled at the top,
            ' end up here because none of the listed names contains those markers.
            If IsStringVariableNeeded(sName) Then LL.Variables.Add(sName & "_STRING", sValue, LlFieldType.Text)
         End If
      End If
   End Sub

End Class
