/*
 * Marked Obsolete, pointing users to ReadingStatuses. Its single member has the value 0x40.
 */
using System;

namespace DordaLixInterface
{
    [Obsolete("Use ReadingStatuses instead")]
    public enum PointStatuses
    {
        MeasUnstable = 0x40,
    }
}
