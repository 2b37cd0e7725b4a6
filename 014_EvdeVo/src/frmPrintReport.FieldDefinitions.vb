Imports ValleRo.BxData
Imports TalbedexLang
Imports QualeRia

Partial Public Class frmPrintReport
    Inherits EvdeVo.frmBase

    ''' <summary>
    ''' Defines every List &amp; Label field for one record set from recordArray. In design mode,
    ''' empty values get sample text and the progress bar counts records. Otherwise the print
    ''' progress advances once per call and the fields are printed after the last record. Most
    ''' numeric column fields are added as Text already formatted to a resolution. Result fields are
    ''' added as Numeric and may get a formatted _STRING twin.
    ''' </summary>
    Private Sub DefineFields(ByVal e As combit.ListLabel20.DefineElementsEventArgs, ByVal tempText As String)
        Dim iDefineError As Integer
        Dim i As Integer
        Dim sDefineErr As String
        Dim tmpDateTime As DateTime
        Dim sDateTitle As String
        ' Input, output, set and reset resolutions format the readings of their own side. The
        ' three error resolutions are fallbacks for error fields that have no per-field
        ' resolution. liErrorResolution1 also feeds liTotalUncertaintyDecimals.
        Dim liInputResolution As Integer
        Dim liOutputResolution As Integer
        Dim liSetResolution As Integer
        Dim liResetResolution As Integer
        Dim liErrorResolution1 As Integer
        Dim liSetErrorResolution As Integer
        Dim liResetErrorResolution As Integer
        ' Starts at Integer.MinValue and is passed to PropertyResolutionExists. Every read of it
        ' below sits behind a True result from that call, so the starting value is never sent to a
        ' formatter on an unguarded path.
        Dim liErrorResolution2 As Integer = Integer.MinValue
        ' Both status texts survive across records in this call and are never cleared. Once a
        ' status has been read it replaces every later empty reading on its side, and makes later
        ' empty error fields show the ValueNotAvailable text.
        Dim sInputReadStatus As String = ""
        Dim sOutputReadStatus As String = ""
        ' These five caps limit the decimals of uncertainty fields. Total, expanded and module
        ' serve the process and weighing fields. The two Set caps serve the Switches and
        ' Calibration_Points.Switches fields. Each is filled in the loop from a resolution plus
        ' _uncertaintyDecimals, or from a fixed cap.
        Dim liTotalUncertaintyDecimals As Integer
        Dim liExpandedUncertDecimals As Integer
        Dim liModuleUncertDecimals As Integer
        Dim liSetTotalUncertaintyDecimals As Integer
        Dim liSetExpandedUncertDecimals As Integer

        ' The two modes report progress in different ways. Printing reports a percentage to List &
        ' Label through e.ProgressPercent, while design mode drives the form's own ProgressBar1
        ' and LblLayoutDesc.
        If Not e.IsDesignMode Then
            ' _iProgress is not reset in this method, so it counts calls across record sets.
            Me._iProgress += 1
            ' The value is the share of list items handled so far. Example: the 3rd call with 12
            ' items gives 3 / 12 * 100 = 25. In VB "/" divides as floating point, so the share is
            ' not cut to 0 before the multiplication. The list view must hold at least one item.
            e.ProgressPercent = _iProgress / MyBase.BxObjectListView1.Items.Count * 100
        Else
            ' In design mode the bar is sized to the record count, and PerformStep at 183 advances
            ' it once per record.
            SetProgressBar(recordArray.Length)
            LblLayoutDesc.Text = "Defining Fields"
            ' Refresh repaints the label at once instead of waiting for the next paint, so the
            ' text is visible while the record loop runs.
            LblLayoutDesc.Refresh()
        End If

        ' The CLB_, CUR_, IN_ and OUT_ code members used further down are only read in this
        ' method, never set.
        Call defineProperties()

        ' i counts the records handled in this call so the last one can be recognised outside
        ' design mode. It is set back to 0 again after the fields are printed.
        i = 0
        ' Checked once per call. When _uncertaintyDecimals is not numeric, the fixed caps in the
        ' Else branch at 169 apply to every record.
        Dim bUncertaintyDecimalsNumeric As Boolean = IsNumeric(Me._uncertaintyDecimals)
        'Define TotalUncertaintyDecimals and ExpandedUncertDecimals only if necessary
        liTotalUncertaintyDecimals = 0
        liExpandedUncertDecimals = 0
        liModuleUncertDecimals = 0
        ' The Set pair is filled only for the SWITCH_CALIBRATION event class. Under any other
        ' class these two stay 0 for the whole call.
        liSetTotalUncertaintyDecimals = 0
        liSetExpandedUncertDecimals = 0
        ' An empty list makes the interval-unit fields show their stored text unchanged.
        Dim partsList As New ArrayList
        Dim partsListIMOD As New ArrayList
        Dim partsListSETIMOD As New ArrayList
        Dim partsListRESETIMOD As New ArrayList
        ' Runs before any field of this set is added. Language variables, language fields and
        ' title fields are defined first, and the record fields come after them.
        ClearFields()
        LL_DefineLanguageVariables(Me, e)
        LL_DefineLanguageFields(Me, e)
        DefineTitleFields(recordArray)
        ' The loop reads resolution, status and interval-unit records into locals as it goes.
        ' Later value records are formatted with whatever has been read so far. A resolution or
        ' status record must therefore come before the readings it governs in recordArray. A
        ' reading that comes earlier is formatted with the starting 0, or with the value left by
        ' an earlier record. None of these locals is reset between records, so within one call the
        ' last value read wins.
        For Each rec As RecordObj In recordArray

            ' Resolution, status and unit-code records are matched on rec.Field alone, without the
            ' table name. These are separate If blocks, not an ElseIf chain. A record that matches
            ' one of them still goes on to the type switch below and is defined as an ordinary
            ' field there.
            If rec.Field = "INPUTRESOLUTION" Then
                ' An empty string gives 0. Nothing falls through to the Else branch, where
                ' CType(Nothing, Integer) also gives 0. Any other non-numeric value makes CType
                ' throw.
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString() = "" Then
                    liInputResolution = 0

                Else
                    ' A numeric rec.Value is converted directly. Text must convert to a number or
                    ' CType throws and the method is left.
                    liInputResolution = (CType(rec.Value, Integer))
                End If
            End If

            ' OUTPUTRESOLUTION follows the same rules as INPUTRESOLUTION: empty text gives 0 and
            ' any other text must convert. It formats OUTPUT readings and feeds
            ' liModuleUncertDecimals.
            If rec.Field = "OUTPUTRESOLUTION" Then
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString() = "" Then
                    liOutputResolution = 0

                Else
                    liOutputResolution = (CType(rec.Value, Integer))

                End If
            End If

            If rec.Field = "ERRORVALUERESOL" Then
                ' Unlike the other resolutions, an empty ERRORVALUERESOL keeps the previous value
                ' instead of resetting to 0.
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString().Length > 0 Then
                    ' If the set holds no usable ERRORVALUERESOL record, liErrorResolution1 keeps
                    ' its default of 0. Error fields without a per-field resolution are then
                    ' formatted with 0, and the total uncertainty cap is just
                    ' _uncertaintyDecimals.
                    liErrorResolution1 = (CType(rec.Value, Integer))
                End If
            End If

            ' SETRESOLUTION formats SETVALUE and feeds the set total cap under SWITCH_CALIBRATION.
            ' It uses the same empty-gives-0 rule as the input resolution.
            If rec.Field = "SETRESOLUTION" Then
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString() = "" Then
                    liSetResolution = 0

                Else
                    liSetResolution = (CType(rec.Value, Integer))
                End If
            End If

            ' Like ERRORVALUERESOL, an empty SETERRORVALUERESOL keeps the earlier value. It is the
            ' fallback resolution for SETERRORVALUE and ABSOLUTESETERROR.
            If rec.Field = "SETERRORVALUERESOL" Then
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString().Length > 0 Then
                    liSetErrorResolution = (CType(rec.Value, Integer))
                End If
            End If

            ' RESETRESOLUTION formats RESETVALUE and feeds liSetExpandedUncertDecimals.
            If rec.Field = "RESETRESOLUTION" Then
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString() = "" Then
                    liResetResolution = 0
                Else
                    liResetResolution = (CType(rec.Value, Integer))
                End If
            End If

            ' RESETERRORVALUERESOL is the fallback resolution for RESETERRORVALUE and
            ' ABSOLUTERESETERROR. An empty record keeps the earlier value.
            If rec.Field = "RESETERRORVALUERESOL" Then
                If Not rec.Value Is Nothing AndAlso rec.Value.ToString().Length > 0 Then
                    liResetErrorResolution = (CType(rec.Value, Integer))
                End If
            End If

            ' Input and set status codes write to the same variable. If a set holds both, the one
            ' read later that passes the guard wins.
            If rec.Field = "INPUTREADINGSTATUSCODE" Or rec.Field = "SETREADINGSTATUSCODE" Then
                ' The checks run left to right and short-circuit. Nothing, DBNull and empty text
                ' stop before Trim and CInt run. A trimmed "123" and a code of 0 are then ignored
                ' and never replace a status read earlier. CInt throws on any other non-numeric
                ' text.
                If Not (rec.Value Is Nothing OrElse rec.Value Is System.DBNull.Value OrElse rec.Value.ToString() = "") AndAlso rec.Value.ToString().Trim() <> "123" AndAlso CInt(rec.Value) <> 0 Then
                    ' The code is cast to the ReadingStatuses enum and turned into display text by
                    ' Talbedex. Only the text is kept, not the code.
                    sInputReadStatus = Talbedex.GetReadingStatusText(CType(rec.Value, ValtaRa.Constants.ReadingStatuses))
                End If
            End If

            ' Output and reset status codes share sOutputReadStatus in the same way, so the later
            ' usable one wins.
            If rec.Field = "OUTPUTREADINGSTATUSCODE" Or rec.Field = "RESETREADINGSTATUSCODE" Then
                If Not (rec.Value Is Nothing OrElse rec.Value Is System.DBNull.Value OrElse rec.Value.ToString() = "") AndAlso rec.Value.ToString().Trim() <> "123" AndAlso CInt(rec.Value) <> 0 Then
                    sOutputReadStatus = Talbedex.GetReadingStatusText(CType(rec.Value, ValtaRa.Constants.ReadingStatuses))
                End If
            End If

            If rec.Field = "ICAL_INTERVALUNITCODE" Or rec.Field = "SETCAL_INTERVALUNITCODE" Then
                If Not (rec.Value Is System.DBNull.Value Or rec.Value Is "") Then
                    ' The four interval-unit lists are filled from ';'-separated codes, and their
                    ' names do not follow the field names. ICAL/SETCAL go to partsList,
                    ' OCAL/RESETCAL to partsListIMOD, IMOD/SETMOD to partsListSETIMOD and
                    ' OMOD/RESETMOD to partsListRESETIMOD. The lookups further down use the same
                    ' pairing, so renaming one side means renaming the other.
                    partsList = ParseObjectsFromString(rec.Value.ToString(), ";", 1)
                End If
            End If

            If rec.Field = "OCAL_INTERVALUNITCODE" Or rec.Field = "RESETCAL_INTERVALUNITCODE" Then
                If Not (rec.Value Is System.DBNull.Value Or rec.Value Is "") Then
                    ' Each code record replaces its list with a new one rather than adding to it.
                    ' The last code record of a pair read so far is the one that applies.
                    partsListIMOD = ParseObjectsFromString(rec.Value.ToString(), ";", 1)
                End If
            End If

            If rec.Field = "IMOD_INTERVALUNITCODE" Or rec.Field = "SETMOD_INTERVALUNITCODE" Then
                If Not (rec.Value Is System.DBNull.Value Or rec.Value Is "") Then
                    partsListSETIMOD = ParseObjectsFromString(rec.Value.ToString(), ";", 1)
                End If
            End If

            If rec.Field = "OMOD_INTERVALUNITCODE" Or rec.Field = "RESETMOD_INTERVALUNITCODE" Then
                If Not (rec.Value Is System.DBNull.Value Or rec.Value Is "") Then
                    partsListRESETIMOD = ParseObjectsFromString(rec.Value.ToString(), ";", 1)
                End If
            End If

            ' Recomputed on every record so it picks up the resolutions read earlier in the loop.
            ' Example: INPUTRESOLUTION 3 and _uncertaintyDecimals "2" give
            ' liExpandedUncertDecimals 5. The STANDARD_CALIBRATION branch and the final Else compute the
            ' same values, and SWITCH_CALIBRATION fills only the set/reset pair. The group that is not
            ' filled keeps its starting 0, so uncertainty fields of that group are capped to zero
            ' decimals.
            If bUncertaintyDecimalsNumeric = True Then
                ' EventClassCode is not assigned in this method, so every record in one call takes
                ' the same branch.
                If EventClassCode = ValtaRa.Constants.EventClasses.STANDARD_CALIBRATION Then
                    ' Total uncertainty decimals come from the error-value resolution, not from
                    ' the input one. Example: ERRORVALUERESOL 2 and _uncertaintyDecimals "3" give
                    ' liTotalUncertaintyDecimals 5.
                    liTotalUncertaintyDecimals = liErrorResolution1 + CInt(Me._uncertaintyDecimals)
                    liExpandedUncertDecimals = liInputResolution + CInt(Me._uncertaintyDecimals)
                    ' Module decimals follow the output resolution. Example: OUTPUTRESOLUTION 4
                    ' and _uncertaintyDecimals "2" give liModuleUncertDecimals 6.
                    liModuleUncertDecimals = liOutputResolution + CInt(Me._uncertaintyDecimals)
                ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SWITCH_CALIBRATION Then
                    ' For switches, the set resolution feeds the set total cap and the reset
                    ' resolution feeds the set expanded cap. Example: SETRESOLUTION 1,
                    ' RESETRESOLUTION 2 and _uncertaintyDecimals "2" give 3 and 4.
                    liSetTotalUncertaintyDecimals = liSetResolution + CInt(Me._uncertaintyDecimals)
                    liSetExpandedUncertDecimals = liResetResolution + CInt(Me._uncertaintyDecimals)
                Else
                    liTotalUncertaintyDecimals = liErrorResolution1 + CInt(Me._uncertaintyDecimals)
                    liExpandedUncertDecimals = liInputResolution + CInt(Me._uncertaintyDecimals)
                    liModuleUncertDecimals = liOutputResolution + CInt(Me._uncertaintyDecimals)
                End If
            Else

                ' Fixed caps when _uncertaintyDecimals is not numeric: 7 for STANDARD_CALIBRATION, and 5
                ' for SWITCH_CALIBRATION and every other event class.
                If EventClassCode = ValtaRa.Constants.EventClasses.STANDARD_CALIBRATION Then
                    liTotalUncertaintyDecimals = 7
                    liExpandedUncertDecimals = 7
                    liModuleUncertDecimals = 7
                ElseIf EventClassCode = ValtaRa.Constants.EventClasses.SWITCH_CALIBRATION Then
                    liSetTotalUncertaintyDecimals = 5
                    liSetExpandedUncertDecimals = 5
                Else
                    liTotalUncertaintyDecimals = 5
                    liExpandedUncertDecimals = 5
                    liModuleUncertDecimals = 5
                End If
            End If

            ' Steps the bar for every record in both modes.
            ProgressBar1.PerformStep()

            ' Every comparison below uses this full "Table.Field" name, so renaming a table
            ' changes which branch a record takes.
            Dim sRecRecord As String = rec.Table & "." & rec.Field

            If Not e.IsDesignMode Then
                sDefineErr = ""
            End If
            ' sDefineErr always holds the value text, or "" when the value is Nothing. In design
            ' mode it may be replaced by a sample below.
            If Not rec.Value Is Nothing Then
                ' ToString of DBNull.Value is an empty string, so database nulls take the same
                ' empty paths as Nothing.
                sDefineErr = rec.Value.ToString()
            Else
                sDefineErr = ""
            End If
            ' Design mode only: empty values get sample text so the designer shows every field.
            ' Numbers get "123", Boolean and Byte get "1", dates get 1 January 1900 and anything
            ' else gets "-VALUE-". These samples run through the same formatting below, which is
            ' why several branches test for "123" or "-VALUE-".
            If e.IsDesignMode Then
                ' The switch keys on the type's full name as text. A FieldType such as
                ' System.Int64 or System.Single is not listed, so in design mode it falls to Case
                ' Else and gets "-VALUE-".
                Select Case rec.FieldType.ToString
                    Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                        ' Only an empty value is replaced. A real stored value is shown as it is,
                        ' even in design mode.
                        If sDefineErr = "" Then sDefineErr = "123"
                    Case "System.Boolean", "System.Byte"
                        If sDefineErr = "" Then sDefineErr = "1"
                    Case "System.DateTime"
                        If sDefineErr = "" Then sDefineErr = CStr(New Date(1900, 1, 1))
                    Case Else
                        If sDefineErr = "" Then sDefineErr = "-VALUE-"
                End Select
            End If
            ' Only the four listed numeric names reach the formatting branches. Other numeric
            ' types go to Case Else, where they are handled as text keyed by name.
            Select Case rec.FieldType.ToString
                Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                    ' INPUT is formatted to the input resolution. When rec.Value is empty but
                    ' sDefineErr is not (the design sample), the sample is converted instead so
                    ' the designer shows a formatted number. An empty reading shows the input
                    ' status text, or stays empty when no status has been read.
                    If sRecRecord = "Calibration.Calibration_Points_in_Colums.Process_Instruments.INPUT" Then
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' The field is added as Text with the formatted string, so the
                                ' layout prints exactly this text and applies no number format of
                                ' its own. Rounding follows _bRoundAwayFromZero.
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sInputReadStatus <> "" Then
                                sDefineErr = sInputReadStatus
                            End If
                            ' With no stored value and no status, an empty Text field is still
                            ' added. The layout can therefore reference INPUT in every record.
                            LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'OutputResolution
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.OUTPUT" Then
                        ' OUTPUT mirrors INPUT, using the output resolution and the output status
                        ' text.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liOutputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liOutputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sOutputReadStatus <> "" Then
                                sDefineErr = sOutputReadStatus
                            End If
                            LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'ErrorValue
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ERRORVALUE" Then
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' A per-field resolution takes precedence over ERRORVALUERESOL.
                                ' The sample path at 248 always uses ERRORVALUERESOL.
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            ' An empty error value shows the ValueNotAvailable status text whenever
                            ' either side has a status. With no status it stays empty.
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ERRORLIMIT" Then
                        ' ERRORLIMIT is added twice: as a Numeric field with the raw text, and as
                        ' a _STRING Text field. The _STRING copy is not formatted. It holds the
                        ' raw text or, when empty, the ValueNotAvailable text.
                        LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Numeric)
                        ' The Numeric field above already holds sDefineErr as it was. On the empty
                        ' path it stays empty, even when the _STRING twin gets the status text
                        ' below.
                        If sDefineErr <> "" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'ErrorSignificance
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ERRORSIGNIFICANCE" Then
                        ' This is added before the _STRING twin, so the Numeric field keeps the
                        ' unmodified text whether or not the status text replaces sDefineErr
                        ' below.
                        LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Numeric)
                        If sDefineErr <> "" Then
                            ' The _STRING copy of ERRORSIGNIFICANCE always uses resolution 1,
                            ' whatever the resolution records say. The Numeric field above keeps
                            ' the raw text.
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), 1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ABSOLUTEERROR" Then
                        ' ABSOLUTEERROR follows ERRORVALUE: the per-field resolution first, then
                        ' ERRORVALUERESOL, and the ValueNotAvailable text when empty with a status.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.IUNCERT" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            ' The cap only lowers Resolution. Example with
                            ' liExpandedUncertDecimals 5: a parsed Resolution of 7 becomes 5,
                            ' while a Resolution of 3 stays 3. The text comes from a format string
                            ' built from the final Resolution. An exception here leaves this
                            ' method.
                            If oValue.Resolution > liExpandedUncertDecimals Then
                                oValue.Resolution = liExpandedUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            ' An empty IUNCERT is added as it is. Unlike INPUT, it never looks at
                            ' the read statuses.
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.OUNCERT" Then
                        ' OUNCERT is capped by liModuleUncertDecimals, which comes from
                        ' OUTPUTRESOLUTION.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liModuleUncertDecimals Then
                                oValue.Resolution = liModuleUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.IMODULEUNCERTAINTY" Then
                        ' Unlike IUNCERT and OUNCERT, the module uncertainties are wrapped in Try,
                        ' so text that Value cannot handle is shown unchanged instead of leaving
                        ' the method.
                        If sDefineErr <> "" Then
                            ' The Catch has no filter, so any exception in the Try leads to a
                            ' second Add with the raw text, including one thrown by LL.Fields.Add
                            ' itself.
                            Try
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > liExpandedUncertDecimals Then
                                    oValue.Resolution = liExpandedUncertDecimals
                                End If
                                LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)

                            Catch

                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)

                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.OMODULEUNCERTAINTY" Then
                        ' Same as IMODULEUNCERTAINTY, but capped by the output-side
                        ' liModuleUncertDecimals.
                        If sDefineErr <> "" Then
                            Try
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > liModuleUncertDecimals Then
                                    oValue.Resolution = liModuleUncertDecimals
                                End If
                                LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)

                            Catch

                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.TOTALUNCERT" Then
                        ' TOTALUNCERT and EXPANDEDUNCERTAINTY both cap at
                        ' liTotalUncertaintyDecimals. That cap comes from ERRORVALUERESOL, not
                        ' from the input resolution.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liTotalUncertaintyDecimals Then
                                oValue.Resolution = liTotalUncertaintyDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.EXPANDEDUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liTotalUncertaintyDecimals Then
                                oValue.Resolution = liTotalUncertaintyDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'StDeviation
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ABSOLUTESTDDEVIATION" _
                      Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.STDDEVIATION" Then
                        ' The test is on sDefineErr, so in design mode the "123" sample also
                        ' enters here and is formatted like a stored value.
                        If sDefineErr <> "" Then
                            ' With a per-field resolution, rec.Value is formatted directly.
                            ' Otherwise the value is capped at 5 decimals and written with
                            ' CStr(oValue.Reading), not through a format string built from
                            ' Resolution as the uncertainty fields are.
                            If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                LL.Fields.Add(sRecRecord.ToString(), ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                ' Example: a value parsed with Resolution 8 is lowered to 5, and
                                ' one parsed with 3 stays 3.
                                If oValue.Resolution > 5 Then
                                    oValue.Resolution = 5
                                End If
                                LL.Fields.Add(sRecRecord.ToString(), CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ABSOLUTESTDDEVIATIONOFAVERAGE" Then
                        ' Same rule as the standard deviation fields above: the per-field
                        ' resolution, else a cap of 5 with CStr output.
                        If sDefineErr <> "" Then
                            If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                LL.Fields.Add(sRecRecord.ToString(), ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > 5 Then
                                    oValue.Resolution = 5
                                End If
                                LL.Fields.Add(sRecRecord.ToString(), CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.INPUT" Then
                        ' Weighing readings follow the process-instrument pattern. Only INPUT
                        ' falls back to the input status text when empty.
                        If sDefineErr <> "" Then
                            ' The inner check separates a stored value from the design sample, the
                            ' same way as for the process-instrument INPUT.
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else

                            If sInputReadStatus <> "" Then
                                sDefineErr = sInputReadStatus
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.OUTPUT" Then
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liOutputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liOutputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            ' The weighing OUTPUT also falls back to the output status text when
                            ' empty, mirroring the weighing INPUT on the output side.
                            If sOutputReadStatus <> "" Then
                                sDefineErr = sOutputReadStatus
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.ERRORVALUE" Then
                        ' The weighing ERRORVALUE has the same rules as the process-instrument
                        ' ERRORVALUE.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'Substitution
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.SUBSTITUTIONLOAD" Then
                        ' SUBSTITUTIONLOAD, ADDITIONALWEIGHT and TAREWEIGHT all use the input
                        ' resolution. When empty they show the empty text, never a status.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                ' SUBSTITUTIONLOAD is formatted to the input resolution. The
                                ' design sample takes the same route through the inner Else.
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.ADDITIONALWEIGHT" Then
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'TareWeight
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.TAREWEIGHT" Then
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liInputResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'IUNCERT
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.IUNCERT" Then
                        ' The weighing IUNCERT and IWEIGHTUNCERTAINTY are capped by
                        ' liExpandedUncertDecimals, and OUNCERT by liModuleUncertDecimals, none of
                        ' them inside Try.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liExpandedUncertDecimals Then
                                oValue.Resolution = liExpandedUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'OUNCERT
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.OUNCERT" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liModuleUncertDecimals Then
                                oValue.Resolution = liModuleUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.IWEIGHTUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liExpandedUncertDecimals Then
                                oValue.Resolution = liExpandedUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'EccentricityUncertainty
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.ECCENTRICITYUNCERTAINTY" Then
                        ' The weighing component uncertainties (eccentricity, hysteresis,
                        ' repeatability, no-load resolution, resolution, substitution load) use a
                        ' fixed cap of 7 and CStr output. They do not depend on
                        ' _uncertaintyDecimals.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            ' Example: a parsed Resolution of 9 is lowered to 7, and one of 4
                            ' stays 4. The cap is the same under every event class.
                            If oValue.Resolution > 7 Then
                                oValue.Resolution = 7
                            End If
                            LL.Fields.Add(sRecRecord.ToString, CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'Hysteresis
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.HYSTERESISUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > 7 Then
                                oValue.Resolution = 7
                            End If
                            LL.Fields.Add(sRecRecord.ToString, CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.EXPANDEDUNCERTAINTY" Then
                        ' The weighing EXPANDEDUNCERTAINTY shares liTotalUncertaintyDecimals with
                        ' the process-instrument fields.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liTotalUncertaintyDecimals Then
                                oValue.Resolution = liTotalUncertaintyDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.REPEATABILITYUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > 7 Then
                                oValue.Resolution = 7
                            End If
                            LL.Fields.Add(sRecRecord.ToString, CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'NoLoadResolution
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.NOLOADRESOLUTIONUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > 7 Then
                                oValue.Resolution = 7
                            End If
                            LL.Fields.Add(sRecRecord.ToString, CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'resolution
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.RESOLUTIONUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > 7 Then
                                oValue.Resolution = 7
                            End If
                            LL.Fields.Add(sRecRecord.ToString, CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'SubstitutionLoad
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.SUBSTITUTIONLOADUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > 7 Then
                                oValue.Resolution = 7
                            End If
                            LL.Fields.Add(sRecRecord.ToString, CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Weighing_Instruments.ABSOLUTEERROR" Then
                        ' The weighing ABSOLUTEERROR has the same rules as ERRORVALUE.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liErrorResolution1, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'set INPUT
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETVALUE" Then
                        ' For switches, the set point takes the input role: SETRESOLUTION for
                        ' formatting and the input status text when empty.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then

                                ' The set point is formatted with liSetResolution, which is filled
                                ' only by SETRESOLUTION records read earlier in the set. With none
                                ' read it is 0.
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liSetResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liSetResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sInputReadStatus <> "" Then
                                sDefineErr = sInputReadStatus
                            End If
                            LL.Fields.Add(sRecRecord.ToString(), sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'reset OUTPUT
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETVALUE" Then
                        ' The reset point takes the output role: RESETRESOLUTION and the output
                        ' status text.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then

                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liResetResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liResetResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            If sOutputReadStatus <> "" Then
                                sDefineErr = sOutputReadStatus
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'set Error
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETERRORVALUE" Then
                        ' Set errors fall back to SETERRORVALUERESOL unless a per-field resolution
                        ' exists. An empty value with a status on either side shows ValueNotAvailable.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    ' SETERRORVALUERESOL keeps its earlier value on empty records.
                                    ' A set with no such record formats set errors with 0.
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liSetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liSetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'reset Error
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETERRORVALUE" Then
                        ' Reset errors fall back to RESETERRORVALUERESOL.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    ' RESETERRORVALUERESOL is used here only when no per-field
                                    ' resolution exists for RESETERRORVALUE.
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liResetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If

                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liResetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.ABSOLUTESETERROR" Then
                        ' The absolute set error uses the same resolutions as SETERRORVALUE.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liSetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If

                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liSetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'reset Error
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.ABSOLUTERESETERROR" Then
                        ' The absolute reset error uses the same resolutions as RESETERRORVALUE.
                        If sDefineErr <> "" Then
                            If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liResetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Else
                                LL.Fields.Add(sRecRecord.ToString, ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), liResetErrorResolution, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            If sInputReadStatus <> "" Or sOutputReadStatus <> "" Then
                                sDefineErr = Talbedex.GetReadingStatusText(ValtaRa.Constants.ReadingStatuses.ValueNotAvailable)
                            End If

                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'set TOTAL UNCERT
                    ElseIf sRecRecord = "Calibration.Calibration_Points_in_Colums.Switches.SETUNCERT" Then
                        ' Set-side uncertainties cap at liSetTotalUncertaintyDecimals and
                        ' reset-side ones at liSetExpandedUncertDecimals. Both are filled only for
                        ' the SWITCH_CALIBRATION event class and stay 0 for any other class.
                        If sDefineErr <> "" Then
                            ' Example: under STANDARD_CALIBRATION liSetTotalUncertaintyDecimals
                            ' stays 0, so any parsed Resolution above 0 is lowered to 0.
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liSetTotalUncertaintyDecimals Then
                                oValue.Resolution = liSetTotalUncertaintyDecimals
                            End If
                            ' sRecRecord is passed without ToString here. ToString on a String
                            ' returns the same text, so the field key matches the one the other
                            ' branches would build.
                            LL.Fields.Add(sRecRecord, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Calibration_Points_in_Colums.Switches.RESETUNCERT" Then
                        ' RESETUNCERT derives its cap from RESETRESOLUTION.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liSetExpandedUncertDecimals Then
                                oValue.Resolution = liSetExpandedUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETMODULEUNCERTAINTY" Then
                        ' The switch module uncertainties are wrapped in Try and fall back to the
                        ' raw text, like the process-instrument ones.
                        If sDefineErr <> "" Then
                            Try
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > liSetTotalUncertaintyDecimals Then
                                    oValue.Resolution = liSetTotalUncertaintyDecimals
                                End If
                                LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                            Catch
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETMODULEUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Try
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > liSetExpandedUncertDecimals Then
                                    oValue.Resolution = liSetExpandedUncertDecimals
                                End If
                                LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                            Catch
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETEXPANDEDUNCERTAINTY" Then
                        ' SETEXPANDEDUNCERTAINTY shares the set-side cap with SETUNCERT.
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liSetTotalUncertaintyDecimals Then
                                oValue.Resolution = liSetTotalUncertaintyDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETEXPANDEDUNCERTAINTY" Then
                        If sDefineErr <> "" Then
                            Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                            If oValue.Resolution > liSetExpandedUncertDecimals Then
                                oValue.Resolution = liSetExpandedUncertDecimals
                            End If
                            LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.ABSOLUTESETSTDDEVIATIONOFAVERAGE" _
                     Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.ABSOLUTERESETSTDDEVIATIONOFAVERAGE" Then
                        ' Switch deviation and deadband fields: the per-field resolution first,
                        ' otherwise a cap of 5 with CStr output.
                        If sDefineErr <> "" Then
                            ' Each set/reset pair shares one branch, but PropertyResolutionExists
                            ' is asked with the record's own full name. Set and reset can
                            ' therefore still get different per-field resolutions.
                            If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                LL.Fields.Add(sRecRecord.ToString(), ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > 5 Then
                                    oValue.Resolution = 5
                                End If
                                LL.Fields.Add(sRecRecord.ToString(), CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.ABSOLUTESETSTDDEVIATION" _
                      Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.ABSOLUTERESETSTDDEVIATION" Then
                        If sDefineErr <> "" Then
                            If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                LL.Fields.Add(sRecRecord.ToString(), ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > 5 Then
                                    oValue.Resolution = 5
                                End If
                                LL.Fields.Add(sRecRecord.ToString(), CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETSTDDEVIATION" _
                       Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETSTDDEVIATION" Then
                        If sDefineErr <> "" Then
                            If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                LL.Fields.Add(sRecRecord.ToString(), ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > 5 Then
                                    oValue.Resolution = 5
                                End If
                                LL.Fields.Add(sRecRecord.ToString(), CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'deadband
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.DEADBAND" _
                       Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.DEADBANDSTDDEVIATION" Then
                        ' DEADBAND and DEADBANDSTDDEVIATION follow the same rule: the per-field
                        ' resolution first, otherwise a cap of 5 written with CStr.
                        If sDefineErr <> "" Then
                            If Me.PropertyResolutionExists(sRecRecord.ToString, liErrorResolution2) Then
                                LL.Fields.Add(sRecRecord.ToString(), ValtaRa.Value.FormatByResolution(CType(rec.Value, Double), liErrorResolution2, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                            Else
                                Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                If oValue.Resolution > 5 Then
                                    oValue.Resolution = 5
                                End If
                                LL.Fields.Add(sRecRecord.ToString(), CStr(oValue.Reading), combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    Else
                        ' The adjust values are multiplied by 100, so 0.25 becomes 25. Empty text
                        ' and the design sample "123" are left unscaled; a stored 123 is scaled.
                        ' The string is parsed and written back with the current culture. The
                        ' Numeric field added next holds the scaled text.
                        If sDefineErr.Trim().Length > 0 AndAlso Not (e.IsDesignMode AndAlso (rec.Value Is Nothing OrElse rec.Value.ToString() = "")) AndAlso (sRecRecord.ToString().Contains("ADJUSTTOERROR") _
                            Or sRecRecord.ToString().Contains("ADJUSTIFERROR") Or sRecRecord.ToString().Contains("DONTADJUSTIFERROR")) Then
                            ' The name test matches anywhere in the full name, whatever its table,
                            ' once no earlier branch has matched. DONTADJUSTIFERROR names are also
                            ' matched by the ADJUSTIFERROR test, so all three kinds are scaled the
                            ' same way.
                            sDefineErr = (CType(sDefineErr, Double) * 100).ToString
                        End If
                        ' Every numeric field not handled above ends here as a Numeric field with
                        ' its raw text. The branches below only add a _STRING twin.
                        LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Numeric)

                        'ADD aDDITIONAL STRING FIELD WITH FORMATTING ACCORDING TO THE RESOLUTION FROM XML FILE
                        If sRecRecord.ToString = "Calibration.Results.SCAMINIMUMWEIGHTSTDDEVIATION" _
                           Or sRecRecord.ToString = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" Or sRecRecord.ToString = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Or sRecRecord.ToString = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Or sRecRecord.ToString = "Calibration.Results.SCATHEORETICALMINWEIGHT" _
                           Or sRecRecord.ToString = "Calibration.Results.SCACALCULATEDMINWEIGHT" Or sRecRecord.ToString = "Calibration.Results.SCAREPEATABILITYSTDDEVLIMIT" Or sRecRecord.ToString = "Calibration.Results.SWSTDDEVSETPOINT" _
                           Or sRecRecord.ToString = "Calibration.Results.SWSTDDEVOFAVERAGEDEADBAND" Or sRecRecord.ToString = "Calibration.Results.SWSTDDEVOFAVERAGERESETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWSTDDEVDEADBAND" _
                           Or sRecRecord.ToString = "Calibration.Results.SWSTDDEVOFAVERAGESETPOINT" Or sRecRecord.ToString = "Calibration.Results.SCAREPEATABILITYSTDDEVIATION" Or sRecRecord.ToString = "Calibration.Results.SWAVERAGEDEADBAND" _
                           Or sRecRecord.ToString = "Calibration.Results.SWMINIMUMDEADBAND" Or sRecRecord.ToString = "Calibration.Results.SWRESETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWMINIMUMSETPOINT" _
                           Or sRecRecord.ToString = "Calibration.Results.SWSETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWMINIMUMRESETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWMINIMUMDEADBAND" _
                           Or sRecRecord.ToString = "Calibration.Results.SWMAXIMUMSETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWAVERAGERESETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWAVERAGESETPOINT" _
                           Or sRecRecord.ToString = "Calibration.Results.SWMAXIMUMRESETPOINT" Or sRecRecord.ToString = "Calibration.Results.SWMAXIMUMDEADBAND" Or sRecRecord.ToString = "Calibration.Results.SWSTDDEVRESETPOINT" Then

                            ' The _STRING twin is defined for every listed name, formatted or
                            ' empty, so the layout can reference it in each record.
                            If sDefineErr <> "" Then
                                Dim oValue As ValtaRa.Value
                                ' Example: a stored value for SWSETPOINT, with no per-field
                                ' resolution, is built from the typed rec.Value and gets
                                ' Resolution 5 below.
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    ' Of the names in the list, only
                                    ' Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT contains
                                    ' "Current.". It is rounded with
                                    ' Value.UseAwayFromZeroRounding, while the Calibration names
                                    ' use _bRoundAwayFromZero.
                                    If sRecRecord.ToString.Contains("Current.") Then
                                        ' The typed rec.Value is used when present. sDefineErr is
                                        ' parsed only when rec.Value is empty, which is the
                                        ' design-sample case.
                                        oValue = New ValtaRa.Value(CDbl(rec.Value), ValtaRa.Value.UseAwayFromZeroRounding)
                                    Else
                                        oValue = New ValtaRa.Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                    End If
                                Else
                                    If sRecRecord.ToString.Contains("Current.") Then
                                        ' On the design-sample path the text is parsed with the
                                        ' same rounding choice as the typed path above.
                                        oValue = New ValtaRa.Value(sDefineErr, ValtaRa.Value.UseAwayFromZeroRounding)
                                    Else
                                        oValue = New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                    End If
                                End If

                                ' Resolution order: the per-field resolution first, then the
                                ' field's own CLB_/CUR_ resolution member, then 5. Unlike the caps
                                ' on the column fields, Resolution is assigned outright here, so
                                ' it can add decimals as well as remove them.
                                If PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                    oValue.Resolution = liErrorResolution2
                                Else
                                    ' SCAMINIMUMWEIGHTUNCERTAINTY and the Calibration limit share
                                    ' CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL, so the value and its
                                    ' limit get the same resolution.
                                    If sRecRecord.ToString = "Calibration.Results.SCAMINIMUMWEIGHTUNCERTAINTY" _
                                            Or sRecRecord.ToString = "Calibration.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then
                                        oValue.Resolution = CLB_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                                    ElseIf sRecRecord.ToString = "Current.Procedure.SCAMINIMUMWEIGHTUNCERTLIMIT" Then
                                        oValue.Resolution = CUR_SCAMINIMUMWEIGHTUNCERTLIMITRESOL
                                    ElseIf sRecRecord.ToString = "Calibration.Results.SCATHEORETICALMINWEIGHT" Then
                                        oValue.Resolution = CLB_SCATHEORETICALMINWEIGHTRESOL
                                    ElseIf sRecRecord.ToString = "Calibration.Results.SCACALCULATEDMINWEIGHT" Then
                                        oValue.Resolution = CLB_SCACALCULATEDMINWEIGHTRESOL
                                    Else
                                        ' Every other name in the list, including the switch set,
                                        ' reset and deadband results and the standard deviations,
                                        ' falls back to 5.
                                        oValue.Resolution = 5
                                    End If
                                End If
                                ' The text of these result twins comes from oValue.ToString, not
                                ' from a format string built from Resolution as on the column
                                ' fields.
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)
                            Else                                                                                                                                    'Else part and Format in case Value is nothing
                                ' On the empty path the twin gets the empty text. No read-status
                                ' fallback applies to result fields.
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If

                        ElseIf sRecRecord.ToString = "Calibration.Results.SWMAXSETERR" Or sRecRecord.ToString = "Calibration.Results.SWMAXRESETERR" _
                          Or sRecRecord.ToString = "Calibration.Results.SWMAXPOSRESETERR" Or sRecRecord.ToString = "Calibration.Results.SWMAXPOSSETERR" _
                          Or sRecRecord.ToString = "Calibration.Results.SWMAXNEGRESETERR" Or sRecRecord.ToString = "Calibration.Results.SWMAXNEGSETERR" _
                          Or sRecRecord.ToString = "Calibration.Results.SWAVGSETERROR" Or sRecRecord.ToString = "Calibration.Results.SWAVGRESETERROR" Then
                            ' Switch result errors use the per-field resolution, then
                            ' CLB_ERRORRESOLUTIONCODE, then 5.
                            If sDefineErr <> "" Then
                                Dim oValue As ValtaRa.Value
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    oValue = New ValtaRa.Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                Else
                                    oValue = New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                End If


                                If PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                    oValue.Resolution = liErrorResolution2
                                Else
                                    ' A CLB_ERRORRESOLUTIONCODE that compares equal to Nothing (0
                                    ' for a numeric type, empty for a string) falls back to 5
                                    ' decimals here and to 3 for MAXERROR.
                                    If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                        ' CLB_ERRORRESOLUTIONCODE is assigned as it stands: a code
                                        ' of 2 sets Resolution 2. The same member serves the
                                        ' switch result errors and MAXERROR.
                                        oValue.Resolution = CLB_ERRORRESOLUTIONCODE
                                    Else
                                        oValue.Resolution = 5
                                    End If
                                End If

                                LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)
                            Else                                                                                                                                    'Else part and Format in case Value is nothing
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If


                        ElseIf sRecRecord.ToString = "Calibration.Results.MAXERROR" Then
                            If sDefineErr <> "" Then
                                Dim oValue As ValtaRa.Value
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    oValue = New ValtaRa.Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                Else
                                    oValue = New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                End If


                                If PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                    oValue.Resolution = liErrorResolution2
                                Else
                                    If CLB_ERRORRESOLUTIONCODE <> Nothing Then
                                        oValue.Resolution = CLB_ERRORRESOLUTIONCODE
                                    Else
                                        oValue.Resolution = 3
                                    End If
                                End If
                                ' When CLB_USP41REPEATABILITY is True and the repeat type is
                                ' Repeatability, the maximum error goes to
                                ' SCAMAXACCURACYERROR_STRING and MAXERROR_STRING is Nothing.
                                ' Otherwise it is the other way round. Both fields are defined on
                                ' every path, including the empty one below, so a layout can
                                ' reference either in every record.
                                If CLB_USP41REPEATABILITY = True AndAlso CLB_REPEATTYPE = ValtaRa.Constants.RepeatTypes.Repeatability Then
                                    ' This text is formatted from sDefineErr with
                                    ' CLB_SCAREPACCURACYLIMITRESOL. The per-field resolution and
                                    ' CLB_ERRORRESOLUTIONCODE applied to oValue above have no
                                    ' effect on it.
                                    LL.Fields.Add("Calibration.Results.SCAMAXACCURACYERROR_STRING", ValtaRa.Value.FormatByResolution(CType(sDefineErr, Double), CLB_SCAREPACCURACYLIMITRESOL, _bRoundAwayFromZero), combit.ListLabel20.LlFieldType.Text)
                                    LL.Fields.Add(sRecRecord.ToString & "_STRING", Nothing, combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)
                                    LL.Fields.Add("Calibration.Results.SCAMAXACCURACYERROR_STRING", Nothing, combit.ListLabel20.LlFieldType.Text)
                                End If

                            Else                                                                                                                                    'Else part and Format in case Value is nothing
                                ' On the empty path both twins get the same text, whatever
                                ' CLB_USP41REPEATABILITY and CLB_REPEATTYPE are.
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                                LL.Fields.Add("Calibration.Results.SCAMAXACCURACYERROR_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If


                        ElseIf sRecRecord.ToString = "Calibration.Results.AVERAGESPANERROR" Or sRecRecord.ToString = "Calibration.Results.AVERAGEZEROERROR" _
                          Or sRecRecord.ToString = "Calibration.Results.MAXIMUMHYSTERESIS" Or sRecRecord.ToString = "Calibration.Results.MAXIMUMNONLINEARITY" Then
                            ' These four results get 3 decimals unless a per-field resolution
                            ' exists. No CLB_ resolution is consulted.
                            If sDefineErr <> "" Then
                                Dim oValue As ValtaRa.Value
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    oValue = New ValtaRa.Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                Else
                                    oValue = New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                End If

                                If PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                    oValue.Resolution = liErrorResolution2
                                Else
                                    oValue.Resolution = 3
                                End If

                                LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)
                            Else                                                                                                                                    'Else part and Format in case Value is nothing
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If
                        ElseIf sRecRecord.ToString = "Calibration.Results.ICALIBTEMP" Or sRecRecord.ToString = "Calibration.Results.OCALIBTEMP" Or sRecRecord.ToString = "Calibration.Results.RJTEMP" _
                          Or sRecRecord.ToString = "Calibration.Results.DEVTEMP" Or sRecRecord.ToString = "Calibration.Results.ENVTEMP" Or sRecRecord.ToString = "Calibration.Results.ENVHUMI" _
                          Or sRecRecord.ToString = "Calibration.Results.ENVPRESSURE" Or sRecRecord.ToString = "Calibration.Results.ENVTEMPAFTER" Then
                            ' Temperatures and environment values get a formatted _STRING only
                            ' when a per-field resolution exists. Otherwise the _STRING holds the
                            ' raw text.
                            If sDefineErr <> "" AndAlso PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                Dim oValue As ValtaRa.Value
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    oValue = New ValtaRa.Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                Else
                                    oValue = New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                End If

                                ' Resolution is set outright from the per-field value. Example:
                                ' ENVTEMP with a per-field resolution of 1 gets Resolution 1,
                                ' whether the value had more or fewer decimals.
                                oValue.Resolution = liErrorResolution2
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)

                            Else
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If

                        ElseIf sRecRecord.ToString = "Calibration.Procedure.SCAREPACCURACYLIMIT" Then
                            If sDefineErr <> "" Then
                                Dim oValue As ValtaRa.Value
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    oValue = New ValtaRa.Value(CDbl(rec.Value), _bRoundAwayFromZero)
                                Else
                                    oValue = New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                End If

                                If PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                    oValue.Resolution = liErrorResolution2
                                Else
                                    ' A CLB_SCAREPACCURACYLIMITRESOL of 0 counts as unset and
                                    ' gives 2 decimals, so a resolution of 0 cannot be chosen
                                    ' through this member.
                                    If CLB_SCAREPACCURACYLIMITRESOL <> 0 Then
                                        oValue.Resolution = CLB_SCAREPACCURACYLIMITRESOL
                                    Else
                                        oValue.Resolution = 2
                                    End If

                                End If

                                LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)
                            Else                                                                                     'Else part and Format in case Value is nothing
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If

                        ElseIf sRecRecord.ToString = "Current.Procedure.SCAREPACCURACYLIMIT" Then
                            If sDefineErr <> "" Then
                                Dim oValue As ValtaRa.Value
                                If Not rec.Value Is Nothing AndAlso rec.Value.ToString.Length > 0 Then
                                    ' The Current variant always rounds with
                                    ' Value.UseAwayFromZeroRounding, whatever _bRoundAwayFromZero
                                    ' is.
                                    oValue = New ValtaRa.Value(CDbl(rec.Value), ValtaRa.Value.UseAwayFromZeroRounding)
                                Else
                                    oValue = New ValtaRa.Value(sDefineErr, ValtaRa.Value.UseAwayFromZeroRounding)
                                End If

                                If PropertyResolutionExists(sRecRecord, liErrorResolution2) Then
                                    oValue.Resolution = liErrorResolution2
                                Else
                                    ' The Current variant uses CUR_SCAREPACCURACYLIMITRESOL with
                                    ' the same rule: 0 counts as unset and gives 2.
                                    If CUR_SCAREPACCURACYLIMITRESOL <> 0 Then
                                        oValue.Resolution = CUR_SCAREPACCURACYLIMITRESOL
                                    Else
                                        oValue.Resolution = 2
                                    End If

                                End If

                                LL.Fields.Add(sRecRecord.ToString & "_STRING", oValue.ToString, combit.ListLabel20.LlFieldType.Text)
                            Else                                                                                     'Else part and Format in case Value is nothing
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If

                        Else
                            'ADD aDDITIONAL STRING FIELD FOR OTHER REAL NUMBERS WHEN LISTED IN XML FILE (IsStringVariableNeeded checks if listed) AND CREATE STRINGS WITHOUT FORMATTING
                            If IsStringVariableNeeded(sRecRecord.ToString) Then
                                LL.Fields.Add(sRecRecord.ToString & "_STRING", sDefineErr, combit.ListLabel20.LlFieldType.Text)    '<-- It's a Value, but adding it as a string without resolution so the resolution format as defined in the XML file will always be the same as in the doc
                            End If

                        End If
                    End If

                Case "System.Boolean", "System.Byte"
                    ' Boolean and Byte values are passed as their raw text. In design mode an
                    ' empty one becomes "1".
                    LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Boolean)

                Case "System.DateTime"
                    ' Date fields are sent as an OLE date from DateToJulian. Only the six time
                    ' fields below also get a _STRING with the time-zone offset.
                    If Not rec.Value Is Nothing AndAlso rec.Value.ToString() <> "" Then
                        ' CDate parses a string value with the current culture, and a DateTime
                        ' value is passed through.
                        tmpDateTime = CDate(rec.Value)
                        ' tmpDateTime is assigned here before each use, so no value from an
                        ' earlier record carries into this one.
                        LL.Fields.Add(sRecRecord.ToString, DateToJulian(tmpDateTime).ToString(), combit.ListLabel20.LlFieldType.Date_OLE)
                        If sRecRecord.ToString = "Calibration.Results.REPEATTIME" Or sRecRecord.ToString = "Calibration.Results.EVENTTIME" Then
                            ' Each time field is paired with its own stored UTC value. Only
                            ' REPEATTIME and EVENTTIME honour CLB_SHOWDATEONLY; the others always
                            ' pass False.
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(tmpDateTime, CLB_UTCTIME, _showUTCOffset, CLB_SHOWDATEONLY), combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Calibration.Results.SIGNTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(tmpDateTime, CLB_SIGNUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Calibration.Results.SAVETIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(tmpDateTime, CLB_SAVEUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Calibration.Results.LOCKEDTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(tmpDateTime, CLB_LOCKEDUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Current.Position.STATUSTIME" Then
                            ' Current.Position and Current.Device each have their own STATUSTIME
                            ' key, paired with CUR_POS_STATUSUTCTIME and CUR_DEV_STATUSUTCTIME.
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(tmpDateTime, CUR_POS_STATUSUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Current.Device.STATUSTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(tmpDateTime, CUR_DEV_STATUSUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.Text)
                        End If
                    Else
                        ' An empty date is defined with type Date and empty content rather than
                        ' Date_OLE. The _STRING twins are still defined, empty, so the layout can
                        ' reference them in every record.
                        LL.Fields.Add(sRecRecord.ToString(), "", combit.ListLabel20.LlFieldType.Date)
                        If sRecRecord.ToString = "Calibration.Results.REPEATTIME" Or sRecRecord.ToString = "Calibration.Results.EVENTTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Calibration.Results.SIGNTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Calibration.Results.SAVETIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Calibration.Results.LOCKEDTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Current.Position.STATUSTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        ElseIf sRecRecord.ToString = "Current.Device.STATUSTIME" Then
                            LL.Fields.Add(sRecRecord.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.Text)
                        End If
                    End If
                    '////Unit resolution Fields
                Case Else
                    If sRecRecord.ToString = "Calibration.Procedure.ERRORTYPE" Then
                        If CLB_ERRORTYPECODE <> Nothing Then
                            ' Error type code -200 shows the unit of the reference side. Any other
                            ' non-zero code is translated through "CBO-FORMULA" & code, and 0
                            ' shows the stored text.
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                ' Both INPUT and PROJECTEDINPUT select the input unit. Every other
                                ' reference side selects the output unit.
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then '(IO) or input
                                    LL.Fields.Add(sRecRecord.ToString, CalInputUnit, combit.ListLabel20.LlFieldType.Text)

                                Else
                                    LL.Fields.Add(sRecRecord.ToString, CalOutputUnit, combit.ListLabel20.LlFieldType.Text)
                                End If

                            Else
                                If CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                    ' Example: code 3 looks up the key "CBO-FORMULA3".
                                    LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                                End If
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'Current.Procedure.ERRORTYPE
                    ElseIf sRecRecord.ToString = "Current.Procedure.ERRORTYPE" Then
                        ' The Current variant reads CurrentReferenceSideOut and the Current units
                        ' instead of the Cal ones.
                        If CUR_ERRORTYPECODE <> Nothing Then
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then '(IO) or input
                                    LL.Fields.Add(sRecRecord.ToString, CurrentInputUnit, combit.ListLabel20.LlFieldType.Text)

                                Else
                                    LL.Fields.Add(sRecRecord.ToString, CurrentOutputUnit, combit.ListLabel20.LlFieldType.Text)
                                End If

                            Else
                                If CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                    LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                                Else
                                    LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                                End If
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord = "Current.Function.IN_DIOMETHOD" Then
                        ' Code fields are shown as translated text, keyed by prefix & code: code 2
                        ' gives "CBO-DIOMETHOD2". sDefineErr goes in the second argument, the slot
                        ' other calls here fill with fallback text such as "Print error". A code
                        ' that compares equal to Nothing shows the stored text. The same pattern
                        ' repeats for the code fields that follow.
                        If IN_DIOMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & IN_DIOMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_DIOMETHOD" Then
                        If OUT_DIOMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & OUT_DIOMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_CATEGORY" Then
                        If IN_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & IN_CATEGORYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_CATEGORY" Then
                        If OUT_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & OUT_CATEGORYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_QUANTITY" Then
                        If IN_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & IN_QUANTITYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_QUANTITY" Then
                        If OUT_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & OUT_QUANTITYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_PRESSURETYPE" Then
                        If IN_PTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & IN_PTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_PRESSURETYPE" Then
                        If OUT_PTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & OUT_PTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_WIRECOUNT" Then
                        If IN_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_WIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_WIRECOUNT" Then
                        If OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_WIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_RJMODE" Then
                        If IN_RJMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-RJMODE" & IN_RJMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_RJMODE" Then
                        If OUT_RJMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-RJMODE" & OUT_RJMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_WAVEFORM" Then
                        If IN_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & IN_WAVEFORMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_WAVEFORM" Then
                        If OUT_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & OUT_WAVEFORMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_EXTWIRECOUNT" Then
                        If IN_EXTWIRECOUNTCODE <> Nothing Then
                            ' Extended wire counts share the CBO-WIRECOUNT prefix with the plain
                            ' wire counts, so the same code gives the same text.
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_EXTWIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_EXTWIRECOUNT" Then
                        If OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_EXTWIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.IN_CONTACTTYPE" Then
                        If IN_CONTACTTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & IN_CONTACTTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.OUT_CONTACTTYPE" Then
                        If OUT_CONTACTTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & OUT_CONTACTTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.IN_DIOMETHOD" Then
                        If CLB_IN_DIOMCODE <> Nothing Then
                            ' The Calibration.Function keys read the CLB_ members, while the
                            ' Current.Function keys above read the IN_/OUT_ members without a
                            ' prefix.
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_IN_DIOMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_DIOMETHOD" Then
                        If CLB_OUT_DIOMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_OUT_DIOMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.IN_CATEGORY" Then
                        If CLB_IN_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & CLB_IN_CATEGORYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_CATEGORY" Then
                        If CLB_OUT_CATEGORYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CATEGORY" & CLB_OUT_CATEGORYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord = "Calibration.Function.IN_QUANTITY" Then
                        If CLB_IN_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & CLB_IN_QUANTITYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord = "Calibration.Function.OUT_QUANTITY" Then
                        If CLB_OUT_QUANTITYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-QUANTITY" & CLB_OUT_QUANTITYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord = "Calibration.Function.IN_PRESSTYPE" Then
                        ' The Calibration key is IN_PRESSTYPE while the Current key is
                        ' IN_PRESSURETYPE. Both look up CBO-PRESSTYPE, and the key text must match
                        ' exactly for a record to take this branch.
                        If CLB_IN_PTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_IN_PTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_PRESSTYPE" Then
                        If CLB_OUT_PTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_OUT_PTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.IN_WIRECOUNT" Then
                        If CLB_IN_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_WIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_WIRECOUNT" Then
                        If CLB_OUT_WIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_WIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.IN_RJMODE" Then
                        If CLB_IN_RJMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-RJMODE" & CLB_IN_RJMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_RJMODE" Then
                        If CLB_OUT_RJMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-RJMODE" & CLB_OUT_RJMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.IN_WAVEFORM" Then
                        If CLB_IN_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_IN_WAVEFORMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_WAVEFORM" Then
                        If CLB_OUT_WAVEFORMCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_OUT_WAVEFORMCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.IN_EXTWIRECOUNT" Then
                        If CLB_IN_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_EXTWIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_EXTWIRECOUNT" Then
                        If CLB_OUT_EXTWIRECOUNTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_EXTWIRECOUNTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord = "Calibration.Function.IN_CONTACTTYPE" Then
                        If CLB_IN_CONTACTTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_IN_CONTACTTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.OUT_CONTACTTYPE" Then
                        If CLB_OUT_CONTACTTYPECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_OUT_CONTACTTYPECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.INTERVALUNIT" Then
                        If CUR_INTERVALUNITCODE <> Nothing Then
                            ' Interval units use the CBO-MEASUNIT prefix, which the delay and time
                            ' units further down share.
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_INTERVALUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.INTERVALUNIT" Then
                        If CLB_INTERVALUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_INTERVALUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.ACCEPTANCE" Then
                        If CUR_ACCEPTANCECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-ACCEPTANCE" & CUR_ACCEPTANCECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.ACCEPTANCE" Then
                        If CLB_ACCEPTANCECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-ACCEPTANCE" & CLB_ACCEPTANCECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.LOOPSUPPLY" Then
                        If CUR_LOOPSUPPLYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_LOOPSUPPLYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.LOOPSUPPLY" Then
                        If CLB_LOOPSUPPLYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_LOOPSUPPLYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.INPUTLOOPSUPPLY" Then
                        If CUR_INPUTLOOPSUPPLYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_INPUTLOOPSUPPLYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.INPUTLOOPSUPPLY" Then
                        If CLB_INPUTLOOPSUPPLYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_INPUTLOOPSUPPLYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.REFERENCESIDE" Then
                        If CUR_REFERENCESIDECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-REFERENCESIDE" & CUR_REFERENCESIDECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.REFERENCESIDE" Then
                        If CLB_REFERENCESIDECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-REFERENCESIDE" & CLB_REFERENCESIDECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.STARTDATE" Then
                        ' The Current key is STARTDATE while the Calibration key is STARTDATEMODE.
                        ' Both read a STARTDATEMODE code under the CBO-STARTDATEMODE prefix.
                        If CUR_STARTDATEMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-STARTDATEMODE" & CUR_STARTDATEMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.STARTDATEMODE" Then
                        If CLB_STARTDATEMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-STARTDATEMODE" & CLB_STARTDATEMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.INTERVALMODE" Then
                        If CUR_INTERVALMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-INTERVALMODE" & CUR_INTERVALMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.INTERVALMODE" Then
                        If CLB_INTERVALMODECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-INTERVALMODE" & CLB_INTERVALMODECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.SWSETERRDIR" Then
                        ' Current uses the keys SWSETERRDIR and SWRESETSERRDIR, and Calibration
                        ' uses SWSETERRORDIRECTION and SWRESETERRORDIRECTION. All four share the
                        ' CBO-SWERRORDIRECTION prefix.
                        If CUR_SWSETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWSETERRDIRCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.SWSETERRORDIRECTION" Then
                        If CLB_SWSETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWSETERRDIRCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Procedure.SWRESETSERRDIR" Then
                        If CUR_SWRESETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWRESETERRDIRCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Procedure.SWRESETERRORDIRECTION" Then
                        If CLB_SWRESETERRDIRCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWRESETERRDIRCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                        '  --- handles string values cal intervalunit and error status
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.ICAL_INTERVALUNIT" _
                        Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETCAL_INTERVALUNIT" Then
                        ' Only real text goes through the unit list. Empty text and the samples
                        ' "-VALUE-" and "-Text-" pass through unchanged. An empty list (no codes
                        ' read yet) also passes the text through.
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            ' partsList holds the codes from the last ICAL/SETCAL code record read
                            ' so far. That code record must come before this text record in
                            ' recordArray for the list to apply.
                            If partsList.Count > 0 Then
                                Dim ProcessedText As String
                                ProcessedText = sGetUnitList(partsList, sDefineErr)
                                LL.Fields.Add(sRecRecord.ToString, ProcessedText, combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            ' Exit Select leaves only the type switch. The iDefineError check and
                            ' the print step below still run for this record.
                            Exit Select
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.IMOD_INTERVALUNIT" _
                        Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.SETMOD_INTERVALUNIT" Then
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            ' IMOD/SETMOD use partsListSETIMOD, matching the fill at 144.
                            If partsListSETIMOD.Count > 0 Then
                                Dim ProcessedText As String
                                ProcessedText = sGetUnitList(partsListSETIMOD, sDefineErr)
                                LL.Fields.Add(sRecRecord.ToString, ProcessedText, combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            Exit Select
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.OCAL_INTERVALUNIT" _
                      Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETCAL_INTERVALUNIT" Then
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            ' OCAL/RESETCAL use partsListIMOD, matching the fill at 138.
                            If partsListIMOD.Count > 0 Then
                                Dim ProcessedText As String
                                ProcessedText = sGetUnitList(partsListIMOD, sDefineErr)
                                LL.Fields.Add(sRecRecord.ToString, ProcessedText, combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            Exit Select
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Process_Instruments.OMOD_INTERVALUNIT" _
                      Or sRecRecord.ToString = "Calibration.Calibration_Points_in_Colums.Switches.RESETMOD_INTERVALUNIT" Then
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            ' OMOD/RESETMOD use partsListRESETIMOD, matching the fill at 150.
                            If partsListRESETIMOD.Count > 0 Then
                                Dim ProcessedText As String

                                ProcessedText = sGetUnitList(partsListRESETIMOD, sDefineErr)
                                LL.Fields.Add(sRecRecord.ToString, ProcessedText, combit.ListLabel20.LlFieldType.Text)
                            Else
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End If
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            Exit Select
                        End If
                        'End of Cal intervalunit and error added value
                        'MODULEUNCERT
                    ElseIf sRecRecord.ToString = "Calibration_Points.Process_Instruments.IMODULEUNCERTAINTY" Then
                        ' These Calibration_Points.* keys sit under Case Else, so they are reached
                        ' only when FieldType is not numeric, Boolean or DateTime. The value may
                        ' then hold several ';'-separated numbers.
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then

                            Try
                                ' Each number in the list gets the same cap,
                                ' liExpandedUncertDecimals, that a single value gets below. Any
                                ' exception from either path shows the raw text.
                                If sDefineErr.Contains(";") Then
                                    Dim sTotUncertList As String = ""
                                    ' The whole text, the separator, the cap and the rounding mode
                                    ' are passed on, and the returned text becomes the field
                                    ' content.
                                    sTotUncertList = ReCreateListUsingResolution(sDefineErr, ";", liExpandedUncertDecimals, _bRoundAwayFromZero)
                                    LL.Fields.Add(sRecRecord.ToString, sTotUncertList, combit.ListLabel20.LlFieldType.Text)

                                Else
                                    ' A single value without ';' is handled like the column
                                    ' IMODULEUNCERTAINTY field, with the same cap
                                    ' liExpandedUncertDecimals.
                                    Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                    If oValue.Resolution > liExpandedUncertDecimals Then
                                        oValue.Resolution = liExpandedUncertDecimals
                                    End If
                                    LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Catch
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try

                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration_Points.Process_Instruments.OMODULEUNCERTAINTY" Then
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            Try
                                ' Output side: lists and single values are capped by
                                ' liModuleUncertDecimals.
                                If sDefineErr.Contains(";") Then
                                    Dim sTotUncertList As String = ""
                                    sTotUncertList = ReCreateListUsingResolution(sDefineErr, ";", liModuleUncertDecimals, _bRoundAwayFromZero)
                                    LL.Fields.Add(sRecRecord.ToString, sTotUncertList, combit.ListLabel20.LlFieldType.Text)

                                Else
                                    Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                    If oValue.Resolution > liModuleUncertDecimals Then
                                        oValue.Resolution = liModuleUncertDecimals
                                    End If
                                    LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Catch
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration_Points.Switches.SETMODULEUNCERTAINTY" Then
                        ' Set side: capped by liSetTotalUncertaintyDecimals, which is 0 unless the
                        ' event class is SWITCH_CALIBRATION.
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            Try
                                If sDefineErr.Contains(";") Then
                                    Dim sTotUncertList As String = ""
                                    sTotUncertList = ReCreateListUsingResolution(sDefineErr, ";", liSetTotalUncertaintyDecimals, _bRoundAwayFromZero)
                                    LL.Fields.Add(sRecRecord.ToString, sTotUncertList, combit.ListLabel20.LlFieldType.Text)

                                Else
                                    Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                    If oValue.Resolution > liSetTotalUncertaintyDecimals Then
                                        oValue.Resolution = liSetTotalUncertaintyDecimals
                                    End If
                                    LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Catch
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration_Points.Switches.RESETMODULEUNCERTAINTY" Then
                        ' Reset side: capped by liSetExpandedUncertDecimals, with the same
                        ' SWITCH_CALIBRATION condition.
                        If sDefineErr <> "" And sDefineErr <> "-VALUE-" And sDefineErr <> "-Text-" Then
                            Try
                                If sDefineErr.Contains(";") Then
                                    Dim sTotUncertList As String = ""
                                    sTotUncertList = ReCreateListUsingResolution(sDefineErr, ";", liSetExpandedUncertDecimals, _bRoundAwayFromZero)
                                    LL.Fields.Add(sRecRecord.ToString, sTotUncertList, combit.ListLabel20.LlFieldType.Text)

                                Else
                                    Dim oValue As New ValtaRa.Value(sDefineErr, _bRoundAwayFromZero)
                                    If oValue.Resolution > liSetExpandedUncertDecimals Then
                                        oValue.Resolution = liSetExpandedUncertDecimals
                                    End If
                                    LL.Fields.Add(sRecRecord.ToString, oValue.Reading.ToString(SetFormatStringByResolution(oValue.Resolution)), combit.ListLabel20.LlFieldType.Text)
                                End If
                            Catch
                                LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                            End Try
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'End of Module uncertainty
                        '   current DELAYUNIT
                    ElseIf sRecRecord.ToString = "Current.Procedure.DELAYUNIT" Then
                        ' Delay, ramp-delay, prescan and travel-time units are all translated
                        ' under the shared "CBO-MEASUNIT" prefix.
                        If CUR_DELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_DELAYUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.DELAYUNIT" Then
                        If CLB_DELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_DELAYUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'end of messureunit codes
                    ElseIf sRecRecord.ToString = "Current.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        ' Weighing procedure codes each use their own prefix. A code equal to
                        ' Nothing shows the stored text.
                        If CUR_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CUR_SCALEECCENTRICITYUNCERTAINTYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                        If CLB_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CLB_SCALEECCENTRICITYUNCERTAINTYCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Current.Procedure.SCALEACCURACYCLASS" Then
                        If CUR_SCALEACCURACYCLASSCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CUR_SCALEACCURACYCLASSCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SCALEACCURACYCLASS" Then
                        If CLB_SCALEACCURACYCLASSCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CLB_SCALEACCURACYCLASSCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Current.Procedure.SCALEMASS" Then
                        If CUR_SCALEMASSCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-SCALEMASS" & CUR_SCALEMASSCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SCALEMASS" Then
                        If CLB_SCALEMASSCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-SCALEMASS" & CLB_SCALEMASSCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord.ToString = "Current.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CUR_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWFINALRAMPDELAYUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SWFINALRAMPDELAYUNIT" Then
                        If CLB_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWFINALRAMPDELAYUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'PreScan Point Delay
                    ElseIf sRecRecord.ToString = "Current.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CUR_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWPRESCANPOINTDELAYUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                        If CLB_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWPRESCANPOINTDELAYUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        ' Travel Time
                    ElseIf sRecRecord.ToString = "Current.Procedure.SWTRAVELTIMEUNIT" Then
                        If CUR_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWTRAVELTIMEUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SWTRAVELTIMEUNIT" Then
                        If CLB_SWTRAVELTIMEUNITCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWTRAVELTIMEUNITCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                        'UncertaintyAtNoLoadPoint
                    ElseIf sRecRecord.ToString = "Current.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    ElseIf sRecRecord.ToString = "Calibration.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                        If CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                        'Temperature Scale (Fahrenheit, Celsius, Kelvin, Rankine)
                    ElseIf sRecRecord.ToString = "Current.Function.IN_TEMPERATURESCALE" Then
                        If CUR_IN_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_IN_TEMPERATURESCALECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Function.IN_TEMPERATURESCALE" Then
                        If CLB_IN_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_IN_TEMPERATURESCALECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Current.Function.OUT_TEMPERATURESCALE" Then
                        If CUR_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_OUT_TEMPERATURESCALECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Function.OUT_TEMPERATURESCALE" Then
                        If CLB_OUT_TEMPERATURESCALECODE <> Nothing Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_OUT_TEMPERATURESCALECODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.REPEATABILITYFORMULA" Then
                        ' A formula code of 0 counts as no formula, the same as one equal to
                        ' Nothing, and shows the stored text.
                        If CUR_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CUR_REPEATABILITYFORMULACODE) <> 0 Then
                            ' CInt runs only after the Nothing test passes, because AndAlso
                            ' short-circuits.
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CUR_REPEATABILITYFORMULACODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.REPEATABILITYFORMULA" Then
                        If CLB_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CLB_REPEATABILITYFORMULACODE) <> 0 Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-FORMULA" & CLB_REPEATABILITYFORMULACODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Current.Function.TRANSFUNC" Then
                        ' The transfer-function code is compared as text with "0", not converted
                        ' with CInt.
                        If CUR_TRANSFUNCCODE <> Nothing AndAlso CUR_TRANSFUNCCODE <> "0" Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CUR_TRANSFUNCCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord = "Calibration.Function.TRANSFUNCTION" Then
                        ' The Current key is TRANSFUNC and the Calibration key is TRANSFUNCTION.
                        ' Both look up CBO-TRANSFERFUNCTION.
                        If CLB_TRANSFUNCTIONCODE <> Nothing AndAlso CLB_TRANSFUNCTIONCODE <> "0" Then
                            LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CLB_TRANSFUNCTIONCODE, sDefineErr), combit.ListLabel20.LlFieldType.Text)
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If
                    ElseIf sRecRecord.ToString = "Calibration.Procedure.REJECTIFERROR" Then
                        ' The reject text is built from the error limits; the record value is kept
                        ' only when neither limit is set. Example: constant 0.5, unit "bar" and
                        ' relative 0.1 give "0.5 bar + 0.1 " followed by the percent_of_reading
                        ' text. A relative limit on its own is also followed by the percent
                        ' text. A limit that compares equal to Nothing (0 for a numeric
                        ' type) counts as absent.
                        Dim sUnit As String = ""
                        If CLB_ERRORTYPECODE <> Nothing Then
                            ' The unit choice matches the ERRORTYPE field: -200 gives the
                            ' reference-side unit, another non-zero code its translated formula
                            ' name, and 0 no unit.
                            If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then '(IO) or input
                                    sUnit = CalInputUnit
                                Else
                                    sUnit = CalOutputUnit
                                End If
                            ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                ' For a formula error type, the unit is the translated formula
                                ' name looked up with an empty second argument. The ERRORTYPE
                                ' field itself passes sDefineErr in that place.
                                sUnit = LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "")
                            End If
                        End If
                        If CLB_ConstantErrorLimit <> Nothing AndAlso CLB_RelativeErrorLimit <> Nothing Then
                            sDefineErr = CLB_ConstantErrorLimit.ToString() & " " & sUnit & " + " & CLB_RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf CLB_ConstantErrorLimit <> Nothing Then
                            ' Example: a constant limit of 2 with unit "mA" and no relative limit
                            ' gives "2 mA".
                            sDefineErr = CLB_ConstantErrorLimit.ToString() & " " & sUnit
                        ElseIf CLB_RelativeErrorLimit <> Nothing Then
                            sDefineErr = CLB_RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                    ElseIf sRecRecord.ToString = "Current.Procedure.REJECTIFERROR" Then
                        'Current
                        Dim sUnit As String = ""
                        If CUR_ERRORTYPECODE <> Nothing Then
                            If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then '(IO) or input
                                    sUnit = CurrentInputUnit
                                Else
                                    sUnit = CurrentOutputUnit
                                End If
                            ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                sUnit = LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, "")
                            End If
                        End If
                        ' The Current variant reads ConstantErrorLimit and RelativeErrorLimit,
                        ' which have no CUR_ prefix.
                        If ConstantErrorLimit <> Nothing AndAlso RelativeErrorLimit <> Nothing Then
                            sDefineErr = ConstantErrorLimit.ToString() & " " & sUnit & " + " & RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        ElseIf ConstantErrorLimit <> Nothing Then
                            sDefineErr = ConstantErrorLimit.ToString() & " " & sUnit
                        ElseIf RelativeErrorLimit <> Nothing Then
                            sDefineErr = RelativeErrorLimit.ToString() & " " & LangMan.GetuniversalText("percent_of_reading", "% of reading")
                        End If
                        LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)


                    ElseIf sRecRecord.ToString = "Calibration.Results.ADDITIONALERRORSTATUS" Then
                        If CLB_ADDITIONALERRORSTATUSCODE <> Nothing Then
                            ' Only the two adjust statuses produce text. Any other code gives an
                            ' empty field rather than the stored text.
                            Select Case CInt(CLB_ADDITIONALERRORSTATUSCODE)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedAdjust
                                    LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("adjust_text", ("ADJUST")), combit.ListLabel20.LlFieldType.Text)
                                Case ValtaRa.Constants.AdditionalErrorStatuses.PassedDoNotAdjust
                                    LL.Fields.Add(sRecRecord.ToString, LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST"), combit.ListLabel20.LlFieldType.Text)
                                Case Else
                                    LL.Fields.Add(sRecRecord.ToString, "", combit.ListLabel20.LlFieldType.Text)
                            End Select
                        Else
                            LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                        End If

                    Else
                        ' Every other text field is added as Text with its stored value or design
                        ' sample. This includes Calibration_Points and Current keys not listed
                        ' above.
                        LL.Fields.Add(sRecRecord.ToString, sDefineErr, combit.ListLabel20.LlFieldType.Text)
                    End If

            End Select
            If iDefineError <> 0 Then

                sDateTitle = LangMan.GetuniversalText("print_error_caption", "Print error") 'used as caption of message box
                Dim sPrintText As String
                sPrintText = LangMan.GetDialogText("print_error_dialog", "Error defining field: %1", sRecRecord.ToString)

                MessageBox.Show(sPrintText, sDateTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not e.IsDesignMode Then
                i += 1
                ' i counts records only outside design mode, so the fields are printed once per
                ' call, after the last record. An empty recordArray defines no record fields and
                ' prints nothing.
                If i = recordArray.Length Then
                    Try
                        ' Prints the fields collected for this set. List & Label returns
                        ' LL_WRN_REPEAT_DATA when the record did not fit on the current page.
                        ' LlPrint then moves to a new page and the loop offers the same fields
                        ' again. An exception is shown to the user and ends printing of this set.
                        While (LL.Core.LlPrintFields() = combit.ListLabel20.Constants.LL_WRN_REPEAT_DATA)
                            LL.Core.LlPrint()
                        End While
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    ' Setting i back to 0 lets a later pass count from zero again. Since this was
                    ' the last record, the loop ends right after.
                    i = 0
                End If
            End If
        Next rec

        ' Design mode: restores the label text passed in as tempText and hides the bar sized at
        ' 39.
        If e.IsDesignMode Then
            LblLayoutDesc.Text = tempText
            ProgressBar1.Hide()
            ProgressBar1.SendToBack()
        End If
    End Sub

End Class
