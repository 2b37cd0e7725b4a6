namespace ValleRo.RenleRo
{
    /// <summary>
    /// Due statuses.
    /// </summary>
    public enum DueStatus
    {
        /// <summary>
        /// The values rise with urgency, so statuses can be compared in order.
        /// </summary>
        NOTDUEFOR = 0,
        DUEFOR = 1,
        OVERDUED = 2
    }
}
