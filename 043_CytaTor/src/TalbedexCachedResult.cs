/*
 * Holds a query's column schema and row values in memory so a reader can replay them later. One
 * constructor copies column names and types from a live reader and starts with no rows. AddRow
 * then appends rows one at a time as that reader advances. The other constructor wraps a single
 * scalar as one row in one column. Columns are found by position or through a name-to-index map
 * built once at construction.
 */
using System;
using System.Collections.Generic;

using System.Data;

namespace CytaTor
{
public class TalbedexCachedResult
{

    private List<Object[]> rows;

    private int nColumns;

    private Type[] fieldTypes;

    private String[] fieldNames;

    /// <summary>
    /// Maps each column name to its position; if a reader returns two columns with the same name,
    /// the later position overwrites the earlier one.
    /// </summary>
    private Dictionary<String, int> fieldIndexMap = new Dictionary<string, int>();

    public TalbedexCachedResult(IDataReader fromReader) {
        nColumns = fromReader.FieldCount;
        fieldTypes = new Type[nColumns];
        fieldNames = new String[nColumns];

        for (int ifield = 0; ifield < nColumns; ifield++) {
            String fieldName = fromReader.GetName(ifield);
            fieldIndexMap[fieldName] = ifield;
            fieldNames[ifield] = fieldName;
            Type fieldType = fromReader.GetFieldType(ifield);
            fieldTypes[ifield] = fieldType;
        }

        rows = new List<object[]>();
    }

    /// <summary>
    /// A null scalar still becomes a stored row holding null, with a null field type, so a stored
    /// null result is served like any other.
    /// </summary>
    public TalbedexCachedResult(Object ExecuteScalar) {
        nColumns = 1;
        fieldTypes = new Type[1];
        fieldNames = new String[1];
        String fieldName = "OBJECT";
        fieldIndexMap[fieldName] = 0;
        fieldNames[0] = fieldName;
        if (ExecuteScalar != null)
            fieldTypes[0] = ExecuteScalar.GetType();
        else
            fieldTypes[0] = null;
        rows = new List<object[]>();

        Object[] thisRow = new Object[nColumns];
        thisRow[0] = ExecuteScalar;
        rows.Add(thisRow);
    }

    /// <summary>
    /// The array is added to the list before GetValues fills it in place, so the stored row ends up
    /// holding the reader's current values.
    /// </summary>
    public void AddRow(IDataReader fromReader) {
        Object[] thisRow = new Object[nColumns];
        rows.Add(thisRow);
        fromReader.GetValues(thisRow);
    }

    public int getNumRows() {
        return rows.Count;
    }

    public int FieldCount {
        get {
            return nColumns;
        }
    }

    public Object this[int iRow, String fieldName]
    {
        get
        {
            // An unknown name throws KeyNotFoundException; a row index out of range throws from
            // the list indexer.
            if (fieldIndexMap.ContainsKey(fieldName) == false)
                throw new KeyNotFoundException("TalbedexCachedResult: field name not found");
            int iColumn;
            fieldIndexMap.TryGetValue(fieldName, out iColumn);
            return rows[iRow][iColumn];
        }
        
    }

    public Object this[int iRow, int iColumn] {
        get {
            return rows[iRow][iColumn];
        }
    }
    
    public int GetColumnIndex(String fieldName) {
        if (fieldIndexMap.ContainsKey(fieldName) == false)
            throw new KeyNotFoundException("TalbedexCachedResult: field name not found");
        int iColumn;
        fieldIndexMap.TryGetValue(fieldName, out iColumn);
        return iColumn;
    }

    public String GetName(int iColumn) {
        return fieldNames[iColumn];
    }

    public Type GetFieldType(int iColumn) {
        return fieldTypes[iColumn];
    }
    
    public override String ToString() {
        String toret = "";
        toret += "Cached result set with " + rows.Count + " rows and "
            + nColumns + " columns\n";
        return toret;
    }

}
}
