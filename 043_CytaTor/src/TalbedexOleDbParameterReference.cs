/*
 * Adapts an existing OleDbCommand's parameter collection to the shared interface, forwarding each
 * addition straight to that collection so the wrapped command sees it. The name indexer returns
 * the OleDbParameter object itself.
 */
using System;
using System.Collections.Generic;

using System.Data.OleDb;
using System.Data;

namespace CytaTor {
public class TalbedexOleDbParameterReference : ITalbedexParameterCollection {
        
    private OleDbParameterCollection oleDbParametersReference;
    
    public TalbedexOleDbParameterReference(OleDbParameterCollection oleDbParameters) {
        this.oleDbParametersReference = oleDbParameters;
    }
        
    public System.Data.IDataParameter Add(string parameterName, OleDbType sqlDbType, int size, string sourceColumn) {
        return this.oleDbParametersReference.Add(parameterName, sqlDbType, size, sourceColumn);
    }
    public void AddRange(System.Data.IDataParameter[] ODP) {
        this.oleDbParametersReference.AddRange(ODP);
    }

    public Object this[String fieldName]
    {
        get
        {
            return oleDbParametersReference[fieldName];
        }
    }
}
}
