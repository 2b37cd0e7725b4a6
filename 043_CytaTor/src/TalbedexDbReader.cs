/*
 * Implements IDataReader in two modes: over a live OleDbDataReader while recording its rows, or
 * over a stored result with no database access. In live mode each successful Read appends the
 * current row to the shared result. The first Read that finds no more rows invokes allRowsRead so
 * the command can store that result. In replay mode a row cursor walks the stored rows, and
 * values, names, types and ordinals come from the stored result. Typed getters unbox through the
 * indexer, and several IDataReader members throw instead of returning.
 */
using System;

using System.Data;
using System.Data.OleDb;

namespace CytaTor {
public class TalbedexDbReader : IDataReader {
    
    private OleDbDataReader oleDbReader;
    private TalbedexCachedResult cachedResult;
    
    private bool isClosed = false;
    
    /// <summary>
    /// Starts before the first row, so the first Read moves to row 0 as a fresh data reader does.
    /// </summary>
    private int iCurrRow = -1;

    /// <summary>
    /// Called when a live Read finds no more rows, so the command can store the complete result.
    /// </summary>
    internal Action allRowsRead;

    public TalbedexDbReader(OleDbDataReader oleRdr, TalbedexCachedResult cachedRsltOut) {
        this.oleDbReader = oleRdr;
        this.cachedResult = cachedRsltOut;
    }
    
    public TalbedexDbReader(TalbedexCachedResult cachedRsltIn) {
        this.cachedResult = cachedRsltIn;
    }
    
    public bool Read() {
        if(oleDbReader != null) {
            bool retRead = oleDbReader.Read();
            if (retRead)
                cachedResult.AddRow(oleDbReader);
            else if (allRowsRead != null)
                allRowsRead();
            return retRead;
        }
        else {
            // With two stored rows, the cursor values -1 and 0 are below 1, so the first two calls
            // return true; at row 1 the check fails and Read returns false.
            if (iCurrRow < cachedResult.getNumRows() - 1) {
                iCurrRow++;
                return true;
            }
            else
                return false;
        }
    }
    
    public Object this[String fieldName]
    {
        get
        {
            // In live mode values come straight from the OleDb reader, not from the recorded copy.
            if (oleDbReader != null)
                return oleDbReader[fieldName];
            else
                return cachedResult[iCurrRow, fieldName];
        }
        
    }

    public Object this[int i]
    {
        get {
            if (oleDbReader != null)
                return oleDbReader[i];
            else
                return cachedResult[iCurrRow, i];
        }
    }

    public int FieldCount {
        get {
            if (oleDbReader != null)
                return oleDbReader.FieldCount;
            else
                return cachedResult.FieldCount;
        }
    }

    public Boolean GetBoolean(int i) {
        // An unboxing cast needs the exact stored type; a boxed Int16 read through GetInt32, for
        // example, throws InvalidCastException.
        return (Boolean)this[i];
    }
    public Byte GetByte(int i) {
        return (Byte)this[i];
    }
    public Int64 GetBytes(int i, Int64 fieldOffset, Byte[] buffer, int bufferoffset, int length) {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }

    public Char GetChar(int i) {
        return (Char)this[i];
    }
    public Int64 GetChars(int i, Int64 fieldoffset, Char[] buffer, int bufferoffset, int length) {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }
    public System.Data.IDataReader GetData(int i) {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }
    public string GetDataTypeName(int i) {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }
    public DateTime GetDateTime(int i) {
        return (DateTime)this[i];
    }
    public decimal GetDecimal(int i) {
        return (decimal)this[i];
    }
    public double GetDouble(int i) {
        return (double)this[i];
    }
    public Type GetFieldType(int i) {
        if (oleDbReader != null) {
            return oleDbReader.GetFieldType(i);
        }
        else {
            return cachedResult.GetFieldType(i);
        }
    }
    public float GetFloat(int i) {
        return (float)this[i];
    }
    public Guid GetGuid(int i) {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }
    public Int16 GetInt16(int i) {
        return (Int16)this[i];
    }
    public Int32 GetInt32(int i) {
        return (Int32)this[i];
    }
    public Int64 GetInt64(int i) {
        return (Int64)this[i];
    }
    public string GetName(int i) {
        if (oleDbReader != null) {
            return oleDbReader.GetName(i);
        }
        else {
            return cachedResult.GetName(i);
        }
    }
    public int GetOrdinal(string name) {
        if (oleDbReader != null) {
            return oleDbReader.GetOrdinal(name);
        }
        else {
            // In replay mode an unknown name throws KeyNotFoundException from the stored result.
            return cachedResult.GetColumnIndex(name);
        }
    }
    public String GetString(int i) {
        return (String)this[i];
    }
    public Object GetValue(int i) {
        return this[i];
    }
    public int GetValues(Object[] values) {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }
    public Boolean IsDBNull(int i) {
        if (oleDbReader != null) {
            return oleDbReader.IsDBNull(i);
        }
        else {
            // Stored rows keep DBNull.Value from GetValues, so this comparison finds a database
            // null; a scalar null stored as plain null is not DBNull and reports false.
            return DBNull.Value.Equals(this[i]);
        }
    }

    public int Depth
    {
        get { throw new Exception("TalbedexDbReader: unimplemented method"); }
    }

    public bool IsClosed
    {
        get { return this.isClosed; }
    }

    public int RecordsAffected
    {
        get { throw new Exception("TalbedexDbReader: unimplemented method"); }
    }

    public DataTable GetSchemaTable()
    {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }

    public bool NextResult()
    {
        throw new Exception("TalbedexDbReader: unimplemented method");
    }

    /// <summary>
    /// Marks the reader closed in both modes; only Close sets this, and Dispose leaves IsClosed
    /// false.
    /// </summary>
    public void Close()
    {
        if (oleDbReader != null) {
            oleDbReader.Close();
        }
        
        this.isClosed = true;
    }
    
    public void Dispose() {
        if (oleDbReader != null) {
            oleDbReader.Dispose();
        }
    }
}
}
