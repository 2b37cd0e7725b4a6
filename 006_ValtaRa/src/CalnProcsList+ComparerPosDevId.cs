/*
 * Comparer that orders procedures by position ID, using the device ID instead for any procedure
 * whose position ID is null or empty.
 */
using System;

namespace ValtaRa
{
    public partial class CalnProcsList
    {
        class ComparerPosDevId : ComparerBase
        {
            public override int Compare(object x, object y)
            {
                int compabilityTest = _compare(x, y);
                if (compabilityTest < 2)
                {
                    return compabilityTest;
                }

                // For example, a procedure with PositionID "" and DeviceID "D7" is compared as
                // "D7", so it sorts among the position IDs by that text.
                string positionX = AsProcedure(x).InstruFunction.PositionID;
                if (positionX == null || positionX.Length < 1)
                {
                    positionX = AsProcedure(x).InstruFunction.DeviceID;
                }

                string positionY = AsProcedure(y).InstruFunction.PositionID;
                if (positionY == null || positionY.Length < 1)
                {
                    positionY = AsProcedure(y).InstruFunction.DeviceID;
                }

                return String.Compare(positionX, positionY);
            }
        }
    }
}
