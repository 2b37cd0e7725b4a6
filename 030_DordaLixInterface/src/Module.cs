using System;
using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for Module
  /// </summary>
  public class Module
  {
    /// <summary>
    /// Module manufacturer.
    /// </summary>
    public string Manufacturer;
    /// <summary>
    /// Module model.
    /// </summary>
    public string Model;
    /// <summary>
    /// Module serial number.
    /// </summary>
    public string SerialNumber;
    /// <summary>
    /// Module previous calibration date.
    /// </summary>
    public DateTime CalibrationDate;
    /// <summary>
    /// Module calibration interval in months.
    /// </summary>
    public int CalibrationInterval;
    /// <summary>
    /// Module calibration due date.
    /// </summary>
    public DateTime DueDate;
    /// <summary>
    /// Module calibration laboratory.
    /// </summary>
    public string CalibrationLaboratoryName;
    /// <summary>
    /// Module is external.
    /// </summary>
    public bool External;
    
    /// <summary>
    /// Note for this module.
    /// </summary>
    public string ReferenceNotes;
    /// <summary>
    /// Module type.
    /// </summary>
    public ModuleTypes ModuleType;
    /// <summary>
    /// Specifications for this module.
    /// </summary>
    public List<Specs> Specs;

    /// <summary>
    /// Creates a new <see cref="Module"/> instance.
    /// </summary>
    public Module()
    {
      // Specs starts as an empty list, so specifications can be added straight away. The field is
      // public and can still be set to null.
      Specs = new List<Specs>();
    }

    /// <summary>
    /// Returns a <see cref="System.String"/> that represents the current <see cref="Module"/>.
    /// </summary>
    /// <returns>A <see cref="System.String"/> that represents the current <see cref="Module"/>.</returns>
    public override string ToString()
    {
      // Only the model and serial number are shown. Calibrator.ToString uses this text for each
      // module line. A null model or serial number simply appears as empty text.
      return Model + " : " + SerialNumber;
    }
  }
}
