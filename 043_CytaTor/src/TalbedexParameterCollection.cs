/*
 * Keeps a command's own parameters in a map keyed by parameter name, so adding a name that already
 * exists replaces the earlier parameter. A collection can be filled from an OleDb parameter
 * collection, values included, or deep-copied from another collection so that a cache key keeps
 * its own snapshot. Equality compares the maps name by name, and the hash does not depend on
 * order, so two collections built in different orders match the same cache entry.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using System.Data;
using System.Data.OleDb;

namespace CytaTor
{
public class TalbedexParameterCollection : ITalbedexParameterCollection {
        
    /// <summary>
    /// Internal so the command and the key's ToString can walk the parameters directly.
    /// </summary>
    internal Dictionary<String, TalbedexParameter> nameParameterMap = new Dictionary<String, TalbedexParameter>();
    
    public TalbedexParameterCollection() {
    }
    public TalbedexParameterCollection(OleDbParameterCollection oleDbParameters) {
            
        foreach (OleDbParameter param in oleDbParameters) {
            IDataParameter newParam = this.Add(param.ParameterName, param.OleDbType, param.Size, param.SourceColumn);
            newParam.Value = param.Value;
        }
    }

    public TalbedexParameterCollection(TalbedexParameterCollection other) {
        foreach (KeyValuePair<String, TalbedexParameter> param in other.nameParameterMap) {
            // Each parameter is cloned, so later changes to the source collection's parameters
            // leave this copy unchanged.
            nameParameterMap[param.Key] = param.Value.Clone();
        }
    }
        
    public System.Data.IDataParameter Add(string parameterName, OleDbType sqlDbType, int size, string sourceColumn) {
        TalbedexParameter newParameter = new TalbedexParameter(parameterName, sqlDbType, size, sourceColumn);
        nameParameterMap[parameterName] = newParameter;
        return newParameter;
    }
    public void AddRange(System.Data.IDataParameter[] ODP) {
        foreach (System.Data.IDataParameter param in ODP) {
            // Each element is cast to OleDbParameter for its type and size, so any other
            // IDataParameter throws InvalidCastException.
            TalbedexParameter newParameter = new TalbedexParameter(
                param.ParameterName, ((OleDbParameter)param).OleDbType,
                ((OleDbParameter)param).Size, param.SourceColumn
            );
            nameParameterMap[param.ParameterName] = newParameter;
        }
    }

    public Object this[String fieldName]
    {
        get
        {
            // Returns the TalbedexParameter itself. A missing name throws KeyNotFoundException.
            return nameParameterMap[fieldName];
        }
    }

    public override bool Equals(object otherObj) {
        if(otherObj is TalbedexParameterCollection == false)
            return false;
        TalbedexParameterCollection other = (TalbedexParameterCollection)otherObj;
        if (other.nameParameterMap.Count != this.nameParameterMap.Count)
            return false;
        foreach (KeyValuePair<String, TalbedexParameter> param in this.nameParameterMap) {
            if (other.nameParameterMap.ContainsKey(param.Key) == false)
                return false;
            // With equal counts and every name here found there, the maps hold the same names, so
            // only the values decide the rest.
            if (param.Value.Equals(other.nameParameterMap[param.Key]) == false)
                return false;
        }
        return true;
    }


    public TalbedexParameterCollection Clone() {
        return new TalbedexParameterCollection(this);
    }

    public override int GetHashCode() {
        int hashCode = 0;
        foreach (KeyValuePair<String, TalbedexParameter> param in nameParameterMap) {
            int paramNameCode = param.Value.ParameterName.GetHashCode();
            int paramValueCode = param.Value.Value != null? param.Value.Value.GetHashCode(): 0;
            // XOR ignores order: parameters a and b give (ha ^ va) ^ (hb ^ vb) either way, and an
            // empty collection hashes to 0.
            hashCode ^= paramNameCode ^ paramValueCode;
        }
        return hashCode;
    }
}
}
