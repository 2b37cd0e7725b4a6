Partial Public Class frmPrintCert
    Inherits EvdeVo.frmBase

    ''' <summary>
    ''' Handles the List &amp; Label DefineVariables event. It defines one report variable per
    ''' record field, adds localized texts for stored codes, adds Repeat1/Repeat2 copies of result
    ''' fields, and then adds the title, language and cover variables. The same handler serves both
    ''' design mode and printing.
    ''' </summary>
    Public Sub LL_DefineVariables(ByVal sender As Object, ByVal e As combit.ListLabel20.DefineElementsEventArgs) Handles LL.DefineVariables

        ' ci ends up holding either the item the enumerator currently points at or the placeholder
        ' below. It is passed to GetCertificateVariables and to every DefineNumericStringVariables
        ' call, so all definitions made in one call describe the same record.
        Dim ci As FenlaTec.List.CarrierItem
        ' This is a placeholder result with empty values, wrapped as a carrier item. It stands in
        ' for a record when no real item can be read.
        Dim x As New ValleRo.RenleRo.Result("", 0, 0, 0, 0, 0, False)
        ' The result is cast up to its Base type because the carrier is built from a Base. It is
        ' created before the Try, so the fallback already exists when the list read fails, and it
        ' is built on every call whether it is used or not.
        Dim xCi As New FenlaTec.List.CarrierItem(CType(x, ValleRo.RenleRo.Base))

        ' The list may be empty, _en may be Nothing, or reading Current may throw. In every one of
        ' these cases the placeholder carrier is used, so the variable definitions below still
        ' run.
        Try
            ' AndAlso stops before _en is touched when the list is empty, so an empty list goes
            ' straight to the placeholder without reaching the Catch. The item count only acts as
            ' a guard. Which item is used comes from the enumerator's position, not from the list.
            If Me.BxObjectListView1.Items.Count > 0 AndAlso _en IsNot Nothing Then
                ' The enumerator is only read here and never advanced, so the record used is
                ' whichever one the enumerator was left on. A Current that is not a CarrierItem
                ' makes the cast throw and lands in the Catch.
                ci = CType(_en.Current, FenlaTec.List.CarrierItem)
            Else
                ' With an empty list or no enumerator, the definitions still need a record to
                ' describe field types, so the placeholder takes its place.
                ci = xCi
            End If
        Catch ex As Exception
            ' The exception is discarded. Nothing is logged, and the event goes on exactly as if
            ' the list were empty.
            ci = xCi
        End Try

        ' The variable list is built on the first call, while variablesArray is still Nothing, and
        ' is rebuilt whenever EventClassCode is 3. Otherwise the array from an earlier call is
        ' reused with the carrier chosen above.
        If Me.variablesArray Is Nothing Or Me.EventClassCode = ValtaRa.Constants.EventClasses.SCALE_CALIBRATION Then
            ' The second argument tells GetCertificateVariables whether this is a design pass.
            ' Everything after this reads variablesArray without a Nothing check, so both the loop
            ' and SetProgressBar depend on this call having filled the array on the first call.
            GetCertificateVariables(ci, e.IsDesignMode)
        End If

        ' The label text is saved here and restored at the end of design mode. The label only
        ' shows "Defining Variables" while the loop runs.
        Dim iLblHolderText As String = LblLayoutDesc.Text

        ' Design mode is tested twice, here and after the loop. The two blocks must stay paired so
        ' that the label text and the progress bar are always put back.
        If e.IsDesignMode Then

            ' DefineProperties runs only while the designer is open. It runs before the progress
            ' bar is sized and before any variable is defined.
            DefineProperties()

            ' The bar gets one step per variable, matching the single PerformStep call inside the
            ' loop.
            SetProgressBar(variablesArray.Length)

            ' Only design mode shows this text. During printing the label keeps its text the whole
            ' time.
            LblLayoutDesc.Text = "Defining Variables"
            ' Refresh repaints the label at once, so the text is visible even though the loop
            ' below keeps the UI thread busy until it ends.
            LblLayoutDesc.Refresh()
        End If

        ' On the second repeat the variables are not cleared. The Repeat1 copies from the first
        ' pass therefore stay defined next to the Repeat2 copies added in this pass.
        If Me._bSecondRepeat = False Then
            ' On a first-repeat pass every earlier variable is removed first, so definitions from
            ' a previous record cannot linger. ClearVariables is called once, before the loop, and
            ' never inside it.
            ClearVariables()
        End If
        ' Each RecordObj supplies Table, Field, Value and FieldType. The joined Table and Field
        ' name is what the layout sees, and FieldType alone decides which registration path a
        ' variable takes.
        For Each avariable As ValleRo.BxData.RecordObj In variablesArray
            ' Declared inside the loop, so each variable starts with an empty default. A value
            ' that one branch rewrites, such as the rejection text, never carries over to the next
            ' variable.
            Dim sDefaultValue As String = ""
            ' Only the DateTime branch assigns this. It then feeds both the Julian date entry and
            ' the formatted text entry.
            Dim dtDateTime As DateTime
            ' A fresh builder for each variable. Its text is read many times below through
            ' ToString, and each call returns the same joined name.
            Dim sbField As New Text.StringBuilder()
            ' Any exception in this block silently ends the work for the current variable only.
            ' That includes its repeat copies. The loop then continues with the next variable, so
            ' one bad field never stops the others.
            Try
                ' For example, a record whose parts join to Calibration.Results.EVENTTIME. Every
                ' name comparison below is made against this joined string, character for
                ' character.
                sbField.Append(avariable.Table)
                sbField.Append(".")
                ' No trimming or case change is applied, so the name keeps the exact spelling and
                ' case of Field. That spelling must match the literals in the ElseIf chain.
                sbField.Append(avariable.Field)

                ' The Nothing test comes first. A missing value leaves sDefaultValue
                ' as "", which later decides whether a design sample or a fallback text is used.
                If (avariable.Value IsNot Nothing) Then
                    ' ToString follows the current culture, so a Double such as 1.5 can become
                    ' "1,5" under a culture that uses a decimal comma. That string is what the
                    ' numeric, Boolean and text paths below receive.
                    sDefaultValue = avariable.Value.ToString()
                End If

                ' In design mode each field gets a sample value of its kind, so the designer
                ' preview shows something. A real value always takes precedence over the sample.
                ' Only empty values are replaced.
                If e.IsDesignMode Then
                    ' The step comes before registration, so a variable that throws later during
                    ' registration still counts toward the bar.
                    Me.ProgressBar1.PerformStep()
                    ' The Select matches type names as strings. Other numeric types, such as
                    ' System.Int64 or System.Single, fall into Case Else and are treated as text.
                    Select Case avariable.FieldType.ToString()
                        ' For example, a Double field whose Value is Nothing shows 123 in the
                        ' designer, while one holding 7.5 shows 7.5.
                        Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                            If sDefaultValue = "" Then
                                ' The sample is a string. It reaches DefineNumericStringVariables
                                ' in the same way a real value would.
                                sDefaultValue = "123"
                            End If
                        ' Byte shares the Boolean sample here and also shares the Boolean variable
                        ' type below.
                        Case "System.Boolean", "System.Byte"
                            If sDefaultValue = "" Then
                                ' With "1" as the sample, the Boolean variable below receives the
                                ' text "1", not "True".
                                sDefaultValue = "1"
                            End If
                        Case "System.DateTime"

                            If sDefaultValue = "" Then
                                ' CStr formats this date in the current culture. The DateTime
                                ' branch below tests avariable.Value itself and never reads
                                ' sDefaultValue, so this sample does not become the date
                                ' variable's value. An empty date still goes to the empty branch
                                ' there.
                                sDefaultValue = CStr(New DateTime(1900, 1, 1))
                            End If
                        Case Else
                            If sDefaultValue = "" Then
                                ' Text fields and any unmatched type get this marker. For coded
                                ' fields it becomes the fallback passed to the text lookup, so in
                                ' the designer a missing translation shows -VALUE-.
                                sDefaultValue = "-VALUE-"
                            End If
                    End Select

                End If
                ' This second Select repeats the type names of the first one. A type added to one
                ' list must be added to the other, or its sample and its registration will
                ' disagree.
                Select Case avariable.FieldType.ToString()
                    Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                        ' Numeric fields are registered through DefineNumericStringVariables and
                        ' never added directly here. Their repeat copies go through the same call
                        ' below.
                        DefineNumericStringVariables(sbField.ToString, sDefaultValue, avariable, ci)
                    ' The Boolean path is the only one that never consults the ElseIf name chain.
                    ' A Boolean field named like a coded field is still registered as a plain
                    ' Boolean.
                    Case "System.Boolean", "System.Byte"
                        ' Boolean and Byte fields are both registered as Boolean variables and
                        ' take the value string as it stands.
                        Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.Boolean)
                    ' Each DateTime field produces one date entry. It also gets a text entry when
                    ' its name is one of the six listed below.
                    Case "System.DateTime"
                        ' A Nothing or empty value goes to the Else branch. A value that cannot be
                        ' converted to DateTime throws at the CType. The catch then skips this
                        ' variable and its repeat copies.
                        If (avariable.Value IsNot Nothing) AndAlso avariable.Value.ToString <> "" Then
                            ' dtDateTime is assigned only on this path, and the same value is used
                            ' for the date entry and for whichever formatted text entry follows.
                            dtDateTime = CType(avariable.Value, DateTime)
                            ' The Date variable gets the DateToJulian result as a string. Any
                            ' readable text for the layout goes into a separate "_STRING"
                            ' variable.
                            Me.LL.Variables.Add(sbField.ToString, DateToJulian(dtDateTime).ToString, combit.ListLabel20.LlFieldType.Date)

                            ' Only these six fields get a "_STRING" companion, each formatted with
                            ' its own UTC flag. REPEATTIME and EVENTTIME share CLB_UTCTIME and
                            ' pass CLB_SHOWDATEONLY in the fourth position. The other four pass
                            ' False there.
                            If sbField.ToString = "Calibration.Results.REPEATTIME" Or sbField.ToString = "Calibration.Results.EVENTTIME" Then
                                ' Because Or evaluates both sides, both name comparisons run.
                                ' Either match writes Calibration.Results.REPEATTIME_STRING or
                                ' Calibration.Results.EVENTTIME_STRING, using the same flags.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(dtDateTime, CLB_UTCTIME, _showUTCOffset, CLB_SHOWDATEONLY), combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Calibration.Results.SIGNTIME" Then
                                ' The suffix is appended to the full name, giving
                                ' Calibration.Results.SIGNTIME_STRING. As a Calibration.Results
                                ' field, SIGNTIME also gets repeat copies, but only its date entry
                                ' is copied. The _STRING entry has no Repeat1 or Repeat2 form.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(dtDateTime, CLB_SIGNUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Calibration.Results.SAVETIME" Then
                                ' SAVETIME reads its own flag, CLB_SAVEUTCTIME. Like the other
                                ' five, its text entry is typed String, while the entry just
                                ' before it is typed Date.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(dtDateTime, CLB_SAVEUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Calibration.Results.LOCKEDTIME" Then
                                ' There is one UTC flag per field, so a new formatted date field
                                ' needs its own branch here and a matching branch in the empty
                                ' chain below.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(dtDateTime, CLB_LOCKEDUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Current.Position.STATUSTIME" Then
                                ' Current.Position fields do not start with Calibration.Results.,
                                ' so STATUSTIME gets only its date entry and this text entry, with
                                ' no repeat copies.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(dtDateTime, CUR_POS_STATUSUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Current.Device.STATUSTIME" Then
                                ' A DateTime field that is not named in this chain gets only its
                                ' date entry, with no _STRING companion.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(dtDateTime, CUR_DEV_STATUSUTCTIME, _showUTCOffset, False), combit.ListLabel20.LlFieldType.String)
                            End If

                        Else
                            ' With no date, the field and its "_STRING" companion are still
                            ' registered, empty, so a layout that refers to them still finds them.
                            Me.LL.Variables.Add(sbField.ToString, "", combit.ListLabel20.LlFieldType.DateTime)
                            ' This chain must list the same six names as the filled one. That way
                            ' the set of _STRING entries does not depend on whether a date is
                            ' present.
                            If sbField.ToString = "Calibration.Results.REPEATTIME" Or sbField.ToString = "Calibration.Results.EVENTTIME" Then
                                ' Unlike the filled branch, the empty entry just before this is
                                ' typed DateTime rather than Date. The _STRING entries are typed
                                ' String in both branches.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Calibration.Results.SIGNTIME" Then
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Calibration.Results.SAVETIME" Then
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Calibration.Results.LOCKEDTIME" Then
                                ' The branches here differ only in the name they test. Each one
                                ' registers an empty String entry, with no UTC flag involved.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Current.Position.STATUSTIME" Then
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.String)
                            ElseIf sbField.ToString = "Current.Device.STATUSTIME" Then
                                ' Current.Device.STATUSTIME is the last of the six. Its empty
                                ' companion is registered exactly like the Calibration ones.
                                Me.LL.Variables.Add(sbField.ToString & "_STRING", "", combit.ListLabel20.LlFieldType.String)
                            End If
                        End If
                    ' Text-like and unrecognised types land here. Each branch of the chain below
                    ' registers the variable exactly once as String, and the first matching name
                    ' wins, so no field is registered twice in this Select.
                    Case Else

                        ' Names are compared exactly, including case. The Current and Calibration
                        ' tables spell some fields differently, such as IN_PRESSURETYPE and
                        ' IN_PRESSTYPE. A name that matches no branch falls to the final Else and
                        ' shows its raw value.
                        If sbField.ToString = "Calibration.Procedure.ERRORTYPE" Then
                            ' "<> Nothing" compares against the type's default. An empty or zero
                            ' code therefore counts as not set, and the raw value is shown. A code
                            ' that CInt cannot convert throws, and the variable is skipped.
                            If CLB_ERRORTYPECODE <> Nothing Then
                                ' For an absolute error type, the printed text is a
                                ' unit rather than a formula name. It is the input unit when the
                                ' reference side is INPUT or PROJECTEDINPUT, and the output unit
                                ' otherwise.
                                If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                    ' Or evaluates both comparisons. Any reference side other than
                                    ' INPUT or PROJECTEDINPUT, including an unset one, picks the
                                    ' output unit.
                                    If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                        ' The unit replaces the field's value entirely.
                                        ' sDefaultValue is not used on this path, even in design
                                        ' mode.
                                        Me.LL.Variables.Add(sbField.ToString, InputUnit, combit.ListLabel20.LlFieldType.String)
                                    Else
                                        ' OutputUnit here and CurrentOutputUnit in the Current
                                        ' branch are separate fields, so the two tables can print
                                        ' different units for the same error type.
                                        Me.LL.Variables.Add(sbField.ToString, OutputUnit, combit.ListLabel20.LlFieldType.String)
                                    End If
                                ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                    ' Other set codes are looked up by prefix plus code, with the
                                    ' raw value passed as the fallback text. For example, code "2"
                                    ' gives the key "CBO-FORMULA2". An Undefined code prints the raw
                                    ' value.
                                    Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                                Else
                                    ' Here, and in the Else that follows, the field prints
                                    ' sDefaultValue. In design mode that is the -VALUE- sample
                                    ' when the record is empty.
                                    Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                                End If
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.ERRORTYPE" Then
                            ' The Current-table error type follows the same rules as the
                            ' Calibration one. It uses the reference side and units of the current
                            ' record.
                            If CUR_ERRORTYPECODE <> Nothing Then
                                ' CInt runs once for each comparison on the same code. A code that
                                ' cannot be converted throws on the first one, and the variable is
                                ' skipped.
                                If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                    ' CurrentReferenceSideOut decides the side here. It is
                                    ' independent of CalReferenceSideOut, which serves the
                                    ' Calibration table.
                                    If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                        ' CurrentInputUnit and CurrentOutputUnit are the
                                        ' Current-table counterparts of InputUnit and OutputUnit.
                                        Me.LL.Variables.Add(sbField.ToString, CurrentInputUnit, combit.ListLabel20.LlFieldType.String)
                                    Else
                                        Me.LL.Variables.Add(sbField.ToString, CurrentOutputUnit, combit.ListLabel20.LlFieldType.String)
                                    End If
                                ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                    ' For example, CUR_ERRORTYPECODE "4" builds the key
                                    ' CBO-FORMULA4. If the lookup gives back its fallback,
                                    ' sDefaultValue is printed.
                                    Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                                Else
                                    Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                                End If
                            Else
                                ' An unset Current error type prints the record's own value or, in
                                ' design mode, its sample.
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Function.IN_DIOMETHOD" Then
                            ' Each code below is looked up as a fixed prefix joined with the
                            ' stored code, with the raw value as fallback. A missing, empty or
                            ' zero code prints the raw value unchanged.
                            If IN_DIOMCODE <> Nothing Then
                                ' The code comes from IN_DIOMCODE, not from the record's Value.
                                ' The record value only serves as the lookup's fallback text. With
                                ' IN_DIOMCODE "2", the key is CBO-DIOMETHOD2.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & IN_DIOMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                ' Not set: the field shows sDefaultValue, which is either the
                                ' record's raw value or the design sample.
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_DIOMETHOD" Then
                            If OUT_DIOMCODE <> Nothing Then
                                ' OUT_DIOMETHOD reads its own code field, OUT_DIOMCODE, with the
                                ' same prefix, so the input and output methods can print different
                                ' texts.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & OUT_DIOMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_CATEGORY" Then
                            If IN_CATEGORYCODE <> Nothing Then
                                ' Categories use the prefix CBO-CATEGORY. For example,
                                ' IN_CATEGORYCODE "1" gives CBO-CATEGORY1.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & IN_CATEGORYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_CATEGORY" Then
                            If OUT_CATEGORYCODE <> Nothing Then
                                ' The output category reads OUT_CATEGORYCODE and uses the same
                                ' list as the input category.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & OUT_CATEGORYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_QUANTITY" Then
                            If IN_QUANTITYCODE <> Nothing Then
                                ' Quantity codes resolve through CBO-QUANTITY, with separate code
                                ' fields for input and output.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & IN_QUANTITYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_QUANTITY" Then
                            If OUT_QUANTITYCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & OUT_QUANTITYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_PRESSURETYPE" Then
                            If IN_PTYPECODE <> Nothing Then
                                ' The Current field is named IN_PRESSURETYPE, but its prefix is
                                ' CBO-PRESSTYPE. The Calibration pressure type fields further down
                                ' use the same prefix.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & IN_PTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_PRESSURETYPE" Then
                            If OUT_PTYPECODE <> Nothing Then
                                ' The output pressure type follows the same rule with
                                ' OUT_PTYPECODE.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & OUT_PTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_WIRECOUNT" Then
                            If IN_WIRECOUNTCODE <> Nothing Then
                                ' Wire counts resolve through CBO-WIRECOUNT. The extended wire
                                ' count fields further down use the same list.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_WIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_WIRECOUNT" Then
                            If OUT_WIRECOUNTCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_WIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_RJMODE" Then
                            If IN_RJMODECODE <> Nothing Then
                                ' RJMODE codes use the CBO-RJMODE list, with IN_ and OUT_ code
                                ' fields kept apart.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & IN_RJMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_RJMODE" Then
                            If OUT_RJMODECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & OUT_RJMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_WAVEFORM" Then
                            If IN_WAVEFORMCODE <> Nothing Then
                                ' Waveform codes use CBO-WAVEFORM. For example, IN_WAVEFORMCODE
                                ' "1" gives CBO-WAVEFORM1.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & IN_WAVEFORMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_WAVEFORM" Then
                            If OUT_WAVEFORMCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & OUT_WAVEFORMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_EXTWIRECOUNT" Then
                            ' The extended wire count has no list of its own. It uses the same
                            ' "CBO-WIRECOUNT" texts as the normal wire count.
                            If IN_EXTWIRECOUNTCODE <> Nothing Then
                                ' With IN_EXTWIRECOUNTCODE "4", the key is CBO-WIRECOUNT4. A
                                ' normal wire count of 4 builds the same key, so both print the
                                ' same text.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & IN_EXTWIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_EXTWIRECOUNT" Then
                            If OUT_EXTWIRECOUNTCODE <> Nothing Then
                                ' The output extended wire count reads OUT_EXTWIRECOUNTCODE and
                                ' shares the same list in the same way.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & OUT_EXTWIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.IN_CONTACTTYPE" Then
                            If IN_CONTACTTYPECODE <> Nothing Then
                                ' Contact types use CBO-CONTACTTYPE. This is the last
                                ' Current.Function code before the Calibration.Function group,
                                ' which repeats the same lists with the CLB_ code fields.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CONTACTTYPE" & IN_CONTACTTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_CONTACTTYPE" Then
                            If OUT_CONTACTTYPECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CONTACTTYPE" & OUT_CONTACTTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_DIOMETHOD" Then
                            If CLB_IN_DIOMCODE <> Nothing Then
                                ' The Calibration.Function fields read the CLB_ code fields and
                                ' never the Current ones, so the Calibration and Current entries
                                ' of the same field can print different texts.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_IN_DIOMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_DIOMETHOD" Then
                            If CLB_OUT_DIOMCODE <> Nothing Then
                                ' CLB_OUT_DIOMCODE resolves through the same CBO-DIOMETHOD list as
                                ' the Current output method.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-DIOMETHOD" & CLB_OUT_DIOMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Calibration.Function.IN_CATEGORY" Then
                            If CLB_IN_CATEGORYCODE <> Nothing Then
                                ' Calibration categories share CBO-CATEGORY with the Current ones,
                                ' so the same code prints the same text in both tables.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & CLB_IN_CATEGORYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_CATEGORY" Then
                            If CLB_OUT_CATEGORYCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CATEGORY" & CLB_OUT_CATEGORYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_QUANTITY" Then
                            If CLB_IN_QUANTITYCODE <> Nothing Then
                                ' The input and output quantities of the Calibration table each
                                ' have their own CLB_ code field.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & CLB_IN_QUANTITYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_QUANTITY" Then
                            If CLB_OUT_QUANTITYCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-QUANTITY" & CLB_OUT_QUANTITYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_PRESSTYPE" Then
                            If CLB_IN_PTYPECODE <> Nothing Then
                                ' The Calibration table spells this field IN_PRESSTYPE. A
                                ' Calibration field named IN_PRESSURETYPE would not match here and
                                ' would print its raw value.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_IN_PTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_PRESSTYPE" Then
                            If CLB_OUT_PTYPECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-PRESSTYPE" & CLB_OUT_PTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_WIRECOUNT" Then
                            If CLB_IN_WIRECOUNTCODE <> Nothing Then
                                ' Calibration wire counts use CBO-WIRECOUNT, as the Current ones
                                ' do.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_WIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_WIRECOUNT" Then
                            If CLB_OUT_WIRECOUNTCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_WIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_RJMODE" Then
                            If CLB_IN_RJMODECODE <> Nothing Then
                                ' CLB_IN_RJMODECODE resolves through CBO-RJMODE.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & CLB_IN_RJMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_RJMODE" Then
                            If CLB_OUT_RJMODECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-RJMODE" & CLB_OUT_RJMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_WAVEFORM" Then
                            If CLB_IN_WAVEFORMCODE <> Nothing Then
                                ' CLB_IN_WAVEFORMCODE resolves through CBO-WAVEFORM.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_IN_WAVEFORMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_WAVEFORM" Then
                            If CLB_OUT_WAVEFORMCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WAVEFORM" & CLB_OUT_WAVEFORMCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_EXTWIRECOUNT" Then
                            If CLB_IN_EXTWIRECOUNTCODE <> Nothing Then
                                ' The Calibration extended wire count also borrows the
                                ' CBO-WIRECOUNT list, matching the Current-table behaviour.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_IN_EXTWIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_EXTWIRECOUNT" Then
                            If CLB_OUT_EXTWIRECOUNTCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-WIRECOUNT" & CLB_OUT_EXTWIRECOUNTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_CONTACTTYPE" Then
                            If CLB_IN_CONTACTTYPECODE <> Nothing Then
                                ' CLB_IN_CONTACTTYPECODE resolves through CBO-CONTACTTYPE. This
                                ' ends the Function group, and the Procedure fields follow.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_IN_CONTACTTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_CONTACTTYPE" Then
                            If CLB_OUT_CONTACTTYPECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-CONTACTTYPE" & CLB_OUT_CONTACTTYPECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Procedure.INTERVALUNIT" Then
                            ' Interval, delay and switch timing units all take their texts from
                            ' the shared "CBO-MEASUNIT" list.
                            If CUR_INTERVALUNITCODE <> Nothing Then
                                ' With CUR_INTERVALUNITCODE "3", the key is CBO-MEASUNIT3. The
                                ' delay and switch timing units below would build that same key
                                ' for the same code.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_INTERVALUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.INTERVALUNIT" Then
                            If CLB_INTERVALUNITCODE <> Nothing Then
                                ' The Calibration interval unit reads CLB_INTERVALUNITCODE with
                                ' the same prefix.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_INTERVALUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Procedure.ACCEPTANCE" Then
                            If CUR_ACCEPTANCECODE <> Nothing Then
                                ' Acceptance codes use CBO-ACCEPTANCE for both tables.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCEPTANCE" & CUR_ACCEPTANCECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.ACCEPTANCE" Then
                            If CLB_ACCEPTANCECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCEPTANCE" & CLB_ACCEPTANCECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Procedure.LOOPSUPPLY" Then
                            If CUR_LOOPSUPPLYCODE <> Nothing Then
                                ' Loop supply and input loop supply are separate fields with
                                ' separate codes, but both take their texts from the
                                ' CBO-LOOPSUPPLY list.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_LOOPSUPPLYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.LOOPSUPPLY" Then
                            If CLB_LOOPSUPPLYCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_LOOPSUPPLYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.INPUTLOOPSUPPLY" Then
                            If CUR_INPUTLOOPSUPPLYCODE <> Nothing Then
                                ' CUR_INPUTLOOPSUPPLYCODE is independent of CUR_LOOPSUPPLYCODE, so
                                ' the two fields can print different entries of the same list.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CUR_INPUTLOOPSUPPLYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.INPUTLOOPSUPPLY" Then
                            If CLB_INPUTLOOPSUPPLYCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-LOOPSUPPLY" & CLB_INPUTLOOPSUPPLYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Procedure.REFERENCESIDE" Then
                            If CUR_REFERENCESIDECODE <> Nothing Then
                                ' The printed reference side text comes from
                                ' CUR_REFERENCESIDECODE. The unit choice for ERRORTYPE uses
                                ' CurrentReferenceSideOut. The two come from different fields.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-REFERENCESIDE" & CUR_REFERENCESIDECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.REFERENCESIDE" Then
                            If CLB_REFERENCESIDECODE <> Nothing Then
                                ' CLB_REFERENCESIDECODE resolves through CBO-REFERENCESIDE for the
                                ' Calibration table.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-REFERENCESIDE" & CLB_REFERENCESIDECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.STARTDATEMODE" Then
                            If CUR_STARTDATEMODECODE <> Nothing Then
                                ' Start date modes use CBO-STARTDATEMODE, with separate code
                                ' fields for each table.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-STARTDATEMODE" & CUR_STARTDATEMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.STARTDATEMODE" Then
                            If CLB_STARTDATEMODECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-STARTDATEMODE" & CLB_STARTDATEMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.INTERVALMODE" Then
                            If CUR_INTERVALMODECODE <> Nothing Then
                                ' Interval modes use CBO-INTERVALMODE. This is a different list
                                ' from the CBO-MEASUNIT list used for the interval unit.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-INTERVALMODE" & CUR_INTERVALMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.INTERVALMODE" Then
                            If CLB_INTERVALMODECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-INTERVALMODE" & CLB_INTERVALMODECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SWSETERRDIR" Then
                            ' The Current table stores this field as SWSETERRDIR, while the
                            ' Calibration table uses SWSETERRORDIRECTION. Both resolve through
                            ' "CBO-SWERRORDIRECTION".
                            If CUR_SWSETERRDIRCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWSETERRDIRCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SWSETERRORDIRECTION" Then
                            If CLB_SWSETERRDIRCODE <> Nothing Then
                                ' CLB_SWSETERRDIRCODE is the code for the Calibration field
                                ' SWSETERRORDIRECTION. The field name and the code field name do
                                ' not match in form.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWSETERRDIRCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SWRESETSERRDIR" Then
                            If CUR_SWRESETERRDIRCODE <> Nothing Then
                                ' The compared name is SWRESETSERRDIR exactly as written here. A
                                ' record field spelled any other way falls through to the final
                                ' Else and shows its raw value.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CUR_SWRESETERRDIRCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SWRESETERRORDIRECTION" Then
                            If CLB_SWRESETERRDIRCODE <> Nothing Then
                                ' The reset direction for the Calibration table uses
                                ' CLB_SWRESETERRDIRCODE with the same CBO-SWERRORDIRECTION list.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SWERRORDIRECTION" & CLB_SWRESETERRDIRCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.DELAYUNIT" Then
                            If CUR_DELAYUNITCODE <> Nothing Then
                                ' Delay units share CBO-MEASUNIT with interval units, so the same
                                ' code prints the same unit text.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_DELAYUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.DELAYUNIT" Then
                            If CLB_DELAYUNITCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_DELAYUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                            If CUR_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                                ' The key prefix is CBO-ECCENTRICITYUNCERTAINTY, without the SCALE
                                ' part of the field name.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CUR_SCALEECCENTRICITYUNCERTAINTYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SCALEECCENTRICITYUNCERTAINTY" Then
                            If CLB_SCALEECCENTRICITYUNCERTAINTYCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ECCENTRICITYUNCERTAINTY" & CLB_SCALEECCENTRICITYUNCERTAINTYCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SCALEACCURACYCLASS" Then
                            If CUR_SCALEACCURACYCLASSCODE <> Nothing Then
                                ' Accuracy classes use CBO-ACCURACYCLASS. Again the SCALE part of
                                ' the field name is left out of the key.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CUR_SCALEACCURACYCLASSCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SCALEACCURACYCLASS" Then
                            If CLB_SCALEACCURACYCLASSCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-ACCURACYCLASS" & CLB_SCALEACCURACYCLASSCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SCALEMASS" Then
                            If CUR_SCALEMASSCODE <> Nothing Then
                                ' Scale mass codes use CBO-SCALEMASS, which here does keep the
                                ' SCALE part.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SCALEMASS" & CUR_SCALEMASSCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SCALEMASS" Then
                            If CLB_SCALEMASSCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-SCALEMASS" & CLB_SCALEMASSCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Procedure.SWFINALRAMPDELAYUNIT" Then
                            If CUR_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                                ' The switch timing units all use CBO-MEASUNIT. For example, a
                                ' final ramp delay unit of code 2 and a travel time unit of code 2
                                ' print the same text.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWFINALRAMPDELAYUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SWFINALRAMPDELAYUNIT" Then
                            If CLB_SWFINALRAMPDELAYUNITCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWFINALRAMPDELAYUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                            If CUR_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                                ' The prescan point delay unit reads
                                ' CUR_SWPRESCANPOINTDELAYUNITCODE.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWPRESCANPOINTDELAYUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SWPRESCANPOINTDELAYUNIT" Then
                            If CLB_SWPRESCANPOINTDELAYUNITCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWPRESCANPOINTDELAYUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Procedure.SWTRAVELTIMEUNIT" Then
                            If CUR_SWTRAVELTIMEUNITCODE <> Nothing Then
                                ' The travel time unit reads CUR_SWTRAVELTIMEUNITCODE. The
                                ' Calibration counterparts follow each Current branch.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CUR_SWTRAVELTIMEUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SWTRAVELTIMEUNIT" Then
                            If CLB_SWTRAVELTIMEUNITCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-MEASUNIT" & CLB_SWTRAVELTIMEUNITCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                            If CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                                ' The prefix is CBO-UNCERTAINTYATNOLOADPOINT, again without the
                                ' SCALE part.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CUR_SCALEUNCERTAINTYATNOLOADPOINTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Procedure.SCALEUNCERTAINTYATNOLOADPOINT" Then
                            If CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-UNCERTAINTYATNOLOADPOINT" & CLB_SCALEUNCERTAINTYATNOLOADPOINTCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If


                        ElseIf sbField.ToString = "Current.Function.IN_TEMPERATURESCALE" Then
                            If CUR_IN_TEMPERATURESCALECODE <> Nothing Then
                                ' Temperature scales cover four fields: Current and Calibration,
                                ' each with input and output. Each has its own code field, and all
                                ' share the CBO-TEMPERATURESCALE list.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_IN_TEMPERATURESCALECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.IN_TEMPERATURESCALE" Then
                            If CLB_IN_TEMPERATURESCALECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_IN_TEMPERATURESCALECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.OUT_TEMPERATURESCALE" Then
                            If CUR_OUT_TEMPERATURESCALECODE <> Nothing Then
                                ' The order here is Current input, Calibration input, Current
                                ' output, Calibration output. The order does not matter, because
                                ' the names are distinct.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CUR_OUT_TEMPERATURESCALECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.OUT_TEMPERATURESCALE" Then
                            If CLB_OUT_TEMPERATURESCALECODE <> Nothing Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TEMPERATURESCALE" & CLB_OUT_TEMPERATURESCALECODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Current.Function.REPEATABILITYFORMULA" Then
                            ' Repeatability formulas share the "CBO-FORMULA" list with error
                            ' types. Code 0 (not set) is excluded and prints the raw value.
                            If CUR_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CUR_REPEATABILITYFORMULACODE) <> 0 Then
                                ' AndAlso keeps CInt from running on an unset code. A code that is
                                ' set but not numeric makes CInt throw, and the outer Catch skips
                                ' the whole variable.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CUR_REPEATABILITYFORMULACODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.REPEATABILITYFORMULA" Then
                            If CLB_REPEATABILITYFORMULACODE <> Nothing AndAlso CInt(CLB_REPEATABILITYFORMULACODE) <> 0 Then
                                ' CLB_REPEATABILITYFORMULACODE follows the same two tests, so code
                                ' 2 gives CBO-FORMULA2, the same key an error type of 2 would
                                ' build.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_REPEATABILITYFORMULACODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Current.Function.TRANSFUNC" Then
                            ' A transfer function code of "0" counts as not set, in the same way
                            ' as a missing code.
                            If CUR_TRANSFUNCCODE <> Nothing AndAlso CUR_TRANSFUNCCODE <> "0" Then
                                ' Both tests must pass. A code of exactly "0" goes to the Else
                                ' branch, while "1" builds CBO-TRANSFERFUNCTION1.
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CUR_TRANSFUNCCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If
                        ElseIf sbField.ToString = "Calibration.Function.TRANSFUNCTION" Then
                            ' The Calibration field is named TRANSFUNCTION, unlike TRANSFUNC in
                            ' the Current table, and its code field is CLB_TRANSFUNCTIONCODE.
                            If CLB_TRANSFUNCTIONCODE <> Nothing AndAlso CLB_TRANSFUNCTIONCODE <> "0" Then
                                Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("CBO-TRANSFERFUNCTION" & CLB_TRANSFUNCTIONCODE, sDefaultValue), combit.ListLabel20.LlFieldType.String)
                            Else
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        ElseIf sbField.ToString = "Calibration.Procedure.REJECTIFERROR" Then
                            ' The unit is resolved as for ERRORTYPE, except that an unset or
                            ' Undefined error type leaves the unit empty instead of falling back to
                            ' the raw value.
                            Dim sUnit As String = ""
                            ' This unit logic mirrors the Calibration ERRORTYPE branch. A change
                            ' to one should be made in the other too, or the unit in the rejection
                            ' text will differ from the printed error type.
                            If CLB_ERRORTYPECODE <> Nothing Then
                                If CInt(CLB_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                    If CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CalReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                        sUnit = InputUnit
                                    Else
                                        sUnit = OutputUnit
                                    End If
                                ElseIf CInt(CLB_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                    ' Here the lookup is given an empty fallback, not
                                    ' sDefaultValue, so a formula code that has no text leaves the
                                    ' unit blank.
                                    sUnit = TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CLB_ERRORTYPECODE, "")
                                End If
                            End If
                            ' A zero limit counts as absent, because "<> Nothing" compares with
                            ' the default value. With a constant limit of 0.1, unit "mA" and a
                            ' relative limit of 0.05, the text is "0.1 mA + 0.05 % of reading"
                            ' when the lookup falls back to its default. The numbers follow the
                            ' current culture's ToString. If both limits are zero or missing, the
                            ' raw or sample value is kept.
                            If CLB_ConstantErrorLimit <> Nothing AndAlso CLB_RelativeErrorLimit <> Nothing Then
                                ' With sUnit empty, for example when the error type is unset, this
                                ' becomes "0.1  + 0.05 % of reading", with two spaces where the
                                ' unit would be.
                                sDefaultValue = CLB_ConstantErrorLimit.ToString & " " & sUnit & " + " & CLB_RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                            ElseIf CLB_ConstantErrorLimit <> Nothing Then
                                ' Only the constant limit is set. For example, 0.1 with unit mA
                                ' gives "0.1 mA". With an empty unit, the text ends in a trailing
                                ' space.
                                sDefaultValue = CLB_ConstantErrorLimit.ToString & " " & sUnit
                            ElseIf CLB_RelativeErrorLimit <> Nothing Then
                                ' Only the relative limit is set. For example, 0.05 gives "0.05 %
                                ' of reading", and no unit is used on this path.
                                sDefaultValue = CLB_RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                            End If

                            ' The variable is registered once, after its text is built. It is not
                            ' a Calibration.Results field, so it gets no repeat copies.
                            Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                        ElseIf sbField.ToString = "Current.Procedure.REJECTIFERROR" Then
                            ' This sUnit is a separate variable in its own ElseIf block. It cannot
                            ' see the one from the Calibration branch.
                            Dim sUnit As String = ""

                            ' The Current-table rejection text uses the same rules. It draws on
                            ' the current record's error type, units and limits.
                            If CUR_ERRORTYPECODE <> Nothing Then
                                ' CUR_ERRORTYPECODE drives the unit here, just as it drives the
                                ' printed Current error type.
                                If CInt(CUR_ERRORTYPECODE) = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                                    If CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.INPUT Or CurrentReferenceSideOut = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                                        sUnit = CurrentInputUnit
                                    Else
                                        sUnit = CurrentOutputUnit
                                    End If
                                ElseIf CInt(CUR_ERRORTYPECODE) <> ValtaRa.Constants.MeasErrorTypes.Undefined Then
                                    sUnit = TalbedexLang.LangMan.GetuniversalText("CBO-FORMULA" & CUR_ERRORTYPECODE, "")
                                End If
                            End If
                            ' ConstantErrorLimit and RelativeErrorLimit are the Current-side
                            ' limits. They are separate from the CLB_ limits used for the
                            ' Calibration table.
                            If ConstantErrorLimit <> Nothing AndAlso RelativeErrorLimit <> Nothing Then
                                sDefaultValue = ConstantErrorLimit.ToString & " " & sUnit & " + " & RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                            ElseIf ConstantErrorLimit <> Nothing Then
                                sDefaultValue = ConstantErrorLimit.ToString & " " & sUnit
                            ElseIf RelativeErrorLimit <> Nothing Then
                                sDefaultValue = RelativeErrorLimit.ToString & " " & TalbedexLang.LangMan.GetuniversalText("percent_of_reading", "% of reading")
                            End If

                            ' Like the Calibration version, this registers a single String entry
                            ' with no repeat copies.
                            Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)


                        ElseIf sbField.ToString = "Calibration.Results.ADDITIONALERRORSTATUS" Then
                            ' Only Adjust and DoNotAdjust produce text. Any other value of the
                            ' enumeration prints empty. A missing or zero code prints the raw
                            ' value.
                            If CLB_ADDITIONALERRORSTATUSCODE <> Nothing Then
                                ' CInt and then CType map the code onto the enumeration. A number
                                ' with no named member still converts and lands in Case Else.
                                Select Case CType(CInt(CLB_ADDITIONALERRORSTATUSCODE), ValtaRa.Constants.AdditionalErrorStatuses)
                                    Case ValtaRa.Constants.AdditionalErrorStatuses.PassedAdjust
                                        ' This is a Calibration.Results field, so the text
                                        ' registered here, for example ADJUST, is what the repeat
                                        ' copies below read back.
                                        Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("adjust_text", "ADJUST"), combit.ListLabel20.LlFieldType.String)
                                    Case ValtaRa.Constants.AdditionalErrorStatuses.PassedDoNotAdjust
                                        ' DO NOT ADJUST is the fallback text for a missing
                                        ' do_not_adjust_text entry.
                                        Me.LL.Variables.Add(sbField.ToString, TalbedexLang.LangMan.GetuniversalText("do_not_adjust_text", "DO NOT ADJUST"), combit.ListLabel20.LlFieldType.String)
                                    Case Else
                                        ' This Case Else registers an empty string rather than the
                                        ' raw value, unlike the unset-code branch that follows.
                                        Me.LL.Variables.Add(sbField.ToString, "", combit.ListLabel20.LlFieldType.String)
                                End Select
                            Else
                                ' A missing or zero status code keeps the record's value, or the
                                ' design sample, as the text.
                                Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                            End If

                        Else
                            ' Fields with no special handling, such as most text columns, land
                            ' here with their raw value or their design sample.
                            Me.LL.Variables.Add(sbField.ToString, sDefaultValue, combit.ListLabel20.LlFieldType.String)
                        End If
                End Select

                ' Only Calibration.Results fields get the per-repeat copies. All other fields
                ' exist under their plain name only.
                If sbField.ToString.StartsWith("Calibration.Results.") Then
                    ' Despite the sb prefix, these hold plain strings, not StringBuilders.
                    Dim sbVarField1 As String
                    Dim sbVarField2 As String
                    sbVarField1 = ".Repeat1"
                    ' Index 19 is the length of "Calibration.Results", so the repeat tag goes in
                    ' before the final field part. For example, "Calibration.Results.EVENTTIME"
                    ' becomes "Calibration.Results.Repeat1.EVENTTIME". If the prefix tested above
                    ' changes, this index must change with it.
                    sbVarField1 = sbField.ToString.Insert(19, sbVarField1)

                    ' The same insert is used for the second copy. For example,
                    ' Calibration.Results.SIGNTIME becomes Calibration.Results.Repeat2.SIGNTIME.
                    sbVarField2 = ".Repeat2"
                    sbVarField2 = sbField.ToString.Insert(19, sbVarField2)


                    ' Object is enough here, because the read-back value is only ever turned into
                    ' a string below.
                    Dim oRepeatValue As Object

                    ' The copies are read back from the entry just registered under the plain
                    ' name. That way date and text copies carry the converted value rather than
                    ' the raw field. This read must stay after the Select above.
                    oRepeatValue = Me.LL.Variables(sbField.ToString)

                    ' Without dummy elements, a first-repeat pass defines only the Repeat1 copies
                    ' and a second-repeat pass defines only the Repeat2 copies. When e equals
                    ' _defineDummyElements, both sets are defined in the same pass.
                    If e.Equals(_defineDummyElements) Or Me._bSecondRepeat = False Then
                        ' This Select must list the same type names as the registration Select
                        ' above, so each copy takes the same path as its plain variable.
                        Select Case avariable.FieldType.ToString()
                            Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                                ' Numeric copies are rebuilt from sDefaultValue rather than read
                                ' back. This keeps them on the same path as the plain numeric
                                ' variable.
                                DefineNumericStringVariables(sbVarField1, sDefaultValue, avariable, ci)
                            Case "System.Boolean", "System.Byte"
                                ' Boolean copies keep the Boolean type of the plain variable.
                                Me.LL.Variables.Add(sbVarField1, oRepeatValue.ToString, combit.ListLabel20.LlFieldType.Boolean)
                            Case "System.DateTime"
                                ' Date copies receive the read-back entry's text with type Date.
                                ' For an empty date the plain entry was typed DateTime, but the
                                ' copy is still typed Date.
                                Me.LL.Variables.Add(sbVarField1, oRepeatValue.ToString, combit.ListLabel20.LlFieldType.Date)
                            Case Else
                                ' String covers coded fields, whose copies then carry the
                                ' looked-up text, as well as plain text fields.
                                Me.LL.Variables.Add(sbVarField1, oRepeatValue.ToString, combit.ListLabel20.LlFieldType.String)
                        End Select
                    End If
                    ' This test mirrors the one above. When e equals _defineDummyElements, both
                    ' blocks run, and each non-numeric Calibration.Results field ends up with
                    ' three entries: the plain one, Repeat1 and Repeat2.
                    If e.Equals(_defineDummyElements) Or Me._bSecondRepeat = True Then
                        Select Case avariable.FieldType.ToString()
                            Case "System.Double", "System.Int32", "System.Integer", "System.Decimal"
                                ' Numeric copies for the second repeat also go through
                                ' DefineNumericStringVariables, with the same value and carrier as
                                ' the Repeat1 copy.
                                DefineNumericStringVariables(sbVarField2, sDefaultValue, avariable, ci)
                            Case "System.Boolean", "System.Byte"
                                ' The Repeat2 Boolean copy is typed the same as its Repeat1
                                ' counterpart.
                                Me.LL.Variables.Add(sbVarField2, oRepeatValue.ToString, combit.ListLabel20.LlFieldType.Boolean)
                            Case "System.DateTime"
                                ' The Repeat2 date copy is typed Date, as its Repeat1 counterpart
                                ' is.
                                Me.LL.Variables.Add(sbVarField2, oRepeatValue.ToString, combit.ListLabel20.LlFieldType.Date)
                            Case Else
                                ' The Repeat2 text copy carries the same string that the Repeat1
                                ' copy would receive in this pass.
                                Me.LL.Variables.Add(sbVarField2, oRepeatValue.ToString, combit.ListLabel20.LlFieldType.String)
                        End Select
                    End If
                End If

            Catch ex As Exception

            End Try

        Next


        '' Title
        DefineTitleVariables(Me.variablesArray)
        ' Title and language variables are defined after the loop, once per call, whatever the
        ' state of the repeat.
        LL_DefineLanguageVariables(sender, e)

        ' The cover variables are defined empty on every call, so a layout that refers to them
        ' always finds them.
        Me.LL.Variables.Add("COVER1", "")
        ' COVER1 to COVER3 are added with the two-argument Add, with no field type given, and they
        ' come after the language variables.
        Me.LL.Variables.Add("COVER2", "")
        Me.LL.Variables.Add("COVER3", "")

        ' This undoes the design-mode setup done before the loop, restoring the saved label text
        ' and putting the progress bar away.
        If e.IsDesignMode Then
            ' iLblHolderText was captured before the label was changed to "Defining Variables", so
            ' the earlier text comes back once the loop has finished.
            LblLayoutDesc.Text = iLblHolderText

            ' Hide and SendToBack run only after a design-mode pass. During printing the bar is
            ' left as it was.
            ProgressBar1.Hide()
            ProgressBar1.SendToBack()
        End If
    End Sub


End Class
