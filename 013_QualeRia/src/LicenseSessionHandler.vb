Imports BrideLia
Imports System.IO
''' <summary>
''' Polls the server license session on a worker thread that the constructor starts, shows server
''' messages, and closes the application when the session is forced to close. Its shared members
''' copy the UI language file between the user data folder, the startup folder and the server, and
''' compare hashes of it.
''' </summary>
Public Class LicenseSessionHandler
    Private _session As Session
    ''' <summary>
    ''' The worker thread writes the message and caption just before it calls ShowMessage or
    ''' ShowDialogMessage, which read these fields instead of taking parameters.
    ''' </summary>
    Private _message As String
    Private _caption As String
    Private Const UILangDataFileName As String = "TalbedexUILangData.xml"
    Public Sub New(ByVal session As Session)
        _session = session
        ' The polling thread starts at once, so the session passed in must already be usable.
        Dim t As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf WorkerThread))
        t.Start()
    End Sub
    Public Sub WorkerThread()
        Try
            ' The loop runs while the license session exists and is not disposed. Any exception
            ' ends the loop, and the thread returns without reporting it.
            While _session.LicenseSession IsNot Nothing AndAlso Not _session.LicenseSession.Disposed
                Dim message As String = _session.LicenseSession.TakeClientMessage()
                If message IsNot Nothing Then
                    _message = message
                    _caption = "ELVILIX Server"
                    If frmMainMDIBase.Instance IsNot Nothing Then
                        ' Invoke runs ShowMessage on the main window's UI thread and waits for it
                        ' to return. Without a main window, the form is created on this worker
                        ' thread.
                        frmMainMDIBase.Instance.Invoke(New MethodInvoker(AddressOf ShowMessage))
                    Else
                        ShowMessage()
                    End If
                End If
                If _session.LicenseSession.ForcedToClose Then
                    _message = _session.LicenseSession.ForcedToCloseMessage
                    _caption = "ELVILIX Server"
                    ' The session is disposed before the modal box appears, and Application.Exit
                    ' runs only after the user closes that box.
                    _session.Dispose()
                    If frmMainMDIBase.Instance IsNot Nothing Then
                        frmMainMDIBase.Instance.Invoke(New MethodInvoker(AddressOf ShowDialogMessage))
                    Else
                        ShowDialogMessage()
                    End If
                    System.Windows.Forms.Application.Exit()
                End If
                ' The session is checked again every four seconds.
                System.Threading.Thread.Sleep(4000)
            End While
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowMessage()
        Dim f As New frmServerMessage(_message, _caption)
        f.Show()
    End Sub
    Private Sub ShowDialogMessage()
        MessageBox.Show(_message, _caption)
    End Sub
    ''' <summary>
    ''' Reads the user's local language file as UTF-16, though a byte order mark in the file
    ''' overrides this. It then uploads the text to the server under the current language. If the
    ''' file is missing, the read throws and nothing is uploaded.
    ''' </summary>
    Public Shared Sub CopyUITextsFromLocalFileToServer()
        Dim LangFilename As String = System.IO.Path.Combine(Application.UserAppDataPath, LicenseSessionHandler.UILangDataFileName)
        Dim parentsection As System.Collections.IDictionary = CType(System.Configuration.ConfigurationManager.GetSection("AppServer"), System.Collections.IDictionary)
        Dim Inhalt As String
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(LangFilename, New System.Text.UnicodeEncoding(), True)
            Inhalt = sr.ReadToEnd()
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try
        Talbedex.ClientServices.WriteTextFileToServer(Inhalt, ValleRo.LanguageSettings.getLanguage(), LicenseSessionHandler.UILangDataFileName)
    End Sub
    ''' <summary>
    ''' Copies the user's local language file into the application startup folder, overwriting any
    ''' file already there.
    ''' </summary>
    Public Shared Sub CopyUITextsFromLocalFileToELVILIXClient()
        Dim LangFilename As String = System.IO.Path.Combine(Application.UserAppDataPath, LicenseSessionHandler.UILangDataFileName)
        Dim Inhalt As String
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(LangFilename, New System.Text.UnicodeEncoding(), True)
            Inhalt = sr.ReadToEnd()
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try
        'Write the content into file in ELVILIX-Client-Verzeichnis
        Dim writeFilname As String = System.IO.Path.Combine(Application.StartupPath, LicenseSessionHandler.UILangDataFileName)
        Dim fw As StreamWriter = Nothing
        Try

            ' writeFilname is already a rooted path, so Path.Combine returns it unchanged.
            fw = New StreamWriter(System.IO.Path.Combine(Application.StartupPath, writeFilname), False, New System.Text.UnicodeEncoding())
            fw.Write(Inhalt)
        Finally
            If fw IsNot Nothing Then fw.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the language file for sLanguage into the user data folder. If the download fails,
    ''' the method exits and the local file is left as it was.
    ''' </summary>
    Public Shared Sub CopyUITextsFromServerToLocalFile(ByVal sLanguage As String)
        Dim Inhalt As String
        Try
            Inhalt = Talbedex.ClientServices.ReadTextFileFromServer(LicenseSessionHandler.UILangDataFileName, sLanguage)
        Catch ex As Exception

            Exit Sub
        End Try

        Dim writeFilname As String = System.IO.Path.Combine(Application.UserAppDataPath, LicenseSessionHandler.UILangDataFileName)
        Dim fw As StreamWriter = Nothing
        Try

            ' writeFilname is rooted, so the combined path stays in the user data folder rather
            ' than the startup folder.
            fw = New StreamWriter(System.IO.Path.Combine(Application.StartupPath, writeFilname), False, New System.Text.UnicodeEncoding())
            fw.Write(Inhalt)
        Finally
            If fw IsNot Nothing Then fw.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Works in the opposite direction to CopyUITextsFromLocalFileToELVILIXClient: the
    ''' startup-folder file overwrites the copy in the user data folder.
    ''' </summary>
    Public Shared Sub CopyUITextsFromELVILIXFileToLocalFile()
        Dim LangFilename As String = System.IO.Path.Combine(Application.StartupPath, LicenseSessionHandler.UILangDataFileName)
        Dim Inhalt As String
        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(LangFilename, New System.Text.UnicodeEncoding(), True)
            Inhalt = sr.ReadToEnd()
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try

        Dim writeFilname As String = System.IO.Path.Combine(Application.UserAppDataPath, LicenseSessionHandler.UILangDataFileName)
        Dim fw As StreamWriter = Nothing
        Try

            fw = New StreamWriter(System.IO.Path.Combine(Application.StartupPath, writeFilname), False, New System.Text.UnicodeEncoding())
            fw.Write(Inhalt)
        Finally
            If fw IsNot Nothing Then fw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the server's hash string for the current language equals the local
    ''' one from UITextFileHashFromClient, so both sides must compute it the same way.
    ''' </summary>
    Public Shared Function UITextFileHashCheck() As Boolean
        Dim hashCodeSrv As String = Talbedex.ClientServices.UITextFileHashFromServer(LicenseSessionHandler.UILangDataFileName, ValleRo.LanguageSettings.getLanguage())
        Dim hashCodeClnt As String = LicenseSessionHandler.UITextFileHashFromClient()
        If hashCodeSrv = hashCodeClnt Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function UITextFileHashFromClient() As String
        ' If the local file is missing, this fixed text is hashed instead.
        Dim fCont As String = "client"
        Dim sr As StreamReader = Nothing
        If File.Exists(System.IO.Path.Combine(Application.UserAppDataPath, LicenseSessionHandler.UILangDataFileName)) Then
            Try
                sr = New StreamReader(System.IO.Path.Combine(Application.UserAppDataPath, LicenseSessionHandler.UILangDataFileName), New System.Text.UnicodeEncoding(), True)
                fCont = sr.ReadToEnd()
            Finally
                If sr IsNot Nothing Then sr.Close()
            End Try
        End If
        ' The value is String.GetHashCode of the whole content, returned as decimal text.
        Return (fCont.GetHashCode()).ToString()
    End Function
End Class
