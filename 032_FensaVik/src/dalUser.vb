Imports System.Data.OleDb

''' <summary>
''' Reads one PERSON row by CODE into dsUser and writes it back, for the user and password forms.
''' </summary>
Public Class dalUser
    Inherits dalBase

    Friend WithEvents dbConnection As OleDbConnection
    Public WithEvents daUser As OleDbDataAdapter
    Public WithEvents DsUser1 As FensaVik.dsUser

    Public Sub New()
        MyBase.New()
        Me.dbConnection = New OleDbConnection()
        Me.daUser = New OleDbDataAdapter()
        Me.DsUser1 = New FensaVik.dsUser()
        BuildKeyCommands(Me.daUser, Me.DsUser1.PERSON, "CODE", Me.dbConnection)
    End Sub

    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        BindCommands(Me.daUser, dataConnection)
    End Sub

End Class
