Imports System.Data.OleDb

''' <summary>
''' Reads one CALREPEATHISTORY row by CODE into dsResult and writes it back, for the result properties form.
''' </summary>
Public Class dalResult
    Inherits dalBase

    Friend WithEvents dbConnection As OleDbConnection
    Public WithEvents daResult As OleDbDataAdapter
    Public WithEvents DsResult1 As FensaVik.dsResult

    Public Sub New()
        MyBase.New()
        Me.dbConnection = New OleDbConnection()
        Me.daResult = New OleDbDataAdapter()
        Me.DsResult1 = New FensaVik.dsResult()
        BuildKeyCommands(Me.daResult, Me.DsResult1.CALREPEATHISTORY, "CODE", Me.dbConnection)
    End Sub

    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        BindCommands(Me.daResult, dataConnection)
    End Sub

End Class
