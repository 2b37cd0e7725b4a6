namespace ValleRo.RenleRo
{
    /// <summary>
    /// Interface for descriptor colors.
    /// </summary>
    public interface IColor
    {
        /// <summary>
        /// RGB integer in the same 0xRRGGBB form as Colors.
        /// </summary>
        int Color { get; }
    }
}
