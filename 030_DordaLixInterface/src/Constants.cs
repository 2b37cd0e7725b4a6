namespace DordaLixInterface
{
  /// <summary>
  /// Constant values for the calibrator interface.
  /// </summary>
  public sealed class Constants
  {
    public const int AUTOSCALEGRAPHMASK = 64;

    /// <summary>
    /// The private constructor, together with the sealed class, stops instances from being created.
    /// Only the members are used.
    /// </summary>
    private Constants()
    { }

    /// <summary>
    /// Version of the Calibrator Interface - for internal use only
    /// </summary>
    static public int InterfaceVersion = 1;
  }
}
