/*
 * Reading status codes. Values up to 0xFFFF pair up bitwise, for example GenLowCurrent 12 = 4 | 8
 * and BadTemperature 0x30 = 0x10 | 0x20, although the enum has no Flags attribute. Members from
 * Raw on start at 65536, just above 16 bits.
 */
namespace DordaLixInterface
{
    public enum ReadingStatuses
    {
        NoError = 0,
        MeasurementOverrange = 1,
        MeasurementUnderrange = 2,
        FrequencyMeasUnknown = 3,
        GenOverLoad = 4,
        GenHighCurrent = 8,
        GenLowCurrent = 12,
        HotTemperature = 0x10,
        ColdTemperature = 0x20,
        BadTemperature = 0x30,
        RjOverrange = 0x40,
        RjUnderrange = 0x80,
        ValueNotAvailable = 0x0400,
        /// <summary>
        /// 0xFFFF has every low bit set, so a bitwise test for any low status bit also matches
        /// SkippedValue.
        /// </summary>
        SkippedValue = 0xFFFF,
        // Read by TeldaBex (011)
        Raw = 65536,
        NotNullified = 65537,
        Uncompensated = 65538,
        Defaulted = 65539,
        Clamped = 65540,
        NotInSync = 65541,
        AboveLrv = 65542,
        BelowLrv = 65543,
        AboveUrv = 65544,
        /// <summary>
        /// Ok shares 0 with NoError, which leaves 65545 unnamed.
        /// </summary>
        Ok = NoError, // another revision's name of NoError
        Marked = 65546,
        ActualMarked = 65547,
        Invalid = 65548,
        NeedIndicatedValue = 65549,
    }
}
