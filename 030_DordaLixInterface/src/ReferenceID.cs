using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for ReferenceID
  /// </summary>
  public class ReferenceID
  {
    /// <summary>
    /// Manufacturer of the calibrator.
    /// </summary>
    public string Manufacturer;
    /// <summary>
    /// Model of the calibrator.
    /// </summary>
    public string Model;
    /// <summary>
    /// Serialnumber of the calibrator.
    /// </summary>
    public string SerialNumber;
    /// <summary>
    /// Modules in the calibrator.
    /// </summary>
    public List<ReferenceModuleID> Modules;

    /// <summary>
    /// Creates a new <see cref="ReferenceID"/> instance.
    /// </summary>
    public ReferenceID()
    {
    }
  }
}
