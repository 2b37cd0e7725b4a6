/*
 * Session contract that exposes one OLE DB connection and its transaction, commit and rollback
 * with matching events, a login check, and access to the instrument, calibrator and hidden-field
 * service objects.
 */
using System;
using System.Data.OleDb;
using System.Data.SqlClient;

namespace ValleRo
{
	public interface IDataConnection
	{
        OleDbConnection DbConnection { get; }
        OleDbTransaction DbTransaction { get; }
		bool IsTransactionPending();
		event EventHandler TransactionCommitted;
		event EventHandler TransactionRollback;
		void CommitTransaction();
		void RollbackTransaction();
		/// <summary>
		/// Throws BxLoggedOffErrorMessageException when the session is not logged in.
		/// </summary>
		void TestLogin();
		IInstrumentServices GetInstrumentservices();
		ICalibratorServices GetCalibratorServices();
		IHiddenFieldServices GetHiddenFieldServices();
	}
}
