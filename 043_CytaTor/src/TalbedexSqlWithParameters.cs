/*
 * Serves as the cache key that pairs a SQL text with a snapshot of its parameters. Both
 * constructors build a private parameter collection, either by cloning a given one or by copying
 * an OleDb collection, so later edits to the command's parameters cannot change a stored key. Two
 * keys are equal when the texts are equal and the collections hold the same names with equal
 * values.
 */
using System;
using System.Collections.Generic;

using System.Data.OleDb;

namespace CytaTor
{
public class TalbedexSqlWithParameters {

    private String oleDbCmd;
    private TalbedexParameterCollection parameters;
    
    public TalbedexSqlWithParameters(String sqlCmd, TalbedexParameterCollection parameters) {
        oleDbCmd = sqlCmd;
        this.parameters = parameters.Clone();
    }

    public TalbedexSqlWithParameters(String sqlCmd, OleDbParameterCollection oleDbParameters) {
        oleDbCmd = sqlCmd;
        this.parameters = new TalbedexParameterCollection(oleDbParameters);
    }

    public override string ToString() {
        String ret = "";
        ret += "SQL: " + oleDbCmd + "\n";
        ret += "Params:\n";
        foreach (KeyValuePair<String, TalbedexParameter> entry in parameters.nameParameterMap) {
            TalbedexParameter entryValue = entry.Value;
            ret += " - " + entryValue.ParameterName + ": " + entryValue.Value + "\n";
        }
        return ret;
    }

    public override bool Equals(Object obj) {
        if (obj is TalbedexSqlWithParameters == false)
            return false;
        TalbedexSqlWithParameters other = (TalbedexSqlWithParameters)obj;
        return oleDbCmd.Equals(other.oleDbCmd) && parameters.Equals(other.parameters);
    }

    public override int GetHashCode() {
        return oleDbCmd.GetHashCode() ^ parameters.GetHashCode();
    }
        
}
}
