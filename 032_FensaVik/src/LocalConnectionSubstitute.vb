Imports ValleRo

''' <summary>
''' The rest of LocalConnectionSubstitute: it wraps a connection and transaction handed in by a
''' caller that has no session, so the Dbh classes can run on them.
''' </summary>
Partial Friend Class LocalConnectionSubstitute

    Private m_connection As System.Data.OleDb.OleDbConnection
    Private m_transaction As System.Data.OleDb.OleDbTransaction

    Private ReadOnly Property IDataConnection_DbConnection() As OleDb.OleDbConnection Implements IDataConnection.DbConnection
        Get
            Return m_connection
        End Get
    End Property

    Private ReadOnly Property IDataConnection_DbTransaction() As OleDb.OleDbTransaction Implements IDataConnection.DbTransaction
        Get
            Return m_transaction
        End Get
    End Property

    Public Sub CommitTransaction() Implements IDataConnection.CommitTransaction
        m_transaction.Commit()
        m_transaction = Nothing
        RaiseEvent TransactionCommitted(Me, EventArgs.Empty)
    End Sub

    Public Sub RollbackTransaction() Implements IDataConnection.RollbackTransaction
        m_transaction.Rollback()
        m_transaction = Nothing
        RaiseEvent TransactionRollback(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The caller opened the connection itself, so there is no login to check.
    ''' </summary>
    Public Sub TestLogin() Implements IDataConnection.TestLogin
    End Sub

    ''' <summary>
    ''' No session stands behind this connection, so it offers none of the session's services.
    ''' </summary>
    Public Function GetInstrumentservices() As IInstrumentServices Implements IDataConnection.GetInstrumentservices
        Return Nothing
    End Function

    Public Function GetCalibratorServices() As ICalibratorServices Implements IDataConnection.GetCalibratorServices
        Return Nothing
    End Function

    Public Function GetHiddenFieldServices() As IHiddenFieldServices Implements IDataConnection.GetHiddenFieldServices
        Return Nothing
    End Function

End Class
