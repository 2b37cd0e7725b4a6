using ValleRo.RenleRo;

using ValtaRa;

namespace ValleRo
{
    /// <summary>
    /// datasource for single object modification. Gets/sets values to/from
    /// data tables
    /// </summary>
    public interface IDtViewDataSource : IEditable, System.ComponentModel.IEditableObject, ICreatable, IDataAware
    {
        /// <summary>
        /// Gets or sets object this datasource modifies
        /// </summary>
        Base RenleRo 
        {
            get;
            set;
        }

        /// <summary>
        /// Gets data about fields ready to be displayed to user.
        /// This method is called each time form is opened.
        /// </summary>
        /// <returns>requested data</returns>
        TableDataCollection GetData();
        /// <summary>
        /// Call before SetChanges so that invalid input is rejected before anything is written.
        /// </summary>
        void ValidateChanges(TableDataCollection td);
        void SetChanges(TableDataCollection td);
        /// <summary>
        /// True while an object is being edited or created.
        /// </summary>
        bool IsEditing();
    }
}
