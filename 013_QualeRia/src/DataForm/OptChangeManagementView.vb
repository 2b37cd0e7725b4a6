' Edits the audit-trail and change-management options held in
' Talbedex.Session.AppSettings.AuditTrail. PutDataInFields copies the stored settings into the
' controls. GetDataFromFields checks the input, writes one ProcessAuditTrailLog entry for each
' setting whose control differs from the stored value, and then writes every control back to the
' settings. The base class's edit cycle drives these calls: BeginEdit refreshes which controls are
' enabled, and EndEdit stores the data. ControlSetting ties each control's enabled state to the
' Enabled and ElectronicSignature checkboxes and to the _mobileSecurity flag. Changing the review
' period or its unit recomputes the due date from the last review date.
Imports ValleRo.RenleRo
Imports BrideLia.Session

Namespace DataForm

''' <summary>
''' The base class calls BxUpdateFromSource, BeginEdit, CancelEdit and EndEdit, and these overrides
''' route those calls to the load and store methods below.
''' </summary>
Public Class OptChangeManagementView
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Only the one-argument constructor sets this flag. When it is True, ControlSetting returns at
    ''' once, so the enabled states stay as they were when it was set.
    ''' </summary>
    Dim _readOnly As Boolean
    ''' <summary>
    ''' MyClass.New runs first, and it already calls ControlSetting while _readOnly is still False.
    ''' That first pass applies the normal enabled states, and only calls made later are skipped.
    ''' </summary>
    Public Sub New(ByVal [readonly] As Boolean)
        MyClass.New()
        _readOnly = [readonly]
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.UnitList1.Session = Talbedex.Session

        ' PutDataInFields matches this combo's ListObj items by DbCode, so the combo must be
        ' refreshed from its source before any data is loaded.
        Me.cboReviewPeriodUnit.BxUpdateFromSource()
        ControlSetting()
        ' The stored ATTimeFormat is simply the SelectedIndex of this combo: 0 is server time, 1
        ' is client UTC and 2 is client local time. Adding or reordering items changes what the
        ' stored values mean.
        Me.cboAuditTrailTimeFormat.Items.Add(TalbedexLang.LangMan.GetuniversalText("ATTimeFormatServer", "UTC based on the Database Server Time"))
        Me.cboAuditTrailTimeFormat.Items.Add(TalbedexLang.LangMan.GetuniversalText("ATTimeFormatClient", "UTC based on the ELVILIX Client computer time"))
        Me.cboAuditTrailTimeFormat.Items.Add(TalbedexLang.LangMan.GetuniversalText("ATTimeFormatLocal", "ELVILIX local Client computer time"))
        ' The own-signature approval option exists only when the module option is on, so its label
        ' and checkbox are hidden otherwise.
        Me.lblOwnSignApprovalDeny.Visible = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus
        Me.chkOwnSignApprovalDeny.Visible = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        Call PutDataInFields()

    End Sub


    ''' <summary>
    ''' Every value comes from the session settings, so calling this again throws away any unsaved
    ''' edits in the controls.
    ''' </summary>
    Public Sub PutDataInFields()
        ' An uninitialized Date is the zero date, 01/01/0001. Here it stands for a date that was
        ' never set.
        Dim DtIsEmpty As Date = Nothing
        Me.chkEnabled.Checked = Talbedex.Session.AppSettings.AuditTrail.Enabled
        Me.chkAskDescription.Checked = Talbedex.Session.AppSettings.AuditTrail.AskDescription
        ' A never-set date leaves the label blank. The due-date recalculation handlers check for
        ' that blank and then exit without doing anything.
        If Not Talbedex.Session.AppSettings.AuditTrail.LastReviewDate.Equals(DtIsEmpty) Then
            Me.lblDtLastReviewDate.Text = Talbedex.Session.AppSettings.AuditTrail.LastReviewDate.ToShortDateString
        Else
            Me.lblDtLastReviewDate.Text = ""
        End If
        Me.txtReviewPeriod.Text = Talbedex.Session.AppSettings.AuditTrail.ReviewPeriod.ToString
        ' Items that are not ListObj are skipped. If no item matches the stored unit, the combo
        ' keeps whatever it had selected before.
        For Each item As Object In Me.cboReviewPeriodUnit.Items
            If TypeOf item Is ListObj AndAlso CType(item, ListObj).DbCode = Talbedex.Session.AppSettings.AuditTrail.ReviewPeriodUnit Then
                Me.cboReviewPeriodUnit.SelectedItem = item
                Exit For
            End If
        Next
        If Not Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate.Equals(DtIsEmpty) Then
            Me.DtReviewDueDate.Text = Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate.ToShortDateString
        Else
            Me.DtReviewDueDate.Text = ""
        End If
        Me.chkReviewInform.Checked = Talbedex.Session.AppSettings.AuditTrail.ReviewNotice
        Me.chkElectronicSignature.Checked = Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature
        Me.chkUseElecsigAsCalby.Checked = Talbedex.Session.AppSettings.AuditTrail.UseElecSignatureAsCalBy
        Me.chkNotApprovedDeny.Checked = Talbedex.Session.AppSettings.AuditTrail.NotApprovedDeny
        ' The stored value must be between -1 and 2. Any other index makes the combo throw.
        Me.cboAuditTrailTimeFormat.SelectedIndex = Talbedex.Session.AppSettings.AuditTrail.ATTimeFormat
        ' The box is shown checked only when the module option and the stored setting are both
        ' True.
        Me.chkOwnSignApprovalDeny.Checked = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus And Talbedex.Session.AppSettings.AuditTrail.OwnSignApprovalDeny
    End Sub


    ''' <summary>
    ''' Logging has to finish before storing, because each log call reads the old value from the
    ''' settings. If the review period is non-empty and not numeric, the method exits before either
    ''' step, so nothing is logged or saved.
    ''' </summary>
    Friend Sub GetDataFromFields()
        Dim presDueDate As String = ""

        If Me.txtReviewPeriod.Text.Length > 0 And Not IsNumeric(Me.txtReviewPeriod.Text) Then
            Exit Sub
        Else
            ' An empty period becomes "90" and is both logged and stored as 90.
            If Me.txtReviewPeriod.Text.Length = 0 Then
                Me.txtReviewPeriod.Text = "90"
            End If
        End If
        ' Text that is not a valid date is cleared here. It is then treated like an empty field:
        ' it is logged as "" and stored as Nothing.
        If Not Me.DtReviewDueDate.Text = "" And Not IsDate(Me.DtReviewDueDate.Text) Then
            Me.DtReviewDueDate.Text = ""
        End If

        'Now check if it is really a change (if yes create a log entry)
        If Not Talbedex.Session.AppSettings.AuditTrail.Enabled = Me.chkEnabled.Checked Then
            Talbedex.Session.ProcessAuditTrailLog( _
                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Audit_Trail", "Audit Trail"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblEnabled.Text, Talbedex.Session.AppSettings.AuditTrail.Enabled, Me.chkEnabled.Checked.ToString, False)
        End If
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then

            If Not Talbedex.Session.AppSettings.AuditTrail.AskDescription = Me.chkAskDescription.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                        TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Change Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                        TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblAskDescription.Text, Talbedex.Session.AppSettings.AuditTrail.AskDescription, Me.chkAskDescription.Checked.ToString, False)
            End If

            ' CInt rounds text that is numeric but not a whole number, using banker's rounding.
            ' For example, "12.5" is compared and stored as 12, and "13.5" as 14.
            If Not Talbedex.Session.AppSettings.AuditTrail.ReviewPeriod = CInt(Me.txtReviewPeriod.Text) Then
                Talbedex.Session.ProcessAuditTrailLog( _
                            TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Change Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                            TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblReviewPeriod.Text, Talbedex.Session.AppSettings.AuditTrail.ReviewPeriod, Me.txtReviewPeriod.Text, False)
            End If

            ' With no unit selected, the unit is neither logged nor stored.
            If Not Me.cboReviewPeriodUnit.SelectedItem Is Nothing Then
                If Not Talbedex.Session.AppSettings.AuditTrail.ReviewPeriodUnit = CType(Me.cboReviewPeriodUnit.SelectedItem, ListObj).DbCode Then
                    Dim revPeriodOld As String = Nothing

                    ' This finds the display text of the old unit by its DbCode. If no item
                    ' matches, revPeriodOld stays Nothing and is logged as it is.
                    For Each tmpListobj As ListObj In Me.cboReviewPeriodUnit.Items
                        If tmpListobj.DbCode = Talbedex.Session.AppSettings.AuditTrail.ReviewPeriodUnit Then
                            revPeriodOld = tmpListobj.ToString
                            Exit For
                        End If
                    Next
                    Talbedex.Session.ProcessAuditTrailLog( _
                            TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Change Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                            TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblReviewPeriod.Text, revPeriodOld, Me.cboReviewPeriodUnit.SelectedItem.ToString, False)
                End If
            End If
            'Do the same for this date
            If Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate = Nothing Then
                ' The old date is compared as short-date text against the control's text. A date
                ' typed in a different valid format counts as a change even if it is the same day.
                presDueDate = ""
            Else
                presDueDate = Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate.ToShortDateString
            End If
            If Not presDueDate = Me.DtReviewDueDate.Text Then
                Talbedex.Session.ProcessAuditTrailLog( _
                        TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Change Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                        TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblReviewDueDate.Text, presDueDate, Me.DtReviewDueDate.Text, False)
            End If

            If Not Talbedex.Session.AppSettings.AuditTrail.ReviewNotice = Me.chkReviewInform.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                        TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Change Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                        TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblReviewInform.Text, Talbedex.Session.AppSettings.AuditTrail.ReviewNotice, Me.chkReviewInform.Checked.ToString, False)
            End If

            If Not Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature = Me.chkElectronicSignature.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Change Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblElectronicSignature.Text, Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature, Me.chkElectronicSignature.Checked.ToString, False)
            End If

            If Not Talbedex.Session.AppSettings.AuditTrail.UseElecSignatureAsCalBy = Me.chkUseElecsigAsCalby.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblUseElecsignAsCalBy.Text, Talbedex.Session.AppSettings.AuditTrail.UseElecSignatureAsCalBy, Me.chkUseElecsigAsCalby.Checked.ToString, False)
            End If

            If Not Talbedex.Session.AppSettings.AuditTrail.NotApprovedDeny = Me.chkNotApprovedDeny.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                                TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblNotApprovedDeny.Text, Talbedex.Session.AppSettings.AuditTrail.NotApprovedDeny, Me.chkNotApprovedDeny.Checked.ToString, False)
            End If

            If Not Talbedex.Session.AppSettings.AuditTrail.ATTimeFormat = Me.cboAuditTrailTimeFormat.SelectedIndex Then
                Dim atTimeFormatOld As String = ""
                ' A stored index of -1 means no old selection, so an empty string is logged as the
                ' old text.
                If Talbedex.Session.AppSettings.AuditTrail.ATTimeFormat >= 0 Then
                    atTimeFormatOld = Me.cboAuditTrailTimeFormat.Items(Talbedex.Session.AppSettings.AuditTrail.ATTimeFormat).ToString
                End If
                Talbedex.Session.ProcessAuditTrailLog( _
                                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblATTimeFormat.Text, atTimeFormatOld, Me.cboAuditTrailTimeFormat.Text.ToString, False)
            End If

            ' The raw checkbox state is compared here. The value that gets stored is ANDed with
            ' the module option further down.
            If Not Talbedex.Session.AppSettings.AuditTrail.OwnSignApprovalDeny = Me.chkOwnSignApprovalDeny.Checked Then
                Talbedex.Session.ProcessAuditTrailLog( _
                                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Change_Management", "Management"), CType(Talbedex.Session.User, ListObj).DbCode, "", _
                                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblOwnSignApprovalDeny.Text, Talbedex.Session.AppSettings.AuditTrail.OwnSignApprovalDeny, Me.chkOwnSignApprovalDeny.Checked.ToString, False)
            End If
        End If

        'store new settings 
        Talbedex.Session.AppSettings.AuditTrail.Enabled = Me.chkEnabled.Checked
        ' Every field is stored whether or not the audit trail is enabled. Edits made while it was
        ' disabled are saved without being logged.
        Talbedex.Session.AppSettings.AuditTrail.AskDescription = Me.chkAskDescription.Checked
        Talbedex.Session.AppSettings.AuditTrail.ReviewPeriod = CInt(Me.txtReviewPeriod.Text)
        ' With no unit selected, the previously stored unit is kept.
        If Not Me.cboReviewPeriodUnit.SelectedItem Is Nothing Then
            Talbedex.Session.AppSettings.AuditTrail.ReviewPeriodUnit = CType(Me.cboReviewPeriodUnit.SelectedItem, ListObj).DbCode
        End If
        'assign a review Due date from control. It could be Nothing
        If IsDate(Me.DtReviewDueDate.Text) Then
            Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate = CDate(Me.DtReviewDueDate.Text)
        ElseIf Me.DtReviewDueDate.Text.Length = 0 Then
            Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate = Nothing
        End If
        Talbedex.Session.AppSettings.AuditTrail.ReviewNotice = Me.chkReviewInform.Checked
        Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature = Me.chkElectronicSignature.Checked
        Talbedex.Session.AppSettings.AuditTrail.UseElecSignatureAsCalBy = Me.chkUseElecsigAsCalby.Checked
        Talbedex.Session.AppSettings.AuditTrail.NotApprovedDeny = Me.chkNotApprovedDeny.Checked
        Talbedex.Session.AppSettings.AuditTrail.ATTimeFormat = Me.cboAuditTrailTimeFormat.SelectedIndex
        ' Without the module option this setting is always stored as False.
        Talbedex.Session.AppSettings.AuditTrail.OwnSignApprovalDeny = Talbedex.Session.GetSAMModuleOptions.OptionMobileSecurityPlus And Me.chkOwnSignApprovalDeny.Checked
    End Sub


    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ' Reapplies the enabled states to match the current checkbox values, then gives focus to
        ' the view.
        ControlSetting()
        Me.Select()
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()

    End Sub

    Public Overrides Sub EndEdit()
        ' Storing happens only after the base EndEdit has finished.
        MyBase.EndEdit()

        'store data
        GetDataFromFields()
    End Sub

    ''' <summary>
    ''' Turning the audit trail on or off enables or disables its dependent review controls.
    ''' </summary>
    Private Sub chkEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnabled.CheckedChanged
        ControlSetting()
    End Sub
    ''' <summary>
    ''' Sets the mobile-security flag and reapplies the enabled states right away. It has no effect
    ''' on a read-only view.
    ''' </summary>
    Friend Sub MobileSecurity(ByVal isEnabled As Boolean)
        _mobileSecurity = isEnabled
        ControlSetting()
    End Sub

    Private _mobileSecurity As Boolean = False

    ''' <summary>
    ''' The review controls and the time-format combo follow chkEnabled. The checkboxes for
    ''' calibration-by, not-approved-deny and own-sign-approval follow chkElectronicSignature.
    ''' </summary>
    Private Sub ControlSetting()
        If _readOnly Then Return

        Me.chkAskDescription.Enabled = Me.chkEnabled.Checked
        Me.txtReviewPeriod.Enabled = Me.chkEnabled.Checked
        Me.DtReviewDueDate.Enabled = Me.chkEnabled.Checked
        Me.chkReviewInform.Enabled = Me.chkEnabled.Checked
        Me.cboReviewPeriodUnit.Enabled = Me.chkEnabled.Checked
        Me.cboAuditTrailTimeFormat.Enabled = Me.chkEnabled.Checked

        If _mobileSecurity Then
            ' When mobile security is on, using the electronic signature as the calibrator is
            ' unchecked as well as disabled. The next store therefore saves False.
            Me.chkUseElecsigAsCalby.Checked = False
            Me.chkUseElecsigAsCalby.Enabled = False
        Else
            Me.chkUseElecsigAsCalby.Enabled = Me.chkElectronicSignature.Checked
        End If

        Me.chkNotApprovedDeny.Enabled = Me.chkElectronicSignature.Checked
        ' Both conditions are needed. Mobile security off with electronic signature on still
        ' disables this box.
        Me.chkOwnSignApprovalDeny.Enabled = _mobileSecurity And Me.chkElectronicSignature.Checked
    End Sub

    ''' <summary>
    ''' Recomputes the due date as the last review date plus the period in the selected unit. Blank,
    ''' non-date or out-of-range input leaves the due date unchanged. For example, "-5" fails the
    ''' Val &lt; 0 check and "40000" exceeds Short.MaxValue (32767).
    ''' </summary>
    Private Sub txtReviewPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReviewPeriod.TextChanged
        If Me.lblDtLastReviewDate.Text.Length = 0 Or Me.txtReviewPeriod.Text.Length = 0 Or Me.cboReviewPeriodUnit.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If Me.lblDtLastReviewDate.Text.Length = 0 Or Not IsDate(Me.lblDtLastReviewDate.Text) _
                Or Not IsNumeric(Me.txtReviewPeriod.Text) Or Val(Me.txtReviewPeriod.Text) < 0 Or Val(Me.txtReviewPeriod.Text) > Short.MaxValue Then
            Exit Sub
        End If

        Try
            ' The unit's DbCode is passed straight to TimeInterval, and EndDate is used as the new
            ' due date.
            Dim Timer As New ValtaRa.TimeInterval(CInt(Me.txtReviewPeriod.Text), _
                    (CType(Me.cboReviewPeriodUnit.SelectedItem, ListObj).DbCode), _
                    CDate(Me.lblDtLastReviewDate.Text))

            Me.DtReviewDueDate.Text = Timer.EndDate.ToShortDateString
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same recomputation as txtReviewPeriod_TextChanged, so changing either the period or
    ''' the unit updates the due date. The two copies must be kept identical.
    ''' </summary>
    Private Sub cboReviewPeriodUnit_SelectedvalueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboReviewPeriodUnit.SelectedValueChanged
        If Me.lblDtLastReviewDate.Text.Length = 0 Or Me.txtReviewPeriod.Text.Length = 0 Or Me.cboReviewPeriodUnit.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If Me.lblDtLastReviewDate.Text.Length = 0 Or Not IsDate(Me.lblDtLastReviewDate.Text) _
                Or Not IsNumeric(Me.txtReviewPeriod.Text) Or Val(Me.txtReviewPeriod.Text) < 0 Or Val(Me.txtReviewPeriod.Text) > Short.MaxValue Then
            Exit Sub
        End If
        Try
            Dim Timer As New ValtaRa.TimeInterval(CInt(Me.txtReviewPeriod.Text), _
                    (CType(Me.cboReviewPeriodUnit.SelectedItem, ListObj).DbCode), _
                    CDate(Me.lblDtLastReviewDate.Text))

            Me.DtReviewDueDate.Text = Timer.EndDate.ToShortDateString
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' An empty field passes and is later stored as 90. For non-numeric text, OrElse stops before
    ''' CDbl is reached, so no conversion exception is thrown. Non-empty text outside the range 0 to
    ''' 32767 is rejected.
    ''' </summary>
    Private Sub txtReviewPeriod_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtReviewPeriod.Validating
        If Me.txtReviewPeriod.Text.Length > 0 And (Not IsNumeric(Me.txtReviewPeriod.Text) _
                OrElse CDbl(Me.txtReviewPeriod.Text) < 0 OrElse CDbl(Me.txtReviewPeriod.Text) > Short.MaxValue) Then
            Dim DialogText As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
            Dim ErrorMessage As String = TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
            MessageBox.Show(Me, ErrorMessage, DialogText, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Cancelling keeps the focus in the field until the input is valid.
            e.Cancel = True
        End If
    End Sub

    Private Sub DtReviewDueDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DtReviewDueDate.Validating
        ' Only non-empty text that is not a date is rejected. An empty due date is allowed and is
        ' stored as Nothing.
        If Me.DtReviewDueDate.Text.Length > 0 And Not IsDate(Me.DtReviewDueDate.Text) Then
            Dim DialogText As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
            Dim ErrorMessage As String = TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
            MessageBox.Show(Me, ErrorMessage, DialogText, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Checking or unchecking the electronic signature enables or disables the three checkboxes
    ''' that depend on it, through ControlSetting.
    ''' </summary>
    Private Sub chkElectronicSignature_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkElectronicSignature.CheckedChanged

        ControlSetting()
    End Sub

End Class
End Namespace
