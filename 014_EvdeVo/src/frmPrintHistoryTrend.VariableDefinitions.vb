Option Strict On

Imports System.Drawing.Printing
Imports combit.ListLabel20
Imports System.Text
Imports System.ComponentModel
Imports ValtaRa
Imports ValleRo


Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region "Functions called to define or initialize values"

    ''' <summary>
    ''' Adds one report variable for each record, named "Table.Field", such as
    ''' "Calibration.Results.MAXERROR". Numeric fields also get a formatted "_STRING" twin. Coded
    ''' settings are replaced by translated text, and the title variables are added after all
    ''' records.
    ''' </summary>
    Private Sub DefineVariables(ByVal e As DefineElementsEventArgs, ByVal tempText As String)
        ' rec is the loop variable of the For Each over recordArray. Each pass reads its Table,
        ' Field, FieldType and Value, and nothing in this method changes the record itself.
        Dim rec As ValleRo.BxData.RecordObj
        ' sVal holds the text that is finally handed to the report for the current record. Before
        ' it is added, it may be replaced by a design placeholder, scaled by 100, or rebuilt as
        ' the reject limit text.
        Dim sVal As String
        ' sFieldDescr is only filled for the print error message box at the end of each pass.
        Dim sFieldDescr As String
        Dim bErrFound As Boolean
        ' dDateTime keeps the converted date of a DateTime record, so one value feeds both the OLE
        ' date variable and the offset text of its "_STRING" twin.
        Dim dDateTime As Date
        ' sTempLine receives the offset-formatted timestamp text and is overwritten for each
        ' listed timestamp before it is added.
        Dim sTempLine As String

        ' defineProperties has to run first. It publishes each record as a report property and
        ' copies Value.UseAwayFromZeroRounding into _bRoundAwayFromZero, which every Calibration.*
        ' rounding branch below reads. If this call moved after the loop, those branches would see
        ' whatever value the field held before.
        defineProperties()

        'Names of variables in list & labels is built of table and reading name
        'i.e.  tablename.readingname

        LL_DefineLanguageVariables(Me, e)

        ' to handle accuracy of values, if any. One is needed for scaling changes, and
        ' one when a value is NOT displayed in the selected scale is converted to the displayed scale.
        Dim ValueToUse As Value
        ' bHaveResolution takes the return value of PropertyResolutionExists. The branches test it
        ' rather than iResolution, because a miss sets iResolution to Integer.MinValue instead of
        ' leaving a usable number.
        Dim bHaveResolution As Boolean
        ' Starts at MinValue and is only overwritten when a property resolution is found.
        Dim iResolution As Integer = Integer.MinValue
        ' Create all data variables from record array.
        For Each rec In recordArray
            ' Increment progress bar to keep user informed of progress.
            Dim ObjectName As New System.Text.StringBuilder
            ' Advances one step for each record, so the bar's range has to match the number of
            ' records.
            ProgressBar1.PerformStep()
            ' The name is built fresh for every record from Table, a dot and Field. For example,
            ' Table "Calibration.Results" and Field "MAXERROR" give
            ' "Calibration.Results.MAXERROR", which is the exact text every branch below compares
            ' with.
            ObjectName.Append(rec.Table)
            ObjectName.Append(".")
            ObjectName.Append(rec.Field)
            ' A missing value becomes empty text here, so later tests can work on sVal without a
            ' null check. Only the branches that need the stored object test rec.Value again.
            If rec.Value IsNot Nothing Then
                sVal = rec.Value.ToString
            Else
                sVal = ""
            End If

            ' In design mode, supply values of correct type for layout display.
            If e.IsDesignMode Then
                ' In the designer, empty fields get a placeholder of the right kind so the layout
                ' preview can format them. A stored value is never replaced, only an empty one.
                Select Case rec.FieldType.ToString
                    ' The placeholder is numeric text, so the Value conversions that run on sVal
                    ' in design mode receive a number.
                    Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                        If sVal = "" Then sVal = "123"
                    ' "1" is a valid Byte text and gives the Boolean variable below a nonzero text
                    ' in the designer.
                    Case "System.Boolean", "System.Byte"
                        If sVal = "" Then sVal = "1"
                    Case "System.DateTime"
                        ' The placeholder date is turned into text with the current culture's
                        ' format.
                        If sVal = "" Then sVal = CStr(New Date(1900, 1, 1))
                    ' Text and any unlisted type get "-VALUE-", so an unfilled field shows a
                    ' visible marker in the designer instead of a blank.
                    Case Else
                        If sVal = "" Then sVal = "-VALUE-"
                End Select
            End If
            ' The field type is matched by its full .NET type name. A type not listed here, such
            ' as Single or Int64, falls to the text branch at the end.
            Select Case rec.FieldType.ToString
                ' These four type names match the list in the design placeholder Select above. A
                ' type added to only one of the two lists would get one kind of placeholder but be
                ' handled as another kind.
                Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                    ' Text made only of spaces is treated like empty text here, so CDbl is reached
                    ' only when sVal has content.
                    If sVal.Trim.Length > 0 Then
                        ' This test is False only in design mode when the stored value is missing
                        ' or empty. In every other case, including design mode with a real stored
                        ' value, the scaling may apply.
                        If Not (e.IsDesignMode AndAlso (rec.Value Is Nothing OrElse rec.Value.ToString = "")) Then
                            ' The fraction-to-percent scaling applies to every numeric field whose
                            ' Table.Field name contains one of these texts. For example, a stored
                            ' 0.05 is handed to the report as 5. The design placeholder "123" is
                            ' skipped, so the layout preview shows it unchanged. A stored value
                            ' that happens to be 123 is scaled like any other.
                            If ObjectName.ToString.Contains("ADJUSTTOERROR") Or _
                            ObjectName.ToString.Contains("ADJUSTIFERROR") Or _
                            ObjectName.ToString.Contains("DONTADJUSTIFERROR") Then
                                ' CDbl parses sVal with the current culture, and sVal came from
                                ' ToString in that same culture, so the round trip keeps the
                                ' number. The result replaces sVal, so both the numeric variable
                                ' and the raw "_STRING" text below carry the scaled value.
                                sVal = (CDbl(sVal) * 100).ToString
                            End If
                        End If
                    End If
                    ' The numeric variable always gets the plain text, after any percent scaling.
                    ' Formatting with rounding and resolution goes only into the matching
                    ' "_STRING" text variable added below. Every numeric field gets a "_STRING"
                    ' variable, either formatted or raw.
                    LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Numeric)

                    ' These are exact, case-sensitive comparisons of the whole Table.Field text,
                    ' unlike the Contains tests above. A field of the same name under another
                    ' table, such as a Current.Results row, does not match and falls to a later
                    ' branch or to the raw "_STRING" text.
                    If ObjectName.ToString = "Calibration.Results.SCAMINIMUMWEIGHTSTDDEVIATION" _
                    Or ObjectName.ToString = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" _
                    Or ObjectName.ToString = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" _
                    Or ObjectName.ToString = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" _
                    Or ObjectName.ToString = "Calibration.Results.SCATHEORETICALMINWEIGHT" _
                    Or ObjectName.ToString = "Calibration.Results.SCACALCULATEDMINWEIGHT" _
                    Or ObjectName.ToString = "Calibration.Results.SCAREPEATABILITYSTDDEVLIMIT" _
                    Or ObjectName.ToString = "Calibration.Results.SWSTDDEVSETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWSTDDEVOFAVERAGEDEADBAND" _
                    Or ObjectName.ToString = "Calibration.Results.SWSTDDEVOFAVERAGERESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWSTDDEVDEADBAND" _
                    Or ObjectName.ToString = "Calibration.Results.SWSTDDEVOFAVERAGESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SCAREPEATABILITYSTDDEVIATION" _
                    Or ObjectName.ToString = "Calibration.Results.SWAVERAGEDEADBAND" _
                    Or ObjectName.ToString = "Calibration.Results.SWMINIMUMDEADBAND" _
                    Or ObjectName.ToString = "Calibration.Results.SWRESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWMINIMUMSETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWSETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWMINIMUMRESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWMINIMUMDEADBAND" _
                    Or ObjectName.ToString = "Calibration.Results.SWMAXIMUMSETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWAVERAGERESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWAVERAGESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWMAXIMUMRESETPOINT" _
                    Or ObjectName.ToString = "Calibration.Results.SWMAXIMUMDEADBAND" _
                    Or ObjectName.ToString = "Calibration.Results.SWSTDDEVRESETPOINT" Then                       'the minimum weight ... the first one.
                        ' An empty value skips rounding and is passed through as empty "_STRING"
                        ' text. This avoids building a Value from nothing.
                        If sVal <> "" Then
                            ' The stored value is converted with CDbl when present. Otherwise the
                            ' text in sVal is used, which in design mode is the "123" placeholder.
                            ' CDbl throws if the stored value is not numeric.
                            If rec.Value IsNot Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' Current.* rows round with the shared
                                ' Value.UseAwayFromZeroRounding setting, and Calibration.* rows
                                ' with this form's _bRoundAwayFromZero flag. The two rows of one
                                ' field can therefore round differently.
                                If ObjectName.ToString.Contains("Current.") Then
                                    ' Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT is the only
                                    ' name in this group's list that contains "Current.", so it is
                                    ' the only row that takes this branch.
                                    ValueToUse = New Value(CDbl(rec.Value), Value.UseAwayFromZeroRounding)
                                Else
                                    ' Every other name in the list starts with "Calibration." and
                                    ' takes this branch, using the flag that defineProperties set
                                    ' at the start of this method.
                                    ValueToUse = New Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                End If
                            Else
                                If ObjectName.ToString.Contains("Current.") Then
                                    ' This is reached only when sVal has text but the stored value
                                    ' is empty. In this method that happens only in design mode,
                                    ' where sVal is the "123" placeholder.
                                    ValueToUse = New Value(sVal, Value.UseAwayFromZeroRounding)
                                Else
                                    ' The Value is built from text here, so parsing the
                                    ' placeholder is left to the Value constructor.
                                    ValueToUse = New Value(sVal, _bRoundAwayFromZero)
                                End If
                            End If

                            ' The four minimum-weight fields named here have their own resolution
                            ' fields. No fallback applies to them, so the value of that field is
                            ' always used, even if it is zero.
                            If ObjectName.ToString = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" _
                            Or ObjectName.ToString = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then    'the minimum weight ... the first one.
                                ' The uncertainty result and the procedure limit share one
                                ' resolution field, so both printed texts change together when
                                ' that field changes.
                                ValueToUse.Resolution = CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL       ' use SCA  resolution   for all  ###################
                            ElseIf ObjectName.ToString = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then    'the minimum weight ... the first one.
                                ' The Current limit reads its own CUR_ resolution field, so it can
                                ' print with a different resolution from the Calibration limit of
                                ' the same name.
                                ValueToUse.Resolution = CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL       ' use SCA  resolution   for all  ###################
                            ElseIf ObjectName.ToString = "Calibration.Results.SCATHEORETICALMINWEIGHT" Then
                                ' The theoretical and calculated minimum weights each read a
                                ' separate CLB_ resolution field, with no lookup and no fallback.
                                ValueToUse.Resolution = CLB_SCATHEORETICALMINWEIGHTRESOL       ' use SCA  resolution   for all  ###################
                            ElseIf ObjectName.ToString = "Calibration.Results.SCACALCULATEDMINWEIGHT" Then
                                ValueToUse.Resolution = CLB_SCACALCULATEDMINWEIGHTRESOL
                            Else        'for all other values of the SWSTDDEV* values...
                                'how to find out the resolution?
                                'is a property, a code
                                'try to find it first

                                bHaveResolution = PropertyResolutionExists(ObjectName.ToString, iResolution)
                                ' For example, PropertyResolutionExists shortens
                                ' "Calibration.Results.SWSTDDEVOFAVERAGESETPOINT" to
                                ' "Calibration.Results.SWSTDDEVOFAVGSETPOINT", and a record whose
                                ' Field equals that text supplies the resolution. Names with no
                                ' rename, such as SWSETPOINT, are looked up unchanged.
                                If bHaveResolution Then
                                    ' A resolution found in a record wins over both fallbacks.
                                    ' PropertyResolutionExists has already converted it with CInt.
                                    ValueToUse.Resolution = iResolution
                                ElseIf CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                    ' CInt converts the code and throws if it is not numeric. The
                                    ' exception leaves this method, so the remaining records get
                                    ' no variables.
                                    ValueToUse.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                                Else
                                    ' 5 is used only when there is neither a resolution record nor
                                    ' an error resolution code.
                                    ValueToUse.Resolution = 5 'to see the difference
                                End If
                            End If
                            ' Value.ToString gives the text with the resolution just set. The
                            ' numeric variable above keeps the unrounded text, so a layout can
                            ' choose between the name and its "_STRING" twin.
                            LL.Variables.Add(ObjectName.ToString & "_STRING", ValueToUse.ToString, LlFieldType.Text)
                        Else
                            ' An empty value still gets its "_STRING" variable as empty text, so a
                            ' layout that references it finds it.
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Results.SWMAXSETERR" _
                           Or ObjectName.ToString = "Calibration.Results.SWMAXRESETERR" _
                           Or ObjectName.ToString = "Calibration.Results.SWMAXPOSRESETERR" _
                           Or ObjectName.ToString = "Calibration.Results.SWMAXPOSSETERR" _
                           Or ObjectName.ToString = "Calibration.Results.SWMAXNEGRESETERR" _
                           Or ObjectName.ToString = "Calibration.Results.SWMAXNEGSETERR" _
                           Or ObjectName.ToString = "Calibration.Results.SWAVGSETERROR" _
                           Or ObjectName.ToString = "Calibration.Results.SWAVGRESETERROR" Then
                        ' The switch set and reset error fields use the same three-step resolution
                        ' order as the standard deviation group. They always round with the
                        ' calibration flag, never the shared Current setting.
                        If sVal <> "" Then
                            ' The stored value is tested again here rather than sVal, because in
                            ' design mode sVal may hold the placeholder while rec.Value is empty.
                            If rec.Value IsNot Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' This group has no Current.* names, so there is no Current branch
                                ' and the shared rounding setting is not read here.
                                ValueToUse = New Value(CDbl(rec.Value), _bRoundAwayFromZero)
                            Else
                                ' As in the group above, this text path is reached only in design
                                ' mode, with the "123" placeholder.
                                ValueToUse = New Value(sVal, _bRoundAwayFromZero)
                            End If

                            'how to find out the resolution?
                            'is a property, a code
                            'try to find it first
                            bHaveResolution = PropertyResolutionExists(ObjectName.ToString, iResolution)
                            ' PropertyResolutionExists writes iResolution on both outcomes, so a
                            ' value found for an earlier record cannot carry over into this one.
                            If bHaveResolution Then
                                ValueToUse.Resolution = iResolution
                            ElseIf CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                ' This is the same code as in the group above, so when no
                                ' resolution record exists, one error resolution code formats both
                                ' the switch errors and the standard deviations.
                                ValueToUse.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                            Else
                                ' The fallback of 5 matches the standard deviation group, so both
                                ' groups print alike when nothing is configured.
                                ValueToUse.Resolution = 5 'to see the difference
                            End If
                            LL.Variables.Add(ObjectName.ToString & "_STRING", ValueToUse.ToString, LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Results.MAXERROR" Then
                        ' MAXERROR uses the same lookup order, but its last fallback is 3 decimals
                        ' rather than 5.
                        If sVal <> "" Then
                            If rec.Value IsNot Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' MAXERROR is only a Calibration.* row, so it always rounds with
                                ' _bRoundAwayFromZero.
                                ValueToUse = New Value(CDbl(rec.Value), _bRoundAwayFromZero)
                            Else
                                ValueToUse = New Value(sVal, _bRoundAwayFromZero)
                            End If
                            ' now change the resolution back to database estimate or inifile value
                            bHaveResolution = PropertyResolutionExists(ObjectName.ToString, iResolution)
                            ' The lookup uses "Calibration.Results.MAXERROR" unchanged, because
                            ' none of the long-to-short renames in PropertyResolutionExists
                            ' matches MAXERROR.
                            If bHaveResolution Then
                                ValueToUse.Resolution = iResolution
                            ElseIf CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                ValueToUse.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                            Else
                                ' With no record and no code, 3 is used, so MAXERROR and the four
                                ' span and zero results below print alike.
                                ValueToUse.Resolution = 3 ' use value giving  ###################
                            End If
                            LL.Variables.Add(ObjectName.ToString & "_STRING", ValueToUse.ToString, LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Results.AVERAGESPANERROR" Or _
                           ObjectName.ToString = "Calibration.Results.AVERAGEZEROERROR" Or _
                           ObjectName.ToString = "Calibration.Results.MAXIMUMHYSTERESIS" Or _
                           ObjectName.ToString = "Calibration.Results.MAXIMUMNONLINEARITY" Then
                        ' The span, zero, hysteresis and nonlinearity results share the MAXERROR
                        ' rules, including the fallback of 3.
                        If sVal <> "" Then
                            If rec.Value IsNot Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' These four names are distinct from MAXERROR, so the order of the
                                ' two branches does not change the result.
                                ValueToUse = New Value(CDbl(rec.Value), _bRoundAwayFromZero)
                            Else
                                ValueToUse = New Value(sVal, _bRoundAwayFromZero)
                            End If
                            'how to find out the resolution?
                            'is a property, a code
                            'try to find it first
                            bHaveResolution = PropertyResolutionExists(ObjectName.ToString, iResolution)
                            ' None of these four names contains a rename key, so each resolution
                            ' is looked up under its own full name.
                            If bHaveResolution Then
                                ValueToUse.Resolution = iResolution
                            ElseIf CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                ValueToUse.Resolution = CInt(CLB_ERRORRESOLUTIONCODE)
                            Else
                                ValueToUse.Resolution = 3 ' use value giving  ###################
                            End If
                            LL.Variables.Add(ObjectName.ToString & "_STRING", ValueToUse.ToString, LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SCAREPACCURACYLIMIT" Then
                        ' An empty accuracy limit is passed through as empty "_STRING" text, as in
                        ' the groups above.
                        If sVal <> "" Then
                            If rec.Value IsNot Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' The Calibration accuracy limit rounds with the calibration flag
                                ' set by defineProperties.
                                ValueToUse = New Value(CDbl(rec.Value), _bRoundAwayFromZero)
                            Else
                                ValueToUse = New Value(sVal, _bRoundAwayFromZero)
                            End If
                            'how to find out the resolution?
                            If CLB_SCAREPACCURACYLIMITRESOL <> 0 Then
                                ' Unlike the groups above, this branch consults no resolution
                                ' record and no error resolution code. Only a zero
                                ' CLB_SCAREPACCURACYLIMITRESOL moves to the fallback.
                                ValueToUse.Resolution = CLB_SCAREPACCURACYLIMITRESOL 'calibration SCA resolution
                            Else
                                ' The fallback here is 2, lower than the 3 and 5 used by the error
                                ' and standard deviation groups.
                                ValueToUse.Resolution = 2 'to see the difference
                            End If
                            LL.Variables.Add(ObjectName.ToString & "_STRING", ValueToUse.ToString, LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.SCAREPACCURACYLIMIT" Then
                        ' This is the Current counterpart of the accuracy limit. It uses the
                        ' shared rounding setting and the Current resolution field, with the same
                        ' fallback of 2.
                        If sVal <> "" Then
                            If rec.Value IsNot Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' The Current row reads the shared rounding setting at this
                                ' moment, not the form's _bRoundAwayFromZero copy.
                                ValueToUse = New Value(CDbl(rec.Value), Value.UseAwayFromZeroRounding)
                            Else
                                ValueToUse = New Value(sVal, Value.UseAwayFromZeroRounding)
                            End If
                            'how to find out the resolution?
                            If CUR_SCAREPACCURACYLIMITRESOL <> 0 Then
                                ' A nonzero CUR_ resolution field wins. There is no record lookup
                                ' for the Current row either.
                                ValueToUse.Resolution = CUR_SCAREPACCURACYLIMITRESOL 'Current SCA resolution
                            Else
                                ValueToUse.Resolution = 2 'to see the difference
                            End If
                            LL.Variables.Add(ObjectName.ToString & "_STRING", ValueToUse.ToString, LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                        End If

                    Else
                        ' All other numeric fields get their raw text as "_STRING" with no
                        ' rounding, so layouts can use the "_STRING" name for any numeric field.
                        LL.Variables.Add(ObjectName.ToString & "_STRING", sVal, LlFieldType.Text)
                    End If

                ' Byte fields are given to the report as Boolean with their raw text, so a value
                ' of 0 or 1 prints as a flag.
                Case "System.Boolean", "System.Byte"
                    ' Boolean values reach the report as their ToString text, such as "True".
                    ' Neither Boolean nor Byte fields get a "_STRING" variable.
                    LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Boolean)

                ' Every DateTime field gets a date variable under its plain name, and only the six
                ' timestamps named below also get a "_STRING" text.
                Case "System.DateTime"
                    ' A missing or empty date is added as an empty Date variable rather than
                    ' skipped. Layouts that reference the field then still find it.
                    If rec.Value IsNot Nothing AndAlso rec.Value.ToString <> "" Then
                        ' CDate unboxes a stored Date as it is. A text value is parsed with the
                        ' current culture and throws if it is not a date.
                        dDateTime = CDate(rec.Value)
                        ' A stored date is passed to the report as a Julian day number in OLE date
                        ' format, not as culture-formatted text.
                        LL.Variables.Add(ObjectName.ToString, DateToJulian(dDateTime).ToString, LlFieldType.Date_OLE)
                        ' Only the timestamps listed here get a "_STRING" text with a time-zone
                        ' offset. Each timestamp passes its own UTC flag, so a calibration can mix
                        ' UTC and local times.
                        If ObjectName.ToString = "Calibration.Results.REPEATTIME" Or _
                        ObjectName.ToString = "Calibration.Results.EVENTTIME" Then
                            ' Only REPEATTIME and EVENTTIME follow the date-only setting. The
                            ' sign, save, lock and status times always pass False, so they keep
                            ' their time of day.
                            sTempLine = DateTimeHandler.ShowDateTimeWithUTCOffset(dDateTime, CLB_UTCTIME, _showUTCOffset, CLB_SHOWDATEONLY)
                            ' The arguments are the date, its UTC flag, the form's offset display
                            ' setting and the date-only setting. All formatting is left to
                            ' DateTimeHandler.
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sTempLine, LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Calibration.Results.SIGNTIME" Then
                            sTempLine = DateTimeHandler.ShowDateTimeWithUTCOffset(dDateTime, CLB_SIGNUTCTIME, _showUTCOffset, False)
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sTempLine, LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Calibration.Results.SAVETIME" Then
                            sTempLine = DateTimeHandler.ShowDateTimeWithUTCOffset(dDateTime, CLB_SAVEUTCTIME, _showUTCOffset, False)
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sTempLine, LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Calibration.Results.LOCKEDTIME" Then
                            sTempLine = DateTimeHandler.ShowDateTimeWithUTCOffset(dDateTime, CLB_LOCKEDUTCTIME, _showUTCOffset, False)
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sTempLine, LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Current.Position.STATUSTIME" Then
                            sTempLine = DateTimeHandler.ShowDateTimeWithUTCOffset(dDateTime, CUR_POS_STATUSUTCTIME, _showUTCOffset, False)
                            ' Current.Position and Current.Device STATUSTIME are separate records
                            ' with separate UTC flags. Their names differ only in the table part.
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sTempLine, LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Current.Device.STATUSTIME" Then
                            sTempLine = DateTimeHandler.ShowDateTimeWithUTCOffset(dDateTime, CUR_DEV_STATUSUTCTIME, _showUTCOffset, False)
                            LL.Variables.Add(ObjectName.ToString & "_STRING", sTempLine, LlFieldType.Text)
                        End If
                    Else
                        ' For an empty date, each listed timestamp still gets an empty "_STRING"
                        ' so the two variables stay paired.
                        LL.Variables.Add(ObjectName.ToString, "", LlFieldType.Date)
                        ' These names must stay the same as in the filled branch above, or a
                        ' timestamp would have a "_STRING" variable only when it has a value. The
                        ' empty date itself is added as LlFieldType.Date, while a filled one is
                        ' Date_OLE, under the same name.
                        If ObjectName.ToString = "Calibration.Results.REPEATTIME" Or _
                        ObjectName.ToString = "Calibration.Results.EVENTTIME" Then
                            LL.Variables.Add(ObjectName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Calibration.Results.SIGNTIME" Then
                            LL.Variables.Add(ObjectName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Calibration.Results.SAVETIME" Then
                            LL.Variables.Add(ObjectName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Calibration.Results.LOCKEDTIME" Then
                            LL.Variables.Add(ObjectName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Current.Position.STATUSTIME" Then
                            LL.Variables.Add(ObjectName.ToString & "_STRING", "", LlFieldType.Text)
                        ElseIf ObjectName.ToString = "Current.Device.STATUSTIME" Then
                            LL.Variables.Add(ObjectName.ToString & "_STRING", "", LlFieldType.Text)
                        End If
                    End If

                ' Every type name not listed above arrives here, so an Int64 or Single field is
                ' handled as text. Only the exact names below are translated.
                Case Else
                    ' strings and enum properties go here
                    'Test for enum? ALL enum properties get put here at the moment.

                    If ObjectName.ToString = "Calibration.Procedure.ERRORTYPE" Then
                        ' For the error type, code -200 takes its text from the reference side
                        ' rather than from a translated formula name. Code 0 keeps the stored
                        ' text, and an unset code also keeps the stored text.
                        If CLB_ERRORTYPECODE <> Nothing Then
                            ' The code is converted with CInt and compared with Absolute first, so
                            ' an Absolute error type prints a unit instead of a formula name.
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                ' Reference side 1 or 3 shows the input unit, and any other side
                                ' shows the output unit.
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT _
                                Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then 'output
                                    ' For an Absolute error type, the ERRORTYPE variable holds
                                    ' only the unit text from CalInputUnit or CalOutputUnit, not
                                    ' the record text.
                                    LL.Variables.Add(ObjectName.ToString, CalInputUnit, LlFieldType.Text)
                                Else
                                    LL.Variables.Add(ObjectName.ToString, CalOutputUnit, LlFieldType.Text)
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' The translation key is the prefix joined to the code text. For
                                ' example, "CBO-FORMULA" and "7" give "CBO-FORMULA7". The stored
                                ' text is the second argument, the same place where the other
                                ' calls pass their default text.
                                LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, sVal), LlFieldType.Text)
                            Else
                                ' A code equal to Undefined keeps the stored record text.
                                LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.ERRORTYPE" Then
                        ' This mirrors the calibration error type branch above, using the Current
                        ' code, reference side and units.
                        If CUR_ERRORTYPECODE <> Nothing Then
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT _
                                Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then  'output
                                    LL.Variables.Add(ObjectName.ToString, CurrentInputUnit, LlFieldType.Text)
                                Else
                                    LL.Variables.Add(ObjectName.ToString, CurrentOutputUnit, LlFieldType.Text)
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' Both error type rows use the "CBO-FORMULA" prefix, so one set of
                                ' translations serves the Calibration and Current rows.
                                LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, sVal), LlFieldType.Text)
                            Else
                                LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                            End If
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Function.IN_DIOMETHOD" Then
                        ' Each coded setting below follows one pattern. If its code is set, the
                        ' text is looked up by prefix and code. If not, the stored text is shown
                        ' as is. Calibration.* and Current.* rows each read their own code field.
                        If IN_DIOMCODE <> Nothing Then
                            ' For example, an IN_DIOMCODE of "2" gives the key "CBO-DIOMETHOD2",
                            ' with the record text passed as the default. These Current.Function
                            ' codes have no CUR_ prefix, while the temperature scale rows further
                            ' down use CUR_IN_ and CUR_OUT_.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & IN_DIOMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_DIOMETHOD" Then
                        If OUT_DIOMCODE <> Nothing Then
                            ' The IN and OUT rows read separate codes, so the input and output of
                            ' one function can print different texts.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & OUT_DIOMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_CATEGORY" Then
                        If IN_CATEGORYCODE <> Nothing Then
                            ' The category rows look up "CBO-CATEGORY" joined to the code, the
                            ' same way as the method rows above.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & IN_CATEGORYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_CATEGORY" Then
                        If OUT_CATEGORYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & OUT_CATEGORYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_QUANTITY" Then
                        If IN_QUANTITYCODE <> Nothing Then
                            ' The quantity rows use the "CBO-QUANTITY" prefix. An unset code shows
                            ' the record text as it is.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & IN_QUANTITYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_QUANTITY" Then
                        If OUT_QUANTITYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & OUT_QUANTITYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_PRESSURETYPE" Then
                        If IN_PTYPECODE <> Nothing Then
                            ' The Current.Function rows are named IN_PRESSURETYPE and
                            ' OUT_PRESSURETYPE, while the Calibration.Function rows below are
                            ' IN_PRESSTYPE and OUT_PRESSTYPE. Each test has to keep its own
                            ' table's spelling.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & IN_PTYPECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_PRESSURETYPE" Then
                        If OUT_PTYPECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & OUT_PTYPECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_WIRECOUNT" Then
                        If IN_WIRECOUNTCODE <> Nothing Then
                            ' The wire count code is joined to "CBO-WIRECOUNT". For example, a
                            ' code of "4" gives "CBO-WIRECOUNT4".
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_WIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_WIRECOUNT" Then
                        If OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_WIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_RJMODE" Then
                        If IN_RJMODECODE <> Nothing Then
                            ' The RJMODE rows follow the same pattern with the "CBO-RJMODE"
                            ' prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & IN_RJMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_RJMODE" Then
                        If OUT_RJMODECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & OUT_RJMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_WAVEFORM" Then
                        If IN_WAVEFORMCODE <> Nothing Then
                            ' The waveform rows use the "CBO-WAVEFORM" prefix and their own IN and
                            ' OUT codes.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & IN_WAVEFORMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_WAVEFORM" Then
                        If OUT_WAVEFORMCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & OUT_WAVEFORMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.IN_EXTWIRECOUNT" Then
                        If IN_EXTWIRECOUNTCODE <> Nothing Then
                            ' The extension wire count uses the same "CBO-WIRECOUNT" prefix as the
                            ' wire count, so both read from one set of translations.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_EXTWIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_EXTWIRECOUNT" Then
                        If OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_EXTWIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_DIOMETHOD" Then
                        If CLB_IN_DIOMCODE <> Nothing Then
                            ' From here, the Calibration.Function rows repeat the same settings
                            ' with CLB_ codes. Each name is tested for equality, so the order of
                            ' the ElseIf chain does not change which branch runs.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_IN_DIOMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_DIOMETHOD" Then
                        If CLB_OUT_DIOMCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_OUT_DIOMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_CATEGORY" Then
                        If CLB_IN_CATEGORYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & CLB_IN_CATEGORYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_CATEGORY" Then
                        If CLB_OUT_CATEGORYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & CLB_OUT_CATEGORYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_QUANTITY" Then
                        If CLB_IN_QUANTITYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & CLB_IN_QUANTITYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_QUANTITY" Then
                        If CLB_OUT_QUANTITYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & CLB_OUT_QUANTITYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_PRESSTYPE" Then
                        If CLB_IN_PTYPECODE <> Nothing Then
                            ' This is the Calibration spelling PRESSTYPE. It reads
                            ' CLB_IN_PTYPECODE with the "CBO-PRESSTYPE" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_IN_PTYPECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_PRESSTYPE" Then
                        If CLB_OUT_PTYPECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_OUT_PTYPECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_WIRECOUNT" Then
                        If CLB_IN_WIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_WIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_WIRECOUNT" Then
                        If CLB_OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_WIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_RJMODE" Then
                        If CLB_IN_RJMODECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & CLB_IN_RJMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_RJMODE" Then
                        If CLB_OUT_RJMODECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & CLB_OUT_RJMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_WAVEFORM" Then
                        If CLB_IN_WAVEFORMCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_IN_WAVEFORMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_WAVEFORM" Then
                        If CLB_OUT_WAVEFORMCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_OUT_WAVEFORMCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_EXTWIRECOUNT" Then
                        If CLB_IN_EXTWIRECOUNTCODE <> Nothing Then
                            ' As on the Current rows, the Calibration extension wire count shares
                            ' the "CBO-WIRECOUNT" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_EXTWIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_EXTWIRECOUNT" Then
                        If CLB_OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_EXTWIRECOUNTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.INTERVALUNIT" Then
                        ' The interval, delay, final ramp, prescan and travel time units all use
                        ' the "CBO-MEASUNIT" key prefix.
                        If CUR_INTERVALUNITCODE <> Nothing Then
                            ' Time and interval units share "CBO-MEASUNIT". For example, an
                            ' interval unit code of "3" gives "CBO-MEASUNIT3".
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_INTERVALUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.INTERVALUNIT" Then
                        If CLB_INTERVALUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_INTERVALUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.ACCEPTANCE" Then
                        If CUR_ACCEPTANCECODE <> Nothing Then
                            ' Acceptance texts come from the "CBO-ACCEPTANCE" prefix. The Current
                            ' and Calibration rows read CUR_ and CLB_ codes.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCEPTANCE" & CUR_ACCEPTANCECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.ACCEPTANCE" Then
                        If CLB_ACCEPTANCECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCEPTANCE" & CLB_ACCEPTANCECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.LOOPSUPPLY" Then
                        If CUR_LOOPSUPPLYCODE <> Nothing Then
                            ' The loop supply rows use the "CBO-LOOPSUPPLY" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_LOOPSUPPLYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.LOOPSUPPLY" Then
                        If CLB_LOOPSUPPLYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_LOOPSUPPLYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.STARTDATE" Then
                        If CUR_STARTDATEMODECODE <> Nothing Then
                            ' The Current row is named STARTDATE, while the Calibration row is
                            ' STARTDATEMODE. Both read a start date mode code and share the
                            ' "CBO-STARTDATEMODE" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-STARTDATEMODE" & CUR_STARTDATEMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.STARTDATEMODE" Then
                        If CLB_STARTDATEMODECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-STARTDATEMODE" & CLB_STARTDATEMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.INTERVALMODE" Then
                        If CUR_INTERVALMODECODE <> Nothing Then
                            ' The interval mode rows use the "CBO-INTERVALMODE" prefix with their
                            ' own codes.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-INTERVALMODE" & CUR_INTERVALMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.INTERVALMODE" Then
                        If CLB_INTERVALMODECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-INTERVALMODE" & CLB_INTERVALMODECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.SWSETERRDIR" Then
                        If CUR_SWSETERRDIRCODE <> Nothing Then
                            ' The Current rows are named SWSETERRDIR and SWRESETSERRDIR, and the
                            ' Calibration rows SWSETERRORDIRECTION and SWRESETERRORDIRECTION. All
                            ' four share the "CBO-SWERRORDIRECTION" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWSETERRDIRCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SWSETERRORDIRECTION" Then
                        If CLB_SWSETERRDIRCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWSETERRDIRCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.SWRESETSERRDIR" Then
                        If CUR_SWRESETERRDIRCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWRESETERRDIRCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SWRESETERRORDIRECTION" Then
                        If CLB_SWRESETERRDIRCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWRESETERRDIRCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.DELAYUNIT" Then
                        If CUR_DELAYUNITCODE <> Nothing Then
                            ' The delay unit is another "CBO-MEASUNIT" lookup, so it shares its
                            ' translations with the interval unit.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_DELAYUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.DELAYUNIT" Then
                        If CLB_DELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_DELAYUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        If CUR_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            ' The eccentricity uncertainty rows use the
                            ' "CBO-ECCENTRICITYUNCERTAINTY" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CUR_SCALEECCENTRICITYUNCERTAINTYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        If CLB_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CLB_SCALEECCENTRICITYUNCERTAINTYCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.SCALEACCURACYCLASS" Then
                        If CUR_SCALEACCURACYCLASSCODE <> Nothing Then
                            ' The accuracy class rows use the "CBO-ACCURACYCLASS" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CUR_SCALEACCURACYCLASSCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SCALEACCURACYCLASS" Then
                        If CLB_SCALEACCURACYCLASSCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CLB_SCALEACCURACYCLASSCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.SCALEMASS" Then
                        If CUR_SCALEMASSCODE <> Nothing Then
                            ' The scale mass rows use the "CBO-SCALEMASS" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SCALEMASS" & CUR_SCALEMASSCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SCALEMASS" Then
                        If CLB_SCALEMASSCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SCALEMASS" & CLB_SCALEMASSCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CUR_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            ' The final ramp, prescan and travel time units are all further
                            ' "CBO-MEASUNIT" lookups.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWFINALRAMPDELAYUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CLB_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWFINALRAMPDELAYUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CUR_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWPRESCANPOINTDELAYUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CLB_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWPRESCANPOINTDELAYUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Procedure.SWTRAVELTIMEUNIT" Then
                        If CUR_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWTRAVELTIMEUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SWTRAVELTIMEUNIT" Then
                        If CLB_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWTRAVELTIMEUNITCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            ' The no-load point uncertainty rows use the
                            ' "CBO-UNCERTAINTYATNOLOADPOINT" prefix.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Function.IN_TEMPERATURESCALE" Then
                        If CUR_IN_TEMPERATURESCALECODE <> Nothing Then
                            ' These temperature scale codes carry the CUR_IN_ and CUR_OUT_
                            ' prefixes, unlike the other Current.Function codes above.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_IN_TEMPERATURESCALECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.IN_TEMPERATURESCALE" Then
                        If CLB_IN_TEMPERATURESCALECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_IN_TEMPERATURESCALECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.OUT_TEMPERATURESCALE" Then
                        If CUR_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_OUT_TEMPERATURESCALECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.OUT_TEMPERATURESCALE" Then
                        If CLB_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_OUT_TEMPERATURESCALECODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If

                    ElseIf ObjectName.ToString = "Current.Function.REPEATABILITYFORMULA" Then
                        ' For the repeatability formula, a code of 0 also counts as unset, so the
                        ' stored text is shown. CInt throws if the code is not numeric text.
                        If CUR_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CUR_REPEATABILITYFORMULACODE) <> 0 Then
                            ' The repeatability formula uses the same "CBO-FORMULA" prefix as the
                            ' error type, so a code takes its text from the same translations.
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CUR_REPEATABILITYFORMULACODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.REPEATABILITYFORMULA" Then
                        ' AndAlso keeps CInt from running on an unset code. A code that is set but
                        ' not numeric still throws here.
                        If CLB_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CLB_REPEATABILITYFORMULACODE) <> 0 Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_REPEATABILITYFORMULACODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Current.Function.TRANSFUNC" Then
                        ' The transfer function code is compared as text, so only the exact text
                        ' "0" counts as unset. The field names also differ, as TRANSFUNC and
                        ' TRANSFUNCTION.
                        If CUR_TRANSFUNCCODE <> Nothing AndAlso CUR_TRANSFUNCCODE <> "0" Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CUR_TRANSFUNCCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Function.TRANSFUNCTION" Then
                        ' For example, a code of "2" gives "CBO-TRANSFERFUNCTION2", while "0"
                        ' shows the stored text.
                        If CLB_TRANSFUNCTIONCODE <> Nothing AndAlso CLB_TRANSFUNCTIONCODE <> "0" Then
                            LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CLB_TRANSFUNCTIONCODE, sVal), LlFieldType.Text)
                        Else
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    ElseIf ObjectName.ToString = "Calibration.Procedure.REJECTIFERROR" Then
                        ' The reject limit is composed from the constant and relative limits
                        ' rather than taken from the record. The unit follows the same error type
                        ' rules as the ERRORTYPE field, and stays empty when the code is unset or
                        ' 0.
                        Dim sErrUnit As String = ""
                        ' The unit is worked out again here rather than read from the ERRORTYPE
                        ' variable, so REJECTIFERROR does not depend on the order of the two
                        ' records in recordArray.
                        If CLB_ERRORTYPECODE <> Nothing Then
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT _
                                Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then 'output
                                    sErrUnit = CalInputUnit
                                Else
                                    sErrUnit = CalOutputUnit
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' Unlike the ERRORTYPE branch, the default argument here is empty
                                ' text, not sVal.
                                sErrUnit = TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "")
                            End If
                        End If
                        ' With both limits set, the text shows both parts. For example, 0.1, 0.5
                        ' and unit "mA" give "0.1 mA + 0.5 % of reading" with the default text.
                        ' The numbers use the current culture's formatting.
                        If CLB_ConstantErrorLimit <> 0 AndAlso CLB_RelativeErrorLimit <> 0 Then
                            sVal = CLB_ConstantErrorLimit.ToString & " " & sErrUnit & " + " & _
                                CLB_RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf CLB_ConstantErrorLimit <> 0 Then
                            ' With only one limit set, only that limit is shown, with the unit or
                            ' the percent-of-reading text.
                            sVal = CLB_ConstantErrorLimit.ToString & " " & sErrUnit
                        ElseIf CLB_RelativeErrorLimit <> 0 Then
                            ' For example, a relative limit of 0.5 alone gives "0.5 % of reading"
                            ' with the default text, and no unit is shown.
                            sVal = CLB_RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        ' When both limits are zero, none of the texts above is built and the
                        ' record's own text is used.
                        LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                    ElseIf ObjectName.ToString = "Current.Procedure.REJECTIFERROR" Then
                        ' This is the Current counterpart. It uses the Current error type code and
                        ' reference side, and the unprefixed ConstantErrorLimit and
                        ' RelativeErrorLimit fields.
                        Dim sErrUnit As String = ""
                        If CUR_ERRORTYPECODE <> Nothing Then
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT _
                                Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then 'output
                                    sErrUnit = CurrentInputUnit
                                Else
                                    sErrUnit = CurrentOutputUnit
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                sErrUnit = TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, "")
                            End If
                        End If
                        ' The limits are compared with 0 as numbers, so a limit of exactly zero
                        ' counts as not set.
                        If ConstantErrorLimit <> 0 AndAlso RelativeErrorLimit <> 0 Then
                            sVal = ConstantErrorLimit.ToString & " " & sErrUnit & " + " & _
                                RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf ConstantErrorLimit <> 0 Then
                            ' For example, a constant limit of 0.1 with an unset error type code
                            ' gives "0.1 " with a trailing space, because sErrUnit stays empty.
                            sVal = ConstantErrorLimit.ToString & " " & sErrUnit
                        ElseIf RelativeErrorLimit <> 0 Then
                            sVal = RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)

                    ElseIf ObjectName.ToString = "Calibration.Results.ADDITIONALERRORSTATUS" Then
                        ' The status code is cast to AdditionalErrorStatuses. Only AdjustmentMade
                        ' and NoAdjustmentRequired print a translated word, and any other status
                        ' prints empty text. An unset code keeps the stored text.
                        If CLB_ADDITIONALERRORSTATUSCODE <> Nothing Then
                            ' The code is converted to AdditionalErrorStatuses and matched against
                            ' only two members.
                            Select Case CType(CLB_ADDITIONALERRORSTATUSCODE, ValtaRa.Constants.AdditionalErrorStatuses)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedAdjust
                                    ' PassedAdjust prints the translation of "adjust_text", with
                                    ' "ADJUST" as the default text.
                                    LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("adjust_text", "ADJUST"), LlFieldType.Text)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedDoNotAdjust
                                    ' PassedDoNotAdjust prints the translation of
                                    ' "do_not_adjust_text", with "DO NOT ADJUST" as the default.
                                    LL.Variables.Add(ObjectName.ToString, TalbedexLang.LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST"), LlFieldType.Text)
                                Case Else
                                    ' Any other status prints empty text, so the stored record
                                    ' text is never shown once a code is set.
                                    LL.Variables.Add(ObjectName.ToString, "", LlFieldType.Text)
                            End Select
                        Else
                            ' An unset status code shows the record's own text.
                            LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                        End If
                    Else
                        ' Any other text or enum field is passed through without translation.
                        LL.Variables.Add(ObjectName.ToString, sVal, LlFieldType.Text)
                    End If

                    'Adjuststatus is a string...
                    'Rejectiferror is a string...

            End Select

            ' When set, this shows a message box naming the field of the current record.
            If bErrFound Then 'show error text only one time
                ' sPrintErr holds the translated caption of the message box.
                Dim sPrintErr As String
                sPrintErr = TalbedexLang.LangMan.GetuniversalText("print_error_caption", "Print error")
                ' The field name is passed for the %1 place in the default text. For example, the
                ' MAXERROR record would give "Error defining field: Calibration.Results.MAXERROR".
                sFieldDescr = TalbedexLang.LangMan.GetDialogText("print_error_dialog", "Error defining field: %1", ObjectName.ToString)
                ' The box is shown without an owner window, unlike the messages in BxAddObjects,
                ' which pass Me.
                MessageBox.Show(sFieldDescr, sPrintErr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Next

        ' creates all object variables with basic datatype for titles
        DefineTitleVariables(recordArray)

    End Sub


#End Region


End Class
