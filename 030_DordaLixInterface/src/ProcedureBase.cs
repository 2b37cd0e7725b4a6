using System;
using System.Xml.Serialization;
using System.Collections.Generic;

namespace DordaLixInterface
{
  /// <summary>
  /// Calibration procedure settings base
  /// </summary>
  public abstract class ProcedureBase
  {
    /// <summary>
    /// This type is used to define the nature of the calibration that is being done, e.g. percentage of span
    /// </summary>
    public enum ErrorTypes
    {
      /// <remarks/>
      Undefined,
      /// <remarks/>
      Absolute = -200,
      /// <remarks/>
      PercentOfSpan = -201,
      /// <remarks/>
      PercentOfReading = -202,
      /// <remarks/>
      PercentOfRate = -203,
      /// <remarks/>
      PercentOfLoad = -204,
      /// <remarks/>
      PercentOfAccuracyClassLimit = -205,
      Relative = -206,
      // Read by TeldaBex (011)
      GainAdj = -207,
      DiffAdj = -208,
      NonLinErr = -209,
      Independent = -210,
      ConformityMaxValue = -211,
    }

    /// <summary>
    /// This type is used to define the ability of test points to be changed between fixed and scalable, e.g. 20,40,60,80,100 or 0.2,0.4,0.6,0.8,1.0
    /// </summary>
    public enum TestPointScalabilityModes
    {
      /// <remarks/>
      Undefined,
      /// <remarks/>
      Fixed = -1,
      /// <remarks/>
      Scalable = -2,
      // Read by TeldaBex (011)
      Voltage = -3,
      ElecCurrent = -4,
      FixTestPnts = -5,
      // Read by TeldaBex (011)
      Standardized = -6,
    }

    /// <summary>
    /// Specifies the error type, e.g. percentage of span
    /// </summary>
    public ErrorTypes ErrorType;
    /// <summary>
    /// Specifies the before calibration note
    /// </summary>
    public string BeforeCalibrationNote;
    /// <summary>
    /// Specifies the adjustment note
    /// </summary>
    public string AdjustmentNote;
    /// <summary>
    /// Specifies the after calibration note
    /// </summary>
    public string AfterCalibrationNote;
    /// <summary>
    /// Specifies how many times the as found test points should be repeated
    /// </summary>
    public int AsFoundRepeatCount;
    /// <summary>
    /// Specifies how many times the as left test points should be repeated
    /// </summary>
    public int AsLeftRepeatCount;
    /// <summary>
    /// Specifies the calibration peroid in days
    /// </summary>
    public int CalibrationPeriod;
    /// <summary>
    /// Specifies the calibration peroid without the unit
    /// </summary>
    public int CalibrationPeriodDisplayValue;
    /// <summary>
    /// Specifies the unit of the calibration period
    /// </summary>
    public string CalibrationPeriodUnit;
    /// <summary>
    /// Specifies the previous calibration date
    /// </summary>
    public DateTime PreviousCalDate;
    /// <summary>
    /// Specifies the next calibration date
    /// </summary>
    public DateTime CalibrationDueDate;
    /// <summary>
    /// Specifies the work order number
    /// </summary>
    public string WorkorderNumber;
    /// <summary>
    /// Specifies the work order start date
    /// </summary>
    public DateTime WorkorderStartDate;
    /// <summary>
    /// Specifies the work order end date
    /// </summary>
    public DateTime WorkorderEndDate;

    /// <summary>
    /// Specifies the recommended calibrators defined for the calibration
    /// </summary>
    public List<ReferenceID> RecommendedReferences;

    /// <summary>
    /// Specifies if the procedure will be rejected if any of the assigned reference calibrators is overdue during the calibration. 
    /// This parameter should not be used with procedures assigned through a work order,<br/>
    /// because if it is inadvertently set to true, it may lead to rejected work orders.<br/>
    /// New settings received through a procedure are validated in the expense of executing more database queries (might affect performance).<br/>
    /// This method of calibration procedure setting validation should be used when basic instrument settings doNOT change ofter, e.g. there are no tag changes etc.<br/>
    /// In a work order scenario: if, for example, the tag number has been changed, the procedures related to the instrument are validated when executing Start Calibration procedure.<br/>
    /// If there are any procedure related changes, the work order is loaded again and the latest procedure settings are used.<br/>
    /// Start Calibration: work order settings validation, and only once:<br/>
    /// - the procedure settings, recommended references and calibrator status are validated.<br/>
    /// Regular operations not involving work orders:<br/>
    /// - browse: nothing<br/>
    /// - calibrate, all test pts: procedure settings, recommended references and calibrator status are validated once per position (not once per test point).<br/>
    /// </summary>
    public bool RejectIfCalibratorOverdue;

    /// <summary>
    /// Specifies user defined fields. 
    /// </summary>
    [XmlIgnore]
    public UserDefinedFieldList UserDefinedFields = new UserDefinedFieldList();    

    /// <summary>
    /// This type is used to define on which calculation side the errors are calculated
    /// </summary>
    public enum ErrorCalcSides
    {
      /// <remarks/>
      Undefined,
      /// <remarks/>
      Input,
      /// <remarks/>
      Output,
      /// <remarks/>
      ProjectedInput,
      // Read by TeldaBex (011): another revision's names of the sides above
      MeasSide = Input,
      RefSide = Output,
      InpPntSide = ProjectedInput,
      Sensor = 7,
    }

    /// <summary>
    /// To handle concurrent sessions.
    /// </summary>
    public enum WorkOrderStatuses
    {
      /// <remarks/>
      Undefined = 0,      
      /// <summary>
      /// Every member has an explicit number, so reordering the members does not change the stored
      /// values. Cancelled is marked as a database column value, so it must stay 4.
      /// </summary>
      Open = 1,      
      Delivered = 2,      
      Completed = 3,      
      Cancelled = 4,      // note! This is used as a database column value
      Failed = 5,     
      NotAvailable = 6,     
      Done = 7      
    }

    /// <summary>
    /// Creates a new <see cref="ProcedureBase"/> instance.
    /// </summary>
    public ProcedureBase()
    {
      // UserDefinedFields is also set where it is declared, so the list is created twice, and this
      // second one is the one kept. Because it is XmlIgnore, it is not written to XML. No field is
      // set by this constructor, so ErrorType starts at Undefined (0).
      UserDefinedFields = new UserDefinedFieldList();
    }
  }
}
