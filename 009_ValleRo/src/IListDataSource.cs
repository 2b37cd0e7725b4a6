using ValleRo.RenleRo;

namespace ValleRo
{
    /// <summary>
    /// datasource to fill list  datagrids.
    /// </summary>
    public interface IListDataSource : IDataAware
    {
        /// <summary>
        /// Gets objects this datasource provides for display.
        /// </summary>
        Base[] GetObjects();

        /// <summary>
        /// Adds new objects to the data provided by this datasource
        /// </summary>
        void AddNewObject(object objectToAdd);

        /// <summary>
        /// Is adding of new objects allowed to datasource from user interface
        /// (done with AddNewObject method)
        /// </summary>
        bool IsAddNewAllowed();
    }
}
