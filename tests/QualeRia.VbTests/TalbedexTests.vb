Imports System.Diagnostics
Imports System.IO
Imports System.Xml.Serialization
Imports ValleRo

''' <summary>
''' Talbedex's jobs, each run in a child process of this assembly (see ChildProgram), with the
''' licence key stand-in in force: no key is present.
''' </summary>
Public Class TalbedexTests

    ''' <summary>The test assembly in its build folder (the runner may load a shadow copy of it).</summary>
    Private Shared Function ProgramPath() As String
        Return New Uri(GetType(TalbedexTests).Assembly.CodeBase).LocalPath
    End Function

    ''' <summary>
    ''' Runs the child with the given job. Mono writes the stack of each NotImplementedException
    ''' (Mono's missing OleDb) and NullReferenceException (the session's missing data handlers)
    ''' where it is thrown, so a job shows its path to the database call even where the program
    ''' catches the error.
    ''' </summary>
    Friend Shared Function RunChild(ByVal args As String) As String()
        Dim exe As String = ProgramPath()
        Dim start As New ProcessStartInfo("mono", "--debug -O=-inline --trace=E:System.NotImplementedException,E:System.NullReferenceException """ & exe & """ " & args)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.WorkingDirectory = Path.GetDirectoryName(exe)
        Using child As Process = Process.Start(start)
            Dim output As String = child.StandardOutput.ReadToEnd()
            Assert.True(child.WaitForExit(120000), "the child process did not end")
            Return output.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub Login_ReadsDatabaseLanguageAndUserFromTheCommandLine()
        ' /D (device) is tested after /DB, so "/DB=" must not be taken for a device.
        Dim lines As String() = RunChild("cmdline /DB=Plant2 /LANG=FI /USER=tester /D=DEV-7")
        Assert.Contains("ParametersUsed=True", lines)
        Assert.Contains("DatabaseName=Plant2", lines)
        Assert.Contains("Language=FI", lines)
        Assert.Contains("UserID=tester", lines)
        Assert.Contains("DeviceID=DEV-7", lines)
    End Sub

    <Fact>
    Public Sub LoginForm_ListsTheDatabasesOfTheClientServices()
        Dim folder As String = Path.GetDirectoryName(ProgramPath())
        Dim list As New ConnectionList()
        list.AddConnection(New Connection("First", "dbserver", Connection.SqlServerProvider, "", "", "FIRSTDB", True))
        list.AddConnection(New Connection("Second", "(local)\SQL01", Connection.SqlServerProvider, "", "", "SECONDDB", True))
        Using writer As New StreamWriter(Path.Combine(folder, "DatabaseConnections.xml"))
            Call New XmlSerializer(GetType(ConnectionList)).Serialize(writer, list)
        End Using

        Dim lines As String() = RunChild("login")

        Assert.Contains("Host=testhost", lines)
        ' A host that starts with "(local)" is the application server's own host.
        Assert.Equal(New String() {"Database=First;dbserver", "Database=Second;testhost\SQL01"},
                     lines.Where(Function(l) l.StartsWith("Database=")).ToArray())
    End Sub

End Class
