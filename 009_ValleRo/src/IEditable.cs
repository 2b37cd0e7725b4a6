namespace ValleRo
{
    /// <summary>
    /// data provider can tell what types of editing it allows, and
    /// presentation client can disallow editing when data goes out of use
    /// (data provider is disposed).
    /// </summary>
    public interface IEditable : System.ComponentModel.IEditableObject
    {
        /// <summary>
        /// Tells if data in data provider can be modified by Edit
        /// </summary>
        /// <returns>If editing is allowed</returns>
        bool EditAllowed();
        /// <summary>
		/// Tells if data can be added to data provider
		/// </summary>
        bool AddAllowed();
        /// <summary>
        /// Tells if data object can be marked as deleted by Delete
        /// </summary>
        bool DeleteAllowed();

        /// <summary>
        /// Should be called by presentation client after modifiation task
        /// transaction is fully completed. Data provider should renew data on
        /// client case, if there is no dispose pending.
        /// </summary>
		void AfterTransactionProcessing();
	}
}
