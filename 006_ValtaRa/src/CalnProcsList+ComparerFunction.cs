/*
 * Comparer that orders procedures by instrument function name using culture-sensitive
 * String.Compare, under which a null name sorts first.
 */
using System;

namespace ValtaRa
{
    public partial class CalnProcsList
    {
        class ComparerFunction : ComparerBase
        {
            public override int Compare(object x, object y)
            {
                int compabilityTest = _compare(x, y);
                if (compabilityTest < 2)
                {
                    return compabilityTest;
                }

                // Assumes both procedures have an InstruFunction.
                return String.Compare(AsProcedure(x).InstruFunction.Name, AsProcedure(y).InstruFunction.Name);
            }
        }
    }
}
