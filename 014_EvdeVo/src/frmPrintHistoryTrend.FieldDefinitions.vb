Imports combit.ListLabel20

Imports ValtaRa
Imports ValleRo
Imports TalbedexLang
Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region "Methods"

    ''' <summary>
    ''' Registers one row of report fields for List &amp; Label. Outside design mode each call also
    ''' prints that row once its last record is added. In design mode empty values get samples so
    ''' the designer can preview the layout. tempText is the label text put back when design mode
    ''' ends.
    ''' </summary>
    Private Sub DefineFields(ByVal e As DefineElementsEventArgs, ByVal tempText As String)

        ' Define the variables available to Label & List

        Dim x As String = Nothing
        ' y holds the converted record date for the DateTime branch only. It is declared once for
        ' the whole method and read only right after it is assigned, so a date from an earlier
        ' record is never used for a later field.
        Dim y As Date
        ' Integer.MinValue is only a starting value. resol is read solely in branches where
        ' PropertyResolutionExists has returned True.
        Dim resol As Integer = Integer.MinValue

        ' In print mode each call is one row, so progress is the rows done so far over the list
        ' items. In design mode the form's own bar is stepped once per record instead.
        If Not e.IsDesignMode Then
            ' _iProgress is a form member, not a local, so it keeps counting across DefineFields
            ' calls. This method only increments it and never resets it.
            _iProgress = _iProgress + 1
            ' VB's / is floating-point division, so progress is not truncated. For example, 3 of 8
            ' items gives 37.5, which CInt rounds to 38 (round-half-to-even). Items.Count must be
            ' non-zero. A zero count makes the quotient infinite or NaN, and CInt then throws.
            e.ProgressPercent = CInt(_iProgress / MyBase.BxObjectListView1.Items.Count * 100)
        Else
            ' The bar is sized to recordArray.Length so the PerformStep for each record fills it
            ' exactly.
            SetProgressBar(Me.recordArray.Length)
            ' The label is overwritten while the designer's fields are defined. The caller passes
            ' the text it had before as tempText, and that text is put back after the loop, in
            ' design mode only.
            LblLayoutDesc.Text = "Defining Fields"
            ' Refresh repaints the label at once, since the loop below runs on the UI thread
            ' without letting queued paint messages through.
            LblLayoutDesc.Refresh()
        End If

        ' Runs before any field is registered, ahead of the language and title fields.
        defineProperties()

        ' progressCounter counts the records seen in print mode and is compared with
        ' recordArray.Length to find the last record of the row. In design mode it is never
        ' incremented, so nothing is printed from this method.
        Dim progressCounter As Integer = 0

        ' Always call the language import
        LL_DefineLanguageFields(Me, e)

        ' define general report fields
        DefineTitleFields(recordArray)

        ' rcd is declared outside the loop and is reassigned by For Each on each pass. Each array
        ' element is read as a ValleRo.BxData.RecordObj.
        Dim rcd As ValleRo.BxData.RecordObj
        ' recordArray is read as it stands when this method runs, in its stored order.
        ' LL_DefineFields calls GetHistoryTrendVariables for one repeat just before each call to
        ' this method, so each call works with whatever that call left in place.
        For Each rcd In recordArray

            ' Create an unique field name
            Dim strFieldName As New Text.StringBuilder()

            ' PerformStep runs in both modes. Only design mode sizes the bar in this method.
            ProgressBar1.PerformStep()

            ' In Designmode we have to give some sample values to the fields

            ' Compose a field name
            strFieldName.Append(rcd.Table)
            strFieldName.Append(".")
            ' Field names are Table.Field, e.g. table "Calibration.Results" and field "SIGNTIME"
            ' give "Calibration.Results.SIGNTIME", the form the name comparisons below test
            ' against.
            strFieldName.Append(rcd.Field)

            ' Set standard Value
            If Not rcd.Value Is Nothing Then x = rcd.Value.ToString Else x = Nothing

            ' val has no initializer, so VB keeps its value from the previous pass of the loop.
            ' Every branch that reads val first assigns a new Value to it, so a value left over
            ' from an earlier record is never formatted.
            Dim val As Value
            ' Design-mode samples apply only when x is still empty. A value from the record is
            ' kept instead.
            If e.IsDesignMode Then
                ' Types not listed here (for example System.Single or System.Int64) fall to Case
                ' Else in both Select blocks and are registered as text.
                Select Case rcd.FieldType.ToString
                    ' In design mode an empty numeric field gets "123", which the numeric branches
                    ' later parse with CType(x, Double). For example, MAXERROR with no record
                    ' value and an unset resolution code gets FormatByResolution(123, 3) as its
                    ' base field and the raw "123" as _STRING.
                    Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                        ' x = "" is also True when x is Nothing, so a missing record value and an
                        ' empty string both receive the sample.
                        If x = "" Then x = "123"
                    ' Boolean and Byte fields share the sample "1", which the second Select
                    ' registers with LlFieldType.Boolean.
                    Case "System.Boolean", "System.Byte"
                        If x = "" Then x = "1"
                    Case "System.DateTime"
                        ' CStr formats this date with the current culture. The DateTime branch of
                        ' the second Select reads rcd.Value rather than x, so the content of the
                        ' date field is decided there.
                        If x = "" Then x = CStr(New Date(1900, 1, 1))
                    Case Else
                        ' "-VALUE-" is what the text branches pass on in design mode, both as a
                        ' plain field value and as the second argument of GetuniversalText for
                        ' coded settings.
                        If x = "" Then x = "-VALUE-"
                End Select
            End If

            ' The second Select tests the same type string as the first, so a field's design
            ' sample and its LlFieldType always come from the same type group.
            Select Case rcd.FieldType.ToString
                ' Inside the numeric group the match is on rcd.Field alone, not on the full
                ' Table.Field name. A listed field name therefore gets the same treatment
                ' whichever table it comes from.
                Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"

                    ' Inside this group, most error values register a pair of fields: the base
                    ' name formatted by resolution, and "_STRING" with the Value text. The
                    ' ICALIBTEMP group registers the raw base field and a formatted companion, the
                    ' reject limits only the base field, and Case Else adds the companion only on
                    ' request.
                    Select Case rcd.Field
                        ' MAXERROR is the only error value whose base field and _STRING are both
                        ' formatted with the one resolution chosen from property, code or default.
                        Case "MAXERROR"
                            ' The same gate opens every error-value group. When CLB_ERRORTYPECODE
                            ' is non-empty and its numeric value differs from
                            ' CorrectErrorTypeCode, the field and its _STRING companion are both
                            ' registered empty. An empty code skips the gate. A code that is not
                            ' numeric makes CType throw.
                            If CLB_ERRORTYPECODE <> "" AndAlso CType(CLB_ERRORTYPECODE, Double) <> CorrectErrorTypeCode Then
                                ' Both names are registered even when blanked, so each repeat
                                ' offers the same field names to the layout whatever its error
                                ' type is.
                                LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                            Else
                                ' OrElse short-circuits, so when x is Nothing the first comparison
                                ' (which treats Nothing as "") already succeeds and x.Length is
                                ' never evaluated.
                                If x = "" OrElse x.Length = 0 Then
                                    ' In design mode a numeric x holds at least the sample "123"
                                    ' at this point. This empty pair is therefore reached only
                                    ' while printing a record that has no value.
                                    LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                    LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                                Else
                                    ' This test tells a real record value from the design sample.
                                    ' A record value is converted from rcd.Value. An empty one
                                    ' takes the Else branch, which formats the text in x instead.
                                    If Not rcd.Value Is Nothing AndAlso rcd.Value.ToString.Length > 0 Then
                                        ' The same _bRoundAwayFromZero flag goes to both Value and
                                        ' FormatByResolution so the base field and _STRING round
                                        ' the same way. CType throws if Value cannot be converted
                                        ' to Double.
                                        val = New Value(CType(rcd.Value, Double), _bRoundAwayFromZero)
                                        ' Resolution precedence for MAXERROR is: per-field
                                        ' property, then CLB_ERRORRESOLUTIONCODE, then 3. The base
                                        ' field below is formatted with val.Resolution, so the
                                        ' base field and _STRING always use the same resolution.
                                        If PropertyResolutionExists(strFieldName.ToString, resol) Then
                                            ' resol was filled through the ByRef argument of
                                            ' PropertyResolutionExists. It is used only after that
                                            ' call returned True.
                                            val.Resolution = resol
                                        Else
                                            ' For a String, <> Nothing is also False when the
                                            ' string is empty, so an empty code counts as unset
                                            ' here and in every later <> Nothing check. CInt of a
                                            ' non-numeric code throws.
                                            If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                                ' The code is held as text and converted here. For
                                                ' example, a code of "2" sets resolution 2.
                                                val.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                            Else
                                                ' 3 is the MAXERROR default when neither a per-field
                                                ' property nor a resolution code exists.
                                                val.Resolution = 3
                                            End If
                                        End If
                                        ' The base field is built from rcd.Value directly rather
                                        ' than from val, but it uses val.Resolution and the same
                                        ' rounding flag. The two fields of the pair differ only in
                                        ' which formatting call produced their text.
                                        LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(rcd.Value, Double), val.Resolution, _bRoundAwayFromZero), LlFieldType.Text)
                                        ' _STRING holds val.ToString, the text of the Value object
                                        ' after its Resolution was set above.
                                        LL.Fields.Add(strFieldName.ToString & "_STRING", val.ToString, LlFieldType.Text)
                                    Else
                                        ' On the sample path the per-field property is not
                                        ' consulted. Only the resolution code or the default 3
                                        ' decides the base resolution.
                                        If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                            ' CType(x, Double) parses the text in x with the
                                            ' current culture, so the design sample "123" becomes
                                            ' 123 before it is formatted.
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(x, Double), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                        Else
                                            ' With no code, the sample is formatted at 3, the same
                                            ' default the record-value path uses.
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(x, Double), 3, _bRoundAwayFromZero), LlFieldType.Text)
                                        End If
                                        ' _STRING on the sample path gets x unformatted, so the
                                        ' designer shows "123" next to the formatted base field.
                                        LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                                    End If
                                End If
                            End If

                        ' These four fields share MAXERROR's gate and its empty handling, but
                        ' their base field uses a fixed resolution of 3.
                        Case "MAXIMUMHYSTERESIS", "MAXIMUMNONLINEARITY", "AVERAGEZEROERROR", "AVERAGESPANERROR"
                            ' This gate is one of four identical copies, one per error-value
                            ' group. A change to the error-type rule has to be made in each copy.
                            If CLB_ERRORTYPECODE <> "" AndAlso CType(CLB_ERRORTYPECODE, Double) <> CorrectErrorTypeCode Then
                                LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                            Else
                                If x = "" OrElse x.Length = 0 Then
                                    LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                    LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                                Else
                                    ' On this path the base field is added before val is built. If
                                    ' CType cannot convert rcd.Value, it throws while the argument
                                    ' of the first Add is being evaluated, so neither field of the
                                    ' pair is registered.
                                    If Not rcd.Value Is Nothing AndAlso rcd.Value.ToString.Length > 0 Then
                                        ' Unlike MAXERROR, the base field here is always formatted
                                        ' at resolution 3. Only _STRING follows the property or
                                        ' code precedence. With a property resolution of 5, the
                                        ' base field uses 3 and _STRING uses 5.
                                        LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(rcd.Value, Double), 3, _bRoundAwayFromZero), LlFieldType.Text)
                                        ' val is built from the same Double and rounding flag as
                                        ' the base field. Only its resolution, set below, can
                                        ' differ.
                                        val = New Value(CType(rcd.Value, Double), _bRoundAwayFromZero)
                                        If PropertyResolutionExists(strFieldName.ToString, resol) Then
                                            val.Resolution = resol
                                        Else
                                            If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                                val.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                            Else
                                                ' With neither a property nor a code, _STRING also
                                                ' ends at 3, so both fields then use the same
                                                ' resolution.
                                                val.Resolution = 3
                                            End If
                                        End If
                                        LL.Fields.Add(strFieldName.ToString & "_STRING", val.ToString, LlFieldType.Text)
                                    Else
                                        ' On the sample path the design value 123 is formatted at
                                        ' resolution 3 for the base field, and _STRING gets the
                                        ' raw "123". Neither the property nor the code is read
                                        ' here.
                                        LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(x, Double), 3, _bRoundAwayFromZero), LlFieldType.Text)
                                        LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                                    End If
                                End If
                            End If

                        ' These seventeen names share the error-type gate. All but the two reject
                        ' limits get a base field at resolution 5 and a _STRING companion.
                        Case "SCAMINIMUMWEIGHTUNCERTAINTY", "SCAMINIMUMWEIGHTSTDDEVIATION", "SCAREPEATABILITYSTDDEVIATION", _
                             "SWMINIMUMDEADBAND", "SWMAXIMUMDEADBAND", "SWAVERAGEDEADBAND", "SWSTDDEVDEADBAND", _
                             "REJECTIFBASEERROR", "REJECTIFRELATIVEERROR", _
                             "SWMAXIMUMSETPOINT", "SWMINIMUMSETPOINT", "SWAVERAGESETPOINT", "SWSTDDEVSETPOINT", _
                             "SWMAXIMUMRESETPOINT", "SWMINIMUMRESETPOINT", "SWAVERAGERESETPOINT", _
                             "SWSTDDEVRESETPOINT"

                            ' This is the same gate as in the groups above. A non-matching error
                            ' type blanks both names, and the two reject limits are blanked the
                            ' same way.
                            If CLB_ERRORTYPECODE <> "" AndAlso CType(CLB_ERRORTYPECODE, Double) <> CorrectErrorTypeCode Then
                                LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                            Else
                                ' In design mode x already holds "123" here, so, as in the other
                                ' groups, this empty pair appears only while printing.
                                If x = "" OrElse x.Length = 0 Then
                                    LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                    LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                                Else
                                    ' The two reject limits are passed through as raw text and get
                                    ' no _STRING companion.
                                    If rcd.Field = "REJECTIFBASEERROR" Or rcd.Field = "REJECTIFRELATIVEERROR" Then
                                        ' The reject limits keep the text in x unchanged and are
                                        ' registered as Text, not Numeric. In design mode they
                                        ' show "123". When printing, they show the record value's
                                        ' ToString.
                                        LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                                    Else
                                        If Not rcd.Value Is Nothing AndAlso rcd.Value.ToString.Length > 0 Then
                                            ' In this group the base field is always formatted at
                                            ' resolution 5, whatever the property or code says.
                                            ' The default when neither exists is also 5, not 3.
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(rcd.Value, Double), 5, _bRoundAwayFromZero), LlFieldType.Text)
                                            ' val is built after the base field has been added, so
                                            ' its resolution affects only _STRING.
                                            val = New Value(CType(rcd.Value, Double), _bRoundAwayFromZero)
                                            ' SCAMINIMUMWEIGHTUNCERTAINTY takes its resolution
                                            ' only from CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL. A
                                            ' per-field property or the error resolution code has
                                            ' no effect on it.
                                            If rcd.Field = "SCAMINIMUMWEIGHTUNCERTAINTY" Then
                                                ' CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL is assigned
                                                ' as it stands, with no fallback to 5 and no check
                                                ' that it was set.
                                                val.Resolution = CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                                            Else
                                                If PropertyResolutionExists(strFieldName.ToString, resol) Then
                                                    ' For every other name in the group the per-field
                                                    ' property comes first, then the code, then 5.
                                                    val.Resolution = resol
                                                Else
                                                    If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                                        val.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                                    Else
                                                        ' 5 is the default for this group's _STRING,
                                                        ' matching the fixed resolution of its base field.
                                                        val.Resolution = 5
                                                    End If
                                                End If
                                            End If
                                            LL.Fields.Add(strFieldName.ToString & "_STRING", val.ToString, LlFieldType.Text)
                                        Else
                                            ' On the sample path the base field is 123 formatted
                                            ' at resolution 5 and _STRING is the raw "123".
                                            ' SCAMINIMUMWEIGHTUNCERTAINTY gets no special
                                            ' treatment on this path.
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(x, Double), 5, _bRoundAwayFromZero), LlFieldType.Text)
                                            LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                                        End If
                                    End If
                                End If
                            End If

                        ' These eight names share the gate. Their base resolution follows the
                        ' resolution code when one is set, unlike the fixed 3 and 5 of the groups
                        ' above.
                        Case "SWMAXNEGSETERR", "SWMAXNEGRESETERR", "SWMAXPOSRESETERR", "SWMAXPOSSETERR", "SWMAXSETERR", "SWMAXRESETERR", _
                             "SWAVGSETERROR", "SWAVGRESETERROR"
                            If CLB_ERRORTYPECODE <> "" AndAlso CType(CLB_ERRORTYPECODE, Double) <> CorrectErrorTypeCode Then
                                LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                            Else
                                If x = "" OrElse x.Length = 0 Then
                                    LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                                    LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                                Else
                                    If Not rcd.Value Is Nothing AndAlso rcd.Value.ToString.Length > 0 Then
                                        ' For the base field, the property resolution is consulted
                                        ' only when CLB_ERRORRESOLUTIONCODE is set. With the code
                                        ' unset, the base field uses 5 even if a property exists,
                                        ' while _STRING below still honours the property. The two
                                        ' can then differ.
                                        If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                            ' For example, code "2" with property 4 gives base
                                            ' resolution 4. Code "2" without a property gives 2.
                                            ' No code with property 4 gives base 5 but _STRING 4.
                                            If PropertyResolutionExists(strFieldName.ToString, resol) Then
                                                LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(rcd.Value, Double), resol, _bRoundAwayFromZero), LlFieldType.Text)
                                            Else
                                                ' A code with no per-field property sets the base
                                                ' resolution directly. CInt throws if the code is
                                                ' not numeric.
                                                LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(rcd.Value, Double), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                            End If
                                        Else
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(rcd.Value, Double), 5, _bRoundAwayFromZero), LlFieldType.Text)
                                        End If
                                        ' val repeats the resolution choice for _STRING, ending in
                                        ' the default 5 rather than the fixed 5 used for the base
                                        ' field.
                                        val = New Value(CType(rcd.Value, Double), _bRoundAwayFromZero)
                                        If PropertyResolutionExists(strFieldName.ToString, resol) Then
                                            val.Resolution = resol
                                        Else
                                            If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                                val.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                            Else
                                                val.Resolution = 5
                                            End If
                                        End If
                                        LL.Fields.Add(strFieldName.ToString & "_STRING", val.ToString, LlFieldType.Text)
                                    Else
                                        ' On the sample path the code, or 5 without one, decides
                                        ' the base resolution. The per-field property is not read.
                                        If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(x, Double), CInt(CLB_ERRORRESOLUTIONCODE), _bRoundAwayFromZero), LlFieldType.Text)
                                        Else
                                            LL.Fields.Add(strFieldName.ToString, Value.FormatByResolution(CType(x, Double), 5, _bRoundAwayFromZero), LlFieldType.Text)
                                        End If
                                        ' _STRING on the sample path is the raw text, "123" in
                                        ' design mode.
                                        LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                                    End If
                                End If
                            End If
                        ' This group registers the base field with x as it is, as Case Else does,
                        ' and a _STRING companion whose resolution comes only from a per-field
                        ' property. Without one, or with an empty x, x is passed through
                        ' unformatted.
                        Case "ICALIBTEMP", "OCALIBTEMP", "RJTEMP", "DEVTEMP", "ENVTEMP", "ENVHUMI", "ENVPRESSURE", "ENVTEMPAFTER"
                            ' The base field is Numeric and receives x as text. In design mode
                            ' that is "123", and when printing it is the record value's ToString.
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Numeric)
                            ' x <> "" is also False for Nothing, so a missing value and an empty
                            ' string both send the raw x to _STRING.
                            If x <> "" Then
                                If PropertyResolutionExists(strFieldName.ToString, resol) Then
                                    If Not rcd.Value Is Nothing AndAlso rcd.Value.ToString.Length > 0 Then
                                        ' With a record value, val is built from the Double. Only
                                        ' the no-value path builds it from the text in x.
                                        val = New Value(CType(rcd.Value, Double), _bRoundAwayFromZero)
                                    Else
                                        ' With no record value, the Value is built from the text
                                        ' in x (the design sample) rather than from a Double.
                                        val = New Value(x, _bRoundAwayFromZero)
                                    End If
                                    ' resol here is the value PropertyResolutionExists returned
                                    ' True for, so _STRING uses exactly the property's resolution.
                                    val.Resolution = resol
                                    ' These fields never use the resolution code or a default.
                                    ' Only a per-field property changes the _STRING text.
                                    LL.Fields.Add(strFieldName.ToString & "_STRING", val.ToString, LlFieldType.Text)
                                Else
                                    ' Without a property, _STRING carries the same text as the
                                    ' base field.
                                    LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                                End If
                            Else
                                ' An empty x gives two fields with the same empty content, one
                                ' Numeric and one Text.
                                LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                            End If

                        Case Else
                            ' Other numeric fields keep LlFieldType.Numeric. A _STRING text
                            ' companion is added only when IsStringVariableNeeded asks for it.
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Numeric)
                            ' IsStringVariableNeeded is asked with the full Table.Field name,
                            ' unlike the group matching above, which tests rcd.Field alone.
                            If IsStringVariableNeeded(strFieldName.ToString) Then
                                LL.Fields.Add(strFieldName.ToString & "_STRING", x, LlFieldType.Text)
                            End If
                    End Select

                ' Byte values are also registered as LlFieldType.Boolean, using the same text in x
                ' as Booleans.
                Case "System.Boolean", "System.Byte"
                    ' Booleans and bytes are passed as the text in x; in design mode this is the
                    ' sample "1".
                    LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Boolean)

                ' Date fields ignore x, including the design sample. An empty record value takes
                ' the empty branch even in design mode.
                Case "System.DateTime"
                    ' Only a non-empty value is converted. CType throws if the value is not a
                    ' date.
                    If Not rcd.Value Is Nothing AndAlso rcd.Value.ToString <> "" Then
                        ' y is set only here, from the record value, and is used by the Add calls
                        ' that follow.
                        y = CType(rcd.Value, DateTime)
                        ' The base field is LlFieldType.Date_OLE and receives the text of
                        ' DateToJulian(y), not x.
                        LL.Fields.Add(strFieldName.ToString, DateToJulian(y).ToString, LlFieldType.Date_OLE)
                        ' Each time field is shown with its own UTC flag. Only REPEATTIME and
                        ' EVENTTIME honour CLB_SHOWDATEONLY; the others always pass False. Date
                        ' fields not named here get no _STRING companion.
                        If strFieldName.ToString = "Calibration.Results.REPEATTIME" Or strFieldName.ToString = "Calibration.Results.EVENTTIME" Then
                            ' Or evaluates both comparisons, and either full name selects this
                            ' branch. The arguments passed are the date, the UTC flag CLB_UTCTIME,
                            ' _showUTCOffset and CLB_SHOWDATEONLY, in that order.
                            LL.Fields.Add(strFieldName.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(y, CLB_UTCTIME, _showUTCOffset, CLB_SHOWDATEONLY), LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Calibration.Results.SIGNTIME" Then
                            ' SIGNTIME uses CLB_SIGNUTCTIME as its UTC flag and is never shown as
                            ' a date only.
                            LL.Fields.Add(strFieldName.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(y, CLB_SIGNUTCTIME, _showUTCOffset, False), LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Calibration.Results.SAVETIME" Then
                            ' SAVETIME follows the same pattern with CLB_SAVEUTCTIME as its UTC
                            ' flag.
                            LL.Fields.Add(strFieldName.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(y, CLB_SAVEUTCTIME, _showUTCOffset, False), LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Calibration.Results.LOCKEDTIME" Then
                            ' LOCKEDTIME follows the same pattern with CLB_LOCKEDUTCTIME as its
                            ' UTC flag.
                            LL.Fields.Add(strFieldName.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(y, CLB_LOCKEDUTCTIME, _showUTCOffset, False), LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Current.Position.STATUSTIME" Then
                            ' The two STATUSTIME names are matched in the Current.Position and
                            ' Current.Device tables, each with its own CUR_ UTC flag.
                            LL.Fields.Add(strFieldName.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(y, CUR_POS_STATUSUTCTIME, _showUTCOffset, False), LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Current.Device.STATUSTIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", DateTimeHandler.ShowDateTimeWithUTCOffset(y, CUR_DEV_STATUSUTCTIME, _showUTCOffset, False), LlFieldType.Text)
                        End If
                    Else
                        ' An empty date still registers the base field and the same six _STRING
                        ' companions, so the set of field names does not depend on whether a date
                        ' was stored. The type here is Date, not Date_OLE.
                        LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Date)
                        ' This chain mirrors the one above, name by name. A date companion added
                        ' to one chain also has to be added to the other, or the field names will
                        ' depend on whether a date was stored.
                        If strFieldName.ToString = "Calibration.Results.REPEATTIME" Or strFieldName.ToString = "Calibration.Results.EVENTTIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Calibration.Results.SIGNTIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Calibration.Results.SAVETIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Calibration.Results.LOCKEDTIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Current.Position.STATUSTIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf strFieldName.ToString = "Current.Device.STATUSTIME" Then
                            LL.Fields.Add(strFieldName.ToString & "_STRING", "", LlFieldType.Text)
                        End If
                    End If

                ' Every other type, strings included, lands here. Fields are told apart by their
                ' full Table.Field name, and each name leads to exactly one Add call, on Fields or
                ' on Variables.
                Case Else
                    ' The names are tested in order, and the final Else catches every name not
                    ' listed, so a name added here needs its own ElseIf before that Else.
                    If strFieldName.ToString = "Calibration.Procedure.ERRORTYPE" Then
                        ' The error type label depends on its code. -200 takes the unit from the
                        ' reference side: 1 or 3 selects the input unit, any other side the output
                        ' unit. Any other non-zero code is translated through the "CBO-FORMULA"
                        ' key. 0 keeps the raw value.
                        If CLB_ERRORTYPECODE <> Nothing Then
                            ' CInt throws on code text that is not numeric. The code is then
                            ' compared with the enum values Absolute and Undefined.
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                ' INPUT and PROJECTEDINPUT both pick the input unit. Or evaluates
                                ' both comparisons before deciding.
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    LL.Fields.Add(strFieldName.ToString, CalInputUnit, LlFieldType.Text)
                                Else
                                    ' Any other reference side, including one not named in the
                                    ' enum tests, picks the output unit.
                                    LL.Fields.Add(strFieldName.ToString, CalOutputUnit, LlFieldType.Text)
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' The translation key is the prefix plus the code text, e.g. code
                                ' "5" gives "CBO-FORMULA5". x is passed as the second argument.
                                ' The same pattern repeats for every coded setting below.
                                LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, x), LlFieldType.Text)
                            Else
                                ' The Undefined code keeps x, the record's own text, or "-VALUE-"
                                ' in design mode.
                                LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                            End If
                        Else
                            ' An unset or empty code also leaves the raw text.
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.ERRORTYPE" Then
                        ' The Current.* entries mirror the Calibration.* ones but read the CUR_
                        ' and Current* members. The Calibration.* entries use the CLB_ and Cal*
                        ' members.
                        If CUR_ERRORTYPECODE <> Nothing Then
                            ' CUR_ERRORTYPECODE must be numeric text too. CInt runs in the
                            ' condition, before any Add.
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    ' CurrentInputUnit and CurrentOutputUnit take the place of
                                    ' CalInputUnit and CalOutputUnit.
                                    LL.Fields.Add(strFieldName.ToString, CurrentInputUnit, LlFieldType.Text)
                                Else
                                    LL.Fields.Add(strFieldName.ToString, CurrentOutputUnit, LlFieldType.Text)
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' For example, code "5" looks up "CBO-FORMULA5" with x as the
                                ' second argument, the same key the calibration side would use.
                                LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, x), LlFieldType.Text)
                            Else
                                LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_DIOMETHOD" Then
                        ' Each coded setting from here on is tested only for being set. Any set
                        ' code is appended to its prefix and looked up with x as the second
                        ' argument. For example, code "3" here gives "CBO-DIOMETHOD3".
                        If IN_DIOMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & IN_DIOMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_DIOMETHOD" Then
                        ' OUT_DIOMCODE uses the same prefix as the input side, so input and output
                        ' share one set of keys.
                        If OUT_DIOMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & OUT_DIOMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_CATEGORY" Then
                        ' A category code of "3" gives the key "CBO-CATEGORY3". An empty code
                        ' counts as unset.
                        If IN_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & IN_CATEGORYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_CATEGORY" Then
                        If OUT_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & OUT_CATEGORYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_QUANTITY" Then
                        ' Quantity codes use the "CBO-QUANTITY" prefix for both input and output.
                        If IN_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & IN_QUANTITYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_QUANTITY" Then
                        If OUT_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & OUT_QUANTITYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_PRESSURETYPE" Then
                        ' The Current name ends in PRESSURETYPE. The matching Calibration names
                        ' end in PRESSTYPE.
                        If IN_PTYPECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & IN_PTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_PRESSURETYPE" Then
                        If OUT_PTYPECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & OUT_PTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_WIRECOUNT" Then
                        ' Wire count codes use the "CBO-WIRECOUNT" prefix.
                        If IN_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_WIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_WIRECOUNT" Then
                        If OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_WIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_RJMODE" Then
                        ' RJ mode codes use the "CBO-RJMODE" prefix.
                        If IN_RJMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-RJMODE" & IN_RJMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_RJMODE" Then
                        If OUT_RJMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-RJMODE" & OUT_RJMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_WAVEFORM" Then
                        ' Waveform codes use the "CBO-WAVEFORM" prefix.
                        If IN_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & IN_WAVEFORMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_WAVEFORM" Then
                        If OUT_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & OUT_WAVEFORMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_EXTWIRECOUNT" Then
                        ' The extended wire counts use the same "CBO-WIRECOUNT" prefix as
                        ' IN_WIRECOUNT and OUT_WIRECOUNT, so a code looks up the same key for
                        ' either field.
                        If IN_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_EXTWIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_EXTWIRECOUNT" Then
                        If OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_EXTWIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_CONTACTTYPE" Then
                        ' The contact type is looked up with the "CBO-CONTACTTYPE" prefix but goes
                        ' to LL.Variables, as the comment below explains.
                        If IN_CONTACTTYPECODE <> Nothing Then
                            ' CONTACTTYPE, INPUTLOOPSUPPLY and REFERENCESIDE are added to
                            ' LL.Variables, not LL.Fields, so a layout must reference them as
                            ' variables. They are still re-added for every record.
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & IN_CONTACTTYPECODE, x), LlFieldType.Text)
                        Else
                            ' Without a code the variable still receives x, which is "-VALUE-" in
                            ' design mode.
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_CONTACTTYPE" Then
                        If OUT_CONTACTTYPECODE <> Nothing Then
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & OUT_CONTACTTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_DIOMETHOD" Then
                        ' From here the Calibration.Function names read their CLB_ members in the
                        ' same pattern as the Current.Function names above.
                        If CLB_IN_DIOMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_IN_DIOMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_DIOMETHOD" Then
                        If CLB_OUT_DIOMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_OUT_DIOMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_CATEGORY" Then
                        If CLB_IN_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & CLB_IN_CATEGORYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_CATEGORY" Then
                        If CLB_OUT_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & CLB_OUT_CATEGORYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_QUANTITY" Then
                        If CLB_IN_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & CLB_IN_QUANTITYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_QUANTITY" Then
                        If CLB_OUT_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & CLB_OUT_QUANTITYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_PRESSTYPE" Then
                        ' The Calibration name ends in PRESSTYPE, unlike
                        ' Current.Function.IN_PRESSURETYPE. Each string has to match its own
                        ' table's field name exactly.
                        If CLB_IN_PTYPECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_IN_PTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_PRESSTYPE" Then
                        If CLB_OUT_PTYPECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_OUT_PTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_WIRECOUNT" Then
                        If CLB_IN_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_WIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_WIRECOUNT" Then
                        If CLB_OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_WIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_RJMODE" Then
                        If CLB_IN_RJMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-RJMODE" & CLB_IN_RJMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_RJMODE" Then
                        If CLB_OUT_RJMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-RJMODE" & CLB_OUT_RJMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_WAVEFORM" Then
                        If CLB_IN_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_IN_WAVEFORMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_WAVEFORM" Then
                        If CLB_OUT_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_OUT_WAVEFORMCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_EXTWIRECOUNT" Then
                        ' The calibration extended wire counts also share the "CBO-WIRECOUNT"
                        ' prefix.
                        If CLB_IN_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_EXTWIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_EXTWIRECOUNT" Then
                        If CLB_OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_EXTWIRECOUNTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_CONTACTTYPE" Then
                        If CLB_IN_CONTACTTYPECODE <> Nothing Then
                            ' The calibration contact types also go to LL.Variables, not
                            ' LL.Fields.
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_IN_CONTACTTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_CONTACTTYPE" Then
                        If CLB_OUT_CONTACTTYPECODE <> Nothing Then
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_OUT_CONTACTTYPECODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.INTERVALUNIT" Then
                        ' INTERVALUNIT, DELAYUNIT and the switch delay and travel time units all
                        ' look up keys with the "CBO-MEASUNIT" prefix.
                        If CUR_INTERVALUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_INTERVALUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.INTERVALUNIT" Then
                        If CLB_INTERVALUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_INTERVALUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.ACCEPTANCE" Then
                        ' Acceptance codes use the "CBO-ACCEPTANCE" prefix on both sides.
                        If CUR_ACCEPTANCECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-ACCEPTANCE" & CUR_ACCEPTANCECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.ACCEPTANCE" Then
                        If CLB_ACCEPTANCECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-ACCEPTANCE" & CLB_ACCEPTANCECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.LOOPSUPPLY" Then
                        ' LOOPSUPPLY registers a field. INPUTLOOPSUPPLY below uses the same
                        ' "CBO-LOOPSUPPLY" prefix but registers a variable.
                        If CUR_LOOPSUPPLYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_LOOPSUPPLYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.LOOPSUPPLY" Then
                        If CLB_LOOPSUPPLYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_LOOPSUPPLYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.INPUTLOOPSUPPLY" Then
                        ' INPUTLOOPSUPPLY shares the "CBO-LOOPSUPPLY" key set with LOOPSUPPLY.
                        If CUR_INPUTLOOPSUPPLYCODE <> Nothing Then
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_INPUTLOOPSUPPLYCODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.INPUTLOOPSUPPLY" Then
                        If CLB_INPUTLOOPSUPPLYCODE <> Nothing Then
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_INPUTLOOPSUPPLYCODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.REFERENCESIDE" Then
                        ' The reference side code is looked up with the "CBO-REFERENCESIDE"
                        ' prefix. This is text only and separate from the CalReferenceSideOut and
                        ' CurrentReferenceSideOut tests used for the error type.
                        If CUR_REFERENCESIDECODE <> Nothing Then
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-REFERENCESIDE" & CUR_REFERENCESIDECODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.REFERENCESIDE" Then
                        If CLB_REFERENCESIDECODE <> Nothing Then
                            LL.Variables.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-REFERENCESIDE" & CLB_REFERENCESIDECODE, x), LlFieldType.Text)
                        Else
                            LL.Variables.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.STARTDATE" Then
                        ' The Current name is STARTDATE while the Calibration name is
                        ' STARTDATEMODE. Both use the "CBO-STARTDATEMODE" prefix.
                        If CUR_STARTDATEMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-STARTDATEMODE" & CUR_STARTDATEMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.STARTDATEMODE" Then
                        If CLB_STARTDATEMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-STARTDATEMODE" & CLB_STARTDATEMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.INTERVALMODE" Then
                        ' Interval mode codes use the "CBO-INTERVALMODE" prefix.
                        If CUR_INTERVALMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-INTERVALMODE" & CUR_INTERVALMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.INTERVALMODE" Then
                        If CLB_INTERVALMODECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-INTERVALMODE" & CLB_INTERVALMODECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SWSETERRDIR" Then
                        ' Set and reset error directions share the "CBO-SWERRORDIRECTION" prefix.
                        ' The Current names are SWSETERRDIR and SWRESETSERRDIR, while the
                        ' Calibration names are SWSETERRORDIRECTION and SWRESETERRORDIRECTION.
                        If CUR_SWSETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWSETERRDIRCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SWSETERRORDIRECTION" Then
                        If CLB_SWSETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWSETERRDIRCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SWRESETSERRDIR" Then
                        If CUR_SWRESETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWRESETERRDIRCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SWRESETERRORDIRECTION" Then
                        If CLB_SWRESETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWRESETERRDIRCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.DELAYUNIT" Then
                        ' DELAYUNIT shares the "CBO-MEASUNIT" keys with INTERVALUNIT.
                        If CUR_DELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_DELAYUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.DELAYUNIT" Then
                        If CLB_DELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_DELAYUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        ' Eccentricity uncertainty codes use the "CBO-ECCENTRICITYUNCERTAINTY"
                        ' prefix.
                        If CUR_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CUR_SCALEECCENTRICITYUNCERTAINTYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        If CLB_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CLB_SCALEECCENTRICITYUNCERTAINTYCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SCALEACCURACYCLASS" Then
                        ' Accuracy class codes use the "CBO-ACCURACYCLASS" prefix.
                        If CUR_SCALEACCURACYCLASSCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CUR_SCALEACCURACYCLASSCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SCALEACCURACYCLASS" Then
                        If CLB_SCALEACCURACYCLASSCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CLB_SCALEACCURACYCLASSCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SCALEMASS" Then
                        ' Scale mass codes use the "CBO-SCALEMASS" prefix.
                        If CUR_SCALEMASSCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-SCALEMASS" & CUR_SCALEMASSCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SCALEMASS" Then
                        If CLB_SCALEMASSCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-SCALEMASS" & CLB_SCALEMASSCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SWFINALRAMPDELAYUNIT" Then
                        ' The final ramp delay unit is another "CBO-MEASUNIT" lookup.
                        If CUR_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWFINALRAMPDELAYUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CLB_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWFINALRAMPDELAYUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        ' The prescan point delay unit is another "CBO-MEASUNIT" lookup.
                        If CUR_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWPRESCANPOINTDELAYUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CLB_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWPRESCANPOINTDELAYUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SWTRAVELTIMEUNIT" Then
                        ' The travel time unit is another "CBO-MEASUNIT" lookup.
                        If CUR_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWTRAVELTIMEUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SWTRAVELTIMEUNIT" Then
                        If CLB_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWTRAVELTIMEUNITCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        ' No-load point uncertainty codes use the "CBO-UNCERTAINTYATNOLOADPOINT"
                        ' prefix.
                        If CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.IN_TEMPERATURESCALE" Then
                        ' Temperature scale codes use the "CBO-TEMPERATURESCALE" prefix, and their
                        ' members carry CUR_ or CLB_ ahead of IN_ or OUT_.
                        If CUR_IN_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_IN_TEMPERATURESCALECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.IN_TEMPERATURESCALE" Then
                        If CLB_IN_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_IN_TEMPERATURESCALECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.OUT_TEMPERATURESCALE" Then
                        If CUR_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_OUT_TEMPERATURESCALECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.OUT_TEMPERATURESCALE" Then
                        If CLB_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_OUT_TEMPERATURESCALECODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.REPEATABILITYFORMULA" Then
                        ' A formula code of 0 counts as no code, as it does for the error type, so
                        ' the raw value is shown.
                        If CUR_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CUR_REPEATABILITYFORMULACODE) <> 0 Then
                            ' This is reached only for a set code whose integer value is not 0.
                            ' For example, "2" looks up "CBO-FORMULA2". AndAlso keeps CInt from
                            ' running on an unset code, and a set code that is not numeric throws
                            ' in the condition.
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CUR_REPEATABILITYFORMULACODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.REPEATABILITYFORMULA" Then
                        ' The same zero test applies to the calibration formula code, sharing the
                        ' "CBO-FORMULA" keys with the error type.
                        If CLB_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CLB_REPEATABILITYFORMULACODE) <> 0 Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CLB_REPEATABILITYFORMULACODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Current.Function.TRANSFUNC" Then
                        ' The transfer function code is compared as text, so only exactly "0"
                        ' counts as no code.
                        If CUR_TRANSFUNCCODE <> Nothing AndAlso CUR_TRANSFUNCCODE <> "0" Then
                            ' Codes such as "00" are not equal to "0", so they are looked up, as
                            ' "CBO-TRANSFERFUNCTION00" in that case.
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CUR_TRANSFUNCCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Function.TRANSFUNCTION" Then
                        ' The calibration transfer function code gets the same text test against
                        ' "0".
                        If CLB_TRANSFUNCTIONCODE <> Nothing AndAlso CLB_TRANSFUNCTIONCODE <> "0" Then
                            LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CLB_TRANSFUNCTIONCODE, x), LlFieldType.Text)
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    ElseIf strFieldName.ToString = "Calibration.Procedure.REJECTIFERROR" Then
                        ' strD holds the limit's unit or formula label, chosen by the same error
                        ' type rules as Calibration.Procedure.ERRORTYPE. An unset code or a code
                        ' of 0 leaves it empty.
                        Dim strD As String = ""
                        ' An unset or empty code leaves strD as "", so the constant limit is then
                        ' followed by a single space and nothing else.
                        If CLB_ERRORTYPECODE <> Nothing Then
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    strD = CalInputUnit
                                Else
                                    strD = CalOutputUnit
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' The second argument here is "", so a code without a translation
                                ' also leaves strD empty.
                                strD = LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "")
                            End If
                        End If
                        ' A limit that is 0 is left out. With constant 0.5, relative 0.1 and strD
                        ' "mA", the text is "0.5 mA + 0.1 % of reading", using the default text
                        ' when no translation exists. When both limits are 0, x keeps its previous
                        ' text. ToString uses the current culture's decimal separator.
                        If CLB_ConstantErrorLimit <> 0 AndAlso CLB_RelativeErrorLimit <> 0 Then
                            x = CLB_ConstantErrorLimit.ToString() & " " & strD & " + " & CLB_RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf CLB_ConstantErrorLimit <> 0 Then
                            ' With only a constant limit, say 0.5 and strD "V", the text is "0.5
                            ' V".
                            x = CLB_ConstantErrorLimit.ToString() & " " & strD
                        ElseIf CLB_RelativeErrorLimit <> 0 Then
                            ' With only a relative limit, say 0.2, the text is "0.2 % of reading",
                            ' built from the default text.
                            x = CLB_RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        ' The field is registered as Text. With both limits 0 it carries the
                        ' record's own text, or "-VALUE-" in design mode.
                        LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                    ElseIf strFieldName.ToString = "Current.Procedure.REJECTIFERROR" Then
                        ' Same composition as above, but from the current procedure's code,
                        ' reference side and limits.
                        Dim strD As String = ""
                        ' The current side reads CUR_ERRORTYPECODE, CurrentReferenceSideOut and
                        ' the Current units instead of their CLB_ and Cal counterparts.
                        If CUR_ERRORTYPECODE <> Nothing Then
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                    strD = CurrentInputUnit
                                Else
                                    strD = CurrentOutputUnit
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                strD = LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, "")
                            End If
                        End If
                        ' ConstantErrorLimit and RelativeErrorLimit, without the CLB_ prefix,
                        ' supply the numbers for this field.
                        If ConstantErrorLimit <> 0 AndAlso RelativeErrorLimit <> 0 Then
                            x = ConstantErrorLimit.ToString() & " " & strD & " + " & RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf ConstantErrorLimit <> 0 Then
                            x = ConstantErrorLimit.ToString() & " " & strD
                        ElseIf RelativeErrorLimit <> 0 Then
                            x = RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        ' As on the calibration side, x is left unchanged when both limits are 0.
                        LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                    ElseIf strFieldName.ToString = "Calibration.Results.ADDITIONALERRORSTATUS" Then
                        ' Only a set code reaches the Select. An unset or empty code shows the raw
                        ' text.
                        If CLB_ADDITIONALERRORSTATUSCODE <> Nothing Then
                            ' CInt must succeed on the stored code. Any status other than ADJUST
                            ' or DO_NOT_ADJUST registers an empty field, not the raw value.
                            Select Case CType(CInt(CLB_ADDITIONALERRORSTATUSCODE), ValtaRa.Constants.AdditionalErrorStatuses)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedAdjust
                                    ' GetuniversalText is called with the key "adjust_text" and
                                    ' "ADJUST" as its second argument.
                                    LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("adjust_text", "ADJUST"), LlFieldType.Text)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedDoNotAdjust
                                    ' GetuniversalText is called with the key "do_not_adjust_text"
                                    ' and "DO NOT ADJUST" as its second argument.
                                    LL.Fields.Add(strFieldName.ToString, LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST"), LlFieldType.Text)
                                Case Else
                                    ' The field still exists for any other status, so a layout
                                    ' that references it never meets a missing name.
                                    LL.Fields.Add(strFieldName.ToString, "", LlFieldType.Text)
                            End Select
                        Else
                            LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                        End If
                    Else
                        ' This is the final fallback for every text field not named above: the raw
                        ' text, or "-VALUE-" in design mode.
                        LL.Fields.Add(strFieldName.ToString, x, LlFieldType.Text)
                    End If
            End Select

            ' Printing is driven from inside the loop. progressCounter reaches recordArray.Length
            ' only on the last record, so LlPrintFields runs once per call, after every field of
            ' that row has been added. An empty recordArray prints nothing. Moving this block
            ' after more Add calls would print a row with fields missing.
            If Not e.IsDesignMode Then
                progressCounter += 1
                ' For example, with 40 records the counter runs from 1 to 40 and the row is
                ' printed on the 40th.
                If progressCounter = recordArray.Length Then
                    ' The Try covers only the print calls. A failure there is shown to the user
                    ' and does not leave this method as an exception.
                    Try
                        ' When LlPrintFields returns -998, LlPrint is called and LlPrintFields
                        ' runs again, so the same row is output a second time after LlPrint. Any
                        ' other return value is ignored.
                        If LL.Core.LlPrintFields() = -998 Then
                            ' LlPrint runs only after LlPrintFields returned -998, and
                            ' LlPrintFields is then called a second time.
                            LL.Core.LlPrint()
                            ' The return value of this second LlPrintFields is not checked.
                            LL.Core.LlPrintFields()
                        End If
                    Catch ex As Exception
                        ' MessageBox.Show blocks until the user closes it, and it does so inside
                        ' the List & Label callback.
                        MessageBox.Show(ex.Message)
                    End Try
                    ' Resetting the counter leaves it at 0. Since this was the last record, the
                    ' loop ends right after.
                    progressCounter = 0
                End If
            End If

        Next

        ' Restores the caller's label text and hides the bar only after design mode. In print mode
        ' both are left as they are.
        If e.IsDesignMode Then
            ' LL_DefineFields reads the label text once before its loop and passes it in, so this
            ' restores that text.
            LblLayoutDesc.Text = tempText
            ' Hide makes the bar invisible once the design-mode steps are done.
            ProgressBar1.Hide()
            ' SendToBack also moves the bar to the bottom of its container's z-order.
            ProgressBar1.SendToBack()
        End If

    End Sub
#End Region

End Class
