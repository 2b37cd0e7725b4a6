namespace DordaLixInterface
{
  /// <summary>
  /// Specifies all the calibration procedure settings that only switch-type instruments have
  /// </summary>
  public class ProcedureSwitch : ProcedureBase
  {
    /// <summary>
    /// Specifies a value above / below which the calibration fails if the error exceeds this limit after an adjust
    /// </summary>
    public Value RejectIf;
    /// <summary>
    /// Specifies a value above / belowe which the calibration fails if the error exceeds this limit right after the initial as found check
    /// </summary>
    public Value AdjustIf;
    /// <summary>
    /// Specifies a value above / below which the calibration should not do any adjustments
    /// </summary>
    public Value DoNotAdjustIf;
    /// <summary>
    /// Specifies the value of the percentage value output after the adjust has been done
    /// </summary>
    public Value AdjustTo;
    /// <summary>
    /// Specifies the value resolution of the errors
    /// </summary>
    public ValueResolution ErrorResolution;
    /// <summary>
    /// Defines the accuracy limit multiplier below pass fail value conditions will apply
    /// </summary>
    public double AsymmetricErrorLimitMultiplier;
    /// <summary>
    /// Defines the side on which the asymmetricity multiplier should be applied.
    /// </summary>
    public MultiplierSides AsymmetricMultiplierSide;
    /// <summary>
    /// Specifies at what percentage the calibration should start to scan for the setpoints.
    /// </summary>
    public double ScanLowLimit;
    /// <summary>
    /// Specifies at what percentage the calibration should stop scanning for the setpoints.
    /// </summary>
    public double ScanHighLimit;
    /// <summary>
    /// Specifies how many times the scanning and setpoint measuring will be repeated.
    /// </summary>
    public int TestRepeatCount;
    /// <summary>
    /// Specifies whether the calibrator should automatically test the switch (prescan and scan).
    /// </summary>
    public bool AutoTest;
    /// <summary>
    /// Specifies whether the calibrator should prescan.
    /// </summary>
    public bool Prescanning;
    /// <summary>
    /// Specifies the delay time used when prescanning.
    /// </summary>
    public double PrescanStepDelay;
    /// <summary>
    /// Specifies how long it will take for the switch to be tested.
    /// </summary>
    public double TravelTime;
    /// <summary>
    /// Specifies a multiplier used when calculating reset and actual reset limits.
    /// </summary>
    public double ResetErrMult;
    /// <summary>
    /// Specifies the delay time when ramping the switch when testing.
    /// </summary>
    public double FinalRampDelay;

    /// <summary>
    /// Defines the error direction to be used in calculations
    /// </summary>
    public enum ErrorDirections
    {
      /// <remarks/>
      UNDEFINED,
      /// <remarks/>
      POSITIVE_AND_NEGATIVE,
      /// <remarks/>
      POSITIVE,
      /// <remarks/>
      NEGATIVE,
      /// <remarks/>
      NONE
    }

    /// <summary>
    /// Specifies whether the switch should be only checked when rising, falling or in both directions when the setpoint is calculated
    /// </summary>
    public ErrorDirections ErrDirecnSet;
    /// <summary>
    /// Specifies whether the switch should be only checked when rising, falling or in both directions when the resetpoint is calculated
    /// </summary>
    public ErrorDirections ErrDirecnReset;

    /// <summary>
    /// Creates a new <see cref="ProcedureSwitch"/> instance.
    /// </summary>
    public ProcedureSwitch()
    { }
  }
}
