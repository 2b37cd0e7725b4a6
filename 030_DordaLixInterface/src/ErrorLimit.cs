namespace DordaLixInterface
{
  /// <summary>
  /// Error limit class.
  /// </summary>
  public class ErrorLimit
  {
    /// <summary>
    /// RejectIfConstant
    /// </summary>
    public Value RejectIfConstant;
    /// <summary>
    /// RejectIfRelative
    /// </summary>
    public Value RejectIfRelative;
    /// <summary>
    /// Transition point
    /// </summary>
    public Value TransitionPoint;
    /// <summary>
    /// Error resolution
    /// </summary>
    public ValueResolution ErrorResolution;
  }
}
