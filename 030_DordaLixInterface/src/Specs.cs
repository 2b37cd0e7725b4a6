namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for Specs
  /// </summary>
  public class Specs
  {
    /// <summary>
    /// Specs low value.
    /// </summary>
    public Value Low;
    /// <summary>
    /// Specs high value.
    /// </summary>
    public Value High;
    /// <summary>
    /// Specs Unit.
    /// </summary>
    public string Unit;
    /// <summary>
    /// Specs basic error.
    /// </summary>
    public Value BasicError;
    /// <summary>
    /// Specs relative error.
    /// </summary>
    public Value RelativeError;
     
    /// <summary>
    /// Specs IOMethod.
    /// </summary>
    public IOMethods IOMethod;

    /// <summary>
    /// Specs PressureType //only for IOMethodPressure
    /// </summary>
    public PressureTypes PressureType;
    //only for IOMethodElectrical
    /// <summary>
    /// Specs WireCount //only for IOMethodElectrical
    /// </summary>
    public int WireCount;
    /// <summary>
    /// Specs SensorType
    /// </summary>
    public string SensorType;
    /// <summary>
    /// Specs TemperatureScale
    /// </summary>
    public TemperatureScales TemperatureScale;
    /// <summary>
    /// Specs Sensorfamily
    /// </summary>
    public SensorFamilies SensorFamily;

    /// <summary>
    /// This field reuses the enum nested in IOBlockTemperatureTC. Any change to that enum also
    /// changes what a specification can hold here.
    /// </summary>
    public IOBlockTemperatureTC.RJModes RJMode;

    /// <summary>
    /// Minimum operating temperature of the reference instrument or element.
    /// </summary>
    public double MinOperatingTemperature;
    /// <summary>
    /// Maximum operating temperature of the reference instrument or element.
    /// </summary>
    public double MaxOperatingTemperature;
    /// <summary>
    /// Minimum temperature above/below which the specifications apply, i.e. the reference temperature.
    /// </summary>
    public double MinSpecsTemperature;
    /// <summary>
    /// Maximum temperature above/below which the specifications apply, i.e. the reference temperature.
    /// </summary>
    public double MaxSpecsTemperature;
    /// <summary>
    /// Temperature ranges for extra parameters unit.
    /// </summary>
    public string TemperatureRangeUnit;
    /// <summary>
    /// Temperature coefficient for extra parameters.
    /// </summary>
    public double TemperatureCoefficient;
    /// <summary>
    /// The constructor sets nothing. Every field therefore starts at its type's default: zero for
    /// numbers and the zero member for enums.
    /// </summary>
    public SpecsCalcAlgorithms SpecsCalcAlgorithm;

    /// <summary>
    /// Creates a new <see cref="Specs"/> instance.
    /// </summary>
    public Specs()
    {
    }
  }
}
