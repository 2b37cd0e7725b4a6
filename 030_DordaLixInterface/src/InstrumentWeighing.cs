using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Specifies all the instrument settings that only weighing-type instruments have
  /// </summary>
  public class InstrumentWeighing : Instrument
  {
    /// <summary>
    /// Defines the input settings of the weighing instrument
    /// </summary>
    public IOBlockMass Input;
    /// <summary>
    /// Defines the weighing-specific calibration procedure settings of the instrument
    /// </summary>
    public ProcedureWeighing CalibrationProcedure;
    /// <summary>
    /// Defines the partial weighing ranges that relate to step resolution
    /// </summary>
    public List<PartialWeighingRange> PartialWeighingRanges;

    /// <summary>
    /// Creates a new <see cref="InstrumentWeighing"/> instance.
    /// </summary>
    public InstrumentWeighing()
    {
      // Input and PartialWeighingRanges stay null. CIHelpers scales all four weighing test point
      // lists against Input.Low and Input.High, so Input must be set before converting.
      CalibrationProcedure = new ProcedureWeighing();
    }
  }
}
