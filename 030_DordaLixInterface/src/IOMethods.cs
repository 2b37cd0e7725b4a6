namespace DordaLixInterface
{
    /// <summary>
    /// Non-undefined members are negative; Undefined is 0 and the default.
    /// </summary>
    public enum IOMethods
    {
        Undefined = 0,
        Measured = -1,
        Sourced = -2,
        Controlled = -3,
        Keyed = -4,
        /// <summary>
        /// -8, a separate code, not Controlled combined with Measured.
        /// </summary>
        Controlled_and_Measured = -8,
        Digital_HART = -12,
        Digital_FF = -13,
        Digital_PA = -14,
        None = -20,
        RTDTransmitter = -21
    }
}
