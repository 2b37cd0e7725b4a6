using System.Xml.Serialization;
using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Specifies all the calibration procedure settings that only transmitter-type instruments have
  /// </summary>
  public class ProcedureXmtr : ProcedureBase
  {
    /// <summary>
    /// Specifies a value above / below which the calibration fails if the errors exceed this limit after an adjust
    /// </summary>
    public Value RejectIfConstant;
    /// <summary>
    /// The same pair, RejectIfConstant and RejectIfRelative, also appears in each ErrorLimit.
    /// </summary>
    public Value RejectIfRelative;
    /// <summary>
    /// Specifies a value above / below which the calibration fails if the errors exceed this limit right after the initial as found check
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
    /// Specifies on which side of the transfer function the errors should be calculated, e.g. input or output
    /// </summary>
    public ErrorCalcSides ErrorCalcSide;
    /// <summary>
    /// Specifies the error limit list
    /// </summary>
    public List<ErrorLimit> ErrorLimits;
    /// <summary>
    /// Specifies the unit of transition point values
    /// </summary>
    public TransitionPointUnits TransitionPointUnit;
    /// <summary>
    /// Defines the multiplier for calculating the available error below transition point (already set value should be divided by the multiplier)
    /// </summary>
    public double AsymmetricErrorLimitMultiplier;
    /// <summary>
    /// Defines the side on which the asymmetricity multiplier should be applied.
    /// </summary>
    public MultiplierSides AsymmetricMultiplierSide;
    /// <summary>
    /// Contains the test points related to the current column data
    /// </summary>
    public List<TestPoint> TestPoints;
    /// <summary>
    /// Contains the test point scalability mode
    /// </summary>
    public TestPointScalabilityModes TestPointScalabilityMode;
    /// <summary>
    /// Contains the value of the time, which should pass from the moment when Set point has been generated, to the moment when test point actual value is measured.
    /// </summary>
    public double SetPointDelayTime;

    /// <summary>
    /// Specifies the calibration method, e.g. automatic, manual
    /// </summary>
    public enum CalibrationMethods
    {
      /// <remarks/>
      Undefined,
      /// <remarks/>
      ManualAcceptAutoAdvancement = -2,
      /// <remarks/>
      AutomaticAcceptAutoAdvancement = -1,
      /// <remarks/>
      ManualAcceptManualAdvancement = -3,
      /// <remarks/>
      AutomaticAcceptManualAdvancement = -4,
      // Read by TeldaBex (011)
      Standard = -5,
      Guided = -6,
      GuidedNoHi = -7,
      GuidedNoHiHi = -8,
      mttv = -9,
      mtcs = -10,
      tccs = -11,
      ttvv = -12,
    }

    /// <summary>
    /// Calibration method.
    /// </summary>
    public CalibrationMethods CalibrationMethod;

    /// <summary>
    /// Test point on output, if false test points are on input. This is set true only when input procedure test points are not applicable.
    /// Output procedure test points can be applied to transmitters with fixed input only and input must be electrical type.
    /// </summary>
    public bool TestPointsOnOutput;

    /// <summary>
    /// The output signal stability is needed before calibraton point is recorded.    
    /// </summary>    
    public bool RequireStableOutputSignal = true;

    /// <summary>
    /// Creates a new <see cref="ProcedureXmtr"/> instance.
    /// </summary>
    public ProcedureXmtr()
    {      
      // TestPoints starts empty, but TestPointScalabilityMode starts at Undefined, so both
      // CIHelpers conversions throw on a new procedure until the mode is set to Fixed or Scalable.
      // ErrorLimits stays null. RequireStableOutputSignal starts true from its initializer.
      TestPoints = new List<TestPoint>();
    }
  }
}
