namespace ValleRo
{
    /// <summary>
    /// marks a data provider can delete its last returned data object
    /// </summary>
    public interface IDeletable
    {
        /// <summary>
        /// deletes the data object in DataProvider
        /// </summary>
        void Delete();
    }
}
