' Handles events and field visibility for the calibration procedure data form. Edits to scale
' error ranges 5 to 10 copy the value, with a unit, into the MPE label one index lower, and can
' switch the accuracy class combo to its custom entry. Grouped visibility helpers show or hide
' scale, switch, checklist and work-order fields. The error-type combo has its absolute entry
' relabelled with the current error unit, and a recommended-calibrators popup is opened, read back
' and disposed through the form-level field frmRecommendedCalibratorsSelect. Shared flags such as
' BxEditActiveFlag, _wizarded, bAccuracyClassChanging and BxContainerInFilterMode decide which
' handlers act.
#Region " Imports "

Imports RalvaRa.BxErrorHandler

#End Region

Namespace DataForm

  Partial Public Class CalProcedure : Inherits RenmeNia.DtViewWithFilterBase : Implements ValleRo.IDeletable,
                                                                                                    ValleRo.IDescriptible,
                                                                                                    PriroVio.IWizardCtrl


#Region " Event Handlers "

    ''' <summary>
    ''' Each range handler in this group maps range N to lblMPEhighrange(N-1). Here range 5 feeds
    ''' lblMPEhighrange4: typing "0.5" with lblRepStdDevLimitUnit showing "g" gives "0.5 g".
    ''' </summary>
    Private Sub txtScaleErrorRange5_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles txtScaleErrorRange5.TextChanged
      ' Runs before the label update, so any edit to a range can move the accuracy class combo to
      ' the custom entry first.
      SetCustomisedAccuracyClass()

      ' Whitespace-only text counts as empty and clears the label. The label otherwise gets the
      ' untrimmed text.
      If txtScaleErrorRange5.Text.Trim.Length > 0 Then
        lblMPEhighrange4.Text = txtScaleErrorRange5.Text & " " & lblRepStdDevLimitUnit.Text
      Else
        lblMPEhighrange4.Text = ""
      End If
    End Sub

    Private Sub txtScaleErrorRange6_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles txtScaleErrorRange6.TextChanged
      SetCustomisedAccuracyClass()

      If txtScaleErrorRange6.Text.Trim.Length > 0 Then
        lblMPEhighrange5.Text = txtScaleErrorRange6.Text & " " & lblRepStdDevLimitUnit.Text
      Else
        lblMPEhighrange5.Text = ""
      End If
    End Sub

    Private Sub txtScaleErrorRange7_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles txtScaleErrorRange7.TextChanged
      SetCustomisedAccuracyClass()

      If txtScaleErrorRange7.Text.Trim.Length > 0 Then
        lblMPEhighrange6.Text = txtScaleErrorRange7.Text & " " & lblRepStdDevLimitUnit.Text
      Else
        lblMPEhighrange6.Text = ""
      End If
    End Sub

    Private Sub txtScaleErrorRange8_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles txtScaleErrorRange8.TextChanged
      SetCustomisedAccuracyClass()

      If txtScaleErrorRange8.Text.Trim.Length > 0 Then
        lblMPEhighrange7.Text = txtScaleErrorRange8.Text & " " & lblRepStdDevLimitUnit.Text
      Else
        lblMPEhighrange7.Text = ""
      End If
    End Sub

    Private Sub txtScaleErrorRange9_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles txtScaleErrorRange9.TextChanged
      SetCustomisedAccuracyClass()

      If txtScaleErrorRange9.Text.Trim.Length > 0 Then
        lblMPEhighrange8.Text = txtScaleErrorRange9.Text & " " & lblRepStdDevLimitUnit.Text
      Else
        lblMPEhighrange8.Text = ""
      End If
    End Sub

    ''' <summary>
    ''' Range 10 writes to lblMPEhighrange9, following the same one-lower mapping as the handlers
    ''' above.
    ''' </summary>
    Private Sub txtScaleErrorRange10_TextChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles txtScaleErrorRange10.TextChanged
      SetCustomisedAccuracyClass()

      If txtScaleErrorRange10.Text.Trim.Length > 0 Then
        lblMPEhighrange9.Text = txtScaleErrorRange10.Text & " " & lblRepStdDevLimitUnit.Text
      Else
        lblMPEhighrange9.Text = ""
      End If
    End Sub


    ''' <summary>
    ''' Forces the accuracy class combo onto its custom entry once the user edits a range value.
    ''' </summary>
    Private Sub SetCustomisedAccuracyClass()
      ' Acts only while editing, outside wizard mode, and not while bAccuracyClassChanging is set.
      ' This keeps code that changes the class itself from forcing custom. An empty item list also
      ' skips the search.
      If Me.BxEditActiveFlag AndAlso _
          Not _wizarded AndAlso _
          Not bAccuracyClassChanging AndAlso _
          cboAccuracyClass.Items.Count > 0 Then

        ' This is captured before the selection is reassigned below, so it records whether custom
        ' was already chosen before this edit.
        Dim bCustomisedAccuracyClassSelected As Boolean = False
        If cboAccuracyClass.SelectedItem IsNot Nothing Then _
          bCustomisedAccuracyClassSelected = CType(cboAccuracyClass.SelectedItem, ValleRo.RenleRo.ListObj).Code = ValtaRa.Constants.AccuracyClasses.CUSTOM

        ' Takes the first item whose DbCode equals CUSTOM. If no such item exists, selection and
        ' layout are left unchanged.
        For Each ALObj As ValleRo.RenleRo.ListObj In cboAccuracyClass.Items
          If ALObj.DbCode = ValtaRa.Constants.AccuracyClasses.CUSTOM Then
            cboAccuracyClass.SelectedItem = ALObj
            ' Passing bAll False reveals the range rows while leaving the accuracy class combo and
            ' the uncertainty group as they are.
            If Not _wizarded Then ScaleFieldVisibility(True, False)
            ' The layout is rebuilt here only when custom was already selected before this call.
            If bCustomisedAccuracyClassSelected Then ReCreateProcedureLayout(True)

            Exit For
          End If
        Next
      End If
    End Sub

    Private Sub lblRepeatabilityErrorLimit_VisibleChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
    Handles lblRepeatabilityErrorLimit.VisibleChanged
      ' Keeps the unit label shown and hidden together with the repeatability limit label.
      lblRepStdDevLimitUnit.Visible = lblRepeatabilityErrorLimit.Visible
    End Sub

    Private Sub butRecommendedCalibrators_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles butRecommendedCalibrators.Click
      ' Always True, so the popup's editable argument equals BxEditActiveFlag.
      Dim bSelectedText As Boolean = True
      ' A new popup is built on every click, seeded with the current textbox text and whether the
      ' procedure is a scale.
      frmRecommendedCalibratorsSelect = _
        New QualeRia.AppComp.frmRecommendedCalibratorsSelect( _
              _ilsObjects, _
              txtRecommendedCalibrators.Text, _
              bSelectedText And Me.BxEditActiveFlag, _
              CalProcedureData1.IsScale _
            )
      With frmRecommendedCalibratorsSelect
        .StartPosition = FormStartPosition.Manual
        .Width = txtRecommendedCalibrators.Width
        ' The popup's right edge is placed at the button's left edge, just below the button. The
        ' button's Location is treated as client coordinates of this control. The width set just
        ' above is used here, before it is widened.
        .Location = New Point(Me.PointToScreen(butRecommendedCalibrators.Location).X - .Size.Width, _
                              Me.PointToScreen(butRecommendedCalibrators.Location).Y + butRecommendedCalibrators.Size.Height)
        With frmRecommendedCalibratorsSelect
          ' Widening after positioning pushes the right edge over the button. Example: button at
          ' screen X 500, 20 wide, textbox 300 wide gives left 200, width 320, right edge 520.
          .Width += butRecommendedCalibrators.Width
        End With
        .Opacity = 40
        .TopMost = True
        .Show()
        ' The popup is closed through Deactivate, so clicking anywhere outside it ends the
        ' selection.
        AddHandler frmRecommendedCalibratorsSelect.Deactivate, AddressOf DeactivateRecommendedCalibratorsEventHandler
      End With
    End Sub

    ''' <summary>
    ''' Copies the chosen list back only when the popup reports ok. Either way the popup is closed
    ''' and disposed, and the field keeps pointing at the disposed form until the next click
    ''' replaces it.
    ''' </summary>
    Public Sub DeactivateRecommendedCalibratorsEventHandler( _
        ByVal sender As Object, _
        ByVal e As EventArgs)
      If frmRecommendedCalibratorsSelect.ok Then
        txtRecommendedCalibrators.Text = frmRecommendedCalibratorsSelect.CalibratorList()
        frmRecommendedCalibratorsSelect.Close()
        frmRecommendedCalibratorsSelect.Dispose()
      Else
        frmRecommendedCalibratorsSelect.Close()
        frmRecommendedCalibratorsSelect.Dispose()
      End If
    End Sub

    Private Sub lblRecommendedCalibrators_VisibleChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
    Handles lblRecommendedCalibrators.VisibleChanged
      ' The picker button follows the label's visibility, so it never shows without its label.
      butRecommendedCalibrators.Visible = lblRecommendedCalibrators.Visible
    End Sub

    Private Sub Me_VisibleChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
      Handles Me.VisibleChanged

      'Catch wizard mode
      Dim bCalProcedureManuallyChecked As Boolean = False
      ' Reading Parent.Parent throws when this control is not nested two levels deep. The empty
      ' Catch then leaves the flag False.
      Try
        ' Being hosted in a form named UIEditorForm suppresses the layout change below.
        If Me.Parent.Parent.Name = "UIEditorForm" Then
          bCalProcedureManuallyChecked = True
        End If
      Catch
      End Try

      ' Relayout happens only on becoming visible, and never in filter mode, inside the editor
      ' host, or in wizard mode.
      If Me.Visible AndAlso Not BxContainerInFilterMode AndAlso Not bCalProcedureManuallyChecked AndAlso Not _wizarded Then
        BxChangeLayout()
      End If
    End Sub

#End Region


#Region " Visibility Functions "

    ''' <summary>
    ''' Shows or hides the checklist view together with its description and the passed, failed and
    ''' skipped result-note controls.
    ''' </summary>
    Private Sub MaintenanceInspectionVisibility(ByVal bVisible As Boolean)
      CheckListView.Visible = bVisible
      txtCheckListDescription.Visible = bVisible

      chkResultNotePassed.Visible = bVisible
      chkResultNoteFailed.Visible = bVisible
      chkResultNoteSkipped.Visible = bVisible

      lblResultNotePassed.Visible = bVisible
    End Sub

    Private Sub OptionWorkOrderHandlingVisibility(ByVal bVisible As Boolean)
      CalProcWOView.Visible = bVisible
    End Sub

    ''' <summary>
    ''' bVisible toggles all ten range rows, each with its range text, reject text, MPE labels,
    ''' separator and resolution combo, plus the scale repeatability and USP 41 controls. bAll
    ''' additionally toggles the accuracy class, the uncertainty options and the three
    ''' calibration-point views.
    ''' </summary>
    Private Sub ScaleFieldVisibility( _
        ByVal bVisible As Boolean, _
        ByVal bAll As Boolean)
      cboScaleErrorType.Visible = bVisible

      lblScaleErrorUnit2.Visible = bVisible
      lblScaleErrorUnit3.Visible = bVisible
      lblScaleErrorUnit4.Visible = bVisible
      lblScaleErrorUnit5.Visible = bVisible
      lblScaleErrorUnit6.Visible = bVisible
      lblScaleErrorUnit7.Visible = bVisible
      lblScaleErrorUnit8.Visible = bVisible
      lblScaleErrorUnit9.Visible = bVisible
      lblScaleErrorUnit10.Visible = bVisible

      txtScaleErrorRange1.Visible = bVisible
      txtScaleErrorRange2.Visible = bVisible
      txtScaleErrorRange3.Visible = bVisible
      txtScaleErrorRange4.Visible = bVisible
      txtScaleErrorRange5.Visible = bVisible
      txtScaleErrorRange6.Visible = bVisible
      txtScaleErrorRange7.Visible = bVisible
      txtScaleErrorRange8.Visible = bVisible
      txtScaleErrorRange9.Visible = bVisible
      txtScaleErrorRange10.Visible = bVisible

      txtRejectIfScaleError1.Visible = bVisible
      txtRejectIfScaleError2.Visible = bVisible
      txtRejectIfScaleError3.Visible = bVisible
      txtRejectIfScaleError4.Visible = bVisible
      txtRejectIfScaleError5.Visible = bVisible
      txtRejectIfScaleError6.Visible = bVisible
      txtRejectIfScaleError7.Visible = bVisible
      txtRejectIfScaleError8.Visible = bVisible
      txtRejectIfScaleError9.Visible = bVisible
      txtRejectIfScaleError10.Visible = bVisible

      lblMPE1.Visible = bVisible
      lblMPEhighrange1.Visible = bVisible
      lblMPEhighrange2.Visible = bVisible
      lblMPEhighrange3.Visible = bVisible
      lblMPEhighrange4.Visible = bVisible
      lblMPEhighrange5.Visible = bVisible
      lblMPEhighrange6.Visible = bVisible
      lblMPEhighrange7.Visible = bVisible
      lblMPEhighrange8.Visible = bVisible
      lblMPEhighrange9.Visible = bVisible
      lblMPEhighrange10.Visible = bVisible

      lblMPEsep1.Visible = bVisible
      lblMPEsep2.Visible = bVisible
      lblMPEsep3.Visible = bVisible
      lblMPEsep4.Visible = bVisible
      lblMPEsep5.Visible = bVisible
      lblMPEsep6.Visible = bVisible
      lblMPEsep7.Visible = bVisible
      lblMPEsep8.Visible = bVisible
      lblMPEsep9.Visible = bVisible
      lblMPEsep10.Visible = bVisible

      cboMPEResolution1.Visible = bVisible
      cboMPEResolution2.Visible = bVisible
      cboMPEResolution3.Visible = bVisible
      cboMPEResolution4.Visible = bVisible
      cboMPEResolution5.Visible = bVisible
      cboMPEResolution6.Visible = bVisible
      cboMPEResolution7.Visible = bVisible
      cboMPEResolution8.Visible = bVisible
      cboMPEResolution9.Visible = bVisible
      cboMPEResolution10.Visible = bVisible

      txtScaRepeabilityAccuracyLimit.Visible = bVisible
      lblScaRepeabilityAccuracyLimitUnit.Visible = bVisible
      lblScaRepeatabilityAccuracyLimit.Visible = bVisible

      chkUsp41Repeatability.Visible = bVisible
      lblUsp41Repeability.Visible = bVisible

      ' With bAll False the controls below keep whatever visibility they already had.
      If bAll Then
        cboAccuracyClass.Visible = bVisible
        chkServiceErrors.Visible = bVisible
        chkUseHystInUncertCalc.Visible = bVisible
        cboEccentricityUncertainty.Visible = bVisible
        cboUncertaintyAtNoLoad.Visible = bVisible
        cboNoLoadResolutionUncertainty.Visible = bVisible
        cboMassInCalc.Visible = bVisible

        txtMinimumWeightErrorLimit.Visible = bVisible
        txtRepeatabilityErrorLimit.Visible = bVisible
        txtMinimumWeightKValue.Visible = bVisible

        ' This label is also mirrored from lblRepeatabilityErrorLimit by its VisibleChanged
        ' handler, so whichever assignment runs last decides.
        lblRepStdDevLimitUnit.Visible = bVisible
        CalPointsRepeatability.Visible = bVisible
        ' The output flag follows visibility, so hiding a points view also unchecks its output and
        ' showing it checks it.
        CalPointsRepeatability.chkOutput.Checked = bVisible

        CalPointsMinimumWeight.Visible = bVisible
        CalPointsMinimumWeight.chkOutput.Checked = bVisible

        CalPointsEccentricity.Visible = bVisible
        CalPointsEccentricity.chkOutput.Checked = bVisible
      End If
    End Sub

    ''' <summary>
    ''' Shows or hides every switch-specific direction, prescan, timing and error-type control as
    ''' one group.
    ''' </summary>
    Private Sub SwitchFieldVisibility(ByVal bVisible As Boolean)
      cboResetErrorDirection.Visible = bVisible
      cboSetErrorDirection.Visible = bVisible

      txtSWResetErrorMultiplier.Visible = bVisible
      chkSWAutoTesting.Visible = bVisible

      chkSWPrescanning.Visible = bVisible
      txtSWScanHiLimit.Visible = bVisible
      txtSWScanLoLimit.Visible = bVisible
      txtSWRepeatCount.Visible = bVisible
      txtSWTravelTime.Visible = bVisible
      txtSWPreScanStepDelay.Visible = bVisible
      cboSWTravelTime.Visible = bVisible
      cboSWPreScanStepDelay.Visible = bVisible
      txtSWFinalRampDelay.Visible = bVisible
      cboSWFinalRampDelay.Visible = bVisible

      cboSwErrorType.Visible = bVisible
    End Sub

#End Region


#Region " Data Field Changed Event Functions "

    ''' <summary>
    ''' Refreshes the error-type combo of the current procedure kind so that its absolute entry
    ''' shows the unit for the chosen reference side.
    ''' </summary>
    Private Sub cboErrorLimitsCalculatedFrom_SelectedIndexChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles cboErrorLimitsCalculatedFrom.SelectedIndexChanged
      If Not BxContainerInFilterMode Then
        Dim nSelectedIndex As Integer = 0
        Dim dtDataFormComboBox As RenmeNia.DtComboBox = Nothing
        ' Scale procedures use cboScaleErrorType and other non-switch procedures use cboErrorType.
        ' A switch procedure leaves the combo Nothing, so nothing happens.
        If CalProcedureData1.IsScale Then
          nSelectedIndex = cboScaleErrorType.SelectedIndex
          dtDataFormComboBox = cboScaleErrorType
        ElseIf Not CalProcedureData1.IsSwitch Then
          nSelectedIndex = cboErrorType.SelectedIndex
          dtDataFormComboBox = cboErrorType
        End If
        If Not dtDataFormComboBox Is Nothing Then
          ' Reloading from the source resets the selection, so the index saved above is restored
          ' right after.
          dtDataFormComboBox.BxUpdateFromSource()
          dtDataFormComboBox.SelectedIndex = nSelectedIndex
          ' The variable is reused as the position counter for the loop below.
          nSelectedIndex = 0
          ' Only the first item whose DbCode is Absolute is replaced. Its DbCode is kept and the
          ' unit string is passed as the first constructor argument. If item 1 is Absolute and the
          ' unit resolves to "mbar", item 1 becomes ListObj("mbar", Absolute).
          For Each SelObj As ValleRo.RenleRo.ListObj In dtDataFormComboBox.Items
            If SelObj.DbCode = ValtaRa.Constants.MeasErrorTypes.Absolute Then
              If cboErrorLimitsCalculatedFrom.SelectedItem IsNot Nothing Or _
              CalProcedureData1.IsSwitch Then
                Dim strAbsoluteErrorUnit As String = ""
                If CalProcedureData1.IsSwitch Then
                  strAbsoluteErrorUnit = CalProcedureData1.AbsoluteErrorUnit(ValtaRa.ErrCalculation.ReferenceSides.INPUT)
                Else
                  strAbsoluteErrorUnit = CalProcedureData1.AbsoluteErrorUnit(CType(cboErrorLimitsCalculatedFrom.SelectedItem, ValleRo.RenleRo.ListObj).DbCode)
                End If
                Dim NewObj As New ValleRo.RenleRo.ListObj(strAbsoluteErrorUnit, SelObj.DbCode)
                dtDataFormComboBox.Items(nSelectedIndex) = NewObj
                ' The exception-trigger unit label changes only while the absolute entry is the
                ' selected one.
                If Not dtDataFormComboBox.SelectedItem Is Nothing AndAlso _
                CType(dtDataFormComboBox.SelectedItem, ValleRo.RenleRo.ListObj).DbCode = ValtaRa.Constants.MeasErrorTypes.Absolute Then _
                    lblDtExceptionTrigErrorUnit.Text = strAbsoluteErrorUnit
              End If
              Exit For
            End If
            nSelectedIndex += 1
          Next
        End If
      End If
    End Sub


    Private Sub SelectErrorTypeComboSource()
      ' The source is assigned once. Filter mode at that moment picks the full list, otherwise
      ' ErrTypeList is used, and later mode changes do not swap it.
      If cboErrorType.BxListSource Is Nothing Then
        If BxContainerInFilterMode Then
          cboErrorType.BxListSource = CalProcedureData1.AllErrTypeList
        Else
          cboErrorType.BxListSource = CalProcedureData1.ErrTypeList
        End If

      End If
    End Sub

#End Region


    Private Sub chkUsp41Repeatability_CheckedChanged(sender As Object, e As EventArgs) _
      Handles chkUsp41Repeatability.CheckedChanged

      ' Checked is also True in the indeterminate state, so that state is excluded and falls to
      ' the non-USP branch.
      If chkUsp41Repeatability.Checked AndAlso chkUsp41Repeatability.CheckState <> CheckState.Indeterminate Then
        ' USP 41 mode disables the repeatability limit and minimum-weight points and enables the
        ' scale repeatability accuracy limit. The minimum-weight labels are relabelled with
        ' universal texts, and the second arguments are the fallback strings.
        txtRepeatabilityErrorLimit.Enabled = False
        CalPointsMinimumWeight.Enabled = False
        txtScaRepeabilityAccuracyLimit.Enabled = True
        lblMinimumWeightErrorLimit.Text = _
          TalbedexLang.LangMan.GetuniversalText("Repeatability_Limit", "Repeatability Limit")
        lblMinimumWeightKValue.Text = _
          TalbedexLang.LangMan.GetuniversalText("Repeatability_k-value", "Repeatability k-value")
      Else
        ' Restores the inputs and the form-specific label texts, using the same fallbacks as the
        ' designer defaults named in the call.
        txtRepeatabilityErrorLimit.Enabled = True
        CalPointsMinimumWeight.Enabled = True
        txtScaRepeabilityAccuracyLimit.Enabled = False
        lblMinimumWeightErrorLimit.Text = _
          TalbedexLang.LangMan.GetFormText("CalProcedure", "lblMinimumWeightErrorLimit", "Minimum Weight Limit", TalbedexLang.LangMan.ReturnTextTypes.Text)
        lblMinimumWeightKValue.Text = _
          TalbedexLang.LangMan.GetFormText("CalProcedure", "lblMinimumWeightKValue", "Minimum Weight k-value", TalbedexLang.LangMan.ReturnTextTypes.Text)
      End If
    End Sub


#Region " Interface Implementations of PriroVio.IWizardCtrl "

    Public Function ShouldContainerAutoscroll() As Boolean Implements PriroVio.IWizardCtrl.ShouldContainerAutoscroll
      ' Returns True unconditionally, whatever the form's state.
      Return True
    End Function

#End Region


#Region " Sub Form Handlers "

    Private Sub ResizeCheckListView()
      Try
        ' Skips work in the designer, before a window handle exists, or while the checklist is
        ' hidden.
        If Not Me.DesignMode And Not Me.Handle = IntPtr.Zero _
            And Me.CheckListView.Visible _
            Then
          ' Only widths above 670 resize. Width 800 fixes the checklist width at 775, with a
          ' minimum height of 25 and no maximum height.
          If Me.Width > 670 Then
            Me.CheckListView.MinimumSize = New Size(Me.Width - 25, 25)
            Me.CheckListView.MaximumSize = New Size(Me.Width - 25, Integer.MaxValue)
            Me.CheckListView.ResizeGroupControls()
          End If
        End If
      Catch ex As Exception
        'Ignore
      End Try
    End Sub

    Private Sub CalProcedure_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
      ' Skipped while filter mode is being initialised. BeginInvoke needs a window handle, hence
      ' the handle check.
      If Not _InitializingFilterMode Then
        If Not Me.Handle = IntPtr.Zero Then
          ' Deferring lets the current resize finish before the checklist is sized from the new
          ' width.
          Me.BeginInvoke(New MethodInvoker(AddressOf ResizeCheckListView))
        End If
      End If
    End Sub

    Private Sub chkResultNotePassed_LocationChanged(sender As Object, e As System.EventArgs) _
      Handles chkResultNotePassed.LocationChanged
      ' Keeps the label 15 pixels right of its checkbox on the same row.
      lblResultNotePassed.Location = _
        New Point(chkResultNotePassed.Location.X + 15, chkResultNotePassed.Location.Y)
    End Sub

    Private Sub lblResultNotePassed_LocationChanged(sender As Object, e As System.EventArgs) _
      Handles lblResultNotePassed.LocationChanged
      ' When the label moves while its checkbox is shown, it is raised above overlapping controls
      ' and forced visible.
      If chkResultNotePassed.Visible Then
        lblResultNotePassed.BringToFront()
        lblResultNotePassed.Visible = True
      End If
    End Sub


#Region " Sub Views "

    ''' <summary>  Get the work order sub view controls. </summary>
    Public Overrides Function BxGetSubViews() As RenmeNia.IDtControl()
      ' The work order view's controls are returned even when OptionWorkOrderHandlingVisibility
      ' has hidden that view.
      Return CalProcWOView.GetWorkOrderSubViewControls()
    End Function

#End Region


#End Region


  End Class

End Namespace
