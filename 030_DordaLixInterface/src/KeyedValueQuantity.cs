/*
 * Measured quantity codes stored as ushort, so every value must fit in 0–65535. Named quantities
 * use 0–30. USER_DEF_FIRST and USER_DEF_LAST, 32 and 65530, bound a separate range.
 */
namespace DordaLixInterface
{
    /// <summary>
    /// The attribute is needed because ushort, a public enum base here, is not a CLS-compliant
    /// type.
    /// </summary>
    [System.CLSCompliant(false)]
    public enum KeyedValueQuantity : ushort
    {
        NONE = 0,
        PRESSURE = 1,
        VOLTAGE = 2,
        CURRENT = 3,
        TC_TEMPERATURE = 4,
        RTD_TEMPERATURE = 5,
        RESISTANCE = 6,
        FREQUENCY = 7,
        PERIOD = 8,
        PULSE = 9,
        SWITCH = 10,
        PROFIBUS_PA = 11,
        FIELDBUS_H1 = 12,
        HART = 13,
        CUSTOM = 14,
        KEYED = 15,
        TEMPERATURE = 16,
        MAX_SPECIAL = 17,
        /// <summary>
        /// MAX is a second name for KEYED, value 15.
        /// </summary>
        MAX = KEYED,
        USER_DEF_FIRST = 32,
        USER_DEF_LAST = 65530,
        // Read by TeldaBex (011)
        Other = 18,
        Generic = 19,
        HighFrequency = 20,
        ElectricalCharge = 21,
        Percentage = 22,
        RelativeHumidity = 23,
        Mass = 24,
        Vacuum = 25,
        Acceleration = 26,
        Conductivity = 27,
        PAR = 28,
        DustCollectionRate = 29,
        USERDEFINED = 30,
    };
}
