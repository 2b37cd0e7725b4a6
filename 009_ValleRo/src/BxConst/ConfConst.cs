/*
 * Holds a fixed 60-second span named for renewing the session on calls.
 */
using System;

namespace ValleRo.BxConst
{
    public class ConfConst
    {
        public ConfConst()
        {
        }

        public static readonly TimeSpan SessionRenewOnCallTime = TimeSpan.FromSeconds(60);
    }
}
