/*
 * Runs OleDb queries through a process-wide cache keyed by SQL text plus parameter names and
 * values, so a repeated query with the same arguments is answered from memory without touching the
 * connection. A command either wraps an existing OleDbCommand or keeps its own text, connection,
 * transaction and parameters. On a miss, a command of the second kind builds a fresh OleDbCommand
 * and copies every parameter and its value into it. Reader results are stored once the reader has
 * been read to its end, while scalar results are stored at once. Entries stay until one of the
 * remove methods drops them.
 */
using System;
using System.Collections.Generic;

using System.Data;
using System.Data.OleDb;

namespace CytaTor {
public class TalbedexDbCommand
{
    /// <summary>
    /// Static, so every instance shares it; scalar and reader results for the same key occupy the
    /// same entry.
    /// </summary>
    private static Dictionary<TalbedexSqlWithParameters, TalbedexCachedResult> cachedResults
        = new Dictionary<TalbedexSqlWithParameters, TalbedexCachedResult>();
    
    
    private OleDbCommand oleDbCommand;
    
    private String sqlCmdText;
    private TalbedexParameterCollection ownParameters;
    /// <summary>
    /// For a wrapped command this returns a new wrapper on each call, and additions go straight
    /// into the OleDbCommand's own parameters.
    /// </summary>
    public ITalbedexParameterCollection Parameters {
        get {
            if (ownParameters != null)
                return ownParameters;
            else
                return new TalbedexOleDbParameterReference(oleDbCommand.Parameters);
        }
    }
    
    private OleDbConnection connection;
    private OleDbTransaction transaction;
    
    public TalbedexDbCommand(String sqlCmdText, OleDbConnection connection, OleDbTransaction transaction) {
        this.sqlCmdText = sqlCmdText;
        this.connection = connection;
        this.transaction = transaction;
        this.ownParameters = new TalbedexParameterCollection();
    }
    
    /// <summary>
    /// Leaves connection and transaction null; TalbedexDbSetDbInfo sets them, and a query that
    /// misses the cache needs them to run.
    /// </summary>
    public TalbedexDbCommand(String sqlCmdText)
    {
        this.sqlCmdText = sqlCmdText;
        this.ownParameters = new TalbedexParameterCollection ();
    }
    
    public void TalbedexDbSetDbInfo(OleDbConnection connection, OleDbTransaction transaction) {
        this.connection = connection;
        this.transaction = transaction;
    }

    /// <summary>
    /// No own parameter collection is made here, so Parameters falls through to the wrapped
    /// command's collection.
    /// </summary>
    public TalbedexDbCommand(OleDbCommand givenOleDbCommand)
    {
        this.oleDbCommand = givenOleDbCommand;
    }
    
    public TalbedexDbReader ExecuteReader(CommandBehavior behavior)
    {
        // The key is built from the parameters as they are at this call, so changing a value
        // between calls selects a different entry.
        TalbedexSqlWithParameters args;
        if (oleDbCommand != null) {
            args = new TalbedexSqlWithParameters(oleDbCommand.CommandText, oleDbCommand.Parameters);
        }
        else {
            args = new TalbedexSqlWithParameters(sqlCmdText, ownParameters);
        }
        if (cachedResults.ContainsKey(args)) {
            TalbedexCachedResult cachedResult;
            cachedResults.TryGetValue(args, out cachedResult);
            // A hit needs no connection; the returned reader replays the stored rows, starting
            // before the first one.
            return new TalbedexDbReader(cachedResult);
        }
        else {
            OleDbCommand curr_command;
            if (oleDbCommand != null) {
                curr_command = oleDbCommand;
            }
            else {
                curr_command = new OleDbCommand(sqlCmdText, connection, transaction);
                foreach (KeyValuePair<String, TalbedexParameter> paramKeyValue
                        in ownParameters.nameParameterMap) {
                    OleDbParameter oleDbParam = curr_command.Parameters.Add(
                        new OleDbParameter(paramKeyValue.Value.ParameterName, paramKeyValue.Value.OleDbType,
                            paramKeyValue.Value.Size, paramKeyValue.Value.SourceColumn));
                    oleDbParam.Value = paramKeyValue.Value.Value;
                }
            }
            OleDbDataReader argsReaderOut = curr_command.ExecuteReader(behavior);
            TalbedexCachedResult argsResultsOut = new TalbedexCachedResult(argsReaderOut);
            // The result fills only as the caller calls Read, so the entry is stored when Read
            // reaches the end. A reader closed early leaves nothing cached, and the query runs again.
            TalbedexDbReader argsReader = new TalbedexDbReader(argsReaderOut, argsResultsOut);
            // Indexer assignment replaces any entry stored meanwhile under the same key, so the
            // reader that finishes last decides what stays.
            argsReader.allRowsRead = delegate { cachedResults[args] = argsResultsOut; };
            return argsReader;
        }
    }

    /// <summary>
    /// Drops only the entry matching the current text and parameter values; if there is no such
    /// entry, nothing happens.
    /// </summary>
    public void removeCachedResultsRow() {
        TalbedexSqlWithParameters args;
        if (oleDbCommand != null) {
            args = new TalbedexSqlWithParameters(oleDbCommand.CommandText, oleDbCommand.Parameters);
        }
        else {
            args = new TalbedexSqlWithParameters(sqlCmdText, ownParameters);
        }
        cachedResults.Remove(args);
    }
    
    //remove CachedResults for all tables
    public void removeAllCachedResultsRow() {
        // Clears every key for all instances, but not the DataSets held by
        // TalbedexDataAdapterCache.
        cachedResults.Clear();
    }

    public Object ExecuteScalar()
    {
        TalbedexSqlWithParameters args;
        if (oleDbCommand != null) {
            args = new TalbedexSqlWithParameters(oleDbCommand.CommandText, oleDbCommand.Parameters);
        }
        else {
            args = new TalbedexSqlWithParameters(sqlCmdText, ownParameters);
        }
        if (cachedResults.ContainsKey(args)) {
            TalbedexCachedResult cachedResult;
            cachedResults.TryGetValue(args, out cachedResult);
            // A reader result stored under this key also answers here, with the first column of
            // its first row; an empty one throws ArgumentOutOfRangeException.
            return cachedResult[0, 0];
        }
        else {
            OleDbCommand curr_command;
            if (oleDbCommand != null) {
                curr_command = oleDbCommand;
            }
            else {
                curr_command = new OleDbCommand(sqlCmdText, connection, transaction);
                foreach (KeyValuePair<String, TalbedexParameter> paramKeyValue
                         in ownParameters.nameParameterMap) {
                    OleDbParameter oleDbParam = curr_command.Parameters.Add(
                        new OleDbParameter(paramKeyValue.Value.ParameterName, paramKeyValue.Value.OleDbType,
                            paramKeyValue.Value.Size, paramKeyValue.Value.SourceColumn));
                    oleDbParam.Value = paramKeyValue.Value.Value;
                }
            }
            // The scalar, null included, is wrapped as a one-row result, so a later ExecuteReader
            // with the same key yields a single column named OBJECT.
            TalbedexCachedResult argsResultsOut = new TalbedexCachedResult(curr_command.ExecuteScalar());
            cachedResults[args] = argsResultsOut;
            return argsResultsOut[0, 0];
        }
    }
    
    public TalbedexDbReader ExecuteReader() {
        return ExecuteReader(CommandBehavior.Default);
    }
    
    /// <summary>
    /// Disposes only a wrapped OleDbCommand; a command built from text keeps no OleDbCommand here
    /// to dispose.
    /// </summary>
    public void Dispose() {
        if (oleDbCommand != null) {
            oleDbCommand.Dispose();
        }
    }
}
}
