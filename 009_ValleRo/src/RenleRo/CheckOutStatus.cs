using System;
using ValleRo.BxConst;
using ValleRo.RenleRo;

namespace ValleRo.RenleRo
{
    /// <summary>
    /// Enum for check out statuses.
    /// </summary>
    public enum CheckOutStatus
    {
        /// <summary>
        /// FREE is 0, so a default value means not checked out.
        /// </summary>
        FREE = 0,
        USERLOCKED = 1,
        SYSTEMLOCKED = 2,
        /// <summary>
        /// The status could not be read; not a stored value.
        /// </summary>
        StatusError = -1
    }
}
