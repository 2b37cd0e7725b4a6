' Moves CALPROCEDURE fields that are not bound to a control between the stored record and the
' form. BxHandleUnboundData pushes loaded values into the work-order view, the four
' calibration-point views, the result-note check boxes, the adjust text boxes and the private
' _baseErrorValue and _relativeErrorValue objects. BxRequestUnboundValue reads the same places
' back when a value is asked for on save. The two friendly-value overrides turn stored codes into
' display text. Filter-creation mode hides controls that have no use in a filter, and Delete
' requires a saved electronic signature first when the audit settings turn signatures on.
Imports BrideLia.DataAware, BrideLia.DbObjects
Imports ValleRo, ValleRo.BxConst
Imports TalbedexLang.LangMan
Imports FenlaTec.General, FenlaTec.ResizableCtrls
Imports RenmeNia
Imports JalriZo
Imports PriroVio
Imports ValtaRa
Imports ValtaRa.Constants
Imports BrideLia
Imports RenmeNia.DataForm


Namespace DataForm

    Partial Public Class CalProcedure
        Inherits DtViewWithFilterBase
        Implements IDeletable, IDescriptible, IWizardCtrl

        ' The session of the client (Talbedex.Session); BrideLia.Session, the class, is not meant here.
        Private Shared ReadOnly Property Session() As BrideLia.DataAware.DataAwareSession
            Get
                ' Every Session use in this part, including the module options, app settings and
                ' audit-trail flags, goes through this accessor.
                Return Talbedex.Session
            End Get
        End Property

        '*** Form events ***

#Region "Form Events"

        ''' <summary>
        ''' Each branch matches one table and field pair and writes the value into the control or
        ''' field that shows it. A pair with no branch is ignored, and True is returned for every
        ''' pair, matched or not.
        ''' </summary>
        Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, _
                                                         ByVal sField As String, _
                                                         ByVal value As Object) As Boolean
            If sTable = "CALPROCEDURE" And sField = "WORKORDERNUMBER" Then
                If value Is Nothing Then
                    ' A null work-order number is shown as an empty string, not as Nothing.
                    CalProcWOView.WONumber = ""
                Else
                    CalProcWOView.WONumber = value.ToString()
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "WORKORDERSTATUSCODE" Then
                ' The status code goes through the work-order view's own update routine, while the
                ' number and dates are set as properties.
                CalProcWOView.BxUpdateControlWithData(sTable, sField, value)
            ElseIf sTable = "CALPROCEDURE" And sField = "WORKORDERSTARTDATE" Then
                ' The start and end dates are passed through as raw objects, null included, so any
                ' conversion is left to the work-order view.
                CalProcWOView.WOStartDate = value
            ElseIf sTable = "CALPROCEDURE" And sField = "WORKORDERENDDATE" Then
                CalProcWOView.WOEndDate = value
            ElseIf sTable = "CALPROCEDURE" And sField = "OUTPUTPOINTS" Then
                ' The same output flag is given to all four point views, but the save side reads
                ' it back only from CalPoints1.chkOutput.
                CalPoints1.BxUpdateControlWithData(sTable, sField, value)
                CalPointsEccentricity.BxUpdateControlWithData(sTable, sField, value)
                CalPointsMinimumWeight.BxUpdateControlWithData(sTable, sField, value)
                CalPointsRepeatability.BxUpdateControlWithData(sTable, sField, value)
            ElseIf sTable = "CALPROCEDURE" And sField = "REQUIRERESULTNOTE" Then
                If Not value Is Nothing Then
                    ' The stored value is a set of RequireResultNote flags, and each check box
                    ' tests its own flag with And. For example, a value holding the Passed and
                    ' Skipped flags checks those two boxes and clears Failed.
                    Dim RRN As Constants.RequireResultNote = CType(value, Constants.RequireResultNote)
                    chkResultNotePassed.Checked = CBool(RRN And Constants.RequireResultNote.[Passed])
                    chkResultNoteFailed.Checked = CBool(RRN And Constants.RequireResultNote.Failed)
                    chkResultNoteSkipped.Checked = CBool(RRN And Constants.RequireResultNote.Skipped)
                Else
                    chkResultNotePassed.Checked = False
                    chkResultNoteFailed.Checked = False
                    chkResultNoteSkipped.Checked = False
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCALABILITYCODE" Then
                ' CInt turns a null code into 0. A Fixed code checks Fixed on all four point
                ' views, and any other code clears it.
                If CInt(value) = Constants.ScalabilityModes.Fixed Then
                    CalPoints1.chkFixed.Checked = True
                    CalPointsEccentricity.chkFixed.Checked = True
                    CalPointsMinimumWeight.chkFixed.Checked = True
                    CalPointsRepeatability.chkFixed.Checked = True
                Else
                    CalPoints1.chkFixed.Checked = False
                    CalPointsEccentricity.chkFixed.Checked = False
                    CalPointsMinimumWeight.chkFixed.Checked = False
                    CalPointsRepeatability.chkFixed.Checked = False
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "REJECTIFBASEERROR" Then
                If Not value Is Nothing Then
                    ' A new Value is built on each load with away-from-zero rounding. Its
                    ' resolution is set separately by the SCALEREJECTIFERRORRESOLUTION branch.
                    _baseErrorValue = New Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCALEREJECTIFERRORRESOLUTION" Then
                If Not value Is Nothing Then
                    ' One stored resolution field serves both the base-error and the
                    ' relative-error Value. It only changes objects that already exist, so a Value
                    ' created later by the REJECTIF branches replaces the one that received the
                    ' resolution.
                    _baseErrorValue.Resolution = CInt(value)
                End If
                If Not value Is Nothing Then
                    _relativeErrorValue.Resolution = CInt(value)
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "REJECTIFRELATIVEERROR" Then
                If Not value Is Nothing Then
                    _relativeErrorValue = New Value(CDbl(value), ValtaRa.Value.UseAwayFromZeroRounding)
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCAMINWEIGHTUNCERTLIMITRESOL" Then
                ' This reformats the text already in the box to the loaded resolution, so the
                ' limit text must be loaded before this field. If the box is empty, nothing is
                ' changed.
                If Not value Is Nothing And txtMinimumWeightErrorLimit.Text <> "" Then
                    Dim newvalue As New Value(CDbl(txtMinimumWeightErrorLimit.Text), CInt(value), ValtaRa.Value.UseAwayFromZeroRounding)
                    txtMinimumWeightErrorLimit.Text = newvalue.ToString()
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCAREPACCURACYLIMITRESOL" Then
                ' This works like the minimum-weight branch: the repeatability limit text is
                ' rewritten at the loaded resolution only when the box already holds text.
                If Not value Is Nothing And Not txtScaRepeabilityAccuracyLimit.Text = "" Then
                    Dim newValue As New Value(CDbl(txtScaRepeabilityAccuracyLimit.Text), CInt(value), ValtaRa.Value.UseAwayFromZeroRounding)
                    txtScaRepeabilityAccuracyLimit.Text = newValue.ToString()
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "ADJUSTTOERROR" Then
                If value Is Nothing Then
                    ' The three adjust fields show the stored number as it is. Only the old
                    ' friendly value scales these fields by 100.
                    txtAdjustToError.Text = ""
                Else
                    txtAdjustToError.Text = value.ToString()
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "ADJUSTIFERROR" Then
                If value Is Nothing Then
                    txtAdjustIfErr.Text = ""
                Else
                    txtAdjustIfErr.Text = value.ToString
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "DONTADJUSTIFERROR" Then
                If value Is Nothing Then
                    txtDontAdjustIfErr.Text = ""
                Else
                    txtDontAdjustIfErr.Text = value.ToString
                End If
            End If
            ' Returning True for unmatched pairs as well means this override reports every unbound
            ' field as handled.
            Return True
        End Function

        ''' <summary>
        ''' This is the reverse of BxHandleUnboundData and reads each field from the same control
        ''' that the load side fills. Pairs with no branch, and the replacement-factor fields on a
        ''' procedure that is not a scale, fall through to Nothing.
        ''' </summary>
        Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
            If sTable = "CALPROCEDURE" And sField = "WORKORDERNUMBER" Then
                Return CalProcWOView.WONumber
            ElseIf sTable = "CALPROCEDURE" And sField = "WORKORDERSTATUSCODE" Then
                Return CalProcWOView.WOStatus
            ElseIf sTable = "CALPROCEDURE" And sField = "WORKORDERSTARTDATE" Then
                Return CalProcWOView.WOStartDate
            ElseIf sTable = "CALPROCEDURE" And sField = "WORKORDERENDDATE" Then
                Return CalProcWOView.WOEndDate
            ElseIf sTable = "CALPROCEDURE" And sField = "REQUIRERESULTNOTE" Then
                ' Adding each checked flag rebuilds the combined RequireResultNote value that the
                ' load side splits with And.
                Dim RRN As Integer = 0
                If chkResultNotePassed.Checked Then
                    RRN += Constants.RequireResultNote.Passed
                End If
                If chkResultNoteFailed.Checked Then
                    RRN += Constants.RequireResultNote.Failed
                End If
                If chkResultNoteSkipped.Checked Then
                    RRN += Constants.RequireResultNote.Skipped
                End If
                Return RRN
            ElseIf sTable = "CALPROCEDURE" And sField = "OUTPUTPOINTS" Then
                Return CalPoints1.chkOutput.Checked
            ElseIf sTable = "CALPROCEDURE" And sField = "SCALABILITYCODE" Then
                ' The save side reads RefSide, while the load side sets chkFixed. A RefSide of -1
                ' maps to Fixed and any other value maps to Scalable.
                If CalPoints1.RefSide = -1 Then
                    Return Constants.ScalabilityModes.Fixed
                Else
                    Return Constants.ScalabilityModes.Scalable
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "REJECTIFRELATIVEERROR" Then
                ' One text box holds the reject constant for both error kinds, and its BxFieldId
                ' names the field that owns it. The other field is saved as 0. An empty box saves
                ' an empty string instead of a number.
                If txtRejectIfErrConstant.BxFieldId = "REJECTIFBASEERROR" Then 'the constant value is located in Base Error field
                    Return 0.0R
                Else
                    If Trim(txtRejectIfErrConstant.Text).Length > 0 Then
                        ' The saved number is the Reading of the Value object kept in
                        ' _relativeErrorValue, not a parse of the text box. The box's text only
                        ' decides whether anything is sent.
                        Return _relativeErrorValue.Reading
                    Else
                        Return ""
                    End If
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "REJECTIFBASEERROR" Then
                If txtRejectIfErrConstant.BxFieldId = "REJECTIFRELATIVEERROR" Then 'the constant value is located in Relative Error field
                    Return 0.0R
                Else
                    If Trim(txtRejectIfErrConstant.Text).Length > 0 Then
                        Return _baseErrorValue.Reading
                    Else
                        Return ""
                    End If
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCAMINWEIGHTUNCERTLIMITRESOL" Then
                If Trim(txtMinimumWeightErrorLimit.Text).Length > 0 Then
                    ' The resolution saved here comes from parsing the limit text into a Value, so
                    ' it follows how many digits the user typed.
                    Dim newValue As New Value(txtMinimumWeightErrorLimit.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                    Return newValue.Resolution
                Else
                    Return ""
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCAREPACCURACYLIMITRESOL" Then
                If Trim(txtScaRepeabilityAccuracyLimit.Text).Length > 0 Then
                    Dim newValue = New Value(txtScaRepeabilityAccuracyLimit.Text, ValtaRa.Value.UseAwayFromZeroRounding)
                    Return newValue.Resolution
                Else
                    Return ""
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "SCASTDREPLACEMENTFACTOR" Then
                ' Scale procedures always save a fixed factor of 0.41 with a resolution of 2. For
                ' other procedures these two branches return nothing, and control reaches the
                ' Nothing at the end.
                If CalProcedureData1.IsScale Then Return 0.41
            ElseIf sTable = "CALPROCEDURE" And sField = "SCASTDREPLACEMENTFACTORRESOL" Then
                If CalProcedureData1.IsScale Then Return 2
            ElseIf sTable = "CALPROCEDURE" And sField = "ADJUSTTOERROR" Then
                'text box for adjust to error
                Return txtAdjustToError.Text
            ElseIf sTable = "CALPROCEDURE" And sField = "ADJUSTIFERROR" Then
                'text box for adjust if error
                Return txtAdjustIfErr.Text
            ElseIf sTable = "CALPROCEDURE" And sField = "DONTADJUSTIFERROR" Then
                'text box for don't adjust if error
                Return txtDontAdjustIfErr.Text
            End If
            ' Nothing is the answer for any pair this form does not supply.
            Return Nothing
        End Function

        ''' <summary>
        ''' For the result-note field, the base class's friendly value is read as integer flags and
        ''' turned into localized labels joined by a slash. For example, Passed and Skipped give
        ''' "Passed/Skipped" when the default texts are used. A null value gives an empty string.
        ''' </summary>
        Protected Overrides Function BxRequestUnboundFriendlyValue(ByVal sTable As String, ByVal sField As String) As String
            If sTable = "CALPROCEDURE" And sField = "REQUIRERESULTNOTE" Then
                Dim X As String = ""
                Dim val As Object = MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
                If val Is Nothing Then Return X
                If CInt(val) And Constants.RequireResultNote.[Passed] Then X &= GetFormText("CalProcedure", "lblResultNotePassed", "Passed")
                ' The slash is added only when a label is already in the string, so there is never
                ' a leading separator.
                If CInt(val) And Constants.RequireResultNote.Failed Then X &= If(X <> "", "/", "") & GetFormText("CalProcedure", "lblResultNoteFailed", "Failed")
                If CInt(val) And Constants.RequireResultNote.Skipped Then X &= If(X <> "", "/", "") & GetFormText("CalProcedure", "lblResultNoteSkipped", "Skipped")
                Return X
            Else
                Return MyBase.BxRequestUnboundFriendlyValue(sTable, sField)
            End If
        End Function

        ''' <summary>
        ''' This override turns a stored old value into display text. Output points shows as True or
        ''' False, and the scalability code shows as an enum name.
        ''' </summary>
        Protected Overrides Function BxRequestUnboundOldFriendlyValue(ByVal sTable As String, ByVal sField As String, ByVal val As Object) As String
            If sTable = "CALPROCEDURE" And sField = "OUTPUTPOINTS" And Not val Is Nothing Then
                Return CBool(val).ToString
            ElseIf sTable = "CALPROCEDURE" And sField = "SCALABILITYCODE" And Not val Is Nothing Then
                ' Any code other than Fixed is shown with the Scalable name.
                If CInt(val) = Constants.ScalabilityModes.Fixed Then
                    Return Constants.ScalabilityModes.Fixed.ToString
                Else
                    Return Constants.ScalabilityModes.Scalable.ToString
                End If
            ElseIf sTable = "CALPROCEDURE" And sField = "REQUIRERESULTNOTE" Then
                Dim X As String = ""
                If val Is Nothing Then Return X
                ' The base class is asked first, and its result, not val, is read as the flags. A
                ' null from either gives an empty string.
                Dim v As Object = MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
                If v Is Nothing Then Return X
                If CInt(v) And Constants.RequireResultNote.[Passed] Then X &= GetFormText("CalProcedure", "lblResultNotePassed", "Passed")
                If CInt(v) And Constants.RequireResultNote.Failed Then X &= If(X <> "", "/", "") & GetFormText("CalProcedure", "lblResultNoteFailed", "Failed")
                If CInt(v) And Constants.RequireResultNote.Skipped Then X &= If(X <> "", "/", "") & GetFormText("CalProcedure", "lblResultNoteSkipped", "Skipped")
                Return X
            ElseIf sTable = "CALPROCEDURE" And sField = "ADJUSTTOERROR" And Not val Is Nothing Then
                ' The adjust fields are shown multiplied by 100; for example, a stored 0.05 is
                ' shown as 5. Double.Parse uses the current culture, so the stored text has to
                ' match that culture's number format.
                Return (Double.Parse(val.ToString) * 100).ToString
            ElseIf sTable = "CALPROCEDURE" And sField = "ADJUSTIFERROR" And Not val Is Nothing Then
                Return (Double.Parse(val.ToString) * 100).ToString
            ElseIf sTable = "CALPROCEDURE" And sField = "DONTADJUSTIFERROR" And Not val Is Nothing Then
                Return (Double.Parse(val.ToString) * 100).ToString
            Else
                Return MyBase.BxRequestUnboundOldFriendlyValue(sTable, sField, val)
            End If
        End Function

        ''' <summary>
        ''' With bClear True, an empty BxFieldId unlinks the three adjust text boxes from their
        ''' fields. False restores the field names that the unbound handlers above match on.
        ''' </summary>
        Public Sub ClearBxFieldIdForControls(ByVal bClear As Boolean)
            If bClear Then
                txtAdjustToError.BxFieldId = ""
                txtAdjustIfErr.BxFieldId = ""
                txtDontAdjustIfErr.BxFieldId = ""
            Else
                txtAdjustToError.BxFieldId = "ADJUSTTOERROR"
                txtAdjustIfErr.BxFieldId = "ADJUSTIFERROR"
                txtDontAdjustIfErr.BxFieldId = "DONTADJUSTIFERROR"
            End If
        End Sub

        ''' <summary>
        ''' The base class and the work-order view switch to filter mode first.
        ''' _InitializingFilterMode stays True while controls are hidden and is reset before
        ''' ReCreateProcedureLayout(False), so the layout is rebuilt with the flag off.
        ''' </summary>
        Public Overrides Sub BxSetContainerInCreateFilterMode()
            MyBase.BxSetContainerInCreateFilterMode()
            CalProcWOView.BxSetContainerInCreateFilterMode()
            _InitializingFilterMode = True
            CalPoints1.Visible = False
            CalPointsEccentricity.Visible = False
            CalPointsMinimumWeight.Visible = False
            CalPointsRepeatability.Visible = False
            CheckListView.Visible = False
            CheckListView.PreventResizeCheckListItems = True
            DocumentLinkView.Visible = False
            cboSwErrorType.Visible = False
            txtExceptionTriggerError.Visible = False
            lblDtExceptionTrigErrorUnit.Visible = False
            cboAdvancement.Visible = False
            txtAccuratio.Visible = False
            txtDriftmarg.Visible = False
            cboDueDateMode.Visible = False
            txtRecommendedCalibrators.Visible = False
            butRecommendedCalibrators.Visible = False


            ' Without the scale-calibration option, all scale fields are hidden. With it, only the
            ' scale error-type combo is hidden, since the other scale fields remain usable as
            ' filter fields.
            If Not Session.GetSAMModuleOptions.OptionScaleCalibration Then
                ScaleFieldVisibility(False, True)
            Else
                cboScaleErrorType.Visible = False
            End If

            If Not Session.GetSAMModuleOptions.OptionMaintenanceInspection Then
                MaintenanceInspectionVisibility(False)
            End If

            ' The work-order area is hidden for a function template or when either the module
            ' option or the enhanced work-order setting is off. All three conditions are
            ' evaluated, because Or does not short-circuit.
            If _IsFunctionTemplate Or Not Session.GetSAMModuleOptions.OptionWorkOrderHandling _
               Or Not Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then
                OptionWorkOrderHandlingVisibility(False)
            End If
            _InitializingFilterMode = False
            ReCreateProcedureLayout(False)
        End Sub

        ''' <summary>
        ''' Both accessors forward unchanged to the base class.
        ''' </summary>
        Public Overrides Property BxDataSource() As IDtViewDataSource
            Get
                Return MyBase.BxDataSource
            End Get
            Set(ByVal Value As IDtViewDataSource)
                MyBase.BxDataSource = Value
            End Set
        End Property


#End Region


        '*** General methods ***

#Region "General methods"

        Public Sub Delete() Implements IDeletable.Delete
            ' Nothing is deleted unless the user confirms.
            If MyBase.ConfirmDelete Then
                'Electronic signature hook
                Dim bSucceeded As Boolean = False
                If Session.AppSettings.AuditTrail.ElectronicSignature Then
                    Dim signatureTarget As QSignatureTargets
                    ' The owner code and signature target for the record's DbCode come from
                    ' CalProcedureData1, and both are passed to SaveElectronicSignature.
                    Dim anOwnerCode As Integer = CalProcedureData1.OwnerTypeAndCode(CalProcedureData1.CalProcedureObj.DbCode, signatureTarget)
                    bSucceeded = Talbedex.SaveElectronicSignature(signatureTarget, anOwnerCode, 0)
                Else
                    bSucceeded = True
                End If
                ' The record is deleted only when the signature was saved or signatures are turned
                ' off. A failed signature leaves the record in place without a message from this
                ' method.
                If bSucceeded Then CalProcedureData1.Delete()
            End If
        End Sub

        ''' <summary>
        ''' This only forwards to the base class; it exists so the override implements the
        ''' IWizardCtrl member.
        ''' </summary>
        Public Overrides Sub ShowOnlyImportantFields() Implements PriroVio.IWizardCtrl.ShowOnlyImportantFields
            MyBase.ShowOnlyImportantFields()
        End Sub

        ''' <summary>
        ''' The wizard step is complete only when both this form and CalPoints1 report valid data.
        ''' And evaluates both calls even when the first one fails.
        ''' </summary>
        Public Function IsComplete() As Boolean Implements IWizardCtrl.IsComplete
            Return Me.BxIsDataValid() And Me.CalPoints1.BxIsDataValid()
        End Function

#End Region

    End Class

End Namespace
