/*
 * Input/output method codes. Undefined is 0, and every other distinct value is negative, from -1
 * down to -37, with gaps between -4 and -8, -8 and -12, and -14 and -20. The block from
 * SIMULATION_TEMPERATURE down adds no new values, only second names for existing members.
 */
namespace DordaLixInterface
{
    public enum IOMethods
    {
        Undefined = 0,
        Measured = -1,
        Sourced = -2,
        Controlled = -3,
        Keyed = -4,
        Controlled_and_Measured = -8,
        Digital_HART = -12,
        Digital_FF = -13,
        Digital_PA = -14,
        None = -20,
        RTDTransmitter = -21,
        // Read by TeldaBex (011)
        NotUsed = -22,
        /// <summary>
        /// From NotUsed on, the codes fall by one each, continuing from -22 to -37 below
        /// RTDTransmitter at -21.
        /// </summary>
        TALBEDEX_IOMETHOD_FREQ_AMPLITUDE = -23,
        TALBEDEX_IOMETHOD_CHECKLIST = -24,
        TALBEDEX_IOMETHOD_SIMULATED_ACTUAL = -25,
        TALBEDEX_IOMETHOD_SIMULATED = -26,
        TALBEDEX_IOMETHOD_PROTOCOL = -27,
        TALBEDEX_IOMETHOD_ANA_VOLTAGE = -28,
        TALBEDEX_IOMETHOD_ANA_CURRENT = -29,
        TALBEDEX_IOMETHOD_ANA_RESISTANCE = -30,
        TALBEDEX_IOMETHOD_COMMUNICATION = -31,
        TALBEDEX_IOMETHOD_SIM_COMM = -32,
        TALBEDEX_IOMETHOD_SIM_SERVICE = -33,
        TALBEDEX_IOMETHOD_SIM_CHECKLIST = -34,
        TALBEDEX_IOMETHOD_FREQ_PULSECNT = -35,
        TALBEDEX_IOMETHOD_FREQ_CONTACT = -36,
        TALBEDEX_IOMETHOD_MANUAL = -37,
        // Read by TeldaBex (011): another revision's names of the methods above, with the codes
        // its send map gives them
        SIMULATION_TEMPERATURE = Digital_PA,
        /// <summary>
        /// Each alias takes its partner's value, so SIMULATION_AI_UNLINEARIZED equals Digital_FF,
        /// -13. A switch therefore cannot list both names as cases, and turning such a value into
        /// text may yield either name.
        /// </summary>
        SIMULATION_AI_UNLINEARIZED = Digital_FF,
        ACTUAL_TEMPERATURE = Digital_HART,
        SIMULATION_UVQ = Controlled_and_Measured,
        ACTUAL_FREQ = Keyed,
        OUTPUT_PULSES = Controlled,
        INPUT_PULSES = Sourced,
        STATE_CONTROL = Measured,
        /// <summary>
        /// NA is 0 like Undefined, so default(IOMethods) also equals NA.
        /// </summary>
        NA = Undefined,
    }
}
