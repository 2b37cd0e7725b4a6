' Turns an upper-case field code into the caption text shown for that field, by asking the
' session's UIText service for a label. Most codes are looked up with GetExistingFormText from a
' form name and a control name, so the field gets the same caption as a label on the screen where
' it is edited. The remaining codes use GetuniversalText with a single key that is not tied to a
' form. A few codes build their text from two lookups or append a number. Codes that are not
' listed come back unchanged. The shared _session field must be set before the method runs,
' because every branch goes through it.
Partial Public Class InstrumentServices
    Inherits MarshalByRefObject
    Implements DordaLixInterface.ICallback, ValleRo.IInstrumentServices, IDisposable


    ''' <summary>
    ''' Takes a field code and returns its label. The parameter doubles as the result: a matched
    ''' code overwrites sField with the looked-up text, while an unmatched code, Nothing included,
    ''' is returned exactly as passed. No trimming or case folding happens first. Under the default
    ''' Option Compare Binary, " FUNCNAME" or "funcname" therefore fall through and come back as raw
    ''' codes, not captions.
    ''' </summary>
    Private Function getFriendFieldText(ByVal sField As String) As String

        ' Select Case tests the cases from top to bottom and runs only the first one that matches.
        ' Because there is no Case Else, unknown codes pass through untouched. A new field needs
        ' its own Case line here, or callers will see the bare code as the label. If a code were
        ' written twice, only its first branch could ever run.
        Select Case sField
            ' The function view codes, from here through SWSETACTION, take their captions from
            ' FuncView controls. The last argument is the English wording sent with each key, and
            ' the method returns whatever UIText gives back for that request.
            Case "FUNCNAME" : sField = _session.UIText.GetExistingFormText("FuncView", "lblName", "Name")
            Case "FUNCABBR" : sField = _session.UIText.GetExistingFormText("FuncView", "lblAbbreviation", "Abbreviation")
            ' INCATEGORY and OUTCATEGORY use the same control name, lblCategory, with the same
            ' English text. Only the form argument (InputEntity or OutputEntity) separates the two
            ' lookups, so changing that argument would make both codes read the same caption.
            Case "INCATEGORY" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblCategory", "Category")
            Case "OUTCATEGORY" : sField = _session.UIText.GetExistingFormText("OutputEntity", "lblCategory", "Category")
            Case "TRANSFCODE" : sField = _session.UIText.GetExistingFormText("FuncView", "lblTransFunc", "Transfer Function")
            Case "SWSETPOINT" : sField = _session.UIText.GetExistingFormText("FuncView", "lblSWSetPoint", "Set Point")
            Case "SWRESETPOINT" : sField = _session.UIText.GetExistingFormText("FuncView", "lblSWResetPoint", "Reset Point")
            Case "SWSETACTION" : sField = _session.UIText.GetExistingFormText("FuncView", "lblSetAction", "Set Action")
            ' The range and range unit codes have no form and control pair. They call
            ' GetuniversalText, which takes one key plus the English text. Low and high ends
            ' differ only in the key suffix: _0 or _100.
            Case "INRANGE0" : sField = _session.UIText.GetuniversalText("Input_Range_0", "Input Low Range")
            Case "INRANGE100" : sField = _session.UIText.GetuniversalText("Input_Range_100", "Input High Range")
            Case "INRANGEUNITCODE" : sField = _session.UIText.GetuniversalText("Input_Range_Unit", "Input Range Unit")
            Case "OUTRANGE0" : sField = _session.UIText.GetuniversalText("Output_Range_0", "Output Low Range")
            Case "OUTRANGE100" : sField = _session.UIText.GetuniversalText("Output_Range_100", "Output High Range")
            Case "OUTRANGEUNITCODE" : sField = _session.UIText.GetuniversalText("Output_Range_Unit", "Output Range Unit")
            ' ERRORTYPECODE also uses the universal lookup, keyed "Error_Type".
            Case "ERRORTYPECODE" : sField = _session.UIText.GetuniversalText("Error_Type", "Error Type")
            ' From here on, input-side codes read captions from InputEntity controls. The control
            ' name does not always follow the code: DIOMCODE reads lblMethod, and STYPECODE reads
            ' lblSensorType.
            Case "DIOMCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblMethod", "Method")
            Case "TEMPSCALECODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblTempScale", "Temperature Scale")
            Case "STYPECODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblSensorType", "Sensor Type")
            Case "EXTSTYPECODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblEXTSensorType", "External Sensor Type")
            Case "RJMODECODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblRJMode", "RJ Mode")
            Case "RJVALUE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblRJValue", "RJ Value")
            ' RJUNITCODE asks for exactly the same form, control and English text as RJVALUE, so
            ' the value and its unit show identical labels. The same pairing appears for
            ' FREQAMPLUNITCODE, TRIGAMPLUNITCODE and the delay, travel time, interval and final
            ' ramp delay unit codes further down.
            Case "RJUNITCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblRJValue", "RJ Value")
            Case "WIRECOUNTCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblWIRE", "Wire")
            Case "EXTWIRECOUNTCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblEXTWire", "External Wire")
            ' FREQTRIG reads the trigger level caption, lblFreqTrigLevel. The two amplitude codes
            ' below share lblFreqAmplitude.
            Case "FREQTRIG" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblFreqTrigLevel", "Frequency Trigger Level")
            Case "FREQAMPLUNITCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblFreqAmplitude", "Frequency Amplitude")
            Case "FREQAMPLITUDE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblFreqAmplitude", "Frequency Amplitude")
            Case "WAVEFORMCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblWaveForm", "Wave Form")
            Case "PTYPECODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblPressureType", "Pressure Type")
            ' The scale division codes read FuncScaleView captions. Verification divisions 1 to 4
            ' map one-to-one to lblVerificationScaleDivision1 to 4, and actual divisions to
            ' lblActualScaleDivision1 to 4, with short English texts e1 to e4 and d1 to d4.
            Case "SCALEDIVISION" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblScaleDivisions", "Partial Weighing Ranges")
            Case "VERIFICATIONSCALEDIVISION1" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblVerificationScaleDivision1", "e1")
            Case "VERIFICATIONSCALEDIVISION2" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblVerificationScaleDivision2", "e2")
            Case "VERIFICATIONSCALEDIVISION3" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblVerificationScaleDivision3", "e3")
            Case "VERIFICATIONSCALEDIVISION4" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblVerificationScaleDivision4", "e4")
            Case "ACTUALSCALEDIVISION1" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblActualScaleDivision1", "d1")
            Case "ACTUALSCALEDIVISION2" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblActualScaleDivision2", "d2")
            Case "ACTUALSCALEDIVISION3" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblActualScaleDivision3", "d3")
            Case "ACTUALSCALEDIVISION4" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblActualScaleDivision4", "d4")
            ' The range 0 codes for divisions 1 to 4 map to lblScaleRange1 to 4. The digit in the
            ' code selects the digit in the control name, for example SCALEDIVISION3RANGE0 reads
            ' lblScaleRange3.
            Case "SCALEDIVISION1RANGE0" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblScaleRange1", "Scale Range 1 &gt;")
            Case "SCALEDIVISION2RANGE0" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblScaleRange2", "Scale Range 2 &gt;")
            Case "SCALEDIVISION3RANGE0" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblScaleRange3", "Scale Range 3 &gt;")
            Case "SCALEDIVISION4RANGE0" : sField = _session.UIText.GetExistingFormText("FuncScaleView", "lblScaleRange4", "Scale Range 4 &gt;")
            ' The sensor supply unit and range codes use the universal keys Supply_Unit and
            ' Supply.
            Case "SENSORSUPPLYLEVELUNITCODE" : sField = _session.UIText.GetuniversalText("Supply_Unit", "Supply Unit")
            Case "SENSORSUPPLYLEVELRANGE" : sField = _session.UIText.GetuniversalText("Supply", "Supply")
            ' TRIGAMPLUNITCODE and TRIGAMPL both read lblSwTrigLevel with the same English text,
            ' so the two codes get one label.
            Case "TRIGAMPLUNITCODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblSwTrigLevel", "Trigger Level")
            Case "TRIGAMPL" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblSwTrigLevel", "Trigger Level")
            Case "FREQUENCYDUTYCYCLE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblDutyCycle", "Frequency Duty Cycle")
            Case "SWITCHINVERTOPENCLOSE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblInvertOpenClose", "Invert Open/Close")
            Case "REQUIREDRESOLUTION" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblRequiredResolution", "Required Resolution")
            ' The three quantity codes use universal keys whose names match the English wording,
            ' without underscores.
            Case "INPUTQUANTITY" : sField = _session.UIText.GetuniversalText("InputQuantity", "Input Quantity")
            Case "OUTPUTQUANTITY" : sField = _session.UIText.GetuniversalText("OutputQuantity", "Output Quantity")
            Case "SUPPLYQUANTITY" : sField = _session.UIText.GetuniversalText("SupplyQuantity", "Supply Quantity")
            ' MEASUREMENTCHANNEL reads the lblPort caption. The code name and the control name
            ' differ, so a search for either name alone will not find the other.
            Case "MEASUREMENTCHANNEL" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblPort", "Port")
            Case "CONTACTTYPECODE" : sField = _session.UIText.GetExistingFormText("InputEntity", "lblContactType", "Contact Type")
            ' Free fields follow one pattern: the FUNCUF, PROCUF, DEVUF and POSUF prefixes select
            ' FuncView, CalProcedure, DevView or PosView. TEXTn maps to lblFreen and CHECKn to
            ' lblFreeCheckn, for n from 1 to 5. For example, DEVUFCHECK3 reads DevView's
            ' lblFreeCheck3.
            Case "FUNCUFTEXT1" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFree1", "Free Field 1")
            Case "FUNCUFTEXT2" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFree2", "Free Field 2")
            Case "FUNCUFTEXT3" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFree3", "Free Field 3")
            Case "FUNCUFTEXT4" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFree4", "Free Field 4")
            Case "FUNCUFTEXT5" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFree5", "Free Field 5")
            Case "FUNCUFCHECK1" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFreeCheck1", "Free Check 1")
            Case "FUNCUFCHECK2" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFreeCheck2", "Free Check 2")
            Case "FUNCUFCHECK3" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFreeCheck3", "Free Check 3")
            Case "FUNCUFCHECK4" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFreeCheck4", "Free Check 4")
            Case "FUNCUFCHECK5" : sField = _session.UIText.GetExistingFormText("FuncView", "lblFreeCheck5", "Free Check 5")
            ' The custom sensor codes R0, A, B and C are matched literally and read
            ' frmCustomSensorConfiguration labels. The English text passed for each already
            ' contains a value range in parentheses, for example "B (-1 ... -9)".
            Case "R0" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblR0", "R0 (1 ... 2000)")
            Case "A" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblA", "A (1 ... 9)")
            Case "B" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblB", "B (-1 ... -9)")
            Case "C" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblC", "C (0 ... -9)")
            ' The limit and resolution codes read the same custom sensor form, with lblLowLimit,
            ' lblHighLimit and lblResolution.
            Case "LOWLIMIT" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblLowLimit", "Low Limit")
            Case "HIGHLIMIT" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblHighLimit", "High Limit")
            Case "RESOLUTION" : sField = _session.UIText.GetExistingFormText("frmCustomSensorConfiguration", "lblResolution", "Resolution")
            ' From PROCNAME onward, most codes read captions from the CalProcedure form. PROCNAME
            ' shares the English text "Name" with FUNCNAME and POSNAME, but each reads a different
            ' form, so translations can differ.
            Case "PROCNAME" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblCalProcName", "Name")
            Case "ASFOUNDCNT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAsFoundCalCount", "As Found Count")
            Case "ASLEFTCNT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAsLeftCalCount", "As Left Count")
            Case "INTERVAL" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblInterval", "Interval")
            ' The three adjustment codes map to separate controls. ADJUSTIFERROR reads
            ' lblAdjustIfErr, and DONTADJUSTIFERROR reads lblDontAdjustIfErr.
            Case "ADJUSTIFERROR" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAdjustIfErr", "Adjust If Error")
            Case "ADJUSTTOERROR" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAdjustToError", "Adjust To Error")
            Case "DONTADJUSTIFERROR" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblDontAdjustIfErr", "Don't Adjust If Error")
            ' The base error and relative error reject codes carry a trailing ">" in their English
            ' text, and REJECTIFRELATIVEERROR reads lblRelativeError.
            Case "REJECTIFBASEERROR" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfError", "Reject If Error (Constant) >")
            Case "REJECTIFRELATIVEERROR" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRelativeError", "Reject If Error (Relative) >")
            Case "ERRORRESOLUTION" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblErrorResolution", "Error Resolution")
            ' The switch test codes with the SW prefix read CalProcedure labels. Their control
            ' names mostly keep the SW prefix, but SWTRAVELTIME reads lblTravelTime.
            Case "SWRESETERRMULTIP" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWResetErrorMultiplier", "Reset Error Multiplier")
            Case "SWSCANHILIM" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWScanHiLimit", "Scan High Limit")
            Case "SWSCANLOLIM" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWScanLoLimit", "Scan Low Limit")
            Case "SWTRAVELTIME" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblTravelTime", "Travel Time")
            Case "SWREPEATCOUNT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWRepeatCount", "Switch Cycles")
            Case "CALPOINTDELAY" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblCalPointDelay", "Calibration Point Delay")
            ' CALPOINTDELAYUNIT repeats the CALPOINTDELAY lookup exactly, so the delay and its
            ' unit share one caption.
            Case "CALPOINTDELAYUNIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblCalPointDelay", "Calibration Point Delay")
            Case "ADVANCEMENTCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAdvancement", "Advancement")
            Case "ACCEPTANCECODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAcceptance", "Acceptance")
            ' REFERENCESIDECODE reads lblErrorLimitsCalculatedFrom, a control name unrelated to
            ' the code's wording.
            Case "REFERENCESIDECODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblErrorLimitsCalculatedFrom", "Error limits calculated from")
            Case "SWAUTOTESTING" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWAutoTesting", "Auto Testing")
            Case "SWRESETERRDIRCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWResetErrorDirection", "Reset Error Direction")
            Case "SWSETERRDIRCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWSetErrorDirection", "Set Error Direction")
            Case "SWPRESCANPOINTDELAY" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWPreScanStepDelay", "Prescan Step Delay")
            ' The procedure free text and free check codes follow the shared free-field pattern,
            ' using CalProcedure controls.
            Case "PROCUFTEXT1" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFree1", "Free Field 1")
            Case "PROCUFTEXT2" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFree2", "Free Field 2")
            Case "PROCUFTEXT3" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFree3", "Free Field 3")
            Case "PROCUFTEXT4" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFree4", "Free Field 4")
            Case "PROCUFTEXT5" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFree5", "Free Field 5")
            Case "PROCUFCHECK1" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFreeCheck1", "Free Check 1")
            Case "PROCUFCHECK2" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFreeCheck2", "Free Check 2")
            Case "PROCUFCHECK3" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFreeCheck3", "Free Check 3")
            Case "PROCUFCHECK4" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFreeCheck4", "Free Check 4")
            Case "PROCUFCHECK5" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblFreeCheck5", "Free Check 5")
            ' The three note codes read the before-calibration, after-calibration and adjustment
            ' note labels. ADJUSTMENTNOTE uses lblAdjustNote.
            Case "BEFORECALNOTE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblBeforeCalNote", "Before Calibration Note")
            Case "AFTERCALNOTE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAfterCalNote", "After Calibration Note")
            Case "ADJUSTMENTNOTE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAdjustNote", "Adjust Note")
            Case "CALSTRATEGY" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblCalStrategy", "Calibration Strategy")
            Case "SWPRESCANNING" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWPrescanning", "Prescanning")
            ' The prescan delay unit, travel time unit and interval unit codes below each repeat
            ' their value code's lookup, so each value and unit pair shows the same caption.
            Case "SWPRESCANPOINTDELAYUNIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWPreScanStepDelay", "Prescan Step Delay")
            Case "SWTRAVELTIMEUNIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblTravelTime", "Travel Time")
            Case "DUEDATE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblDuedate", "Due Date")
            Case "INTERVALUNIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblInterval", "Interval")
            ' The calibration point codes read the CalPoints1 form. SCALABILITYCODE maps to
            ' lblFixedPoints.
            Case "SCALABILITYCODE" : sField = _session.UIText.GetExistingFormText("CalPoints1", "lblFixedPoints", "Fixed Points")
            Case "OUTPUTPOINTS" : sField = _session.UIText.GetExistingFormText("CalPoints1", "lblOutputPoints", "Output Points")
            ' CALPOINTSCOUNT passes only a form name and English text, with no control name,
            ' unlike the three-argument calls around it. The eccentricity, repeatability and
            ' minimum weight point counts below use the same two-argument shape, each naming its
            ' own form.
            Case "CALPOINTSCOUNT" : sField = _session.UIText.GetExistingFormText("CalPoints1", "Calibration Points")
            ' The weighing test point count and user-defined transfer function points use
            ' universal keys, not form captions.
            Case "CALPOINTSCOUNTWEIGH" : sField = _session.UIText.GetuniversalText("WeighingTestCaption", "Weighing Test Calibration Points")
            Case "USERDEFTRFUNCPOINTS" : sField = _session.UIText.GetuniversalText("UserDefinedTrFunctionPoints", "User defined transfer function points")
            Case "CALPOINTSCOUNTECC" : sField = _session.UIText.GetExistingFormText("CalPointsEccentricity", "Eccentricity Test Calibration Points")
            Case "CALPOINTSCOUNTREP" : sField = _session.UIText.GetExistingFormText("CalPointsRepeatability", "Repeatability Test Calibration Points")
            Case "CALPOINTSCOUNTMIN" : sField = _session.UIText.GetExistingFormText("CalPointsMinimumWeight", "Minimum Weight Test Calibration Points")
            ' The point instruction and maximum deviation codes are universal keys with names that
            ' match their codes.
            Case "CALPOINTINSTRUCTION" : sField = _session.UIText.GetuniversalText("CalPointInstruction", "Calibration Point Instruction")
            Case "CALPOINTMAXDEVIATION" : sField = _session.UIText.GetuniversalText("CalPointMaxDeviation", "Calibration Point Max Deviation")
            ' LOOPSUPPLYCODE reads the output loop supply caption, lblLoopSupplyMode, and
            ' INPUTLOOPSUPPLYCODE reads lblLoopSupplyIn. The code without a prefix is therefore
            ' the output side.
            Case "LOOPSUPPLYCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblLoopSupplyMode", "Output Loop Supply")
            Case "INPUTLOOPSUPPLYCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblLoopSupplyIn", "Input Loop Supply")
            ' The scale uncertainty codes read CalProcedure controls whose names are spelled out
            ' in full, while the English texts passed for no-load codes are abbreviated, such as
            ' "Uncert. at No Load Point".
            Case "ECCENTRICITYUNCERTAINTYCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblEccentricityUncertainty", "Eccentricity Uncertainty")
            Case "UNCERTATNOLOADPOINTCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblUncertaintyAtNoLoadPoint", "Uncert. at No Load Point")
            Case "NOLOADRESOLUNCERTCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblNoLoadResolutionUncertainty", "No Load Resol. Uncert.")
            ' SCALEMASSCODE reads lblMassInCalc, and HYSTERESISUNCERTAINTYINCLUDED reads
            ' lblUseHystInUncertCalc.
            Case "SCALEMASSCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMassInCalc", "Weight Mass")
            Case "HYSTERESISUNCERTAINTYINCLUDED" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblUseHystInUncertCalc", "Hysteresis in Uncertainty")
            Case "SCALEACCURACYCLASSCODE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblAccuracyClass", "Accuracy Class")
            Case "SCALESERVICEERROR" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblServiceErrors", "MPE in Service")
            ' All ten SCALEREJECTIFERROR codes read the single lblMPE1 caption and then append a
            ' space and the range number. If that caption reads "MPE", SCALEREJECTIFERROR7 yields
            ' "MPE 7" and SCALEREJECTIFERROR10 yields "MPE 10". The number is joined after the
            ' lookup, so it is never part of the translated text.
            Case "SCALEREJECTIFERROR1" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 1"
            Case "SCALEREJECTIFERROR2" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 2"
            Case "SCALEREJECTIFERROR3" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 3"
            Case "SCALEREJECTIFERROR4" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 4"
            Case "SCALEREJECTIFERROR5" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 5"
            Case "SCALEREJECTIFERROR6" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 6"
            Case "SCALEREJECTIFERROR7" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 7"
            Case "SCALEREJECTIFERROR8" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 8"
            Case "SCALEREJECTIFERROR9" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 9"
            Case "SCALEREJECTIFERROR10" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 10"
            ' The resolution codes make two lookups each: the lblMPE1 caption, then the universal
            ' "resolution" text, joined with the number between them. SCALEREJECTIFERRORRESOLUTION
            ' has no digit in its code but still gets " 1 ". With captions "MPE" and "resolution",
            ' it yields "MPE 1 resolution".
            Case "SCALEREJECTIFERRORRESOLUTION" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 1 " & _session.UIText.GetuniversalText("resolution", "resolution")
            ' The numbered resolution codes from 2 to 10 repeat that shape, so
            ' SCALEREJECTIFERRORRESOLUTION4 yields "MPE 4 resolution" under the same captions.
            Case "SCALEREJECTIFERRORRESOLUTION2" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 2 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION3" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 3 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION4" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 4 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION5" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 5 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION6" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 6 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION7" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 7 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION8" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 8 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION9" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 9 " & _session.UIText.GetuniversalText("resolution", "resolution")
            Case "SCALEREJECTIFERRORRESOLUTION10" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMPE1", "MPE") & " 10 " & _session.UIText.GetuniversalText("resolution", "resolution")
            ' The MPE range codes, unlike the reject-if-error codes above, each read their own
            ' control, lblRejectIfScaleError1 to 10. Their number therefore comes from the
            ' looked-up caption, not from concatenation.
            Case "SCALEERRORRANGE1" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError1", "MPE Range 1")
            Case "SCALEERRORRANGE2" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError2", "MPE Range 2")
            Case "SCALEERRORRANGE3" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError3", "MPE Range 3")
            Case "SCALEERRORRANGE4" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError4", "MPE Range 4")
            Case "SCALEERRORRANGE5" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError5", "MPE Range 5")
            Case "SCALEERRORRANGE6" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError6", "MPE Range 6")
            Case "SCALEERRORRANGE7" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError7", "MPE Range 7")
            Case "SCALEERRORRANGE8" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError8", "MPE Range 8")
            Case "SCALEERRORRANGE9" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError9", "MPE Range 9")
            Case "SCALEERRORRANGE10" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRejectIfScaleError10", "MPE Range 10")
            ' These SCA-prefixed codes map minimum weight and repeatability limits to their own
            ' CalProcedure controls, lblMinimumWeightErrorLimit, lblRepeatabilityErrorLimit and
            ' lblMinimumWeightKValue.
            Case "SCAMINIMUMWEIGHTUNCERTLIMIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMinimumWeightErrorLimit", "Minimum Weight Limit")
            Case "SCAREPEATABILITYSTDDEVLIMIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRepeatabilityErrorLimit", "Repeatability Stdev. Limit")
            Case "SCAMINIMUMWEIGHTKVALUE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblMinimumWeightKValue", "Minimum Weight k-value")
            ' SWFINALRAMPDELAY and its unit code share the lblSWFinalRampDelay lookup, so both
            ' show the same label.
            Case "SWFINALRAMPDELAY" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWFinalRampDelay", "Final Ramp Delay")
            Case "SWFINALRAMPDELAYUNIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblSWFinalRampDelay", "Final Ramp Delay")
            Case "REQUIRESTABLEOUTPUT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRequireStableOutput", "Require Stable Output")
            Case "REJECTIFCALIBRATOROVERDUE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblCalibratorOverdue", "Reject If Calibrator Is Overdue")
            ' USP41REPEATABILITY reads lblUsp41Repeability, and SCAREPACCURACYLIMIT reads
            ' lblScaRepeatabilityAccuracyLimit. Both control names are used exactly as written.
            Case "USP41REPEATABILITY" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblUsp41Repeability", "USP 41 Repeatability")
            Case "SCAREPACCURACYLIMIT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblScaRepeatabilityAccuracyLimit", "Repeatability Accuracy Limit")
            Case "CLASSIFICATION" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblClassification", "Classification")
            Case "QUALITY" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblQuality", "Quality")
            Case "ENVIRONMENT" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lbEnvironment", "Environment")
            ' USEPREVIOUSCALIBRATIONPOINTS reads lblDefaultCalibrationValues, whose English text
            ' describes pre-entering previous values for manual entry.
            Case "USEPREVIOUSCALIBRATIONPOINTS" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblDefaultCalibrationValues", "Pre-enter previous values to Manual Entry")
            Case "INITCALDATE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblInitCalDate", "Initial Calibration Date")
            ' The work order codes read the CalProcWOView form. POSWORKORDER further down sends
            ' the same English text, "Work Order Number", but reads PosView's lblWorkNo, so the
            ' two codes can resolve to different captions.
            Case "WORKORDERNUMBER" : sField = _session.UIText.GetExistingFormText("CalProcWOView", "lblWONumber", "Work Order Number")
            Case "WORKORDERSTATUSCODE" : sField = _session.UIText.GetExistingFormText("CalProcWOView", "lblWOStatus", "Work Order State")
            Case "WORKORDERSTARTDATE" : sField = _session.UIText.GetExistingFormText("CalProcWOView", "lblWOStartDate", "Work Order Start Date")
            Case "WORKORDERENDDATE" : sField = _session.UIText.GetExistingFormText("CalProcWOView", "lblWOEndDate", "Work Order End Date")
            ' The check list description and result note codes are form captions. The group and
            ' item codes after them use universal keys.
            Case "CHECKLISTDESCRIPTION" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblCheckListDescription", "Check List Description")
            Case "REQUIRERESULTNOTE" : sField = _session.UIText.GetExistingFormText("CalProcedure", "lblRequireResultNote", "Require Result Note")
            Case "CHECKLISTGROUPCOUNT" : sField = _session.UIText.GetuniversalText("CheckListGroupCount", "Check List Group Count")
            Case "CHECKLISTGROUPNAME" : sField = _session.UIText.GetuniversalText("CheckListGroupName", "Check List Group Name")
            Case "CHECKLISTITEMCOUNT" : sField = _session.UIText.GetuniversalText("CheckListItemCount", "Check List Item Count")
            Case "CHECKLISTITEMID" : sField = _session.UIText.GetuniversalText("CheckListItemId", "Check List Item ID")
            Case "CHECKLISTITEMDESCRIPTION" : sField = _session.UIText.GetuniversalText("CheckListItemDesc", "Check List Item Description")
            ' The device codes read DevView, except DEVICEMANUFACTURER, which reads ModelView's
            ' lblManufacturer.
            Case "DEVICEMODEL" : sField = _session.UIText.GetExistingFormText("DevView", "lblModel", "Model")
            Case "DEVICEMANUFACTURER" : sField = _session.UIText.GetExistingFormText("ModelView", "lblManufacturer", "Manufacturer")
            Case "SERNO" : sField = _session.UIText.GetExistingFormText("DevView", "lblSerNo", "Serial Number")
            Case "SENSORSERIALNUMBER" : sField = _session.UIText.GetExistingFormText("DevView", "lblSensorSerialNumber", "Sensor Serial Number")
            ' The device free fields follow the shared free-field pattern, using DevView controls.
            Case "DEVUFTEXT1" : sField = _session.UIText.GetExistingFormText("DevView", "lblFree1", "Free Field 1")
            Case "DEVUFTEXT2" : sField = _session.UIText.GetExistingFormText("DevView", "lblFree2", "Free Field 2")
            Case "DEVUFTEXT3" : sField = _session.UIText.GetExistingFormText("DevView", "lblFree3", "Free Field 3")
            Case "DEVUFTEXT4" : sField = _session.UIText.GetExistingFormText("DevView", "lblFree4", "Free Field 4")
            Case "DEVUFTEXT5" : sField = _session.UIText.GetExistingFormText("DevView", "lblFree5", "Free Field 5")
            Case "DEVUFCHECK1" : sField = _session.UIText.GetExistingFormText("DevView", "lblFreeCheck1", "Free Check 1")
            Case "DEVUFCHECK2" : sField = _session.UIText.GetExistingFormText("DevView", "lblFreeCheck2", "Free Check 2")
            Case "DEVUFCHECK3" : sField = _session.UIText.GetExistingFormText("DevView", "lblFreeCheck3", "Free Check 3")
            Case "DEVUFCHECK4" : sField = _session.UIText.GetExistingFormText("DevView", "lblFreeCheck4", "Free Check 4")
            Case "DEVUFCHECK5" : sField = _session.UIText.GetExistingFormText("DevView", "lblFreeCheck5", "Free Check 5")
            ' The position codes read PosView. POSPLANTPATH maps to lblPlant.
            Case "POSWORKORDER" : sField = _session.UIText.GetExistingFormText("PosView", "lblWorkNo", "Work Order Number")
            Case "POSLOCATION" : sField = _session.UIText.GetExistingFormText("PosView", "lblLocation", "Location")
            Case "POSNAME" : sField = _session.UIText.GetExistingFormText("PosView", "lblName", "Name")
            Case "POSPLANTPATH" : sField = _session.UIText.GetExistingFormText("PosView", "lblPlant", "Plant")
            ' The position free fields follow the shared free-field pattern, using PosView
            ' controls.
            Case "POSUFTEXT1" : sField = _session.UIText.GetExistingFormText("PosView", "lblFree1", "Free Field 1")
            Case "POSUFTEXT2" : sField = _session.UIText.GetExistingFormText("PosView", "lblFree2", "Free Field 2")
            Case "POSUFTEXT3" : sField = _session.UIText.GetExistingFormText("PosView", "lblFree3", "Free Field 3")
            Case "POSUFTEXT4" : sField = _session.UIText.GetExistingFormText("PosView", "lblFree4", "Free Field 4")
            Case "POSUFTEXT5" : sField = _session.UIText.GetExistingFormText("PosView", "lblFree5", "Free Field 5")
            Case "POSUFCHECK1" : sField = _session.UIText.GetExistingFormText("PosView", "lblFreeCheck1", "Free Check 1")
            Case "POSUFCHECK2" : sField = _session.UIText.GetExistingFormText("PosView", "lblFreeCheck2", "Free Check 2")
            Case "POSUFCHECK3" : sField = _session.UIText.GetExistingFormText("PosView", "lblFreeCheck3", "Free Check 3")
            Case "POSUFCHECK4" : sField = _session.UIText.GetExistingFormText("PosView", "lblFreeCheck4", "Free Check 4")
            Case "POSUFCHECK5" : sField = _session.UIText.GetExistingFormText("PosView", "lblFreeCheck5", "Free Check 5")
            ' The unit definition codes REFERUNITCODE and FACTOR read the frmAddNewUnit form's
            ' reference unit and factor captions.
            Case "REFERUNITCODE" : sField = _session.UIText.GetExistingFormText("frmAddNewUnit", "lblReferenceUnit", "Reference Unit")
            Case "FACTOR" : sField = _session.UIText.GetExistingFormText("frmAddNewUnit", "lblFactor", "Factor")
        End Select

        ' Assigning to the function name returns sField. That value is the looked-up caption when
        ' a case matched, and otherwise the code exactly as the caller passed it.
        getFriendFieldText = sField
    End Function

End Class
