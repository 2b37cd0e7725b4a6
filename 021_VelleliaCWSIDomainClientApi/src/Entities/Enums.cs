namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    /// <summary>
    /// Codes carried in IOBlockBase.BlockType. Both adapter directions read and write them, so the
    /// numbering follows the common interface's BlockTypes; Supply has no block of its own there.
    /// </summary>
    public enum IOBlockTypes
    {
        Generic = 1,
        Pressure = 2,
        Electrical = 3,
        Frequency = 4,
        TemperatureRTD = 5,
        TemperatureTC = 6,
        State = 7,
        Digital = 8,
        DigitalReadout = 9,
        AnalogReadout = 10,
        Mass = 11,
        TemperatureBase = 12,
        Supply = 13
    }

    /// <summary>
    /// Code carried in IOBlockBase.Method for a block that the calibrator sources at one fixed
    /// value, such as a sensor supply. IOBlockBase.Method holds the common interface's IOMethods
    /// codes, where sourcing is -2.
    /// </summary>
    public enum IoEntryMethod
    {
        FixedSetpoint = -2
    }

    /// <summary>
    /// Codes carried in UserDefinedSensor.SensorTypeClass.
    /// </summary>
    public enum SensorTypeClass
    {
        Undefined,
        Temperature
    }
}

namespace Vellelia.CWSI.Domain.ClientApi.Entities.Enums
{
    /// <summary>
    /// Values of the obsolete point status of a transmitter point; 64 marks an unstable reading,
    /// as the reverse mapping reads it.
    /// </summary>
    public enum PointStatus
    {
        Ok = 0,
        PointMarkedUnstable = 64
    }

    /// <summary>
    /// Values of the obsolete point status of a switch point, with the same codes.
    /// </summary>
    public enum SwitchPointStatus
    {
        Ok = 0,
        PointMarkedUnstable = 64
    }
}
