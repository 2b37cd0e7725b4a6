Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ValleRo
Imports ValtaRa
Imports PrivoTia
Imports AldeNex
Imports ElreTix

Partial Public Class dalProcedure
    Inherits dalBase


#Region " Yet to be Implemented Methods "

#End Region

#Region " BaseDAL Implementation - MakeTables "

    ''' <summary>
    ''' SetDbParameters - a call to SetDbParameters does not set db parameters values, 
    '''                   it just creates the command parameters so we don't have to do it all the time
    ''' </summary>
    ''' <param name="dataConnection"></param>
    ''' <remarks></remarks>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As IDataConnection)

        'SELECT COMMAND
        OleDbSelectCommand1.Connection = dataConnection.DbConnection
        ' OleDb throws if a command runs on a connection with a pending transaction unless
        ' Transaction is set to it. When DbTransaction is Nothing, the command runs outside any
        ' transaction.
        OleDbSelectCommand1.Transaction = dataConnection.DbTransaction

        'INSERT COMMAND
        OleDbInsertCommand1.Connection = dataConnection.DbConnection
        ' Connection and transaction are always set together so each command joins the caller's
        ' transaction.
        OleDbInsertCommand1.Transaction = dataConnection.DbTransaction

        'UPDATE COMMAND
        OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction

        'DELETE COMMAND
        OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction

    End Sub

#End Region

End Class
