namespace ValleRo.RenleRo
{
    /// <summary>
    /// Interface implemented by objects whose data is stored in database.
    /// </summary>
    public interface IDbKey
    {
        /// <summary>
        /// The unique identifier of data instance.
        /// </summary>
        int Code { get; }
    }
}
