Imports System.IO
Imports QualeRia
Imports ValleRo

''' <summary>
''' The tests' child process (this assembly run as a program): it runs one job of Talbedex with the
''' command line and the program folder the test gave it, and writes what it saw to the console.
''' Message boxes that the job raises on the way are closed, so that the run never waits for a user.
''' </summary>
Public Module ChildProgram

    <STAThread()>
    Public Function Main(ByVal args As String()) As Integer
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, AddressOf CloseOpenForms
        closer.Start()
        Select Case args(0)
            Case "cmdline"
                Try
                    Talbedex.Login()
                Catch ex As Exception
                    ' The mode is not set, so the login stops after the command line is read.
                End Try
                Console.WriteLine("ParametersUsed=" & RunWithParametersClass.ParametersUsed)
                Console.WriteLine("DatabaseName=" & RunWithParametersClass.DatabaseName)
                Console.WriteLine("Language=" & RunWithParametersClass.Language)
                Console.WriteLine("UserID=" & RunWithParametersClass.UserID)
                Console.WriteLine("DeviceID=" & RunWithParametersClass.DeviceID)
            Case "login"
                ListDatabasesInLoginForm()
        End Select
        closer.Dispose()
        ' The session's keep-alive thread runs until a logout stops it: end the process here.
        Console.Out.Flush()
        Environment.Exit(0)
        Return 0
    End Function

    ''' <summary>
    ''' A stand-alone login makes the client services and the session (the login form is closed
    ''' unanswered); then, in client-server mode, a new login form lists the databases of those
    ''' client services.
    ''' </summary>
    Private Sub ListDatabasesInLoginForm()
        Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE
        Try
            Talbedex.Login()
        Catch ex As Exception
            Console.WriteLine("LoginError=" & ex.Message)
        End Try
        Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER
        Dim login As New frmLogin
        Dim cbo As ComboBox = CType(login.Controls.Find("cboDatabase", True).Single(), ComboBox)
        Dim host As Control = login.Controls.Find("lblHostName", True).Single()
        Console.WriteLine("Host=" & host.Text)
        For Each conn As Connection In cbo.Items
            Console.WriteLine("Database=" & conn.VisibleName & ";" & conn.Host)
        Next
        login.Dispose()
    End Sub

    Private Sub CloseOpenForms(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Visible Then f.Close()
        Next
    End Sub

End Module
