' Copies incoming report field values into the form's state for the history trend printout.
' SetProperties receives a dotted field name such as "Calibration.Procedure.ACCEPTANCECODE" and a
' loosely typed value. Select Case matches the name against literals and assigns the value to one
' member of this partial class, converted by a ConvertVariableTo* helper. Each helper gets a
' per-field second argument: Nothing for most codes, an empty string for units and export
' variables, 0.0 or a small integer for numbers, DateTime.MinValue for timestamps and False or a
' rounding setting for flags. The members it fills are declared elsewhere in frmPrintHistoryTrend,
' and later code reads them from there.
Imports BxChartControlLibrary
Imports combit.ListLabel20
Imports QualeRia
Imports ValtaRa
Imports FenlaTec.TalbedexLabel
Imports TalbedexLang

Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

    ''' <summary>
    ''' Sets exactly one member, or none, per call, so a caller feeds fields one at a time in any
    ''' order. A name that appears again overwrites the member it set before. Only the "Calibration"
    ''' and "Current" prefixes are handled. Calibration values go to CLB_ members. Current values go
    ''' to CUR_ members, to IN_/OUT_ members, or to members with no prefix at all.
    ''' </summary>
    Private Sub SetProperties(ByVal field As String, ByVal value As Object)
        ' There is no Case Else, so a field name that matches nothing is silently ignored and
        ' leaves every member as it was. A name that differs from a literal only by a typo behaves
        ' the same way. Select Case stops at the first matching Case, so only one branch runs per
        ' call.
        Select Case field

            Case "Calibration.Procedure.ERRORRESOLUTIONCODE"
                CLB_ERRORRESOLUTIONCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.ERRORTYPECODE"
                CLB_ERRORTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.ERRORTYPECODE"
                CUR_ERRORTYPECODE = ConvertVariableToString(value, Nothing)

            ' The reject limits use ConvertVariableToDoubleIgnoreZero with 0.0 as the second
            ' argument, unlike the plain int and string helpers used elsewhere. Calibration limits
            ' go to CLB_ConstantErrorLimit and CLB_RelativeErrorLimit.
            Case "Calibration.Procedure.REJECTIFBASEERROR"
                CLB_ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)

            Case "Calibration.Procedure.REJECTIFRELATIVEERROR"
                CLB_RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)

            ' The current procedure's limits go to ConstantErrorLimit and RelativeErrorLimit,
            ' which have no CUR_ prefix, so code that looks for CUR_ names will not find them.
            Case "Current.Procedure.REJECTIFBASEERROR"
                ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)

            Case "Current.Procedure.REJECTIFRELATIVEERROR"
                RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)

            Case "Calibration.Function.IN_RANGEUNIT"
                CalInputUnit = ConvertVariableToString(value, "")

            Case "Calibration.Function.OUT_RANGEUNIT"
                CalOutputUnit = ConvertVariableToString(value, "")

            Case "Current.Function.IN_UNIT"
                CurrentInputUnit = ConvertVariableToString(value, "")

            Case "Current.Function.OUT_UNIT"
                CurrentOutputUnit = ConvertVariableToString(value, "")

            Case "Current.Function.IN_DIOMCODE"
                IN_DIOMCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_DIOMCODE"
                OUT_DIOMCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_CATEGORYCODE"
                IN_CATEGORYCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_CATEGORYCODE"
                OUT_CATEGORYCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_QUANTITYCODE"
                IN_QUANTITYCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_QUANTITYCODE"
                OUT_QUANTITYCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_PTYPECODE"
                IN_PTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_PTYPECODE"
                OUT_PTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_WIRECOUNTCODE"
                IN_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_WIRECOUNTCODE"
                OUT_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_RJMODECODE"
                IN_RJMODECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_RJMODECODE"
                OUT_RJMODECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_WAVEFORMCODE"
                IN_WAVEFORMCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_WAVEFORMCODE"
                OUT_WAVEFORMCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_EXTWIRECOUNTCODE"
                IN_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_EXTWIRECOUNTCODE"
                OUT_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.IN_CONTACTTYPECODE"
                IN_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_CONTACTTYPECODE"
                OUT_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_DIOMCODE"
                CLB_IN_DIOMCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_DIOMCODE"
                CLB_OUT_DIOMCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_CATEGORYCODE"
                CLB_IN_CATEGORYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_CATEGORYCODE"
                CLB_OUT_CATEGORYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_QUANTITYCODE"
                CLB_IN_QUANTITYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_QUANTITYCODE"
                CLB_OUT_QUANTITYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_PTYPECODE"
                CLB_IN_PTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_PTYPECODE"
                CLB_OUT_PTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_WIRECOUNTCODE"
                CLB_IN_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_WIRECOUNTCODE"
                CLB_OUT_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_RJMODECODE"
                CLB_IN_RJMODECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_RJMODECODE"
                CLB_OUT_RJMODECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_WAVEFORMCODE"
                CLB_IN_WAVEFORMCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_WAVEFORMCODE"
                CLB_OUT_WAVEFORMCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_EXTWIRECOUNTCODE"
                CLB_IN_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_EXTWIRECOUNTCODE"
                CLB_OUT_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_CONTACTTYPECODE"
                CLB_IN_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_CONTACTTYPECODE"
                CLB_OUT_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)

            ' From here the procedure codes come in Current/Calibration pairs, each stored as a
            ' string into CUR_ and CLB_ members with Nothing as the second argument.
            Case "Current.Procedure.INTERVALUNITCODE"
                CUR_INTERVALUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.INTERVALUNITCODE"
                CLB_INTERVALUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.ACCEPTANCECODE"
                CUR_ACCEPTANCECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.ACCEPTANCECODE"
                CLB_ACCEPTANCECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.LOOPSUPPLYCODE"
                CUR_LOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.LOOPSUPPLYCODE"
                CLB_LOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.INPUTLOOPSUPPLYCODE"
                CUR_INPUTLOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.INPUTLOOPSUPPLYCODE"
                CLB_INPUTLOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)

            ' REFERENCESIDECODE is converted twice from the same value: once to a string code and
            ' once to an integer with 0 as the second argument. If the helper parses a value of
            ' "1" as text, CUR_REFERENCESIDECODE becomes "1" and CurrentReferenceSideOut becomes
            ' 1.
            Case "Current.Procedure.REFERENCESIDECODE"
                CUR_REFERENCESIDECODE = ConvertVariableToString(value, Nothing)
                CurrentReferenceSideOut = ConvertVariableToInt(value, 0)

            ' Same double conversion for the calibration side, feeding CLB_REFERENCESIDECODE and
            ' CalReferenceSideOut from one value.
            Case "Calibration.Procedure.REFERENCESIDECODE"
                CLB_REFERENCESIDECODE = ConvertVariableToString(value, Nothing)
                CalReferenceSideOut = ConvertVariableToInt(value, 0)

            Case "Current.Procedure.STARTDATEMODECODE"
                CUR_STARTDATEMODECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.STARTDATEMODECODE"
                CLB_STARTDATEMODECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.INTERVALMODECODE"
                CUR_INTERVALMODECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.INTERVALMODECODE"
                CLB_INTERVALMODECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SWSETERRDIRCODE"
                CUR_SWSETERRDIRCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SWSETERRDIRCODE"
                CLB_SWSETERRDIRCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SWRESETERRDIRCODE"
                CUR_SWRESETERRDIRCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SWRESETERRDIRCODE"
                CLB_SWRESETERRDIRCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.DELAYUNITCODE"
                CUR_DELAYUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.DELAYUNITCODE"
                CLB_DELAYUNITCODE = ConvertVariableToString(value, Nothing)

            ' The incoming column name and the member name differ here:
            ' ECCENTRICITYUNCERTAINTYCODE fills CUR_SCALEECCENTRICITYUNCERTAINTYCODE. Renaming
            ' either side means updating this mapping by hand.
            Case "Current.Procedure.ECCENTRICITYUNCERTAINTYCODE"
                CUR_SCALEECCENTRICITYUNCERTAINTYCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.ECCENTRICITYUNCERTAINTYCODE"
                CLB_SCALEECCENTRICITYUNCERTAINTYCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SCALEACCURACYCLASSCODE"
                CUR_SCALEACCURACYCLASSCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SCALEACCURACYCLASSCODE"
                CLB_SCALEACCURACYCLASSCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SCALEMASSCODE"
                CUR_SCALEMASSCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SCALEMASSCODE"
                CLB_SCALEMASSCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SWFINALRAMPDELAYUNITCODE"
                CUR_SWFINALRAMPDELAYUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SWFINALRAMPDELAYUNITCODE"
                CLB_SWFINALRAMPDELAYUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SWPRESCANPOINTDELAYUNITCODE"
                CUR_SWPRESCANPOINTDELAYUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SWPRESCANPOINTDELAYUNITCODE"
                CLB_SWPRESCANPOINTDELAYUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Procedure.SWTRAVELTIMEUNITCODE"
                CUR_SWTRAVELTIMEUNITCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.SWTRAVELTIMEUNITCODE"
                CLB_SWTRAVELTIMEUNITCODE = ConvertVariableToString(value, Nothing)

            ' UNCERTATNOLOADPOINTCODE is mapped to the longer member name
            ' SCALEUNCERTAINTYATNOLOADPOINTCODE on both the current and the calibration side.
            Case "Current.Procedure.UNCERTATNOLOADPOINTCODE"
                CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Procedure.UNCERTATNOLOADPOINTCODE"
                CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)

            ' TEMPSCALECODE fields fill members spelled TEMPERATURESCALECODE, for both input and
            ' output, current and calibration.
            Case "Current.Function.IN_TEMPSCALECODE"
                CUR_IN_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.IN_TEMPSCALECODE"
                CLB_IN_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.OUT_TEMPSCALECODE"
                CUR_OUT_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.OUT_TEMPSCALECODE"
                CLB_OUT_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)

            Case "Current.Function.REPEATABILITYFORMULACODE"
                CUR_REPEATABILITYFORMULACODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.REPEATABILITYFORMULACODE"
                CLB_REPEATABILITYFORMULACODE = ConvertVariableToString(value, Nothing)

            ' The two transfer function members are named differently: CUR_TRANSFUNCCODE for
            ' current and CLB_TRANSFUNCTIONCODE for calibration. A search for one name will not
            ' find the other.
            Case "Current.Function.TRANSFCODE"
                CUR_TRANSFUNCCODE = ConvertVariableToString(value, Nothing)

            Case "Calibration.Function.TRANSFCODE"
                CLB_TRANSFUNCTIONCODE = ConvertVariableToString(value, Nothing)

            ' These resolution settings are converted to integers with a nonzero second argument:
            ' 5 for the minimum-weight uncertainty limit and 2 for the repeatability accuracy
            ' limit. The calibration results resolutions below use 0 instead.
            Case "Calibration.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL"
                CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)

            Case "Current.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL"
                CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)

            Case "Calibration.Procedure.SCAREPACCURACYLIMITRESOL"
                CLB_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)

            Case "Current.Procedure.SCAREPACCURACYLIMITRESOL"
                CUR_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)

            ' Only calibration results are handled for these resolutions; there are no
            ' Current.Results cases in this method.
            Case "Calibration.Results.SCATHEORETICALMINWEIGHTRESOL"
                CLB_SCATHEORETICALMINWEIGHTRESOL = ConvertVariableToInt(value, 0)

            Case "Calibration.Results.SCACALCULATEDMINWEIGHTRESOL"
                CLB_SCACALCULATEDMINWEIGHTRESOL = ConvertVariableToInt(value, 0)

            ' The additional error status code is a calibration result and is stored as a string
            ' with Nothing as the second argument.
            Case "Calibration.Results.ADDITIONALERRORSTATUSCODE"
                CLB_ADDITIONALERRORSTATUSCODE = ConvertVariableToString(value, Nothing)

            ' All timestamps are converted with DateTime.MinValue as the second argument. Two come
            ' from the current position and device status, and the rest from calibration results.
            Case "Current.Position.STATUSUTCTIME"
                CUR_POS_STATUSUTCTIME = ConvertVariableToDateTime(value, DateTime.MinValue)

            Case "Current.Device.STATUSUTCTIME"
                CUR_DEV_STATUSUTCTIME = ConvertVariableToDateTime(value, DateTime.MinValue)

            Case "Calibration.Results.UTCTIME"
                CLB_UTCTIME = ConvertVariableToDateTime(value, DateTime.MinValue)

            Case "Calibration.Results.SIGNUTCTIME"
                CLB_SIGNUTCTIME = ConvertVariableToDateTime(value, DateTime.MinValue)

            Case "Calibration.Results.SAVEUTCTIME"
                CLB_SAVEUTCTIME = ConvertVariableToDateTime(value, DateTime.MinValue)

            Case "Calibration.Results.LOCKEDUTCTIME"
                CLB_LOCKEDUTCTIME = ConvertVariableToDateTime(value, DateTime.MinValue)

            ' CLB_SHOWDATEONLY is converted with False as the second argument.
            Case "Calibration.Results.SHOWDATEONLY"
                CLB_SHOWDATEONLY = ConvertVariableToBool(value, False)

            ' Unlike the other flags, the rounding flag's second argument is
            ' ValtaRa.Value.UseAwayFromZeroRounding. The value of that setting, not a fixed False,
            ' is passed for this field.
            Case "Calibration.Results.ROUNDAWAYFROMZERO"
                _bRoundAwayFromZero = ConvertVariableToBool(value, ValtaRa.Value.UseAwayFromZeroRounding)

            ' EXPORTVAR1 and EXPORTVAR2 are constants rather than literals. Because the first
            ' matching Case wins, if either one equals a field name listed above, that earlier
            ' branch takes the value and this branch never runs.
            Case EXPORTVAR1
                ExportVariable1 = ConvertVariableToString(value, "")

            ' The second export variable is converted the same way, with an empty string as the
            ' second argument.
            Case EXPORTVAR2
                ExportVariable2 = ConvertVariableToString(value, "")

        End Select
    End Sub

End Class
