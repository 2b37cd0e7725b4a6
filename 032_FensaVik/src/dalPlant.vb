Imports System.Data.OleDb

''' <summary>
''' Reads one PLANTSTRUCTURE row by CODE into dsPlantStructure and writes it back, for the plant node form.
''' </summary>
Public Class dalPlant
    Inherits dalBase

    Friend WithEvents dbConnection As OleDbConnection
    Public WithEvents daPlantStructure As OleDbDataAdapter
    Public WithEvents DsPlantStructure1 As FensaVik.dsPlantStructure

    Public Sub New()
        MyBase.New()
        Me.dbConnection = New OleDbConnection()
        Me.daPlantStructure = New OleDbDataAdapter()
        Me.DsPlantStructure1 = New FensaVik.dsPlantStructure()
        BuildKeyCommands(Me.daPlantStructure, Me.DsPlantStructure1.PLANTSTRUCTURE, "CODE", Me.dbConnection)
    End Sub

    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        BindCommands(Me.daPlantStructure, dataConnection)
    End Sub

End Class
