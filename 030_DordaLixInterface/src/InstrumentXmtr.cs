namespace DordaLixInterface
{
  /// <summary>
  /// Specifies all the instrument settings that only transmitter-type instruments have
  /// </summary>
  public class InstrumentXmtr : Instrument
  {
    /// <summary>
    /// Defines the input settings of the instrument
    /// </summary>
    public IOBlockSpanBase Input;
    /// <summary>
    /// Defines the output settings of the instrument
    /// </summary>
    public IOBlockSpanBase Output;
    /// <summary>
    /// Defines the transfer function settings of the instrument
    /// </summary>
    public TransferFunction TransferFunction;
    /// <summary>
    /// Defines the transmitter-specific calibration procedure settings of the instrument
    /// </summary>
    public ProcedureXmtr CalibrationProcedure;

    /// <summary>
    /// Creates a new <see cref="InstrumentXmtr"/> instance.
    /// </summary>
    public InstrumentXmtr()
      : base()
    {
      // Only the procedure is created here. Input, Output and TransferFunction stay null until
      // assigned, yet the CIHelpers conversions read the Low and High of Input or Output.
      CalibrationProcedure = new ProcedureXmtr();
    }
  }
}
