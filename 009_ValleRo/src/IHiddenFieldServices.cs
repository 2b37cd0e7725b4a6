using System.Collections;

namespace ValleRo
{
    /// <summary>
    /// Server object for per-table hidden attribute lists.
    /// </summary>
    public interface IHiddenFieldServices // Attributes filtering feature's server object
    {
        ArrayList GetHiddenFieldsList();                             // Get fields from database table HiddenFields
        ArrayList GetHiddenFieldsListForTable(string table);         // Get fields for table "table" from database table HiddenFields
        /// <summary>
        /// Replaces the stored list for the table with the given fields.
        /// </summary>
        void SetHiddenFieldsListForTable(string table, ArrayList fields); // Saves fields for table "table" to database table HiddenFields
    }
}
