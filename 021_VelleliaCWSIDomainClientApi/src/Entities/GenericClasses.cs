/*
 * Defines protobuf-net data contracts: version strings, base procedure settings, a check list, and
 * switch test settings. Each class is a plain mutable holder, and each ProtoMember number fixes
 * the wire tag. Renaming a property is harmless, but changing a number breaks reading of data that
 * was already written. Scalars are nullable, so null means not set and is left off the wire, while
 * collections are get-only lists created with the object. Every class implements IExtensible, so
 * fields it has no property for are kept and survive a read-then-write cycle.
 */
using ProtoBuf;
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    /// <summary>
    /// Carries three optional strings under tags 1 to 3. Each is null after construction and is
    /// written only once it holds a non-null value.
    /// </summary>
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name = @"ApiVersionInfo")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class ApiVersionInfo : global::ProtoBuf.IExtensible
    {
        /// <summary>
        /// protobuf-net creates instances through this parameterless constructor before it fills
        /// the properties from the stream.
        /// </summary>
        public ApiVersionInfo() { }

        private string _api;
        /// <summary>
        /// Tag 1 identifies this value on the wire, and Name only labels it in schema output. So
        /// the tag, not the property name or Name, must stay stable for stored data to remain
        /// readable.
        /// </summary>
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name = @"api", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Api
        {
            get { return _api; }
            set { _api = value; }
        }
        private string _dto;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name = @"dto", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Dto
        {
            get { return _dto; }
            set { _dto = value; }
        }
        private string _commonInterface;
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name = @"commonInterface", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [DefaultValue(default(string))]
        public string CommonInterface
        {
            get { return _commonInterface; }
            set { _commonInterface = value; }
        }
        /// <summary>
        /// Holds unknown fields read from the stream. It stays null until protobuf-net asks for it
        /// with createIfMissing set to true.
        /// </summary>
        private global::ProtoBuf.IExtension extensionObject;
        /// <summary>
        /// This is an explicit interface implementation, so it can be reached only through an
        /// IExtensible reference. The helper creates the store on demand when createIfMissing is
        /// true, and otherwise it can return null.
        /// </summary>
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }
}
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    /// <summary>
    /// Holds general procedure settings: counts, a period with its unit, dates, notes, work order
    /// data, free fields and recommended references. They sit under tags 1 to 19, 22 and 23.
    /// </summary>
    [global::System.Serializable, global::ProtoBuf.ProtoContractAttribute(Name = @"CalibrationProcedureBase")]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
    public class CalibrationProcedureBase : global::ProtoBuf.IExtensible
    {
        public CalibrationProcedureBase() { }

        private string _name;
        /// <summary>
        /// Strings are written length-prefixed. A null Name skips tag 1 entirely, while an empty
        /// string differs from the null default and is still written with length zero.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name = @"name", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        private int? _errorType;
        /// <summary>
        /// Nullable so that not set differs from 0. Null is omitted on write, but 0 is written
        /// because it is not equal to the declared null default. TwosComplement uses a plain
        /// varint, so a value of -1 takes ten bytes on the wire.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = @"errorType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? ErrorType
        {
            get { return _errorType; }
            set { _errorType = value; }
        }
        private bool? _saveAsBoth;
        /// <summary>
        /// Obsolete makes any use in source raise a compiler warning. The property still owns tag 3
        /// and is still read and written, so older data carrying it stays readable.
        /// </summary>
        [global::System.Obsolete]
        [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = @"saveAsBoth", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public bool? SaveAsBoth
        {
            get { return _saveAsBoth; }
            set { _saveAsBoth = value; }
        }
        private int? _errorGraphScaling;
        /// <summary>
        /// Obsolete like SaveAsBoth but still serialized under tag 4. While this property holds the
        /// tag, a new property cannot take tag 4 and misread old values.
        /// </summary>
        [global::System.Obsolete]
        [global::ProtoBuf.ProtoMemberAttribute(4, IsRequired = false, Name = @"errorGraphScaling", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? ErrorGraphScaling
        {
            get { return _errorGraphScaling; }
            set { _errorGraphScaling = value; }
        }
        private int? _asFoundCount;
        /// <summary>
        /// No range check is applied here. Zero, negative or very large counts are stored and
        /// serialized exactly as given, and the same holds for AsLeftCount under tag 6.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(5, IsRequired = false, Name = @"asFoundCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? AsFoundCount
        {
            get { return _asFoundCount; }
            set { _asFoundCount = value; }
        }
        private int? _asLeftCount;
        [global::ProtoBuf.ProtoMemberAttribute(6, IsRequired = false, Name = @"asLeftCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? AsLeftCount
        {
            get { return _asLeftCount; }
            set { _asLeftCount = value; }
        }
        private int? _calibrationPeriod;
        /// <summary>
        /// The period number and its unit string under tag 8 are stored separately, and nothing
        /// here keeps them consistent. A reader needs both to interpret the period.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(7, IsRequired = false, Name = @"calibrationPeriod", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? CalibrationPeriod
        {
            get { return _calibrationPeriod; }
            set { _calibrationPeriod = value; }
        }
        private string _calibrationPeriodUnit;
        [global::ProtoBuf.ProtoMemberAttribute(8, IsRequired = false, Name = @"calibrationPeriodUnit", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string CalibrationPeriodUnit
        {
            get { return _calibrationPeriodUnit; }
            set { _calibrationPeriodUnit = value; }
        }
        /// <summary>
        /// A nested message field. Null means absent and nothing is written; when set, the
        /// TimeStamp is written as its own sub-message under tag 9.
        /// </summary>
        private TimeStamp _previousCalibrationDate = null;
        [global::ProtoBuf.ProtoMemberAttribute(9, IsRequired = false, Name = @"previousCalibrationDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(null)]
        public TimeStamp PreviousCalibrationDate
        {
            get { return _previousCalibrationDate; }
            set { _previousCalibrationDate = value; }
        }
        private int? _calibrationPeriodDisplayValue;
        /// <summary>
        /// Kept apart from CalibrationPeriod under tag 7. No code here derives one from the other,
        /// so each must be set on its own.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(10, IsRequired = false, Name = @"calibrationPeriodDisplayValue", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? CalibrationPeriodDisplayValue
        {
            get { return _calibrationPeriodDisplayValue; }
            set { _calibrationPeriodDisplayValue = value; }
        }
        private TimeStamp _calibrationDueDate = null;
        /// <summary>
        /// Stored as given. It is not computed from PreviousCalibrationDate and the period, so the
        /// three values can disagree.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(11, IsRequired = false, Name = @"calibrationDueDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(null)]
        public TimeStamp CalibrationDueDate
        {
            get { return _calibrationDueDate; }
            set { _calibrationDueDate = value; }
        }
        private string _beforeNote;
        /// <summary>
        /// BeforeNote, AdjustNote and AfterNote, under tags 12 to 14, are independent free-text
        /// strings. Null leaves each one out of the output.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(12, IsRequired = false, Name = @"beforeNote", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string BeforeNote
        {
            get { return _beforeNote; }
            set { _beforeNote = value; }
        }
        private string _adjustNote;
        [global::ProtoBuf.ProtoMemberAttribute(13, IsRequired = false, Name = @"adjustNote", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string AdjustNote
        {
            get { return _adjustNote; }
            set { _adjustNote = value; }
        }
        private string _afterNote;
        [global::ProtoBuf.ProtoMemberAttribute(14, IsRequired = false, Name = @"afterNote", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string AfterNote
        {
            get { return _afterNote; }
            set { _afterNote = value; }
        }
        /// <summary>
        /// Created with the object and never replaced, so it is never null. With no setter,
        /// protobuf-net fills it by adding items to this same instance, so reading into an object
        /// that already has items appends to them. An empty list writes nothing for tag 15.
        /// </summary>
        private readonly List<FreeField> _freeFields = new List<FreeField>();
        [global::ProtoBuf.ProtoMemberAttribute(15, Name = @"freeFields", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public List<FreeField> FreeFields
        {
            get { return _freeFields; }
        }

        private string _workOrderNumber;
        [global::ProtoBuf.ProtoMemberAttribute(16, IsRequired = false, Name = @"workOrderNumber", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string WorkOrderNumber
        {
            get { return _workOrderNumber; }
            set { _workOrderNumber = value; }
        }
        /// <summary>
        /// Both the property name and the wire Name carry the obsolete marking, and the Obsolete
        /// attribute warns on use. Tag 17 is still read and written.
        /// </summary>
        private int? _obsoleteWorkOrderStatus;
        [global::System.Obsolete]
        [global::ProtoBuf.ProtoMemberAttribute(17, IsRequired = false, Name = @"obsolete_workOrderStatus", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? ObsoleteWorkOrderStatus
        {
            get { return _obsoleteWorkOrderStatus; }
            set { _obsoleteWorkOrderStatus = value; }
        }
        /// <summary>
        /// No check ties this start date to WorkOrderEndDate under tag 19. An end before the start
        /// is stored as given.
        /// </summary>
        private TimeStamp _workOrderStartDate = null;
        [global::ProtoBuf.ProtoMemberAttribute(18, IsRequired = false, Name = @"workOrderStartDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(null)]
        public TimeStamp WorkOrderStartDate
        {
            get { return _workOrderStartDate; }
            set { _workOrderStartDate = value; }
        }
        private TimeStamp _workOrderEndDate = null;
        [global::ProtoBuf.ProtoMemberAttribute(19, IsRequired = false, Name = @"workOrderEndDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(null)]
        public TimeStamp WorkOrderEndDate
        {
            get { return _workOrderEndDate; }
            set { _workOrderEndDate = value; }
        }
        /// <summary>
        /// Tags 20 and 21 have no property in this class, so values arriving under them end up only
        /// in the extension object. Like FreeFields, this list is get-only, never null and filled
        /// by appending.
        /// </summary>
        private readonly List<ReferenceInfoCollectionItem> _recommendedReferences = new List<ReferenceInfoCollectionItem>();
        [global::ProtoBuf.ProtoMemberAttribute(22, Name = @"recommendedReferences", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public List<ReferenceInfoCollectionItem> RecommendedReferences
        {
            get { return _recommendedReferences; }
        }

        /// <summary>
        /// Has three states: null is omitted on write, while false and true are both written
        /// because neither equals the null default.
        /// </summary>
        private bool? _rejectIfCalibratorOverdue;
        [global::ProtoBuf.ProtoMemberAttribute(23, IsRequired = false, Name = @"rejectIfCalibratorOverdue", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public bool? RejectIfCalibratorOverdue
        {
            get { return _rejectIfCalibratorOverdue; }
            set { _rejectIfCalibratorOverdue = value; }
        }
        
        /// <summary>
        /// A per-instance store for unknown tags, such as 20 or 21, so that an object read and
        /// written again keeps them.
        /// </summary>
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    /// <summary>
    /// Holds groups of check list items plus a description and a result-note setting, under tags 1
    /// to 3.
    /// </summary>
    [global::System.Serializable, global::ProtoBuf.ProtoContractAttribute(Name = @"CalibrationProcedureCheckList")]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
    public class CalibrationProcedureCheckList : global::ProtoBuf.IExtensible
    {
        public CalibrationProcedureCheckList() { }

        /// <summary>
        /// A get-only list that is never null. protobuf-net appends groups read from the stream to
        /// it, and an empty list leaves tag 1 off the wire.
        /// </summary>
        private readonly List<CheckListItemGroup> _groups = new List<CheckListItemGroup>();
        [global::ProtoBuf.ProtoMemberAttribute(1, Name = @"groups", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public List<CheckListItemGroup> Groups
        {
            get { return _groups; }
        }

        private string _description;
        [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = @"description", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public string Description
        {
            get { return _description; }
            set { _description = value; }
        }
        /// <summary>
        /// Held as a nullable int rather than a bool, and nothing in this class gives meaning to
        /// particular values. Null is omitted, and any int, including 0, is written.
        /// </summary>
        private int? _requireResultNote;
        [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = @"requireResultNote", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? RequireResultNote
        {
            get { return _requireResultNote; }
            set { _requireResultNote = value; }
        }
        /// <summary>
        /// Keeps fields with tags other than 1 to 3 so they survive a read-then-write cycle.
        /// </summary>
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    /// <summary>
    /// Holds switch test settings under tags 1 to 17: scan limits, a repeat count, timing values,
    /// error-direction codes, a nested error limit and adjustment thresholds.
    /// </summary>
    [global::System.Serializable, global::ProtoBuf.ProtoContractAttribute(Name = @"CalibrationProcedureSwitch")]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
    public class CalibrationProcedureSwitch : global::ProtoBuf.IExtensible
    {
        public CalibrationProcedureSwitch() { }

        private double? _scanLowLimit;
        /// <summary>
        /// The low limit and the high limit under tag 2 are stored independently. Nothing here
        /// requires the low value to be below the high one, so a reversed pair is kept as given.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name = @"scanLowLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? ScanLowLimit
        {
            get { return _scanLowLimit; }
            set { _scanLowLimit = value; }
        }
        private double? _scanHighLimit;
        [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = @"scanHighLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? ScanHighLimit
        {
            get { return _scanHighLimit; }
            set { _scanHighLimit = value; }
        }
        private int? _testRepeatCount;
        /// <summary>
        /// No lower bound is enforced, so zero or negative repeat counts are accepted and
        /// serialized unchanged.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = @"testRepeatCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? TestRepeatCount
        {
            get { return _testRepeatCount; }
            set { _testRepeatCount = value; }
        }
        private bool? _autoTest;
        /// <summary>
        /// Null, false and true are distinct here and in PreScanning. Only null is omitted on
        /// write, so an explicit false still reaches the reader.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(4, IsRequired = false, Name = @"autoTest", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public bool? AutoTest
        {
            get { return _autoTest; }
            set { _autoTest = value; }
        }
        private bool? _preScanning;
        [global::ProtoBuf.ProtoMemberAttribute(5, IsRequired = false, Name = @"preScanning", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public bool? PreScanning
        {
            get { return _preScanning; }
            set { _preScanning = value; }
        }
        private double? _preScanStepDelay;
        /// <summary>
        /// This value, TravelTime and FinalRampDelay carry no unit in this code. They are stored as
        /// raw doubles and passed through untouched.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(6, IsRequired = false, Name = @"preScanStepDelay", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? PreScanStepDelay
        {
            get { return _preScanStepDelay; }
            set { _preScanStepDelay = value; }
        }
        private double? _travelTime;
        [global::ProtoBuf.ProtoMemberAttribute(7, IsRequired = false, Name = @"travelTime", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? TravelTime
        {
            get { return _travelTime; }
            set { _travelTime = value; }
        }
        private double? _finalRampDelay;
        [global::ProtoBuf.ProtoMemberAttribute(8, IsRequired = false, Name = @"finalRampDelay", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? FinalRampDelay
        {
            get { return _finalRampDelay; }
            set { _finalRampDelay = value; }
        }
        private double? _resetErrorMultiplier;
        /// <summary>
        /// Stored as given. No code in this class applies the multiplier to any limit.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(9, IsRequired = false, Name = @"resetErrorMultiplier", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? ResetErrorMultiplier
        {
            get { return _resetErrorMultiplier; }
            set { _resetErrorMultiplier = value; }
        }
        private int? _errorDirectionSet;
        /// <summary>
        /// The set and reset directions are plain int codes, with no enum or range check in this
        /// class. Any int round-trips unchanged.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(10, IsRequired = false, Name = @"errorDirectionSet", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? ErrorDirectionSet
        {
            get { return _errorDirectionSet; }
            set { _errorDirectionSet = value; }
        }
        private int? _errorDirectionReset;
        [global::ProtoBuf.ProtoMemberAttribute(11, IsRequired = false, Name = @"errorDirectionReset", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? ErrorDirectionReset
        {
            get { return _errorDirectionReset; }
            set { _errorDirectionReset = value; }
        }
        /// <summary>
        /// A nested message. Null means no error limit is sent; when set, it is written as a
        /// sub-message under tag 12.
        /// </summary>
        private ErrorLimit _errorLimit = null;
        [global::ProtoBuf.ProtoMemberAttribute(12, IsRequired = false, Name = @"errorLimit", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValueAttribute(null)]
        public ErrorLimit ErrorLimit
        {
            get { return _errorLimit; }
            set { _errorLimit = value; }
        }
        private double? _adjustLimit;
        /// <summary>
        /// AdjustLimit, DontAdjustIfLimit and AdjustToLimit, under tags 13 to 15, are independent
        /// nullable values. No ordering among them is enforced here.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(13, IsRequired = false, Name = @"adjustLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? AdjustLimit
        {
            get { return _adjustLimit; }
            set { _adjustLimit = value; }
        }
        private double? _dontAdjustIfLimit;
        [global::ProtoBuf.ProtoMemberAttribute(14, IsRequired = false, Name = @"dontAdjustIfLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? DontAdjustIfLimit
        {
            get { return _dontAdjustIfLimit; }
            set { _dontAdjustIfLimit = value; }
        }
        private double? _adjustToLimit;
        [global::ProtoBuf.ProtoMemberAttribute(15, IsRequired = false, Name = @"adjustToLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? AdjustToLimit
        {
            get { return _adjustToLimit; }
            set { _adjustToLimit = value; }
        }
        private double? _asymmetricErrorLimitMultiplier;
        /// <summary>
        /// The multiplier and the side code under tag 17 are stored separately. Either one can be
        /// set without the other.
        /// </summary>
        [global::ProtoBuf.ProtoMemberAttribute(16, IsRequired = false, Name = @"asymmetricErrorLimitMultiplier", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public double? AsymmetricErrorLimitMultiplier
        {
            get { return _asymmetricErrorLimitMultiplier; }
            set { _asymmetricErrorLimitMultiplier = value; }
        }
        private int? _asymmetricMultiplierSide;
        [global::ProtoBuf.ProtoMemberAttribute(17, IsRequired = false, Name = @"asymmetricMultiplierSide", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValueAttribute(default(string))]
        public int? AsymmetricMultiplierSide
        {
            get { return _asymmetricMultiplierSide; }
            set { _asymmetricMultiplierSide = value; }
        }
        /// <summary>
        /// As in the other contracts, this lazily holds any fields outside tags 1 to 17 so they are
        /// written back out unchanged.
        /// </summary>
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
