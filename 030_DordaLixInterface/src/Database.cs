using System;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for Database
  /// </summary>
  public class Database
  {
    /// <summary>
    /// The constructor sets nothing, so every flag starts false and every enum starts at its zero
    /// member. NumberOfIllegalLoginAttemptsAllowed starts at 0. As a byte it can only hold 0 to
    /// 255.
    /// </summary>
    public Guid Guid { get; set; }

    public string Name { get; set; }

    /// <summary>
    /// Use the database name first in the position paths.
    /// </summary>
    public bool DatabaseNameFirstInPlantPath { get; set; }

    //calculated values
    /// <summary>
    /// Tells whether Mobile Security Plus is enabled.
    /// </summary>
    public bool MobileSecurityPlus { get; set; }

    /// <summary>
    /// Gets/sets the number of illegal login attempts allowed.
    /// </summary>
    public byte NumberOfIllegalLoginAttemptsAllowed { get; set; }

    /// <summary>
    /// Gets/sets the database functionality restriction.
    /// </summary>
    public FunctionalityRestrictions FunctionalityRestriction { get; set; }

    /// <summary>
    /// Gets/sets the database userid selection.
    /// </summary>
    public UserIdSelections UserIdSelection { get; set; }

    /// <summary>
    /// Admin mode setting.
    /// </summary>
    public bool AdminMode { get; set; }

    /// <summary>
    /// Gets/sets whether measurements are saved as both as found and as left values.
    /// </summary>
    public bool SaveAsBoth { get; set; }

    /// <summary>
    /// Gets/sets whether and how error graphs should be scaled.
    /// </summary>
    public ErrorGraphScalings ErrorGraphScaling { get; set; }

    /// <summary>
    /// Gets/sets whether a note will be required in case of failed test points.
    /// </summary>
    public bool RequireAbnormalPointNote { get; set; }

    /// <summary>
    /// Gets/sets whether point skipping is denied.
    /// </summary>
    public bool DenyPointSkipping { get; set; }

    /// <summary>
    /// Gets/sets the enhanced work order handling.
    /// </summary>
    public bool EnhancedWorkOrderHandling { get; set; }

    /// <summary>
    /// Gets/sets requiring a reference calibrator.
    /// </summary>
    public bool RequireReference { get; set; }

    /// <summary>
    /// Format measurement value according to digital entry decimals setting.
    /// </summary>
    public bool FormatAccordingToDEValue { get; set; }
    
    /// <summary>
    /// Creates a new <see cref="Database"/> instance.
    /// </summary>
    public Database()
    { }
  }
}
