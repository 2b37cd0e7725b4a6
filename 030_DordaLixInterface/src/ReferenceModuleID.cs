namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for ReferenceModuleID
  /// </summary>
  public class ReferenceModuleID
  {
    /// <summary>
    /// Manufacturer of the module
    /// </summary>
    public string Manufacturer;
    /// <summary>
    /// Model of the module
    /// </summary>
    public string Model;
    /// <summary>
    /// Serialnumber of the module
    /// </summary>
    public string SerialNumber;

    /// <summary>
    /// Creates a new <see cref="ReferenceModuleID"/> instance.
    /// </summary>
    public ReferenceModuleID()
    {
    }
  }
}
