Imports System.Threading
Imports System.Net.Sockets

Friend Class EnsureKeepAlive
    'Dette objektet pinger serveren så ofte at denne ikke mener klienten er borte
    Dim _keepServerAlive As Boolean
    Dim _session As BrideLia.Session

    Public Sub New(ByVal session As BrideLia.Session)
        _session = session
        _keepServerAlive = True
        'KEEPALIVE Må starte som foreground-thread.
        'vi må bidra til at applikasjonen ikke lukkes
        'siden vi ikke kan være snill og spørre brukeren
        Console.WriteLine("{0} KEEPALIVE: Starting thread()", DateTime.Now)
        Dim keepAliveWorker As Thread = New Thread(AddressOf KeepAliveThread)
        keepAliveWorker.Start()
    End Sub

    Public Sub StopKeepAlive()
        _keepServerAlive = False
    End Sub

    Public Sub KeepAliveThread()

        While _keepServerAlive
            Console.WriteLine("{0} KEEPALIVE: Will KeepAlive()", DateTime.Now)
            Try
                _session.KeepAlive()
            Catch ex As SocketException
                'WCF socket exceptions
                If MessageBox.Show(frmMainMDIBase.Instance, ex.Message, "ELVILIX Server connection lost", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Exclamation) = DialogResult.Abort Then
                    frmMainMDIBase.ServerErrorAndClosingDownFlag = True
                    Application.Exit()
                    Thread.CurrentThread.Abort()
                End If
            Catch ex As ValleRo.BxProtectionKeyException
                'Dotnetremoting throws unexpected errors over serialized exceptions
                'crash the client...
                System.Windows.Forms.MessageBox.Show(ex.Message, ex.Caption)
                _session.Dispose()
                System.Diagnostics.Process.GetCurrentProcess.Kill()
            End Try
            Thread.Sleep(5000)
        End While
    End Sub
End Class
