/*
 * Immutable, serializable holder for one value read from a table field, carrying the field's type,
 * an index and an AsFound flag.
 */
using System;

namespace ValleRo.BxData
{
    /// <summary>
    /// The record-object
    /// </summary>
    [Serializable()]
    public class RecordObj
    {
        public readonly string Table;
        public readonly string Field;
        public readonly Type   FieldType;
        public readonly object Value;
        public readonly int    Index;
        public readonly bool   AsFound;

        public RecordObj(string sTable, string sField, Type tType, object oValue, int Index, bool bAsFound)
        {
            Table = sTable;
            Field = sField;
            FieldType = tType;
            Value = oValue;
            // The this prefix is needed because the parameter Index hides the field of the same
            // name.
            this.Index = Index;
            AsFound = bAsFound;
        }

        /// <summary>
        /// The record-object without AsFound information
        /// </summary>
        public RecordObj(string sTable, string sField, Type tType, object oValue, int Index)
        {
            // This constructor never assigns AsFound, so the field keeps the bool default, false.
            Table = sTable;
            Field = sField;
            FieldType = tType;
            Value = oValue;
            this.Index = Index;
        }
    }
}
