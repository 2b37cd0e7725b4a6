/*
 * Comparer that orders procedures by DueDate ascending, earliest first; the base class check
 * places non-procedures ahead of all procedures.
 */
using System;

namespace ValtaRa
{
    public partial class CalnProcsList
    {
        class ComparerDueDate : ComparerBase
        {
            public override int Compare(object x, object y)
            {
                int compabilityTest = _compare(x, y);
                if (compabilityTest < 2)
                {
                    return compabilityTest;
                }

                return DateTime.Compare(AsProcedure(x).DueDate, AsProcedure(y).DueDate);
            }
        }
    }
}
