' Keeps the result property form's temperature and pressure fields in step with the units picked
' in two combo boxes, and switches the form between a regular layout and one for averaged results.
' When a unit combo changes, each numeric field is recalculated through MeasUnit.Recalculate. It
' uses the units that ResultPropertyViewData1 returns for the newly selected code and for the code
' held in TempUnitCode or PressUnitCode. That stored code is then replaced, so the handlers rely
' on it naming the unit the fields are currently shown in. SetAverageResultProperties fills the
' fields and unit combos from a CalnRepeatResult.
Imports ValleRo
Imports ValleRo.RenleRo
Imports ValtaRa
Imports SelsaRel
Imports RenmeNia
Imports TalbedexLang

Namespace DataForm
Partial Public Class ResultProperties
    Inherits RenmeNia.DtViewBase


    ''' <summary>
    ''' The five unit labels copy the combo text before any check, so they update even when no item
    ''' is selected or a later conversion fails.
    ''' </summary>
    Private Sub cboTempUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTempUnit.SelectedIndexChanged
        txtTempUnit1.Text = cboTempUnit.Text
        txtTempUnit2.Text = cboTempUnit.Text
        txtTempUnit3.Text = cboTempUnit.Text
        txtTempUnit4.Text = cboTempUnit.Text
        txtTempUnit5.Text = cboTempUnit.Text
        Try
            If cboTempUnit.SelectedItem Is Nothing Then
                Exit Sub
            End If

            ' A code of 0 means no unit has been recorded yet, so the first selection is only
            ' stored and nothing is converted.
            If Me.TempUnitCode = 0 Then
                Me.TempUnitCode = CType(cboTempUnit.SelectedItem, ListObj).Code
            Else
                ' Both units are looked up before any field changes. Each field below is
                ' recalculated with the new unit passed first and the previously stored unit last.
                Dim NewUnitCode As Integer = CType(cboTempUnit.SelectedItem, ListObj).Code
                Dim NewUnit As MeasUnit = New MeasUnit(ResultPropertyViewData1.GetUnit(NewUnitCode))
                Dim OldUnit As MeasUnit = New MeasUnit(ResultPropertyViewData1.GetUnit(TempUnitCode))
                ' Fields whose text is not numeric, including empty ones, are left as they are.
                If IsNumeric(txtDevTemp.Text) Then
                    txtDevTemp.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtDevTemp.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If
                If IsNumeric(txtEnvTemp.Text) Then
                    txtEnvTemp.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtEnvTemp.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If
                If IsNumeric(txtEnvTemp2.Text) Then
                    txtEnvTemp2.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtEnvTemp2.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If
                If IsNumeric(txtInCalTemp.Text) Then
                    txtInCalTemp.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtInCalTemp.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If
                If IsNumeric(txtOutCalTemp.Text) Then
                    txtOutCalTemp.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtOutCalTemp.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If
                If IsNumeric(txtRJTemp.Text) Then
                    txtRJTemp.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtRJTemp.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If

                'update the unit code
                Me.TempUnitCode = CType(cboTempUnit.SelectedItem, ListObj).Code
            End If
        Catch ex As Exception
            ' Any failure in lookup or recalculation is shown to the user. TempUnitCode is then
            ' not updated and keeps the previous unit.
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    Private Sub cboPressUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPressUnit.SelectedIndexChanged
        Try
            If cboPressUnit.SelectedItem Is Nothing Then
                Exit Sub
            End If
            ' As in the temperature handler, a stored code of 0 skips conversion. Here, though,
            ' the new code is still recorded below in both branches.
            If Me.PressUnitCode = 0 Then
                'Do Nothing
            Else
                Dim NewUnitCode As Integer = CType(cboPressUnit.SelectedItem, ListObj).Code
                Dim NewUnit As MeasUnit = New MeasUnit(ResultPropertyViewData1.GetUnit(NewUnitCode))
                Dim OldUnit As MeasUnit = New MeasUnit(ResultPropertyViewData1.GetUnit(PressUnitCode))
                If IsNumeric(txtEnvPress.Text) Then
                    txtEnvPress.Text = CType(MeasUnit.Recalculate(NewUnit, New Value(txtEnvPress.Text, Me._IsRoundAwayFromZero), OldUnit), String)
                End If
            End If
            If cboPressUnit.SelectedItem Is Nothing Then
                Exit Sub
            Else
                ' Recording the code after the conversion makes it the starting unit for the next
                ' change.
                Me.PressUnitCode = CType(cboPressUnit.SelectedItem, ListObj).Code
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the calibration note, work time, and the five free text and checkbox fields together
    ''' with their labels.
    ''' </summary>
    Friend Sub HideControlsOnAveragePropertyForm()
        txtCalNote.Visible = False
        lblCalNote.Visible = False
        txtWorkTime.Visible = False
        lblWorkHours.Visible = False
        lblTimeSpentUnit.Visible = False
        lblFree1.Visible = False
        lblFree2.Visible = False
        lblFree3.Visible = False
        lblFree4.Visible = False
        lblFree5.Visible = False
        lblFreeCheck1.Visible = False
        lblFreeCheck2.Visible = False
        lblFreeCheck3.Visible = False
        lblFreeCheck4.Visible = False
        lblFreeCheck5.Visible = False
        txtFree1.Visible = False
        txtFree2.Visible = False
        txtFree3.Visible = False
        txtFree4.Visible = False
        txtFree5.Visible = False
        DtCheckBox1.Visible = False
        DtCheckBox2.Visible = False
        DtCheckBox3.Visible = False
        DtCheckBox4.Visible = False
        DtCheckBox5.Visible = False
    End Sub


    ''' <summary>
    ''' The controls shown here match the ones HideControlsOnAveragePropertyForm hides, so a control
    ''' added to one list must be added to the other.
    ''' </summary>
    Friend Sub EnableControlsOnRegularPropertyForm()
        SetPropertyControls()
        txtCalNote.Visible = True
        lblCalNote.Visible = True
        txtWorkTime.Visible = True
        lblWorkHours.Visible = True
        lblTimeSpentUnit.Visible = True
        lblFree1.Visible = True
        lblFree2.Visible = True
        lblFree3.Visible = True
        lblFree4.Visible = True
        lblFree5.Visible = True
        lblFreeCheck1.Visible = True
        lblFreeCheck2.Visible = True
        lblFreeCheck3.Visible = True
        lblFreeCheck4.Visible = True
        lblFreeCheck5.Visible = True
        txtFree1.Visible = True
        txtFree2.Visible = True
        txtFree3.Visible = True
        txtFree4.Visible = True
        txtFree5.Visible = True
        DtCheckBox1.Visible = True
        DtCheckBox2.Visible = True
        DtCheckBox3.Visible = True
        DtCheckBox4.Visible = True
        DtCheckBox5.Visible = True

    End Sub
    Friend Sub SetAverageResultProperties(ByVal AverageResult As CalnRepeatResult)
        ' Only the numeric values are copied here, and the units reach the form through the two
        ' unit combos at the end. Every member except RJTemp is read without a null check, so the
        ' caller must supply them.
        txtDevTemp.Text = AverageResult.InstruTemp.Value.ToString
        txtEnvHumi.Text = AverageResult.EnviHumidity.Value.ToString
        txtEnvPress.Text = AverageResult.EnviPressure.Value.ToString
        txtEnvTemp.Text = AverageResult.EnviTemp.Value.ToString
        txtEnvTemp2.Text = AverageResult.EnviTemp2.Value.ToString
        txtInCalTemp.Text = AverageResult.InCalibratorTemp.Value.ToString

        ' Each side carries four uncertainty components, copied as plain strings.
        txtInputUncert1.Text = AverageResult.InputUncertainty.Uncertainty1.ToString
        txtInputUncert2.Text = AverageResult.InputUncertainty.Uncertainty2.ToString
        txtInputUncert3.Text = AverageResult.InputUncertainty.Uncertainty3.ToString
        txtInputUncert4.Text = AverageResult.InputUncertainty.Uncertainty4.ToString

        txtOutCalTemp.Text = AverageResult.OutCalibratorTemp.Value.ToString
        txtOutputUncert1.Text = AverageResult.OutputUncertainty.Uncertainty1.ToString
        txtOutputUncert2.Text = AverageResult.OutputUncertainty.Uncertainty2.ToString
        txtOutputUncert3.Text = AverageResult.OutputUncertainty.Uncertainty3.ToString
        txtOutputUncert4.Text = AverageResult.OutputUncertainty.Uncertainty4.ToString

        ' A missing RJTemp clears its field instead of failing.
        If Not (AverageResult.RJTemp Is Nothing) Then txtRJTemp.Text = AverageResult.RJTemp.Value.ToString Else txtRJTemp.Text = ""

        ' The pressure combo takes EnviPressure's unit symbol, or empty text when it has none.
        If Not (AverageResult.EnviPressure.Unit.Symbol Is Nothing) Then
            cboPressUnit.Text = AverageResult.EnviPressure.Unit.Symbol.ToString
        Else
            cboPressUnit.Text = ""
        End If

        ' The temperature combo shows the first symbol found in the order EnviTemp,
        ' InCalibratorTemp, InstruTemp, OutCalibratorTemp, RJTemp. For example, if EnviTemp has no
        ' symbol but InCalibratorTemp does, InCalibratorTemp's symbol is used even when InstruTemp
        ' also has one.
        If Not (AverageResult.EnviTemp.Unit.Symbol Is Nothing) Then
            cboTempUnit.Text = AverageResult.EnviTemp.Unit.Symbol.ToString
        ElseIf Not (AverageResult.InCalibratorTemp.Unit.Symbol Is Nothing) Then
            cboTempUnit.Text = AverageResult.InCalibratorTemp.Unit.Symbol.ToString
        ElseIf Not (AverageResult.InstruTemp.Unit.Symbol Is Nothing) Then
            cboTempUnit.Text = AverageResult.InstruTemp.Unit.Symbol.ToString
        ElseIf Not (AverageResult.OutCalibratorTemp.Unit.Symbol Is Nothing) Then
            cboTempUnit.Text = AverageResult.OutCalibratorTemp.Unit.Symbol.ToString
        ElseIf Not (AverageResult.RJTemp Is Nothing) AndAlso Not (AverageResult.RJTemp.Unit.Symbol Is Nothing) Then
            cboTempUnit.Text = AverageResult.RJTemp.Unit.Symbol.ToString
        Else
            cboTempUnit.Text = ""
        End If
    End Sub

End Class
End Namespace
