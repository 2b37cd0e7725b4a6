' Shows an options dialog that hosts one settings view per page, either with a navigation list of
' every page or, for one requested page, with that list collapsed. The constructor decides once
' whether the dialog may edit, from session permission checks and the option flags on the TOptions
' object, and opens one shared edit on the session's AppSettings only when it may. Selecting a
' list item maps its position back to a Settings value, creates that page's view on first use,
' starts its edit where allowed and brings it forward. OK, Cancel, the Close menu and the window's
' own closing all end in CloseWindows, which ends or cancels each opened view's edit, disposes it,
' then ends or cancels the AppSettings edit.
Imports VeltaRia.TOptions
Imports ValleRo.BxErrorMessageException
Imports TalbedexLang.LangMan
Imports ValleRo.Helpers
Imports System.Windows.Forms

Public Class frmOptions
    Inherits JalriZo.Form
    ''' <summary>
    ''' One view per page, each Nothing until its page is first selected, then reused on later
    ''' selections and disposed by CloseWindows.
    ''' </summary>
    Private optGeneralSettingsView As DataForm.OptGeneralSettings
    Private optUserSecurityView As DataForm.OptUserSecurityView 'Security
    Private optMobileSecurityView As DataForm.OptMobileSecurityView 'MobileSecurity
    Private OptIDGenView As DataForm.OptIDGenerationView
    Private OptCertNumberView As DataForm.OptCertGenerationView
    Private optPosDueForCalView As DataForm.QueryDueForCalView
    Private optCalibratorDueForCalView As DataForm.QueryCalibratorDueForCalView
    Private optChangeManagementView As DataForm.OptChangeManagementView
    Private optCalibrationView As DataForm.OptCalibration
    Private optLDAPSettingsView As DataForm.OptLDAPSettings 'LDAP
    ''' <summary>
    ''' Set by CloseWindows just before Me.Close, so OnClosing can tell a close it started from one
    ''' begun elsewhere.
    ''' </summary>
    Private bClosed As Boolean
    ''' <summary>
    ''' Decided in the constructor; when True no AppSettings edit was begun, so CloseWindows must
    ''' neither end nor cancel one, and no view starts an edit.
    ''' </summary>
    Private bReadOnly As Boolean
    ''' <summary>
    ''' EDIT is 1 and CANCEL follows as 2; CloseWindows and CloseView take it as an Integer and
    ''' compare against these members.
    ''' </summary>
    Private Enum Mode : EDIT = 1 : CANCEL : End Enum
    Private sCaption, sDialog As String
    ''' <summary>
    ''' Kept for the option flags that hide list items and gate the Mobile Security, LDAP and Change
    ''' Management pages.
    ''' </summary>
    Private m_Options As VeltaRia.TOptions

    ''' <summary>
    ''' Runs the parameterless constructor first so the ten list items exist and carry their text,
    ''' then sets edit rights and trims the list. nSetting indexes the list directly, so a
    ''' single-page value must be a valid item position.
    ''' </summary>
    Public Sub New(ByVal nSetting As Settings, ByRef options As VeltaRia.TOptions)
        MyClass.New()

        Me.m_Options = options
        ' A single page's own item, taken before items 7 to 9 may be removed below.
        Dim pageItem As ListViewItem = If(nSetting = Settings.ALL, Nothing, Me.BxListViewOptions.Items(nSetting))

        'Begin edit
        Try
            ' With every page shown, the dialog is editable if any of the nine action codes
            ' checked by the individual pages is allowed; which pages may then really edit is
            ' checked again per view when it opens.
            If nSetting = Settings.ALL Then
                If Talbedex.Session.ActionAllowed(-1020) _
                Or Talbedex.Session.ActionAllowed(-1030) _
                Or Talbedex.Session.ActionAllowed(-1000) _
                Or Talbedex.Session.ActionAllowed(-1040) _
                Or Talbedex.Session.ActionAllowed(-1010) _
                Or Talbedex.Session.ActionAllowed(-1050) _
                Or Talbedex.Session.ActionAllowed(-1055) _
                Or Talbedex.Session.ActionAllowed(-1060) _
                Or Talbedex.Session.ActionAllowed(-1070) Then

                    ' One AppSettings edit covers all pages; it is ended or cancelled only in
                    ' CloseWindows.
                    Talbedex.Session.AppSettings.BeginEdit()
                    Me.bReadOnly = False
                Else
                    Me.bReadOnly = True
                End If
            Else
                ' Each single page checks just its own action code; the three optional pages are
                ' read-only outright when their option flag is off, whatever the permission.
                Select Case nSetting
                    Case Settings.GENERALSETTINGS
                        Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1060))
                    Case Settings.SECURITY
                        Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1050))
                    Case Settings.MOBILESECURITY
                        If Not m_Options.OptionMobileSecurityPlus Then
                            Me.bReadOnly = True
                        Else
                            Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1055))
                        End If
                    Case Settings.CHANGEMANAGEMENT
                        If Not m_Options.OptionChangeManagement Then
                            Me.bReadOnly = True
                        Else
                            Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1040))
                        End If
                    Case Settings.FUNCTIONDUE, Settings.CALIBRATORDUE
                        Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1030))
                    Case Settings.IDGENERATION
                        Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1010))
                    Case Settings.CERTNUMBER
                        Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1000))
                    Case Settings.CALIBRATION
                        Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1020))
                    Case Settings.LDAP
                        If Not m_Options.OptionLDAPAuthentication Then
                            Me.bReadOnly = True
                        Else
                            Me.bReadOnly = Not (Talbedex.Session.ActionAllowed(-1070))
                        End If
                End Select

                ' Pairs with CloseWindows, which ends or cancels the AppSettings edit only when
                ' bReadOnly is False.
                If Not Me.bReadOnly Then
                    Talbedex.Session.AppSettings.BeginEdit()
                End If
            End If

            ' Removal runs from the highest index down so that each removal leaves the lower
            ' positions still to be removed in place. For example, with LDAP and Mobile Security
            ' both off, item 8 goes before item 7, and Change Management, if kept, ends up at
            ' position 7.
            If Not m_Options.OptionChangeManagement Then
                Me.BxListViewOptions.Items(9).Remove()
            End If

            If Not m_Options.OptionLDAPAuthentication Then
                Me.BxListViewOptions.Items(8).Remove()
            End If

            If Not m_Options.OptionMobileSecurityPlus Then
                Me.BxListViewOptions.Items(7).Remove()
            End If

        Catch cmme As ValleRo.BxErrorMessageException
            ' A failure here leaves the dialog read-only, so CloseWindows will not try to end or
            ' cancel an AppSettings edit, and the message is shown as information.
            Me.bReadOnly = True
            sCaption = LangMan.GetuniversalText("Options", "Options")
            System.Windows.Forms.MessageBox.Show(cmme.ToString, _
                                                sCaption, _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Information)
        End Try


        ' With all pages, the first item is selected, which through SelectedIndexChanged opens the
        ' general settings view.
        If (nSetting = Settings.ALL) Then
            Me.BxListViewOptions.Items(0).Selected = True
        Else
            ' The list's width moves to the panel: with a form 700 wide and a list 150 wide, the
            ' form becomes 550, the panel grows by 150 and starts at the left edge, and the list
            ' is disabled at width 0.
            Me.Width = Me.Width - Me.BxListViewOptions.Width
            Me.panContainer.Width += Me.BxListViewOptions.Width
            Me.BxListViewOptions.Enabled = False
            Me.BxListViewOptions.Width = 0
            Me.panContainer.Left = 0

            ' Selecting the item raises SelectedIndexChanged, which opens the requested page's
            ' view even though the list is hidden.
            pageItem.Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Sets the localized text of the list items by fixed position 0 to 9. The other constructor
    ''' and the index remapping in SelectedIndexChanged both rely on this order, with Mobile
    ''' Security at 7, LDAP at 8 and Change Management at 9.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        'Options
        BxListViewOptions.Items(0).Text = LangMan.GetFormText("frmOptions", "Toolbar_GeneralSettings", "General Settings", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(1).Text = LangMan.GetFormText("frmOptions", "Toolbar_Function_Due_List", "Function Due List", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(2).Text = LangMan.GetFormText("frmOptions", "Toolbar_Calibrator_Due_List", "Calibrator Due List", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(3).Text = LangMan.GetFormText("frmOptions", "Toolbar_ID_Generation", "ID Generation", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(4).Text = LangMan.GetFormText("frmOptions", "Toolbar_Certificate", "Certificate", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(5).Text = LangMan.GetFormText("frmOptions", "Toolbar_Calibration", "Calibration", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(6).Text = LangMan.GetFormText("frmOptions", "Toolbar_Security", "Security", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(7).Text = LangMan.GetFormText("frmOptions", "Toolbar_Mobile_Security", "Mobile Security", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(8).Text = LangMan.GetFormText("frmOptions", "Toolbar_LDAP", "LDAP", CType(1, LangMan.ReturnTextTypes))
        BxListViewOptions.Items(9).Text = LangMan.GetFormText("frmOptions", "Toolbar_Change_Management", "Change Management", CType(1, LangMan.ReturnTextTypes))

        mnuFile.Text = LangMan.GetMenuText("mnuFile", "&File", CType(1, LangMan.ReturnTextTypes))
        mnuClose.Text = LangMan.GetMenuText("mnuClose", "&Close", CType(1, LangMan.ReturnTextTypes))
        mnuHelp.Text = LangMan.GetMenuText("mnuHelp", "&Help", CType(1, LangMan.ReturnTextTypes))

        ' No CloseWindows has run yet, so closing the window will go through the save prompt in
        ' mnuClose_Click.
        Me.bClosed = False

    End Sub

    ''' <summary>
    ''' Places a view in the panel, filling it, shows it and calls BxUpdateFromSource. Each caller
    ''' runs it only when the view is first created, so returning to a page brings the existing view
    ''' forward without loading it again.
    ''' </summary>
    Private Sub ShowView(ByVal ctrlBase As RenmeNia.DtViewBase)

        ctrlBase.Parent = Me.panContainer
        ctrlBase.Dock = DockStyle.Fill
        ctrlBase.Show()
        ctrlBase.BxUpdateFromSource()

    End Sub

    Private Sub BxListViewOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BxListViewOptions.SelectedIndexChanged

        ' A selection change that clears the selection also raises this event; with nothing
        ' selected, nothing happens.
        If BxListViewOptions.SelectedItems.Count > 0 Then

            Dim Index As Integer

            Index = BxListViewOptions.SelectedItems(0).Index


            ' Turns the item's current position back into its position before the constructor's
            ' removals, so it can be compared with Settings values. With Mobile Security and LDAP
            ' both off, Change Management sits at 7 and becomes 9. With only Mobile Security off,
            ' LDAP at 7 becomes 8 and Change Management at 8 becomes 9. With only LDAP off, Change
            ' Management at 8 becomes 9. Change Management being removed needs no shift, as it is
            ' last.
            If m_Options.OptionMobileSecurityPlus = False AndAlso m_Options.OptionLDAPAuthentication = False Then
                If Index = 7 Then
                    Index = Index + 2
                End If
            ElseIf m_Options.OptionMobileSecurityPlus = False AndAlso m_Options.OptionLDAPAuthentication = True Then
                If Index = 7 Then
                    Index = Index + 1
                ElseIf Index = 8 Then
                    Index = Index + 1
                End If
            ElseIf m_Options.OptionMobileSecurityPlus = True AndAlso m_Options.OptionLDAPAuthentication = False Then
                If Index = 8 Then
                    Index = Index + 1
                End If
            End If


            Select Case Index

                Case Settings.GENERALSETTINGS
                    If optGeneralSettingsView Is Nothing Then
                        optGeneralSettingsView = New DataForm.OptGeneralSettings()
                        Me.ShowView(optGeneralSettingsView)
                        ' In the all-pages dialog bReadOnly is False when any action code was
                        ' allowed, so each view also checks its own code before starting an edit.
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1060) Then
                            optGeneralSettingsView.BeginEdit()
                        End If
                    End If
                    optGeneralSettingsView.BringToFront()

                Case Settings.SECURITY
                    If optUserSecurityView Is Nothing Then
                        optUserSecurityView = New DataForm.OptUserSecurityView()
                        Me.ShowView(optUserSecurityView)
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1050) Then
                            optUserSecurityView.BeginEdit()
                        End If
                    End If

                    ' Read on every selection, not only at creation, so an unsaved change to the
                    ' LDAP checkbox shows on the security page when the user switches to it.
                    If Not optLDAPSettingsView Is Nothing Then
                        optUserSecurityView.UseLDAPAuthentication = optLDAPSettingsView.chkLDAP.Checked
                    Else
                        optUserSecurityView.UseLDAPAuthentication = Talbedex.Session.AppSettings.LDAP.UseLDAPAuthentication
                    End If

                    optUserSecurityView.ControlSetting()

                    optUserSecurityView.BringToFront()

                Case Settings.MOBILESECURITY
                    If m_Options.OptionMobileSecurityPlus Then
                        ' The checkbox on the general settings view, or the stored setting where
                        ' that view was never opened (a single-page dialog).
                        Dim mobileSecurityPlus As Boolean = If(optGeneralSettingsView Is Nothing, Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus, optGeneralSettingsView.chkMobileSecurityPlus.Checked)
                        If optMobileSecurityView Is Nothing Then
                            ' The page is read-only unless Mobile Security Plus is checked.
                            optMobileSecurityView = New DataForm.OptMobileSecurityView(bReadOnly Or Not mobileSecurityPlus)
                            ShowView(optMobileSecurityView)
                            If Not bReadOnly AndAlso _
                            mobileSecurityPlus AndAlso _
                            Talbedex.Session.ActionAllowed(-1055) Then
                                optMobileSecurityView.BeginEdit()
                            End If
                        End If

                        ' Called on every selection, so checking or unchecking Mobile Security
                        ' Plus on the general page changes this page the next time it is shown,
                        ' even though the view's read-only state was fixed when it was created.
                        optMobileSecurityView.ControlSetting(Not mobileSecurityPlus)

                        optMobileSecurityView.BringToFront()
                    End If

                Case Settings.CHANGEMANAGEMENT
                    If m_Options.OptionChangeManagement Then
                        If optChangeManagementView Is Nothing Then
                            ' Created read-only when the form is read-only; the mobile security
                            ' state is passed separately below on every selection.
                            optChangeManagementView = New DataForm.OptChangeManagementView(bReadOnly)
                            ShowView(optChangeManagementView)
                            If Not bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1040) Then
                                optChangeManagementView.BeginEdit()
                            End If
                        End If

                        ' Mobile security counts as in effect only when the option is on and it is
                        ' checked on the general page (stored, where that page was never opened).
                        optChangeManagementView.MobileSecurity(m_Options.OptionMobileSecurityPlus AndAlso If(optGeneralSettingsView Is Nothing, Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus, optGeneralSettingsView.chkMobileSecurityPlus.Checked))

                        optChangeManagementView.BringToFront()
                    End If

                Case Settings.FUNCTIONDUE
                    If optPosDueForCalView Is Nothing Then
                        optPosDueForCalView = New DataForm.QueryDueForCalView()
                        Me.ShowView(optPosDueForCalView)
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1030) Then
                            optPosDueForCalView.BeginEdit()
                        End If
                    End If
                    optPosDueForCalView.BringToFront()

                Case Settings.CALIBRATORDUE
                    If optCalibratorDueForCalView Is Nothing Then
                        optCalibratorDueForCalView = New DataForm.QueryCalibratorDueForCalView()
                        Me.ShowView(optCalibratorDueForCalView)
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1030) Then
                            optCalibratorDueForCalView.BeginEdit()
                        End If
                    End If
                    optCalibratorDueForCalView.BringToFront()

                Case Settings.IDGENERATION
                    If OptIDGenView Is Nothing Then
                        OptIDGenView = New DataForm.OptIDGenerationView()
                        Me.ShowView(OptIDGenView)
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1010) Then
                            OptIDGenView.BeginEdit()
                        End If
                    End If
                    OptIDGenView.BringToFront()

                Case Settings.CERTNUMBER
                    If OptCertNumberView Is Nothing Then
                        OptCertNumberView = New DataForm.OptCertGenerationView()
                        Me.ShowView(OptCertNumberView)
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1000) Then
                            OptCertNumberView.BeginEdit()
                        End If
                    End If
                    OptCertNumberView.BringToFront()

                Case Settings.CALIBRATION
                    If optCalibrationView Is Nothing Then
                        optCalibrationView = New DataForm.OptCalibration()
                        Me.ShowView(optCalibrationView)
                        If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1020) Then
                            optCalibrationView.BeginEdit()
                        End If
                    End If
                    optCalibrationView.BringToFront()

                Case Settings.LDAP
                    If m_Options.OptionLDAPAuthentication Then
                        If optLDAPSettingsView Is Nothing Then
                            optLDAPSettingsView = New DataForm.OptLDAPSettings()
                            Me.ShowView(optLDAPSettingsView)
                            If Not Me.bReadOnly AndAlso Talbedex.Session.ActionAllowed(-1070) Then
                                optLDAPSettingsView.BeginEdit()
                            End If
                        End If
                        ' Called on every selection, after the view exists, so its controls are
                        ' refreshed each time the LDAP page is shown.
                        optLDAPSettingsView.SetLDAPControls()
                        optLDAPSettingsView.BringToFront()
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' When the dialog can edit, asks whether to save and routes to OK or Cancel; a read-only
    ''' dialog is always cancelled, as there is nothing to save.
    ''' </summary>
    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click

        If Not bReadOnly Then
            sCaption = LangMan.GetuniversalText("Options", "Options")
            sDialog = LangMan.GetDialogText("options_save", "Save changes?")
            If MessageBox.Show(sDialog, _
                               sCaption, _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = DialogResult.Yes Then
                butOk_Click(sender, e)
            Else
                butCancel_Click(sender, e)
            End If
        Else
            butCancel_Click(sender, e)
        End If

    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOk.Click

        ' The login test runs before anything is saved or closed.
        Talbedex.Session.TestLogin()
        'For LDAP option dialog. If (LDAP checkbox is checked And user is not authenticated), 
        'then cannot save LDAP values and clouse Options Dialog. Must move first to LDAP tab of Options Dialog and 
        'authenticate a ELVILIX user. Then the values can be saved and Options dialog closed.
        If (optLDAPSettingsView IsNot Nothing AndAlso (optLDAPSettingsView.chkLDAP.Checked And Not Talbedex.Session.AppSettings.LDAP.LDAPUserIsAuthenticated)) Then
            MessageBox.Show(TalbedexLang.LangMan.GetuniversalText("AuthenticateLDAPUser", "In order to save the changes to the LDAP option settings you must first authenticate a ELVILIX user with 'Option maintain - LDAP' rights."), _
                         "ELVILIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' DialogResult.None keeps the dialog open so the user can authenticate on the LDAP
            ' page first.
            butOk.DialogResult = DialogResult.None
        Else
            ' These branches run only when the general settings view was opened, since its
            ' checkbox is read. With Mobile Security Plus checked, a read-only Change Management
            ' view is made if none exists and an edit begun on it, so CloseView will find an
            ' active edit and end it with the cleared checkbox.
            If m_Options.OptionMobileSecurityPlus AndAlso Not optGeneralSettingsView Is Nothing AndAlso optGeneralSettingsView.chkMobileSecurityPlus.Checked Then


                'Set BxEditActiveFlag to true, if the flag is false
                If optChangeManagementView Is Nothing Then
                    optChangeManagementView = New DataForm.OptChangeManagementView(True)
                    optChangeManagementView.BeginEdit()
                End If
                'use electronic signature as calibrater is disabled, when mobile security is enabled
                optChangeManagementView.chkUseElecsigAsCalby.Checked = False

            ElseIf m_Options.OptionMobileSecurityPlus AndAlso Not optGeneralSettingsView Is Nothing AndAlso Not optGeneralSettingsView.chkMobileSecurityPlus.Checked Then
                ' With Mobile Security Plus unchecked, pending edits on the mobile security view
                ' are cancelled here, before CloseWindows ends the edits of the other views.
                If Not optMobileSecurityView Is Nothing Then
                    optMobileSecurityView.CancelEdit()
                End If
            End If

            CloseWindows(Mode.EDIT)

            ' Set after CloseWindows has already closed the form through Me.Close.
            butOk.DialogResult = DialogResult.OK

        End If

    End Sub

    ''' <summary>
    ''' The flag lets OnClosing skip its LDAP check, so Cancel can close the dialog even with the
    ''' LDAP checkbox set and no authenticated user.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click

        Talbedex.Session.TestLogin()
        butCancelIsClicked = True
        CloseWindows(Mode.CANCEL)

    End Sub

    ''' <summary>
    ''' Every view that was opened is finished in Mode nMode and disposed before the shared
    ''' AppSettings edit is ended or cancelled; views never opened are skipped. A Mode value other
    ''' than EDIT or CANCEL still disposes the views and closes the form without ending any edit.
    ''' </summary>
    Private Sub CloseWindows(ByVal nMode As Integer)

        Me.Cursor = Cursors.WaitCursor

        If Not optGeneralSettingsView Is Nothing Then
            CloseView(optGeneralSettingsView, nMode)
        End If

        If Not optPosDueForCalView Is Nothing Then
            CloseView(optPosDueForCalView, nMode)
        End If

        If Not optCalibratorDueForCalView Is Nothing Then
            CloseView(optCalibratorDueForCalView, nMode)
        End If

        If Not OptIDGenView Is Nothing Then
            CloseView(OptIDGenView, nMode)
        End If

        If Not OptCertNumberView Is Nothing Then
            CloseView(OptCertNumberView, nMode)
        End If

        If Not optCalibrationView Is Nothing Then
            CloseView(optCalibrationView, nMode)
        End If

        If Not optUserSecurityView Is Nothing Then
            CloseView(optUserSecurityView, nMode)
        End If

        If Not optMobileSecurityView Is Nothing Then
            CloseView(optMobileSecurityView, nMode)
        End If

        If Not optChangeManagementView Is Nothing Then
            CloseView(optChangeManagementView, nMode)
        End If

        If Not optLDAPSettingsView Is Nothing Then
            CloseView(optLDAPSettingsView, nMode)
        End If

        If Not Me.bReadOnly Then
            If nMode = Mode.EDIT Then
                Talbedex.Session.AppSettings.EndEdit()
            ElseIf nMode = Mode.CANCEL Then
                Talbedex.Session.AppSettings.CancelEdit()
            End If
        End If

        ' Set before Me.Close so that OnClosing, raised by that call, does not call mnuClose_Click
        ' again and prompt a second time.
        bClosed = True
        Me.Close()
        ' The wait cursor is restored only after Close returns.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Ends or cancels the view's edit only when one is active, so views shown without an edit, for
    ''' lack of rights, are just disposed.
    ''' </summary>
    Private Sub CloseView(ByVal view As RenmeNia.DtViewBase, ByVal nMode As Integer)
        If view.BxEditActiveFlag Then
            If nMode = Mode.EDIT Then
                view.EndEdit()
            ElseIf nMode = Mode.CANCEL Then
                view.CancelEdit()
            End If
        End If
        view.Dispose()
    End Sub

    'When clicking on the Option navigation control(Ribbon or Toolbar) the Option dialog cannot be closed is the chkLDAP checkbox is marked. The dialog will
    'only accept close if the user is authenticated. The reason for this is that the LDAP values are not correct stored in the database unless the corresponding 
    'user is authenticated.  
    Private butCancelIsClicked As Boolean = False
    ''' <summary>
    ''' Closing from the window frame lands here with bClosed False: the close is refused while the
    ''' LDAP checkbox is set without an authenticated user, unless Cancel was clicked. Otherwise
    ''' mnuClose_Click runs the save prompt and CloseWindows, whose own Me.Close re-enters here with
    ''' bClosed True and goes straight to the base method.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Not butCancelIsClicked And Not optLDAPSettingsView Is Nothing AndAlso (optLDAPSettingsView.chkLDAP.Checked And Not Talbedex.Session.AppSettings.LDAP.LDAPUserIsAuthenticated) Then
            e.Cancel = True
        Else
            If Not bClosed Then
                mnuClose_Click(Me, e)
            End If
            MyBase.OnClosing(e)
        End If
    End Sub

    ' One control per window, kept for its life, acts only as the parent for the help window.
    Private helpOwner As New Control

    ''' <summary>
    ''' Opens the options topic in the help file whose path is built from the application's startup
    ''' folder, with helpOwner as the parent.
    ''' </summary>
    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click

        System.Windows.Forms.Help.ShowHelp(helpOwner, ValleRo.Helpers.GenerateHelpFilePath(System.Windows.Forms.Application.StartupPath), "WordDocuments\theoptionswindow.htm")

    End Sub


End Class
