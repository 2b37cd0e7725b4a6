' Fills the report engine's field list for a certificate each time LL raises DefineFields, both
' while a layout is being designed and while it prints. The handler takes the current carrier,
' gets its RecordObj array (dummy records in design mode, GetCertificateResults otherwise) and
' walks that array once, in order. Some records only set local state that later records use when
' they are formatted: resolutions, reading-status texts, stability marks, unit-code lists and UTC
' times. The order of the array therefore decides what context each field sees. Outside design
' mode, the fields gathered so far are printed whenever the running record count reaches a
' record's Index.
#Region "Imports"

Imports QualeRia.Calibration
Imports System.Collections.Generic
Imports System.ComponentModel
Imports FenlaTec.List
Imports FenlaTec.Bxctrl
Imports NorleRen
Imports ValleRo
Imports ValleRo.BxData
Imports ValleRo.BxPrint
Imports ValleRo.BxCal
Imports ValleRo.RenleRo
Imports TalbedexLang
Imports QualeRia
Imports QualeRia.Talbedex
Imports QualeRia.BxPrint
Imports QualeRia.BxData.GetSqlText
Imports QualeRia.BxData.SqlExecute
Imports ValtaRa
Imports ValtaRa.BxData
Imports ValtaRa.Constants
Imports ValtaRa.Constants.RegisteredObjects
Imports System.Text
Imports System.Runtime.InteropServices
Imports ValleRo.BxPrint.CertKeys
Imports combit.ListLabel20

#End Region ' Imports

Partial Public Class frmPrintCert
    Inherits frmBase

#Region "Events"

    ''' <summary>
    ''' LL_DefineFields handles the LL.DefineFields event
    ''' </summary>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">Event parameters of type <see cref="combit.ListLabel20.DefineElementsEventArgs"/></param>
    ''' <remarks></remarks>
    Public Sub LL_DefineFields(ByVal sender As Object, ByVal e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineFields

        Dim nErr        As Integer
        ' The seven nUnc* counts are filled from the INPUTRESOLUTION, OUTPUTRESOLUTION,
        ' ERRORVALUERESOL, SETRESOLUTION, RESETRESOLUTION, SETERRORVALUERESOL and
        ' RESETERRORVALUERESOL records. They start at 0 and are only ever overwritten, never
        ' cleared. A field formatted before its resolution record therefore uses 0, or the value
        ' left by an earlier record.
        Dim nUncR       As Integer
        Dim nUncOR      As Integer
        Dim nUncIMR     As Integer
        Dim nUncSPR     As Integer
        Dim nUncSMAR    As Integer
        Dim nUncSMR     As Integer
        Dim nUncRMR     As Integer
        ' dtUtcTime and dtUtcSIGNTime come from the UTCTIME and SIGNUTCTIME records. They are read
        ' only when a REPEATTIME or Signature.SIGNTIME date field is formatted later in the same
        ' loop. Until their records appear they hold the DateTime default.
        Dim dtUtcTime           As DateTime
        Dim dtUtcSIGNTime       As DateTime
        ' Set from the SHOWDATEONLY record and passed only to the REPEATTIME text copies.
        Dim bShowDate           As Boolean
        ' Counts records in print mode only. It is compared with each record's Index and set back
        ' to 0 after every match, so it counts within the current group rather than across the
        ' whole array.
        Dim nCurResultItem      As Integer        ' Index starting at 1
        ' The item whose results are printed. It falls back to NullResult whenever no current item
        ' can be taken from the list.
        Dim carrier     As CarrierItem
        Dim sFieldValue As String = Nothing
        Dim dTime       As DateTime
        Dim sCaption    As String
        ' An empty Result is wrapped in NullResult. When the list is empty or reading the current
        ' item fails, the result getters receive this placeholder carrier.
        Dim oErrReslt   As Result = New Result("", Nothing, Nothing, Nothing, Nothing, Nothing, False)
        Dim NullResult  As New CarrierItem(oErrReslt)
        ' Holds the records walked by the main loop. The whole array is also passed to
        ' DefineTitleFields and to every PropertyResolutionExists call.
        Dim ResultArray As RecordObj() = Nothing
        ' Handed to PropertyResolutionExists and used as the resolution only when that call
        ' returns True. It starts at Integer.MinValue and is shared by all fields, so it is not
        ' reset between records.
        Dim nOmitValRes As Integer = Integer.MinValue
        ' Keeps the label text so it can be restored after the loop, because design mode shows
        ' "Defining Fields" in the label while the loop runs.
        Dim sLayoutDescText As String

        ' Any exception while reading _en.Current is caught. The handler then continues with
        ' NullResult instead of stopping field definition.
        Try
            ' A current item is used only when the list view has items and the enumerator exists.
            ' An empty list designs or prints with NullResult.
            If (BxObjectListView1.Items.Count > 0 AndAlso _en IsNot Nothing) Then

                ' 728 28.04.2014
                carrier = _en.Current

            Else
                carrier = NullResult
            End If


        Catch
            carrier = NullResult
        End Try

        ' From here the two modes differ. Design mode needs a full set of sample records so that
        ' every field shows up in the designer, while print mode needs the carrier's real results.
        If (e.IsDesignMode) Then

            'For velocity to put on paper, dummy result is needed
            '- Same dummy result should be created as progressive dummy result
            'or sequential dummy result
            If (dummyResultArray Is Nothing) Or (BxObjectListView1.Items.Count > 0) Then
                ' The sample array is rebuilt when no cached array exists yet or when the list has
                ' items, so a selected item drives the sample data. With an empty list and an
                ' existing cache, the Else branch reuses the cached array.
                Dim dummyArray As ArrayList = New ArrayList
                'sets dummy value, handled in generate RecordObjArray method in SetNullSqlData
                ResultArray = GetDummyCertificateResults(carrier)
                ' Result records come first and signature records from GetSignatures(0, True)
                ' follow. The combined ArrayList is turned back into a typed RecordObj array so
                ' the loop sees one flat sequence.
                dummyArray.AddRange(ResultArray)

                'Adding computed signature dummy data
                ResultArray = GetSignatures(0, True)
                dummyArray.AddRange(ResultArray)
                ResultArray = CType(dummyArray.ToArray(GetType(RecordObj)), RecordObj())

                ' dummyResultArray keeps what ObjCloner.DeepCopy returns for the combined array.
                ' Later design-mode calls with an empty list take their records from it.
                dummyResultArray = CType(ObjCloner.DeepCopy(ResultArray), RecordObj())
            Else
                ' Reused without regenerating, so repeated designer calls with no item selected
                ' see the same sample records.
                ResultArray = dummyResultArray
            End If

        Else

            ' In print mode the records come only from GetCertificateResults for the chosen
            ' carrier.
            ResultArray = GetCertificateResults(carrier)

        End If

        ' Starting at 0 means the first record raises the count to 1, which matches the 1-based
        ' Index values it is compared with.
        nCurResultItem = 0
        sLayoutDescText = LblLayoutDesc.Text      ' make outside the paging loop

        If (e.IsDesignMode) Then
            ' The bar is given ResultArray.Length, and the loop calls PerformStep once per record
            ' in design mode, so the bar is full when the array is done.
            SetProgressBar(ResultArray.Length)
            LblLayoutDesc.Text = "Defining Fields"
            ' Refresh repaints the label at once, so the new text is visible while the loop that
            ' follows keeps the form busy.
            LblLayoutDesc.Refresh()
        End If

        ' Decides how the uncertainty digit caps are computed. If _sUncertaintyDecimals is numeric
        ' text it is added to the resolutions; any other text selects fixed caps.
        Dim bIsNumeric          As Boolean = IsNumeric(_sUncertaintyDecimals)
        ' The five digit caps limit the Resolution of parsed ValtaRa.Value objects before
        ' uncertainties are formatted. They are recomputed for every record from the nUnc* counts
        ' known at that point.
        Dim nExpandedUncDigits  As Integer = 0
        Dim nInIntvUnitUncDigits As Integer = 0
        Dim nOutIntvUnitUncDigits As Integer = 0
        Dim nSetModUncDigits    As Integer = 0
        Dim nResetModUncDigits  As Integer = 0
        ' The four unit lists are parsed from the *_INTERVALUNITCODE records. The matching
        ' *_INTERVALUNIT text field later in the loop is resolved through sGetUnitList only when
        ' its list is non-empty.
        Dim IntervalCalList     As ArrayList = New ArrayList
        Dim IntervalOutHList    As ArrayList = New ArrayList
        Dim ModuleCalList       As ArrayList = New ArrayList
        Dim ModuleOutHList      As ArrayList = New ArrayList
        ' Reading-status texts for the input/set side and the output/reset side. Once a usable
        ' status has been seen, the text stays for all later records. Empty readings and errors in
        ' print mode are printed using it.
        Dim sReadStatTxt        As String = ""
        Dim sReadStatTxtOut     As String = ""
        ' Stability marks are "" when the stability code is -1 and "~" otherwise. They are
        ' appended to formatted readings and errors.
        Dim InputStability      As String = ""
        Dim OutputStabilty      As String = ""
        Dim CurveStability      As String = ""
        ' The text printed in place of the raw ADDITIONALERRORSTATUS value.
        Dim sAdditionalStatTxt  As String = ""

        'Init res variables
        Me.ClearFields()

        'Define and Add Fields for Header, TitleBlock, Additional Title Block Fields and Embedded Items to pass into the Report Designer
        LL_DefineLanguageFields(sender, e)

        ' DefineTitleFields receives the complete array before the per-record loop starts, so the
        ' title fields come from the same records that are then registered one by one.
        DefineTitleFields(ResultArray)

        'Manual definition of fields
        '---------------------------

        For Each dataRecord As RecordObj In ResultArray

            'Resolution
            If dataRecord.Field = "INPUTRESOLUTION" Then
                ' An empty or missing value leaves nUncR unchanged, and a present value is
                ' converted implicitly to Integer. Later records read nUncR, so this record must
                ' come before INPUT, TAREWEIGHT and the input uncertainty fields to affect them.
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncR = dataRecord.Value
                End If
            End If

            ' OUTPUTRESOLUTION feeds nUncOR. OUTPUT uses it directly, and the output uncertainty
            ' fields use it through nOutIntvUnitUncDigits.
            If dataRecord.Field = "OUTPUTRESOLUTION" Then
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncOR = dataRecord.Value
                End If
            End If

            ' ERRORVALUERESOL feeds nUncIMR. It is the fallback resolution for several error
            ' fields when no property resolution is found, and the base of nExpandedUncDigits.
            If dataRecord.Field = "ERRORVALUERESOL" Then
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncIMR = dataRecord.Value
                End If
            End If

            If dataRecord.Field = "SETRESOLUTION" Then			' Setpoint resolution
                ' SETRESOLUTION feeds nUncSPR, which is used for SETVALUE and for the switch set
                ' digit cap.
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncSPR = dataRecord.Value
                End If
            End If

            If dataRecord.Field = "SETERRORVALUERESOL" Then			' Setpoint resolution
                ' SETERRORVALUERESOL feeds nUncSMR, which SETERRORVALUE and ABSOLUTESETERROR fall
                ' back on.
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncSMR = dataRecord.Value
                End If
            End If

            If dataRecord.Field = "RESETRESOLUTION" Then
                ' RESETRESOLUTION feeds nUncSMAR, which is used for RESETVALUE and for the switch
                ' reset digit cap.
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncSMAR = dataRecord.Value
                End If
            End If

            If dataRecord.Field = "RESETERRORVALUERESOL" Then
                ' RESETERRORVALUERESOL feeds nUncRMR, which RESETERRORVALUE and ABSOLUTERESETERROR
                ' fall back on.
                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                    nUncRMR = dataRecord.Value
                End If
            End If

            If dataRecord.Field = "ICAL_INTERVALUNITCODE" Or dataRecord.Field = "SETCAL_INTERVALUNITCODE" Then
                ' The process (ICAL) and switch (SETCAL) code records share one list, and each
                ' assignment replaces the previous list instead of extending it. Whichever of them
                ' comes last before the unit field therefore decides the lookup.
                ' ParseObjectsFromString splits the text at ";".
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    IntervalCalList = ParseObjectsFromString(dataRecord.Value.ToString(), ";", 1)
                End If
            End If

            If dataRecord.Field = "OCAL_INTERVALUNITCODE" Or dataRecord.Field = "RESETCAL_INTERVALUNITCODE" Then
                ' Same rule for the OCAL and RESETCAL codes, which fill IntervalOutHList.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    IntervalOutHList = ParseObjectsFromString(dataRecord.Value.ToString(), ";", 1)
                End If
            End If

            If dataRecord.Field = "IMOD_INTERVALUNITCODE" Or dataRecord.Field = "SETMOD_INTERVALUNITCODE" Then
                ' Same rule for the IMOD and SETMOD codes, which fill ModuleCalList.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    ModuleCalList = ParseObjectsFromString(dataRecord.Value.ToString(), ";", 1)
                End If
            End If

            If dataRecord.Field = "OMOD_INTERVALUNITCODE" Or dataRecord.Field = "RESETMOD_INTERVALUNITCODE" Then
                ' Same rule for the OMOD and RESETMOD codes, which fill ModuleOutHList.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    ModuleOutHList = ParseObjectsFromString(dataRecord.Value.ToString(), ";", 1)
                End If
            End If

            If dataRecord.Field = "INPUTREADINGSTATUSCODE" Or dataRecord.Field = "SETREADINGSTATUSCODE" Then    ' add SETREADINGSTATUSCODE
                ' Input and set statuses share sReadStatTxt. The value becomes text through the
                ' ReadingStatuses enum only when it is present, is not "123" after trimming and is
                ' not 0. In every other case the previous text is kept.
                If Not (dataRecord.Value Is Nothing OrElse dataRecord.Value Is DBNull.Value OrElse dataRecord.Value.ToString() = "") Then
                    If dataRecord.Value.ToString().Trim() <> "123" Then 'in case of no value in database input reading status is fixed to 123, in this case no reason needs to be printed
                        If CInt(dataRecord.Value) <> 0 Then                               ' in case of no value in database input reading status is 0
                            sReadStatTxt = Talbedex.GetReadingStatusText(CType(dataRecord.Value, ReadingStatuses))

                        End If
                    End If

                End If
            End If

            If dataRecord.Field = "OUTPUTREADINGSTATUSCODE" Or dataRecord.Field = "RESETREADINGSTATUSCODE" Then    ' add RESETREADINGSTATUSCODE
                ' Output and reset statuses follow the same rule and fill sReadStatTxtOut.
                If Not (dataRecord.Value Is Nothing OrElse dataRecord.Value Is DBNull.Value OrElse dataRecord.Value.ToString() = "") Then
                    If dataRecord.Value.ToString().Trim() <> "123" Then
                        If CInt(dataRecord.Value) <> 0 Then                               ' in case of no value in database input reading status is 0
                            sReadStatTxtOut = Talbedex.GetReadingStatusText(CType(dataRecord.Value, ReadingStatuses))

                        End If
                    End If

                End If
            End If


            'input stability
            If dataRecord.Field = "INPUTSTABILITY" Or dataRecord.Field = "SETSTABILITY" Then
                ' Only an explicit -1 clears the mark; DBNull and every other number give "~".
                ' AndAlso keeps CInt from running on DBNull. Example: INPUTSTABILITY = 0 makes a
                ' later present INPUT value print as the formatted number followed by "~".
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") AndAlso CInt(dataRecord.Value) = -1 Then
                    InputStability = ""
                Else
                    InputStability = "~"
                End If
            End If

            If dataRecord.Field = "OUTPUTSTABILITY" Or dataRecord.Field = "RESETSTABILITY" Then
                ' The output side follows the same rule, filled by OUTPUTSTABILITY or
                ' RESETSTABILITY.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") AndAlso CInt(dataRecord.Value) = -1 Then
                    OutputStabilty = ""
                Else
                    OutputStabilty = "~"
                End If

                ' CurveStability is set only here, when the output/reset stability record is read,
                ' and it combines that record with the input mark from an earlier record: "~" on
                ' either side gives "~". Error fields read before this record use the previous
                ' CurveStability.
                If InputStability <> "" Or OutputStabilty <> "" Then
                    CurveStability = "~"
                Else
                    CurveStability = ""
                End If

            End If


            If dataRecord.Field = "ADDITIONALERRORSTATUSCODE" Then
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    ' Only PassedAdjust and PassedDoNotAdjust produce text, taken from LangMan
                    ' with the quoted English default. Any other code, or a missing value, clears
                    ' the text.
                    Select Case CType(dataRecord.Value, AdditionalErrorStatuses)
                        Case AdditionalErrorStatuses.PassedAdjust
                            sAdditionalStatTxt = LangMan.GetuniversalText("adjust_text", "ADJUST")
                        Case AdditionalErrorStatuses.PassedDoNotAdjust
                            sAdditionalStatTxt = LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST")
                        Case Else
                            sAdditionalStatTxt = ""
                    End Select

                Else
                    sAdditionalStatTxt = ""
                End If
            End If

            'rept time
            If dataRecord.Field = "UTCTIME" Then
                ' UTCTIME sets the reference time later passed for REPEATTIME text copies, so it
                ' has to come before those date records.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    dtUtcTime = CType(dataRecord.Value, DateTime)
                End If
            End If

            If dataRecord.Field = "SHOWDATEONLY" Then
                ' SHOWDATEONLY is converted to Boolean and kept for the REPEATTIME text copies.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    bShowDate = CType(dataRecord.Value, Boolean)
                End If
            End If

            If dataRecord.Field = "SIGNUTCTIME" Then
                ' SIGNUTCTIME sets the reference time used only for the Signature.SIGNTIME text
                ' copy.
                If Not (dataRecord.Value Is DBNull.Value Or dataRecord.Value Is "") Then
                    dtUtcSIGNTime = CType(dataRecord.Value, DateTime)
                End If
            End If

            ' The caps are recomputed on every record from the nUnc* values known so far. Example:
            ' a scale calibration with nUncIMR = 2, nUncR = 3, nUncOR = 4 and
            ' _sUncertaintyDecimals = "2" gives caps of 4, 5 and 6. The switch branch sets only
            ' the set and reset caps; the other three keep what they held, or 0 if they were never
            ' set.
            If bIsNumeric = True Then
                If EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
                    nExpandedUncDigits = nUncIMR + CType(_sUncertaintyDecimals, Integer)
                    nInIntvUnitUncDigits = nUncR + CType(_sUncertaintyDecimals, Integer)
                    nOutIntvUnitUncDigits = nUncOR + CType(_sUncertaintyDecimals, Integer)
                ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SWITCH_CALIBRATION Then
                    ' Example: nUncSPR = 3 and decimals "2" give nSetModUncDigits = 5. The set and
                    ' reset caps are assigned only in the switch branches, so for other event
                    ' classes they stay 0.
                    nSetModUncDigits = nUncSPR + CType(_sUncertaintyDecimals, Integer)
                    nResetModUncDigits = nUncSMAR + CType(_sUncertaintyDecimals, Integer)
                Else
                    nExpandedUncDigits = nUncIMR + CType(_sUncertaintyDecimals, Integer)
                    nInIntvUnitUncDigits = nUncR + CType(_sUncertaintyDecimals, Integer)
                    nOutIntvUnitUncDigits = nUncOR + CType(_sUncertaintyDecimals, Integer)
                End If

            Else
                'Fixed values if empty in database
                If EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
                    ' Without numeric decimals the caps are fixed: 7 for scale calibration and 5
                    ' for everything else, whatever the resolution records hold.
                    nExpandedUncDigits = 7
                    nInIntvUnitUncDigits = 7
                    nOutIntvUnitUncDigits = 7
                ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SWITCH_CALIBRATION Then
                    nSetModUncDigits = 5
                    nResetModUncDigits = 5
                Else
                    nExpandedUncDigits = 5
                    nInIntvUnitUncDigits = 5
                    nOutIntvUnitUncDigits = 5
                End If

            End If

            ' Field names are built as Table.Field. For example, Table
            ' "Calibration_Points.Process_Instruments" with Field "INPUT" gives the name matched
            ' by the INPUT branch below. This string, sometimes with "_STRING" appended, is the
            ' name registered with LL.
            Dim strNameOfField As New StringBuilder

            strNameOfField.Append(dataRecord.Table)
            strNameOfField.Append(".")
            strNameOfField.Append(dataRecord.Field)

            ' Nothing becomes "". A DBNull value also turns into "" through ToString, so both
            ' count as empty in the branches below.
            If Not dataRecord.Value Is Nothing Then
                sFieldValue = dataRecord.Value.ToString
            Else
                sFieldValue = ""
            End If

            ' In design mode an empty value gets a placeholder by type so the designer shows every
            ' field: "123" for numbers, "1" for Boolean and Byte, the text of 1 January 1900 for
            ' dates, "-VALUE-" for everything else. Because of this, the empty-value branches
            ' below, such as the reading-status fallbacks, are reached only in print mode.
            If e.IsDesignMode Then

                ' One progress step per record, matching the count given to SetProgressBar.
                ProgressBar1.PerformStep()

                Dim sType As String = dataRecord.FieldType.ToString

                Select Case sType
                    Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                        If sFieldValue = "" Then
                            sFieldValue = "123"
                        End If
                    Case "System.Boolean", "System.Byte"
                        If sFieldValue = "" Then
                            sFieldValue = "1"
                        End If
                    Case "System.DateTime"
                        If sFieldValue = "" Then
                            sFieldValue = CStr(New DateTime(1900, 1, 1))
                        End If
                    Case Else
                        If sFieldValue = "" Then
                            sFieldValue = "-VALUE-"

                        End If
                End Select
            End If

            ' Records are dispatched first by the name of their FieldType, then within each group
            ' by the full field name. Numeric records that match no name end in the group's final
            ' Else.
            Select Case dataRecord.FieldType.ToString

                Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"

                    ' INPUT readings: a present value is formatted with nUncR and followed by the
                    ' input stability mark. The inner Else is reached only when the value is empty
                    ' but sFieldValue holds the design-mode placeholder, so that placeholder is
                    ' formatted without a mark. An empty print-mode value prints the input status
                    ' text if one is known, otherwise "".
                    If strNameOfField.ToString = "Calibration_Points.Process_Instruments.INPUT" Then
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncR, _bRoundAwayFromZero) & InputStability, LlFieldType.Text)

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else
                            If sReadStatTxt <> "" Then
                                sFieldValue = sReadStatTxt

                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.OUTPUT" Then

                        ' OUTPUT mirrors INPUT, using nUncOR, the output stability mark and
                        ' sReadStatTxtOut.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncOR, _bRoundAwayFromZero) & OutputStabilty, LlFieldType.Text)

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncOR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else
                            If sReadStatTxtOut <> "" Then
                                sFieldValue = sReadStatTxtOut

                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ERRORVALUE" Then

                        ' ERRORVALUE: a resolution found by PropertyResolutionExists for this
                        ' field name is used before nUncIMR, and CurveStability is appended either
                        ' way. An empty print-mode value becomes the reading-status text for code
                        ' 1024 when either side has a status text.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions

                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then

                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero) & CurveStability, LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncIMR, _bRoundAwayFromZero) & CurveStability, LlFieldType.Text)

                                End If


                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncIMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)
                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ERRORLIMIT" Then

                        ' ERRORLIMIT is registered twice: the raw value as a numeric field for
                        ' calculations in the layout, and a "_STRING" text copy for printing. The
                        ' text copy is not rounded; only an empty value is replaced, by the
                        ' code-1024 status text when a reading status is known.
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Numeric)

                        If sFieldValue <> "" Then
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)
                            End If

                            LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ERRORSIGNIFICANCE" Then
                        ' The numeric copy keeps the raw value, while the text copy goes through
                        ' CDbl and is formatted at resolution 1.
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Numeric)

                        If sFieldValue <> "" Then
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(CDbl(sFieldValue), 1, _bRoundAwayFromZero), LlFieldType.Text)
                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)
                            End If

                            LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                        End If


                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.MAXERROR" Then

                        ' The MAXERROR text copy chooses its resolution in this order: the
                        ' property resolution, then CLB_ERRORRESOLUTIONCODE converted with CInt
                        ' when it is not Nothing, then nUncIMR. The numeric copy always carries
                        ' the raw text.
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Numeric)

                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions

                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then

                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)

                                Else
                                    If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                        LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                    Else
                                        LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, (nUncIMR), _bRoundAwayFromZero), LlFieldType.Text)
                                    End If

                                End If


                            Else
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(sFieldValue, CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                Else
                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(sFieldValue, (nUncIMR), _bRoundAwayFromZero), LlFieldType.Text)
                                End If
                            End If
                        Else
                            ' An empty MAXERROR stays empty in its text copy; no status text is
                            ' substituted here.
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ABSOLUTEERROR" Then
                        ' ABSOLUTEERROR uses the property resolution first and nUncIMR otherwise,
                        ' without a stability mark. Empty print-mode values follow the same status
                        ' rule as ERRORVALUE.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncIMR, _bRoundAwayFromZero), LlFieldType.Text)

                                End If
                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncIMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)
                            End If


                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.IUNCERT" Then
                        ' Uncertainties are parsed into a ValtaRa.Value. A Resolution larger than
                        ' the cap is lowered to the cap and then drives the format from
                        ' SetFormatStringByResolution. Example: with nInIntvUnitUncDigits = 5, a
                        ' value reporting Resolution 7 is printed with the format for 5, while one
                        ' reporting 3 keeps 3. A smaller resolution is never raised.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim UncI As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If UncI.Resolution > nInIntvUnitUncDigits Then UncI.Resolution = nInIntvUnitUncDigits
                            LL.Fields.Add(strNameOfField.ToString, UncI.Reading.ToString(SetFormatStringByResolution(UncI.Resolution)), LlFieldType.Text)

                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.OUNCERT" Then
                        ' OUNCERT follows the same capping, using nOutIntvUnitUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim UncO As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If UncO.Resolution > nOutIntvUnitUncDigits Then UncO.Resolution = nOutIntvUnitUncDigits
                            LL.Fields.Add(strNameOfField.ToString, UncO.Reading.ToString(SetFormatStringByResolution(UncO.Resolution)), LlFieldType.Text)

                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.IMODULEUNCERTAINTY" Then
                        ' IMODULEUNCERTAINTY stored as a number is capped with
                        ' nInIntvUnitUncDigits like IUNCERT. Any exception while parsing or
                        ' formatting falls back to the raw text. The same name stored as text is
                        ' handled in the Case Else group further down.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Try
                                Dim ModIncert As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If ModIncert.Resolution > nInIntvUnitUncDigits Then ModIncert.Resolution = nInIntvUnitUncDigits
                                LL.Fields.Add(strNameOfField.ToString, ModIncert.Reading.ToString(SetFormatStringByResolution(ModIncert.Resolution)), LlFieldType.Text)
                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try


                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.OMODULEUNCERTAINTY" Then
                        ' OMODULEUNCERTAINTY stored as a number follows the same pattern, using
                        ' nOutIntvUnitUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Try
                                Dim OutModU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If OutModU.Resolution > nOutIntvUnitUncDigits Then OutModU.Resolution = nOutIntvUnitUncDigits
                                LL.Fields.Add(strNameOfField.ToString, OutModU.Reading.ToString(SetFormatStringByResolution(OutModU.Resolution)), LlFieldType.Text)
                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try


                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.TOTALUNCERT" Then
                        ' TOTALUNCERT and EXPANDEDUNCERTAINTY share the cap nExpandedUncDigits,
                        ' which is built from the error-value resolution nUncIMR.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim TUnc As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If TUnc.Resolution > nExpandedUncDigits Then TUnc.Resolution = nExpandedUncDigits
                            LL.Fields.Add(strNameOfField.ToString, TUnc.Reading.ToString(SetFormatStringByResolution(TUnc.Resolution)), LlFieldType.Text)


                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.EXPANDEDUNCERTAINTY" Then
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim ExpU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If ExpU.Resolution > nExpandedUncDigits Then ExpU.Resolution = nExpandedUncDigits
                            LL.Fields.Add(strNameOfField.ToString, ExpU.Reading.ToString(SetFormatStringByResolution(ExpU.Resolution)), LlFieldType.Text)

                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ABSOLUTESTDDEVIATION" Then
                        ' Standard deviations use the property resolution when one exists.
                        ' Otherwise the parsed value is capped at a fixed 5 digits.
                        If sFieldValue <> "" Then
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)
                            Else
                                Dim IStcdDiv As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If IStcdDiv.Resolution > 5 Then IStcdDiv.Resolution = 5
                                LL.Fields.Add(strNameOfField.ToString, IStcdDiv.Reading.ToString(SetFormatStringByResolution(IStcdDiv.Resolution)), LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ABSOLUTESTDDEVIATIONOFAVERAGE" Or strNameOfField.ToString = "Calibration_Points.Process_Instruments.STDDEVIATION" Then
                        ' STDDEVIATION and ABSOLUTESTDDEVIATIONOFAVERAGE follow the same rule,
                        ' with the fixed cap of 5.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)
                            Else
                                Dim IStcdDiv As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If IStcdDiv.Resolution > 5 Then IStcdDiv.Resolution = 5
                                LL.Fields.Add(strNameOfField.ToString, IStcdDiv.Reading.ToString(SetFormatStringByResolution(IStcdDiv.Resolution)), LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETVALUE" Then
                        ' Switch SETVALUE mirrors INPUT. It uses nUncSPR, the input stability mark
                        ' (which SETSTABILITY also sets) and sReadStatTxt for empty values.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncSPR, _bRoundAwayFromZero) & InputStability, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncSPR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else
                            If sReadStatTxt <> "" Then
                                sFieldValue = sReadStatTxt

                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.RESETVALUE" Then
                        ' RESETVALUE mirrors OUTPUT, using nUncSMAR, the output mark and
                        ' sReadStatTxtOut.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncSMAR, _bRoundAwayFromZero) & OutputStabilty, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncSMAR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else
                            If sReadStatTxtOut <> "" Then
                                sFieldValue = sReadStatTxtOut
                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If


                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETERRORVALUE" Then
                        ' SETERRORVALUE uses the property resolution first and nUncSMR otherwise.
                        ' The input stability mark follows whenever the record's own value is
                        ' present.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then

                                'Apply resolution from table Property_Resolutions
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero) & InputStability, LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncSMR, _bRoundAwayFromZero) & InputStability, LlFieldType.Text)

                                End If


                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncSMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)

                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If


                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.RESETERRORVALUE" Then
                        ' RESETERRORVALUE uses the property resolution first and nUncRMR
                        ' otherwise, followed by the output stability mark.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero) & OutputStabilty, LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncRMR, _bRoundAwayFromZero) & OutputStabilty, LlFieldType.Text)
                                End If

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncRMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)

                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.ABSOLUTESETERROR" Then
                        ' ABSOLUTESETERROR appends the input mark only in the property-resolution
                        ' branch. The nUncSMR fallback prints the bare number.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero) & InputStability, LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncSMR, _bRoundAwayFromZero), LlFieldType.Text)

                                End If
                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncSMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)

                            End If

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.ABSOLUTERESETERROR" Then
                        ' ABSOLUTERESETERROR follows the same pattern, using nUncRMR and the
                        ' output mark.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero) & OutputStabilty, LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncRMR, _bRoundAwayFromZero), LlFieldType.Text)
                                End If

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncRMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else
                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)

                            End If
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETUNCERT" Then
                        ' The switch set uncertainties are capped with nSetModUncDigits. Only the
                        ' switch-calibration branches of the digit calculation assign it;
                        ' otherwise it stays 0.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim UncItmp As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If UncItmp.Resolution > nSetModUncDigits Then UncItmp.Resolution = nSetModUncDigits
                            LL.Fields.Add(strNameOfField.ToString, UncItmp.Reading.ToString(SetFormatStringByResolution(UncItmp.Resolution)), LlFieldType.Text)

                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.RESETUNCERT" Then
                        ' The reset counterpart, capped with nResetModUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim UncItmp As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If UncItmp.Resolution > nResetModUncDigits Then UncItmp.Resolution = nResetModUncDigits
                            LL.Fields.Add(strNameOfField.ToString, UncItmp.Reading.ToString(SetFormatStringByResolution(UncItmp.Resolution)), LlFieldType.Text)

                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETMODULEUNCERTAINTY" Then
                        ' SETMODULEUNCERTAINTY stored as a number is capped with nSetModUncDigits.
                        ' Any exception falls back to the raw text.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Try
                                Dim ModIncert As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If ModIncert.Resolution > nSetModUncDigits Then ModIncert.Resolution = nSetModUncDigits
                                LL.Fields.Add(strNameOfField.ToString, ModIncert.Reading.ToString(SetFormatStringByResolution(ModIncert.Resolution)), LlFieldType.Text)
                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.RESETMODULEUNCERTAINTY" Then
                        ' RESETMODULEUNCERTAINTY follows the same pattern, using
                        ' nResetModUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Try
                                Dim ModIncert As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If ModIncert.Resolution > nResetModUncDigits Then ModIncert.Resolution = nResetModUncDigits
                                LL.Fields.Add(strNameOfField.ToString, ModIncert.Reading.ToString(SetFormatStringByResolution(ModIncert.Resolution)), LlFieldType.Text)
                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETEXPANDEDUNCERTAINTY" Then
                        ' SETEXPANDEDUNCERTAINTY shares the set cap, and its reset counterpart
                        ' below shares the reset cap.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim ExpUtmp As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If ExpUtmp.Resolution > nSetModUncDigits Then ExpUtmp.Resolution = nSetModUncDigits
                            LL.Fields.Add(strNameOfField.ToString, ExpUtmp.Reading.ToString(SetFormatStringByResolution(ExpUtmp.Resolution)), LlFieldType.Text)


                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.RESETEXPANDEDUNCERTAINTY" Then
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim ExpUtmp As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If ExpUtmp.Resolution > nResetModUncDigits Then ExpUtmp.Resolution = nResetModUncDigits
                            LL.Fields.Add(strNameOfField.ToString, ExpUtmp.Reading.ToString(SetFormatStringByResolution(ExpUtmp.Resolution)), LlFieldType.Text)


                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.ABSOLUTESETSTDDEVIATIONOFAVERAGE" Or strNameOfField.ToString = "Calibration_Points.Switches.ABSOLUTERESETSTDDEVIATIONOFAVERAGE" Then
                        ' Switch standard deviations, deadband and deadband deviation all follow
                        ' one pattern: the property resolution if one is found, otherwise parse
                        ' the value and cap it at 5.
                        If sFieldValue <> "" Then
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)
                            Else
                                ' Use Value-function
                                Dim StdDev As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If StdDev.Resolution > 5 Then StdDev.Resolution = 5
                                LL.Fields.Add(strNameOfField.ToString, StdDev.Reading.ToString(SetFormatStringByResolution(StdDev.Resolution)), LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.ABSOLUTESETSTDDEVIATION" Or strNameOfField.ToString = "Calibration_Points.Switches.ABSOLUTERESETSTDDEVIATION" Then
                        If sFieldValue <> "" Then
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)
                            Else
                                ' Use Value-function
                                Dim StdDev As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If StdDev.Resolution > 5 Then StdDev.Resolution = 5
                                LL.Fields.Add(strNameOfField.ToString, StdDev.Reading.ToString(SetFormatStringByResolution(StdDev.Resolution)), LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETSTDDEVIATION" Or strNameOfField.ToString = "Calibration_Points.Switches.RESETSTDDEVIATION" Then
                        If sFieldValue <> "" Then
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)
                            Else
                                ' Use Value-function
                                Dim StdDev As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If StdDev.Resolution > 5 Then StdDev.Resolution = 5
                                LL.Fields.Add(strNameOfField.ToString, StdDev.Reading.ToString(SetFormatStringByResolution(StdDev.Resolution)), LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.DEADBAND" Or strNameOfField.ToString = "Calibration_Points.Switches.DEADBANDSTDDEVIATION" Then
                        If sFieldValue <> "" Then
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)
                            Else
                                ' Use Value-function
                                Dim DeadBand As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                If DeadBand.Resolution > 5 Then DeadBand.Resolution = 5
                                LL.Fields.Add(strNameOfField.ToString, DeadBand.Reading.ToString(SetFormatStringByResolution(DeadBand.Resolution)), LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SWMAXSETERR" Or strNameOfField.ToString = "Calibration_Points.Switches.SWMAXRESETERR" Then
                        ' SWMAXSETERR and SWMAXRESETERR use MAXERROR's scheme of a numeric copy
                        ' plus a "_STRING" copy, but the last fallback resolution is a fixed 5
                        ' instead of nUncIMR.
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Numeric)

                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)


                                Else
                                    If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                        LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                    Else
                                        LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, 5, _bRoundAwayFromZero), LlFieldType.Text)
                                    End If

                                End If

                            Else
                                If Not CLB_ERRORRESOLUTIONCODE = Nothing Then
                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(sFieldValue, CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                Else
                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(sFieldValue, 5, _bRoundAwayFromZero), LlFieldType.Text)
                                End If
                            End If
                        Else
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                        End If

                        'Weighing Instrument calculation fields

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.INPUT" Then
                        ' Weighing INPUT is formatted with nUncR and has no stability mark
                        ' appended.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then

                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncR, _bRoundAwayFromZero), LlFieldType.Text)

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else

                            If sReadStatTxt <> "" Then
                                sFieldValue = sReadStatTxt

                            End If
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.OUTPUT" Then
                        ' Weighing OUTPUT is formatted with nUncOR and followed by the output
                        ' stability mark.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then

                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncOR, _bRoundAwayFromZero) & OutputStabilty, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncOR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else

                            If sReadStatTxtOut <> "" Then
                                sFieldValue = sReadStatTxtOut

                            End If
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If


                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.ERRORVALUE" Then
                        ' Weighing ERRORVALUE does not look up a property resolution. A present
                        ' value is formatted with nUncIMR and followed by CurveStability.
                        If sFieldValue <> "" Then

                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then

                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncIMR, _bRoundAwayFromZero) & CurveStability, LlFieldType.Text)

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncIMR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If

                        Else

                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)

                            End If
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If


                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.MAXERROR" Then

                        ' Weighing MAXERROR checks for a property resolution before looking at the
                        ' value. Otherwise it uses a fixed resolution of 3.
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Numeric)

                        If sFieldValue <> "" Then
                            If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then

                                LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)

                            Else
                                If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then


                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(dataRecord.Value, 3, _bRoundAwayFromZero), LlFieldType.Text)
                                Else
                                    LL.Fields.Add(strNameOfField.ToString & "_STRING", Value.FormatByResolution(sFieldValue, 3, _bRoundAwayFromZero), LlFieldType.Text)
                                End If
                            End If

                        Else
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.IUNCERT" Then
                        ' Weighing IUNCERT is capped with nInIntvUnitUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim UncI As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If UncI.Resolution > nInIntvUnitUncDigits Then UncI.Resolution = nInIntvUnitUncDigits
                            LL.Fields.Add(strNameOfField.ToString, UncI.Reading.ToString(SetFormatStringByResolution(UncI.Resolution)), LlFieldType.Text)

                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.OUNCERT" Then
                        ' Weighing OUNCERT is capped with nOutIntvUnitUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim UncO As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If UncO.Resolution > nOutIntvUnitUncDigits Then UncO.Resolution = nOutIntvUnitUncDigits
                            LL.Fields.Add(strNameOfField.ToString, UncO.Reading.ToString(SetFormatStringByResolution(UncO.Resolution)), LlFieldType.Text)

                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.ABSOLUTEERROR" Then
                        ' Weighing ABSOLUTEERROR uses the property resolution, otherwise nUncIMR,
                        ' with the code-1024 status text for empty values.
                        If sFieldValue <> "" Then
                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then
                                'Apply resolution from table Property_Resolutions
                                If PropertyResolutionExists(strNameOfField.ToString, nOmitValRes, ResultArray) Then
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nOmitValRes, _bRoundAwayFromZero), LlFieldType.Text)

                                Else
                                    LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, (nUncIMR), _bRoundAwayFromZero), LlFieldType.Text)
                                End If

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, (nUncIMR), _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else

                            If sReadStatTxt <> "" Or sReadStatTxtOut <> "" Then
                                sFieldValue = Talbedex.GetReadingStatusText(1024)

                            End If
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.TAREWEIGHT" Then
                        ' TAREWEIGHT uses the input resolution nUncR and no mark. An empty value
                        ' stays empty even when a reading status is known.
                        If sFieldValue <> "" Then

                            If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString.Length > 0 Then

                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(dataRecord.Value, nUncR, _bRoundAwayFromZero), LlFieldType.Text)

                            Else
                                LL.Fields.Add(strNameOfField.ToString, Value.FormatByResolution(sFieldValue, nUncR, _bRoundAwayFromZero), LlFieldType.Text)
                            End If
                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.IWEIGHTUNCERTAINTY" Then

                        ' IWEIGHTUNCERTAINTY is capped with the input cap nInIntvUnitUncDigits.
                        If sFieldValue <> "" Then

                            ' Use Value-function
                            Dim WeighU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If WeighU.Resolution > nInIntvUnitUncDigits Then WeighU.Resolution = nInIntvUnitUncDigits
                            LL.Fields.Add(strNameOfField.ToString, WeighU.Reading.ToString(SetFormatStringByResolution(WeighU.Resolution)), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.ECCENTRICITYUNCERTAINTY" Then
                        If sFieldValue <> "" Then

                            ' The weighing component uncertainties (eccentricity, hysteresis,
                            ' repeatability, no-load resolution, resolution and substitution load)
                            ' are capped at a fixed 7 digits, whatever the computed caps are. Only
                            ' the weighing expanded uncertainty uses nExpandedUncDigits.
                            Dim EccentU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If EccentU.Resolution > 7 Then EccentU.Resolution = 7				'Change according to min Res
                            LL.Fields.Add(strNameOfField.ToString, EccentU.Reading.ToString(SetFormatStringByResolution(EccentU.Resolution)), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.HYSTERESISUNCERTAINTY" Then

                        If sFieldValue <> "" Then

                            Dim HysU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If HysU.Resolution > 7 Then HysU.Resolution = 7
                            LL.Fields.Add(strNameOfField.ToString, HysU.Reading.ToString(SetFormatStringByResolution(HysU.Resolution)), LlFieldType.Text)
                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.EXPANDEDUNCERTAINTY" Then

                        If sFieldValue <> "" Then

                            Dim ExpU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If ExpU.Resolution > nExpandedUncDigits Then ExpU.Resolution = nExpandedUncDigits
                            LL.Fields.Add(strNameOfField.ToString, ExpU.Reading.ToString(SetFormatStringByResolution(ExpU.Resolution)), LlFieldType.Text)

                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.REPEATABILITYUNCERTAINTY" Then

                        If sFieldValue <> "" Then

                            Dim RepeatU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If RepeatU.Resolution > 7 Then RepeatU.Resolution = 7
                            LL.Fields.Add(strNameOfField.ToString, RepeatU.Reading.ToString(SetFormatStringByResolution(RepeatU.Resolution)), LlFieldType.Text)


                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.NOLOADRESOLUTIONUNCERTAINTY" Then

                        If sFieldValue <> "" Then

                            Dim LoadResoU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If LoadResoU.Resolution > 7 Then LoadResoU.Resolution = 7
                            LL.Fields.Add(strNameOfField.ToString, LoadResoU.Reading.ToString(SetFormatStringByResolution(LoadResoU.Resolution)), LlFieldType.Text)


                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.RESOLUTIONUNCERTAINTY" Then

                        If sFieldValue <> "" Then

                            Dim ResoU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If ResoU.Resolution > 7 Then ResoU.Resolution = 7
                            LL.Fields.Add(strNameOfField.ToString, ResoU.Reading.ToString(SetFormatStringByResolution(ResoU.Resolution)), LlFieldType.Text)


                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    ElseIf strNameOfField.ToString = "Calibration_Points.Weighing_Instruments.SUBSTITUTIONLOADUNCERTAINTY" Then

                        If sFieldValue <> "" Then

                            Dim SubstloadU As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                            If SubstloadU.Resolution > 7 Then SubstloadU.Resolution = 7
                            LL.Fields.Add(strNameOfField.ToString, SubstloadU.Reading.ToString(SetFormatStringByResolution(SubstloadU.Resolution)), LlFieldType.Text)


                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)

                        End If

                        'end Weighing Instrument calculation fields, 

                    Else
                        'Val
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Numeric)
                        ' Numeric fields without a named rule are passed on unformatted, once as
                        ' Numeric and once as "_STRING" text, so a layout can use either form.
                        LL.Fields.Add(strNameOfField.ToString & "_STRING", sFieldValue, LlFieldType.Text)
                    End If

                Case "System.Boolean", "System.Byte"
                    ' Boolean and Byte values are passed as their text with type Boolean. In
                    ' design mode empty ones arrive as "1".
                    LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Boolean)

                Case "System.DateTime"

                    ' Dates test dataRecord.Value rather than sFieldValue, so the 1900 design-mode
                    ' placeholder never reaches this branch and an empty date goes to the Else.
                    If Not dataRecord.Value Is Nothing AndAlso dataRecord.Value.ToString <> "" Then

                        dTime = CDate(dataRecord.Value)

                        ' The date is registered as the text of DateToJulian's result with type
                        ' Date_OLE. Readable text copies are added only for REPEATTIME and
                        ' Signature.SIGNTIME.
                        LL.Fields.Add(strNameOfField.ToString, DateToJulian(dTime).ToString, LlFieldType.Date_OLE)


                        If strNameOfField.ToString.Contains("REPEATTIME") Then
                            ' The REPEATTIME text uses the UTC time and the SHOWDATEONLY flag read
                            ' earlier. dtUtcTime is a non-nullable DateTime, so the nullable
                            ' passed on always has a value: the default one if no UTCTIME record
                            ' was seen.
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dTime, CType(dtUtcTime, DateTime?), _showUTCOffset, bShowDate), LlFieldType.Text)

                        ElseIf strNameOfField.ToString = "Signature.SIGNTIME" Then                       ' add print utc offset for accreditation
                            ' Signature times use dtUtcSIGNTime and always pass False for the
                            ' date-only flag.
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dTime, CType(dtUtcSIGNTime, DateTime?), _showUTCOffset, False), LlFieldType.Text) ' add print utc offset for accreditation

                        End If
                    Else
                        ' Empty dates still register the field, and for REPEATTIME and SIGNTIME
                        ' also an empty text copy, so layouts that refer to them find a defined
                        ' field.
                        LL.Fields.Add(strNameOfField.ToString, "", LlFieldType.Date)
                        If strNameOfField.ToString.Contains("REPEATTIME") Then
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf strNameOfField.ToString = "Signature.SIGNTIME" Then
                            LL.Fields.Add(strNameOfField.ToString & "_STRING", "", LlFieldType.Text)
                        End If
                    End If

                Case Else

                    ' Interval unit fields are replaced by what sGetUnitList returns from the list
                    ' parsed out of the matching code record. Empty values and the placeholders
                    ' "-VALUE-" and "-Text-" skip the lookup and print as they are, as does any
                    ' value when the list is empty.
                    If strNameOfField.ToString = "Calibration_Points.Process_Instruments.ICAL_INTERVALUNIT" Or strNameOfField.ToString = "Calibration_Points.Switches.SETCAL_INTERVALUNIT" Then

                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then

                            If IntervalCalList.Count > 0 Then

                                Dim List As String = sGetUnitList(IntervalCalList, sFieldValue)

                                LL.Fields.Add(strNameOfField.ToString, List, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End If

                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                        '27.10.2019 >
                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.IMOD_INTERVALUNIT" Or strNameOfField.ToString = "Calibration_Points.Switches.SETMOD_INTERVALUNIT" Then

                        ' Module unit fields for IMOD and SETMOD follow the same rule, using
                        ' ModuleCalList.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then

                            If ModuleCalList.Count > 0 Then

                                Dim List As String = sGetUnitList(ModuleCalList, sFieldValue)

                                LL.Fields.Add(strNameOfField.ToString, List, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End If

                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If


                        '27.10.2019 <

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.OCAL_INTERVALUNIT" Or strNameOfField.ToString = "Calibration_Points.Switches.RESETCAL_INTERVALUNIT" Then '27.10.2019

                        ' Output calibration unit fields for OCAL and RESETCAL follow the same
                        ' rule, using IntervalOutHList.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then

                            If IntervalOutHList.Count > 0 Then

                                Dim List As String = sGetUnitList(IntervalOutHList, sFieldValue)

                                LL.Fields.Add(strNameOfField.ToString, List, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End If

                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                        '27.10.2019 >
                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.OMOD_INTERVALUNIT" Or strNameOfField.ToString = "Calibration_Points.Switches.RESETMOD_INTERVALUNIT" Then

                        ' Output module unit fields for OMOD and RESETMOD follow the same rule,
                        ' using ModuleOutHList.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then

                            If ModuleOutHList.Count > 0 Then

                                Dim List As String = sGetUnitList(ModuleOutHList, sFieldValue)

                                LL.Fields.Add(strNameOfField.ToString, List, LlFieldType.Text)
                            Else
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End If

                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.IMODULEUNCERTAINTY" Then

                        ' Module uncertainties stored as text can hold several values separated by
                        ' ";". A list is rebuilt by ReCreateListUsingResolution with the input
                        ' cap, while a single value is parsed and capped like the numeric branch.
                        ' Any exception prints the raw text.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then
                            Try

                                ' Check for ';' insert if list is given
                                If sFieldValue.Contains(";") = True Then
                                    Dim sNewList As String = ""

                                    sNewList = ReCreateListUsingResolution(sFieldValue, ";", nInIntvUnitUncDigits, _bRoundAwayFromZero)

                                    LL.Fields.Add(strNameOfField.ToString, sNewList, LlFieldType.Text)
                                Else
                                    Dim Modincer As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)

                                    If Modincer.Resolution > nInIntvUnitUncDigits Then Modincer.Resolution = nInIntvUnitUncDigits

                                    LL.Fields.Add(strNameOfField.ToString, Modincer.Reading.ToString(SetFormatStringByResolution(Modincer.Resolution)), LlFieldType.Text)

                                End If

                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.OMODULEUNCERTAINTY" Then

                        ' The output counterpart, using nOutIntvUnitUncDigits for both the list
                        ' and the single-value path.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then
                            Try

                                ' Check for ';' insert if list is given
                                If sFieldValue.Contains(";") = True Then
                                    Dim sNewList As String = ""
                                    sNewList = ReCreateListUsingResolution(sFieldValue, ";", nOutIntvUnitUncDigits, _bRoundAwayFromZero)
                                    LL.Fields.Add(strNameOfField.ToString, sNewList, LlFieldType.Text)
                                Else
                                    Dim OutMod As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                    If OutMod.Resolution > nOutIntvUnitUncDigits Then OutMod.Resolution = nOutIntvUnitUncDigits
                                    LL.Fields.Add(strNameOfField.ToString, OutMod.Reading.ToString(SetFormatStringByResolution(OutMod.Resolution)), LlFieldType.Text)
                                End If

                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.SETMODULEUNCERTAINTY" Then

                        ' The switch set counterpart, using nSetModUncDigits.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then

                            Try
                                ' Check for ';' insert if list is given
                                If sFieldValue.Contains(";") = True Then
                                    Dim sNewList As String = ""
                                    sNewList = ReCreateListUsingResolution(sFieldValue, ";", nSetModUncDigits, _bRoundAwayFromZero)
                                    LL.Fields.Add(strNameOfField.ToString, sNewList, LlFieldType.Text)

                                Else
                                    Dim SetModincer As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                    If SetModincer.Resolution > nSetModUncDigits Then SetModincer.Resolution = nSetModUncDigits

                                    LL.Fields.Add(strNameOfField.ToString, SetModincer.Reading.ToString(SetFormatStringByResolution(SetModincer.Resolution)), LlFieldType.Text)
                                End If

                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Switches.RESETMODULEUNCERTAINTY" Then

                        ' The switch reset counterpart, using nResetModUncDigits.
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then

                            Try
                                ' Check for ';' insert if list is given
                                If sFieldValue.Contains(";") = True Then
                                    Dim sNewList As String = ""
                                    sNewList = ReCreateListUsingResolution(sFieldValue, ";", nResetModUncDigits, _bRoundAwayFromZero)
                                    LL.Fields.Add(strNameOfField.ToString, sNewList, LlFieldType.Text)
                                Else

                                    Dim ResetModincer As New ValtaRa.Value(sFieldValue, _bRoundAwayFromZero)
                                    If ResetModincer.Resolution > nResetModUncDigits Then ResetModincer.Resolution = nResetModUncDigits

                                    LL.Fields.Add(strNameOfField.ToString, ResetModincer.Reading.ToString(SetFormatStringByResolution(ResetModincer.Resolution)), LlFieldType.Text)
                                End If

                            Catch
                                LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If

                    ElseIf strNameOfField.ToString = "Calibration_Points.Process_Instruments.ADDITIONALERRORSTATUS" Or strNameOfField.ToString = "Calibration_Points.Switches.ADDITIONALERRORSTATUS" Then
                        ' The additional error status prints the text chosen from the
                        ' ADDITIONALERRORSTATUSCODE record instead of its own value. For example,
                        ' a PassedAdjust code read earlier makes a non-empty status field print
                        ' LangMan's "adjust_text".
                        If Not sFieldValue = "" And Not sFieldValue = "-VALUE-" And Not sFieldValue = "-Text-" Then
                            LL.Fields.Add(strNameOfField.ToString, sAdditionalStatTxt, LlFieldType.Text)
                        Else

                            LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                        End If
                    Else

                        ' Every other text field is registered unchanged.
                        LL.Fields.Add(strNameOfField.ToString, sFieldValue, LlFieldType.Text)
                    End If

            End Select

            ' Inform the user if a resolution error occured
            If (nErr <> 0) Then
                sCaption = LangMan.GetuniversalText("print_error_caption", "Print error")
                Dim sErrMsg As String = LangMan.GetDialogText("print_error_dialog", "Error defining field: %1", strNameOfField.ToString)
                MessageBox.Show(sErrMsg, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Print mode works through the records in groups. The count rises by one per record,
            ' and when it equals the record's Index the fields registered so far are printed.
            ' Example: if the count is 11 before a record whose Index is 12, that record starts
            ' printing and the count restarts at 0 for the next group.
            If Not e.IsDesignMode Then

                'calculate the index of current result item
                'the index starts at 1
                nCurResultItem += 1

                'check if current result item index matches the index of the result item to be printed
                If nCurResultItem = dataRecord.Index Then

                    ' Print only fields, first load the field definitions for the current value
                    ' When all fields were loaded, the print command is executed.
                    ' That's used to print objects containing fields.
                    If (LL.Core.LlPrintFields() = -998) Then

                        ' This block runs only when LlPrintFields returns -998. The first time it
                        ' runs, _bOnePage is cleared, so later groups see it as False.
                        If _bOnePage Then
                            _bOnePage = False
                        End If

                        ' All objects are enabled first, then one table is hidden again:
                        ' ":TableASF" when _bSecondRepeat is set, ":TableASL" otherwise. Any
                        ' exception from hiding is ignored and printing continues.
                        LL.Core.LlPrintEnableObject(True)

                        If _bSecondRepeat Then
                            Try
                                LL.Core.LlPrintEnableObject(":TableASF", False)
                            Catch

                            End Try

                        Else
                            Try
                                LL.Core.LlPrintEnableObject(":TableASL", False)
                            Catch

                            End Try
                        End If


                        ' LlPrint runs once per matched group, after the object switches above, so
                        ' those switches apply to this output.
                        LL.Core.LlPrint()
                        LL.Core.LlPrintFields()          'this is only a workaround for a ListLabel problem
                    End If

                    ' Reset current result item index for next paging loop
                    nCurResultItem = 0
                End If

            End If

        Next
        '---------------------------

        If e.IsDesignMode Then
            ' In design mode only, the label text saved before the loop is put back, and the
            ' progress bar is hidden and sent behind the other controls.
            LblLayoutDesc.Text = sLayoutDescText      ' restore text
            ProgressBar1.Hide()
            ProgressBar1.SendToBack()
        End If

    End Sub

#End Region ' Events

End Class
