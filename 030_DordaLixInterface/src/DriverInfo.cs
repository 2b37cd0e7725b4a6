using System;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for DriverInfo.
  /// </summary>
  public class DriverInfo
  {
    /// <summary>
    /// Both fields start null, and nothing in this class fills them.
    /// </summary>
    public Version AssemblyVersion;
    
    public string SupportedCalibrator;
    

    /// <summary>
    /// Creates a new <see cref="DriverInfo"/> instance.
    /// </summary>
    public DriverInfo()
    {
    }
  }
}
