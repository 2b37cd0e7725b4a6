/*
 * Records one query parameter's name, OleDb type, size, source column and value, which is what the
 * cache needs to copy a parameter and compare it with another. Equality and hashing use only name
 * and value, so two parameters that differ only in type or size count as the same for cache
 * lookups. The IDataParameter members it does not store throw when used.
 */
using System;

using System.Data;
using System.Data.OleDb;

namespace CytaTor
{
public class TalbedexParameter : IDataParameter {
        
    private String parameterName;
    public String ParameterName { get { return this.parameterName; }
        set { this.parameterName = value; } }
        
    public System.Data.DbType DbType { get { throw new Exception("Talbedex cache: unimplemented method"); }
        set { throw new Exception("Talbedex cache: unimplemented method"); } }
        
    private OleDbType oleDbType;
    public OleDbType OleDbType { get { return this.oleDbType; }
        set { this.oleDbType = value; } }
        
    public System.Data.ParameterDirection Direction { get { throw new Exception("Talbedex cache: unimplemented method"); }
        set { throw new Exception("Talbedex cache: unimplemented method"); } }
        
    private int size;
    public System.Int32 Size { get { return this.size; }
        set { this.size = value; } }
        
    private String sourceColumn;
    public String SourceColumn { get { return this.sourceColumn; }
        set { this.sourceColumn = value; } }
    
    /// <summary>
    /// Value is copied by reference, so a mutable value object is shared between the original and
    /// the copy.
    /// </summary>
    public TalbedexParameter(TalbedexParameter other) {
        this.parameterName = other.parameterName;
        this.oleDbType = other.oleDbType;
        this.size = other.size;
        this.sourceColumn = other.sourceColumn;
        this.Value = other.Value;
    }
    
    public Boolean IsNullable { get { throw new Exception("Talbedex cache: unimplemented method"); }}
    
    public System.Data.DataRowVersion SourceVersion { get { throw new Exception("Talbedex cache: unimplemented method"); }
        set { throw new Exception("Talbedex cache: unimplemented method"); } }

    public TalbedexParameter Clone() {
        return new TalbedexParameter(this);
    }

    private Object value;
    public Object Value {
        get {
            return value;
        }
        set {
            this.value = value;
        }
    }
    
    /// <summary>
    /// Value stays null until set; the collection that copies from OleDb parameters assigns it
    /// right after this call.
    /// </summary>
    public TalbedexParameter(String parameterName, OleDbType sqlDbType, int size, String sourceColumn) {
        this.parameterName = parameterName;
        this.oleDbType = sqlDbType;
        this.size = size;
        this.sourceColumn = sourceColumn;
    }
    
    public override bool Equals(object otherObj) {
        if (otherObj is TalbedexParameter == false)
            return false;
        TalbedexParameter other = (TalbedexParameter)otherObj;
        if (this.parameterName != other.parameterName)
            return false;
        // A null Value on either side makes the parameters unequal, even when both values are
        // null.
        if (this.value == null || other.value == null)
            return false;
        return this.value.Equals(other.value);
    }

    public override int GetHashCode() {
        if (String.IsNullOrWhiteSpace(parameterName) && value == null) {
            return 0;
        }
        if (String.IsNullOrWhiteSpace(parameterName)) {
            return value.GetHashCode();
        }
        if (value == null) {
            return parameterName.GetHashCode();
        }
        // For name "a" and value 5 this gives (527 + hash("a")) * 31 + 5, since 17 * 31 = 527 and
        // an Int32 hashes to itself.
        return (17 * 31 + parameterName.GetHashCode()) * 31 + value.GetHashCode();
    }
}
}
