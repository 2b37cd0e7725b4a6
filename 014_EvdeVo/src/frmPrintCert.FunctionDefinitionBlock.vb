' Copies named settings into the form's working fields: each call takes one dotted key such as
' "Calibration.Function.IN_RANGE0" together with a loosely typed value, converts the value through
' a ConvertVariableTo* helper with a fallback chosen per field, and stores the result. Keys
' starting with "Current." fill fields for the current setup and keys starting with "Calibration."
' fill fields for the calibration record, often as CUR_/CLB_ pairs. A field whose key is never
' passed keeps whatever it held before. Call order matters in one place: _bRoundAwayFromZero is
' set by its own key but is read when the ScaleRejectIfError values are built, so that key has to
' come first for those values to use it.
Partial Public Class frmPrintCert
    Inherits frmBase


    ''' <summary>
    ''' Handles one key per call. The Select Case compares field against each key in turn and runs
    ''' only the first matching branch, so if a key appeared twice, only its first branch would ever
    ''' run. String comparison follows the project's Option Compare setting. There is no Case Else,
    ''' so an unknown or misspelt key does nothing and raises no error, the value is never
    ''' converted, and every field keeps its previous contents.
    ''' </summary>
    Private Sub SetProperties(ByVal field As String, ByVal value As Object)
        Select Case field
            Case "Calibration.Procedure.ERRORRESOLUTIONCODE"
                ' Code fields are stored as strings with Nothing as the fallback passed to the
                ' converter. The unit and export fields further down pass an empty string instead,
                ' so the two groups can differ when no usable value arrives.
                CLB_ERRORRESOLUTIONCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.ERRORTYPECODE"
                CLB_ERRORTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.ERRORTYPECODE"
                CUR_ERRORTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.REJECTIFBASEERROR"
                ' The reject limits go through ConvertVariableToDoubleIgnoreZero rather than
                ' ConvertVariableToDouble, with 0.0 as the fallback. These two Current limits have
                ' no CUR_ prefix; their Calibration counterparts are CLB_ConstantErrorLimit and
                ' CLB_RelativeErrorLimit further down.
                ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Current.Procedure.REJECTIFRELATIVEERROR"
                RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Current.Function.IN_DIOMCODE"
                ' Current function codes go into unprefixed IN_/OUT_ fields. The matching
                ' Calibration keys below fill the same names with a CLB_ prefix, so adding a code
                ' to one list usually means adding its partner to the other.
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
                ' Calibration counterparts of the Current function codes above, one CLB_ field per
                ' key, each with Nothing as its fallback.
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


            Case "Current.Procedure.INTERVALUNITCODE"
                ' From here the Current and Calibration procedure codes come in adjacent pairs
                ' that write CUR_ and CLB_ fields respectively. Neither key of a pair touches the
                ' other field.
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
            Case "Current.Procedure.REFERENCESIDECODE"
                CUR_REFERENCESIDECODE = ConvertVariableToString(value, Nothing)
                ' The reference side is kept twice, as a string in CUR_REFERENCESIDECODE and as an
                ' integer in CurrentReferenceSideOut. The two conversions use separate fallbacks
                ' (Nothing and 0), so if the value cannot be used, the string field can hold
                ' Nothing while the integer holds 0.
                CurrentReferenceSideOut = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.REFERENCESIDECODE"
                CLB_REFERENCESIDECODE = ConvertVariableToString(value, Nothing)
                ' Same double storage for the calibration record's reference side, with the same
                ' pair of fallbacks.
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

            Case "Current.Procedure.ECCENTRICITYUNCERTAINTYCODE"
                ' Key and field names differ here: the key reads ECCENTRICITYUNCERTAINTYCODE, but
                ' the field adds a SCALE prefix. To trace where the field is filled, search for
                ' the key string rather than the field name.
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

            Case "Current.Procedure.UNCERTATNOLOADPOINTCODE"
                ' Another key/field name mismatch: the key UNCERTATNOLOADPOINTCODE fills the
                ' SCALEUNCERTAINTYATNOLOADPOINTCODE fields.
                CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.UNCERTATNOLOADPOINTCODE"
                CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Function.IN_TEMPSCALECODE"
                ' The key says TEMPSCALECODE, but the fields spell out TEMPERATURESCALECODE, for
                ' both the input and the output side.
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

            Case "Current.Function.TRANSFCODE"
                ' The Current transfer function is stored only as a string in CUR_TRANSFUNCCODE
                ' and does not set RelationShip, which comes from the Calibration key alone. The
                ' two code fields are spelled differently, TRANSFUNCCODE here and
                ' TRANSFUNCTIONCODE below.
                CUR_TRANSFUNCCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.TRANSFCODE"
                CLB_TRANSFUNCTIONCODE = ConvertVariableToString(value, Nothing)
                ' value must not be Nothing here, because ToString is called on it before any
                ' check. Non-empty text is cast straight to ValtaRa.Constants.TrFunTypes with
                ' CType rather than through a converter helper. Empty text sets RelationShip to 0,
                ' the enum's zero value.
                If Not String.IsNullOrEmpty(value.ToString()) Then
                    RelationShip = CType(value, ValtaRa.Constants.TrFunTypes)
                Else
                    RelationShip = 0
                End If

            Case "Calibration.Function.IN_RANGEUNIT"
                ' The calibration units use an empty string as their fallback, unlike the code
                ' fields, which pass Nothing.
                InputUnit = ConvertVariableToString(value, "")
            Case "Calibration.Function.OUT_RANGEUNIT"
                OutputUnit = ConvertVariableToString(value, "")
            Case "Calibration.Function.IN_RANGE0"
                ' Each range end falls back to 0.0, and each key sets only its own end. For
                ' example, if IN_RANGE0 arrives as 4 but IN_RANGE100 is never passed, Input0
                ' becomes 4 while Input100 keeps its earlier value.
                Input0 = ConvertVariableToDouble(value, 0.0)
            Case "Calibration.Function.IN_RANGE100"
                Input100 = ConvertVariableToDouble(value, 0.0)
            Case "Calibration.Function.OUT_RANGE0"
                Output0 = ConvertVariableToDouble(value, 0.0)
            Case "Calibration.Function.OUT_RANGE100"
                Output100 = ConvertVariableToDouble(value, 0.0)

            Case "Calibration.Procedure.REJECTIFBASEERROR"
                ' Calibration-side reject limits, converted with the same helper and fallback as
                ' the Current limits at the top.
                CLB_ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Calibration.Procedure.REJECTIFRELATIVEERROR"
                CLB_RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Calibration.Procedure.ADJUSTIFERROR"
                ' The adjust thresholds fall back to Double.NaN instead of 0.0, so a missing
                ' threshold stays distinct from a real zero. Any <, > or = comparison with NaN
                ' gives False, and Double.IsNaN is the way to test for it.
                AdjustIf = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.ADJUSTTOERROR"
                AdjustTo = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.DONTADJUSTIFERROR"
                DoNotAdjustIf = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.SWSETPOINT"
                ' The switch set and reset points fall back to 0.0, not NaN as the adjust
                ' thresholds do, so a missing point looks the same as a point at zero.
                SetPoint = ConvertVariableToDouble(value, 0.0)
            Case "Calibration.Function.SWRESETPOINT"
                ResetPoint = ConvertVariableToDouble(value, 0.0)
            Case "Calibration.Function.SWSETACTION"
                ' Math.Abs drops the sign of the action code, so -1 and 1 both store 1 and 0 stays
                ' 0. The fallback also gives 0. Math.Abs throws OverflowException for
                ' Integer.MinValue.
                SwitchState = Math.Abs(ConvertVariableToInt(value, 0))

            Case "Current.Function.IN_UNIT"
                ' Current-side units, held apart from the calibration's InputUnit and OutputUnit,
                ' with the same empty-string fallback.
                CurrentInputUnit = ConvertVariableToString(value, "")
            Case "Current.Function.OUT_UNIT"
                CurrentOutputUnit = ConvertVariableToString(value, "")
            Case "Calibration.Procedure.SCALEREJECTIFERROR1"
                ' Each reject limit is wrapped in a ValtaRa.Value built with _bRoundAwayFromZero
                ' as it stands during this call. A missing limit becomes a Value built from NaN.
                ' The same pattern repeats for limits 1 to 10.
                ScaleRejectIfError1 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR2"
                ScaleRejectIfError2 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR3"
                ScaleRejectIfError3 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR4"
                ScaleRejectIfError4 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR5"
                ScaleRejectIfError5 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR6"
                ScaleRejectIfError6 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR7"
                ScaleRejectIfError7 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR8"
                ScaleRejectIfError8 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR9"
                ScaleRejectIfError9 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)
            Case "Calibration.Procedure.SCALEREJECTIFERROR10"
                ScaleRejectIfError10 = New ValtaRa.Value(ConvertVariableToDouble(value, Double.NaN), _bRoundAwayFromZero)

            Case "Calibration.Procedure.SCALEERRORRANGE1"
                ' The error range bounds are plain Doubles, not ValtaRa.Value objects, so no
                ' rounding flag is captured. A missing bound is stored as NaN.
                ScaleErrorRange1 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE2"
                ScaleErrorRange2 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE3"
                ScaleErrorRange3 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE4"
                ScaleErrorRange4 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE5"
                ScaleErrorRange5 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE6"
                ScaleErrorRange6 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE7"
                ScaleErrorRange7 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE8"
                ScaleErrorRange8 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE9"
                ScaleErrorRange9 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.SCALEERRORRANGE10"
                ScaleErrorRange10 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Procedure.USP41REPEATABILITY"
                ' Both scale flags fall back to False when no usable value arrives.
                ScaleUSP41Repeatability = ConvertVariableToBool(value, False)
            Case "Calibration.Procedure.SCALESERVICEERROR"
                ScaleServiceError = ConvertVariableToBool(value, False)

            Case "Calibration.Function.SCALEDIVISION"
                ' ScaleDivisions is an integer with 0 as its fallback. The verification and actual
                ' divisions below are Doubles that fall back to NaN, so a missing division there
                ' cannot be mistaken for zero.
                ScaleDivisions = ConvertVariableToInt(value, 0)
            Case "Calibration.Function.VERIFICATIONSCALEDIVISION1"
                VerificationScaleDivision1 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.VERIFICATIONSCALEDIVISION2"
                VerificationScaleDivision2 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.VERIFICATIONSCALEDIVISION3"
                VerificationScaleDivision3 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.VERIFICATIONSCALEDIVISION4"
                VerificationScaleDivision4 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.ACTUALSCALEDIVISION1"
                ActualScaleDivision1 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.ACTUALSCALEDIVISION2"
                ActualScaleDivision2 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.ACTUALSCALEDIVISION3"
                ActualScaleDivision3 = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.ACTUALSCALEDIVISION4"
                ActualScaleDivision4 = ConvertVariableToDouble(value, Double.NaN)

            Case "Calibration.Function.SCALEDIVISION1RANGE0"
                ' The keys end in RANGE0 but the fields drop that suffix; for example,
                ' SCALEDIVISION2RANGE0 fills ScaleDivision2Range.
                ScaleDivision1Range = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.SCALEDIVISION2RANGE0"
                ScaleDivision2Range = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.SCALEDIVISION3RANGE0"
                ScaleDivision3Range = ConvertVariableToDouble(value, Double.NaN)
            Case "Calibration.Function.SCALEDIVISION4RANGE0"
                ScaleDivision4Range = ConvertVariableToDouble(value, Double.NaN)

            Case "Calibration.Procedure.NUMBEROFTESTPOINTS"
                ' The number of test points falls back to 0 when no usable integer arrives.
                NumberOfTestPoints = ConvertVariableToInt(value, 0)
            Case "Calibration.Results.REPEATTYPECODE"
                ' Same pattern as RelationShip above: value must not be Nothing, since ToString
                ' runs first. Non-empty text is cast with CType to RepeatTypes, and empty text
                ' maps to RepeatTypes.Undefined instead of 0.
                If Not String.IsNullOrEmpty(value.ToString()) Then
                    RepeatType = CType(value, ValtaRa.Constants.RepeatTypes)
                Else
                    RepeatType = ValtaRa.Constants.RepeatTypes.Undefined
                End If
            Case "Calibration.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL"
                ' These resolution settings have non-zero fallbacks: 5 for the minimum-weight
                ' uncertainty limit and 2 for the repeatability accuracy limit, while the two
                ' Results resolutions below fall back to 0. The field names spell out MINIMUM
                ' where the keys say MIN.
                CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)
            Case "Current.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL"
                CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)
            Case "Calibration.Procedure.SCAREPACCURACYLIMITRESOL"
                CLB_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)
            Case "Current.Procedure.SCAREPACCURACYLIMITRESOL"
                CUR_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)
            Case "Calibration.Results.SCATHEORETICALMINWEIGHTRESOL"
                CLB_SCATHEORETICALMINWEIGHTRESOL = ConvertVariableToInt(value, 0)
            Case "Calibration.Results.SCACALCULATEDMINWEIGHTRESOL"
                CLB_SCACALCULATEDMINWEIGHTRESOL = ConvertVariableToInt(value, 0)
            ' EXPORTVAR1 and EXPORTVAR2 are names, not literals, so their values are compared at
            ' run time. Only the first matching Case runs, so if either one equals a key listed
            ' above, that earlier branch takes the value and the export variable is not set. If
            ' the two are equal, only ExportVariable1 is ever set.
            Case EXPORTVAR1
                ExportVariable1 = ConvertVariableToString(value, "")
            Case EXPORTVAR2
                ExportVariable2 = ConvertVariableToString(value, "")
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION"
                ' The first resolution key has no numeric suffix, yet it fills
                ' _ScaleRejectIfErrorResolution1; keys 2 to 10 carry their number. The resolutions
                ' are stored as plain integers with 0 as the fallback, and nothing here applies
                ' them to the ScaleRejectIfError Value objects above.
                _ScaleRejectIfErrorResolution1 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION2"
                _ScaleRejectIfErrorResolution2 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION3"
                _ScaleRejectIfErrorResolution3 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION4"
                _ScaleRejectIfErrorResolution4 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION5"
                _ScaleRejectIfErrorResolution5 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION6"
                _ScaleRejectIfErrorResolution6 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION7"
                _ScaleRejectIfErrorResolution7 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION8"
                _ScaleRejectIfErrorResolution8 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION9"
                _ScaleRejectIfErrorResolution9 = ConvertVariableToInt(value, 0)
            Case "Calibration.Procedure.SCALEREJECTIFERRORRESOLUTION10"
                _ScaleRejectIfErrorResolution10 = ConvertVariableToInt(value, 0)
            Case "Calibration.Results.ADDITIONALERRORSTATUSCODE"
                ' Kept as a string with Nothing as its fallback, like the other code fields.
                CLB_ADDITIONALERRORSTATUSCODE = ConvertVariableToString(value, Nothing)
            Case "Current.Position.STATUSUTCTIME"
                ' Timestamps fall back to DateTime.MinValue. DateTime is a value type and cannot
                ' hold Nothing, so MinValue is the marker for a missing time in each of these
                ' fields.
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
            Case "Calibration.Results.SHOWDATEONLY"
                ' The date-only flag falls back to False when no usable value arrives.
                CLB_SHOWDATEONLY = ConvertVariableToBool(value, False)
            ' With no usable value, the flag falls back to the shared default in
            ' ValtaRa.Value. Only Value objects created after this line use the new flag.
            Case "Calibration.Results.ROUNDAWAYFROMZERO"
                _bRoundAwayFromZero = ConvertVariableToBool(value, ValtaRa.Value.UseAwayFromZeroRounding)
        End Select
    End Sub

End Class
