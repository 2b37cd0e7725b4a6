/*
 * Parameter operations shared by a command's own collection and the wrapper over an OleDbCommand's
 * parameters.
 */
using System;

using System.Data;
using System.Data.OleDb;

namespace CytaTor
{
public interface ITalbedexParameterCollection {

    IDataParameter Add(string parameterName, OleDbType sqlDbType, int size, string sourceColumn);
    void AddRange(IDataParameter[] ODP);
    
    Object this[String fieldName] { get; }
}
}
