using System;
using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for Calibrator
  /// </summary>
  public class Calibrator
  {
    /// <summary>
    /// Calibrator manufacturer.
    /// </summary>
    public string Manufacturer;
    /// <summary>
    /// Calibrator model.
    /// </summary>
    public string Model;
    /// <summary>
    /// Calibrator serial number.
    /// </summary>
    public string SerialNumber;
    /// <summary>
    /// Calibrator software version.
    /// </summary>
    public string SoftwareVersion;
    /// <summary>
    /// Calibrator supports Mobile security mode.
    /// </summary>
    public bool MobileSecuritySupported;
    /// <summary>
    /// Calibrator has Mobile security mode enabled.
    /// </summary>
    public bool MobileSecurityEnabled;
    /// <summary>
    /// Calibrator reference type.
    /// </summary>
    public ReferenceTypes ReferenceType;
    /// <summary>
    /// Calibrator previous calibration date.
    /// </summary>
    public DateTime CalibrationDate;
    /// <summary>
    /// Calibrator calibration interval in months.
    /// </summary>
    public int CalibrationInterval;
    /// <summary>
    /// Calibrator calibration due date.
    /// </summary>
    public DateTime DueDate;
    /// <summary>
    /// Modules installed on the calibrator.
    /// </summary>
    public List<Module> Modules;

    /// <summary>
    /// Creates a new <see cref="Calibrator"/> instance.
    /// </summary>
    public Calibrator()
    {
      // Modules starts as an empty list, so ToString can loop over it before any module is added.
      // The field is public, so a caller can still replace it with null.
      Modules = new List<Module>();
    }

    /// <summary>
    /// Returns a <see cref="System.String"/> that represents the current <see cref="Calibrator"/>.
    /// </summary>
    /// <returns>A <see cref="System.String"/> that represents the current <see cref="Calibrator"/>.</returns>
    public override string ToString()
    {
      // The model and serial number are joined by " : " on the first line. Each module then adds
      // one line. The text always ends with a newline, even when there are no modules.
      string calibratorText = Model + " : " + SerialNumber;
      calibratorText += System.Environment.NewLine;
      foreach (Module module in Modules)
      {
        calibratorText += module.ToString();
        calibratorText += System.Environment.NewLine;
      }
      return calibratorText;
    }
  }
}
