' Part of the calibration procedure form. It derives scale rejection limits and error ranges from
' per-interval MPE limits and scale range boundaries, and gives every filled MPE row one shared
' resolution. It also lines up the scale specification rows, limits the as-found and as-left
' counts for scales, and recalculates the due date whenever the interval, unit, start date mode or
' initial date changes. Edits to the reject and range text boxes all go to
' SetCustomisedAccuracyClass, and toggling service errors calls SetErrorLimits. The due-date code
' runs only while the form is in edit mode and the application setting allows recalculation.
Option Explicit On 

Imports System.Linq
Imports BrideLia
Imports SytaFen
Imports ValleRo
Imports ValleRo.RenleRo
Imports RenmeNia
Imports ValtaRa
Imports ElreTix.BaseClasses

Namespace DataForm
Partial Public Class CalProcedure
    Inherits DtViewWithFilterBase
    Implements IDeletable, IDescriptible, PriroVio.IWizardCtrl

#Region "Private worker functions"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get the rejection limit of the scale interval selected by the accuracy class.
    ''' </summary>
    ''' <param name="classLimit">The accuracy class number.</param>
    ''' <param name="errorLimit">The error limit factor applied to the MPE limit.</param>
    ''' <param name="e">An ArrayList of the MPE limits.</param>
    ''' <param name="scaleRange">An ArrayList of the scale range boundaries.</param>
    ''' <param name="scaleIntervals">The number of scale intervals with different limits.</param>
    ''' <remarks>
    ''' The limit is doubled when service errors are used.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function GetRejectLimit( _
        ByVal classLimit As Double, ByVal errorLimit As Double, _
        ByVal e As System.Collections.ArrayList, _
        ByVal scaleRange As System.Collections.ArrayList, _
        ByVal scaleIntervals As Integer) As String

        ' The service errors check box is read on every call, so the result follows the box's
        ' current state rather than a value cached earlier.
        Dim isServiceErrors As Boolean = chkServiceErrors.Checked
        Dim serviceErrorMultiply As Integer = 1
        If isServiceErrors Then
            serviceErrorMultiply = 2
        End If


        ' scaleIntervals selects how many entries are inspected: e and scaleRange must each hold
        ' at least scaleIntervals items, because indexes up to scaleIntervals - 1 are read. Any
        ' count other than 1 to 4, including 0, returns "0".
        If scaleIntervals = 1 Then
            If e(0) IsNot System.DBNull.Value Then
                ' With a single interval the first MPE limit is always used, scaled by errorLimit
                ' and doubled for service errors. The Double is formatted with the current
                ' culture.
                Return (CDbl(e(0)) * errorLimit * serviceErrorMultiply).ToString
            Else
                Return ("0")
            End If
        ElseIf scaleIntervals = 2 Then
            ' An interval is picked by testing whether classLimit times the lower interval's MPE
            ' exceeds the next range boundary. Example: classLimit 3000, e(0)=0.5 and
            ' scaleRange(1)=500 give 1500 > 500, so e(1) is used. With e(1)=1, errorLimit 1 and
            ' service errors on, the result is "2".
            If e(0) IsNot System.DBNull.Value AndAlso scaleRange(1) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
                ' A DBNull MPE for the chosen interval yields "0" rather than falling back to
                ' another interval.
                If e(1) IsNot System.DBNull.Value Then
                    Return (CDbl(e(1)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            Else
                ' A DBNull in e(0) or scaleRange(1) makes the test above false, so the first
                ' interval is used.
                If e(0) IsNot System.DBNull.Value Then
                    Return (CDbl(e(0)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            End If
        ElseIf scaleIntervals = 3 Then
            ' Boundaries are tested from the highest interval downward, and the first test that
            ' holds wins. With three intervals, e(1) against scaleRange(2) is checked before e(0)
            ' against scaleRange(1).
            If e(1) IsNot System.DBNull.Value AndAlso scaleRange(2) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
                If e(2) IsNot System.DBNull.Value Then
                    Return (CDbl(e(2)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            ElseIf e(0) IsNot System.DBNull.Value AndAlso scaleRange(1) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
                If e(1) IsNot System.DBNull.Value Then
                    Return (CDbl(e(1)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            Else
                If e(0) IsNot System.DBNull.Value Then
                    Return (CDbl(e(0)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            End If
        ElseIf scaleIntervals = 4 Then
            ' Same top-down order for four intervals: e(2)/scaleRange(3) selects e(3),
            ' e(1)/scaleRange(2) selects e(2), e(0)/scaleRange(1) selects e(1), and otherwise e(0)
            ' is used.
            If e(2) IsNot System.DBNull.Value AndAlso scaleRange(3) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(2)) > CDbl(scaleRange(3)) Then
                If e(3) IsNot System.DBNull.Value Then
                    Return (CDbl(e(3)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            ElseIf e(1) IsNot System.DBNull.Value AndAlso scaleRange(2) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
                If e(2) IsNot System.DBNull.Value Then
                    Return (CDbl(e(2)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            ElseIf e(0) IsNot System.DBNull.Value AndAlso scaleRange(1) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
                If e(1) IsNot System.DBNull.Value Then
                    Return (CDbl(e(1)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            Else
                If e(0) IsNot System.DBNull.Value Then
                    Return (CDbl(e(0)) * errorLimit * serviceErrorMultiply).ToString
                Else
                    Return ("0")
                End If
            End If
        Else
            ' Unsupported interval counts produce the string "0" instead of raising an error.
            Return ("0")
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get the scale error range of the scale interval selected by the accuracy class.
    ''' </summary>
    ''' <param name="classLimit">The accuracy class number.</param>
    ''' <param name="e">An ArrayList of the MPE limits.</param>
    ''' <param name="scaleRange">An ArrayList of the scale range boundaries.</param>
    ''' <param name="scaleIntervals">The number of scale intervals with different limits.</param>
    ''' -----------------------------------------------------------------------------
    Private Function GetScaleErrorRange( _
        ByVal classLimit As Double, _
        ByVal e As System.Collections.ArrayList, _
        ByVal scaleRange As System.Collections.ArrayList, _
        ByVal scaleIntervals As Integer) As String
        ' Uses the same top-down interval selection as GetRejectLimit but returns classLimit times
        ' the selected MPE, with no errorLimit factor and no service-error doubling. Example:
        ' classLimit 3000 with e(0)=0.5 and e(1)=1 returns "1500" for one interval.
        If scaleIntervals = 1 Then
            If e(0) IsNot System.DBNull.Value Then
                Return ((classLimit * CDbl(e(0))).ToString)
            Else
                Return ("0")
            End If
        ElseIf scaleIntervals = 2 Then
            ' With two intervals and scaleRange(1)=500, the 1500 from the example above exceeds
            ' the boundary, so the second MPE is used and "3000" is returned.
            If e(0) IsNot System.DBNull.Value AndAlso scaleRange(1) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
                If e(1) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(1))).ToString)
                Else
                    Return ("0")
                End If
            Else
                If e(0) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(0))).ToString)
                Else
                    Return ("0")
                End If
            End If
        ElseIf scaleIntervals = 3 Then
            ' The checks run from the highest boundary down, so a larger interval is chosen before
            ' a smaller one is considered.
            If e(1) IsNot System.DBNull.Value AndAlso scaleRange(2) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
                If e(2) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(2))).ToString)
                Else
                    Return ("0")
                End If
            ElseIf e(0) IsNot System.DBNull.Value AndAlso scaleRange(1) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
                If e(1) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(1))).ToString)
                Else
                    Return ("0")
                End If
            Else
                If e(0) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(0))).ToString)
                Else
                    Return ("0")
                End If
            End If
        ElseIf scaleIntervals = 4 Then
            ' Four intervals add a third boundary test ahead of the two used for three intervals.
            ' A DBNull anywhere in a test makes it fail and the next lower test is tried.
            If e(2) IsNot System.DBNull.Value AndAlso scaleRange(3) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(2)) > CDbl(scaleRange(3)) Then
                If e(3) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(3))).ToString)
                Else
                    Return ("0")
                End If
            ElseIf e(1) IsNot System.DBNull.Value AndAlso scaleRange(2) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(1)) > CDbl(scaleRange(2)) Then
                If e(2) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(2))).ToString)
                Else
                    Return ("0")
                End If
            ElseIf e(0) IsNot System.DBNull.Value AndAlso scaleRange(1) IsNot System.DBNull.Value AndAlso _
                    classLimit * CDbl(e(0)) > CDbl(scaleRange(1)) Then
                If e(1) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(1))).ToString)
                Else
                    Return ("0")
                End If
            Else
                If e(0) IsNot System.DBNull.Value Then
                    Return ((classLimit * CDbl(e(0))).ToString)
                Else
                    Return ("0")
                End If
            End If
        Else
            ' Any count outside 1 to 4 returns "0", matching GetRejectLimit.
            Return ("0")
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Set the resolution in the specification accuracy class control
    ''' </summary>
    ''' <remarks>
    ''' The specification accuracy resolution is set using the highest
    ''' resolution of the specification limits.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub SetMPEResolution()
        ' Runs only for scale procedures, and other procedure types leave the resolution combos
        ' untouched.
        If CalProcedureData1.IsScale Then
            Dim mpe As Value
            ' Starts at 0, so the result is the largest Resolution among the filled reject fields.
            ' If every field is blank it stays 0.
            Dim resolution As Integer
            If Trim(txtRejectIfScaleError1.Text).Length > 0 Then
                ' Each non-blank field is parsed into a Value with away-from-zero rounding, and
                ' only its Resolution is kept.
                mpe = New Value(txtRejectIfScaleError1.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError2.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError2.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError3.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError3.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError4.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError4.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError5.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError5.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError6.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError6.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError7.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError7.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError8.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError8.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError9.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError9.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            If Trim(txtRejectIfScaleError10.Text).Length > 0 Then
                mpe = New Value(txtRejectIfScaleError10.Text, Value.UseAwayFromZeroRounding)
                resolution = Math.Max(resolution, mpe.Resolution)
            End If
            ' The match is searched only in cboMPEResolution1's items, by comparing DbCode with
            ' the computed resolution.
            Dim resolutionItem As ListObj = Nothing
            For Each item As ListObj In cboMPEResolution1.Items
                If item.DbCode = resolution Then
                    resolutionItem = item
                    Exit For
                End If
            Next
            ' If no item carries that DbCode, every combo keeps its current selection.
            If resolutionItem IsNot Nothing Then
                ' Only rows whose reject field has text get the shared resolution, and blank rows
                ' keep whatever they had.
                If Trim(txtRejectIfScaleError1.Text).Length > 0 Then cboMPEResolution1.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError2.Text).Length > 0 Then cboMPEResolution2.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError3.Text).Length > 0 Then cboMPEResolution3.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError4.Text).Length > 0 Then cboMPEResolution4.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError5.Text).Length > 0 Then cboMPEResolution5.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError6.Text).Length > 0 Then cboMPEResolution6.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError7.Text).Length > 0 Then cboMPEResolution7.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError8.Text).Length > 0 Then cboMPEResolution8.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError9.Text).Length > 0 Then cboMPEResolution9.SelectedItem = resolutionItem
                If Trim(txtRejectIfScaleError10.Text).Length > 0 Then cboMPEResolution10.SelectedItem = resolutionItem
            End If
        End If
    End Sub
#End Region
#Region "Form and control properties and methods"
    ''' <summary>
    ''' Toggling service errors doubles or restores the reject limits from GetRejectLimit, so the
    ''' limits are recomputed immediately.
    ''' </summary>
    Private Sub chkServiceErrors_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkServiceErrors.CheckedChanged
        Me.SetErrorLimits()
    End Sub
    ''' <summary>
    ''' For scales the as-found count may only be "0", "1" or empty, and any other text is cleared
    ''' at once. Clearing fires this handler again, which then accepts the empty text. Typing "10"
    ''' passes at "1" and is cleared at "10".
    ''' </summary>
    Private Sub txtAsFoundCnt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAsFoundCnt.TextChanged
        If CalProcedureData1.IsScale Then
            If txtAsFoundCnt.Text <> "0" AndAlso txtAsFoundCnt.Text <> "1" AndAlso txtAsFoundCnt.Text <> "" Then txtAsFoundCnt.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the as-found count: scales accept only "0", "1" or an empty field.
    ''' </summary>
    Private Sub txtAsLeftCnt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAsLeftCnt.TextChanged
        If CalProcedureData1.IsScale Then
            If txtAsLeftCnt.Text <> "0" AndAlso txtAsLeftCnt.Text <> "1" AndAlso txtAsLeftCnt.Text <> "" Then txtAsLeftCnt.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Visibility of the document link view depends on whether the session allows action -551.
    ''' </summary>
    Public Overrides Sub BxReCreateLayout()
        If BxContainerInFilterMode Then
            ' In filter mode the view can only stay visible or be hidden, never switched on here.
            Me.DocumentLinkView.Visible = Me.DocumentLinkView.Visible AndAlso Talbedex.Session.ActionAllowed(-551)
        Else
            Me.DocumentLinkView.Visible = Talbedex.Session.ActionAllowed(-551)
        End If

        ' In a wizard the document link view is always hidden, whatever the permission.
        If _wizarded Then
            Me.DocumentLinkView.Visible = False
        End If

        ' The base layout runs after the visibility has been settled.
        MyBase.BxReCreateLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds the procedure layout. With keepOriginalSelection False, focus and the caret move to
    ''' the procedure name box afterwards.
    ''' </summary>
    Private Sub ReCreateProcedureLayout(Optional ByVal keepOriginalSelection As Boolean = False)

        ' The height is set before BxReCreateLayout runs, so the rebuilt layout uses 118.
        Me.DocumentLinkView.Height = 118
        Me.BxReCreateLayout()

        ' In filter mode the two error type combos lose their field ids.
        If BxContainerInFilterMode Then
            cboSwErrorType.BxFieldId = ""
            cboScaleErrorType.BxFieldId = ""
        End If

        ' The non-short-circuit Or evaluates both sides. The aligned layout applies to scale
        ' procedures outside a wizard and always in filter mode.
        If (Not _wizarded AndAlso CalProcedureData1.IsScale) Or BxContainerInFilterMode Then
            ' The Scale specification has an aligned layout
            cboScaleErrorType.Top = txtScaleErrorRange1.Top
            ' Each row's unit label, upper-range label, separator and resolution combo take the
            ' Top of that row's reject label, so all ten rows line up.
            lblScaleErrorUnit2.Top = lblRejectIfScaleError2.Top
            lblScaleErrorUnit3.Top = lblRejectIfScaleError3.Top
            lblScaleErrorUnit4.Top = lblRejectIfScaleError4.Top
            lblScaleErrorUnit5.Top = lblRejectIfScaleError5.Top
            lblScaleErrorUnit6.Top = lblRejectIfScaleError6.Top
            lblScaleErrorUnit7.Top = lblRejectIfScaleError7.Top
            lblScaleErrorUnit8.Top = lblRejectIfScaleError8.Top
            lblScaleErrorUnit9.Top = lblRejectIfScaleError9.Top
            lblScaleErrorUnit10.Top = lblRejectIfScaleError10.Top

            lblMPEhighrange1.Top = lblRejectIfScaleError1.Top
            lblMPEhighrange2.Top = lblRejectIfScaleError2.Top
            lblMPEhighrange3.Top = lblRejectIfScaleError3.Top
            lblMPEhighrange4.Top = lblRejectIfScaleError4.Top
            lblMPEhighrange5.Top = lblRejectIfScaleError5.Top
            lblMPEhighrange6.Top = lblRejectIfScaleError6.Top
            lblMPEhighrange7.Top = lblRejectIfScaleError7.Top
            lblMPEhighrange8.Top = lblRejectIfScaleError8.Top
            lblMPEhighrange9.Top = lblRejectIfScaleError9.Top
            lblMPEhighrange10.Top = lblRejectIfScaleError10.Top

            lblMPEsep1.Top = lblRejectIfScaleError1.Top
            lblMPEsep2.Top = lblRejectIfScaleError2.Top
            lblMPEsep3.Top = lblRejectIfScaleError3.Top
            lblMPEsep4.Top = lblRejectIfScaleError4.Top
            lblMPEsep5.Top = lblRejectIfScaleError5.Top
            lblMPEsep6.Top = lblRejectIfScaleError6.Top
            lblMPEsep7.Top = lblRejectIfScaleError7.Top
            lblMPEsep8.Top = lblRejectIfScaleError8.Top
            lblMPEsep9.Top = lblRejectIfScaleError9.Top
            lblMPEsep10.Top = lblRejectIfScaleError10.Top

            cboMPEResolution1.Top = lblRejectIfScaleError1.Top
            cboMPEResolution2.Top = lblRejectIfScaleError2.Top
            cboMPEResolution3.Top = lblRejectIfScaleError3.Top
            cboMPEResolution4.Top = lblRejectIfScaleError4.Top
            cboMPEResolution5.Top = lblRejectIfScaleError5.Top
            cboMPEResolution6.Top = lblRejectIfScaleError6.Top
            cboMPEResolution7.Top = lblRejectIfScaleError7.Top
            cboMPEResolution8.Top = lblRejectIfScaleError8.Top
            cboMPEResolution9.Top = lblRejectIfScaleError9.Top
            cboMPEResolution10.Top = lblRejectIfScaleError10.Top

        End If


        ' Selecting the name box with SelectionLength 0 leaves the caret there without
        ' highlighting the text.
        If Not keepOriginalSelection Then
            txtCalProcName.Select()
            txtCalProcName.SelectionLength = 0
        End If
    End Sub

    ''' <summary>
    ''' Every input that feeds the due date calculation calls UpdateDueDate: interval value,
    ''' interval unit, initial date and start date mode.
    ''' </summary>
    Private Sub txtInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInterval.TextChanged
        UpdateDueDate()
    End Sub

    Private Sub cboInterval_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInterval.SelectedValueChanged
        UpdateDueDate()
    End Sub
    Private Sub DtInitCalDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtInitCalDate.TextChanged
        UpdateDueDate()
    End Sub
    Private Sub cboStartDateMode_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStartDateMode.SelectedValueChanged
        UpdateDueDate()
    End Sub
    'Recalculates the due date from the selected start date mode and the interval
    Private Sub UpdateDueDate()

        ' Nothing is recalculated unless editing is active, so changes outside edit mode never
        ' rewrite the due date.
        If Not MyBase.BxEditActiveFlag Then
            Exit Sub
        End If

        ' The application setting turns automatic due-date recalculation on or off for the whole
        ' session.
        If Talbedex.Session.AppSettings.DueForCalibration.RecalculateDueDate Then
            ' The placeholder entry of the start mode combo counts as no mode selected.
            If TypeOf cboStartDateMode.SelectedItem Is DtComboBox.NothingItem Then Exit Sub
            ' Fixed-day mode walks forward from the initial calibration date in steps of the
            ' interval until the date passes the last calibration date.
            If cboStartDateMode.SelectedItem IsNot Nothing AndAlso DirectCast(cboStartDateMode.SelectedItem, ListObj).DbCode = ValtaRa.Constants.StartDateModes.FixedDay Then 'If user has selected calendar
                ' An interval that is zero, negative or rounds to zero exits here, because the loop
                ' below only ends if each step moves EndDate forward. Intervals above 32767 also exit.
                If Not (DtInitCalDate.Text.Length <> 0 AndAlso txtInterval.Text.Length <> 0 AndAlso
                        cboInterval.SelectedItem IsNot Nothing AndAlso
                        IsDate(DtInitCalDate.Text) AndAlso IsNumeric(txtInterval.Text) AndAlso
                        CDbl(txtInterval.Text) <= 32767) OrElse (Val(txtInterval.Text) <= 0) OrElse
                        (CInt(txtInterval.Text) <= 0) Then
                    Exit Sub
                End If
                Dim endDate As DateTime = DateTime.MinValue
                Dim resultDate As DateTime = DateTime.MinValue
                ' A MinValue result means there is no last calibration, so the current time
                ' becomes the date to pass.
                endDate = CalProcedureData1.GetLastCalibrationDate
                If endDate.Equals(resultDate) Then
                    endDate = Now
                End If
                ' The initial date text is converted with the current culture, and IsDate above
                ' has already accepted it.
                Dim startDate As DateTime = CType(DtInitCalDate.Text, DateTime)

                Dim timeIntervall As TimeInterval
                ' The loop runs at least once, so the due date always lies after the initial date.
                ' It uses a strict greater-than. If the steps land on A, B and C, and B equals the
                ' end date, C becomes the due date.
                Do
                    timeIntervall = New TimeInterval(CInt(txtInterval.Text), DirectCast(cboInterval.SelectedItem, ListObj).DbCode, startDate)
                    startDate = timeIntervall.EndDate
                Loop Until timeIntervall.EndDate > endDate
                ' Only the date part is shown, in the current culture's short date format.
                DtDueDate.Text = timeIntervall.EndDate.ToShortDateString()

            ElseIf cboStartDateMode.SelectedItem IsNot Nothing AndAlso DirectCast(cboStartDateMode.SelectedItem, ListObj).DbCode = ValtaRa.Constants.StartDateModes.LastCaln Then 'If user has selected last calibrated date
                Dim endDate As DateTime = DateTime.MinValue
                Dim resultDate As DateTime = DateTime.MinValue
                resultDate = CalProcedureData1.GetLastCalibrationDate
                ' A last calibration date must exist, since MinValue exits here. Only negative
                ' intervals are rejected, so an interval of zero is passed on to TimeInterval.
                If Not (txtInterval.Text.Length <> 0 AndAlso Not resultDate.Equals(endDate) AndAlso
                        cboInterval.SelectedItem IsNot Nothing AndAlso
                        IsDate(resultDate) AndAlso IsNumeric(txtInterval.Text) AndAlso
                        CDbl(txtInterval.Text) <= 32767) OrElse (Val(txtInterval.Text) < 0) Then
                    Exit Sub
                End If
                ' The interval unit is the DbCode of the selected interval combo item, and the
                ' start is the last calibration date.
                Dim resultInterval As New TimeInterval(CInt(txtInterval.Text), DirectCast(cboInterval.SelectedItem, ListObj).DbCode, resultDate)
                DtDueDate.Text = resultInterval.EndDate.ToShortDateString()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Every reject-limit and range text box hands its change to SetCustomisedAccuracyClass, so any
    ''' manual edit goes through that one method.
    ''' </summary>
    Private Sub txtRejectIfScaleError1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError1.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError2.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError3.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError4.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError5.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError6.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError7.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError8.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError9.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtRejectIfScaleError10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRejectIfScaleError10.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    Private Sub txtScaleErrorRange1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleErrorRange1.TextChanged
        SetCustomisedAccuracyClass()
    End Sub
    ''' <summary>
    ''' Range box k+1 supplies the upper bound shown on MPE row k, followed by the unit from
    ''' lblRepStdDevLimitUnit. Example: "500" with unit "g" shows "500 g" on row 1.
    ''' </summary>
    Private Sub txtScaleErrorRange2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleErrorRange2.TextChanged
        SetCustomisedAccuracyClass()
        ' Whitespace-only text counts as empty and clears the label.
        If txtScaleErrorRange2.Text.Trim.Length > 0 Then
            lblMPEhighrange1.Text = txtScaleErrorRange2.Text & " " & lblRepStdDevLimitUnit.Text
        Else
            lblMPEhighrange1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Range 3 sets the upper-bound label of row 2, with the same blank handling.
    ''' </summary>
    Private Sub txtScaleErrorRange3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleErrorRange3.TextChanged
        SetCustomisedAccuracyClass()
        If txtScaleErrorRange3.Text.Trim.Length > 0 Then
            lblMPEhighrange2.Text = txtScaleErrorRange3.Text & " " & lblRepStdDevLimitUnit.Text
        Else
            lblMPEhighrange2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Range 4 sets the upper-bound label of row 3, with the same blank handling.
    ''' </summary>
    Private Sub txtScaleErrorRange4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScaleErrorRange4.TextChanged
        SetCustomisedAccuracyClass()
        If txtScaleErrorRange4.Text.Trim.Length > 0 Then
            lblMPEhighrange3.Text = txtScaleErrorRange4.Text & " " & lblRepStdDevLimitUnit.Text
        Else
            lblMPEhighrange3.Text = ""
        End If
    End Sub
#End Region

End Class
End Namespace
