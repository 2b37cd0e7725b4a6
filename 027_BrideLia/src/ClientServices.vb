Imports FensaVik
Imports System.Xml.Serialization
Imports System.IO
Imports ValleRo

''' <summary>
''' <para class="MainDescription">
''' Business Logic Layer client side services.
''' </para>
''' </summary>
''' <remarks>
''' This class is intended to hold all non-server side business logic code
''' </remarks>
Public Class ClientServices
    Inherits MarshalByRefObject
    Implements IDisposable

    Private Const connectionsFileName As String = "DatabaseConnections.xml"

    Private disposed As Boolean = False

    Public Function GetAvailableDatabases() As ValleRo.ConnectionList
        Return LoadConnectionList()
    End Function

    Private Function LoadConnectionList() As ValleRo.ConnectionList
        Try
            Dim connString As String
            Dim xmlSerialize As XmlSerializer = New XmlSerializer(GetType(ValleRo.ConnectionList))

            ' Any failure here, including a missing file or malformed XML, is caught below and
            ' yields an empty list. Callers such as GetDatabaseConnection then search that empty
            ' list.
            Dim fsConnData As StreamReader = New StreamReader(Path.Combine(Windows.Forms.Application.StartupPath, connectionsFileName))
            connString = fsConnData.ReadToEnd

            fsConnData.Close()

            ' The whole file is read and the reader is closed before deserializing, so the file is
            ' not held open while the XML is parsed.
            Dim swConnData As StringReader = New StringReader(connString)
            Dim connList As ValleRo.ConnectionList = xmlSerialize.Deserialize(swConnData)
            swConnData.Close()

            Return connList
        Catch
            Return New ValleRo.ConnectionList()
        End Try
    End Function

    Public Sub SaveConnectionList(ByVal connList As ValleRo.ConnectionList)
        ' Serialization goes into memory first. A serialization error throws before the file is
        ' opened, so the existing connections file is left untouched.
        Dim xmlSerialize As XmlSerializer = New XmlSerializer(GetType(ValleRo.ConnectionList))

        Dim xmlConnData As New System.Text.StringBuilder
        Dim swConnData As StringWriter = New StringWriter(xmlConnData)

        xmlSerialize.Serialize(swConnData, connList)

        swConnData.Flush()
        swConnData.Close()

        ' Opening with the default StreamWriter replaces the whole file each time.
        Dim swConnFileData As New StreamWriter(Path.Combine(Windows.Forms.Application.StartupPath, connectionsFileName))
        swConnFileData.Write(xmlConnData.ToString)

        swConnFileData.Flush()
        swConnFileData.Close()
    End Sub

    Public Function GetDatabaseConnection(ByVal sVisibleName As String) As ValleRo.Connection
        Dim connList As ValleRo.ConnectionList = LoadConnectionList()

        Return connList.GetConnectionByName(sVisibleName)
    End Function

    ''' <summary>
    ''' Read the text file from server
    ''' </summary>
    ''' <param name="sFileName">Name of the file to be read from the server.  Path is handled internally.</param>
    ''' <param name="sLanguage"></param>
    ''' <returns>Text file contents</returns>
    ''' <remarks></remarks>
    Public Function ReadTextFileFromServer(ByVal sFileName As String, ByVal sLanguage As String) As String

        ' Falls back to the English file, then to the last language data file found. The chosen
        ' path may therefore be in a different language than requested.
        Dim FILEPATH As String = GetCorrectServerUIFilePath(sFileName, sLanguage)
        If String.IsNullOrEmpty(FILEPATH) Then
            Throw New FileNotFoundException("The requested text file was not found on the server.", sFileName)
        End If

        Dim sFileData As StreamReader = Nothing
        Try
            ' open for reading UNICODE encoded data
            sFileData = New StreamReader(FILEPATH, New System.Text.UnicodeEncoding(), True)
            Return sFileData.ReadToEnd
        Finally
            If sFileData IsNot Nothing Then
                sFileData.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Write specific section data to the text file
    ''' </summary>
    ''' <param name="sLanguage">The language to be used for file update</param>
    ''' <param name="sFileName">The file name</param>
    ''' <param name="sData">The string to write to file</param>
    ''' <remarks></remarks>
    Public Sub WriteTextFileToServer(ByVal sData As String, ByVal sLanguage As String, ByVal sFileName As String)

        ' GetLanguageFilePath throws UnauthorizedAccessException when the language or file name
        ' resolves outside the Languages folder.
        Dim FILEPATH As String = GetLanguageFilePath(sLanguage, sFileName)

        Dim sFileData As StreamWriter = Nothing
        Try
            ' open for writing UNICODE encoded data
            sFileData = New StreamWriter(Path.Combine(Windows.Forms.Application.StartupPath, FILEPATH), False, New System.Text.UnicodeEncoding())

            sFileData.Write(sData)
        Finally
            If sFileData IsNot Nothing Then
                sFileData.Close()
            End If
        End Try

    End Sub

    Public Function GetSession(ByVal client As ValleRo.IClient) As DataAware.DataAwareSession
        Return New DataAware.DataAwareSession(client)
    End Function

    Public Function GetSessionList() As ArrayList
        Return Session.GetSessionList
    End Function

    Public Function GetLicenseSessionList() As ArrayList
        Return LicenseSession.GetSessionList
    End Function

    ''' <summary>
    ''' Allow/block a client to connect and use the system based on the client-server version number compatibility
    ''' </summary>
    ''' <param name=" version"></param>
    ''' <remarks></remarks>
    Public Sub VerifyClientVersionNumberCompability(ByVal version As String)
        ' Compare the provided version with the compatible version.
        ' getting the provided version in int
        Dim intMajor As Integer = CInt(version.Split(".")(0))
        ' The version must have at least three dot-separated numeric parts, for example "2.5.10".
        ' Fewer parts, or a non-numeric part, throws before any comparison.
        Dim intMinor As Integer = CInt(version.Split(".")(1))
        Dim intBuild As Integer = CInt(version.Split(".")(2))

        ' getting the compatible version in int
        Dim oConfig As IDictionary = System.Configuration.ConfigurationManager.GetSection("CompatibleClient")
        ' Checks run from the most significant part down. The build is compared only when major
        ' and minor both equal the configured values. With a configured 2.5.10, clients 3.0.0,
        ' 2.6.0 and 2.5.10 pass, while 2.5.9 and 2.4.99 reach the throw below.
        Select Case True

            Case intMajor > CInt(oConfig("firstMajorVersion"))
                ' Allow the client if the major version is newer
                Exit Sub

            Case intMajor = CInt(oConfig("firstMajorVersion"))

                Select Case True

                    Case intMinor > CInt(oConfig("firstMinorVersion"))
                        ' Allow the client if the minor version is newer
                        Exit Sub

                    Case intMinor = CInt(oConfig("firstMinorVersion"))

                        ' if minor version is the same, check the build number
                        If intBuild >= CInt(oConfig("firstMinorBuild")) Then
                            Exit Sub
                        End If

                End Select

        End Select

        ' Reached by every case that did not exit above, including an older major or minor
        ' version.
        Throw New BxErrorMessageException("Client version too old for the application server. Please update your client to version " & CInt(oConfig("firstMajorVersion")) & "." & CInt(oConfig("firstMinorVersion")) & "." & CInt(oConfig("firstMinorBuild")) & " or newer.", "Version Error")
    End Sub

    Public Function GetSAMModuleData() As SAMModuleData
        Dim client As New SAMModuleData
        Dim serialIDs As VeltaRia.TProtectionKeyInfomation = VeltaRia.ProtectionKeyServer.Key.GetProtectionKeyInformation()

        ' Only the module number and master password are copied from the key information.
        client.ModelSerNum = serialIDs.ModuleNumber
        client.MasterPassword = serialIDs.MasterPassword

        Return client
    End Function

    Public Function GetSAMModuleOptions() As VeltaRia.TOptions
        Return VeltaRia.ProtectionKeyServer.Key.GetOptions()
    End Function

    Public Function GetSAMModuleInformation() As VeltaRia.TProtectionKeyInfomation
        Return VeltaRia.ProtectionKeyServer.Key.GetProtectionKeyInformation()
    End Function

    ''' <summary>
    ''' Disposes of all resources (memory and unmanaged) used by this object
    ''' </summary>
    ''' <remarks>Must be called before the object loses scope</remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        'Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                ' Release unmanaged resources
                'dispose managed resources.

            End If
        End If
        ' Nothing is released yet. Only the flag is set, so repeated calls are harmless.
        Me.disposed = True
    End Sub

    ''' <summary>
    ''' The object will never expire.  This method overrides the default .NET documentation.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function InitializeLifetimeService() As Object
        'Our objects will be renewing time everytime a method is called on the client side so there will not be a problem with the object timing out.
        Return Nothing
    End Function

#Region "UI Text"
    ''' <summary>
    ''' Tries to locate the requested text file on the server then, failing that, it tries to locate the <para>English</para> text file instead
    ''' </summary>
    ''' <param name="sFileName">Name of the file to be read from the server.  Path is handled internally.</param>
    ''' <param name="sLanguage">The language of the requested text file.</param>
    ''' <returns>The full path of the text file to be used.</returns>
    ''' <remarks></remarks>
    Private Function GetCorrectServerUIFilePath(ByVal sFileName As String, ByVal sLanguage As String) As String
        Dim sFilePath As String = ""
        Dim requestedUIFilePath As String = GetLanguageFilePath(sLanguage, sFileName)
        Dim defaultLanugageFilePath As String = GetLanguageFilePath("English", sFileName)

        If File.Exists(requestedUIFilePath) Then
            sFilePath = requestedUIFilePath
        ElseIf File.Exists(defaultLanugageFilePath) Then
            sFilePath = defaultLanugageFilePath
        Else
            ' get the most current language file we have on the server
            sFilePath = GetLastUILangFile()
        End If

        Return sFilePath

    End Function

    ''' <summary>
    ''' Gets the name of the file by checking if the passed file name exist, otherwise it returns the most current language file
    ''' </summary>
    ''' <param name="sFileName">The file to be checked</param>
    ''' <param name="sLanguage">The language to be checked otherwise the most current language file will be returned</param>
    ''' <returns>The path of the file with the file name removed</returns>
    ''' <remarks></remarks>
    Public Function GetCorrectServerUIFileName(ByVal sFileName As String, ByVal sLanguage As String) As String
        Dim sFilePath As String = ""
        Dim requestedUIFilePath As String = GetLanguageFilePath(sLanguage, sFileName)
        Dim defaultLanugageFilePath As String = GetLanguageFilePath("English", sFileName)

        If File.Exists(requestedUIFilePath) Then
            sFilePath = requestedUIFilePath
        ElseIf File.Exists(defaultLanugageFilePath) Then
            sFilePath = defaultLanugageFilePath
        Else
            ' get the most current language file we have on the server
            sFilePath = GetLastUILangFile()
            If sFilePath <> "" Then
                Return Path.GetDirectoryName(sFilePath)
            End If
        End If

        Return sFilePath.Replace("\" & sFileName, "")
    End Function

    ''' <summary>
    ''' Gets the most current language file which should have the latest version information in it
    ''' </summary>
    ''' <returns>The full path to the language file to be used for updates checking</returns>
    ''' <remarks></remarks>
    Private Function GetLastUILangFile() As String
        Dim languageDir As String = System.IO.Path.Combine(Windows.Forms.Application.StartupPath, "Languages")
        If Not (System.IO.Directory.Exists(languageDir)) Then
            ' Creating the folder lets GetFiles below run when no language folder exists yet.
            System.IO.Directory.CreateDirectory(languageDir)
        End If

        Dim langDirInfo As New System.IO.DirectoryInfo(Windows.Forms.Application.StartupPath & "\Languages")
        Dim langDirFiles As IO.FileInfo() = langDirInfo.GetFiles("TalbedexUILangData.xml", SearchOption.AllDirectories)

        'loop through all language files and keep the last one found
        Dim eachFileInFolder As IO.FileInfo
        Dim latestUILangFile As String = ""

        ' The result is the last entry in the order GetFiles returns, or an empty string when no
        ' file is found.
        For Each eachFileInFolder In langDirFiles

            latestUILangFile = eachFileInFolder.FullName

        Next

        Return latestUILangFile

    End Function
    ''' <summary>
    ''' This function get all UI language xml file form all subfolders on the Windows.Forms.Application.StartupPath\Languages
    ''' it check the versions on it. it good if it is the same versions with the application server.
    ''' </summary>
    ''' <returns>FileInfo array</returns>
    ''' <remarks></remarks>
    Public Function GetLanguageFilesFromServer() As System.IO.FileInfo()

        Dim langDirInf As New IO.DirectoryInfo(Windows.Forms.Application.StartupPath + "\Languages")
        Dim langDirFiles As IO.FileInfo() = langDirInf.GetFiles("TalbedexUILangData.xml", SearchOption.AllDirectories)

        Dim langDirFilesLength As Integer = langDirFiles.Length
        Dim xmlDoc = New Xml.XmlDocument
        'loop through all language file to check if it the same versions as the application server is
        'if not need to set the this file into ==> Nothing <==
        'Example
        '       langDirFiles[0]= "written details.xml"
        '       .
        '       .
        '       .
        '       langDirFiles[nth-1] = "..."
        '       langDirFiles[nth] = Nothing <== it is not suitable for this version

        For i = 0 To langDirFilesLength - 1
            xmlDoc.Load(langDirFiles(i).FullName)
            Dim version As String = xmlDoc.DocumentElement.Attributes.GetNamedItem("version").Value
            ' This is an exact string match against the file's version attribute.
            If version <> "2.11.3" Then
                langDirFiles(i) = Nothing
            End If
        Next

        Return langDirFiles

    End Function


    Private Function GetLanguageFilePath(ByVal sLanguage As String, ByVal sFileName As String) As String
        Dim sFilePath As String = Path.Combine(Windows.Forms.Application.StartupPath, "Languages\" & sLanguage & "\" & sFileName)
        ' The trailing separator stops a sibling folder whose name merely starts with "Languages"
        ' from passing the prefix check. GetFullPath resolves ".." segments before the comparison.
        Dim languageDir As String = Path.GetFullPath(Path.Combine(Windows.Forms.Application.StartupPath, "Languages")).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        If Not Path.GetFullPath(sFilePath).StartsWith(languageDir, StringComparison.OrdinalIgnoreCase) Then
            Throw New UnauthorizedAccessException("The requested file is outside the language folder.")
        End If
        Return sFilePath
    End Function

    Public Function UITextFileHashFromServer(ByVal sFileName As String, ByVal sLanguage As String) As String
        Dim sFilePath As String = GetLanguageFilePath(sLanguage, sFileName)
        ' When the file is absent, the hash is taken of this literal instead of file contents.
        Dim hashCode As String = "server"

        Dim sFileData As StreamReader = Nothing
        If IO.File.Exists(sFilePath) Then
            Try
                ' open for reading UNICODE encoded data
                sFileData = New StreamReader(sFilePath, New System.Text.UnicodeEncoding(), True)
                hashCode = sFileData.ReadToEnd
            Finally
                If sFileData IsNot Nothing Then
                    sFileData.Close()
                End If
            End Try
        End If

        ' The hash comes from String.GetHashCode of the text, so both sides of a comparison must
        ' compute it the same way.
        Return hashCode.GetHashCode.ToString

    End Function
#End Region ' UI Text

#Region "Structs"
    <Serializable()> _
    Public Structure SAMModuleData
        Dim MasterPassword As String
        Dim ModelSerNum As Long
    End Structure

#End Region

End Class
