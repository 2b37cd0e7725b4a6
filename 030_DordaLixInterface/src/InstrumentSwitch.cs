namespace DordaLixInterface
{
  /// <summary>
  /// Specifies all the instrument settings that only switch-type instruments have
  /// </summary>
  public class InstrumentSwitch : Instrument
  {
    /// <summary>
    /// Defines the input settings of the switch instrument
    /// </summary>
    public IOBlockSpanBase Input;
    /// <summary>
    /// Defines the output settings of the switch instrument
    /// </summary>
    public IOBlockState Output;
    /// <summary>
    /// Defines the switch-specific calibration procedure settings of the instrument
    /// </summary>
    public ProcedureSwitch CalibrationProcedure;

    /// <summary>
    /// Creates a new <see cref="InstrumentSwitch"/> instance.
    /// </summary>
    public InstrumentSwitch()
    {
      // Only the procedure is created here, so Input and Output stay null until assigned.
      // CIHelpers does not convert test points for switch instruments.
      CalibrationProcedure = new ProcedureSwitch();
    }
  }
}
