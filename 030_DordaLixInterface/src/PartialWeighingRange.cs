namespace DordaLixInterface
{
  /// <summary>
  /// Partial weighing range class
  /// </summary>
  public class PartialWeighingRange
  {
    /// <summary>
    /// Partial weighing range verification scale division
    /// </summary>
    public double VerificationScaleDivision;
    /// <summary>
    /// Partial weighing range actual scale division
    /// </summary>
    public double ActualScaleDivision;
    /// <summary>
    /// Partial weighing range scale division range
    /// </summary>
    public double ScaleDivisionRange;
  }
}
