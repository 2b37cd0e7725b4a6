namespace DordaLixInterface
{
  /// <summary>
  /// Specifies all the instrument settings that only check list-type instruments have
  /// </summary>
  public class InstrumentCheckList : Instrument
  {
    /// <summary>
    /// Defines the input settings of the check list instrument
    /// </summary>
    public IOBlockCheckList Input {
      get;
      set;
    }

    /// <summary>
    /// Defines the check list-specific calibration procedure settings of the instrument
    /// </summary>
    public ProcedureCheckList CalibrationProcedure {
      get;
      set;
    }

    /// <summary>
    /// Creates a new <see cref="InstrumentCheckList"/> instance.
    /// </summary>
    public InstrumentCheckList()
    {
      // Unlike the other instrument types, the constructor here also creates the Input block, so
      // Input is not null right after construction.
      CalibrationProcedure = new ProcedureCheckList();
      Input = new IOBlockCheckList();
    }
  }
}
