using System;
using System.Xml.Serialization;

namespace DordaLixInterface
{
  /// <summary>
  /// Specifies the base settings for all I/O blocks
  /// </summary>
  [XmlInclude(typeof(IOBlockGeneric))]
  [XmlInclude(typeof(IOBlockPressure))]
  [XmlInclude(typeof(IOBlockElectrical))]
  [XmlInclude(typeof(IOBlockFrequency))]
  [XmlInclude(typeof(IOBlockTemperatureRTD))]
  [XmlInclude(typeof(IOBlockTemperatureTC))]
  [XmlInclude(typeof(IOBlockState))]
  [XmlInclude(typeof(IOBlockPH))]
  [XmlInclude(typeof(IOBlockDigital))]
  [XmlInclude(typeof(IOBlockDigitalReadout))]
  [XmlInclude(typeof(IOBlockAnalogReadout))]
  [XmlInclude(typeof(IOBlockMass))]
  [XmlInclude(typeof(IOBlockCheckList))]
  [Serializable()]
  public abstract class IOBlockBase
  {
    /// <summary>
    /// Specifies the I/O method, e.g. keyed, generated, measured
    /// </summary>
    public IOMethods IOMethod;

    /// <summary>
    /// Creates a new <see cref="IOBlockBase"/> instance.
    /// </summary>
    protected IOBlockBase()
    { }
  }

  /// <summary>
  /// Specifies span / range type base settings for all span / range based I/O blocks
  /// </summary>
  [Serializable()]
  public abstract class IOBlockSpanBase : IOBlockBase
  {
    /// <summary>
    /// Specifies the low end point of the measurement span
    /// </summary>
    public Value Low;
    /// <summary>
    /// Specifies the high end point of the measurement span
    /// </summary>
    public Value High;
    /// <summary>
    /// Specifies the unit of the measurement span
    /// </summary>
    public Unit Unit;

    /// <summary>
    /// Creates a new <see cref="IOBlockSpanBase"/> instance.
    /// </summary>
    public IOBlockSpanBase()
    { }

    /// <summary>
    /// Span is the absolute width of the range, whichever way it runs. For example, Low 20 and High
    /// 4 give 16, while CIHelpers uses the signed difference (-16). Span has only a getter and is
    /// recomputed on every read, so XmlSerializer does not write it.
    /// </summary>
    public Value Span 
    { 
      get 
      {
        // Low and High must both be set before Span is read, because the Reading of each is taken.
        return new Value(Math.Abs(High.Reading - Low.Reading));
      }
    }
  }

  /// <summary>
  /// Specifies all the settings that a generic I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockGeneric : IOBlockSpanBase
  {
    /// <summary>
    /// Creates a new <see cref="IOBlockGeneric"/> instance.
    /// </summary>
    public IOBlockGeneric()
      : base()
    {
      // Among the blocks here, only the generic block chooses a method in its constructor (Keyed).
      // All the others start at the zero member of IOMethods until set.
      IOMethod = IOMethods.Keyed;
    }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // The text starts with two "\n" characters, then a type heading, then one "Name: value" line
      // per setting. It uses "\n", unlike the Environment.NewLine used in Calibrator.ToString.
      // Unit must be set, because its Symbol is read. The other blocks follow the same layout.
      return "\n\nValue\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a pressure I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockPressure : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies whether the pressure is gauge, absolute, etc.
    /// </summary>
    public PressureTypes PressureType;
    /// <summary>
    /// Specifies the required sensor supply for sensor if the sensor is not an integral part of the calibrator. (Not being used anywhere at the moment.)
    /// </summary>
    public double SensorSupply;
    /// <summary>
    /// Specifies the unit of the required sensor supply for sensor if the sensor is not an integral part of the calibrator. (Not being used anywhere at the moment.)
    /// </summary>
    public string SensorSupplyUnit;

    /// <summary>
    /// Creates a new <see cref="IOBlockPressure"/> instance.
    /// </summary>
    public IOBlockPressure()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // The pressure type is printed by its enum name. SensorSupply and SensorSupplyUnit do not
      // appear in the text.
      return "\n\nPressure\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nPressureType: " + PressureType.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that an electrical I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockElectrical : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies whether the electrical span has loop supply
    /// </summary>
    public LoopSupplys LoopSupply;
    /// <summary>
    /// Specifies the calibrator channel number that should be used with the electrical span
    /// </summary>
    public int ChannelNumber;

    /// <summary>
    /// Creates a new <see cref="IOBlockElectrical"/> instance.
    /// </summary>
    public IOBlockElectrical()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // The channel number is printed under the label "Port". Loop supply is printed by its enum
      // name.
      return "\n\nElectrical\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nLoopSupply: " + LoopSupply.ToString() + "\nPort: " + ChannelNumber.ToString();
    }
  }
  
  /// <summary>
  /// Specifies all the settings that a frequency I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockFrequency : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies the wave form.
    /// </summary>
    public WaveForms WaveForm;
    /// <summary>
    /// Specifies the contact type.
    /// </summary>
    public ContactTypes ContactType;
    /// <summary>
    /// Specifies the amplitude.
    /// </summary>
    public double Amplitude;
    /// <summary>
    /// Specifies the unit of the amplitude.
    /// </summary>
    public string AmplitudeUnit;
    /// <summary>
    /// Specifies the trigger level.
    /// </summary>
    public double TriggerLevel;
    /// <summary>
    /// Specifies the unit of the trigger level.
    /// </summary>
    public string TriggerLevelUnit;
    /// <summary>
    /// Specifies the duty cycle in percentage (50%, 25%...).
    /// </summary>
    public int FreqPulseDutyCycle;

    /// <summary>
    /// Defines the wave nature of frequency
    /// </summary>
    public enum WaveForms
    {
      /// <remarks/>
      NotUsed,
      /// <remarks/>
      Symmetric,
      /// <remarks/>
      Sine,
      /// <remarks/>
      Positive,
      /// <remarks/>
      Undefined
    }

    /// <summary>
    /// Creates a new <see cref="IOBlockFrequency"/> instance.
    /// </summary>
    public IOBlockFrequency()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // Frequency blocks are headed "Electrical(Frequency)". Amplitude, trigger level and duty
      // cycle do not appear in the text.
      return "\n\nElectrical(Frequency)\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nContactType: " + ContactType.ToString() + "\nWaveForm: " + WaveForm.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a temperature I/O block has
  /// </summary>
  [Serializable()]
  public class IOBlockTemperatureBase : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies the scale (Celsius, Fahrenheit...) of the temperature
    /// </summary>
    public TemperatureScales TemperatureScale;
    /// <summary>
    /// Specifies the sensor (T/C-type E, RTD-type PT385...) of the temperature
    /// </summary>
    public Sensor Sensor;
    /// <summary>
    /// Specifies the calibrator channel number that should be used with the temperature
    /// </summary>
    public int ChannelNumber;

    /// <summary>
    /// Creates a new <see cref="IOBlockTemperatureBase"/> instance.
    /// </summary>
    public IOBlockTemperatureBase()
      : base()
    { }
  }

  /// <summary>
  /// Specifies all the settings that an temperature-type RTD I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockTemperatureRTD : IOBlockTemperatureBase
  {
    /// <summary>
    /// Specifies the RTD wire count used for the temperature measurement
    /// </summary>
    public int WireCount;

    /// <summary>
    /// Creates a new <see cref="IOBlockTemperatureRTD"/> instance.
    /// </summary>
    public IOBlockTemperatureRTD()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // Sensor.ToString is called, so Sensor must be set before this is used. WireCount does not
      // appear in the text.
      return "\n\nTemperature RTD\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nSensor: " + Sensor.ToString() + "\nPort: " + ChannelNumber.ToString();
    }
  }
  
  /// <summary>
  /// Specifies all the settings that an temperature-type TC I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockTemperatureTC : IOBlockTemperatureBase
  {
    /// <summary>
    /// Defines the mode used for the reference junction temperature
    /// </summary>
    public RJModes RJMode;
    /// <summary>
    /// Temperature to be generated if the RJMode is manual
    /// </summary>
    public double ManualRJTemperature;

    /// <summary>
    /// This type defines the mode used for the reference junction temperature
    /// </summary>
    public enum RJModes
    {
      /// <remarks/>
      //UNDEFINED = 0 indicates when a value has not been defined on Xml
      UNDEFINED = 0,
      /// <remarks/>
      INTERNAL = -2,
      /// <remarks/>
      EXTERNAL = -1,
      /// <remarks/>
      MANUAL = -3,
      /// <remarks/>
      MANUAL_0C = -4,
      /// <remarks/>
      EXTERNAL_R2 = -5,
      // Read by TeldaBex (011)
      AUTOMATIC = -6,
      EXTERNAL_MANUAL = -7,
    }

    /// <summary>
    /// Specifies the external RJ sensor if the RJ mode is external. 
    /// </summary>
    public Sensor ExternalRJSensor;
    /// <summary>
    /// Specifies the wire count of the external RJ sensor if the RJ mode is external. 
    /// </summary>
    public int ExternalRJWirecount;
    

    /// <summary>
    /// Creates a new <see cref="IOBlockTemperatureTC"/> instance.
    /// </summary>
    public IOBlockTemperatureTC()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // Sensor must be set. RJMode is printed by its enum name, e.g. "INTERNAL" for -2. The manual
      // RJ temperature and the external RJ sensor do not appear in the text.
      return "\n\nTemperature TC\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nSensor: " + Sensor.ToString() + "\nRJMode: " + RJMode.ToString() + "\nPort: " + ChannelNumber.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a state / switch I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockState : IOBlockBase
  {
    /// <summary>
    /// The state type of the switch
    /// </summary>
    private States _setState;

    /// <summary>
    /// Specifies the state type the switch has
    /// </summary>
    public States SetState
    {
      // Reads the private field without any change.
      get { return _setState; }
      // No check is made. Any States value is accepted, including an integer cast that matches
      // none of the four members.
      set { _setState = value; }
    }

    /// <summary>
    /// Defines the states a switch can have
    /// </summary>
    public enum States
    {
      /// <remarks/>
      Closed,
      /// <remarks/>
      Open,
      /// <remarks/>
      High,
      /// <remarks/>
      Low
    }
    
    /// <summary>
    /// The actual setpoint value of the switch
    /// </summary>
    private Value _setPoint;
    /// <summary>
    /// Specifies the value on which the switch sets (changes its state)
    /// </summary>
    public Value SetPoint
    {
      // Any value is accepted. Nothing here keeps SetPoint and ReSetPoint in a particular order
      // relative to each other.
      get { return _setPoint; }
      set { _setPoint = value; }
    }

    /// <summary>
    /// The actual resetpoint value of the switch
    /// </summary>
    private Value _reSetPoint;
    /// <summary>
    /// Specifies the value on which the switch resets (changes its state back to the original)
    /// </summary>
    public Value ReSetPoint
    {
      // Reads the private field without any change.
      get { return _reSetPoint; }
      // No check is made against SetPoint or the switch state.
      set { _reSetPoint = value; }
    }

    /// <summary>
    /// Specifies the type of the contact the switch has
    /// </summary>
    public ContactTypes ContactType;
    /// <summary>
    /// Specifies the trigger level if the switch is a digital input with voltage mode
    /// </summary>
    public double TriggerLevel;
    /// <summary>
    /// Specifies whether the open and close states (contacts) should be inverted
    /// </summary>
    public bool InvertOpenClose;

    /// <summary>
    /// Creates a new <see cref="IOBlockState"/> instance.
    /// </summary>
    public IOBlockState()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // A state block has no span or unit, so the text has no Unit line. SetPoint, ReSetPoint,
      // TriggerLevel and InvertOpenClose do not appear.
      return "\n\nSwitch\nMethod: " + IOMethod.ToString() + "\nContactType: " + ContactType.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a PH I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockPH : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies the type of the PH sensor
    /// </summary>
    public string Sensor;

    /// <summary>
    /// Creates a new <see cref="IOBlockPH"/> instance.
    /// </summary>
    public IOBlockPH()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // Sensor is a string here, not a Sensor object. Calling ToString on it throws if it is null.
      return "\n\nPH\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nSensor: " + Sensor.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a digital I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockDigital : IOBlockSpanBase
  {
    /// <summary>
    /// Contains the digital instrument data
    /// </summary>
    public long DigitalInstrumentData;
    /// <summary>
    /// Contains the digital variable index
    /// </summary>
    public int DigitalVariableIndex;
    /// <summary>
    /// Specifies whether the digital span has loop supply
    /// </summary>
    public LoopSupplys LoopSupply { get; set; }
    /// <summary>
    /// Keyed value type and units if known
    /// </summary>
    [CLSCompliant(false)]
    public KeyedValueQuantity KeyedQuantity;

    /// <summary>
    /// Creates a new <see cref="IOBlockDigital"/> instance.
    /// </summary>
    public IOBlockDigital()
      : base()
    { }
        
    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // LoopSupply is printed by its enum name. DigitalInstrumentData, DigitalVariableIndex and
      // KeyedQuantity do not appear in the text.
      return "\n\nDigital\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString() + "\nLoopSupply: " + LoopSupply.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a digital readout I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockDigitalReadout : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies the resolution required in the measurement. (This is ignored if UseEntryResolution = true.)
    /// </summary>
    public double RequiredResolution;
    
    /// <summary>
    /// Specifies whether to use the resolution defined by the amount of decimals in the keyed data entry (= the resolition of the entry)
    /// </summary>
    public bool UseEntryResolution;
    /// <summary>
    /// Keyed value type and units if known
    /// </summary>
    [CLSCompliant(false)]
    public KeyedValueQuantity KeyedQuantity;

    /// <summary>
    /// Creates a new <see cref="IOBlockDigitalReadout"/> instance.
    /// </summary>
    public IOBlockDigitalReadout()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // RequiredResolution, UseEntryResolution and KeyedQuantity do not appear in the text.
      return "\n\nDigital Readout\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that an analog readout I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockAnalogReadout : IOBlockSpanBase
  {
    /// <summary>
    /// Specifies the readability of the measurement. (This is ignored if UseEntryResolution = true.)
    /// </summary>
    public double RequiredReadability;

    /// <summary>
    /// Specifies whether to use the readability as defined by the amount of decimals in the keyed data entry (= the resolition of the entry)
    /// </summary>
    public bool UseEntryResolution;

    /// <summary>
    /// Keyed value type and units if known
    /// </summary>
    [CLSCompliant(false)]
    public KeyedValueQuantity KeyedQuantity;

    /// <summary>
    /// Creates a new <see cref="IOBlockAnalogReadout"/> instance.
    /// </summary>
    public IOBlockAnalogReadout()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // RequiredReadability, UseEntryResolution and KeyedQuantity do not appear in the text.
      return "\n\nAnalog Readout\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a weighing I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockMass : IOBlockSpanBase
  {
    /// <summary>
    /// Creates a new <see cref="IOBlockMass"/> instance.
    /// </summary>
    public IOBlockMass()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // The mass block adds no fields of its own. InstrumentWeighing.Input requires this exact
      // type, and CIHelpers reads its Low and High.
      return "\n\nMass\nUnit: " + Unit.Symbol + "\nMethod: " + IOMethod.ToString();
    }
  }

  /// <summary>
  /// Specifies all the settings that a check list I/O block has
  /// </summary>
  [Serializable()]
  public sealed class IOBlockCheckList : IOBlockBase
  {
    /// <summary>
    /// Creates a new <see cref="IOBlockCheckList"/> instance.
    /// </summary>
    public IOBlockCheckList()
      : base()
    { }

    /// <summary>
    /// Converts the value of this instance to its equivalent string representation.
    /// </summary>
    /// <returns>A string that represents the value of this instance.</returns>
    public override string ToString()
    {
      // A check list block has no span or unit, so only the method is printed.
      return "\n\nCheck\nMethod: " + IOMethod.ToString();
    }
  }
}
