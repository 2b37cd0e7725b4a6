' Sets up the calibration procedure view when it runs inside a wizard, and keeps the error-limit
' fields, unit labels and delay combos in step with the controls they belong to. Assigning
' TemplateFuncCode loads the template's stored data and rebuilds the layout. ActivateViewInWizard
' then reads span values and units from BxWizardFuncView, switches the procedure to switch, scale
' or checklist mode, reloads calibration points and hides fields that the wizard does not use.
' BxWizardFuncView and a non-zero TemplateFuncCode must both be set before activation, or only the
' final hiding step runs. The combo and label event handlers send error-type changes to
' ErrorTypeChanged or ErrorScaleTypeChanged, make unit labels and combos follow their caption
' labels' visibility, and line up each scale error row when its caption label moves.
#Region " Imports "

Imports ValtaRa
Imports ValleRo
Imports PriroVio
Imports NorleRen
Imports RenmeNia
Imports TalbedexLang

#End Region

Namespace DataForm
    Partial Public Class CalProcedure
        Inherits DtViewWithFilterBase
        Implements ValleRo.IDeletable, ValleRo.IDescriptible, PriroVio.IWizardCtrl

#Region " Public Properties "

        ''' <summary>
        ''' Setting the template code does more than store it: it binds the three error-type combos,
        ''' clears both stored error values, loads the template's data or falls back to a default
        ''' procedure name, and then rebuilds the layout.
        ''' </summary>
        Public Property TemplateFuncCode() As Integer
            Get
                Return _TemplateFuncCode
            End Get

            Set(ByVal Value As Integer)
                _TemplateFuncCode = Value
                ' The normal, switch and scale error-type combos all get the same field id, so
                ' whichever one the layout later shows reads the same stored error type.
                cboErrorType.BxFieldId = "ERRORTYPECODE"
                cboSwErrorType.BxFieldId = "ERRORTYPECODE"
                cboScaleErrorType.BxFieldId = "ERRORTYPECODE"
                ' Both error values are reset to NaN on each assignment, so values from a
                ' previously chosen template do not carry over to the new one.
                Me._baseErrorValue = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                Me._relativeErrorValue = New ValtaRa.Value(Double.NaN, ValtaRa.Value.UseAwayFromZeroRounding)
                Dim TableDataCol As TableDataCollection = CalProcedureData1.GetFunctionTemplateData(_TemplateFuncCode)
                ' When the template has no data, only the name box is filled; every other control
                ' keeps what it already held.
                If Not TableDataCol Is Nothing Then
                    Me.BxRefreshWithData(TableDataCol)
                Else
                    txtCalProcName.Text = LangMan.GetDialogText("defaultProcedureName", "Procedure")
                End If
                ' The layout is rebuilt on both branches, after the data or default name is in
                ' place.
                BxChangeLayout()
            End Set
        End Property

        ''' <summary>
        ''' Function view whose input and output span boxes and unit combos ActivateViewInWizard
        ''' reads; while it is Nothing, the template-driven part of activation is skipped.
        ''' </summary>
        Public Property BxWizardFuncView() As FuncView
            Get
                Return _BxWizardFuncView
            End Get

            Set(ByVal Value As FuncView)
                _BxWizardFuncView = Value
            End Set
        End Property

#End Region '  Public Properties 

#Region " Public Methods "

        ''' <summary>
        ''' Puts the view and its four calibration-point grids into wizard mode. It then copies the
        ''' function's spans into a new FunctionCore, aligns the procedure type with the function,
        ''' relabels the absolute error type with the current unit, reloads points only when
        ''' something changed, loads scale or checklist data and hides the fields the wizard does
        ''' not use.
        ''' </summary>
        Public Sub ActivateViewInWizard() Implements PriroVio.IWizardCtrl.ActivateViewInWizard
            ' OnVisibleChanged reads this flag; it stays set for the rest of the control's life.
            _wizarded = True
            CalPoints1.ParentInWizardMode = True
            CalPointsEccentricity.ParentInWizardMode = True
            CalPointsMinimumWeight.ParentInWizardMode = True
            CalPointsRepeatability.ParentInWizardMode = True
            ' The template-driven setup needs both a function view and a non-zero template code;
            ' otherwise only the control hiding at the end of the method runs.
            If Not BxWizardFuncView Is Nothing AndAlso _TemplateFuncCode <> 0 Then

                'If the function type has been changed in the template (from Pressure to Thermometer for aexample)
                Dim fc As New BxData.FunctionCore
                ' Only span texts that IsNumeric accepts are copied. With input spans "0" and
                ' "100" the core gets Input.Min 0 and Input.Max 100, while a blank or "abc" box
                ' leaves that bound at the FunctionCore default.
                If IsNumeric(BxWizardFuncView.InputEntity.txtspan0.Text) Then
                    fc.Input.Min = BxWizardFuncView.InputEntity.txtspan0.Text
                End If
                If IsNumeric(BxWizardFuncView.InputEntity.txtSpan100.Text) Then
                    fc.Input.Max = BxWizardFuncView.InputEntity.txtSpan100.Text
                End If
                If IsNumeric(BxWizardFuncView.OutputEntity.txtspan0.Text) Then
                    fc.Output.Min = BxWizardFuncView.OutputEntity.txtspan0.Text
                End If
                If IsNumeric(BxWizardFuncView.OutputEntity.txtSpan100.Text) Then
                    fc.Output.Max = BxWizardFuncView.OutputEntity.txtSpan100.Text
                End If
                ' The same core instance goes to the linearity grid, to _funcCoreData, to the
                ' scale grids further down, and is kept as _previousFuncCore for the next
                ' activation's comparison.
                CalPoints1.FunctionCore = fc
                _funcCoreData = fc

                ' At most one flag is switched on per call, tested in the order switch, scale,
                ' checklist. A flag is only ever set to True here, never cleared, and the layout
                ' is rebuilt only when a flag actually changes.
                If BxWizardFuncView.FuncViewData1.IsSwitch And Not Me.CalProcedureData1.IsSwitch Then
                    CalProcedureData1.IsSwitch = True
                    BxChangeLayout()
                ElseIf BxWizardFuncView.FuncViewData1.IsScale And Not Me.CalProcedureData1.IsScale Then
                    CalProcedureData1.IsScale = True
                    BxChangeLayout()
                ElseIf BxWizardFuncView.FuncViewData1.IsCheckList And Not Me.CalProcedureData1.IsCheckList Then
                    CalProcedureData1.IsCheckList = True
                    BxChangeLayout()
                End If


                ' The recommended calibrators for the template's procedure are filled in even
                ' though the box is hidden a few steps later.
                txtRecommendedCalibrators.Text = CalProcedureData1.GetRecommendedCalibrators(CalProcedureData1.GetCalProcCode(_TemplateFuncCode))

                ' cboErrorLowSpan is the error-type combo of the current mode, and CurrentFuncUnit
                ' is the unit that combo's absolute entry is renamed to.
                Dim cboErrorLowSpan As DtComboBox
                Dim CurrentFuncUnit As String

                If CalProcedureData1.IsSwitch Then
                    cboErrorLowSpan = cboSwErrorType
                    CurrentFuncUnit = BxWizardFuncView.InputEntity.cboUnit.Text
                ElseIf CalProcedureData1.IsScale Then
                    cboErrorLowSpan = Me.cboScaleErrorType
                    ' The unit follows the side the error limits are calculated from: OUTPUT takes
                    ' the output unit, INPUT or PROJECTEDINPUT takes the input unit, and any other
                    ' choice falls back to the output unit.
                    If CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj) IsNot Nothing AndAlso CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT Then
                        CurrentFuncUnit = BxWizardFuncView.OutputEntity.cboUnit.Text
                    ElseIf CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj) IsNot Nothing AndAlso CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.ErrCalculation.ReferenceSides.INPUT _
                                Or CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                        CurrentFuncUnit = BxWizardFuncView.InputEntity.cboUnit.Text
                    Else
                        CurrentFuncUnit = BxWizardFuncView.OutputEntity.cboUnit.Text
                    End If
                    ' The scale point grids share the same span core as the linearity grid. Among
                    ' the scale-only error controls, only the accuracy class combo stays visible
                    ' in the wizard.
                    CalPointsEccentricity.FunctionCore = fc
                    CalPointsRepeatability.FunctionCore = fc
                    CalPointsMinimumWeight.FunctionCore = fc
                    cboScaleErrorType.Visible = False
                    chkUseHystInUncertCalc.Visible = False
                    cboEccentricityUncertainty.Visible = False
                    cboUncertaintyAtNoLoad.Visible = False
                    cboNoLoadResolutionUncertainty.Visible = False
                    cboMassInCalc.Visible = False
                    txtRepeatabilityErrorLimit.Visible = False
                    txtMinimumWeightErrorLimit.Visible = False
                    cboAccuracyClass.Visible = True
                    txtMinimumWeightKValue.Visible = False
                Else
                    cboErrorLowSpan = Me.cboErrorType
                    ' Same unit choice as in scale mode, applied to the normal error-type combo.
                    If CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj) IsNot Nothing AndAlso CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT Then
                        CurrentFuncUnit = BxWizardFuncView.OutputEntity.cboUnit.Text
                    ElseIf CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj) IsNot Nothing AndAlso CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.ErrCalculation.ReferenceSides.INPUT _
                                Or CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.ErrCalculation.ReferenceSides.PROJECTEDINPUT Then
                        CurrentFuncUnit = BxWizardFuncView.InputEntity.cboUnit.Text
                    Else
                        CurrentFuncUnit = BxWizardFuncView.OutputEntity.cboUnit.Text
                    End If

                End If

                ' The recommended calibrators box, its label and its button are hidden in wizard
                ' mode, whichever procedure type is active.
                txtRecommendedCalibrators.Visible = False
                lblRecommendedCalibrators.Visible = False
                butRecommendedCalibrators.Visible = False
                ' For Each gives no position, so index counts items up to the first one whose
                ' DbCode is Absolute. That item is replaced by a ListObj showing the unit text,
                ' for example "bar", with the same code. Exit For stops the loop right after the
                ' collection is modified; if no absolute item exists, the combo is left unchanged.
                Dim index As Integer = 0
                For Each itm As ValleRo.RenleRo.ListObj In cboErrorLowSpan.Items
                    If itm.DbCode = ValtaRa.Constants.MeasErrorTypes.Absolute Then
                        Dim lstObj As New ValleRo.RenleRo.ListObj(CurrentFuncUnit, itm.DbCode)
                        cboErrorLowSpan.Items(index) = lstObj
                        Exit For
                    End If
                    index += 1
                Next

                ' The document link view is pointed at the template's calibration procedure, with
                ' the CALPROCEDURE parent type, before it reloads from its source.
                If Not CalProcedureData1 Is Nothing Then
                    Me.DocumentLinkView.parentCode = CalProcedureData1.GetCalProcCode(_TemplateFuncCode)
                    Me.DocumentLinkView.parentTypeCode = ValtaRa.Constants.ParentTypes.CALPROCEDURE
                    Me.DocumentLinkView.BxUpdateFromSource()
                End If

                ' Linearity points are reloaded from the template only when the template code
                ' differs from the last load, when no earlier core is stored, or when fc.Equals
                ' reports a change in spans. Activating again with the same template and spans
                ' keeps any points already edited in the grid.
                If (Not (Me._previousTemplateCodeForCalPoints = _TemplateFuncCode)) Or Me._previousFuncCore Is Nothing OrElse Not fc.Equals(Me._previousFuncCore) Then

                    CalPoints1.Points = CalProcedureData1.GetCalnPointsList(CalProcedureData1.GetCalProcCode(_TemplateFuncCode), CalPoints1.chkFixed.Checked, ValtaRa.Constants.RepeatTypes.Linearity)
                    Me._previousTemplateCodeForCalPoints = _TemplateFuncCode
                    Me._previousFuncCore = fc

                End If
                ' The grid grows by 60 on every activation that reaches this step, not only on the
                ' first one.
                CalPoints1.Height = CalPoints1.Height + 60

                ' Both units are handed over before updateSpanUnit, which works with the grid's
                ' spanUnitInput and spanUnitOutput.
                CalPoints1.spanUnitInput = Me.BxWizardFuncView.InputEntity.cboUnit.Text
                CalPoints1.spanUnitOutput = Me.BxWizardFuncView.OutputEntity.cboUnit.Text
                CalPoints1.updateSpanUnit()
                ' In scale mode, error limits are set and the eccentricity, repeatability and
                ' minimum weight points are reloaded on every activation, outside the change check
                ' above. They use the linearity grid's fixed-points checkbox.
                If CalProcedureData1.IsScale Then
                    SetErrorLimits()
                    CalPointsEccentricity.Points = CalProcedureData1.GetCalnPointsList(CalProcedureData1.GetCalProcCode(_TemplateFuncCode), CalPoints1.chkFixed.Checked, ValtaRa.Constants.RepeatTypes.Eccentricity)
                    CalPointsRepeatability.Points = CalProcedureData1.GetCalnPointsList(CalProcedureData1.GetCalProcCode(_TemplateFuncCode), CalPoints1.chkFixed.Checked, ValtaRa.Constants.RepeatTypes.Repeatability)
                    CalPointsMinimumWeight.Points = CalProcedureData1.GetCalnPointsList(CalProcedureData1.GetCalProcCode(_TemplateFuncCode), CalPoints1.chkFixed.Checked, ValtaRa.Constants.RepeatTypes.MinimumWeight)
                End If
                ' Checklist groups are loaded first, so the check list view's own wizard
                ' activation works with the template's groups.
                If CalProcedureData1.IsCheckList Then
                    CheckListView.CheckListGroups = CalProcedureData1.GetCheckListGroups(CalProcedureData1.GetCalProcCode(_TemplateFuncCode))
                    CheckListView.ActivateViewInWizard()
                End If


            End If

            ' These notes, counters, checkboxes and the document link view are hidden in wizard
            ' mode, whether or not the template-driven block ran.
            Me.DocumentLinkView.Visible = False
            Me.txtAdjustNote.Visible = False
            Me.txtBeforeCalNote.Visible = False
            Me.txtAfterCalNote.Visible = False
            Me.txtAsFoundCnt.Visible = False
            Me.txtAsLeftCnt.Visible = False
            Me.chkDefaultCalibrationValues.Visible = False
            Me.chkCalibratorOverdue.Visible = False

        End Sub

        ''' <summary>
        ''' The base handler runs first. In wizard mode, a checklist procedure then moves focus to
        ''' the procedure name label each time visibility changes.
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
            MyBase.OnVisibleChanged(e)
            If Me._wizarded And CalProcedureData1.IsCheckList Then
                lblCalProcName.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Returns the localized description tooltip text, with the English sentence as the
        ''' fallback when no translation is found.
        ''' </summary>
        Public Function GetDescription() As String Implements ValleRo.IDescriptible.GetDescription
            Return LangMan.GetToolTipText("calproc_description", "Calibration procedure defines the interval at which a function have to be calibrated, the error limits and the means by which calibration should be done", LangMan.ReturnTextTypes.Description)
        End Function

#End Region ' Public Methods 

#Region " Handles Events for Dynamic layout "

        ''' <summary>
        ''' With no error type chosen, both the constant and relative reject fields are shown. The
        ''' constant field's unit label shows the combo text and the relative label falls back to "%
        ''' of reading"; the label texts are set after the layout rebuild.
        ''' </summary>
        Private Sub cboErrorType_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboErrorType.BxNothingSelected
            Me.lblDtExceptionTrigErrorUnit.Text = Me.cboErrorType.Text
            Me.lblRejectIfError.Visible = True
            Me.txtRejectIfErrConstant.Visible = True
            Me.lblRejectIfErrorUnit.Visible = True
            Me.lblRelativeErrorType.Visible = True
            Me.txtRejectIfErrRelative.Visible = True
            Me.lblRelativeErrorType.Visible = True
            Me.ReCreateProcedureLayout(False)

            Me.lblRejectIfErrorUnit.Text = Me.cboErrorType.Text
            Me.lblRelativeErrorType.Text = LangMan.GetuniversalText("percent_of_reading", "% of reading") 'usage!! common defined translation for value "% of reading"

        End Sub

        ''' <summary>
        ''' SelectedIndexChanged and TextChanged of both the normal and switch combos all go through
        ''' ErrorTypeChanged, so one user change can run it twice; it only sets visibility and text,
        ''' so a second run gives the same result.
        ''' </summary>
        Private Sub cboErrorType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboErrorType.SelectedIndexChanged
            ErrorTypeChanged(cboErrorType)
        End Sub

        Private Sub cboSwErrorType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSwErrorType.SelectedIndexChanged
            ErrorTypeChanged(cboSwErrorType)
        End Sub

        Private Sub cboErrorType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboErrorType.TextChanged
            ErrorTypeChanged(cboErrorType)
        End Sub

        Private Sub cboSwErrorType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSwErrorType.TextChanged
            ErrorTypeChanged(cboSwErrorType)
        End Sub

        Private Sub cboScaleErrorType_BxNothingSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboScaleErrorType.BxNothingSelected
            ErrorScaleTypeChanged(cboScaleErrorType)
        End Sub

        Private Sub cboScaleErrorType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboScaleErrorType.SelectedIndexChanged
            ErrorScaleTypeChanged(cboScaleErrorType)
        End Sub

        Private Sub cboScaleErrorType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboScaleErrorType.TextChanged
            ErrorScaleTypeChanged(cboScaleErrorType)
        End Sub

        ''' <summary>
        ''' Updates the reject-if-error fields for the chosen error type. If nothing is selected,
        ''' only the exception unit label text changes. Switch mode shows either the relative or the
        ''' constant field and zeroes the hidden one; the normal mode hides the constant field for
        ''' relative types; scale mode changes no visibility here. Every selected case then rebuilds
        ''' the layout and fills any empty unit labels.
        ''' </summary>
        Private Sub ErrorTypeChanged(ByVal cboCurrentErrorType As RenmeNia.DtComboBox)
            Me.lblDtExceptionTrigErrorUnit.Text = cboCurrentErrorType.Text
            If Not cboCurrentErrorType.SelectedItem Is Nothing Then
                If CalProcedureData1.IsSwitch Then

                    Me.cboSwErrorType.Visible = True
                    ' Relative and relative_and_constant are handled alike in switch mode: only
                    ' the relative field stays visible, and the hidden constant is set to "0" so
                    ' it adds nothing.
                    If CType(cboCurrentErrorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = CalProcedureData.enumErrorType.relative Or CType(cboCurrentErrorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = CalProcedureData.enumErrorType.relative_and_constant Then
                        Me.txtRejectIfErrRelative.Visible = True
                        Me.txtRejectIfErrConstant.Visible = False
                        Me.txtRejectIfErrConstant.Text = "0"
                        Me.lblRelativeErrorType.Visible = True
                        Me.lblRejectIfErrorUnit.Visible = False
                        Me.lblRelativeErrorType.Text = cboCurrentErrorType.Text
                    Else
                        Me.txtRejectIfErrConstant.Visible = True
                        Me.txtRejectIfErrRelative.Visible = False
                        Me.txtRejectIfErrRelative.Text = "0"
                        Me.lblRelativeErrorType.Visible = False
                        Me.lblRejectIfError.Visible = True
                        Me.lblRejectIfErrorUnit.Visible = True
                        Me.lblRejectIfErrorUnit.Text = cboCurrentErrorType.Text

                    End If
                ElseIf Not CalProcedureData1.IsScale Then

                    ' Outside switch and scale modes, a relative type clears the constant text to
                    ' an empty string rather than "0". Any other type shows the constant field
                    ' with the combo text as its unit, and labels the relative field "% of
                    ' reading".
                    If Not TypeOf cboCurrentErrorType.SelectedItem Is DtComboBox.NothingItem AndAlso CType(cboCurrentErrorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = CalProcedureData.enumErrorType.relative Or CType(cboCurrentErrorType.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = CalProcedureData.enumErrorType.relative_and_constant Then
                        Me.lblRejectIfErrorUnit.Visible = False
                        Me.txtRejectIfErrConstant.Text = ""
                        Me.txtRejectIfErrConstant.Visible = False
                        Me.lblRelativeErrorType.Visible = True
                        Me.lblRelativeErrorType.Text = cboCurrentErrorType.Text
                    Else
                        Me.txtRejectIfErrConstant.Visible = True
                        Me.lblRelativeErrorType.Visible = True
                        Me.lblRejectIfErrorUnit.Visible = True
                        Me.lblRejectIfErrorUnit.Text = cboCurrentErrorType.Text
                        Me.lblRelativeErrorType.Text = LangMan.GetuniversalText("percent_of_reading", "% of reading") 'usage!! common defined translation for value "% of reading"
                    End If
                End If
                ' Empty unit labels get their default texts only after the layout rebuild; labels
                ' that already have text keep it.
                Me.ReCreateProcedureLayout(False)
                If Me.lblRelativeErrorType.Text = "" Then Me.lblRelativeErrorType.Text = LangMan.GetuniversalText("percent_of_reading", "% of reading")
                If Me.lblDtAdjustIfErrorUnit.Text = "" Then Me.lblDtAdjustIfErrorUnit.Text = LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error")
                If Me.lblDtDontAdjustIfErrUnit.Text = "" Then Me.lblDtDontAdjustIfErrUnit.Text = LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error")
                If Me.lblDtAdjustToErrorUnit.Text = "" Then Me.lblDtAdjustToErrorUnit.Text = LangMan.GetuniversalText("percent_of_reject_if_error", "% of Reject If Error")
            End If

        End Sub

        ''' <summary>
        ''' Copies the scale error type text to the unit labels of rows 2 to 10. Each unit label is
        ''' visible exactly when that row's reject caption is visible. Row 1 has no unit label here,
        ''' because the scale error type combo itself sits in that row.
        ''' </summary>
        Private Sub ErrorScaleTypeChanged(ByVal cboCurrentErrorType As RenmeNia.DtComboBox)
            Me.lblScaleErrorUnit2.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit3.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit4.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit5.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit6.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit7.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit8.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit9.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit10.Text = cboCurrentErrorType.Text
            Me.lblScaleErrorUnit2.Visible = Me.lblRejectIfScaleError2.Visible
            Me.lblScaleErrorUnit3.Visible = Me.lblRejectIfScaleError3.Visible
            Me.lblScaleErrorUnit4.Visible = Me.lblRejectIfScaleError4.Visible
            Me.lblScaleErrorUnit5.Visible = Me.lblRejectIfScaleError5.Visible
            Me.lblScaleErrorUnit6.Visible = Me.lblRejectIfScaleError6.Visible
            Me.lblScaleErrorUnit7.Visible = Me.lblRejectIfScaleError7.Visible
            Me.lblScaleErrorUnit8.Visible = Me.lblRejectIfScaleError8.Visible
            Me.lblScaleErrorUnit9.Visible = Me.lblRejectIfScaleError9.Visible
            Me.lblScaleErrorUnit10.Visible = Me.lblRejectIfScaleError10.Visible

        End Sub

        ''' <summary>
        ''' The unit labels and delay combos in the following handlers simply follow the visibility
        ''' of their caption labels.
        ''' </summary>
        Private Sub lblAdjustIfErr_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAdjustIfErr.VisibleChanged
            Me.lblDtAdjustIfErrorUnit.Visible = Me.lblAdjustIfErr.Visible
        End Sub

        Private Sub lblDontAdjustIfErr_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDontAdjustIfErr.VisibleChanged
            Me.lblDtDontAdjustIfErrUnit.Visible = Me.lblDontAdjustIfErr.Visible
        End Sub

        ''' <summary>
        ''' This handler runs for both lblErrorResolution and lblAdjustToError, but it always copies
        ''' lblAdjustToError's visibility, so a change on lblErrorResolution only re-syncs to that
        ''' state.
        ''' </summary>
        Private Sub lblAdjustToError_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblErrorResolution.VisibleChanged, lblAdjustToError.VisibleChanged
            Me.lblDtAdjustToErrorUnit.Visible = Me.lblAdjustToError.Visible
        End Sub

        Private Sub lblCalPointDelay_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCalPointDelay.VisibleChanged
            Me.cboCalPointDelay.Visible = Me.lblCalPointDelay.Visible
        End Sub

        Private Sub lblTravelTime_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSWTravelTime.VisibleChanged
            Me.cboSWTravelTime.Visible = Me.lblSWTravelTime.Visible
        End Sub

        Private Sub lblSWPreScanStepDelay_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSWPreScanStepDelay.VisibleChanged
            Me.cboSWPreScanStepDelay.Visible = Me.lblSWPreScanStepDelay.Visible
        End Sub

        Private Sub lblSWFinalRampDelay_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSWFinalRampDelay.VisibleChanged
            Me.cboSWFinalRampDelay.Visible = Me.lblSWFinalRampDelay.Visible
        End Sub

        ''' <summary>
        ''' In row 1, the scale error type combo takes the place of a unit label and is aligned with
        ''' the range textbox. Labels line up with the moved caption, while combos line up with the
        ''' range textbox. Hidden rows are not realigned.
        ''' </summary>
        Private Sub lblRejectIfScaleError1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError1.LocationChanged
            If Me.lblRejectIfScaleError1.Visible Then
                Me.cboScaleErrorType.Top = Me.txtScaleErrorRange1.Top
                Me.lblMPEsep1.Top = Me.lblRejectIfScaleError1.Top
                Me.lblMPEhighrange1.Top = Me.lblRejectIfScaleError1.Top
                Me.cboMPEResolution1.Top = Me.txtScaleErrorRange1.Top
            End If

        End Sub

        ''' <summary>
        ''' For rows 2 to 9, the unit, separator and high-range labels take the caption's new top,
        ''' and the resolution combo takes the top of that row's range textbox.
        ''' </summary>
        Private Sub lblRejectIfScaleError2_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError2.LocationChanged

            If Me.lblRejectIfScaleError2.Visible Then
                Me.lblScaleErrorUnit2.Top = Me.lblRejectIfScaleError2.Top
                Me.lblMPEsep2.Top = Me.lblRejectIfScaleError2.Top
                Me.lblMPEhighrange2.Top = Me.lblRejectIfScaleError2.Top
                Me.cboMPEResolution2.Top = Me.txtScaleErrorRange2.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 3 follows the same alignment as row 2, and is skipped while its caption is hidden.
        ''' </summary>
        Private Sub lblRejectIfScaleError3_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError3.LocationChanged

            If Me.lblRejectIfScaleError3.Visible Then
                Me.lblScaleErrorUnit3.Top = Me.lblRejectIfScaleError3.Top
                Me.lblMPEsep3.Top = Me.lblRejectIfScaleError3.Top
                Me.lblMPEhighrange3.Top = Me.lblRejectIfScaleError3.Top
                Me.cboMPEResolution3.Top = Me.txtScaleErrorRange3.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 4 follows the same alignment as row 2.
        ''' </summary>
        Private Sub lblRejectIfScaleError4_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError4.LocationChanged

            If Me.lblRejectIfScaleError4.Visible Then
                Me.lblScaleErrorUnit4.Top = Me.lblRejectIfScaleError4.Top
                Me.lblMPEsep4.Top = Me.lblRejectIfScaleError4.Top
                Me.lblMPEhighrange4.Top = Me.lblRejectIfScaleError4.Top
                Me.cboMPEResolution4.Top = Me.txtScaleErrorRange4.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 5 follows the same alignment as row 2.
        ''' </summary>
        Private Sub lblRejectIfScaleError5_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError5.LocationChanged

            If Me.lblRejectIfScaleError5.Visible Then
                Me.lblScaleErrorUnit5.Top = Me.lblRejectIfScaleError5.Top
                Me.lblMPEsep5.Top = Me.lblRejectIfScaleError5.Top
                Me.lblMPEhighrange5.Top = Me.lblRejectIfScaleError5.Top
                Me.cboMPEResolution5.Top = Me.txtScaleErrorRange5.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 6 follows the same alignment as row 2.
        ''' </summary>
        Private Sub lblRejectIfScaleError6_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError6.LocationChanged

            If Me.lblRejectIfScaleError6.Visible Then
                Me.lblScaleErrorUnit6.Top = Me.lblRejectIfScaleError6.Top
                Me.lblMPEsep6.Top = Me.lblRejectIfScaleError6.Top
                Me.lblMPEhighrange6.Top = Me.lblRejectIfScaleError6.Top
                Me.cboMPEResolution6.Top = Me.txtScaleErrorRange6.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 7 follows the same alignment as row 2.
        ''' </summary>
        Private Sub lblRejectIfScaleError7_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError7.LocationChanged

            If Me.lblRejectIfScaleError7.Visible Then
                Me.lblScaleErrorUnit7.Top = Me.lblRejectIfScaleError7.Top
                Me.lblMPEsep7.Top = Me.lblRejectIfScaleError7.Top
                Me.lblMPEhighrange7.Top = Me.lblRejectIfScaleError7.Top
                Me.cboMPEResolution7.Top = Me.txtScaleErrorRange7.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 8 follows the same alignment as row 2.
        ''' </summary>
        Private Sub lblRejectIfScaleError8_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError8.LocationChanged

            If Me.lblRejectIfScaleError8.Visible Then
                Me.lblScaleErrorUnit8.Top = Me.lblRejectIfScaleError8.Top
                Me.lblMPEsep8.Top = Me.lblRejectIfScaleError8.Top
                Me.lblMPEhighrange8.Top = Me.lblRejectIfScaleError8.Top
                Me.cboMPEResolution8.Top = Me.txtScaleErrorRange8.Top
            End If

        End Sub

        ''' <summary>
        ''' Row 9 follows the same alignment as row 2.
        ''' </summary>
        Private Sub lblRejectIfScaleError9_LocationChanged(sender As Object, e As EventArgs) Handles lblRejectIfScaleError9.LocationChanged
            If Me.lblRejectIfScaleError9.Visible Then
                Me.lblScaleErrorUnit9.Top = Me.lblRejectIfScaleError9.Top
                Me.lblMPEsep9.Top = Me.lblRejectIfScaleError9.Top
                Me.lblMPEhighrange9.Top = Me.lblRejectIfScaleError9.Top
                Me.cboMPEResolution9.Top = Me.txtScaleErrorRange9.Top
            End If
        End Sub

#End Region

    End Class
End Namespace
