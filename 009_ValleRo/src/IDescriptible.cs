namespace ValleRo
{
    /// <summary>
    /// keeps some info about what the result of the task is
    /// </summary>
    public interface IDescriptible
    {
        /// <summary>
        /// Gets text that describes what data this data provider returns to clients
        /// </summary>
        /// <returns>The description</returns>
        string GetDescription();
    }
}
