Imports FenlaTec.MessageBoxWithDetail
Imports AlmeTor
Imports QualeRia.Units
Imports QualeRia.TalbedexFunctions.Functions
Imports ValleRo
Imports TalbedexLang
Imports System.Text

Partial Public Class frmPrintLabels
    Inherits frmBase

#Region "Label Defintion"
    ''' <summary>
    ''' Definition of the values to be printed
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DefineVars(ByVal e As combit.ListLabel20.DefineElementsEventArgs, tempText As String)
        ' checkvarError is declared once for the whole loop, not per field. The branches below
        ' read it only straight after PropertyResolutionExists returns True for the current field
        ' name. A value left from an earlier field is therefore never assigned on a False result.
        Dim checkvarError As Integer = Integer.MinValue

        ' In print mode each call counts one more item and reports progress against the list
        ' view's item count. Example: the 3rd call with 12 items gives CInt(3 / 12.0 * 100) = 25.
        ' With zero items the division gives infinity, and CInt raises an OverflowException.
        If e.IsDesignMode = False Then

            ' _iProgress is a form field that this method only increments and never sets back. The
            ' percentage therefore counts every print-mode call since the field was last assigned
            ' somewhere else. Design-mode calls leave it unchanged, so a design session does not
            ' move the print progress.
            _iProgress = _iProgress + 1
            ' CDbl forces floating-point division. Integer division would report 0 until the last
            ' item.
            e.ProgressPercent = CInt(_iProgress / CDbl(MyBase.BxObjectListView1.Items.Count) * 100)

        Else
            ' In design mode the bar is sized to the number of records, matching one PerformStep
            ' per record below. In print mode the bar keeps whatever range it already had.
            Call SetProgressBar(recordArray.Length)
            ' The status text is a fixed English string that does not go through LangMan, unlike
            ' the dialog texts elsewhere in the form. It is shown only on the design-mode path.
            Me.LblLayoutDesc.Text = "Defining Fields"
            ' Refresh repaints the label at once. The record loop below never returns to the
            ' message loop, so the new text would otherwise not appear until the whole loop had
            ' finished.
            Me.LblLayoutDesc.Refresh()
        End If


        ' defineProperties copies the shared rounding setting into _bRoundAwayFromZero and passes
        ' every record to SetProperties as Table.Field. The rounding branches below read
        ' _bRoundAwayFromZero. The code and limit fields they test are read only after that pass.
        ' This call therefore has to stay ahead of the loop.
        defineProperties()
        ' Called before any variable of this method is added. The language variables and the
        ' record fields that follow are all added after it.
        ClearVariables()

        ' Language variables are defined before the record fields. DefineTitleVariables runs only
        ' after the loop.
        LL_DefineLanguageVariables(Me, e)

        ' Each record becomes one or more variables named Table.Field. Example: table
        ' "Calibration.Results" and field "MAXERROR" give "Calibration.Results.MAXERROR". The
        ' exact spelling must match the names tested below, because every comparison is
        ' case-sensitive string equality.
        For Each oItem In recordArray

            ' The explicit = Nothing matters. A Visual Basic local declared inside a loop body
            ' without an initializer keeps its value from the previous iteration. Without it, a
            ' record with no value would inherit the text of the record before it and print that
            ' text under its own name.
            Dim stringValue As String = Nothing
            ' A fresh builder is made for each record, so the name never carries text from the
            ' previous record. The name is read with ToString many times below, and each read
            ' builds a new string from the same content.
            Dim PropertyNameSB As New StringBuilder
            ' dateValue is assigned only in the DateTime branch, and that branch always assigns it
            ' before reading it.
            Dim dateValue As DateTime
            ' objValue has no initializer, so between iterations it still holds the previous
            ' record's object. Every branch below that reads it first assigns a new Value within
            ' the same record. That keeps one field's resolution or rounding rule from leaking
            ' into the next field.
            Dim objValue As ValtaRa.Value

            ' One step per record, in both modes.
            ProgressBar1.PerformStep()
            ' The table part can itself contain a dot, so a name may have three segments. The code
            ' never splits the name again and treats the whole string as one key in every
            ' comparison below.
            PropertyNameSB.Append(oItem.Table)
            PropertyNameSB.Append(".")
            ' This full Table.Field string, not the bare field name, is what
            ' PropertyResolutionExists later receives. After its Repeat and abbreviation rewrites,
            ' it is compared with each record's Field.
            PropertyNameSB.Append(oItem.Field)

            ' When Value is Nothing, stringValue stays Nothing. In Visual Basic, Nothing = "" is
            ' True. The design-mode checks below and the later stringValue <> "" tests therefore
            ' treat a missing value and empty text alike.
            If Not oItem.Value Is Nothing Then
                ' For a Double or Decimal, ToString formats with the current culture. That is why
                ' the CDbl calls below, which are also culture-sensitive, can read the text back.
                ' A DateTime value also becomes text here, but the date branch further down works
                ' from oItem.Value instead.
                stringValue = oItem.Value.ToString
            End If

            ' Design mode substitutes sample values only for empty fields, so the designer shows
            ' something in every variable. Fields that already have data keep it.
            If e.IsDesignMode = True Then

                ' The match is on the full type name returned by FieldType.ToString, for example
                ' "System.Double". A type not listed here falls to Case Else, and the whole field
                ' is treated as text further down.
                Select Case oItem.FieldType.ToString
                    ' These four type-name spellings are repeated in the second Select Case below.
                    ' A type added to one list and not the other would get a numeric sample here
                    ' but be defined as text there, or the reverse. Both lists must be kept in
                    ' step.
                    Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                        If stringValue = "" Then
                            ' The sample is text, and the same 123 appears in every numeric field
                            ' that has no data. This includes the Numeric variable itself, the
                            ' unrounded _STRING companions, and the rounded companions built from
                            ' it below.
                            stringValue = "123"
                        End If
                    ' Byte shares the Boolean sample. In the second Select Case, Byte is also
                    ' defined with the Boolean field type, so a byte field reaches List & Label as
                    ' a Boolean variable in both modes.
                    Case "System.Boolean", "System.Byte"
                        If stringValue = "" Then
                            stringValue = "1"
                        End If
                    Case "System.DateTime"
                        If stringValue = "" Then
                            ' CStr formats the sample date in the current culture. Numeric and
                            ' boolean samples are fixed strings.
                            stringValue = CStr(New DateTime(1900, 1, 1))
                        End If
                    ' Every type not named above falls here, String included. The placeholder
                    ' -VALUE- then flows into the text branches. Coded fields pass it as the
                    ' second argument of their language lookups when a code is set, and print it
                    ' as it is when no code is set.
                    Case Else
                        If stringValue = "" Then
                            stringValue = "-VALUE-"
                        End If
                End Select

            End If


            ' This second Select Case does the actual definitions. The field type alone chooses
            ' the List & Label variable type. Numbers become Numeric with optional _STRING
            ' companions, Boolean and Byte become Boolean, dates become Date_OLE or Date, and
            ' everything else becomes Text.
            Select Case oItem.FieldType.ToString
                ' Integer fields take the same path as Double and Decimal. Neither the ADJUST
                ' scaling nor the rounding lists below look at which of the four types the field
                ' had, only at its name and text.
                Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"

                    ' A value made only of spaces fails this test, so it is neither scaled nor
                    ' parsed here. It is still defined afterwards as the Numeric variable with its
                    ' spaces unchanged.
                    If stringValue IsNot Nothing AndAlso stringValue.Trim.Length > 0 Then
                        ' The design-mode sample "123" set above is not scaled, so the sample
                        ' prints as 123 rather than 12300. A stored value that happens to be 123
                        ' is scaled like any other.
                        If Not (e.IsDesignMode AndAlso (oItem.Value Is Nothing OrElse oItem.Value.ToString = "")) Then
                            ' Names are matched by substring, not by equality. Any name containing
                            ' DONTADJUSTIFERROR also contains ADJUSTIFERROR, so the second branch
                            ' takes it. All three branches multiply by 100, so the printed number
                            ' does not depend on which one matches. Example: a stored 0.025
                            ' becomes "2.5". CDbl and ToString both use the current culture, so
                            ' the decimal separator survives the round trip.
                            If PropertyNameSB.ToString.Contains("ADJUSTTOERROR") Then
                                ' CDbl raises an exception for text that is not a number in the
                                ' current culture. Nothing in this method catches it. Such a value
                                ' ends DefineVars before the remaining records and the title
                                ' variables are defined.
                                stringValue = (CDbl(stringValue) * 100).ToString
                            ElseIf PropertyNameSB.ToString.Contains("ADJUSTIFERROR") Then
                                stringValue = (CDbl(stringValue) * 100).ToString
                            ElseIf PropertyNameSB.ToString.Contains("DONTADJUSTIFERROR") Then
                                stringValue = (CDbl(stringValue) * 100).ToString
                            End If
                        End If
                    End If

                    ' Every numeric field is defined as a Numeric variable under its plain
                    ' Table.Field name, before any _STRING companion. The ADJUST factor of 100 is
                    ' already applied at this point.
                    LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Numeric)

                    ' Only names in this exact list get a rounded _STRING companion. Or is used
                    ' rather than OrElse, so every comparison runs for each numeric field. The
                    ' result is the same either way.
                    If PropertyNameSB.ToString = "Calibration.Results.SCAMINIMUMWEIGHTSTDDEVIATION" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" _
                        Or PropertyNameSB.ToString = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" _
                        Or PropertyNameSB.ToString = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SCATHEORETICALMINWEIGHT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SCACALCULATEDMINWEIGHT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SCAREPEATABILITYSTDDEVLIMIT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSTDDEVSETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSTDDEVOFAVERAGEDEADBAND" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSTDDEVOFAVERAGERESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSTDDEVDEADBAND" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSTDDEVOFAVERAGESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SCAREPEATABILITYSTDDEVIATION" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWAVERAGEDEADBAND" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMINIMUMDEADBAND" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWRESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMINIMUMSETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMINIMUMRESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMINIMUMDEADBAND" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMAXIMUMSETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWAVERAGERESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWAVERAGESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMAXIMUMRESETPOINT" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWAVGSETERROR" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWMAXIMUMDEADBAND" _
                        Or PropertyNameSB.ToString = "Calibration.Results.SWSTDDEVRESETPOINT" Then
                        ' An empty value still defines the _STRING variable, with empty text. A
                        ' layout that references it then finds it defined even when the record has
                        ' no value.
                        If stringValue <> "" Then
                            ' The raw value is converted with CDbl whenever it has text. The
                            ' string constructor is reached only when oItem.Value is Nothing or
                            ' empty but stringValue is not. In this method that happens only when
                            ' design mode has substituted the sample "123".
                            If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                ' The Current. prefix is also tested by substring. Current.*
                                ' fields take the rounding rule from the shared
                                ' Value.UseAwayFromZeroRounding setting. Every Calibration.* field
                                ' takes it from this form's _bRoundAwayFromZero, so the two sets
                                ' of fields can round a .5 differently.
                                If PropertyNameSB.ToString.Contains("Current.") Then
                                    ' The Value is built from the raw oItem.Value, not from
                                    ' stringValue, so ADJUST scaling applied to stringValue above
                                    ' would not reach this _STRING text. No name in this list
                                    ' contains ADJUST, so here the Numeric variable and its
                                    ' companion start from the same number.
                                    objValue = New ValtaRa.Value(CDbl(oItem.Value), ValtaRa.Value.UseAwayFromZeroRounding)
                                Else
                                    ' defineProperties copied the shared setting into
                                    ' _bRoundAwayFromZero at the start of this call. The two
                                    ' rounding rules therefore differ only if something changes
                                    ' one of them after that copy.
                                    objValue = New ValtaRa.Value(CDbl(oItem.Value), Me._bRoundAwayFromZero)
                                End If
                            Else
                                If PropertyNameSB.ToString.Contains("Current.") Then
                                    ' The sample text is handed to Value as a string rather than
                                    ' through CDbl. The resolution chosen below is then applied to
                                    ' it exactly as it would be to stored data.
                                    objValue = New ValtaRa.Value(stringValue, ValtaRa.Value.UseAwayFromZeroRounding)
                                Else
                                    objValue = New ValtaRa.Value(stringValue, Me._bRoundAwayFromZero)
                                End If

                            End If
                            ' Four minimum-weight fields take their resolution from dedicated
                            ' constants and skip the lookup. Every other field in the list tries
                            ' PropertyResolutionExists first, then CLB_ERRORRESOLUTIONCODE, then
                            ' 5. Moving a name between these groups changes how many places it
                            ' prints with.
                            If PropertyNameSB.ToString = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" _
                                    Or PropertyNameSB.ToString = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then
                                ' The Calibration.Results uncertainty and the
                                ' Calibration.Procedure limit share one resolution constant, so
                                ' they always print with the same number of places as each other.
                                objValue.Resolution = CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                            ElseIf PropertyNameSB.ToString = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then
                                ' This is the only Current.* name in the list. It takes its
                                ' resolution from the CUR_ constant rather than the CLB_ one, so
                                ' the current and calibration limits can print differently.
                                objValue.Resolution = CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                            ElseIf PropertyNameSB.ToString = "Calibration.Results.SCATHEORETICALMINWEIGHT" Then
                                ' The theoretical and calculated minimum weights each have their
                                ' own constant, so the two can print with different resolutions.
                                objValue.Resolution = CLB_SCATHEORETICALMINWEIGHTRESOL
                            ElseIf PropertyNameSB.ToString = "Calibration.Results.SCACALCULATEDMINWEIGHT" Then
                                ' No lookup and no fallback applies to these four names. Whatever
                                ' the constant holds, including 0 or a negative number, becomes
                                ' the resolution directly.
                                objValue.Resolution = CLB_SCACALCULATEDMINWEIGHTRESOL
                            Else

                                ' Names in the abbreviation table are looked up in their short
                                ' form. Example: Calibration.Results.SCAREPEATABILITYSTDDEVIATION
                                ' is searched for as Calibration.Results.SCAREPEATABILITYSTDDEV,
                                ' and Calibration.Results.SWSTDDEVOFAVERAGESETPOINT as
                                ' Calibration.Results.SWSTDDEVOFAVGSETPOINT. Every other name in
                                ' the list is searched for unchanged.
                                If PropertyResolutionExists(PropertyNameSB.ToString, checkvarError) Then
                                    ' checkvarError holds CInt of the first matching record's
                                    ' value, so a stored 4 gives resolution 4. No range check is
                                    ' made, and any integer the record holds is used as it is.
                                    objValue.Resolution = checkvarError
                                Else

                                    ' The comparison <> Nothing tests against the default of the
                                    ' field's type. An empty or zero code therefore counts as
                                    ' unset, and the fixed resolution 5 is used instead.
                                    If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                        ' CInt turns the code text into a number. Text that is not
                                        ' numeric raises an exception here, and this method does
                                        ' not catch it.
                                        objValue.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                    Else
                                        ' The fixed 5 applies to every field in this list except
                                        ' the four with dedicated constants, and only when both
                                        ' the lookup and the shared code come up empty.
                                        objValue.Resolution = 5
                                    End If
                                End If
                            End If
                            ' Each rounded field produces two variables: the number under its
                            ' plain name, added earlier, and the formatted text under the same
                            ' name plus "_STRING". Layouts that show the rounded text must use the
                            ' _STRING name.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Calibration.Results.SWMAXSETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWMAXRESETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWMAXPOSRESETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWMAXPOSSETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWMAXNEGRESETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWMAXNEGSETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWMAXPOSRESETERR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.SWAVGRESETERROR" Then

                        ' Switch error fields always use the form's rounding rule, including any
                        ' Current.* name. Their fallback resolution is 5, the same as the group
                        ' above.
                        If stringValue <> "" Then
                            ' As in the first group, the Value comes from the raw oItem.Value, so
                            ' the stored number is what gets rounded. No name in this group
                            ' contains ADJUST.
                            If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                objValue = New ValtaRa.Value(CDbl(oItem.Value), Me._bRoundAwayFromZero)
                            Else
                                objValue = New ValtaRa.Value(stringValue, Me._bRoundAwayFromZero)
                            End If
                            ' None of these switch error names appears in the abbreviation table,
                            ' so the lookup searches for the full name unchanged.
                            If PropertyResolutionExists(PropertyNameSB.ToString, checkvarError) Then
                                objValue.Resolution = checkvarError
                            Else
                                ' The same shared CLB_ERRORRESOLUTIONCODE serves this group and
                                ' the first one. Changing it moves the resolution of both groups
                                ' together.
                                If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                    objValue.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                Else
                                    objValue.Resolution = 5
                                End If
                            End If
                            ' Only the _STRING companion is added here. The plain Numeric variable
                            ' for the same name was added before the name lists were checked.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If


                    ElseIf PropertyNameSB.ToString = "Calibration.Results.MAXERROR" Then
                        ' MAXERROR has its own branch because its last fallback differs. Its
                        ' lookup and its shared-code step match the groups above.
                        If stringValue <> "" Then
                            If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                ' Rounding starts from the stored number in oItem.Value, not from
                                ' the text in stringValue.
                                objValue = New ValtaRa.Value(CDbl(oItem.Value), Me._bRoundAwayFromZero)
                            Else
                                objValue = New ValtaRa.Value(stringValue, Me._bRoundAwayFromZero)
                            End If
                            ' Calibration.Results.MAXERROR is not in the abbreviation table, so it
                            ' is looked up under its full name.
                            If PropertyResolutionExists(PropertyNameSB.ToString, checkvarError) Then
                                objValue.Resolution = checkvarError
                            Else
                                If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                    objValue.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                Else
                                    ' The maximum error falls back to resolution 3 rather than 5
                                    ' when neither a per-field resolution nor
                                    ' CLB_ERRORRESOLUTIONCODE is set.
                                    objValue.Resolution = 3
                                End If
                            End If
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Calibration.Results.AVERAGESPANERROR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.AVERAGEZEROERROR" _
                            Or PropertyNameSB.ToString = "Calibration.Results.MAXIMUMHYSTERESIS" _
                            Or PropertyNameSB.ToString = "Calibration.Results.MAXIMUMNONLINEARITY" Then

                        ' Span, zero, hysteresis and non-linearity results share the fallback
                        ' resolution 3 with MAXERROR.
                        If stringValue <> "" Then
                            ' These four results also wrap the raw stored value. None of their
                            ' names contains ADJUST, so the text of the Numeric variable and the
                            ' rounded text start from the same number.
                            If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                objValue = New ValtaRa.Value(CDbl(oItem.Value), Me._bRoundAwayFromZero)
                            Else
                                objValue = New ValtaRa.Value(stringValue, Me._bRoundAwayFromZero)
                            End If
                            ' The lookup uses the full name, since none of these four names is
                            ' rewritten by the abbreviation table.
                            If PropertyResolutionExists(PropertyNameSB.ToString, checkvarError) Then
                                objValue.Resolution = checkvarError
                            Else
                                If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                    objValue.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                Else
                                    objValue.Resolution = 3
                                End If
                            End If
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Calibration.Results.ICALIBTEMP" _
                            Or PropertyNameSB.ToString = "Calibration.Results.OCALIBTEMP" _
                            Or PropertyNameSB.ToString = "Calibration.Results.RJTEMP" _
                            Or PropertyNameSB.ToString = "Calibration.Results.DEVTEMP" _
                            Or PropertyNameSB.ToString = "Calibration.Results.ENVTEMP" _
                            Or PropertyNameSB.ToString = "Calibration.Results.ENVHUMI" _
                            Or PropertyNameSB.ToString = "Calibration.Results.ENVPRESSURE" _
                            Or PropertyNameSB.ToString = "Calibration.Results.ENVTEMPAFTER" Then
                        ' Environment and temperature readings are rounded only when a resolution
                        ' exists for the exact field name. There is no default resolution for
                        ' them. Without one, the _STRING variable carries the unrounded text
                        ' unchanged.
                        If stringValue <> "" Then


                            ' The lookup runs before any Value is built. When no resolution is
                            ' found, no Value object is created for these readings at all.
                            If PropertyResolutionExists(PropertyNameSB.ToString, checkvarError) Then

                                If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                    ' All eight readings round with the form's rule. No Current.*
                                    ' name is in this group.
                                    objValue = New ValtaRa.Value(CDbl(oItem.Value), Me._bRoundAwayFromZero)
                                Else
                                    objValue = New ValtaRa.Value(stringValue, Me._bRoundAwayFromZero)
                                End If

                                ' The looked-up resolution is the only source here.
                                ' CLB_ERRORRESOLUTIONCODE and the fixed fallbacks used by the
                                ' error groups are never consulted for these readings.
                                objValue.Resolution = checkvarError
                                LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                            Else
                                ' Without a stored resolution, the _STRING text is the same text
                                ' the Numeric variable received.
                                LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If


                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SCAREPACCURACYLIMIT" Then
                        ' The Calibration.* accuracy limit has no record lookup. Unlike the groups
                        ' above, PropertyResolutionExists is never called for it.
                        If stringValue <> "" Then
                            If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                ' This field rounds with the form's rule. The Current.* variant
                                ' further down uses the shared setting instead.
                                objValue = New ValtaRa.Value(CDbl(oItem.Value), Me._bRoundAwayFromZero)
                            Else
                                objValue = New ValtaRa.Value(stringValue, Me._bRoundAwayFromZero)
                            End If
                            ' A resolution of 0 is taken as unset here, and 2 is used instead.
                            ' This field ignores CLB_ERRORRESOLUTIONCODE entirely.
                            If CLB_SCAREPACCURACYLIMITRESOL <> 0 Then
                                ' A negative constant passes the <> 0 test and is used as the
                                ' resolution as it is. Only an exact 0 falls back to 2.
                                objValue.Resolution = CLB_SCAREPACCURACYLIMITRESOL
                            Else
                                objValue.Resolution = 2
                            End If
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SCAREPACCURACYLIMIT" Then
                        ' The Current.* variant of the accuracy limit uses the shared Value
                        ' rounding setting and its own CUR_ resolution constant. It has the same
                        ' fallback of 2 as the Calibration.* variant.
                        If stringValue <> "" Then
                            ' Like its Calibration.* twin, this field never calls
                            ' PropertyResolutionExists. Its resolution comes only from
                            ' CUR_SCAREPACCURACYLIMITRESOL or the fallback.
                            If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString().Length > 0 Then
                                objValue = New ValtaRa.Value(CDbl(oItem.Value), ValtaRa.Value.UseAwayFromZeroRounding)
                            Else
                                objValue = New ValtaRa.Value(stringValue, ValtaRa.Value.UseAwayFromZeroRounding)
                            End If
                            ' Here too only an exact 0 triggers the fallback. A negative constant
                            ' is used as it is.
                            If CUR_SCAREPACCURACYLIMITRESOL <> 0 Then
                                objValue.Resolution = CUR_SCAREPACCURACYLIMITRESOL
                            Else
                                objValue.Resolution = 2
                            End If
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", objValue.ToString(), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    Else

                        ' Any other numeric field gets a _STRING variable only when
                        ' IsStringVariableNeeded returns True for its name. The text is then added
                        ' unrounded and unscaled apart from the ADJUST factor above.
                        If IsStringVariableNeeded(PropertyNameSB.ToString) = True Then
                            ' Nothing is added when IsStringVariableNeeded returns False. A layout
                            ' that references such a field's _STRING name will then not find it
                            ' defined by this method.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    End If

                ' A Boolean's ToString gives True or False and a Byte gives its digits. That text
                ' is what List & Label receives for the Boolean variable. Outside design mode, a
                ' record with no value passes Nothing.
                Case "System.Boolean", "System.Byte"
                    ' Boolean and Byte fields are defined from their text form. In design mode an
                    ' empty one becomes "1".
                    LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Boolean)

                ' The date variable is always defined under the plain name, either filled or
                ' empty. Only the six timestamps named below also get a _STRING companion.
                Case "System.DateTime"
                    ' A date is defined only when the raw value has text. It is passed to List &
                    ' Label as an OLE date number produced by DateToJulian, not as formatted text.
                    If Not oItem.Value Is Nothing AndAlso oItem.Value.ToString <> "" Then
                        ' CDate unboxes a stored DateTime directly. A stored string is parsed with
                        ' the current culture and raises an exception if it is not a date.
                        dateValue = CDate(oItem.Value)
                        ' Worked example: noon on 2 January 1900 is 3 days and 12 hours after 30
                        ' December 1899. DateToJulian returns 3.5, and the variable receives 3.5
                        ' as text. An earlier date gives a negative number. The text uses the
                        ' current culture's decimal separator.
                        LL.Variables.Add(PropertyNameSB.ToString, DateToJulian(dateValue).ToString(), combit.ListLabel20.LlFieldType.Date_OLE)

                        ' REPEATTIME and EVENTTIME are the only fields that pass CLB_SHOWDATEONLY.
                        ' Every other timestamp passes False and always includes the time. Each
                        ' field has its own UTC flag, so the offset is decided per timestamp.
                        If PropertyNameSB.ToString = "Calibration.Results.REPEATTIME" _
                                Or PropertyNameSB.ToString = "Calibration.Results.EVENTTIME" Then
                            ' REPEATTIME and EVENTTIME share the CLB_UTCTIME flag as well as
                            ' CLB_SHOWDATEONLY, so they are always formatted alike.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dateValue, CLB_UTCTIME, _showUTCOffset, CLB_SHOWDATEONLY), combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Calibration.Results.SIGNTIME" Then
                            ' The signing time has its own UTC flag, CLB_SIGNUTCTIME, and always
                            ' includes the time part.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dateValue, CLB_SIGNUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Calibration.Results.SAVETIME" Then
                            ' The save time uses CLB_SAVEUTCTIME. _showUTCOffset is the one
                            ' setting that every timestamp shares.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dateValue, CLB_SAVEUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Calibration.Results.LOCKEDTIME" Then
                            ' The locked time uses CLB_LOCKEDUTCTIME, with the time part always
                            ' shown.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dateValue, CLB_LOCKEDUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Current.Position.STATUSTIME" Then
                            ' The two STATUSTIME fields live in different tables, Current.Position
                            ' and Current.Device. Each has its own UTC flag, so a position
                            ' timestamp and a device timestamp can be shown differently.
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dateValue, CUR_POS_STATUSUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Current.Device.STATUSTIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(dateValue, CUR_DEV_STATUSUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        End If

                    Else
                        ' An empty date is defined with type Date rather than Date_OLE, and each
                        ' named timestamp gets an empty _STRING. Layouts that reference these
                        ' names then still find them defined when the record holds no date.
                        LL.Variables.Add(PropertyNameSB.ToString, "", combit.ListLabel20.LlFieldType.Date)
                        ' Only the same six timestamps get an empty companion. This list mirrors
                        ' the filled branch above and has to be kept in step with it.
                        If PropertyNameSB.ToString = "Calibration.Results.REPEATTIME" _
                                Or PropertyNameSB.ToString = "Calibration.Results.EVENTTIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Calibration.Results.SIGNTIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Calibration.Results.SAVETIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Calibration.Results.LOCKEDTIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Current.Position.STATUSTIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf PropertyNameSB.ToString = "Current.Device.STATUSTIME" Then
                            LL.Variables.Add(PropertyNameSB.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        End If

                    End If

                ' Case Else covers String and every type the second Select Case does not name.
                ' Each branch below tests the full name for exact equality. A name spelled
                ' differently in the data falls through to the plain text definition at the end.
                Case Else

                    ' Cal en Current
                    If PropertyNameSB.ToString = "Calibration.Procedure.ERRORTYPE" Then
                        ' The error type text depends on the CLB_ERRORTYPECODE form field, not on
                        ' this record's own value. stringValue is printed only when no code is
                        ' set, or passed as the lookup's second argument.
                        If CLB_ERRORTYPECODE <> Nothing Then
                            ' CInt converts the code text before it is compared with the enum. The
                            ' code must therefore be numeric text whenever it is set.
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                'X --- Y
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    ' For an absolute error the label shows a unit instead of a
                                    ' formula name. It uses the calibration input unit when the
                                    ' reference side is INPUT or PROJECTEDINPUT.
                                    LL.Variables.Add(PropertyNameSB.ToString, CalInputUnit, combit.ListLabel20.LlFieldType.Text)
                                Else
                                    ' Any other reference side value takes the calibration output
                                    ' unit.
                                    LL.Variables.Add(PropertyNameSB.ToString, CalOutputUnit, combit.ListLabel20.LlFieldType.Text)
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' The language key is the prefix with the code appended as text.
                                ' Example: code "3" gives the key "CBO-FORMULA3". stringValue is
                                ' passed as the second argument, in the same way the other lookups
                                ' pass their English text.
                                LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                            Else
                                ' An Undefined code prints the stored text, the same as when no
                                ' code is set at all.
                                LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.ERRORTYPE" Then
                        ' The Current.* error type reads the CUR_ code and the Current reference
                        ' side and units. These are independent of the Calibration.* values used
                        ' above.
                        If CUR_ERRORTYPECODE <> Nothing Then
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                'X --- Y
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    ' The unit is chosen the same way as in the calibration
                                    ' branch, this time from CurrentReferenceSideOut.
                                    LL.Variables.Add(PropertyNameSB.ToString, CurrentInputUnit, combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Variables.Add(PropertyNameSB.ToString, CurrentOutputUnit, combit.ListLabel20.LlFieldType.Text)
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_DIOMETHOD" Then
                        ' Every coded setting below follows the same rule. When the matching code
                        ' field is set, the localized text for prefix plus code is printed. When
                        ' the code is empty or the default value, the stored text is printed as it
                        ' is.
                        If IN_DIOMCODE <> Nothing Then
                            ' Current.Function fields read the unprefixed code fields such as
                            ' IN_DIOMCODE. The Calibration.Function branches further down read the
                            ' CLB_ versions. Example: a code of 2 gives the key CBO-DIOMETHOD2.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & IN_DIOMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_DIOMETHOD" Then
                        If OUT_DIOMCODE <> Nothing Then
                            ' The output side uses OUT_DIOMCODE with the same CBO-DIOMETHOD
                            ' prefix, so input and output share one set of language keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & OUT_DIOMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_CATEGORY" Then
                        If IN_CATEGORYCODE <> Nothing Then
                            ' Category text for both input and output comes from CBO-CATEGORY
                            ' keys. Only the code field differs.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & IN_CATEGORYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_CATEGORY" Then
                        If OUT_CATEGORYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & OUT_CATEGORYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_QUANTITY" Then
                        If IN_QUANTITYCODE <> Nothing Then
                            ' Quantity uses the CBO-QUANTITY prefix, with the IN_ and OUT_ codes
                            ' read separately.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & IN_QUANTITYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_QUANTITY" Then
                        If OUT_QUANTITYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & OUT_QUANTITYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_PRESSURETYPE" Then
                        If IN_PTYPECODE <> Nothing Then
                            ' In the Current.Function table this field is named IN_PRESSURETYPE.
                            ' The Calibration.Function branch below matches IN_PRESSTYPE. Both
                            ' read keys with the CBO-PRESSTYPE prefix.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & IN_PTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_PRESSURETYPE" Then
                        If OUT_PTYPECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & OUT_PTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_WIRECOUNT" Then
                        If IN_WIRECOUNTCODE <> Nothing Then
                            ' Wire count text uses the CBO-WIRECOUNT prefix. Input and output each
                            ' read their own code.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_WIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_WIRECOUNT" Then
                        If OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_WIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_RJMODE" Then
                        If IN_RJMODECODE <> Nothing Then
                            ' RJMODE text uses the CBO-RJMODE prefix, keyed by IN_RJMODECODE here
                            ' and by OUT_RJMODECODE for the output.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-RJMODE" & IN_RJMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_RJMODE" Then
                        If OUT_RJMODECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-RJMODE" & OUT_RJMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_WAVEFORM" Then
                        If IN_WAVEFORMCODE <> Nothing Then
                            ' Waveform text uses CBO-WAVEFORM keys for input and output alike.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & IN_WAVEFORMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_WAVEFORM" Then
                        If OUT_WAVEFORMCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & OUT_WAVEFORMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_EXTWIRECOUNT" Then
                        If IN_EXTWIRECOUNTCODE <> Nothing Then
                            ' The extended wire count reuses the CBO-WIRECOUNT prefix, so a given
                            ' code gives the same text as for the plain wire count. Only the code
                            ' field, IN_EXTWIRECOUNTCODE, differs.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_EXTWIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_EXTWIRECOUNT" Then
                        If OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_EXTWIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_CONTACTTYPE" Then
                        If IN_CONTACTTYPECODE <> Nothing Then
                            ' Contact type text uses CBO-CONTACTTYPE keys for both sides.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & IN_CONTACTTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_CONTACTTYPE" Then
                        If OUT_CONTACTTYPECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & OUT_CONTACTTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_DIOMETHOD" Then
                        If CLB_IN_DIOMCODE <> Nothing Then
                            ' From here on, the Calibration.Function fields repeat the
                            ' Current.Function set. They read the CLB_ codes rather than the
                            ' unprefixed ones.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_IN_DIOMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_DIOMETHOD" Then
                        If CLB_OUT_DIOMCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_OUT_DIOMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_CATEGORY" Then
                        If CLB_IN_CATEGORYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & CLB_IN_CATEGORYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_CATEGORY" Then
                        If CLB_OUT_CATEGORYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & CLB_OUT_CATEGORYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_QUANTITY" Then
                        If CLB_IN_QUANTITYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & CLB_IN_QUANTITYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_QUANTITY" Then
                        If CLB_OUT_QUANTITYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & CLB_OUT_QUANTITYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_PRESSTYPE" Then
                        If CLB_IN_PTYPECODE <> Nothing Then
                            ' The Calibration.Function name is IN_PRESSTYPE, not IN_PRESSURETYPE
                            ' as in the Current.Function table. The equality test needs this exact
                            ' spelling.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_IN_PTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_PRESSTYPE" Then
                        If CLB_OUT_PTYPECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_OUT_PTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_WIRECOUNT" Then
                        If CLB_IN_WIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_WIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_WIRECOUNT" Then
                        If CLB_OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_WIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_RJMODE" Then
                        If CLB_IN_RJMODECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-RJMODE" & CLB_IN_RJMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_RJMODE" Then
                        If CLB_OUT_RJMODECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-RJMODE" & CLB_OUT_RJMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_WAVEFORM" Then
                        If CLB_IN_WAVEFORMCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_IN_WAVEFORMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_WAVEFORM" Then
                        If CLB_OUT_WAVEFORMCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_OUT_WAVEFORMCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_EXTWIRECOUNT" Then
                        If CLB_IN_EXTWIRECOUNTCODE <> Nothing Then
                            ' As on the Current side, the extended wire count shares the
                            ' CBO-WIRECOUNT keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_EXTWIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_EXTWIRECOUNT" Then
                        If CLB_OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_EXTWIRECOUNTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_CONTACTTYPE" Then
                        If CLB_IN_CONTACTTYPECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_IN_CONTACTTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_CONTACTTYPE" Then
                        If CLB_OUT_CONTACTTYPECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_OUT_CONTACTTYPECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.INTERVALUNIT" Then
                        If CUR_INTERVALUNITCODE <> Nothing Then
                            ' Interval unit text comes from CBO-MEASUNIT keys. The delay, final
                            ' ramp delay, prescan point delay and travel time units below use the
                            ' same prefix, so all of them share one set of unit texts.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_INTERVALUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.INTERVALUNIT" Then
                        ' The calibration interval unit reads CLB_INTERVALUNITCODE with the same
                        ' CBO-MEASUNIT keys.
                        If CLB_INTERVALUNITCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_INTERVALUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.ACCEPTANCE" Then
                        If CUR_ACCEPTANCECODE <> Nothing Then
                            ' Acceptance text uses CBO-ACCEPTANCE keys, with the CUR_ and CLB_
                            ' codes serving the two tables.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-ACCEPTANCE" & CUR_ACCEPTANCECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.ACCEPTANCE" Then
                        If CLB_ACCEPTANCECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-ACCEPTANCE" & CLB_ACCEPTANCECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.LOOPSUPPLY" Then
                        If CUR_LOOPSUPPLYCODE <> Nothing Then
                            ' LOOPSUPPLY and INPUTLOOPSUPPLY both read CBO-LOOPSUPPLY keys, each
                            ' from its own code field.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_LOOPSUPPLYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.LOOPSUPPLY" Then
                        If CLB_LOOPSUPPLYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_LOOPSUPPLYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.INPUTLOOPSUPPLY" Then
                        If CUR_INPUTLOOPSUPPLYCODE <> Nothing Then
                            ' The input loop supply shares the CBO-LOOPSUPPLY keys with
                            ' LOOPSUPPLY. Only CUR_INPUTLOOPSUPPLYCODE tells the two apart.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_INPUTLOOPSUPPLYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.INPUTLOOPSUPPLY" Then
                        If CLB_INPUTLOOPSUPPLYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_INPUTLOOPSUPPLYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.REFERENCESIDE" Then
                        If CUR_REFERENCESIDECODE <> Nothing Then
                            ' Here REFERENCESIDE is translated from its code. The ERRORTYPE
                            ' branches above instead use the separate fields CalReferenceSideOut
                            ' and CurrentReferenceSideOut to choose a unit.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-REFERENCESIDE" & CUR_REFERENCESIDECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.REFERENCESIDE" Then
                        If CLB_REFERENCESIDECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-REFERENCESIDE" & CLB_REFERENCESIDECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.STARTDATE" Then
                        If CUR_STARTDATEMODECODE <> Nothing Then
                            ' In the Current.Procedure table this field is STARTDATE. The
                            ' Calibration.Procedure branch below matches STARTDATEMODE. Both use
                            ' CBO-STARTDATEMODE keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-STARTDATEMODE" & CUR_STARTDATEMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.STARTDATEMODE" Then
                        If CLB_STARTDATEMODECODE <> Nothing Then
                            ' The calibration field STARTDATEMODE reads CLB_STARTDATEMODECODE.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-STARTDATEMODE" & CLB_STARTDATEMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.INTERVALMODE" Then
                        If CUR_INTERVALMODECODE <> Nothing Then
                            ' Interval mode text uses CBO-INTERVALMODE keys in both tables.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-INTERVALMODE" & CUR_INTERVALMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.INTERVALMODE" Then
                        If CLB_INTERVALMODECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-INTERVALMODE" & CLB_INTERVALMODECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SWSETERRDIR" Then
                        If CUR_SWSETERRDIRCODE <> Nothing Then
                            ' The Current.Procedure field SWSETERRDIR pairs with
                            ' Calibration.Procedure.SWSETERRORDIRECTION below. The set and reset
                            ' directions of both tables all share the CBO-SWERRORDIRECTION keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWSETERRDIRCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SWSETERRORDIRECTION" Then
                        If CLB_SWSETERRDIRCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWSETERRDIRCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SWRESETSERRDIR" Then
                        If CUR_SWRESETERRDIRCODE <> Nothing Then
                            ' The Current.Procedure name is matched as SWRESETSERRDIR, exactly as
                            ' spelled. A field named any other way falls to the plain text branch.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWRESETERRDIRCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SWRESETERRORDIRECTION" Then
                        If CLB_SWRESETERRDIRCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWRESETERRDIRCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.DELAYUNIT" Then
                        If CUR_DELAYUNITCODE <> Nothing Then
                            ' The delay unit also uses CBO-MEASUNIT keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_DELAYUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.DELAYUNIT" Then
                        If CLB_DELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_DELAYUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        If CUR_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            ' SCALEECCENTRICITYUNCERTAINTY text uses CBO-ECCENTRICITYUNCERTAINTY
                            ' keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CUR_SCALEECCENTRICITYUNCERTAINTYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        If CLB_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CLB_SCALEECCENTRICITYUNCERTAINTYCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SCALEACCURACYCLASS" Then
                        If CUR_SCALEACCURACYCLASSCODE <> Nothing Then
                            ' The accuracy class uses CBO-ACCURACYCLASS keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CUR_SCALEACCURACYCLASSCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SCALEACCURACYCLASS" Then
                        If CLB_SCALEACCURACYCLASSCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CLB_SCALEACCURACYCLASSCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SCALEMASS" Then
                        If CUR_SCALEMASSCODE <> Nothing Then
                            ' SCALEMASS uses CBO-SCALEMASS keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-SCALEMASS" & CUR_SCALEMASSCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SCALEMASS" Then
                        If CLB_SCALEMASSCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-SCALEMASS" & CLB_SCALEMASSCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CUR_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            ' The final ramp delay unit also uses CBO-MEASUNIT keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWFINALRAMPDELAYUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CLB_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWFINALRAMPDELAYUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CUR_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            ' The prescan point delay unit also uses CBO-MEASUNIT keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWPRESCANPOINTDELAYUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CLB_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWPRESCANPOINTDELAYUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SWTRAVELTIMEUNIT" Then
                        If CUR_SWTRAVELTIMEUNITCODE <> Nothing Then
                            ' The travel time unit also uses CBO-MEASUNIT keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWTRAVELTIMEUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SWTRAVELTIMEUNIT" Then
                        If CLB_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWTRAVELTIMEUNITCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            ' This field uses CBO-UNCERTAINTYATNOLOADPOINT keys.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Function.IN_TEMPERATURESCALE" Then
                        If CUR_IN_TEMPERATURESCALECODE <> Nothing Then
                            ' The temperature scale uses CBO-TEMPERATURESCALE keys. The input and
                            ' output of each table read their own code.
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_IN_TEMPERATURESCALECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.IN_TEMPERATURESCALE" Then
                        If CLB_IN_TEMPERATURESCALECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_IN_TEMPERATURESCALECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Function.OUT_TEMPERATURESCALE" Then
                        If CUR_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_OUT_TEMPERATURESCALECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Calibration.Function.OUT_TEMPERATURESCALE" Then
                        If CLB_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_OUT_TEMPERATURESCALECODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Function.REPEATABILITYFORMULA" Then
                        ' The repeatability formula shares the CBO-FORMULA prefix with the error
                        ' type, so the same code gives the same formula text in both.
                        If CUR_REPEATABILITYFORMULACODE <> Nothing Then
                            ' A repeatability formula code of 0 is converted with CInt and skips
                            ' the lookup. The stored text is printed instead, as for the error
                            ' type.
                            If CInt(CUR_REPEATABILITYFORMULACODE) <> 0 Then
                                LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CUR_REPEATABILITYFORMULACODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Function.REPEATABILITYFORMULA" Then
                        If CLB_REPEATABILITYFORMULACODE <> Nothing Then
                            ' The calibration side follows the same rule with
                            ' CLB_REPEATABILITYFORMULACODE.
                            If CInt(CLB_REPEATABILITYFORMULACODE) <> 0 Then
                                LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CLB_REPEATABILITYFORMULACODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Current.Function.TRANSFUNC" Then
                        ' The Current.Function field is TRANSFUNC, with its code in
                        ' CUR_TRANSFUNCCODE. The Calibration.Function branch below is
                        ' TRANSFUNCTION, with CLB_TRANSFUNCTIONCODE.
                        If CUR_TRANSFUNCCODE <> Nothing Then
                            ' The transfer function code is compared as text, so only the exact
                            ' string "0" prints the stored text. Any other spelling goes to the
                            ' language lookup.
                            If CUR_TRANSFUNCCODE <> "0" Then
                                ' No CInt is applied, unlike for the repeatability formula. A code
                                ' such as 00 is therefore not treated as zero and is looked up as
                                ' CBO-TRANSFERFUNCTION00.
                                LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CUR_TRANSFUNCCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf PropertyNameSB.ToString = "Calibration.Function.TRANSFUNCTION" Then
                        If CLB_TRANSFUNCTIONCODE <> Nothing Then
                            ' The calibration code is compared with the text 0 in the same way.
                            If CLB_TRANSFUNCTIONCODE <> "0" Then
                                LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CLB_TRANSFUNCTIONCODE, stringValue), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf PropertyNameSB.ToString = "Calibration.Procedure.REJECTIFERROR" Then
                        '                   [ID  ] = Calibration.Procedure.REJECTIFERROR
                        '                   [IDS ] = De ingestelde foutlimiet
                        Dim strUnit As String = ""
                        ' The unit for the error limit follows the same rules as ERRORTYPE above.
                        ' For code -200 it is the input or output unit chosen by reference side.
                        ' For any other non-zero code it is the localized formula text. It stays
                        ' empty for code 0 or when no code is set.
                        If CLB_ERRORTYPECODE <> Nothing Then
                            ' CInt converts the code for both comparisons. The limit text itself
                            ' never uses the record's value unless both limits are 0.
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    strUnit = CalInputUnit
                                Else
                                    strUnit = CalOutputUnit
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' The lookup here passes an empty second argument, not stringValue
                                ' as the ERRORTYPE branch does.
                                strUnit = LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "")
                            End If
                        End If
                        ' A limit of zero is left out of the text. With a constant of 0.1, a
                        ' relative limit of 0.5 and unit "mA", the result is "0.1 mA + 0.5 % of
                        ' reading", using the default percentage text. When both limits are 0,
                        ' stringValue keeps the record's own text.
                        If CLB_ConstantErrorLimit <> 0 AndAlso CLB_RelativeErrorLimit <> 0 Then
                            ' Both numbers are written with ToString in the current culture, so
                            ' the decimal separator on the label follows the machine's regional
                            ' settings.
                            stringValue = CLB_ConstantErrorLimit.ToString & " " & strUnit & " + " & CLB_RelativeErrorLimit.ToString & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf CLB_ConstantErrorLimit <> 0 Then
                            ' Worked example: a constant limit of 0.1 with no error type code
                            ' leaves strUnit empty. The result is 0.1 followed by a single
                            ' trailing space.
                            stringValue = CLB_ConstantErrorLimit.ToString & " " & strUnit
                        ElseIf CLB_RelativeErrorLimit <> 0 Then
                            ' With only a relative limit, 0.5 gives 0.5 % of reading with the
                            ' default text. No unit is included.
                            stringValue = CLB_RelativeErrorLimit.ToString & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        ' The limit is always defined as Text, whichever of the four cases
                        ' applied.
                        LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                    ElseIf PropertyNameSB.ToString = "Current.Procedure.REJECTIFERROR" Then
                        '                   [ID  ] = Current.Procedure.REJECTIFERROR
                        '                   [IDS ] = Standaard Foutlimiet
                        Dim strUnit As String = ""
                        ' The Current.* limit text is built the same way from the CUR_ codes and
                        ' the unprefixed ConstantErrorLimit and RelativeErrorLimit values.
                        If CUR_ERRORTYPECODE <> Nothing Then
                            ' CUR_ERRORTYPECODE, together with the Current reference side and
                            ' units, supplies the unit. It is independent of the CLB_ code used
                            ' for the calibration limit.
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    strUnit = CurrentInputUnit
                                Else
                                    strUnit = CurrentOutputUnit
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' As in the calibration branch, the formula lookup passes an empty
                                ' second argument.
                                strUnit = LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, "")
                            End If
                        End If
                        ' If both unprefixed limits are 0, the stored text or design-mode sample
                        ' is printed instead of a built description.
                        If ConstantErrorLimit <> 0 AndAlso RelativeErrorLimit <> 0 Then
                            ' The unprefixed ConstantErrorLimit and RelativeErrorLimit fields are
                            ' read here, not the CLB_ fields used for the calibration limit.
                            stringValue = ConstantErrorLimit.ToString & " " & strUnit & " + " & RelativeErrorLimit.ToString & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf ConstantErrorLimit <> 0 Then
                            stringValue = ConstantErrorLimit.ToString & " " & strUnit
                        ElseIf RelativeErrorLimit <> 0 Then
                            stringValue = RelativeErrorLimit.ToString & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)

                    ElseIf PropertyNameSB.ToString = "Calibration.Results.ADDITIONALERRORSTATUS" Then
                        ' The status text is chosen from CLB_ADDITIONALERRORSTATUSCODE, not from
                        ' the record's own value.
                        If CLB_ADDITIONALERRORSTATUSCODE <> Nothing Then
                            ' Only the ADJUST and DONOTADJUST status codes produce text. Any other
                            ' set code defines the variable as empty text. When no code is set at
                            ' all, the stored text is printed.
                            Select Case CInt(CLB_ADDITIONALERRORSTATUSCODE)
                                ' The two statuses that print text read the adjust_text and
                                ' do_not_adjust_text entries. Each is passed its English text as
                                ' the second argument.
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedAdjust
                                    LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("adjust_text", "ADJUST"), combit.ListLabel20.LlFieldType.Text)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedDoNotAdjust
                                    LL.Variables.Add(PropertyNameSB.ToString, LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST"), combit.ListLabel20.LlFieldType.Text)
                                Case Else
                                    LL.Variables.Add(PropertyNameSB.ToString, "", combit.ListLabel20.LlFieldType.Text)
                            End Select
                        Else
                            LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                        End If
                    Else
                        ' Any field not named above is defined as plain text with the stored value
                        ' or the design-mode sample.
                        LL.Variables.Add(PropertyNameSB.ToString, stringValue, combit.ListLabel20.LlFieldType.Text)
                    End If

            End Select

        Next

        '******************** Define titles variables *********************
        DefineTitleVariables(recordArray)

    End Sub

#End Region

End Class
