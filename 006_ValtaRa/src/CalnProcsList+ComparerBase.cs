/*
 * Shared base for the IComparer classes that sort CalnProcsList. It screens out non-procedure
 * items before a subclass compares two procedures.
 */
using System;
using System.Collections;

namespace ValtaRa
{
    public partial class CalnProcsList
    {
        abstract class ComparerBase : IComparer
        {
            public abstract int Compare(object x, object y);

            protected bool IsProcedure(object o)
            {
                return o is CalnProcedure;
            }

            protected CalnProcedure AsProcedure(object o)
            {
                return IsProcedure(o) == true ? (CalnProcedure)o : null;
            }

            /// <summary>
            /// Non-procedures, null included, sort before procedures. Int32.MaxValue is a sentinel
            /// meaning both items are procedures, which subclasses detect by checking for a result
            /// below 2.
            /// </summary>
            protected int _compare(object x, object y)
            {
                if (!IsProcedure(x) && !IsProcedure(y))
                {
                    return 0;
                }
                else if (!IsProcedure(x) && IsProcedure(y))
                {
                    return -1;
                }
                else if (IsProcedure(x) && !IsProcedure(y))
                {
                    return 1;
                }
                else
                {
                    return Int32.MaxValue;
                }
            }
        }
    }
}
