' Keeps each scale-error row of the calibration procedure form aligned and shown or hidden as one
' unit, supplies the form's caption, and turns database column names into display labels. The row
' handlers react when a reject-if-scale-error label moves or changes visibility, and copy its Top
' or Visible value to the unit, separator, range and resolution controls of the same row.
' GetFriendlyNameByField builds each label from LangMan text, CalProcWOView helpers, or the
' current text of labels on the form, and passes any other field to the base class. Choosing an
' accuracy class raises bAccuracyClassChanging around the call to SetErrorLimits.
Imports TalbedexLang


Namespace DataForm
Partial Public Class CalProcedure
    Inherits RenmeNia.DtViewWithFilterBase

    ''' <summary>
    ''' Row 10 controls follow the label's new Top only while the label is visible. The resolution
    ''' combo lines up with txtScaleErrorRange10 rather than with the label, so it stays on that
    ''' text box's row.
    ''' </summary>
    Private Sub lblRejectIfScaleError10_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError10.LocationChanged
        If lblRejectIfScaleError10.Visible Then
            Me.lblScaleErrorUnit10.Top = Me.lblRejectIfScaleError10.Top
            Me.lblMPEsep10.Top = Me.lblRejectIfScaleError10.Top
            Me.lblMPEhighrange10.Top = Me.lblRejectIfScaleError10.Top
            Me.cboMPEResolution10.Top = Me.txtScaleErrorRange10.Top
        End If

    End Sub

    ''' <summary>
    ''' Row 1 drives the error type combo instead of a unit label. In filter mode the combo's
    ''' visibility is left unchanged, so hiding this label there does not also hide the combo.
    ''' </summary>
    Private Sub lblRejectIfScaleError1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError1.VisibleChanged
        If Not BxContainerInFilterMode Then
            Me.cboScaleErrorType.Visible = Me.lblRejectIfScaleError1.Visible
        End If
    End Sub
    ''' <summary>
    ''' Rows 2 to 10 follow one pattern: the unit label copies the visibility of its reject label,
    ''' so a hidden row never leaves a stray unit behind.
    ''' </summary>
    Private Sub lblRejectIfScaleError2_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError2.VisibleChanged
        Me.lblScaleErrorUnit2.Visible = Me.lblRejectIfScaleError2.Visible
    End Sub

    Private Sub lblRejectIfScaleError3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError3.VisibleChanged
        Me.lblScaleErrorUnit3.Visible = Me.lblRejectIfScaleError3.Visible
    End Sub

    Private Sub lblRejectIfScaleError4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError4.VisibleChanged
        Me.lblScaleErrorUnit4.Visible = Me.lblRejectIfScaleError4.Visible
    End Sub

    Private Sub lblRejectIfScaleError5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError5.VisibleChanged
        Me.lblScaleErrorUnit5.Visible = Me.lblRejectIfScaleError5.Visible
    End Sub

    Private Sub lblRejectIfScaleError6_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError6.VisibleChanged
        Me.lblScaleErrorUnit6.Visible = Me.lblRejectIfScaleError6.Visible
    End Sub

    Private Sub lblRejectIfScaleError7_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError7.VisibleChanged
        Me.lblScaleErrorUnit7.Visible = Me.lblRejectIfScaleError7.Visible
    End Sub

    Private Sub lblRejectIfScaleError8_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError8.VisibleChanged
        Me.lblScaleErrorUnit8.Visible = Me.lblRejectIfScaleError8.Visible
    End Sub

    Private Sub lblRejectIfScaleError9_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError9.VisibleChanged
        Me.lblScaleErrorUnit9.Visible = Me.lblRejectIfScaleError9.Visible
    End Sub

    Private Sub lblRejectIfScaleError10_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRejectIfScaleError10.VisibleChanged
        Me.lblScaleErrorUnit10.Visible = Me.lblRejectIfScaleError10.Visible
    End Sub
    ''' <summary>
    ''' The caption comes from LangMan under the "CalProcedure" key, with "Calibration Procedure" as
    ''' the default text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return LangMan.GetFormText("CalProcedure", "Calibration Procedure", LangMan.ReturnTextTypes.Caption)
    End Function
    ''' <summary>
    ''' sField is compared with exact column names in turn, and the first match returns. sTable is
    ''' used only when the call falls through to the base class.
    ''' </summary>
    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        ' The four work order columns take their labels from CalProcWOView, so these names match
        ' the labels that view uses.
        If sField = "WORKORDERNUMBER" Then
            Return CalProcWOView.GetWONumberLabelText()
        ElseIf sField = "WORKORDERSTATUSCODE" Then
            Return CalProcWOView.GetWOStatusLabelText()
        ElseIf sField = "WORKORDERSTARTDATE" Then
            Return CalProcWOView.GetWOStartDateLabelText()
        ElseIf sField = "WORKORDERENDDATE" Then
            Return CalProcWOView.GetWOEndDateLabelText()
        ElseIf sField = "INTERVALUNITCODE" Then
            Return LangMan.GetUniversalText("Interval_Unit", "Interval Unit")
        ElseIf sField = "ERRORTYPECODE" Then
            Return LangMan.GetUniversalText("Error_Type", "Error Type")
        ElseIf sField = "ERRORRESOLUTION" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution")
        ElseIf sField = "SWPRESCANPOINTDELAYUNITCODE" Then
            Return LangMan.GetUniversalText("Prescan_Step_Delay_Unit", "Prescan Step Delay unit")
        ElseIf sField = "SWTRAVELTIMEUNITCODE" Then
            Return LangMan.GetUniversalText("Travel_Time_Unit", "Travel Time Unit")
        ElseIf sField = "DELAYUNITCODE" Then
            Return LangMan.GetUniversalText("Delay_Unit", "Delay Unit")
        ElseIf sField = "SCALABILITYCODE" Then
            ' These labels are read from CalPoints1 when the method is called, so the name matches
            ' whatever text that control shows at that moment.
            Return CalPoints1.lblFixedPoints.Text
        ElseIf sField = "OUTPUTPOINTS" Then
            Return CalPoints1.lblOutputPoints.Text
        ElseIf sField = "SCALEREJECTIFERROR1" Then
            Return lblMPE1.Text & " 1"
        ElseIf sField = "SCALEREJECTIFERROR2" Then
            Return lblMPE1.Text & " 2"
        ElseIf sField = "SCALEREJECTIFERROR3" Then
            Return lblMPE1.Text & " 3"
        ElseIf sField = "SCALEREJECTIFERROR4" Then
            Return lblMPE1.Text & " 4"
        ElseIf sField = "SCALEREJECTIFERROR5" Then
            Return lblMPE1.Text & " 5"
        ElseIf sField = "SCALEREJECTIFERROR6" Then
            Return lblMPE1.Text & " 6"
        ElseIf sField = "SCALEREJECTIFERROR7" Then
            Return lblMPE1.Text & " 7"
        ElseIf sField = "SCALEREJECTIFERROR8" Then
            Return lblMPE1.Text & " 8"
        ElseIf sField = "SCALEREJECTIFERROR9" Then
            Return lblMPE1.Text & " 9"
        ElseIf sField = "SCALEREJECTIFERROR10" Then
            Return lblMPE1.Text & " 10"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 1"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION2" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 2"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION3" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 3"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION4" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 4"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION5" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 5"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION6" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 6"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION7" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 7"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION8" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 8"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION9" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 9"
        ElseIf sField = "SCALEREJECTIFERRORRESOLUTION10" Then
            Return LangMan.GetUniversalText("Error_Resolution", "Error Resolution") & " 10"
        ElseIf sField = "SCAMINWEIGHTUNCERTLIMITRESOL" Then
            Return LangMan.GetUniversalText("Minimum_Weight_Limit_Resolution", "Minimum Weight Limit Resolution")
        ElseIf sField = "SCAREPACCURACYLIMITRESOL" Then
            Return LangMan.GetUniversalText("Repeatability_Accuracy_Limit_Resolution", "Repeatability Accuracy Limit Resolution")
        ElseIf sField = "REQUIRERESULTNOTE" Then
            Return lblRequireResultNote.Text
        Else
            ' Any column not listed above gets the base class's name.
            Return MyBase.GetFriendlyNameByField(sTable, sField)
        End If
    End Function
    ''' <summary>
    ''' Keeps lblMPE1 on the same row as the accuracy class combo whenever the combo moves.
    ''' </summary>
    Private Sub cboAccuracyClass_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAccuracyClass.LocationChanged
        Me.lblMPE1.Top = Me.cboAccuracyClass.Top
    End Sub

    ''' <summary>
    ''' bAccuracyClassChanging is True only while this handler runs and goes back to False at the
    ''' end. A SelectedIndex of -1, meaning no class is chosen, skips SetErrorLimits, so the error
    ''' limits are not recalculated when the selection is cleared.
    ''' </summary>
    Private Sub cboAccuracyClass_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAccuracyClass.SelectedIndexChanged
        bAccuracyClassChanging = True
        If cboAccuracyClass.SelectedIndex >= 0 Then
            SetErrorLimits()
        End If
        bAccuracyClassChanging = False
    End Sub
End Class
End Namespace
