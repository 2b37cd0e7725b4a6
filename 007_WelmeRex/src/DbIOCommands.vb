Imports System.Data.OleDb

''' <summary>
''' Builds the commands of the DbIO components whose designer code is not at hand: the SQL text
''' and one parameter per "?" in the order given, each named after its column.
''' </summary>
Friend Module DbIOCommands

    Friend Function NewCommand(ByVal sql As String, ByVal connection As OleDbConnection, ByVal ParamArray names() As String) As OleDbCommand
        Dim command As New OleDbCommand(sql, connection)
        For Each name As String In names
            command.Parameters.Add(New OleDbParameter() With {.ParameterName = name, .SourceColumn = name})
        Next
        Return command
    End Function

End Module
