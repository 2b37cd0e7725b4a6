/*
 * Internal color codes written as 24-bit 0xRRGGBB values; for example, RED is 0xFF0000.
 */
using ValleRo.BxConst;

namespace ValleRo.RenleRo
{
    /// <summary>
    /// Color code constants
    /// </summary>
    internal enum Colors
    {
        BLACK = 0x000000,
        GRAY = 0x808080,
        RED = 0xFF0000,
        GOLDENROD = 0xDAA520,
        BLUE = 0x0000FF
    }
}
