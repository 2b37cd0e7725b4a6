' Connects the mobile security part of the session's AppSettings to the controls on this view, in
' both directions. Stored values reach the controls only through PutDataInFields, and edited
' values reach the settings only through GetDataFromFields when EndEdit runs. The _readOnly flag
' and the chkPassword check box are the state shared by ControlSetting, the check-box event and
' the edit overrides. ControlSetting must run again after either one changes. The Validating
' handlers stop bad input as focus leaves a field, and GetDataFromFields repeats the numeric
' checks before it stores anything.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports AlmeTor
Imports NorleRen
Imports TalbedexLang
Imports JalriZo
Imports RenmeNia
Imports ValleRo
Imports BrideLia
Namespace DataForm
''' <summary>
''' Settings page for the mobile security options held in
''' Talbedex.Session.AppSettings.MobileSecurity. It loads them into the fields, writes them back
''' when an edit ends, and logs each changed value to the audit trail when auditing is enabled.
''' </summary>
Public Class OptMobileSecurityView

    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' When True, ControlSetting disables every input control. It starts False and is set True for
    ''' the light version; at run time it changes only through ControlSetting(Boolean).
    ''' </summary>
    Private _readOnly As Boolean
    ''' <summary>
    ''' Me.New runs first, including its ControlSetting call and its light-version check, so the
    ''' parameter assigned afterwards replaces whatever _readOnly Me.New left. The controls match
    ''' the new flag only after ControlSetting runs again.
    ''' </summary>
    Public Sub New(ByVal [readonly] As Boolean)
        Me.New()
        _readOnly = [readonly]
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        cboFunctionalityRestrictions.Items.Add(LangMan.GetuniversalText("none", "None"))
        cboFunctionalityRestrictions.Items.Add(LangMan.GetuniversalText("supervisorpassword", "Supervisor Password"))
        cboFunctionalityRestrictions.Items.Add(LangMan.GetuniversalText("blocked", "Blocked"))

        ' Item order fixes the indices kept in the settings. FunctionalityRestrictions is 0 none,
        ' 1 supervisor password, 2 blocked; UserIdSelection is 0 manual entry, 1 list.
        ' ControlSetting and the audit lookups depend on these positions.
        cboUserIdSelection.Items.Add(LangMan.GetuniversalText("manuallyenteruserid", "Manually Enter User ID"))
        cboUserIdSelection.Items.Add(LangMan.GetuniversalText("selectfromlist", "Select User ID from a list"))
        ' Runs while _readOnly is still False, because the light-version check comes next, so the
        ' controls start enabled according to chkPassword alone.
        ControlSetting()
        ' Set after ControlSetting, so the read-only state of the light version shows only on the
        ' next ControlSetting call.
        If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion Then _readOnly = True
    End Sub

    ''' <summary>
    ''' Also called by ControlSetting(Boolean) to throw away unsaved input when the view switches to
    ''' read-only.
    ''' </summary>
    Public Overrides Sub BxUpdateFromSource()
        PutDataInFields()
    End Sub

    Sub PutDataInFields()
        ' Setting chkPassword first can raise CheckedChanged, whose ControlSetting forces both
        ' combo boxes to indices 1 and 0 when the box is unchecked. The assignments below then
        ' replace those with the stored indices.
        chkPassword.Checked = Talbedex.Session.AppSettings.MobileSecurity.Password
        txtPWLength.Text = Talbedex.Session.AppSettings.MobileSecurity.PasswordLenght.ToString
        txtPWChangePeriod.Text = Talbedex.Session.AppSettings.MobileSecurity.PasswordChangePeriod.ToString
        txtPWChangeWarnTime.Text = Talbedex.Session.AppSettings.MobileSecurity.PasswordChangeWarningTime.ToString
        txtPWLifeCycle.Text = Talbedex.Session.AppSettings.MobileSecurity.PasswordLifeCycle.ToString
        txtIllegalLoginAttempts.Text = Talbedex.Session.AppSettings.MobileSecurity.IllegalLoginAttemps.ToString
        chkPasswordComplexity.Checked = Talbedex.Session.AppSettings.MobileSecurity.PasswordComplexity
        chkDoNotAllowResultsDeleted.Checked = Talbedex.Session.AppSettings.MobileSecurity.DoNotAllowResultsDeleted
        ' The stored index must lie between -1 and 2, the range the three items allow; a ComboBox
        ' throws for anything else.
        cboFunctionalityRestrictions.SelectedIndex = Talbedex.Session.AppSettings.MobileSecurity.FunctionalityRestrictions
        cboUserIdSelection.SelectedIndex = Talbedex.Session.AppSettings.MobileSecurity.UserIdSelection
        ' Version strings are copied as text and are checked only by the Validating handlers.
        txtRequiredFirmwareVersions.Text = Talbedex.Session.AppSettings.MobileSecurity.RequiredFirmwareVersions
        chkRequireMobileSecurity.Checked = Talbedex.Session.AppSettings.MobileSecurity.RequireMobileSecurity
        chkDisableCommunicationForNotSupportingMobileSecurity.Checked = Talbedex.Session.AppSettings.MobileSecurity.DisableCommunicationForNotSupportingMobileSecurity
        txtRequiredCwsiDtoVersions.Text = Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiDtoVersions
        txtRequiredCwsiApiVersions.Text = Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiApiVersions
    End Sub

    ''' <summary>
    ''' Nothing is stored or logged if any of the first four password fields holds non-numeric text:
    ''' the method returns at the first such field, and any defaults already written stay in their
    ''' text boxes. Empty fields receive their default in the text box itself, so the audit
    ''' comparison, the save and the screen all use the same value.
    ''' </summary>
    Sub GetDataFromFields()
        If txtPWLength.Text.Length > 0 And Not IsNumeric(txtPWLength.Text) Then Exit Sub
        ' An empty length box becomes "6", so CInt later yields 6. The change period, warning time
        ' and life cycle fall back to 90, 14 and 3 in the same way.
        If txtPWLength.Text.Length = 0 Then txtPWLength.Text = "6"
        If txtPWChangePeriod.Text.Length > 0 And Not IsNumeric(txtPWChangePeriod.Text) Then Exit Sub
        If txtPWChangePeriod.Text.Length = 0 Then txtPWChangePeriod.Text = "90"
        If txtPWChangeWarnTime.Text.Length > 0 And Not IsNumeric(txtPWChangeWarnTime.Text) Then Exit Sub
        If txtPWChangeWarnTime.Text.Length = 0 Then txtPWChangeWarnTime.Text = "14"
        If txtPWLifeCycle.Text.Length > 0 And Not IsNumeric(txtPWLifeCycle.Text) Then Exit Sub
        ' Empty txtIllegalLoginAttempts keeps the stored value. CInt below requires it to hold a
        ' number.
        If txtPWLifeCycle.Text.Length = 0 Then txtPWLifeCycle.Text = "3"
        If txtIllegalLoginAttempts.Text.Length = 0 Then txtIllegalLoginAttempts.Text = Talbedex.Session.AppSettings.MobileSecurity.IllegalLoginAttemps.ToString
        ' Auditing must come before the assignments below, because each comparison needs the old
        ' stored value, which the writes replace. Old values are passed as stored and new values
        ' as text.
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then
            If Talbedex.Session.AppSettings.MobileSecurity.Password <> chkPassword.Checked Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPassword.Text, Talbedex.Session.AppSettings.MobileSecurity.Password, chkPassword.Checked.ToString, False)
            ' CInt rounds a non-whole number that passed IsNumeric to the nearest even integer, so
            ' "6.5" is compared and stored as 6, and "7.5" as 8.
            If Talbedex.Session.AppSettings.MobileSecurity.PasswordLenght <> CInt(txtPWLength.Text) Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWLength.Text, Talbedex.Session.AppSettings.MobileSecurity.PasswordLenght, txtPWLength.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.PasswordChangePeriod <> CInt(txtPWChangePeriod.Text) Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWChangePeriod.Text, Talbedex.Session.AppSettings.MobileSecurity.PasswordChangePeriod, txtPWChangePeriod.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.PasswordChangeWarningTime <> CInt(txtPWChangeWarnTime.Text) Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWChangeWarnTime.Text, Talbedex.Session.AppSettings.MobileSecurity.PasswordChangeWarningTime, txtPWChangeWarnTime.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.PasswordLifeCycle <> CInt(txtPWLifeCycle.Text) Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPWLifeCycle.Text, Talbedex.Session.AppSettings.MobileSecurity.PasswordLifeCycle, txtPWLifeCycle.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.IllegalLoginAttemps <> CInt(txtIllegalLoginAttempts.Text) Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblIllegalLoginAttempts.Text, Talbedex.Session.AppSettings.MobileSecurity.IllegalLoginAttemps, txtIllegalLoginAttempts.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.PasswordComplexity <> chkPasswordComplexity.Checked Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPasswordComplexity.Text, Talbedex.Session.AppSettings.MobileSecurity.PasswordComplexity, chkPasswordComplexity.Checked.ToString, False)
            If Talbedex.Session.AppSettings.MobileSecurity.DoNotAllowResultsDeleted <> chkDoNotAllowResultsDeleted.Checked Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblDoNotAllowResultsDeleted.Text, Talbedex.Session.AppSettings.MobileSecurity.DoNotAllowResultsDeleted, chkDoNotAllowResultsDeleted.Checked.ToString, False)
            ' For the combo boxes the log shows item text instead of indices. The old text is
            ' looked up in Items by the stored index, so that index must be a valid item position
            ' here.
            If Talbedex.Session.AppSettings.MobileSecurity.FunctionalityRestrictions <> cboFunctionalityRestrictions.SelectedIndex Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblFunctionalityRestrictions.Text, cboFunctionalityRestrictions.Items(Talbedex.Session.AppSettings.MobileSecurity.FunctionalityRestrictions).ToString, cboFunctionalityRestrictions.SelectedItem.ToString, False)
            If Talbedex.Session.AppSettings.MobileSecurity.UserIdSelection <> cboUserIdSelection.SelectedIndex Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblUserIdSelection.Text, cboUserIdSelection.Items(Talbedex.Session.AppSettings.MobileSecurity.UserIdSelection).ToString, cboUserIdSelection.SelectedItem.ToString, False)
            ' String settings are compared with <>, which under the default Option Compare Binary
            ' treats any difference in characters, including case or spacing, as a change to log.
            If Talbedex.Session.AppSettings.MobileSecurity.RequiredFirmwareVersions <> txtRequiredFirmwareVersions.Text Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblRequiredFirmwareVersions.Text, Talbedex.Session.AppSettings.MobileSecurity.RequiredFirmwareVersions, txtRequiredFirmwareVersions.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.RequireMobileSecurity <> chkRequireMobileSecurity.Checked Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblRequireMobileSecurity.Text, Talbedex.Session.AppSettings.MobileSecurity.RequireMobileSecurity, chkRequireMobileSecurity.Checked.ToString, False)
            If Talbedex.Session.AppSettings.MobileSecurity.DisableCommunicationForNotSupportingMobileSecurity <> chkDisableCommunicationForNotSupportingMobileSecurity.Checked Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblDisableCommunicationForNotSupportingMobileSecurity.Text, Talbedex.Session.AppSettings.MobileSecurity.DisableCommunicationForNotSupportingMobileSecurity, chkDisableCommunicationForNotSupportingMobileSecurity.Checked.ToString, False)
            If Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiDtoVersions <> txtRequiredCwsiDtoVersions.Text Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblRequiredCwsiDtoVersions.Text, Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiDtoVersions, txtRequiredCwsiDtoVersions.Text, False)
            If Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiApiVersions <> txtRequiredCwsiApiVersions.Text Then Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("MobileSecurity", "Mobile Security"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblRequiredCwsiApiVersions.Text, Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiApiVersions, txtRequiredCwsiApiVersions.Text, False)
        End If
        ' Every setting is written whether or not it changed, and whether or not auditing is
        ' enabled.
        Talbedex.Session.AppSettings.MobileSecurity.Password = chkPassword.Checked
        Talbedex.Session.AppSettings.MobileSecurity.PasswordLenght = CInt(txtPWLength.Text)
        Talbedex.Session.AppSettings.MobileSecurity.PasswordChangePeriod = CInt(txtPWChangePeriod.Text)
        Talbedex.Session.AppSettings.MobileSecurity.PasswordChangeWarningTime = CInt(txtPWChangeWarnTime.Text)
        Talbedex.Session.AppSettings.MobileSecurity.PasswordLifeCycle = CInt(txtPWLifeCycle.Text)
        Talbedex.Session.AppSettings.MobileSecurity.IllegalLoginAttemps = CInt(txtIllegalLoginAttempts.Text)
        Talbedex.Session.AppSettings.MobileSecurity.PasswordComplexity = chkPasswordComplexity.Checked
        Talbedex.Session.AppSettings.MobileSecurity.DoNotAllowResultsDeleted = chkDoNotAllowResultsDeleted.Checked
        ' Unchecking chkPassword during an edit forces these two selections to 0 and 1 through
        ' ControlSetting, so those are the values saved.
        Talbedex.Session.AppSettings.MobileSecurity.FunctionalityRestrictions = cboFunctionalityRestrictions.SelectedIndex
        Talbedex.Session.AppSettings.MobileSecurity.UserIdSelection = cboUserIdSelection.SelectedIndex
        Talbedex.Session.AppSettings.MobileSecurity.RequiredFirmwareVersions = txtRequiredFirmwareVersions.Text
        Talbedex.Session.AppSettings.MobileSecurity.RequireMobileSecurity = chkRequireMobileSecurity.Checked
        Talbedex.Session.AppSettings.MobileSecurity.DisableCommunicationForNotSupportingMobileSecurity = chkDisableCommunicationForNotSupportingMobileSecurity.Checked
        Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiDtoVersions = txtRequiredCwsiDtoVersions.Text
        Talbedex.Session.AppSettings.MobileSecurity.RequiredCwsiApiVersions = txtRequiredCwsiApiVersions.Text
    End Sub

    ''' <summary>
    ''' The base edit starts first, then control states are recomputed from the current _readOnly
    ''' and chkPassword, and then focus moves to this view.
    ''' </summary>
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        ControlSetting()
        Me.Select()
    End Sub

    ''' <summary>
    ''' Only forwards to the base and leaves the fields as they are. This is why
    ''' ControlSetting(Boolean) calls BxUpdateFromSource right after it.
    ''' </summary>
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
    End Sub

    ''' <summary>
    ''' Stores once the base EndEdit returns. If a password field holds non-numeric text,
    ''' GetDataFromFields returns early and the settings keep their old values.
    ''' </summary>
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        GetDataFromFields()
    End Sub

    ''' <summary>
    ''' Keeps the dependent controls in step with chkPassword, including when PutDataInFields
    ''' changes its value.
    ''' </summary>
    Private Sub chkPassword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPassword.CheckedChanged
        ControlSetting()
    End Sub

    ''' <summary>
    ''' Switching to read-only cancels the edit and reloads the fields, dropping unsaved input;
    ''' switching to editable begins an edit. Passing the current state skips both branches and only
    ''' refreshes the controls.
    ''' </summary>
    Public Sub ControlSetting(ByVal bReadOnly As Boolean)
        If Not _readOnly And bReadOnly Then
            CancelEdit()
            BxUpdateFromSource()
        ElseIf _readOnly And Not bReadOnly Then
            BeginEdit()
        End If
        _readOnly = bReadOnly
        ' Needed because BeginEdit above runs ControlSetting while _readOnly still holds the old
        ' value.
        ControlSetting()
    End Sub

    ''' <summary>
    ''' Derives each control's Enabled state from _readOnly and chkPassword. The password detail
    ''' fields need both editable mode and a checked box. Only control state is changed here, apart
    ''' from the forced combo selections below, and the stored settings are not touched.
    ''' </summary>
    Public Sub ControlSetting()
        If Not _readOnly Then
            chkPassword.Enabled = True
            txtPWLength.Enabled = chkPassword.Checked
            txtPWChangePeriod.Enabled = chkPassword.Checked
            txtPWChangeWarnTime.Enabled = chkPassword.Checked
            txtPWLifeCycle.Enabled = chkPassword.Checked
            txtIllegalLoginAttempts.Enabled = chkPassword.Checked
            chkPasswordComplexity.Enabled = chkPassword.Checked
        Else
            chkPassword.Enabled = False
            txtPWLength.Enabled = False
            txtPWChangePeriod.Enabled = False
            txtPWChangeWarnTime.Enabled = False
            txtPWLifeCycle.Enabled = False
            txtIllegalLoginAttempts.Enabled = False
            chkPasswordComplexity.Enabled = False
        End If
        ' Results deletion depends only on _readOnly, not on chkPassword.
        chkDoNotAllowResultsDeleted.Enabled = Not _readOnly
        ' With password protection off, the combo boxes are reset to list selection and no
        ' restriction and then locked, even in editable mode. With it on, they follow _readOnly.
        If chkPassword.Checked Then
            cboUserIdSelection.Enabled = Not _readOnly
            cboFunctionalityRestrictions.Enabled = Not _readOnly
        Else
            cboUserIdSelection.SelectedIndex = 1
            cboUserIdSelection.Enabled = False
            cboFunctionalityRestrictions.SelectedIndex = 0
            cboFunctionalityRestrictions.Enabled = False
        End If
        ' The version and communication fields depend only on _readOnly.
        txtRequiredFirmwareVersions.Enabled = Not _readOnly
        chkRequireMobileSecurity.Enabled = Not _readOnly
        chkDisableCommunicationForNotSupportingMobileSecurity.Enabled = Not _readOnly
        txtRequiredCwsiDtoVersions.Enabled = Not _readOnly
        txtRequiredCwsiApiVersions.Enabled = Not _readOnly
    End Sub

    Private Sub txtPWLength_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPWLength.Validating
        ' Skips validation while the form's Cancel button has focus, so the user can cancel past
        ' invalid input. ParentForm.CancelButton must be a JalriZo.Button, or the
        ' CType throws.
        If Not (CType(ParentForm.CancelButton, JalriZo.Button)).Focused Then
            ' Accepts an empty box or a number from 0 to 32767. OrElse stops before CDbl when
            ' IsNumeric fails, so text like "abc" never reaches the conversion. A fraction such as
            ' "6.5" passes here and is rounded by CInt when saved.
            If txtPWLength.Text.Length > 0 And (Not IsNumeric(txtPWLength.Text) OrElse CDbl(txtPWLength.Text) < 0 OrElse CDbl(txtPWLength.Text) > 32767) Then
                ' e.Cancel keeps focus in the box until the text is corrected.
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the length field: empty, or a number from 0 to 32767.
    ''' </summary>
    Private Sub txtPWChangePeriod_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPWChangePeriod.Validating
        If Not (CType(ParentForm.CancelButton, JalriZo.Button)).Focused Then
            If txtPWChangePeriod.Text.Length > 0 And (Not IsNumeric(txtPWChangePeriod.Text) OrElse CDbl(txtPWChangePeriod.Text) < 0 OrElse CDbl(txtPWChangePeriod.Text) > 32767) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same 0 to 32767 rule, applied to the warning time.
    ''' </summary>
    Private Sub txtPWChangeWarnTime_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPWChangeWarnTime.Validating
        If Not (CType(ParentForm.CancelButton, JalriZo.Button)).Focused Then
            If txtPWChangeWarnTime.Text.Length > 0 And (Not IsNumeric(txtPWChangeWarnTime.Text) OrElse CDbl(txtPWChangeWarnTime.Text) < 0 OrElse CDbl(txtPWChangeWarnTime.Text) > 32767) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same 0 to 32767 rule, applied to the life cycle.
    ''' </summary>
    Private Sub txtPWLifeCycle_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPWLifeCycle.Validating
        If Not (CType(ParentForm.CancelButton, JalriZo.Button)).Focused Then
            If txtPWLifeCycle.Text.Length > 0 And (Not IsNumeric(txtPWLifeCycle.Text) OrElse CDbl(txtPWLifeCycle.Text) < 0 OrElse CDbl(txtPWLifeCycle.Text) > 32767) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub txtIllegalLoginAttempts_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtIllegalLoginAttempts.Validating
        If Not (CType(ParentForm.CancelButton, JalriZo.Button)).Focused Then
            ' Accepts 1 to 99. Empty text passes here; GetDataFromFields then keeps the stored
            ' value for this field.
            If txtIllegalLoginAttempts.Text.Length > 0 And (Not IsNumeric(txtIllegalLoginAttempts.Text) OrElse CDbl(txtIllegalLoginAttempts.Text) < 1 OrElse CDbl(txtIllegalLoginAttempts.Text) > 99) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty text is accepted; otherwise every semicolon-separated entry must pass
    ''' IsValidDecimalVersionList.
    ''' </summary>
    Private Sub txtRequiredFirmwareVersions_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtRequiredFirmwareVersions.Validating
        If Not CType(ParentForm.CancelButton, JalriZo.Button).Focused Then
            If txtRequiredFirmwareVersions.Text.Length > 0 And Not IsValidDecimalVersionList(txtRequiredFirmwareVersions.Text) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub txtRequiredCwsiDtoVersions_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtRequiredCwsiDtoVersions.Validating
        If Not CType(ParentForm.CancelButton, JalriZo.Button).Focused Then
            If txtRequiredCwsiDtoVersions.Text.Length > 0 And Not IsValidDecimalVersionList(txtRequiredCwsiDtoVersions.Text) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the integer-list check instead of the decimal one, so "3;4" passes here but "3.1"
    ''' fails.
    ''' </summary>
    Private Sub txtRequiredCwsiApiVersions_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtRequiredCwsiApiVersions.Validating
        If Not CType(ParentForm.CancelButton, JalriZo.Button).Focused Then
            If txtRequiredCwsiApiVersions.Text.Length > 0 And Not IsValidIntegerVersionList(txtRequiredCwsiApiVersions.Text) Then
                InvalidDataMessage()
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by all Validating handlers. It shows a modal error box owned by this view, with
    ''' localized title and message.
    ''' </summary>
    Private Sub InvalidDataMessage()
        Dim title As String = LangMan.GetuniversalText("invalid_data", "Invalid Data")
        Dim message As String = LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
        MessageBox.Show(Me, message, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    ''' <summary>
    ''' Split keeps empty entries, so a trailing or doubled semicolon yields an empty entry that
    ''' fails. For example, "1.0; 12.345" passes, while "1.0;" and "100.1" fail. Trim allows spaces
    ''' around each entry.
    ''' </summary>
    Private Function IsValidDecimalVersionList(inputText As String) As Boolean
        Dim versionList() As String
        versionList = inputText.Split(";"c)
        For Each versionText As String In versionList
            If Not System.Text.RegularExpressions.Regex.IsMatch(versionText.Trim, "^\d{1,2}\.\d{1,3}$") Then
                Return False
            End If
        Next
        Return True
    End Function
    Private Function IsValidIntegerVersionList(inputText As String) As Boolean
        ' Commas are rejected before the regex, so its comma branch can never match. Each entry is
        ' then a whole number that does not start with 0.
        If inputText.Contains(",") Then Return False
        Dim versionList() As String
        ' As in IsValidDecimalVersionList, "5;" fails because of its empty last entry.
        versionList = inputText.Split(";"c)
        For Each versionText As String In versionList
            ' A leading 0 is excluded, so "1; 2" and "10" pass but "0" fails.
            If Not System.Text.RegularExpressions.Regex.IsMatch(versionText.Trim, "^([1-9]\d*,)*[1-9]\d*$") Then
                Return False
            End If
        Next
        Return True
    End Function
End Class
End Namespace
