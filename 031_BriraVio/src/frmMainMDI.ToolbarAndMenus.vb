' Handles the main MDI form's toolbar clicks and its menu commands. Each Popup handler recomputes
' Enabled or Visible when its menu opens, from Session.ActionAllowed results and module options in
' _samOptions. Most Click handlers check the permission again before opening a modal dialog, and
' call ShowNoPrivileges when it is missing. Window toggling is passed on to AppHandler. The Tools
' external-links submenu is rebuilt from Session.AppSettings on every opening, and its click
' handlers read the file path back out of the menu captions they built.
Imports System.Configuration
Imports System.IO
Imports System.Data.OleDb
Imports ValleRo
Imports BrideLia.Session
Imports BrideLia.DataAware
Imports BrideLia.DataAware.Tree
Imports ValtaRa.RenleRo
Imports ValtaRa.BxAppObj
Imports LanviDor
Imports QualeRia
Imports QualeRia.Talbedex
Imports TalbedexLang
Imports TalbedexLang.LangMan
Imports VeltaRia


Partial Public Class frmMainMDI
    Inherits QualeRia.frmMainMDIBase

    ''' <summary>
    ''' Matches the clicked button by reference against the button fields. The calibrator and print
    ''' buttons drop down a context menu instead of toggling a window. Any other button throws
    ''' NotImplementedException, so a new toolbar button needs its own branch here. The wait cursor
    ''' is reset in Finally on every path.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Cursor = Cursors.WaitCursor
        Try
            If e.Button Is tbutDeviceQuery Then
                AppHandler.ToggleDevQueryWindow(e.Button)
            ElseIf e.Button Is tbutPosSets Then
                AppHandler.TogglePosSetsWindow(e.Button)
            ElseIf e.Button Is tbutDevSets Then
                AppHandler.ToggleDevSetsWindow(e.Button)
            ElseIf e.Button Is tbutCalibrator Then
                CalibratorMenu.Show(Me, GetPopUpMenuLocation(e.Button))
            ElseIf e.Button Is tbutProperties Then
                AppHandler.ToggleDataContainerWindow(e.Button, False)
            ElseIf e.Button Is tbutPrint Then
                PrintMenu.Show(Me, GetPopUpMenuLocation(e.Button))
            ElseIf e.Button Is tbutWizard Then
                AppHandler.ActivateWizard()
            Else
                Throw New NotImplementedException
            End If

        Catch ex As Exception
            ' Un-pushes a toggle-style button before rethrowing, so it does not stay pressed when
            ' its window failed to open or close.
            e.Button.Pushed = False
            Throw ex
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Places the popup 4 pixels below the button's bottom edge, left-aligned with the button. For
    ''' example, a button with X=120, Top=2 and Height=22 gives the point (120, 28).
    ''' </summary>
    Private Function GetPopUpMenuLocation(ByVal tb As ToolBarButton) As Point
        Return New Point(tb.Rectangle.X, tb.Rectangle.Top + tb.Rectangle.Height + 4)
    End Function

    ''' <summary>
    ''' Does nothing in the light version. When the database settings dialog returns OK, the
    ''' application exits and a new instance of the same executable is started. The dialog is
    ''' disposed on both the OK and the cancel path.
    ''' </summary>
    Private Sub mnuFileDb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileDb.Click
        Dim ExitFailed As Boolean = False

        'Check if in light version
        If _samOptions.OptionLightVersion Then Return

        Dim dlg As New BrideLia.frmDbSettings(Session.UIText, Session.GetSAMModuleOptions)

        If dlg.ShowDialog(Me) = DialogResult.OK Then
            Try
                Application.Exit()
            Catch ex As Exception
                ExitFailed = True
            End Try

            ' The executable path is wrapped in quotes so that a path containing spaces is passed
            ' to Shell as one command.
            Shell("""" & Application.ExecutablePath & """", AppWinStyle.NormalFocus)

            ' The kill comes after Shell, so the new instance has already been launched before
            ' this process is ended when Application.Exit threw.
            If ExitFailed Then Process.GetCurrentProcess.Kill()
        End If

        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' After the user confirms, this form is closed first and then a new instance of the executable
    ''' is started. Cancel leaves everything as it is.
    ''' </summary>
    Private Sub mnuFileLogoff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileLogoff.Click
        Dim caption As String = GetuniversalText("log_off", "Log off")
        Dim msg As String = GetDialogText("log_off_message", "Are you sure you want to log off?")
        If MessageBox.Show(msg, caption, MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Me.Close()
            Shell("""" & Application.ExecutablePath & """", AppWinStyle.NormalFocus)

        End If
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs every time the Database menu opens, so any change in the session's permissions shows up
    ''' the next time the menu is opened.
    ''' </summary>
    Private Sub mnuDatabase_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDatabase.Popup
        mnuDBDeviceManufacturers.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.DEVICE_MODEL_EDIT)
        mnuDBCalibrators.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.CALIBRATORS_MODULES_VIEW)
        ' Lists is enabled if any one of six edit permissions is granted. mnuDBLists_Click checks
        ' the same six codes, so the two lists must be kept in sync.
        mnuDBLists.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.CALIBRATOR_HIEARCHY_EDIT) _
                           Or Session.ActionAllowed(BrideLia.ActionCodes.PROCESS_CONNECTION_EDIT) _
                           Or Session.ActionAllowed(BrideLia.ActionCodes.PROCESS_MEDIUM_EDIT) _
                           Or Session.ActionAllowed(BrideLia.ActionCodes.LOGDESCTEMPLATE_EDIT) _
                           Or Session.ActionAllowed(BrideLia.ActionCodes.SIGNATURE_STATUS_EDIT) _
                           Or Session.ActionAllowed(BrideLia.ActionCodes.MEASUNIT_EDIT)
        ' The wizard is disabled while UserInterfaceEditLock is set, whatever the user's
        ' permissions are.
        mnuDBWizard.Enabled = Not UserInterfaceEditLock
        mnuFuncTemplate.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.FUNCTION_TEMPLATE_MAINTAIN)
    End Sub

    Private Sub mnuView_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.Popup
        mnuViewDeviceSets.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.SET_MAINTAIN)
        mnuViewPositionSets.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.SET_MAINTAIN)
        mnuViewProperties.Enabled = Not UserInterfaceEditLock
        ' History trend needs all three: the _HistoryTrendEnabled flag set through
        ' HistoryTrendEnabled, the module option, and the view permission.
        mnuViewHistoryTrend.Enabled = _HistoryTrendEnabled AndAlso Session.GetSAMModuleOptions.OptionHistoryTrend AndAlso Session.ActionAllowed(BrideLia.ActionCodes.HISTORY_TREND_VIEW)
    End Sub

    Private Sub mnuDBDeviceManufacturers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDBDeviceManufacturers.Click
        ' The permission is checked again when the item is clicked, apart from the Enabled state
        ' that the Popup handler set.
        If Talbedex.ActionAllowed(BrideLia.ActionCodes.DEVICE_MODEL_EDIT) Then
            Dim frmManModel As frmManufModels
            Try
                Cursor.Current = Cursors.WaitCursor
                frmManModel = New frmManufModels(ManufModelTreeView.States.DEV, ilsObjects)
                frmManModel.ShowDialog(Me)
                frmManModel.Dispose()
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Else
            ShowNoPrivileges()
        End If
    End Sub

    Private Sub mnuDBCalibrators_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDBCalibrators.Click
        If Talbedex.ActionAllowed(BrideLia.ActionCodes.CALIBRATORS_MODULES_VIEW) Then
            Dim frmCal As frmCalibrators
            Try
                Cursor.Current = Cursors.WaitCursor
                frmCal = New frmCalibrators(ilsObjects, Session.GetSAMModuleOptions)
                frmCal.ShowDialog(Me)
                frmCal.Dispose()
            Finally
                Cursor.Current = Cursors.Default
            End Try
        Else
            ShowNoPrivileges()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same six permission codes as mnuDatabase_Popup. Any one of them is enough to open
    ''' the pick-list dialog.
    ''' </summary>
    Private Sub mnuDBLists_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDBLists.Click
        If Session.ActionAllowed(BrideLia.ActionCodes.CALIBRATOR_HIEARCHY_EDIT) _
        Or Session.ActionAllowed(BrideLia.ActionCodes.PROCESS_CONNECTION_EDIT) _
        Or Session.ActionAllowed(BrideLia.ActionCodes.PROCESS_MEDIUM_EDIT) _
        Or Session.ActionAllowed(BrideLia.ActionCodes.LOGDESCTEMPLATE_EDIT) _
        Or Session.ActionAllowed(BrideLia.ActionCodes.SIGNATURE_STATUS_EDIT) _
        Or Session.ActionAllowed(BrideLia.ActionCodes.MEASUNIT_EDIT) Then
            Dim frmMenu As New frmPickLists(ilsObjects)
            frmMenu.ShowDialog(Me)
            frmMenu.Dispose()
        Else
            ShowNoPrivileges()
        End If
    End Sub

    Private Sub mnuTools_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTools.Popup
        ' Options is enabled if any one of nine option-edit permissions is granted.
        ' mnuToolsOptions_Click checks the same nine codes.
        mnuToolsAuditTrail.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_VIEW) Or Session.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_EDIT)
        mnuToolsOptions.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CALIBRATION) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CALIBRATION_DUE_LIST) _
                               Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CERTIFICATE_NUMBER) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CHANGE_MANAGEMENT) _
                               Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_ID_GENERATION) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_SECURITY) _
                               Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_MOBILE_SECURITY) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_GENERAL_SETTINGS) _
                               Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_LDAP_SETTINGS)
        mnuToolsUI.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.TEXT_EDITING)
    End Sub

    ''' <summary>
    ''' Change Password is shown only when LDAP authentication is off and the password security
    ''' setting is on. Change Mobile Password is shown only when all four conditions hold: the
    ''' module option, the general setting, the mobile password setting, and the user being a mobile
    ''' user.
    ''' </summary>
    Private Sub mnuToolsSecurity_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsSecurity.Popup
        Dim samOptions As TOptions

        mnuSecurityUsers.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.USER_AND_USER_GROUP_MAINTAIN)
        mnuSecurityChangePassword.Visible = Not Session.AppSettings.LDAP.UseLDAPAuthentication AndAlso Session.AppSettings.UserSecurity.Password

        samOptions = Session.GetSAMModuleOptions
        mnuSecurityChangeMobilePassword.Visible = (samOptions.OptionMobileSecurityPlus AndAlso Session.AppSettings.GeneralSettings.MobileSecurityPlus AndAlso _
                                                   Session.AppSettings.MobileSecurity.Password AndAlso Session.User.MobileUser)

        'Check if user is super admin
        If Session.User.Code = 0 Then
            ' Visibility has already been set above. For user code 0 the item can stay visible but
            ' is disabled.
            mnuSecurityChangePassword.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' If OptionConfigurableUI is off, the three items keep whatever Enabled state they already
    ''' had. Otherwise Save needs pending changes, Cancel needs edit mode, and Edit needs edit mode
    ''' to be off.
    ''' </summary>
    Private Sub mnuToolsUI_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsUI.Popup
        If _samOptions.OptionConfigurableUI Then
            mnuUISave.Enabled = LangMan.IsChanged
            mnuUICancel.Enabled = LangMan.IsEditMode
            mnuUIEdit.Enabled = Not LangMan.IsEditMode
        End If
    End Sub
    ''' <summary>
    ''' Before LangMan.BeginEdit, a local text file is prepared. With the server source it is copied
    ''' from the server only when UITextFileHashCheck returns False; with any other source it is
    ''' always copied from the local client file.
    ''' </summary>
    Private Sub mnuUIEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUIEdit.Click
        If _samOptions.OptionConfigurableUI AndAlso Talbedex.ActionAllowed(BrideLia.ActionCodes.TEXT_EDITING) Then
            Dim iDiCfg As System.Collections.IDictionary = ConfigurationManager.GetSection("UserInterfaceTexts")

            ' Only the exact value "false" after trimming selects the server copy; any other value
            ' uses the local ELVILIX file.
            If Trim(iDiCfg.Item("UseLocal").ToString()) = "false" Then
                iDiCfg = ConfigurationManager.GetSection("AppServer")
                If Not LicenseSessionHandler.UITextFileHashCheck Then
                    LicenseSessionHandler.CopyUITextsFromServerToLocalFile(LanguageSettings.getLanguage)

                End If
            Else
                LicenseSessionHandler.CopyUITextsFromELVILIXFileToLocalFile()
            End If
            ' TestLogin runs after the local copy is prepared and before edit mode starts.
            Session.TestLogin()
            LangMan.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Ends edit mode before copying the local text file back. The copy goes to the server or to
    ''' the local client file, chosen by the same UseLocal rule that mnuUIEdit_Click uses.
    ''' </summary>
    Private Sub mnuUISave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUISave.Click
        If _samOptions.OptionConfigurableUI AndAlso Talbedex.ActionAllowed(BrideLia.ActionCodes.TEXT_EDITING) Then
            Dim oDiApp As System.Collections.IDictionary
            Session.TestLogin()
            LangMan.EndEdit()
            oDiApp = ConfigurationManager.GetSection("UserInterfaceTexts")
            If Trim(oDiApp.Item("UseLocal").ToString()) = "false" Then
                LicenseSessionHandler.CopyUITextsFromLocalFileToServer()
            Else
                LicenseSessionHandler.CopyUITextsFromLocalFileToELVILIXClient()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation only when LangMan reports changes, and answering No keeps edit mode
    ''' running. With no changes, the edit is cancelled without asking, and the data container
    ''' window is then refreshed.
    ''' </summary>
    Private Sub mnuUICancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUICancel.Click

        Dim caption As String = GetuniversalText("cancel_changes", "Canceling changes")
        Dim msg As String = GetDialogText("sure_cancel_changes", "Are you sure you want to cancel changes?")
        If LangMan.IsChanged Then
            If MessageBox.Show(msg, caption, MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
        End If
        LangMan.CancelEdit()
        AppHandler.RefreshDataContainerWindow()
    End Sub

    ''' <summary>
    ''' In the light version, returns before touching the menu, so its existing items stay.
    ''' Otherwise the submenu is cleared and rebuilt from the current link list every time it opens.
    ''' </summary>
    Private Sub mnuToolsExternals_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsExternals.Popup
        Dim mnuitem As MenuItem
        Dim obj As Object
        Dim iCnt As Integer = 1

        'Check if in light version
        If _samOptions.OptionLightVersion Then Return


        mnuToolsExternals.MenuItems.Clear()

        ' Each link becomes an item captioned with an ampersand, its 1-based position, a space and
        ' the path. For example, the second link C:\a b.pdf becomes "&2 C:\a b.pdf", with 2 as its
        ' access key. The Delete Link child is added only with EXTERNAL_LINK_EDIT.
        For Each obj In Session.AppSettings.ExternalLinks.FileList
            If Session.ActionAllowed(BrideLia.ActionCodes.EXTERNAL_LINK_EDIT) Then
                mnuToolsExternals.MenuItems.Add("&" & iCnt.ToString() & " " & obj.ToString, _
                                  New System.Windows.Forms.MenuItem() _
                                  {New MenuItem(GetFormText("frmMainMDI", "mnuExtOpen", "&Open", LangMan.ReturnTextTypes.Text), _
                                                        New System.EventHandler(AddressOf mnuExtOpen_Click)), _
                                   New MenuItem(GetFormText("frmMainMDI", "mnuExtDeleteLink", "&Delete Link", LangMan.ReturnTextTypes.Text), _
                                                        New System.EventHandler(AddressOf mnuExtDelete_Click))})
            Else
                mnuToolsExternals.MenuItems.Add("&" & iCnt.ToString() & " " & obj.ToString, _
                                  New System.Windows.Forms.MenuItem() _
                                  {New MenuItem(GetFormText("frmMainMDI", "mnuExtOpen", "&Open", LangMan.ReturnTextTypes.Text), _
                                                        New System.EventHandler(AddressOf mnuExtOpen_Click))})

            End If
            iCnt = iCnt + 1
        Next

        ' The New item is appended after all links, and only for users who may edit external
        ' links.
        If Session.ActionAllowed(BrideLia.ActionCodes.EXTERNAL_LINK_EDIT) Then
            mnuitem = New MenuItem(GetFormText("frmMainMDI", "mnuExtNew", "&New...", LangMan.ReturnTextTypes.Text), AddressOf mnuExtNew_Click)
            mnuToolsExternals.MenuItems.Add(mnuitem)
        End If
    End Sub

    ''' <summary>
    ''' Launches the linked file through Process.Start. ErrorDialog set to True lets the system show
    ''' its own error dialog when the file cannot be opened, and any exception is swallowed.
    ''' Disposing the Process object does not close the program that was started.
    ''' </summary>
    Private Sub mnuExtOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sFile As String
        Dim obj As New Process()
        Dim objStartInfo As ProcessStartInfo
        objStartInfo = New ProcessStartInfo

        ' The sender is the Open child item. Its Parent is the link item, whose caption holds the
        ' number prefix and the path.
        sFile = sParseExtFileName(CType(CType(sender, MenuItem).Parent, System.Windows.Forms.MenuItem).Text)

        objStartInfo.FileName = sFile
        objStartInfo.WindowStyle = ProcessWindowStyle.Normal
        objStartInfo.ErrorDialog = True

        Try
            obj.StartInfo = objStartInfo
            obj.Start()
        Catch ex As Exception
            ' Will happen if file not found for instance
        Finally
            obj.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the chosen file to the external links and writes a Created entry to the audit trail.
    ''' The submenu is then rebuilt by calling the Popup handler directly. Any failure is rethrown
    ''' as BxErrorMessageException, carrying only the original message.
    ''' </summary>
    Private Sub mnuExtNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.Title = GetuniversalText("SelectExternalFile", "Select File")
        OpenFileDialog1.Filter = GetuniversalText("FileFilter", "All files") & " (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                Session.AppSettings.AddExternalLink(OpenFileDialog1.FileName)
                Talbedex.Session.ProcessAuditTrailLog(GetuniversalText("ExternalLink", "External Link"), OpenFileDialog1.FileName,
                        Session.User.DbCode, "", GetuniversalText("CREATED", "Created"), "", "", "", "", "", False)
                mnuToolsExternals_Popup(sender, e)
            Catch ex As Exception
                Throw New BxErrorMessageException(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Removes the link named in the parent item's caption without asking for confirmation. It then
    ''' logs a Deleted audit entry for the same path and rebuilds the submenu.
    ''' </summary>
    Private Sub mnuExtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Session.AppSettings.DeleteExternalLink(sParseExtFileName(CType(CType(sender, MenuItem).Parent, System.Windows.Forms.MenuItem).Text))
        Talbedex.Session.ProcessAuditTrailLog(GetuniversalText("ExternalLink", "External Link"), sParseExtFileName(CType(CType(sender, MenuItem).Parent, System.Windows.Forms.MenuItem).Text),
                        Session.User.DbCode, "", GetuniversalText("DELETED", "Deleted"), "", "", "", "", "", False)
        mnuToolsExternals_Popup(sender, e)
    End Sub

    ''' <summary>
    ''' Returns everything after the first space, so spaces inside the path are kept. For example,
    ''' "&amp;12 C:\My Files\x.txt" has its first space at position 4, so Mid starts at 5 and
    ''' returns "C:\My Files\x.txt". With no space at all, InStr gives 0 and the whole string comes
    ''' back.
    ''' </summary>
    Private Function sParseExtFileName(sFile As String) As String
        Return Mid(sFile, InStr(sFile, " ") + 1)
    End Function

    ''' <summary>
    ''' Each print command passes tbutPrint to its toggle, the same button whose click shows
    ''' PrintMenu.
    ''' </summary>
    Private Sub mnuPrintCertificates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintCertificates.Click
        AppHandler.TogglePrintCertWindow(tbutPrint, False)
    End Sub

    Private Sub mnuPrintLabels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintLabels.Click
        AppHandler.TogglePrintLabelWindow(tbutPrint, False)
    End Sub

    Private Sub mnuPrintReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintReports.Click
        AppHandler.TogglePrintReportWindow(tbutPrint, False)
    End Sub

    Private Sub mnuPrintHistoryTrend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrintHistoryTrend.Click
        AppHandler.TogglePrintHistoryWindow(tbutPrint, False)
    End Sub

    Private Sub mnuCalSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalSend.Click
        AppHandler.OpenCalSendWindow()
    End Sub

    Private Sub mnuCalReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalReceive.Click
        AppHandler.OpenCalRecvWindow()
    End Sub

    Private Sub mnuCalOnline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalOnline.Click
        ' Connects to the calibrator that is online now, as the calibrator database's Detect does.
        If Talbedex.ActionAllowed(BrideLia.ActionCodes.CALIBRATORS_MODULES_VIEW) Then
            Dim detect As New CalteRix.frmCalDetect(Session.InstrumentServices, Session.GetCalibratorServices, Session.GetSAMModuleOptions)
            detect.ShowDialog(Me)
            detect.Dispose()
        Else
            ShowNoPrivileges()
        End If
    End Sub

    ''' <summary>
    ''' TestLogin runs before the nine-permission check. The plant level is recorded before the
    ''' dialog opens, so that SetPlantLevelCount is called only when it changed. For example, going
    ''' from 3 to 4 calls it with 4, while 3 to 3 skips it. Any dialog result except Cancel counts
    ''' as accepted.
    ''' </summary>
    Private Sub mnuToolsOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsOptions.Click
        Dim originalPlantLevel As Integer
        Dim dlg_opt As frmOptions
        Session.TestLogin()
        If (Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CALIBRATION) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CALIBRATION_DUE_LIST) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CERTIFICATE_NUMBER) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_CHANGE_MANAGEMENT) _
            Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_ID_GENERATION) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_SECURITY) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_MOBILE_SECURITY) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_GENERAL_SETTINGS) Or Session.ActionAllowed(BrideLia.ActionCodes.OPTION_EDIT_LDAP_SETTINGS)) Then
            originalPlantLevel = Session.AppSettings.GeneralSettings.PlantLevelNumber

            dlg_opt = New frmOptions(QualeRia.Settings.ALL, Session.GetSAMModuleOptions)
            If (dlg_opt.ShowDialog(Me) <> DialogResult.Cancel) Then
                AppHandler.UpdateCopyOfSettings()

                If originalPlantLevel <> Session.AppSettings.GeneralSettings.PlantLevelNumber Then PosQuery1.SetPlantLevelCount(Session.AppSettings.GeneralSettings.PlantLevelNumber)
                ' Work-order tab visibility is recomputed after every accepted options dialog,
                ' whether or not the plant level changed.
                SetWorkOrderTabVisibility()
            End If

            dlg_opt.Dispose()
        Else
            ShowNoPrivileges()
        End If
    End Sub

    ''' <summary>
    ''' Each document submenu is enabled by its own printing permission or by the layout-design
    ''' permission, because the submenu holds both a Design and a Print item. History trend also
    ''' needs the module option.
    ''' </summary>
    Private Sub mnuDocument_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDocument.Popup
        mnuDocumentCertificates.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_CALIBRATION_CERTIFICATE) Or Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuDocumentReports.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_REPORTS) Or Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuDocumentLabels.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_LABELS) Or Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuDocumentHistoryTrend.Enabled = _samOptions.OptionHistoryTrend AndAlso (Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_HISTORY_TREND) Or Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN))
    End Sub

    ''' <summary>
    ''' The toolbar's print popup checks the printing permissions only, since it has no design
    ''' items.
    ''' </summary>
    Private Sub PrintMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintMenu.Popup
        mnuPrintCertificates.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_CALIBRATION_CERTIFICATE)
        mnuPrintReports.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_REPORTS)
        mnuPrintLabels.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_LABELS)
        mnuPrintHistoryTrend.Enabled = _samOptions.OptionHistoryTrend AndAlso Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_HISTORY_TREND)
    End Sub

    Private Sub mnuDocumentCertificates_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDocumentCertificates.Popup
        ' Design items need both the OptionReportDesign module option and the layout-design
        ' permission.
        mnuCertificateDesign.Enabled = _samOptions.OptionReportDesign AndAlso Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuCertificatePrint.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_CALIBRATION_CERTIFICATE)
    End Sub

    Private Sub mnuDocumentReports_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDocumentReports.Popup
        mnuReportDesign.Enabled = _samOptions.OptionReportDesign AndAlso Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuReportPrint.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_REPORTS)
    End Sub

    Private Sub mnuDocumentLabels_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDocumentLabels.Popup
        mnuLabelDesign.Enabled = _samOptions.OptionReportDesign AndAlso Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuLabelPrint.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_LABELS)
    End Sub

    Private Sub mnuDocumentHistoryTrend_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDocumentHistoryTrend.Popup
        mnuHistoryTrendDesign.Enabled = _samOptions.OptionReportDesign AndAlso _samOptions.OptionHistoryTrend AndAlso Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN)
        mnuHistoryTrendPrint.Enabled = _samOptions.OptionHistoryTrend AndAlso Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_HISTORY_TREND)
    End Sub

    ''' <summary>
    ''' Mirrors CalibratorMenu_Popup for the main-menu copies of the calibrator commands, so the two
    ''' must be changed together. Manual entry needs both the _ManualEntryEnabled flag and the
    ''' permission.
    ''' </summary>
    Private Sub mnuCalibrator_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrator.Popup
        mnuCalibrationSend.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.SEND_TO_CALIBRATOR)
        mnuCalibrationReceive.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.RECEIVE_FROM_CALIBRATOR)
        mnuCalibrationManualEntry.Enabled = _ManualEntryEnabled And Session.ActionAllowed(BrideLia.ActionCodes.MANUAL_CALIBRATION_DATA_ENTRY)
    End Sub

    Private Sub CalibratorMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalibratorMenu.Popup
        mnuCalSend.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.SEND_TO_CALIBRATOR)
        mnuCalReceive.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.RECEIVE_FROM_CALIBRATOR)
        mnuCalManualEntry.Enabled = _ManualEntryEnabled And Session.ActionAllowed(BrideLia.ActionCodes.MANUAL_CALIBRATION_DATA_ENTRY)
    End Sub

    ''' <summary>
    ''' Returns silently, without ShowNoPrivileges, when neither audit-trail permission is held. The
    ''' wait cursor covers only the construction of the dialog. The edit, print and design
    ''' permissions are passed in, so the dialog's own abilities follow the user's rights.
    ''' </summary>
    Private Sub mnuToolsAuditTrail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsAuditTrail.Click
        Dim dlg_ats As frmAuditTrail

        If Not (Talbedex.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_VIEW) OrElse Talbedex.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_EDIT)) Then Return

        Cursor = Cursors.WaitCursor
        dlg_ats = New frmAuditTrail(Talbedex.Session.AuditTrailServices, Session.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_EDIT), 0, Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_AUDIT_TRAIL), Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN), Session, Talbedex.AppSettings)
        dlg_ats.StartPosition = FormStartPosition.CenterParent
        Cursor = Cursors.Default

        dlg_ats.ShowDialog(Me)
        dlg_ats.Dispose()
    End Sub

    ''' <summary>
    ''' While UserInterfaceEditLock is set, any tab change is reverted to the index stored in
    ''' TabPage1. Setting SelectedIndex raises this event again, but the indices then match, so it
    ''' does not loop.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If UserInterfaceEditLock Then
            If TabControl1.SelectedIndex <> TabPage1 Then TabControl1.SelectedIndex = TabPage1
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the tree for the node selected on the clicked tab. RefreshPositionFirst is set
    ''' False for the query tab and True for the plant and work-order tabs. The index is then stored
    ''' in TabPage1, which is the index that SelectedIndexChanged returns to while the UI is locked.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab Is tabQuery Then
            AppHandler.RefreshTree(PosQuery1.SelectedNode)
            Session.RefreshPositionFirst = False
        ElseIf TabControl1.SelectedTab Is tabPlant Then
            AppHandler.RefreshTree(PlantStruct1.SelectedNode)
            Session.RefreshPositionFirst = True
        ElseIf TabControl1.SelectedTab Is tabWorkOrder Then
            AppHandler.RefreshTree(WorkOrders1.SelectedNode)
            Session.RefreshPositionFirst = True
        End If
        TabPage1 = TabControl1.SelectedIndex
    End Sub

    ''' <summary>
    ''' The setter enables or disables both manual-entry items at once, without checking
    ''' permissions. The next menu Popup combines the flag with the permission again.
    ''' </summary>
    Friend Property ManualEntryEnabled() As Boolean
        Get
            Return _ManualEntryEnabled
        End Get
        Set(ByVal Value As Boolean)
            mnuCalManualEntry.Enabled = Value
            mnuCalibrationManualEntry.Enabled = Value
            _ManualEntryEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter updates the View menu item at once. mnuView_Popup later combines this flag with
    ''' the module option and the permission.
    ''' </summary>
    Friend Property HistoryTrendEnabled() As Boolean
        Get
            Return _HistoryTrendEnabled
        End Get
        Set(ByVal Value As Boolean)
            mnuViewHistoryTrend.Enabled = Value
            _HistoryTrendEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives other code the toolbar button that ToolBar1_ButtonClick uses to toggle the data
    ''' container window.
    ''' </summary>
    Friend ReadOnly Property ToolBarButViewData() As ToolBarButton
        Get
            Return tbutProperties
        End Get
    End Property

    ''' <summary>
    ''' Reads the selected tree node before calling ManEntryObjectEnterResult, then passes that same
    ''' node to ObjectSelected afterwards.
    ''' </summary>
    Private Sub mnuCalManualEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalManualEntry.Click
        Dim node As NorleRen.Tree.CarrierNode = AppHandler.SelectedTreeNode
        AppHandler.ManEntryObjectEnterResult(Nothing)
        AppHandler.ObjectSelected(node)
    End Sub

    ''' <summary>
    ''' The main-menu calibrator commands pass their call on to the toolbar popup handlers, so both
    ''' menus share one implementation.
    ''' </summary>
    Private Sub mnuCalibrationManualEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrationManualEntry.Click
        mnuCalManualEntry_Click(sender, e)
    End Sub

    Private Sub mnuCalibrationSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrationSend.Click
        mnuCalSend_Click(sender, e)
    End Sub

    Private Sub mnuCalibrationReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCalibrationReceive.Click
        mnuCalReceive_Click(sender, e)
    End Sub
End Class
