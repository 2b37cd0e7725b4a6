namespace ValleRo
{
    /// <summary>
    /// marks a data provider can create new data objects
    /// </summary>
	public interface ICreatable 
    {
        /// <summary>
        /// creates new data object
        /// </summary>
		void CreateNew();
	}
}
