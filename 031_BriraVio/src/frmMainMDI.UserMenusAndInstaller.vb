' Part of the main MDI form: it manages closing while user interface texts are being edited, keeps
' menus and toolbar buttons in step with the edit lock, the user's rights and the licensed module
' options, and handles the text editor and the menu commands. Most print, view, wizard and
' import/export commands pass straight to appHandler. SetEnabledButtonsAndMenus fills _samOptions,
' and the work order tab, the text editor and the report variables command all read it. External
' tools are started from folders under the tools path, and an error is shown when their executable
' is missing. A separate Installation class forwards each installer step unchanged to the base
' Installer.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Configuration.Install
Imports System.Diagnostics.Process
Imports System.IO
Imports QualeRia
Imports ValleRo
Imports RenmeNia
Imports ElreTix
Imports TalbedexLang
Imports QualeRia.Talbedex
Imports QualeRia.DataForm
Imports QuariVo

Partial Public Class frmMainMDI
	Inherits frmMainMDIBase

#Region " Windows Form Designer generated code "

#End Region

   ''' <summary>
   ''' Each print, design, wizard, import/export and view handler calls through this field, so it
   ''' must refer to an instance before any of those menus is clicked.
   ''' </summary>
   Dim appHandler As AppHandler

	''' <summary>
	''' The save prompt appears only in text edit mode, with unsaved changes, and when the user has
	''' the TEXT_EDITING right. Without that right, pending edits are neither saved nor cancelled
	''' here.
	''' </summary>
	Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		If LangMan.IsEditMode Then
			If LangMan.IsChanged Then
				If QualeRia.Talbedex.ActionAllowed(BrideLia.ActionCodes.TEXT_EDITING) Then
					Dim strCaption As String = LangMan.GetuniversalText("save_changes", "Save changes")
					Dim strMessage As String = LangMan.GetDialogText("save_uitext_changes", "You have edited user interface texts. Do you want to save the changes?")

					Dim result As DialogResult = MessageBox.Show(strMessage, strCaption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
					' No throws the edits away. Yes commits them and copies the text file to its
					' storage. Cancel stops the close.
					If result = Windows.Forms.DialogResult.No Then
						LangMan.CancelEdit()
					ElseIf result = DialogResult.Yes Then
						LangMan.EndEdit()
						'Export texts to storage after exiting
						Dim sect As IDictionary = CType(ConfigurationManager.GetSection("UserInterfaceTexts"), IDictionary)
						' The comparison is exact and case-sensitive after trimming, so any other
						' value, even "False", takes the local branch.
						If (Trim(sect("UseLocal").ToString) = "false") Then
							LicenseSessionHandler.CopyUITextsFromLocalFileToServer()
						Else
							LicenseSessionHandler.CopyUITextsFromLocalFileToELVILIXClient()
						End If
					ElseIf result = DialogResult.Cancel Then
						' Setting Cancel here keeps the form open, and the later check skips
						' Application.Exit.
						e.Cancel = True
					End If
				End If
			End If
		End If

		' The base handler runs after the prompt, so it sees any cancel the user chose.
		MyBase.OnClosing(e)

		If Not e.Cancel Then
			' Application.Exit closes every window and stops the message loop, not just this form.
			Application.Exit()
		End If
	End Sub

	''' <summary>
	''' Other handlers read _samOptions, which is only set here. This must run before
	''' mnuUICustomize_Click or mnuReportVariablesELVILIX_Click can be used, or those handlers see
	''' Nothing. Run it again whenever the edit lock or the user's rights change.
	''' </summary>
	Private Sub SetEnabledButtonsAndMenus()
		' Each of these is recomputed on every call, so releasing the lock re-enables everything
		' it disabled.
		mnuDatabase.Enabled = Not UserInterfaceEditLock
		mnuView.Enabled = Not UserInterfaceEditLock
		mnuFile.Enabled = Not UserInterfaceEditLock
		mnuCalibrator.Enabled = Not UserInterfaceEditLock
		tbutCalibrator.Enabled = Not UserInterfaceEditLock

		' These set buttons need both the SET_MAINTAIN right and no edit lock. For example, a user
		' with the right is still blocked while the lock is on.
		tbutPosSets.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.SET_MAINTAIN) And Not UserInterfaceEditLock
		tbutDevSets.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.SET_MAINTAIN) And Not UserInterfaceEditLock

		tbutPrint.Enabled = Not UserInterfaceEditLock
		mnuDocument.Enabled = Not UserInterfaceEditLock
		mnuTools.Enabled = Not UserInterfaceEditLock
		tbutProperties.Enabled = Not UserInterfaceEditLock
		tbutWizard.Enabled = Not UserInterfaceEditLock
		tbutDeviceQuery.Enabled = Not UserInterfaceEditLock

		' Import and export depend only on the right and ignore the edit lock.
		mnuFileImport.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_IMPORT_EXPORT)
		mnuFileExport.Enabled = Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_IMPORT_EXPORT)

		'Only ShowAuditTrail menu in suitable situations (MU and/or PD variant).
		_samOptions = Session.GetSAMModuleOptions()
		' The divider follows the audit trail item, so no stray separator is left when the item is
		' hidden.
		mnuToolsAuditTrail.Visible = _samOptions.OptionChangeManagement
		MenuItem2.Visible = mnuToolsAuditTrail.Visible 'Divider before Audit Trail on mnuTools menu

		'Inactivate Quality information query button.
		PosQuery1.ControlEnabled(Not UserInterfaceEditLock)

		'Configurable user interface menu
		MenuItem7.Visible = _samOptions.OptionConfigurableUI 'Divider
		mnuToolsUI.Visible = _samOptions.OptionConfigurableUI

		'MC6 tools
		mnuMC6DDInstaller.Visible = File.Exists(Path.Combine(Application.StartupPath, "Tools\MC6 Device Description Installer\MC6MultiDeviceDescriptions.exe"))
		' Each MC6 item is shown only when its executable exists under StartupPath\Tools. The
		' launch handlers resolve paths through _sToolsPath instead.
		mnuMC6DLViewer.Visible = File.Exists(Path.Combine(Application.StartupPath, "Tools\MC6 DataLog Viewer\MC6DataLogViewer.exe"))
		mnuMC6RController.Visible = File.Exists(Path.Combine(Application.StartupPath, "Tools\MC6 Remote Controller\MC6RemoteController.exe"))
		mnuMC6ConfigurationViewer.Visible = File.Exists(Path.Combine(Application.StartupPath, "Tools\MC6 Fieldbus Configuration Viewer\MC6FieldbusConfigurationViewer.exe"))
		' The parent menu appears if at least one tool is found. For example, with only the
		' DataLog Viewer installed, it shows with a single item.
		mnuMC6.Visible = mnuMC6DDInstaller.Visible Or mnuMC6DLViewer.Visible Or mnuMC6RController.Visible Or mnuMC6ConfigurationViewer.Visible

		' This runs last because it reads the _samOptions value fetched just above.
		SetWorkOrderTabVisibility()

	End Sub

	''' <summary>
	''' Raised when the edit lock changes. Once unlocked, focus is taken off the plant structure if
	''' the query tab is the selected tab.
	''' </summary>
	Private Sub UIEditLockChangedEventDelegate(ByVal locked As Boolean)

		SetEnabledButtonsAndMenus()
		If Not locked Then
			If TabControl1.SelectedTab Is tabQuery Then
				PlantStruct1.RemoveFocus()
			End If
		End If
	End Sub

	''' <summary>
	''' The tab is shown only when both the module option and the enhanced work order setting are
	''' on. For example, with the option on and the setting off, the tab is removed.
	''' </summary>
	Private Sub SetWorkOrderTabVisibility()

		Dim exists As Boolean = TabControl1.TabPages.Contains(tabWorkOrder)

		If _samOptions.OptionWorkOrderHandling AndAlso Session.AppSettings.GeneralSettings.EnhancedWorkOrderHandling Then
			If exists = False Then
				' The tab is added only when it is absent, so repeated calls never add it twice,
				' and the refresh runs only on that transition.
				TabControl1.TabPages.Add(tabWorkOrder)

				' Refresh WorkOrders1
				WorkOrders1.BxUpdateFromSourceAndEnableUpdating()
			End If

		Else
			If exists Then
				TabControl1.TabPages.Remove(tabWorkOrder)
			End If
			' Updating is disabled on every call in this branch, even when the tab was already
			' gone.
			WorkOrders1.BxDisableUpdating()
		End If


	End Sub


#Region "User defined standard menus"
	''' <summary>
	''' The order is: clear the cache, bring the local text file up to date from its storage, let
	''' the user edit in the listed forms, push changes back only if something was edited, then
	''' clear the cache again.
	''' </summary>
	Private Sub mnuUICustomize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUICustomize.Click

		If _samOptions.OptionConfigurableUI Then	'This is not needed, just to be sure that only PD variant can customise UI.

			'Remove cache when open UI editor and after closing it.
			Dim cacheCommand As New CytaTor.TalbedexDbCommand("")
			' The same command object clears the cache again after the editor closes, so cached
			' results built with the old texts are not reused.
			cacheCommand.removeAllCachedResultsRow()

			'Text file containing user made modifications is updated to server and copied back to program directory.
			Cursor = Cursors.WaitCursor

			'Files with user interface texts are copied to local program directory if those has been modified in server side.
			Dim section As IDictionary = CType(ConfigurationManager.GetSection("UserInterfaceTexts"), IDictionary)
			' The same case-sensitive test as in OnClosing: only "false" means the texts live on
			' the server.
			If (Trim(section("UseLocal").ToString) = "false") Then
				'If user interface texts are stored in server.

				'Read AppServer data from config file
				section = CType(ConfigurationManager.GetSection("AppServer"), IDictionary)

				'Check if user interface texts are modified in server side.
				If LicenseSessionHandler.UITextFileHashCheck = False Then
					'Copy user interface texts file from server to program directory.
					LicenseSessionHandler.CopyUITextsFromServerToLocalFile(LanguageSettings.getLanguage)
				End If
			Else
				'If user interface texts are stored in local directory.

				'Copy user interface texts file from ELVILIX client to program directory.
				LicenseSessionHandler.CopyUITextsFromELVILIXFileToLocalFile()
			End If

			'Create forms where user interface texts needs to be edited.
			'To increase performance it is possible to open just needed forms, not a whole program once.

			Dim aForms As ArrayList = New ArrayList

			' Only texts on these forms can be edited. A new form must be added to this list
			' before its texts can be customised.
			aForms.Add(New PosView)
			aForms.Add(New DevView)
			aForms.Add(New ModelView)
			aForms.Add(New ManufacturView)
			aForms.Add(New FuncView)
			aForms.Add(New CalProcedure)
			aForms.Add(New ResultView)
			aForms.Add(New ResultProperties)
			aForms.Add(New PlantView)
			aForms.Add(New SetView)
			aForms.Add(New UserView)
			aForms.Add(New UserGroupView)
			aForms.Add(New CalibView)
			aForms.Add(New CalModuleView)
			aForms.Add(New CalModuleRangeView)
			aForms.Add(New CalibModelView)
			aForms.Add(New CalModuleModelView)

			'Open user interface texts editor
			Editor.Show(aForms)

			'Save user made changes to file
			If (Editor.Edited = True) Then
				'Text file containing user made modifications is updated to server and copied back to program directory.

				'Files with user interface texts are copied to local program directory if those has been modified in server side.
				section = CType(ConfigurationManager.GetSection("UserInterfaceTexts"), IDictionary)
				' The section is read again because the server branch above overwrote the variable
				' with the AppServer section.
				If (Trim(section("UseLocal").ToString) = "false") Then
					'If user interface texts are stored in server.
					LicenseSessionHandler.CopyUITextsFromLocalFileToServer()
				Else
					'If user interface texts are stored in local directory.
					LicenseSessionHandler.CopyUITextsFromLocalFileToELVILIXClient()
				End If
			End If

			' The default cursor is restored before the second cache clear.
			Cursor = Cursors.Default

			'Remove cache after closing UI editor
			cacheCommand.removeAllCachedResultsRow()
		End If

	End Sub
#End Region

#Region "Password User defined user menus"
	''' <summary>
	''' A user whose Code is 0 gets no password dialog. The final False selects the normal password
	''' rather than the mobile one.
	''' </summary>
	Private Sub mnuSecurityChangePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSecurityChangePassword.Click
		If Session.User.Code <> 0 Then
			' The login is tested before the dialog is built from the session's user data.
			Session.TestLogin()
			Dim myfrmPassword As frmPassword = New frmPassword(Session.User.DBCode, Session.User.ToString, Session.User.UserID, False)
			myfrmPassword.ShowDialog()
			myfrmPassword.Dispose()
		End If
	End Sub

	''' <summary>
	''' Same as the normal password change but with the mobile flag True, and without the Code
	''' check.
	''' </summary>
	Private Sub mnuSecurityChangeMobilePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSecurityChangeMobilePassword.Click
		Session.TestLogin()
		Dim myfrmPassword As frmPassword = New frmPassword(Session.User.DBCode, Session.User.ToString, Session.User.UserID, True)
		myfrmPassword.ShowDialog()
		myfrmPassword.Dispose()
	End Sub

	''' <summary>
	''' Without the right, nothing happens and no message is shown, unlike the function template
	''' command.
	''' </summary>
	Private Sub mnuSecurityUsers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSecurityUsers.Click
		If Talbedex.ActionAllowed(BrideLia.ActionCodes.USER_AND_USER_GROUP_MAINTAIN) Then
			Dim dialogFrmUsers As frmUsers = New frmUsers(ilsObjects, Session.GetSAMModuleOptions)
			Dim result As DialogResult = dialogFrmUsers.ShowDialog(Me)
			dialogFrmUsers.Dispose()
			' Rights or module options may have changed in the dialog, so menus and _samOptions
			' are refreshed.
			SetEnabledButtonsAndMenus()
		End If
	End Sub
#End Region

#Region "Reporting and Posting User defined user menus"
	''' <summary>
	''' In each print/design pair the same window is toggled: False opens it for printing, True for
	''' designing. tbutPrint is passed so the handler can update its state.
	''' </summary>
	Private Sub mnuCertificatePrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCertificatePrint.Click
		appHandler.TogglePrintCertWindow(tbutPrint, False)
	End Sub

	Private Sub mnuCertificateDesign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCertificateDesign.Click
		appHandler.TogglePrintCertWindow(tbutPrint, True)
	End Sub

	Private Sub mnuReportPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportPrint.Click
		appHandler.TogglePrintReportWindow(tbutPrint, False)
	End Sub

	Private Sub mnuReportDesign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportDesign.Click
		appHandler.TogglePrintReportWindow(tbutPrint, True)
	End Sub

	Private Sub mnuLabelPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLabelPrint.Click
		appHandler.TogglePrintLabelWindow(tbutPrint, False)
  End Sub
#End Region

	Private Sub mnuLabelDesign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLabelDesign.Click
		appHandler.TogglePrintLabelWindow(tbutPrint, True)
	End Sub

   ' Wizard dialog with document handling
	Private Sub mnuDBWizard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDBWizard.Click

		' The Finally block restores the cursor even if the wizard throws.
		Try
			Cursor.Current = Cursors.WaitCursor
			appHandler.ActivateWizard()
		Finally
			Cursor.Current = Cursors.Default
		End Try

   End Sub

#Region "Import and Export Dataforms"

   Private Sub mnuImportDocumentLayouts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportDocumentLayouts.Click
      ' The form is passed as owner of the import dialog.
      appHandler.CreateFrmImport(Me)
   End Sub

   Private Sub mnuExportDocumentLayouts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportDocumentLayouts.Click
      appHandler.CreateFrmExport(Me)
   End Sub

#End Region

#Region "Show Forms, which are opened using buttons"

	Private Sub mnuViewProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewProperties.Click
		' The button is set as pushed before the window is toggled, so the menu path leaves the
		' toolbar looking the same as a button click.
		tbutProperties.Pushed = True
		appHandler.ToggleDataContainerWindow(tbutProperties, False)
	End Sub

	Private Sub mnuViewDeviceSets_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewDeviceSets.Click
		tbutDevSets.Pushed = True
		appHandler.ToggleDevSetsWindow(tbutDevSets)
	End Sub

	Private Sub mnuViewPositionSets_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewPositionSets.Click
		tbutPosSets.Pushed = True
		appHandler.TogglePosSetsWindow(tbutPosSets)
	End Sub

	Private Sub mnuViewDevices_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewDevices.Click
		tbutDeviceQuery.Pushed = True
		appHandler.ToggleDevQueryWindow(tbutDeviceQuery)
	End Sub
#End Region

	''' <summary>
	''' This is the common access-denied message box, with texts taken from LangMan and English
	''' defaults.
	''' </summary>
	Sub ShowNoPrivileges()
		Dim errorCaption As String = LangMan.GetuniversalText("access_denied", "Access denied")
		Dim errorMsg As String = LangMan.GetDialogText("error_privileges_missing", "You don't have privileges to enter into this action")
		MessageBox.Show(errorMsg, errorCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
	End Sub

#Region "Help menu"

	''' <summary>
	''' An unparented Control acts as owner for every help call here, not the form itself.
	''' </summary>
	Private helpOwner As New Control

	Private Sub mnuHelpELVILIX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpELVILIX.Click
		Help.ShowHelp(helpOwner, ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath))
	End Sub

	Private Sub mnuHelpIndex_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpIndex.Click
		Help.ShowHelpIndex(helpOwner, ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath))
	End Sub

	Private Sub mnuHelpSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpSearch.Click
		' HelpNavigator.Find with an empty parameter opens the help file's search page.
		Help.ShowHelp(helpOwner, ValleRo.Helpers.GenerateHelpFilePath(Application.StartupPath), HelpNavigator.Find, "")
	End Sub

	Private Sub mnuHelpAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpAbout.Click

		Dim dialogAbout As New frmAbout()
		' CenterParent takes effect because the dialog is shown with Me as owner.
		dialogAbout.StartPosition = FormStartPosition.CenterParent
		dialogAbout.ShowDialog(Me)
		dialogAbout.Dispose()
	End Sub

#End Region

	Private Sub mnuViewRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewRefresh.Click
		Talbedex.RefreshUI()
	End Sub

   Private Sub mnuWindowCascade_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowCascade.Click
      Me.LayoutMdi(MdiLayout.Cascade)
   End Sub

   Private Sub mnuWindowTileHorizontal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowTileHorizontal.Click
      Me.LayoutMdi(MdiLayout.TileHorizontal)
   End Sub

   Private Sub mnuWindowTileVertical_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindowTileVertical.Click
      Me.LayoutMdi(MdiLayout.TileVertical)
   End Sub

	Private Sub mnuWindow_Select(ByVal sender As Object, ByVal e As EventArgs) Handles mnuWindow.Select
		' This is checked each time the Window menu is selected, so the layout commands are
		' enabled only while at least one MDI child is open.
		mnuWindowCascade.Enabled = (Me.MdiChildren.Length <> 0)
		mnuWindowTileHorizontal.Enabled = (Me.MdiChildren.Length <> 0)
		mnuWindowTileVertical.Enabled = (Me.MdiChildren.Length <> 0)
	End Sub

	Private Sub mnuFuncTemplate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFuncTemplate.Click
		' Unlike the users command, a missing right shows the access-denied message.
		If Talbedex.ActionAllowed(BrideLia.ActionCodes.FUNCTION_TEMPLATE_MAINTAIN) Then
			Try
				Cursor.Current = Cursors.WaitCursor
				Dim dialogFuncTemplate As frmFuncTemplate = New frmFuncTemplate(ilsObjects)
				Dim result As DialogResult = dialogFuncTemplate.ShowDialog(Me)
				dialogFuncTemplate.Dispose()
			Finally
				Cursor.Current = Cursors.Default
			End Try
		Else
			ShowNoPrivileges()
		End If
	End Sub

	Private Sub mnuHistoryTrendPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHistoryTrendPrint.Click
		appHandler.TogglePrintHistoryWindow(tbutPrint, False)
	End Sub

	Private Sub mnuHistoryTrendDesign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHistoryTrendDesign.Click
		appHandler.TogglePrintHistoryWindow(tbutPrint, True)
	End Sub

	Private Sub mnuViewHistoryTrend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewHistoryTrend.Click
		appHandler.HistoryTrend()
	End Sub

	''' <summary>
	''' After the first tick the interval becomes 120000 ms, so later updates come every two
	''' minutes. The first tick uses whatever interval was set before.
	''' </summary>
	Private Sub TimerInfo_Tick(sender As Object, e As EventArgs) Handles TimerInfo.Tick
      getNetworkSpeedText()
      panItemDate.Text = DateTime.Now.ToLongDateString()
      TimerInfo.Interval = 120000
	End Sub

	Private Sub mnuCalculationsELVILIX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCalculationsELVILIX.Click
		Dim Pr As New Process
		Try
			Pr.StartInfo.FileName = ValleRo.Helpers.GenerateCalculationsFilePath(Application.StartupPath)
			' Any exception from building the path or starting the process is swallowed, so a
			' missing calculations file does nothing visible.
			Pr.Start()
		Catch ex As Exception
			'ARK 62960 no calculation file for IRIS
		End Try
	End Sub

	Private Sub mnuReportVariablesELVILIX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReportVariablesELVILIX.Click
		' The light version skips this entirely. The check reads _samOptions, so
		' SetEnabledButtonsAndMenus must have run first.
		If Not _samOptions.OptionLightVersion Then
			Dim Pr As New Process
			Try
				Pr.StartInfo.FileName = ValleRo.Helpers.GenerateReportVariablesFilePath(Application.StartupPath)
				Pr.Start()
			Catch ex As Exception
				'ARK 62960 no report variable file for IRIS
			End Try
		End If
	End Sub

	Private Sub OpenExternalProgram(ByVal sPath As String, ByVal sFileName As String)
		Dim process As New System.Diagnostics.Process()
		' The process starts with its working directory set to the tool's own folder.
		process.StartInfo.WorkingDirectory = sPath
		process.StartInfo.FileName = sFileName
		process.Start()
	End Sub

	Private Sub ExternalFileNotFoundError(ByVal sPath As String, ByVal sFileName As String, ByVal sMenuName As String)
		' Placeholders %1, %2 and %3 take the file name, the menu item's text and the directory,
		' in that order.
		MessageBox.Show(LangMan.GetDialogText("external_file_not_found_error", "The external program file '%1' (%2) could not be found in '%3' directory.", sFileName, sMenuName, sPath), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK)
	End Sub

	Private Sub StartSelectedApplication(ByVal sender As Object, ByVal sDirectory As String, ByVal sApplication As String)
		' For example, "Capture Display" with "MC2MC4PictCapture.exe" checks for
		' _sToolsPath\Capture Display\MC2MC4PictCapture.exe. The sender must be a MenuItem,
		' because its Text goes into the error message.
		Dim sFullPath As String = Path.Combine(_sToolsPath, sDirectory)
		If System.IO.File.Exists(sFullPath & "\" & sApplication) Then
			OpenExternalProgram(sFullPath, sApplication)
		Else
			ExternalFileNotFoundError(sFullPath, sApplication, CType(sender, MenuItem).Text.ToString)
		End If
	End Sub


	Private Sub mnuMC2PC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC2PC.Click
		StartSelectedApplication(sender, "Capture Display", "MC2MC4PictCapture.exe")
	End Sub

	Private Sub mnuMC4PC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC4PC.Click
		' The MC2 and MC4 items start the same executable.
		StartSelectedApplication(sender, "Capture Display", "MC2MC4PictCapture.exe")
	End Sub

	Private Sub mnuMC5CDemo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC5CDemo.Click
		StartSelectedApplication(sender, "Calibrator Demo", "calibratordemo.exe")
	End Sub

	Private Sub mnuMC5DViewer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC5DViewer.Click
		StartSelectedApplication(sender, "Datalog Viewer", "MC5_DataLog.exe")
	End Sub

	Private Sub mnuMC5DDSender_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC5DDSender.Click
		StartSelectedApplication(sender, "Device Description Sender", "MC5_DD_Sender.exe")
	End Sub

	Private Sub mnuMC5IViewer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC5IViewer.Click
		' The image viewer lives in the same Capture Display folder as the picture capture tool.
		StartSelectedApplication(sender, "Capture Display", "Mc5_Image_Viewer.exe")
	End Sub

	Private Sub mnuMC5PRTTool_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC5PRTTool.Click
		StartSelectedApplication(sender, "Vellelia PRT Tool", "Vellelia_PRT_Tool.exe")
	End Sub


	Private Sub mnuMC6DLViewer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC6DLViewer.Click
		StartSelectedApplication(sender, "MC6 DataLog Viewer", "MC6DataLogViewer.exe")
	End Sub

	Private Sub mnuMC6RController_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC6RController.Click
		StartSelectedApplication(sender, "MC6 Remote Controller", "MC6RemoteController.exe")
	End Sub

	Private Sub mnuMC6DDInstaller_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMC6DDInstaller.Click
		StartSelectedApplication(sender, "MC6 Device Description Installer", "MC6MultiDeviceDescriptions.exe")
	End Sub

	''' <summary>
	''' Despite its name, this handles the MC6 Fieldbus Configuration Viewer item.
	''' </summary>
	Private Sub MenuItem13_Click(sender As Object, e As EventArgs) Handles mnuMC6ConfigurationViewer.Click
		StartSelectedApplication(sender, "MC6 Fieldbus Configuration Viewer", "MC6FieldbusConfigurationViewer.exe")
	End Sub


End Class


''' <summary>
''' RunInstaller(True) lets installer tooling find this class. Every override only calls the base,
''' so no custom install, commit, rollback or uninstall steps are added.
''' </summary>
<RunInstaller(True)> Public Class Installation
	Inherits Installer
	Public Sub New()
		MyBase.New()
	End Sub
	' Override the 'Install' method.
	Public Overrides Sub Install(ByVal stateSaver As IDictionary)
		MyBase.Install(stateSaver)
	End Sub 'Install
	' Override the 'Commit' method.
	Public Overrides Sub Commit(ByVal savedState As IDictionary)
		MyBase.Commit(savedState)
	End Sub 'Commit
	' Override the 'Rollback' method.
	Public Overrides Sub Rollback(ByVal savedState As IDictionary)
		MyBase.Rollback(savedState)
	End Sub 'Rollback
	' Override the 'Uninstall' method.
	Public Overrides Sub Uninstall(ByVal savedState As IDictionary)
		MyBase.Uninstall(savedState)
	End Sub 'Uninstall
End Class 'Installation
