' Maps one incoming report variable onto the matching member of this form. The variable is
' identified by its dotted name, such as "Calibration.Procedure.ACCEPTANCECODE", and its raw
' Object value is converted with one of the ConvertVariableTo* helpers. Names beginning with
' "Calibration." feed the CLB_ members, while "Current." names feed CUR_, bare IN_/OUT_ or
' unprefixed members, so the same kind of code can be held twice, once per side. SetProperties
' keeps no state of its own: each call overwrites its target member, so the last value delivered
' for a name is the one the rest of the partial class sees.
Imports System.Windows.Forms
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D

Imports QualeRia
Imports ValleRo
Imports ValtaRa
Imports EvdeVo.PrintAdapter
Imports combit.ListLabel20
Imports FenlaTec

Partial Public Class frmPrintLabels
    Inherits EvdeVo.frmBase
    ''' <summary>
    '''   Stellt den Wert einer Variablen aus LL.
    ''' </summary>
    ''' <param name="field"></param>
    ''' <param name="value"></param>
    ''' <remarks>
    ''' Alle TEXTLL Werte werden auf der Ebene RPT() vorgehalten. Diese werden einmal je Auftrag entsprechend befüllt.
    ''' </remarks>
    Private Sub SetProperties(ByVal [field] As String, ByVal value As Object)
        ' Select Case tests the cases top to bottom and runs only the first match. There is no
        ' Case Else, so a field name that matches nothing changes no member and raises no error.
        ' Every branch except the two reference-side codes assigns exactly one member. Each helper
        ' receives a second argument as its default, and that default differs by group (Nothing,
        ' "", 0.0, an integer, MinValue, False), so copy the default of the neighbouring pair when
        ' adding a similar name.
        Select Case field
            ' Textbausteine im Calibration.Procedure
            Case "Calibration.Procedure.ERRORRESOLUTIONCODE"
                ' Code-like text values are handed Nothing as their default, whereas the unit
                ' strings below pass "". Members of the two groups can therefore start out
                ' differently whenever the helper falls back to its default.
                CLB_ERRORRESOLUTIONCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.ERRORTYPECODE"
                CLB_ERRORTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Current.Procedure.ERRORTYPECODE"
                CUR_ERRORTYPECODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.REJECTIFBASEERROR"
                ' All four error limits use the IgnoreZero double conversion with 0.0 as default.
                ' The Calibration limits go to CLB_ members, but the Current ones go to the
                ' unprefixed ConstantErrorLimit and RelativeErrorLimit rather than to CUR_
                ' members.
                CLB_ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Calibration.Procedure.REJECTIFRELATIVEERROR"
                CLB_RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Current.Procedure.REJECTIFBASEERROR"
                ConstantErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Current.Procedure.REJECTIFRELATIVEERROR"
                RelativeErrorLimit = ConvertVariableToDoubleIgnoreZero(value, 0.0)
            Case "Calibration.Function.IN_RANGEUNIT"
                ' The Calibration side reads the keys IN_RANGEUNIT and OUT_RANGEUNIT, whereas the
                ' Current side below reads IN_UNIT and OUT_UNIT. The key suffixes are therefore
                ' not symmetric between the two sides, although all four unit members default to
                ' "".
                CalInputUnit = ConvertVariableToString(value, "")
            Case "Calibration.Function.OUT_RANGEUNIT"
                CalOutputUnit = ConvertVariableToString(value, "")

            Case "Current.Function.IN_UNIT"
                CurrentInputUnit = ConvertVariableToString(value, "")
            Case "Current.Function.OUT_UNIT"
                CurrentOutputUnit = ConvertVariableToString(value, "")

            Case "Current.Function.IN_DIOMCODE"
                ' Current function codes land in bare IN_/OUT_ members with no CUR_ prefix, so a
                ' maintainer searching for CUR_ will not find them.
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
                'Calibration.Function
            Case "Calibration.Function.IN_DIOMCODE"
                ' The Calibration function codes mirror the nine Current ones above entry for
                ' entry, from DIOMCODE to CONTACTTYPECODE, with CLB_ prepended to the member name.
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


                'WIRECOUNTCODE kann es in SL nur in OUT_ geben ( aber nie bei CAL, deshalb auch in Data.vb)
            Case "Calibration.Function.IN_WIRECOUNTCODE"
                CLB_IN_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.OUT_WIRECOUNTCODE"
                CLB_OUT_WIRECOUNTCODE = ConvertVariableToString(value, Nothing)

                'RJMODECODE kann es in SL nur in OUT_ geben ( aber nie bei CAL, deshalb auch in Data.vb)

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
            ' From here the Procedure codes come in Current/Calibration pairs that differ only in
            ' their prefix. Because every key is distinct, the order within a pair has no effect
            ' on which branch runs.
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
            Case "Calibration.Procedure.REFERENCESIDECODE"
                CLB_REFERENCESIDECODE = ConvertVariableToString(value, Nothing)
                ' The same value is stored twice: as text in CLB_REFERENCESIDECODE and as an
                ' integer in CalReferenceSideOut, with 0 as the integer default. The Current
                ' branch below does the same for its pair. Changing one conversion without the
                ' other would let the text and the number disagree for the same delivered value.
                CalReferenceSideOut = ConvertVariableToInt(value, 0)
            Case "Current.Procedure.REFERENCESIDECODE"
                CUR_REFERENCESIDECODE = ConvertVariableToString(value, Nothing)
                CurrentReferenceSideOut = ConvertVariableToInt(value, 0)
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
                ' BugID 3218: Kommt bei CUR nicht vor
                CUR_SCALEECCENTRICITYUNCERTAINTYCODE = ConvertVariableToString(value, Nothing)
            ' Here the key name and the member name differ, since ECCENTRICITYUNCERTAINTYCODE is
            ' stored in the SCALEECCENTRICITYUNCERTAINTYCODE members. Searching for the key text
            ' alone will not find where the value is kept.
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

            ' Likewise, the key UNCERTATNOLOADPOINTCODE feeds members spelled
            ' SCALEUNCERTAINTYATNOLOADPOINTCODE on both sides.
            Case "Current.Procedure.UNCERTATNOLOADPOINTCODE"
                CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Procedure.UNCERTATNOLOADPOINTCODE"
                CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE = ConvertVariableToString(value, Nothing)


            ' The key TEMPSCALECODE is stored in members spelled TEMPERATURESCALECODE, with IN_
            ' and OUT_ kept apart for each side.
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

            ' The transfer-function pair is named unevenly. The Current value goes to
            ' CUR_TRANSFUNCCODE and the Calibration value to CLB_TRANSFUNCTIONCODE, so renaming
            ' one does not imply the other.
            Case "Current.Function.TRANSFCODE"
                CUR_TRANSFUNCCODE = ConvertVariableToString(value, Nothing)
            Case "Calibration.Function.TRANSFCODE"
                CLB_TRANSFUNCTIONCODE = ConvertVariableToString(value, Nothing)

            ' These resolution settings are integers with non-zero defaults: 5 for the
            ' minimum-weight uncertainty limit and 2 for the repeatability accuracy limit. The
            ' same defaults apply to the Calibration and Current sides. The key abbreviation
            ' SCAMIN maps to members spelled SCAMINIMUM.
            Case "Calibration.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL"
                CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)
            Case "Current.Procedure.SCAMINWEIGHTUNCERTLIMITRESOL"
                CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL = ConvertVariableToInt(value, 5)
            Case "Calibration.Procedure.SCAREPACCURACYLIMITRESOL"
                CLB_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)
            Case "Current.Procedure.SCAREPACCURACYLIMITRESOL"
                CUR_SCAREPACCURACYLIMITRESOL = ConvertVariableToInt(value, 2)
            ' The two Results resolutions exist only for the Calibration side and default to 0,
            ' unlike the Procedure resolutions above.
            Case "Calibration.Results.SCATHEORETICALMINWEIGHTRESOL"
                CLB_SCATHEORETICALMINWEIGHTRESOL = ConvertVariableToInt(value, 0)
            Case "Calibration.Results.SCACALCULATEDMINWEIGHTRESOL"
                CLB_SCACALCULATEDMINWEIGHTRESOL = ConvertVariableToInt(value, 0)

            Case "Calibration.Results.ADDITIONALERRORSTATUSCODE"
                CLB_ADDITIONALERRORSTATUSCODE = ConvertVariableToString(value, Nothing)

            Case "Current.Position.STATUSUTCTIME"
                ' Every timestamp here uses DateTime.MinValue as the default handed to the helper.
                ' That gives a fixed, recognisable value that later code can compare against,
                ' instead of the current time.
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
                ' SHOWDATEONLY is converted as a Boolean with False as its default.
                CLB_SHOWDATEONLY = ConvertVariableToBool(value, False)

            Case "Calibration.Results.ROUNDAWAYFROMZERO"
                ' The default for this flag is read from ValtaRa.Value.UseAwayFromZeroRounding at
                ' the moment of the call. When the helper falls back, _bRoundAwayFromZero
                ' therefore follows that shared setting rather than a fixed constant.
                _bRoundAwayFromZero = ConvertVariableToBool(value, ValtaRa.Value.UseAwayFromZeroRounding)
            ' EXPORTVAR1 and EXPORTVAR2 are compared by their values instead of as literal keys.
            ' Only the first matching case runs, so if either equals an earlier key, that earlier
            ' branch wins. If the two are equal to each other, only ExportVariable1 is filled.
            Case EXPORTVAR1
                ExportVariable1 = ConvertVariableToString(value, "")
            Case EXPORTVAR2
                ExportVariable2 = ConvertVariableToString(value, "")

        End Select
    End Sub

End Class
