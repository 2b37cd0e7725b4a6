' Starts the Windows Forms client. It connects to the application server named in the AppServer
' configuration section, then shows a splash form and checks the signature of an encryption DLL.
' After that it logs in and builds the main MDI form. Every startup failure path shows a message
' or a configuration form and then ends the process, usually through EndStartup, which first
' disposes the session. After login it may offer an audit trail review, and it wires an electronic
' signature handler to the session and main form before the message loop starts.
Imports System.Net.Sockets
Imports System.Configuration
Imports System.Security
Imports QualeRia
Imports TalbedexLang
Imports ValleRo
Imports BrideLia
Imports LanviDor
Imports GallaVik

Friend NotInheritable Class StartUp

#Region " Shared members"

	<STAThread()> _
	Friend Shared Sub Main()
		' Stays Nothing until login succeeds. Every path that skips its assignment ends the
		' process, so Application.Run below never receives Nothing.
		Dim f As frmMainMDI = Nothing
		Control.CheckForIllegalCrossThreadCalls = False

		Application.EnableVisualStyles()

		Dim splash As frmSplash
		Try

			Talbedex.AppMode = Talbedex.AppModes.multiUserInProcess
			Dim d As IDictionary = CType(ConfigurationManager.GetSection("AppServer"), IDictionary)
			Try
				' A malformed host gives UriFormatException, which opens the configuration form
				' and then ends. Any other failure shows its message and ends at once, so the
				' splash never appears.
				Talbedex.InitializeRemoting(CType(d("Host"), String), CType(d("TCPChannel"), Integer), CType(d("clientTCPChannel"), Integer), CType(d("useIpAddress"), String))
			Catch e1 As UriFormatException
				MessageBox.Show(LangMan.GetDialogText("error_connecting_host", "Can't connect to host '%1'. The problem may be caused by wrong connection parameters or that application server is not properly running on host. Please check the connection parameters.", e1.Message), LangMan.GetuniversalText("error_heading", "Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
				Dim frm As New frmConfig
				frm.StartPosition = FormStartPosition.CenterScreen
				frm.ShowDialog()
				EndStartup()
			Catch e1 As Exception
				MessageBox.Show(e1.Message, "Network Error")
				End
			End Try

			splash = New frmSplash("")
			splash.BxShowByDimUp()
			splash.TopMost = False
			Application.DoEvents()

			' Finally ready to log in
			If Not Crypto.IsSignedByVellelia(System.IO.Path.Combine(Application.StartupPath, "Vellelia.Argon2.Net.dll")) Then
				' Caught by the outer handler, which shows the message and ends startup before any
				' login attempt.
				Throw New Exception("Someone has altered the encryption DLL Vellelia.Argon2.Net.dll. The DLL is not signed by Vellelia.")
			End If

			Try
				' A nonzero login result ends startup. Each catch below first lowers the splash so
				' the dialogs that follow are not hidden behind it. Only BxErrorMessageException
				' is rethrown, so the outer handler can show it with its own caption.
				If Talbedex.Login <> 0 Then Call EndStartup()
			Catch e1 As SocketException
				If Not (splash Is Nothing) Then
					splash.TopMost = False
				End If
				Dim frm As New frmConfig
				frm.StartPosition = FormStartPosition.CenterScreen
				frm.ShowDialog()
				EndStartup()
			Catch e2 As System.Data.OleDb.OleDbException
				If Not (splash Is Nothing) Then
					splash.TopMost = False
				End If
				EndStartup()
			Catch EM As BxNoErrorMessageException
				If Not (splash Is Nothing) Then
					splash.TopMost = False
				End If
				EndStartup()
			Catch EM As BxErrorMessageException
				If Not (splash Is Nothing) Then
					splash.TopMost = False
				End If
				Throw EM
			Catch E As Exception
				If Not (splash Is Nothing) Then
					splash.TopMost = False
				End If
				EndStartup()
			End Try

			splash.TopMost = False

			f = New frmMainMDI

			AddHandler Application.ApplicationExit, AddressOf Talbedex.ApplicationExitEventHandler

			splash.TopMost = True 'just to stress this on task switch will be again on front on bringing up processes, dialogs, etc.
			' Offers the review only when auditing is on, a due date is set (MinValue means none),
			' today is on or after that date, and the user may view or edit the trail. For
			' example, a due date of yesterday plus view rights prompts the user, but only if
			' ReviewNotice is on.
			If Talbedex.Session.AppSettings.AuditTrail.Enabled AndAlso Not Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate.Equals(Date.MinValue) AndAlso Today >= Talbedex.Session.AppSettings.AuditTrail.ReviewDueDate AndAlso (Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_VIEW) Or Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_EDIT)) Then
				Dim ShowAuditDialog As Boolean
				If Talbedex.Session.AppSettings.AuditTrail.ReviewNotice Then
					Dim Header As String = LangMan.GetuniversalText("Audit_trail_review", "Audit Trail Review")
					Dim message As String = LangMan.GetDialogText("Audit_trail_review_confirmation", "It is time to review the Audit Trail. Do you want to do it now?")
					If MessageBox.Show(message, Header, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
						ShowAuditDialog = True
					Else
						ShowAuditDialog = False
					End If
				Else
					ShowAuditDialog = False
				End If
				If ShowAuditDialog Then
					f.Cursor = Cursors.WaitCursor
					' Edit, printing and layout rights are passed as separate flags read from the
					' session, together with the session and settings objects.
					Dim AuditFrm As New frmAuditTrail(Talbedex.Session.AuditTrailServices, Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.AUDIT_TRAIL_EDIT), 0,
										  Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.PRINTING_AUDIT_TRAIL), Talbedex.Session.ActionAllowed(BrideLia.ActionCodes.DOCUMENT_LAYOUT_DESIGN), Talbedex.Session, Talbedex.AppSettings)
					AuditFrm.StartPosition = FormStartPosition.CenterParent
					f.Cursor = Cursors.Default
					AuditFrm.ShowDialog()
				End If
			End If
			splash.BxCloseAfterTime(1.7)
			' The shared session is assigned before the handler is built. The handler receives the
			' signature services, a callback for user security messages, and the main form.
			CysaTix.SignatureHandler.Session = Talbedex.Session
			Talbedex.ElectronicSignatureHandler = New CysaTix.SignatureHandler(Talbedex.Session.ElectronicSignatureServices, AddressOf QualeRia.Talbedex.bUserSecurityMessage, f)

		Catch se As SecurityException
			MessageBox.Show("The application can't be started because of restricted .NET Framework security setting. The exception message was following: " & se.Message & "Refused set: " & se.RefusedSet, "ELVILIX security settings problem")
			EndStartup()
		Catch eb As BxErrorMessageException
			MessageBox.Show(eb.Message, eb.Caption)
			EndStartup()
		Catch E As Exception
			MessageBox.Show("The application can't be started. The exception message was the following: " + E.Message)
			EndStartup()
		End Try

		Application.Run(f)
	End Sub

	Private Shared Sub ShowDBSettings()
		' The light version never shows database settings. Accepting the dialog exits and
		' relaunches the executable, and every path then ends the current process.
		If Talbedex.Session.GetSAMModuleOptions.OptionLightVersion Then EndStartup()
		Dim frm As New frmDbSettings(Talbedex.Session.UIText, Talbedex.Session.GetSAMModuleOptions)
		frm.StartPosition = FormStartPosition.CenterScreen
		frm.TopMost = True
		If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
			System.Windows.Forms.Application.Exit()
			Shell(System.Windows.Forms.Application.ExecutablePath, AppWinStyle.NormalFocus)
		End If
		EndStartup()
	End Sub

	Private Shared Sub EndStartup()
		' Session can be Nothing when startup fails before login. End terminates the process, so
		' no caller continues past this call.
		If Not (Talbedex.Session Is Nothing) Then
			Talbedex.Session.Dispose()
		End If
		End
	End Sub

#End Region

End Class
