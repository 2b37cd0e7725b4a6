using System.Xml.Serialization;

namespace DordaLixInterface
{
  /// <summary>
  /// Specifies the base instrument settings for all calibration object types, e.g. Instrument(Global).Position.ChannelName, Function.FunctionNumber.
  /// </summary>
  [XmlInclude(typeof(InstrumentXmtr))]
  [XmlInclude(typeof(InstrumentSwitch))]
  [XmlInclude(typeof(InstrumentWeighing))]
  [XmlInclude(typeof(InstrumentCheckList))]
  public abstract class Instrument
  {
    /// <summary>
    /// Defines the position ID of the instrument
    /// </summary>
    public string PositionID;
    /// <summary>
    /// Defines the position name of the instrument
    /// </summary>
    public string PositionName;
    /// <summary>
    /// Defines the position location of the instrument
    /// </summary>
    public string PositionLocation;
    /// <summary>
    /// Defines the position workorder of the instrument
    /// </summary>
    public string PositionWorkorder;
    /// <summary>
    /// Defines the device ID of the instrument
    /// </summary>
    public string DeviceID;
    /// <summary>
    /// Defines the device model of the instrument
    /// </summary>
    public string DeviceModel;
    /// <summary>
    /// Defines the device model manufacturer of the instrument
    /// </summary>
    public string DeviceModelManufacturer;
    /// <summary>
    /// Defines the device serial number of the instrument
    /// </summary>
    public string DeviceSerialNumber;
    /// <summary>
    /// Defines the function name of the instrument
    /// </summary>
    public string FunctionName;
    /// <summary>
    /// Defines the function number of the instrument
    /// </summary>
    public int FunctionNumber;
    /// <summary>
    /// Defines the channel name of the instrument
    /// </summary>
    public string ChannelName;
    /// <summary>
    /// Defines the position path of the instrument
    /// </summary>
    public string PositionPath;
    /// <summary>
    /// Defines the position path separator
    /// </summary>
    public char PositionPathSeparator = '/';
    /// <summary>
    /// Defines the position database key ID
    /// </summary>
    public string DatabaseKeyID;
    /// <summary>
    /// Defines the position sensor serial number
    /// </summary>
    public string SensorSerialNumber;

    /// <summary>
    /// Defines the position user defined fields. 
    /// </summary>
    [XmlIgnore]
    public UserDefinedFieldList UserDefinedPositionFields;

    /// <summary>
    /// Defines the device user defined fields. 
    /// </summary>
    [XmlIgnore]
    public UserDefinedFieldList UserDefinedDeviceFields;

    /// <summary>
    /// Defines the function user defined fields. 
    /// </summary>
    [XmlIgnore]
    public UserDefinedFieldList UserDefinedFunctionFields;
    
    /// <summary>
    /// Defines the result user defined fields. 
    /// </summary>
    [XmlIgnore]
    public UserDefinedFieldList UserDefinedResultFields;

    /// <summary>
    /// Creates a new <see cref="Instrument"/> instance.
    /// </summary>
    public Instrument()
    {
      // The four lists are created here but marked XmlIgnore. After XML deserialization they are
      // therefore new empty lists rather than stored data. The XmlInclude attributes on the class
      // let XmlSerializer read and write the four derived instrument types through this base type.
      UserDefinedPositionFields = new UserDefinedFieldList();
      UserDefinedDeviceFields = new UserDefinedFieldList();
      UserDefinedFunctionFields = new UserDefinedFieldList(); 
      UserDefinedResultFields = new UserDefinedFieldList();
    }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // Only the position ID is shown. A null PositionID gives "Position: " with nothing after it.
      return "Position: " + PositionID;
    }
  }
}
