' Session user-security values are copied into the controls by PutDataInFields, which runs
' whenever the base view calls BxUpdateFromSource, and nothing goes back until EndEdit calls
' GetDataFromFields. That method first turns blank numeric boxes into defaults and gives up
' silently on any non-numeric box, then writes audit entries for changed values and finally
' assigns all ten values to the session object. ControlSetting keeps dependent inputs enabled only
' when their checkbox is ticked, and the password inputs also stay off while UseLDAPAuthentication
' is True. It runs at construction, at BeginEdit and on each checkbox change. Per-box Validating
' handlers reject bad numbers as focus leaves a box, and the PuttingDataInFields flag keeps
' loading from triggering the site-maintenance prompt.
Namespace DataForm
''' <summary>
''' Options view for the user security rules. Values are loaded from
''' Talbedex.Session.AppSettings.UserSecurity, edited here, audit-logged field by field and written
''' back when editing ends.
''' </summary>
Public Class OptUserSecurityView
    Inherits RenmeNia.DtViewBase


    ''' <summary>
    ''' True only while PutDataInFields is assigning controls, so that
    ''' chkSiteUserMaintenance_CheckedChanged can tell a programmatic load from a user click and
    ''' skip the confirmation prompt.
    ''' </summary>
    Private PuttingDataInFields As Boolean = False
    ''' <summary>
    ''' Read only by ControlSetting, so a change here shows in the controls at the next
    ''' ControlSetting call, such as BeginEdit or a checkbox change. When True, chkPassword and the
    ''' four password boxes are disabled whatever the checkbox state.
    ''' </summary>
    Public UseLDAPAuthentication As Boolean = False

    Public Sub New()
        MyBase.New()

        'T žinutė reikalinga VS, nekeisti.
        InitializeComponent()

        ' Runs after InitializeComponent because it touches the designer-created controls, giving
        ' them consistent enabled states before any data is loaded.
        ControlSetting()

        ' In the light version the site user maintenance label and checkbox are hidden, so that
        ' option cannot be changed from this view.
        If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion Then ELVILIXLightSettings()
    End Sub


    Public Sub ELVILIXLightSettings()
        lblSiteUserMaintenance.Visible = False
        chkSiteUserMaintenance.Visible = False
        BxReCreateLayout()
    End Sub

    ''' <summary>
    ''' Refreshes every control from the current session settings, discarding anything typed but not
    ''' yet saved by EndEdit.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        Call PutDataInFields()
    End Sub

    Public Sub PutDataInFields()
        ' Assigning Checked below raises CheckedChanged when the value differs, so ControlSetting
        ' reruns on its own and the enabled states follow the loaded values.
        PuttingDataInFields = True
        chkPassword.Checked = Talbedex.Session.AppSettings.UserSecurity.Password
        txtPWLength.Text = Talbedex.Session.AppSettings.UserSecurity.PasswordLenght.ToString
        txtPWChangePeriod.Text = Talbedex.Session.AppSettings.UserSecurity.PasswordChangePeriod.ToString
        txtPWChangeWarnTime.Text = Talbedex.Session.AppSettings.UserSecurity.PasswordChangeWarningTime.ToString
        txtPWLifeCycle.Text = Talbedex.Session.AppSettings.UserSecurity.PasswordLifeCycle.ToString
        chkUserExpiration.Checked = Talbedex.Session.AppSettings.UserSecurity.UserExpiration
        txtUEWarnTime.Text = Talbedex.Session.AppSettings.UserSecurity.UserExpirationWarningTime.ToString
        chkUserLockOut.Checked = Talbedex.Session.AppSettings.UserSecurity.UserLock
        txtIllegalLoginAttempts.Text = Talbedex.Session.AppSettings.UserSecurity.IllegalLoginAttemps.ToString

        ' Assigned while the flag is still True, so a stored True value shows up ticked without
        ' asking the user to confirm it again.
        chkSiteUserMaintenance.Checked = Talbedex.Session.AppSettings.UserSecurity.SiteGroupEnabled
        PuttingDataInFields = False
    End Sub

    ''' <summary>
    ''' The order inside matters: blank boxes get defaults first, audit entries are compared against
    ''' the old session values next, and only then are those values overwritten. If any box holds
    ''' non-numeric text the method returns without a message, and no setting is saved or logged.
    ''' Example: PWLength blank and PWChangePeriod "abc" leaves PWLength showing 6 and nothing
    ''' saved.
    ''' </summary>
    Public Sub GetDataFromFields()


        ' IsNumeric also accepts decimals, and CInt later rounds them to even. So "6.5" is stored
        ' as 6 and "7.5" as 8. The 0 to 32767 range is not rechecked here; only the Validating
        ' handlers enforce it.
        If ((txtPWLength.Text.Length > 0) And (Not IsNumeric(txtPWLength.Text))) Then Return
        ' A blank box gets its default written back into the text so the user sees the saved value
        ' and the CInt calls below never see an empty string. The defaults are 6, 90, 14, 3, 14
        ' and 3 in the order checked.
        If ((txtPWLength.Text.Length = 0)) Then
            txtPWLength.Text = "6"
        End If
        If ((txtPWChangePeriod.Text.Length > 0) And (Not IsNumeric(txtPWChangePeriod.Text))) Then Return
        If ((txtPWChangePeriod.Text.Length = 0)) Then
            txtPWChangePeriod.Text = "90"
        End If
        If ((txtPWChangeWarnTime.Text.Length > 0) And (Not IsNumeric(txtPWChangeWarnTime.Text))) Then Return
        If ((txtPWChangeWarnTime.Text.Length = 0)) Then
            txtPWChangeWarnTime.Text = "14"
        End If
        If ((txtPWLifeCycle.Text.Length > 0) And (Not IsNumeric(txtPWLifeCycle.Text))) Then Return
        If ((txtPWLifeCycle.Text.Length = 0)) Then
            txtPWLifeCycle.Text = "3"
        End If
        If ((txtUEWarnTime.Text.Length > 0) And (Not IsNumeric(txtUEWarnTime.Text))) Then Return
        If ((txtUEWarnTime.Text.Length = 0)) Then
            txtUEWarnTime.Text = "14"
        End If
        If ((txtIllegalLoginAttempts.Text.Length > 0) And (Not IsNumeric(txtIllegalLoginAttempts.Text))) Then Return
        If ((txtIllegalLoginAttempts.Text.Length = 0)) Then
            txtIllegalLoginAttempts.Text = "3"
        End If


        ' Each line compares the stored value with the control's value and logs only differences.
        ' It passes the label text as the field name, the old stored value and the new text. This
        ' must run before the assignments below, or old and new would always match.
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then
            ' Booleans are logged as "True" or "False" through ToString.
            If Talbedex.Session.AppSettings.UserSecurity.Password <> chkPassword.Checked Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPassword.Text, Talbedex.Session.AppSettings.UserSecurity.Password, chkPassword.Checked.ToString, False)
            ' The comparison is numeric after CInt, so text "06" against a stored 6 is equal and
            ' produces no log entry, though 6 is still written back below.
            If Talbedex.Session.AppSettings.UserSecurity.PasswordLenght <> CInt(Me.txtPWLength.Text) Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWLength.Text, Talbedex.Session.AppSettings.UserSecurity.PasswordLenght, txtPWLength.Text, False)
            If Talbedex.Session.AppSettings.UserSecurity.PasswordChangePeriod <> CInt(Me.txtPWChangePeriod.Text) Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWChangePeriod.Text, Talbedex.Session.AppSettings.UserSecurity.PasswordChangePeriod, txtPWChangePeriod.Text, False)
            If Talbedex.Session.AppSettings.UserSecurity.PasswordChangeWarningTime <> CInt(Me.txtPWChangeWarnTime.Text) Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWChangeWarnTime.Text, Talbedex.Session.AppSettings.UserSecurity.PasswordChangeWarningTime, txtPWChangeWarnTime.Text, False)
            If Talbedex.Session.AppSettings.UserSecurity.PasswordLifeCycle <> CInt(Me.txtPWLifeCycle.Text) Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWLifeCycle.Text, Talbedex.Session.AppSettings.UserSecurity.PasswordLifeCycle, txtPWLifeCycle.Text, False)
            If Talbedex.Session.AppSettings.UserSecurity.UserLock <> chkUserLockOut.Checked Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblUserLockOut.Text, Talbedex.Session.AppSettings.UserSecurity.UserLock, chkUserLockOut.Checked.ToString, False)
            If Talbedex.Session.AppSettings.UserSecurity.IllegalLoginAttemps <> CInt(Me.txtIllegalLoginAttempts.Text) Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblIllegalLoginAttempts.Text, Talbedex.Session.AppSettings.UserSecurity.IllegalLoginAttemps, txtIllegalLoginAttempts.Text, False)
            If Talbedex.Session.AppSettings.UserSecurity.UserExpiration <> chkUserExpiration.Checked Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblUserExpiration.Text, Talbedex.Session.AppSettings.UserSecurity.UserExpiration, chkUserExpiration.Checked.ToString, False)
            If Talbedex.Session.AppSettings.UserSecurity.UserExpirationWarningTime <> CInt(Me.txtUEWarnTime.Text) Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblUEWarnTime.Text, Talbedex.Session.AppSettings.UserSecurity.UserExpirationWarningTime, txtUEWarnTime.Text, False)
            If Talbedex.Session.AppSettings.UserSecurity.SiteGroupEnabled <> chkSiteUserMaintenance.Checked Then Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("Security", "Security"), Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblSiteUserMaintenance.Text, Talbedex.Session.AppSettings.UserSecurity.SiteGroupEnabled, chkSiteUserMaintenance.Checked.ToString, False)
        End If

        ' Every value is assigned, changed or not, and whether or not the audit trail is enabled.
        Talbedex.Session.AppSettings.UserSecurity.Password = chkPassword.Checked
        Talbedex.Session.AppSettings.UserSecurity.PasswordLenght = CInt(txtPWLength.Text)
        Talbedex.Session.AppSettings.UserSecurity.PasswordChangePeriod = CInt(txtPWChangePeriod.Text)
        Talbedex.Session.AppSettings.UserSecurity.PasswordChangeWarningTime = CInt(txtPWChangeWarnTime.Text)
        Talbedex.Session.AppSettings.UserSecurity.PasswordLifeCycle = CInt(txtPWLifeCycle.Text)
        Talbedex.Session.AppSettings.UserSecurity.UserExpiration = chkUserExpiration.Checked
        Talbedex.Session.AppSettings.UserSecurity.UserExpirationWarningTime = CInt(txtUEWarnTime.Text)
        Talbedex.Session.AppSettings.UserSecurity.UserLock = chkUserLockOut.Checked
        Talbedex.Session.AppSettings.UserSecurity.IllegalLoginAttemps = CInt(txtIllegalLoginAttempts.Text)
        Talbedex.Session.AppSettings.UserSecurity.SiteGroupEnabled = chkSiteUserMaintenance.Checked


    End Sub

    ''' <summary>
    ''' ControlSetting is re-run because UseLDAPAuthentication may have changed since construction.
    ''' Me.Select then puts focus on this view.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ControlSetting()
        Me.Select()
    End Sub

    ''' <summary>
    ''' Nothing is reloaded or undone here. Session settings are untouched because they are written
    ''' only by GetDataFromFields, which only EndEdit calls.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()

    End Sub


    ''' <summary>
    ''' The base EndEdit runs first, then the control values are pushed into the session settings.
    ''' </summary>
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        GetDataFromFields()
    End Sub



    ''' <summary>
    ''' Each of the three checkbox handlers reruns the whole ControlSetting rather than only the
    ''' boxes tied to that checkbox.
    ''' </summary>
    Private Sub chkPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassword.CheckedChanged
        ControlSetting()
    End Sub

    Private Sub chkUserExpiration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUserExpiration.CheckedChanged
        ControlSetting()
    End Sub

    Private Sub chkUserLockOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUserLockOut.CheckedChanged
        ControlSetting()
    End Sub

    ''' <summary>
    ''' The four password boxes need both chkPassword ticked and LDAP off. Example: LDAP False with
    ''' chkPassword unticked disables all four while chkPassword stays enabled. Under LDAP,
    ''' chkPassword is disabled but keeps its Checked value, which GetDataFromFields still saves.
    ''' The lockout and expiration boxes ignore LDAP, and chkSiteUserMaintenance is never touched
    ''' here.
    ''' </summary>
    Public Sub ControlSetting()

        chkPassword.Enabled = Not UseLDAPAuthentication
        txtPWLength.Enabled = chkPassword.Checked And (Not UseLDAPAuthentication)
        txtPWChangePeriod.Enabled = chkPassword.Checked And (Not UseLDAPAuthentication)
        txtPWChangeWarnTime.Enabled = chkPassword.Checked And (Not UseLDAPAuthentication)
        txtPWLifeCycle.Enabled = chkPassword.Checked And (Not UseLDAPAuthentication)

        ' Disabled boxes keep their text, and GetDataFromFields still parses and saves it.
        txtIllegalLoginAttempts.Enabled = chkUserLockOut.Checked
        txtUEWarnTime.Enabled = chkUserExpiration.Checked
    End Sub



    Private Sub txtPWLength_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPWLength.Validating
        ' Validation is skipped while the form's Cancel button has focus, so the user can leave a
        ' bad entry by cancelling. This requires the parent form's CancelButton to be set and to
        ' be a JalriZo.Button; otherwise the cast or the Focused call throws.
        If Not CType(Me.ParentForm.CancelButton, JalriZo.Button).Focused Then
            ' Blank text passes because GetDataFromFields fills in a default. And does not
            ' short-circuit, but IsNumeric("") is False, so OrElse stops before CDbl sees empty
            ' text. Non-numeric text is likewise caught before CDbl. Examples: "-1" and "40000"
            ' are rejected, "32767" and "12.7" pass. Setting e.Cancel keeps focus in the box.
            If ((txtPWLength.Text.Length > 0) And ((Not IsNumeric(txtPWLength.Text)) OrElse (CDbl(txtPWLength.Text) < 0) OrElse (CDbl(txtPWLength.Text) > 32767))) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same blank-allowed, numeric, 0 to 32767 rule and the same Cancel-button bypass
    ''' as txtPWLength.
    ''' </summary>
    Private Sub txtPWChangePeriod_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPWChangePeriod.Validating
        If Not CType(Me.ParentForm.CancelButton, JalriZo.Button).Focused Then
            If ((txtPWChangePeriod.Text.Length > 0) And ((Not IsNumeric(txtPWChangePeriod.Text)) OrElse (CDbl(txtPWChangePeriod.Text) < 0) OrElse (CDbl(txtPWChangePeriod.Text) > 32767))) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule, so a warning time larger than the change period is not rejected; the
    ''' fields are never compared with each other.
    ''' </summary>
    Private Sub txtPWChangeWarnTime_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPWChangeWarnTime.Validating
        If Not CType(Me.ParentForm.CancelButton, JalriZo.Button).Focused Then
            If ((txtPWChangeWarnTime.Text.Length > 0) And ((Not IsNumeric(txtPWChangeWarnTime.Text)) OrElse (CDbl(txtPWChangeWarnTime.Text) < 0) OrElse (CDbl(txtPWChangeWarnTime.Text) > 32767))) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule and bypass as the other numeric boxes.
    ''' </summary>
    Private Sub txtPWLifeCycle_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPWLifeCycle.Validating
        If Not CType(Me.ParentForm.CancelButton, JalriZo.Button).Focused Then
            If ((txtPWLifeCycle.Text.Length > 0) And ((Not IsNumeric(txtPWLifeCycle.Text)) OrElse (CDbl(txtPWLifeCycle.Text) < 0) OrElse (CDbl(txtPWLifeCycle.Text) > 32767))) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule; it also runs while the box is disabled only if it somehow receives and
    ''' loses focus.
    ''' </summary>
    Private Sub txtUEWarnTime_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUEWarnTime.Validating
        If Not CType(Me.ParentForm.CancelButton, JalriZo.Button).Focused Then
            If ((txtUEWarnTime.Text.Length > 0) And ((Not IsNumeric(txtUEWarnTime.Text)) OrElse (CDbl(txtUEWarnTime.Text) < 0) OrElse (CDbl(txtUEWarnTime.Text) > 32767))) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule, so 0 attempts passes validation.
    ''' </summary>
    Private Sub txtIllegalLoginAttempts_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtIllegalLoginAttempts.Validating
        If Not CType(Me.ParentForm.CancelButton, JalriZo.Button).Focused Then
            If ((txtIllegalLoginAttempts.Text.Length > 0) And ((Not IsNumeric(txtIllegalLoginAttempts.Text)) OrElse (CDbl(txtIllegalLoginAttempts.Text) < 0) OrElse (CDbl(txtIllegalLoginAttempts.Text) > 32767))) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The view is the dialog owner, and both texts come from LangMan with English fallbacks.
    ''' Callers set e.Cancel themselves after it returns.
    ''' </summary>
    Public Sub InvalidDataMessage()
        Dim caption As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
        Dim message As String = TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
        MessageBox.Show(Me, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub chkSiteUserMaintenance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSiteUserMaintenance.CheckedChanged

        ' The prompt appears only when the user ticks the box, not when unticking it or while
        ' PutDataInFields loads values.
        If Not PuttingDataInFields AndAlso chkSiteUserMaintenance.Checked Then
            Dim caption As String = TalbedexLang.LangMan.GetDialogText("SiteMaintenance", "Site Maintenance notice")
            Dim message As String = TalbedexLang.LangMan.GetDialogText("SiteMaintenanceChange", "Site User Maintenance is for large organizations where each Site can manage their own Users. If you enable the Site User Maintenance then Site Groups must be defined. Accessibility is then defined for Site Groups. Are you sure you want to enable this option?")
            Dim result As DialogResult = MessageBox.Show(Me, message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If result <> DialogResult.Yes Then
                ' Unticking raises CheckedChanged again, but Checked is now False, so the prompt
                ' does not repeat.
                chkSiteUserMaintenance.Checked = False
            End If
        End If
    End Sub
End Class
End Namespace
