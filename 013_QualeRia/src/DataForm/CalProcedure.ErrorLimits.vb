' SetErrorLimits fills the scale error-limit rows of the procedure form and then decides which of
' those rows are shown. The scale data (interval count, e values, d values and range starts) is
' read from one of three places: CalProcedureData1 by procedure code, CalProcedureData1 by owner
' function code, or the wizard's function scale view. For a single interval and a known accuracy
' class, each row is filled from a fixed table of start values and limits passed to GetRejectLimit
' and GetScaleErrorRange. With more than one interval, a temporary instrument and procedure are
' built and ErrCalculation.ScaleErrorLimitCoordinates supplies the rows. Afterwards
' SetMPEResolution, the row visibility pass and ReCreateProcedureLayout run in that order.
#Region "Imports"

Imports System.ComponentModel

Imports FenlaTec.DtCommandButton
Imports ExtControls

Imports TalbedexLang.Lang
Imports TalbedexLang.LangConstants
Imports ValleRo.RenleRo
Imports ValtaRa.Constants
Imports ValtaRa
Imports PrivoTia
Imports BrideLia
Imports ElreTix
Imports SytaFen.SiCore
Imports RenmeNia
Imports NorleRen
Imports AlmeTor
Imports PriroVio
Imports JalriZo
Imports NorroRio
Imports FenlaTec
Imports FenlaTec.TalbedexFormHelper
Imports RalvaRa.TalbedexException

#End Region

Namespace DataForm
Partial Public Class CalProcedure
    Inherits RenmeNia.DtViewWithFilterBase

#Region "Vars"
#End Region

    ''' <summary>
    ''' Does nothing while updatingFromSource is True, so no text box, visibility or layout change
    ''' happens then, not even the ReCreateProcedureLayout call at the end.
    ''' </summary>
    Private Sub SetErrorLimits()
        If updatingFromSource = True Then
            Return
        End If

        ' Non-scale procedures leave every control untouched, including the three adjust fields
        ' cleared just below.
        If CalProcedureData1.IsScale = False Then
            Return
        End If

        '<editor-fold desc="SetErrorLimits...">
        txtAdjustToError.Text = ""
        ' Together with txtAdjustToError above, these are cleared for every scale procedure,
        ' whether or not edit mode is active and whatever accuracy class is selected.
        txtDontAdjustIfErr.Text = ""
        txtExceptionTriggerError.Text = ""

        ' Values are recalculated only in edit mode. Outside edit mode the existing range and
        ' reject texts are kept, and only the visibility pass below and the layout rebuild run.
        If BxEditActiveFlag = True Then
            ' If none of the three sources below applies, intScaleDivs stays 0 and the three lists
            ' stay Nothing. A non-CUSTOM class then matches no branch, so its rows are only
            ' cleared.
            Dim intScaleDivs As Integer
            Dim alE As ArrayList = Nothing
            Dim alD As ArrayList = Nothing
            Dim alR0 As ArrayList = Nothing
            ' Held True from here until after SetMPEResolution, so it covers every text change
            ' made by the branches below.
            bAccuracyClassChanging = True

            ' The first source that applies wins: the saved procedure's DbCode, then the owner
            ' function code, then the wizard. Each source supplies the same four items: the
            ' interval count, the e list, the d list and the range-start list.
            If CalProcedureData1.CalProcedureObj IsNot Nothing Then
                intScaleDivs = CalProcedureData1.GetScaleIntervals(CalProcedureData1.CalProcedureObj.DbCode)
                alE = CalProcedureData1.Get_E_Values(CalProcedureData1.CalProcedureObj.DbCode)
                alD = CalProcedureData1.Get_D_Values(CalProcedureData1.CalProcedureObj.DbCode)
                alR0 = CalProcedureData1.GetScaleRanges0(CalProcedureData1.CalProcedureObj.DbCode)
            ElseIf CalProcedureData1.OwnerFuncCode IsNot Nothing Then
                intScaleDivs = CalProcedureData1.GetScaleIntervalsForFunc(CalProcedureData1.OwnerFuncCode)
                alE = CalProcedureData1.Get_E_ValuesForFunc(CalProcedureData1.OwnerFuncCode)
                alD = CalProcedureData1.Get_D_ValuesForFunc(CalProcedureData1.OwnerFuncCode)
                alR0 = CalProcedureData1.GetScaleRanges0ForFunc(CalProcedureData1.OwnerFuncCode)
            ElseIf _wizarded = True Then
                ' In the wizard the same four items come from FuncScaleView, which is called
                ' without a code argument.
                intScaleDivs = BxWizardFuncView.FuncScaleView.GetScaleIntervalsForFunc()
                alE = BxWizardFuncView.FuncScaleView.Get_E_ValuesForFunc()
                alD = BxWizardFuncView.FuncScaleView.Get_D_ValuesForFunc()
                alR0 = BxWizardFuncView.FuncScaleView.GetScaleRanges0ForFunc()
            End If

            ' Without a selected class nothing is cleared or computed here, but SetMPEResolution
            ' still runs and bAccuracyClassChanging is still reset.
            If cboAccuracyClass.SelectedItem IsNot Nothing Then
                ' Every class except CUSTOM starts from twenty empty boxes. Rows that the matching
                ' branch does not refill stay blank and are hidden by the visibility pass. CUSTOM
                ' keeps whatever the user typed.
                If CType(cboAccuracyClass.SelectedItem, ListObj).Code <> ValtaRa.Constants.AccuracyClasses.CUSTOM Then
                    txtScaleErrorRange1.Text = ""
                    txtScaleErrorRange2.Text = ""
                    txtScaleErrorRange3.Text = ""
                    txtScaleErrorRange4.Text = ""
                    txtScaleErrorRange5.Text = ""
                    txtScaleErrorRange6.Text = ""
                    txtScaleErrorRange7.Text = ""
                    txtScaleErrorRange8.Text = ""
                    txtScaleErrorRange9.Text = ""
                    txtScaleErrorRange10.Text = ""

                    txtRejectIfScaleError1.Text = ""
                    txtRejectIfScaleError2.Text = ""
                    txtRejectIfScaleError3.Text = ""
                    txtRejectIfScaleError4.Text = ""
                    txtRejectIfScaleError5.Text = ""
                    txtRejectIfScaleError6.Text = ""
                    txtRejectIfScaleError7.Text = ""
                    txtRejectIfScaleError8.Text = ""
                    txtRejectIfScaleError9.Text = ""
                    txtRejectIfScaleError10.Text = ""
                End If

                ' Second argument to GetRejectLimit, set again before each row. The same start
                ' value goes to GetRejectLimit and GetScaleErrorRange for a row.
                Dim sngLimit As Single

                ' Single-interval tables start here. The PI classes pass the d list (alD). Example
                ' for PI_5Ds: rows 1 to 3 start at 0, 50000 and 200000 with limits 1, 2 and 3.
                If CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.PI_5Ds AndAlso intScaleDivs = 1 Then
                    sngLimit = 1
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 2
                    txtRejectIfScaleError2.Text = GetRejectLimit(50000, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 3
                    txtRejectIfScaleError3.Text = GetRejectLimit(200000, sngLimit, alD, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alD, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(50000, alD, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(200000, alD, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.PI_6Cs AndAlso intScaleDivs = 1 Then
                    sngLimit = 1
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 2
                    txtRejectIfScaleError2.Text = GetRejectLimit(5000, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 3
                    txtRejectIfScaleError3.Text = GetRejectLimit(20000, sngLimit, alD, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alD, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(5000, alD, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(20000, alD, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.PI_7F1s AndAlso intScaleDivs = 1 Then
                    sngLimit = 1
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 2
                    txtRejectIfScaleError2.Text = GetRejectLimit(500, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 3
                    txtRejectIfScaleError3.Text = GetRejectLimit(2000, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 5
                    txtRejectIfScaleError4.Text = GetRejectLimit(4000, sngLimit, alD, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alD, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(500, alD, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(2000, alD, alR0, intScaleDivs)
                    txtScaleErrorRange4.Text = GetScaleErrorRange(4000, alD, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.PI_8F2s AndAlso intScaleDivs = 1 Then
                    sngLimit = 1
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 2
                    txtRejectIfScaleError2.Text = GetRejectLimit(500, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 3
                    txtRejectIfScaleError3.Text = GetRejectLimit(1000, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 4
                    txtRejectIfScaleError4.Text = GetRejectLimit(1500, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 5
                    txtRejectIfScaleError5.Text = GetRejectLimit(2000, sngLimit, alD, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alD, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(500, alD, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(1000, alD, alR0, intScaleDivs)
                    txtScaleErrorRange4.Text = GetScaleErrorRange(1500, alD, alR0, intScaleDivs)
                    txtScaleErrorRange5.Text = GetScaleErrorRange(2000, alD, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.PI_9M AndAlso intScaleDivs = 1 Then
                    sngLimit = 1
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 2
                    txtRejectIfScaleError2.Text = GetRejectLimit(50, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 3
                    txtRejectIfScaleError3.Text = GetRejectLimit(200, sngLimit, alD, alR0, intScaleDivs)

                    sngLimit = 5
                    txtRejectIfScaleError4.Text = GetRejectLimit(400, sngLimit, alD, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alD, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(50, alD, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(200, alD, alR0, intScaleDivs)
                    txtScaleErrorRange4.Text = GetScaleErrorRange(400, alD, alR0, intScaleDivs)

                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.Class_0_5 AndAlso intScaleDivs = 1 Then
                    ' The Class_ tables pass the e list (alE) instead of alD and use limits 0.5, 1
                    ' and 1.5. Class_0_5 shares its start values 0, 50000 and 200000 with PI_5Ds.
                    sngLimit = 0.5
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1
                    txtRejectIfScaleError2.Text = GetRejectLimit(50000, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1.5
                    txtRejectIfScaleError3.Text = GetRejectLimit(200000, sngLimit, alE, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alE, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(50000, alE, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(200000, alE, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.Class_1 AndAlso intScaleDivs = 1 Then
                    ' Class_1 uses the PI_6Cs start values 0, 5000 and 20000 with the Class_
                    ' limits.
                    sngLimit = 0.5
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1
                    txtRejectIfScaleError2.Text = GetRejectLimit(5000, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1.5
                    txtRejectIfScaleError3.Text = GetRejectLimit(20000, sngLimit, alE, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alE, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(5000, alE, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(20000, alE, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.Class_2 AndAlso intScaleDivs = 1 Then
                    ' Class_2 uses the first three PI_7F1s starts (0, 500, 2000). It has no fourth
                    ' row.
                    sngLimit = 0.5
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1
                    txtRejectIfScaleError2.Text = GetRejectLimit(500, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1.5
                    txtRejectIfScaleError3.Text = GetRejectLimit(2000, sngLimit, alE, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alE, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(500, alE, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(2000, alE, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.Class_3 AndAlso intScaleDivs = 1 Then
                    ' Class_3 uses starts 0, 50 and 200, the first three of PI_9M.
                    sngLimit = 0.5
                    txtRejectIfScaleError1.Text = GetRejectLimit(0, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1
                    txtRejectIfScaleError2.Text = GetRejectLimit(50, sngLimit, alE, alR0, intScaleDivs)

                    sngLimit = 1.5
                    txtRejectIfScaleError3.Text = GetRejectLimit(200, sngLimit, alE, alR0, intScaleDivs)

                    txtScaleErrorRange1.Text = GetScaleErrorRange(0, alE, alR0, intScaleDivs)
                    txtScaleErrorRange2.Text = GetScaleErrorRange(50, alE, alR0, intScaleDivs)
                    txtScaleErrorRange3.Text = GetScaleErrorRange(200, alE, alR0, intScaleDivs)
                ElseIf CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.CUSTOM Or intScaleDivs > 1 Then
                    ' For CUSTOM nothing is computed here and the fields are left as they
                    ' are. A class that matches no branch above, with one interval or none, also
                    ' gets no values.
                    If CType(cboAccuracyClass.SelectedItem, ListObj).Code <> AccuracyClasses.CUSTOM Then
                        ' The local instrument and procedure built from here on exist only to
                        ' obtain the limit coordinates at the end of this block. The instrument is
                        ' created with id 0.
                        Dim scaleInstrument As New InstrumentFunction(0)

                        ' The error type comes from cboScaleErrorType only when an item is
                        ' selected. Otherwise it keeps the default of InstrumentFunction.
                        If cboScaleErrorType.SelectedItem IsNot Nothing Then
                            scaleInstrument.ErrCalculation.DisplayErrorType = CType(CType(cboScaleErrorType.SelectedItem, ListObj).Code, MeasErrorTypes)
                        End If
                        ' Marked as a scale calibration event before it is handed to
                        ' CalnProcedureScale and EventResult below.
                        scaleInstrument.EventClass = EventClasses.SCALE_CALIBRATION

                        Dim rng As Range
                        ' Only the numeric Min and Max of _funcCoreData.Input are carried into the
                        ' range. The unit is UNDEFINED with an empty name.
                        rng = New Range(New MeasUnit(0, Units.UNDEFINED, "", 0, 0, 0), New Value(_funcCoreData.Input.Min, Value.UseAwayFromZeroRounding), New Value(_funcCoreData.Input.Max, Value.UseAwayFromZeroRounding))
                        Dim unCap As New IOBlockMass(0, rng)
                        scaleInstrument.Input = unCap

                        ' ScaleDivisions must be set before the per-interval fields, because every
                        ' guard below reads it back.
                        scaleInstrument.ScaleInstrument = New ValtaRa.ScaleInstrument
                        scaleInstrument.ScaleInstrument.ScaleDivisions = intScaleDivs

                        ' This block is reached only with intScaleDivs above 1, since the outer
                        ' ElseIf needs CUSTOM or more than one interval and CUSTOM is excluded
                        ' above. So the guards for intervals 1 and 2 always hold. From interval 3
                        ' on, intervals beyond the count get NaN; for example, with 2 intervals,
                        ' ActualScaleDivision3 and 4 are NaN.
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 1 Then
                            scaleInstrument.ScaleInstrument.ActualScaleDivision1 = CDbl(alD(0))
                        Else
                            scaleInstrument.ScaleInstrument.ActualScaleDivision1 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 2 Then
                            scaleInstrument.ScaleInstrument.ActualScaleDivision2 = CDbl(alD(1))
                        Else
                            scaleInstrument.ScaleInstrument.ActualScaleDivision2 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 3 Then
                            scaleInstrument.ScaleInstrument.ActualScaleDivision3 = CDbl(alD(2))
                        Else
                            scaleInstrument.ScaleInstrument.ActualScaleDivision3 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 4 Then
                            scaleInstrument.ScaleInstrument.ActualScaleDivision4 = CDbl(alD(3))
                        Else
                            scaleInstrument.ScaleInstrument.ActualScaleDivision4 = Double.NaN
                        End If

                        ' Same pattern for the verification divisions, taken from the e list. The
                        ' lists must hold at least ScaleDivisions entries for the indexed reads to
                        ' succeed.
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 1 Then
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision1 = CDbl(alE(0))
                        Else
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision1 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 2 Then
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision2 = CDbl(alE(1))
                        Else
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision2 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 3 Then
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision3 = CDbl(alE(2))
                        Else
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision3 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 4 Then
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision4 = CDbl(alE(3))
                        Else
                            scaleInstrument.ScaleInstrument.VerificationScaleDivision4 = Double.NaN
                        End If

                        ' Only Fixed stays Fixed. Every other reference side gives Scalable.
                        Dim scalability As Constants.ScalabilityModes
                        If CalPoints1.RefSide = Constants.ScalabilityModes.Fixed Then
                            scalability = Constants.ScalabilityModes.Fixed
                        Else
                            scalability = Constants.ScalabilityModes.Scalable
                        End If

                        ' Interval 1 uses "> 1" where the others use ">= 1"-style thresholds.
                        ' Because ScaleDivisions is at least 2 here, ScaleDivision1Range0 still
                        ' always comes from alR0(0).
                        If scaleInstrument.ScaleInstrument.ScaleDivisions > 1 Then
                            scaleInstrument.ScaleInstrument.ScaleDivision1Range0 = CDbl(alR0(0))
                        Else
                            scaleInstrument.ScaleInstrument.ScaleDivision1Range0 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 2 Then
                            scaleInstrument.ScaleInstrument.ScaleDivision2Range0 = CDbl(alR0(1))
                        Else
                            scaleInstrument.ScaleInstrument.ScaleDivision2Range0 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 3 Then
                            scaleInstrument.ScaleInstrument.ScaleDivision3Range0 = CDbl(alR0(2))
                        Else
                            scaleInstrument.ScaleInstrument.ScaleDivision3Range0 = Double.NaN
                        End If
                        If scaleInstrument.ScaleInstrument.ScaleDivisions >= 4 Then
                            scaleInstrument.ScaleInstrument.ScaleDivision4Range0 = CDbl(alR0(3))
                        Else
                            scaleInstrument.ScaleInstrument.ScaleDivision4Range0 = Double.NaN
                        End If

                        ' The procedure gets id 0, an empty name and the scalability chosen above.
                        ' The class code is cast to AccuracyClasses before it is assigned.
                        Dim scaleProcedure As New CalnProcedureScale(scaleInstrument, 0, "", scalability)

                        scaleProcedure.AccuracyClass = CType(CType(cboAccuracyClass.SelectedItem, ListObj).Code, AccuracyClasses)
                        ' The limits object is built with Nothing as its first argument and the
                        ' instrument's own ErrCalculation, so the two share that calculation
                        ' object.
                        scaleProcedure.ScaleErrorLimits = New ScaleErrorLimits(Nothing, scaleInstrument.ErrCalculation)
                        If cboScaleErrorType.SelectedItem IsNot Nothing Then
                            ' As with the display error type, the value type is set only when
                            ' cboScaleErrorType has a selection.
                            scaleProcedure.ScaleErrorLimits.ValuesType = CType(CType(cboScaleErrorType.SelectedItem, ListObj).Code, ErrorLimitTypes)
                        End If
                        ' The service-errors checkbox state is copied into the procedure before
                        ' the coordinates are requested.
                        scaleProcedure.ServiceErrors = chkServiceErrors.Checked

                        ' EventResult wraps the procedure. Each element of the returned list is
                        ' read as a Double array: index 0 fills a range box, index 1 fills the
                        ' matching reject box, and index 2 is compared with index 0.
                        Dim EventRes As New EventResult(scaleProcedure)
                        Dim alCoordinates As ArrayList = scaleInstrument.ErrCalculation.ScaleErrorLimitCoordinates(EventRes)

                        ' The ten range boxes are listed in row order, so the nth kept coordinate
                        ' fills row n of both columns.
                        Dim alTxtRanges As New ArrayList
                        alTxtRanges.Add(txtScaleErrorRange1)
                        alTxtRanges.Add(txtScaleErrorRange2)
                        alTxtRanges.Add(txtScaleErrorRange3)
                        alTxtRanges.Add(txtScaleErrorRange4)
                        alTxtRanges.Add(txtScaleErrorRange5)
                        alTxtRanges.Add(txtScaleErrorRange6)
                        alTxtRanges.Add(txtScaleErrorRange7)
                        alTxtRanges.Add(txtScaleErrorRange8)
                        alTxtRanges.Add(txtScaleErrorRange9)
                        alTxtRanges.Add(txtScaleErrorRange10)

                        ' The reject boxes follow the same order as alTxtRanges, so a shared index
                        ' keeps each pair on one row.
                        Dim alTxtRejects As New ArrayList
                        alTxtRejects.Add(txtRejectIfScaleError1)
                        alTxtRejects.Add(txtRejectIfScaleError2)
                        alTxtRejects.Add(txtRejectIfScaleError3)
                        alTxtRejects.Add(txtRejectIfScaleError4)
                        alTxtRejects.Add(txtRejectIfScaleError5)
                        alTxtRejects.Add(txtRejectIfScaleError6)
                        alTxtRejects.Add(txtRejectIfScaleError7)
                        alTxtRejects.Add(txtRejectIfScaleError8)
                        alTxtRejects.Add(txtRejectIfScaleError9)
                        alTxtRejects.Add(txtRejectIfScaleError10)

                        ' index counts only written rows. A coordinate whose index 0 equals index
                        ' 2 is skipped without using a row, so filled rows stay contiguous.
                        ' Example: [0,1,500], [500,2,500], [500,3,2000] fill row 1 with 0/1 and
                        ' row 2 with 500/3.
                        Dim index As Integer = 0
                        For Each coord() As Double In alCoordinates

                            ' The Double values are converted implicitly to String when they are
                            ' assigned to the text boxes.
                            If coord(0) <> coord(2) Then
                                CType(alTxtRanges(index), DtTextBox).Text = coord(0)
                                CType(alTxtRejects(index), DtTextBox).Text = coord(1)
                                index += 1
                            End If
                        Next
                    End If
                End If
            End If

            ' Runs after all rows are filled and while bAccuracyClassChanging is still True.
            SetMPEResolution()

            bAccuracyClassChanging = False
        End If

        ' In the wizard the per-row pass below is skipped, and ScaleFieldVisibility(False, False)
        ' handles the rows instead.
        If _wizarded = True Then
            ScaleFieldVisibility(False, False)
        Else
            ' Rows are checked from 10 down to 1. polyRngDefined becomes True at the highest
            ' non-empty row, so only that row's upper label can receive Input.Max. The flag is set
            ' only when _funcCoreData exists.
            Dim polyRngDefined As Boolean = False

            ' Rows 10 to 4 are hidden entirely when their start box is empty: the box, separator,
            ' upper label, reject box and resolution combo. Their upper label is cleared as well.
            ' A non-empty start shows all five controls again.
            If Me.txtScaleErrorRange10.Text.Trim.Length = 0 Then
                txtScaleErrorRange10.Visible = False
                lblMPEsep10.Visible = False
                lblMPEhighrange10.Text = ""
                lblMPEhighrange10.Visible = False
                txtRejectIfScaleError10.Visible = False
                cboMPEResolution10.Visible = False
            Else
                txtScaleErrorRange10.Visible = True
                lblMPEsep10.Visible = True
                lblMPEhighrange10.Visible = True
                txtRejectIfScaleError10.Visible = True
                cboMPEResolution10.Visible = True

                If _funcCoreData IsNot Nothing Then
                    ' The upper label is blank if the row start lies above Input.Max. Otherwise it
                    ' shows Input.Max followed by the text of lblRepStdDevLimitUnit. Example: with
                    ' Max 3000 and a top row starting at 2000, the label reads 3000 and the unit.
                    ' With Max 1500, it stays empty.
                    If New Value(txtScaleErrorRange10.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                        lblMPEhighrange10.Text = ""
                    Else
                        lblMPEhighrange10.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                    End If
                    ' The flag is set even when the label ended up blank. Lower non-empty rows
                    ' then skip the label step and keep their existing label text.
                    polyRngDefined = True
                End If
            End If

            If Me.txtScaleErrorRange9.Text.Trim.Length = 0 Then
                txtScaleErrorRange9.Visible = False
                lblMPEsep9.Visible = False
                lblMPEhighrange9.Text = ""
                lblMPEhighrange9.Visible = False
                txtRejectIfScaleError9.Visible = False
                cboMPEResolution9.Visible = False
            Else
                txtScaleErrorRange9.Visible = True
                lblMPEsep9.Visible = True
                lblMPEhighrange9.Visible = True
                txtRejectIfScaleError9.Visible = True
                cboMPEResolution9.Visible = True

                ' The same label rule as row 10, applied only if no higher row has already claimed
                ' the upper label.
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange9.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange9.Text = ""
                        Else
                            lblMPEhighrange9.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            If Me.txtScaleErrorRange8.Text.Trim.Length = 0 Then
                txtScaleErrorRange8.Visible = False
                lblMPEsep8.Visible = False
                lblMPEhighrange8.Text = ""
                lblMPEhighrange8.Visible = False
                txtRejectIfScaleError8.Visible = False
                cboMPEResolution8.Visible = False
            Else
                txtScaleErrorRange8.Visible = True
                lblMPEsep8.Visible = True
                lblMPEhighrange8.Visible = True
                txtRejectIfScaleError8.Visible = True
                cboMPEResolution8.Visible = True

                ' Row 8 follows the same rule. The start text is parsed through Value, so a
                ' non-numeric entry depends on how Value handles it.
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange8.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange8.Text = ""
                        Else
                            lblMPEhighrange8.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            If txtScaleErrorRange7.Text.Trim.Length = 0 Then
                txtScaleErrorRange7.Visible = False
                lblMPEsep7.Visible = False
                lblMPEhighrange7.Text = ""
                lblMPEhighrange7.Visible = False
                txtRejectIfScaleError7.Visible = False
                cboMPEResolution7.Visible = False
            Else
                txtScaleErrorRange7.Visible = True
                lblMPEsep7.Visible = True
                lblMPEhighrange7.Visible = True
                txtRejectIfScaleError7.Visible = True
                cboMPEResolution7.Visible = True

                ' The same as the rows above. Each lower row repeats the check so that the first
                ' non-empty row found from the top gets the label.
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange7.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange7.Text = ""
                        Else
                            lblMPEhighrange7.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            If txtScaleErrorRange6.Text.Trim.Length = 0 Then
                txtScaleErrorRange6.Visible = False
                lblMPEsep6.Visible = False
                lblMPEhighrange6.Text = ""
                lblMPEhighrange6.Visible = False
                txtRejectIfScaleError6.Visible = False
                cboMPEResolution6.Visible = False
            Else
                txtScaleErrorRange6.Visible = True
                lblMPEsep6.Visible = True
                lblMPEhighrange6.Visible = True
                txtRejectIfScaleError6.Visible = True
                cboMPEResolution6.Visible = True

                ' The same upper-label rule for row 6, guarded by polyRngDefined.
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange6.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange6.Text = ""
                        Else
                            lblMPEhighrange6.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            If txtScaleErrorRange5.Text.Trim.Length = 0 Then
                txtScaleErrorRange5.Visible = False
                lblMPEsep5.Visible = False
                lblMPEhighrange5.Text = ""
                lblMPEhighrange5.Visible = False
                txtRejectIfScaleError5.Visible = False
                cboMPEResolution5.Visible = False
            Else
                txtScaleErrorRange5.Visible = True
                lblMPEsep5.Visible = True
                lblMPEhighrange5.Visible = True
                txtRejectIfScaleError5.Visible = True
                cboMPEResolution5.Visible = True

                ' The same upper-label rule for row 5, guarded by polyRngDefined.
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange5.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange5.Text = ""
                        Else
                            lblMPEhighrange5.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            If txtScaleErrorRange4.Text.Trim.Length = 0 Then
                txtScaleErrorRange4.Visible = False
                lblMPEsep4.Visible = False
                lblMPEhighrange4.Text = ""
                lblMPEhighrange4.Visible = False
                txtRejectIfScaleError4.Visible = False
                cboMPEResolution4.Visible = False
            Else
                txtScaleErrorRange4.Visible = True
                lblMPEsep4.Visible = True
                lblMPEhighrange4.Visible = True
                txtRejectIfScaleError4.Visible = True
                cboMPEResolution4.Visible = True

                ' Row 4 is the last row that can be hidden by this pass.
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange4.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange4.Text = ""
                        Else
                            lblMPEhighrange4.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            ' Rows 3 to 1 are never hidden or shown here. An empty start only clears the upper
            ' label, and a non-empty start can still claim the upper label if no higher row did.
            If txtScaleErrorRange3.Text.Trim.Length = 0 Then
                lblMPEhighrange3.Text = ""
            Else
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange3.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange3.Text = ""
                        Else
                            lblMPEhighrange3.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            ' Row 2 gets the upper label only when row 3 and every row above it were empty or
            ' _funcCoreData was missing.
            If txtScaleErrorRange2.Text.Trim.Length = 0 Then
                lblMPEhighrange2.Text = ""
            Else
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange2.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange2.Text = ""
                        Else
                            lblMPEhighrange2.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If

            ' Row 1 gets the upper label only when it is the sole non-empty row. For example, a
            ' single range starting at 0 under Max 3000 shows 3000 and the unit.
            If txtScaleErrorRange1.Text.Trim.Length = 0 Then
                lblMPEhighrange1.Text = ""
            Else
                If polyRngDefined = False Then
                    If _funcCoreData IsNot Nothing Then
                        If New Value(txtScaleErrorRange1.Text, Value.UseAwayFromZeroRounding).ToDouble > _funcCoreData.Input.Max Then
                            lblMPEhighrange1.Text = ""
                        Else
                            lblMPEhighrange1.Text = _funcCoreData.Input.Max.ToString & " " & lblRepStdDevLimitUnit.Text
                        End If
                        polyRngDefined = True
                    End If
                End If
            End If
        End If

        ' Runs after the row pass above, so for CUSTOM its changes are applied after the
        ' row visibility set there.
        If BxEditActiveFlag = True AndAlso _wizarded = False Then
            ' Applies to CUSTOM only in edit mode outside the wizard. The fields are then set
            ' through ScaleFieldVisibility(True, False).
            If cboAccuracyClass.SelectedItem IsNot Nothing AndAlso CType(cboAccuracyClass.SelectedItem, ListObj).Code = AccuracyClasses.CUSTOM Then
                ScaleFieldVisibility(True, False)
            End If
        End If

        ' Runs on every path that passed the two guards at the top, including non-edit mode and
        ' the wizard.
        ReCreateProcedureLayout(False)
    End Sub
    '</editor-fold>

End Class
End Namespace
