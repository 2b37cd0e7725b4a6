Imports System.Data.OleDb

Partial Public Class DbIOResult

    ''' <summary>
    ''' Creates the connection and the commands with their SQL and parameters. The connection
    ''' string is set by the caller, and each call hands its own connection and transaction to
    ''' the command it runs.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.OleDbConnection1 = New OleDbConnection()
    End Sub

End Class
