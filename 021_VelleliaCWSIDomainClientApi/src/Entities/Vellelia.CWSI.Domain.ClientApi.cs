/*
 * Defines protobuf-net message contracts for procedure settings of two kinds, for calibrator
 * descriptions and for a collection of calibrator summary entries. Each class only holds data: its
 * properties read and write backing fields with no checks, and protobuf-net maps each property to
 * the wire by its ProtoMember tag number. Objects nest. A collection holds items, each item may
 * hold a CalibratorInterfaces, and the procedures hold test point collections, error limit lists
 * and Value members. Every class implements IExtensible, so fields with unknown tags read from a
 * stream are kept in a lazily created extension object and written back out. No member depends on
 * another member or on call order.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  /// <summary>
  /// Holds the settings of a weighing procedure. Almost every member is nullable or a reference, so
  /// an unset member stays null, is left off the wire and reads back as null. Callers must tell
  /// "not given" apart from false or zero themselves. Tag numbers, not declaration order, define
  /// the encoding. Tag 20 belongs to the obsolete member declared last, and tags 21 and 22 come
  /// after 20 only in number.
  /// </summary>
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"CalibrationProcedureWeighing")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class CalibrationProcedureWeighing : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Backing store for tag 1. It keeps whatever integer was assigned or received, with no range
    /// check in this class.
    /// </summary>
    private int? _errorCalcSide;
    /// <summary>
    /// The four test point collections are separate references. The setters store the reference
    /// they are given, so assigning one instance to two properties makes both see later edits to
    /// it.
    /// </summary>
    private NominalTestPointCollection _eccentricityTestPoints;
    private NominalTestPointCollection _repeatabilityTestPoints;
    private NominalTestPointCollection _weighingTestPoints;
    private NominalTestPointCollection _minimumWeightTestPoints;
    private bool? _testPointsOnOutput;
    private int? _testPointScalabilityMode;
    private int? _accuracyClass;
    private bool? _serviceErrors;
    private int? _massMode;
    /// <summary>
    /// Readonly and created with the object, so ErrorLimits is never null and the list instance is
    /// fixed for the object's life. On deserialization protobuf-net adds entries to this list, so
    /// merging into an object that already has entries appends to them.
    /// </summary>
    private readonly global::System.Collections.Generic.List<ErrorLimit> _errorLimits = new global::System.Collections.Generic.List<ErrorLimit>();
    private Value _repeatabilityStdDevError;
    private Value _minimumWeightUncertError;
    private int? _minimumWeightKValue;
    private bool? _hysteresisInUncertainty;
    private int? _eccentricityUncertaintyMode;
    private int? _uncertaintyAtNoLoadPointMode;
    private int? _noLoadUncertaintyFormula;
    private bool? _USP41Repeatability;
    private Value _USP41RepeatabilityAccuracyLimit;
    private Value _USP41STDReplacementFactor;
    private bool? _obsoleteFormatAccordingToDEValue;
    /// <summary>
    /// Holds fields whose tags this contract does not declare. It stays null until
    /// GetExtensionObject is asked to create it.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;

    /// <summary>
    /// TwosComplement encodes the int as a plain varint. Small non-negative values take one or two
    /// bytes, while any negative value takes ten.
    /// </summary>
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name = @"errorCalcSide", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? ErrorCalcSide
    {
      get { return _errorCalcSide; }
      set { _errorCalcSide = value; }
    }

    /// <summary>
    /// A null collection is not written. After a read this property is null unless tag 2 was
    /// present, so consumers must null-check before iterating.
    /// </summary>
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name = @"eccentricityTestPoints", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(NominalTestPointCollection))]
    public NominalTestPointCollection EccentricityTestPoints
    {
      get { return _eccentricityTestPoints; }
      set { _eccentricityTestPoints = value; }
    }

    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name = @"repeatabilityTestPoints", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(NominalTestPointCollection))]
    public NominalTestPointCollection RepeatabilityTestPoints
    {
      get { return _repeatabilityTestPoints; }
      set { _repeatabilityTestPoints = value; }
    }

    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name = @"weighingTestPoints", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(NominalTestPointCollection))]
    public NominalTestPointCollection WeighingTestPoints
    {
      get { return _weighingTestPoints; }
      set { _weighingTestPoints = value; }
    }

    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name = @"minimumWeightTestPoints", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(NominalTestPointCollection))]
    public NominalTestPointCollection MinimumWeightTestPoints
    {
      get { return _minimumWeightTestPoints; }
      set { _minimumWeightTestPoints = value; }
    }

    /// <summary>
    /// A bool? has three states. Null is omitted, while true and false are both written once set,
    /// so a receiver can tell an explicit false from an absent value.
    /// </summary>
    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name = @"testPointsOnOutput", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? TestPointsOnOutput
    {
      get { return _testPointsOnOutput; }
      set { _testPointsOnOutput = value; }
    }

    /// <summary>
    /// Stored as a raw integer. This class maps it to no named modes, so any value round-trips
    /// unchanged.
    /// </summary>
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name = @"testPointScalabilityMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? TestPointScalabilityMode
    {
      get { return _testPointScalabilityMode; }
      set { _testPointScalabilityMode = value; }
    }

    [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name = @"accuracyClass", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? AccuracyClass
    {
      get { return _accuracyClass; }
      set { _accuracyClass = value; }
    }

    [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name = @"serviceErrors", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? ServiceErrors
    {
      get { return _serviceErrors; }
      set { _serviceErrors = value; }
    }

    [global::ProtoBuf.ProtoMember(10, IsRequired = false, Name = @"massMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? MassMode
    {
      get { return _massMode; }
      set { _massMode = value; }
    }

    /// <summary>
    /// There is no setter and no IsRequired flag because this is a repeated field, written as one
    /// entry per list element. An empty list writes nothing and reads back as an empty list, not
    /// null.
    /// </summary>
    [global::ProtoBuf.ProtoMember(11, Name = @"errorLimits", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public global::System.Collections.Generic.List<ErrorLimit> ErrorLimits
    {
      get { return _errorLimits; }
    }

    /// <summary>
    /// Value members default to null and are omitted when null. DefaultValue(default(Value)) names
    /// that same null.
    /// </summary>
    [global::ProtoBuf.ProtoMember(12, IsRequired = false, Name = @"repeatabilityStdDevError", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value RepeatabilityStdDevError
    {
      get { return _repeatabilityStdDevError; }
      set { _repeatabilityStdDevError = value; }
    }

    [global::ProtoBuf.ProtoMember(13, IsRequired = false, Name = @"minimumWeightUncertError", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value MinimumWeightUncertError
    {
      get { return _minimumWeightUncertError; }
      set { _minimumWeightUncertError = value; }
    }

    /// <summary>
    /// As with the other int? members, null means the value was not sent. Zero is a set value, so
    /// it is written and read back as zero.
    /// </summary>
    [global::ProtoBuf.ProtoMember(14, IsRequired = false, Name = @"minimumWeightKValue", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? MinimumWeightKValue
    {
      get { return _minimumWeightKValue; }
      set { _minimumWeightKValue = value; }
    }

    [global::ProtoBuf.ProtoMember(15, IsRequired = false, Name = @"hysteresisInUncertainty", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? HysteresisInUncertainty
    {
      get { return _hysteresisInUncertainty; }
      set { _hysteresisInUncertainty = value; }
    }

    /// <summary>
    /// Tags 16 through 18 are three independent integer settings. This class checks no combination
    /// among them.
    /// </summary>
    [global::ProtoBuf.ProtoMember(16, IsRequired = false, Name = @"eccentricityUncertaintyMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? EccentricityUncertaintyMode
    {
      get { return _eccentricityUncertaintyMode; }
      set { _eccentricityUncertaintyMode = value; }
    }

    [global::ProtoBuf.ProtoMember(17, IsRequired = false, Name = @"uncertaintyAtNoLoadPointMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? UncertaintyAtNoLoadPointMode
    {
      get { return _uncertaintyAtNoLoadPointMode; }
      set { _uncertaintyAtNoLoadPointMode = value; }
    }

    [global::ProtoBuf.ProtoMember(18, IsRequired = false, Name = @"noLoadUncertaintyFormula", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? NoLoadUncertaintyFormula
    {
      get { return _noLoadUncertaintyFormula; }
      set { _noLoadUncertaintyFormula = value; }
    }

    /// <summary>
    /// Tag 19 is a flag, and tags 21 and 22 hold related Value members. Nothing here requires those
    /// to be set when the flag is true, or clears them when it is false.
    /// </summary>
    [global::ProtoBuf.ProtoMember(19, IsRequired = false, Name = @"USP41Repeatability", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? USP41Repeatability
    {
      get { return _USP41Repeatability; }
      set { _USP41Repeatability = value; }
    }

    /// <summary>
    /// Tag 21 follows tag 19 in the source because tag 20 belongs to the obsolete member below.
    /// Giving 20 to a new field would make stored data decode into that field.
    /// </summary>
    [global::ProtoBuf.ProtoMember(21, IsRequired = false, Name = @"USP41RepeatabilityAccuracyLimit", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value USP41RepeatabilityAccuracyLimit
    {
      get { return _USP41RepeatabilityAccuracyLimit; }
      set { _USP41RepeatabilityAccuracyLimit = value; }
    }

    [global::ProtoBuf.ProtoMember(22, IsRequired = false, Name = @"USP41STDReplacementFactor", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value USP41STDReplacementFactor
    {
      get { return _USP41STDReplacementFactor; }
      set { _USP41STDReplacementFactor = value; }
    }

    /// <summary>
    /// Obsolete makes the compiler warn at each use, but the ProtoMember attribute still applies.
    /// The value is therefore read and written under tag 20 like any other member, and stored data
    /// keeps round-tripping.
    /// </summary>
    [global::System.Obsolete]
    [global::ProtoBuf.ProtoMember(20, IsRequired = false, Name = @"obsolete_formatAccordingToDEValue", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? ObsoleteFormatAccordingToDEValue
    {
      get { return _obsoleteFormatAccordingToDEValue; }
      set { _obsoleteFormatAccordingToDEValue = value; }
    }
    /// <summary>
    /// This is an explicit interface implementation, so it is reachable only through an IExtensible
    /// reference. Extensible.GetExtensionObject creates the extension object on the first call with
    /// createIfMissing true, and otherwise returns what is stored, which may be null.
    /// </summary>
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

  /// <summary>
  /// Holds procedure settings under the CalibrationProcedureXmtr contract. It shares some member
  /// names with CalibrationProcedureWeighing, but several sit at other tag numbers:
  /// TestPointsOnOutput is tag 2 here and tag 6 there, and ErrorLimits is tag 8 here and tag 11
  /// there. An encoded message of one type therefore does not decode correctly as the other. This
  /// type has a single test point collection instead of four.
  /// </summary>
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"CalibrationProcedureXmtr")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class CalibrationProcedureXmtr : global::ProtoBuf.IExtensible
  {
    private int? _errorCalcSide;
    private bool? _testPointsOnOutput;
    private int? _testPointScalabilityMode;
    /// <summary>
    /// A nullable double. Null is omitted on the wire, and this class states no unit for it.
    /// </summary>
    private double? _setpointDelayTime;
    private int? _calibrationMethod;
    private bool? _reqStableOutputSignal;
    private NominalTestPointCollection _testPointCollection;
    /// <summary>
    /// Readonly list created with the object, so ErrorLimits is never null. Deserializing into an
    /// existing instance appends to its current entries.
    /// </summary>
    private readonly global::System.Collections.Generic.List<ErrorLimit> _errorLimits = new global::System.Collections.Generic.List<ErrorLimit>();
    /// <summary>
    /// The three limit doubles are stored independently. This class does no ordering, sign or range
    /// check among AdjustLimit, DontAdjustIfLimit and AdjustToLimit.
    /// </summary>
    private double? _adjustLimit;
    private double? _dontAdjustIfLimit;
    private double? _adjustToLimit;
    /// <summary>
    /// The multiplier here and the side at tag 13 are separate members. Setting one neither sets
    /// nor checks the other.
    /// </summary>
    private double? _asymmetricErrorLimitMultiplier;
    private int? _asymmetricMultiplierSide;
    private int? _transitionPointUnit;
    private global::ProtoBuf.IExtension extensionObject;

    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name = @"errorCalcSide", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? ErrorCalcSide
    {
      get { return _errorCalcSide; }
      set { _errorCalcSide = value; }
    }

    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name = @"testPointsOnOutput", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? TestPointsOnOutput
    {
      get { return _testPointsOnOutput; }
      set { _testPointsOnOutput = value; }
    }

    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name = @"testPointScalabilityMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? TestPointScalabilityMode
    {
      get { return _testPointScalabilityMode; }
      set { _testPointScalabilityMode = value; }
    }

    /// <summary>
    /// A null value is omitted and reads back as null. Zero is a set value and is written.
    /// </summary>
    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name = @"setpointDelayTime", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? SetpointDelayTime
    {
      get { return _setpointDelayTime; }
      set { _setpointDelayTime = value; }
    }

    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name = @"calibrationMethod", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? CalibrationMethod
    {
      get { return _calibrationMethod; }
      set { _calibrationMethod = value; }
    }

    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name = @"reqStableOutputSignal", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? ReqStableOutputSignal
    {
      get { return _reqStableOutputSignal; }
      set { _reqStableOutputSignal = value; }
    }

    /// <summary>
    /// The single test point collection for this procedure. It is null until assigned or read from
    /// tag 7, so consumers must null-check it.
    /// </summary>
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name = @"testPointCollection", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(NominalTestPointCollection))]
    public NominalTestPointCollection TestPointCollection
    {
      get { return _testPointCollection; }
      set { _testPointCollection = value; }
    }

    /// <summary>
    /// A repeated field with no setter. Callers add to or clear the existing list, and an empty
    /// list writes nothing.
    /// </summary>
    [global::ProtoBuf.ProtoMember(8, Name = @"errorLimits", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public global::System.Collections.Generic.List<ErrorLimit> ErrorLimits
    {
      get { return _errorLimits; }
    }

    [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name = @"adjustLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? AdjustLimit
    {
      get { return _adjustLimit; }
      set { _adjustLimit = value; }
    }

    [global::ProtoBuf.ProtoMember(10, IsRequired = false, Name = @"dontAdjustIfLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? DontAdjustIfLimit
    {
      get { return _dontAdjustIfLimit; }
      set { _dontAdjustIfLimit = value; }
    }

    [global::ProtoBuf.ProtoMember(11, IsRequired = false, Name = @"adjustToLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? AdjustToLimit
    {
      get { return _adjustToLimit; }
      set { _adjustToLimit = value; }
    }

    /// <summary>
    /// This class enforces no relation between the multiplier and the side value at tag 13.
    /// </summary>
    [global::ProtoBuf.ProtoMember(12, IsRequired = false, Name = @"asymmetricErrorLimitMultiplier", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? AsymmetricErrorLimitMultiplier
    {
      get { return _asymmetricErrorLimitMultiplier; }
      set { _asymmetricErrorLimitMultiplier = value; }
    }

    [global::ProtoBuf.ProtoMember(13, IsRequired = false, Name = @"asymmetricMultiplierSide", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? AsymmetricMultiplierSide
    {
      get { return _asymmetricMultiplierSide; }
      set { _asymmetricMultiplierSide = value; }
    }

    [global::ProtoBuf.ProtoMember(14, IsRequired = false, Name = @"transitionPointUnit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? TransitionPointUnit
    {
      get { return _transitionPointUnit; }
      set { _transitionPointUnit = value; }
    }
    /// <summary>
    /// Exposes the extension store only through IExtensible. It creates the store lazily when
    /// createIfMissing is true, and otherwise may return null.
    /// </summary>
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

  /// <summary>
  /// Describes one calibrator: identity strings, a Modules list, flags and calibration dates.
  /// Same-named fields use different tags in CalibratorInfoCollectionItem (Manufacturer is 7 here
  /// and 2 there), so an encoded message of one type does not decode correctly as the other.
  /// </summary>
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"CalibratorInfo")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class CalibratorInfo : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// String members default to null. A null string is not written and reads back as null.
    /// </summary>
    private string _calibratorId;
    private string _model;
    private string _serialNumber;
    private string _driverVersion;
    private string _softwareVersion;
    /// <summary>
    /// Readonly and created with the object, so Modules is never null. Items are added to this same
    /// list instance, including during deserialization.
    /// </summary>
    private readonly global::System.Collections.Generic.List<Module> _modules = new global::System.Collections.Generic.List<Module>();
    private string _manufacturer;
    private bool? _reserved;
    private bool? _mobileSecuritySupported;
    private bool? _mobileSecurityEnabled;
    /// <summary>
    /// CalibrationDate, CalibrationInterval and DueDate are stored side by side. Nothing here
    /// derives DueDate from the other two, so a caller that changes one must update the others
    /// itself.
    /// </summary>
    private TimeStamp _calibrationDate;
    private int? _calibrationInterval;
    private TimeStamp _dueDate;
    private global::ProtoBuf.IExtension extensionObject;

    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name = @"calibratorId", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string CalibratorId
    {
      get { return _calibratorId; }
      set { _calibratorId = value; }
    }

    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name = @"model", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Model
    {
      get { return _model; }
      set { _model = value; }
    }

    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name = @"serialNumber", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string SerialNumber
    {
      get { return _serialNumber; }
      set { _serialNumber = value; }
    }

    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name = @"driverVersion", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string DriverVersion
    {
      get { return _driverVersion; }
      set { _driverVersion = value; }
    }

    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name = @"softwareVersion", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string SoftwareVersion
    {
      get { return _softwareVersion; }
      set { _softwareVersion = value; }
    }

    /// <summary>
    /// Repeated field with no setter. An empty Modules list writes nothing and reads back as an
    /// empty list.
    /// </summary>
    [global::ProtoBuf.ProtoMember(6, Name = @"modules", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public global::System.Collections.Generic.List<Module> Modules
    {
      get { return _modules; }
    }

    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name = @"manufacturer", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Manufacturer
    {
      get { return _manufacturer; }
      set { _manufacturer = value; }
    }

    /// <summary>
    /// A tri-state flag with no logic attached in this class. Null is omitted, and false is
    /// written.
    /// </summary>
    [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name = @"reserved", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Reserved
    {
      get { return _reserved; }
      set { _reserved = value; }
    }

    /// <summary>
    /// MobileSecuritySupported and MobileSecurityEnabled are two independent flags. This class does
    /// not stop Enabled from being true while Supported is false or null.
    /// </summary>
    [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name = @"mobileSecuritySupported", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? MobileSecuritySupported
    {
      get { return _mobileSecuritySupported; }
      set { _mobileSecuritySupported = value; }
    }

    [global::ProtoBuf.ProtoMember(10, IsRequired = false, Name = @"mobileSecurityEnabled", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? MobileSecurityEnabled
    {
      get { return _mobileSecurityEnabled; }
      set { _mobileSecurityEnabled = value; }
    }

    /// <summary>
    /// A TimeStamp reference that is null when absent. Readers must check for null before using it.
    /// </summary>
    [global::ProtoBuf.ProtoMember(11, IsRequired = false, Name = @"calibrationDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(TimeStamp))]
    public TimeStamp CalibrationDate
    {
      get { return _calibrationDate; }
      set { _calibrationDate = value; }
    }

    /// <summary>
    /// A nullable integer with no unit defined in this class. Null is omitted, and zero is written.
    /// </summary>
    [global::ProtoBuf.ProtoMember(12, IsRequired = false, Name = @"calibrationInterval", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? CalibrationInterval
    {
      get { return _calibrationInterval; }
      set { _calibrationInterval = value; }
    }

    [global::ProtoBuf.ProtoMember(13, IsRequired = false, Name = @"dueDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(TimeStamp))]
    public TimeStamp DueDate
    {
      get { return _dueDate; }
      set { _dueDate = value; }
    }
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

  /// <summary>
  /// A summary entry used as the element type of CalibratorInfoCollection.Items. It repeats a
  /// subset of the identity fields in CalibratorInfo and adds CalibratorFamily and an Interfaces
  /// object. Values are not copied from or linked to any CalibratorInfo here, so keeping the two in
  /// step is up to the caller.
  /// </summary>
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"CalibratorInfoCollectionItem")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class CalibratorInfoCollectionItem : global::ProtoBuf.IExtensible
  {
    private string _calibratorId;
    private string _manufacturer;
    private string _model;
    private string _serialNumber;
    private bool? _reserved;
    private string _calibratorFamily;
    /// <summary>
    /// Reference to a separate CalibratorInterfaces message. The setter stores the given instance,
    /// so two items assigned the same instance share later edits to it.
    /// </summary>
    private CalibratorInterfaces _interfaces;
    private global::ProtoBuf.IExtension extensionObject;

    /// <summary>
    /// Tag numbers fix the binary encoding. Changing a tag breaks reading data written under the
    /// current contract, while Name only names the field in the contract.
    /// </summary>
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name = @"calibratorId", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string CalibratorId
    {
      get { return _calibratorId; }
      set { _calibratorId = value; }
    }

    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name = @"manufacturer", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Manufacturer
    {
      get { return _manufacturer; }
      set { _manufacturer = value; }
    }

    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name = @"model", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Model
    {
      get { return _model; }
      set { _model = value; }
    }

    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name = @"serialNumber", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string SerialNumber
    {
      get { return _serialNumber; }
      set { _serialNumber = value; }
    }

    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name = @"reserved", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Reserved
    {
      get { return _reserved; }
      set { _reserved = value; }
    }

    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name = @"calibratorFamily", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string CalibratorFamily
    {
      get { return _calibratorFamily; }
      set { _calibratorFamily = value; }
    }

    /// <summary>
    /// Null when absent, so callers must null-check it before reading the flags. When set, it is
    /// written as a nested message under tag 7.
    /// </summary>
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name = @"interfaces", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(CalibratorInterfaces))]
    public CalibratorInterfaces Interfaces
    {
      get { return _interfaces; }
      set { _interfaces = value; }
    }
    /// <summary>
    /// Lazily creates or returns the store for unknown fields, so data with newer tags survives a
    /// read and rewrite of an item.
    /// </summary>
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

  /// <summary>
  /// A wrapper whose only declared content is a repeated list of summary items under tag 1. An
  /// empty collection with no extension data encodes to a message with no fields.
  /// </summary>
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"CalibratorInfoCollection")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class CalibratorInfoCollection : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Readonly and created with the object, so Items is never null. Deserializing into an existing
    /// collection appends items rather than replacing them.
    /// </summary>
    private readonly global::System.Collections.Generic.List<CalibratorInfoCollectionItem> _items = new global::System.Collections.Generic.List<CalibratorInfoCollectionItem>();
    private global::ProtoBuf.IExtension extensionObject;

    [global::ProtoBuf.ProtoMember(1, Name = @"items", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public global::System.Collections.Generic.List<CalibratorInfoCollectionItem> Items
    {
      get { return _items; }
    }
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

  /// <summary>
  /// Nine independent nullable flags at tags 1 to 9, in declaration order. Null on any flag means
  /// it was not sent, and this class enforces no combination among them.
  /// </summary>
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"CalibratorInterfaces")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class CalibratorInterfaces : global::ProtoBuf.IExtensible
  {
    private bool? _instruments;
    private bool? _results;
    private bool? _files;
    private bool? _data;
    private bool? _fcintf;
    private bool? _serial;
    private bool? _users;
    private bool? _database;
    private bool? _references;
    private global::ProtoBuf.IExtension extensionObject;

    /// <summary>
    /// A bool? flag. Null is omitted, while true and false are both written once set.
    /// </summary>
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name = @"instruments", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Instruments
    {
      get { return _instruments; }
      set { _instruments = value; }
    }

    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name = @"results", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Results
    {
      get { return _results; }
      set { _results = value; }
    }

    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name = @"files", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Files
    {
      get { return _files; }
      set { _files = value; }
    }

    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name = @"data", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Data
    {
      get { return _data; }
      set { _data = value; }
    }

    /// <summary>
    /// The property name Fcintf and the wire name fcintf are used as they stand. Only tag 5 affects
    /// the binary encoding.
    /// </summary>
    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name = @"fcintf", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Fcintf
    {
      get { return _fcintf; }
      set { _fcintf = value; }
    }

    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name = @"serial", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Serial
    {
      get { return _serial; }
      set { _serial = value; }
    }

    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name = @"users", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Users
    {
      get { return _users; }
      set { _users = value; }
    }

    [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name = @"database", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? Database
    {
      get { return _database; }
      set { _database = value; }
    }

    [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name = @"references", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? References
    {
      get { return _references; }
      set { _references = value; }
    }
    /// <summary>
    /// Exposes the unknown-field store only through IExtensible. It creates the store on demand
    /// when createIfMissing is true.
    /// </summary>
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }
}
