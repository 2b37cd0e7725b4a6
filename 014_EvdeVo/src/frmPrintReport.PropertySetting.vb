' Takes one report field, named by a dotted path such as "Calibration.Procedure.ACCEPTANCECODE" or
' "Current.Function.IN_UNIT", and stores its value in the matching field of the print form. The
' value is converted to the type of the field it is stored in. The dispatch is a single Select
' Case, and each call writes at most one field; the reference-side name is the exception and
' writes two. Most names come in pairs, one under the "Calibration" scope and one under the
' "Current" scope, and each member of a pair feeds its own field. Repeated calls with the same
' name overwrite the field, so the last value passed wins.
Imports combit.ListLabel20
Imports NorleRen
Imports FenlaTec
Imports ValtaRa
Imports ValleRo

Partial Public Class frmPrintReport
	Inherits frmBase

#Region " Supporting Properties "

    ''' <summary>
    ''' Routes one incoming value to its field by exact name match. A name that matches no case
    ''' falls through End Select, leaving every field unchanged and raising no error, so unknown
    ''' fields can be passed without harm. Nothing is returned; the result is the assignment itself.
    ''' </summary>
    Private Sub SetProperties(ByVal field As String, ByVal value As Object)

        ' Select Case runs only the first case whose label equals field. Because of this, a
        ' duplicated label below an earlier one would never run.
        Select Case field
            ' The code-type fields here and below pass Nothing as the fallback argument. The unit
            ' fields further down pass "" instead, so code that reads these fields must be ready
            ' for either kind of empty value.
            Case "Calibration.Procedure.ERRORRESOLUTIONCODE" : CLB_ERRORRESOLUTIONCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.ERRORTYPECODE" : CLB_ERRORTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.ERRORTYPECODE" : CUR_ERRORTYPECODE = ConvertVariableToString(value, Nothing)
            ' These are the four rejection limits, fed by the Calibration and Current procedures.
            ' The calibration-side targets carry the CLB_ prefix, while the current-side targets
            ' have no prefix. All four use the IgnoreZero variant of the double converter with a
            ' 0.0 fallback.
            Case "Calibration.Procedure.REJECTIFBASEERROR" : CLB_ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0#)
            Case "Calibration.Procedure.REJECTIFRELATIVEERROR" : CLB_RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0#)
            Case "Current.Procedure.REJECTIFBASEERROR" : ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0#)
            Case "Current.Procedure.REJECTIFRELATIVEERROR" : RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0#)
            ' The calibration side sends its units as IN_RANGEUNIT and OUT_RANGEUNIT, while the
            ' current side sends IN_UNIT and OUT_UNIT. A rename on one side therefore needs its
            ' own case and cannot be made by copying the other.
            Case "Calibration.Function.IN_RANGEUNIT" : CalInputUnit = ConvertVariableToString(value, "")
            Case "Calibration.Function.OUT_RANGEUNIT" : CalOutputUnit = ConvertVariableToString(value, "")
            Case "Current.Function.IN_UNIT" : CurrentInputUnit = ConvertVariableToString(value, "")
            Case "Current.Function.OUT_UNIT" : CurrentOutputUnit = ConvertVariableToString(value, "")
            ' In this block, Current-scope function codes go to fields named without a scope
            ' prefix, while their Calibration-scope twins below go to CLB_ fields. When adding a
            ' new IN/OUT code, add both scopes and keep this naming split.
            Case "Current.Function.IN_DIOMCODE" : IN_DIOMCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_DIOMCODE" : OUT_DIOMCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_CATEGORYCODE" : IN_CATEGORYCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_CATEGORYCODE" : OUT_CATEGORYCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_QUANTITYCODE" : IN_QUANTITYCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_QUANTITYCODE" : OUT_QUANTITYCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_PTYPECODE" : IN_PTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_PTYPECODE" : OUT_PTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_WIRECOUNTCODE" : IN_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_WIRECOUNTCODE" : OUT_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_RJMODECODE" : IN_RJMODECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_RJMODECODE" : OUT_RJMODECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_WAVEFORMCODE" : IN_WAVEFORMCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_WAVEFORMCODE" : OUT_WAVEFORMCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_EXTWIRECOUNTCODE" : IN_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_EXTWIRECOUNTCODE" : OUT_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_CONTACTTYPECODE" : IN_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_CONTACTTYPECODE" : OUT_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)
            ' These are the calibration-side counterparts of the IN/OUT function codes above,
            ' listed in the same order so the two blocks can be compared line by line.
            Case "Calibration.Function.IN_DIOMCODE" : CLB_IN_DIOMCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_DIOMCODE" : CLB_OUT_DIOMCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_CATEGORYCODE" : CLB_IN_CATEGORYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_CATEGORYCODE" : CLB_OUT_CATEGORYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_QUANTITYCODE" : CLB_IN_QUANTITYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_QUANTITYCODE" : CLB_OUT_QUANTITYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_PTYPECODE" : CLB_IN_PTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_PTYPECODE" : CLB_OUT_PTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_WIRECOUNTCODE" : CLB_IN_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_WIRECOUNTCODE" : CLB_OUT_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_RJMODECODE" : CLB_IN_RJMODECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_RJMODECODE" : CLB_OUT_RJMODECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_WAVEFORMCODE" : CLB_IN_WAVEFORMCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_WAVEFORMCODE" : CLB_OUT_WAVEFORMCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_EXTWIRECOUNTCODE" : CLB_IN_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_EXTWIRECOUNTCODE" : CLB_OUT_EXTWIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_CONTACTTYPECODE" : CLB_IN_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_CONTACTTYPECODE" : CLB_OUT_CONTACTTYPECODE = ConvertVariableToString(value, Nothing)
            ' From here on, most procedure codes appear as a Current case followed by a
            ' Calibration case, with CUR_ and CLB_ targets.
            Case "Current.Procedure.INTERVALUNITCODE" : CUR_INTERVALUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.INTERVALUNITCODE" : CLB_INTERVALUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.ACCEPTANCECODE" : CUR_ACCEPTANCECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.ACCEPTANCECODE" : CLB_ACCEPTANCECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.LOOPSUPPLYCODE" : CUR_LOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.LOOPSUPPLYCODE" : CLB_LOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.INPUTLOOPSUPPLYCODE" : CUR_INPUTLOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.INPUTLOOPSUPPLYCODE" : CLB_INPUTLOOPSUPPLYCODE = ConvertVariableToString(value, Nothing)
            ' Here one incoming value fills two fields: a string code and an integer with a 0
            ' fallback. Both come from the same value in the same case, so changing one assignment
            ' without the other would let the two fields disagree.
            Case "Calibration.Procedure.REFERENCESIDECODE" : CLB_REFERENCESIDECODE = ConvertVariableToString(value, Nothing) : CalReferenceSideOut = ConvertVariableToInt(value, 0)
            Case "Current.Procedure.REFERENCESIDECODE" : CUR_REFERENCESIDECODE = ConvertVariableToString(value, Nothing) : CurrentReferenceSideOut = ConvertVariableToInt(value, 0)
            Case "Current.Procedure.STARTDATEMODECODE" : CUR_STARTDATEMODECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.STARTDATEMODECODE" : CLB_STARTDATEMODECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.INTERVALMODECODE" : CUR_INTERVALMODECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.INTERVALMODECODE" : CLB_INTERVALMODECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SWSETERRDIRCODE" : CUR_SWSETERRDIRCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SWSETERRDIRCODE" : CLB_SWSETERRDIRCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SWRESETERRDIRCODE" : CUR_SWRESETERRDIRCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SWRESETERRDIRCODE" : CLB_SWRESETERRDIRCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.DELAYUNITCODE" : CUR_DELAYUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.DELAYUNITCODE" : CLB_DELAYUNITCODE = ConvertVariableToString(value, Nothing)
            ' The incoming name and the target field differ in this case.
            ' ECCENTRICITYUNCERTAINTYCODE lands in a field with a SCALE prefix, so searching by
            ' field name alone will not find this line.
            Case "Current.Procedure.ECCENTRICITYUNCERTAINTYCODE" : CUR_SCALEECCENTRICITYUNCERTAINTYCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.ECCENTRICITYUNCERTAINTYCODE" : CLB_SCALEECCENTRICITYUNCERTAINTYCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SCALEACCURACYCLASSCODE" : CUR_SCALEACCURACYCLASSCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SCALEACCURACYCLASSCODE" : CLB_SCALEACCURACYCLASSCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SCALEMASSCODE" : CUR_SCALEMASSCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SCALEMASSCODE" : CLB_SCALEMASSCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SWFINALRAMPDELAYUNITCODE" : CUR_SWFINALRAMPDELAYUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SWFINALRAMPDELAYUNITCODE" : CLB_SWFINALRAMPDELAYUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SWPRESCANPOINTDELAYUNITCODE" : CUR_SWPRESCANPOINTDELAYUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SWPRESCANPOINTDELAYUNITCODE" : CLB_SWPRESCANPOINTDELAYUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.SWTRAVELTIMEUNITCODE" : CUR_SWTRAVELTIMEUNITCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.SWTRAVELTIMEUNITCODE" : CLB_SWTRAVELTIMEUNITCODE = ConvertVariableToString(value, Nothing)
            ' UNCERTATNOLOADPOINTCODE is stored in a field with a longer name,
            ' SCALEUNCERTAINTYATNOLOADPOINTCODE. Likewise, the TEMPSCALECODE cases below write to
            ' TEMPERATURESCALECODE fields.
            Case "Current.Procedure.UNCERTATNOLOADPOINTCODE" : CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.UNCERTATNOLOADPOINTCODE" : CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_TEMPSCALECODE" : CUR_IN_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.IN_TEMPSCALECODE" : CLB_IN_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.OUT_TEMPSCALECODE" : CUR_OUT_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_TEMPSCALECODE" : CLB_OUT_TEMPERATURESCALECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.REPEATABILITYFORMULACODE" : CUR_REPEATABILITYFORMULACODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.REPEATABILITYFORMULACODE" : CLB_REPEATABILITYFORMULACODE = ConvertVariableToString(value, Nothing)
            ' The two sides name their targets differently: CUR_TRANSFUNCCODE against
            ' CLB_TRANSFUNCTIONCODE. Both are fed by the same TRANSFCODE suffix.
            Case "Current.Function.TRANSFCODE" : CUR_TRANSFUNCCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.TRANSFCODE" : CLB_TRANSFUNCTIONCODE = ConvertVariableToString(value, Nothing)
            ' These resolution fields are integers. The minimum-weight limit passes 5 as the
            ' fallback argument and the repeatability limit passes 2, identically on both scopes.
            ' This differs from the 0 used for the Results resolutions just below.
            Case "Calibration.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL" : CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)
            Case "Current.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL" : CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)
            Case "Calibration.Procedure.SCAREPACCURACYLIMITRESOL" : CLB_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)
            Case "Current.Procedure.SCAREPACCURACYLIMITRESOL" : CUR_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)
            ' These Results fields exist only for the calibration scope; no Current-scope name is
            ' routed to them.
            Case "Calibration.Results.SCATHEORETICALMINWEIGHTRESOL" : CLB_SCATHEORETICALMINWEIGHTRESOL = ConvertVariableToInt(value, 0)
            Case "Calibration.Results.SCACALCULATEDMINWEIGHTRESOL" : CLB_SCACALCULATEDMINWEIGHTRESOL = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.USP41REPEATABILITY" : CLB_USP41REPEATABILITY = ConvertVariableToBool(value, False)
            ' This case skips the converters. It calls ToString on value directly, so value must
            ' not be Nothing here. An empty string maps to the RepeatTypes member numbered 0. Any
            ' other value is cast straight to the enum, so it must be convertible to the enum's
            ' underlying number.
            Case "Calibration.Results.REPEATTYPECODE" : If Not String.IsNullOrEmpty(value.ToString()) Then CLB_REPEATTYPE = CType(value, ValtaRa.Constants.RepeatTypes) Else CLB_REPEATTYPE = CType(0, ValtaRa.Constants.RepeatTypes)
            Case "Calibration.Results.ADDITIONALERRORSTATUSCODE" : CLB_ADDITIONALERRORSTATUSCODE = ConvertVariableToString(value, Nothing)
            ' The UTC timestamps pass Date.MinValue as the fallback. A fallback result therefore
            ' shows up as Date.MinValue, which stays distinct from any real status or save time.
            Case "Current.Position.STATUSUTCTIME" : CUR_POS_STATUSUTCTIME = ConvertVariableToDateTime(value, Date.MinValue)
            Case "Current.Device.STATUSUTCTIME" : CUR_DEV_STATUSUTCTIME = ConvertVariableToDateTime(value, Date.MinValue)
            Case "Calibration.Results.UTCTIME" : CLB_UTCTIME = ConvertVariableToDateTime(value, Date.MinValue)
            Case "Calibration.Results.SIGNUTCTIME" : CLB_SIGNUTCTIME = ConvertVariableToDateTime(value, Date.MinValue)
            Case "Calibration.Results.SAVEUTCTIME" : CLB_SAVEUTCTIME = ConvertVariableToDateTime(value, Date.MinValue)
            Case "Calibration.Results.LOCKEDUTCTIME" : CLB_LOCKEDUTCTIME = ConvertVariableToDateTime(value, Date.MinValue)
            ' SHOWDATEONLY is a Boolean that passes False as the fallback argument.
            Case "Calibration.Results.SHOWDATEONLY" : CLB_SHOWDATEONLY = ConvertVariableToBool(value, False)
            ' The fallback here is the shared ValtaRa.Value.UseAwayFromZeroRounding setting, not a
            ' fixed literal. A value the converter cannot use therefore follows that setting
            ' instead of a hard-coded choice.
            Case "Calibration.Results.ROUNDAWAYFROMZERO" : _bRoundAwayFromZero = ConvertVariableToBool(value, ValtaRa.Value.UseAwayFromZeroRounding)
            ' EXPORTVAR1 and EXPORTVAR2 are named values, not literals, and their contents are
            ' compared at run time. If either equals a literal label above, the earlier literal
            ' case runs instead, because only the first match is taken.
            Case EXPORTVAR1 : ExportVariable1 = ConvertVariableToString(value, "")
            Case EXPORTVAR2 : ExportVariable2 = ConvertVariableToString(value, "")
            ' This is the last mapped name and passes 0 as its integer fallback. A field that
            ' matches nothing up to here is ignored.
            Case "Calibration.Results.EVENTCLASSCODE" : EventClassCode = ConvertVariableToInt(value, 0)
        End Select

    End Sub
#End Region


End Class
