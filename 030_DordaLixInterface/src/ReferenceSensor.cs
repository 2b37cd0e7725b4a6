using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for ReferenceSensor
  /// </summary>
  public class ReferenceSensor : Module
  {
    /// <summary>
    /// Creates a new <see cref="ReferenceSensor"/> instance.
    /// </summary>
    public ReferenceSensor()
    {
      // The base Module constructor has already created a list, and this replaces it with another
      // empty one.
      Specs = new List<Specs>();
    }
  }
}
