/*
 * Holds one repeat as a protobuf-net message: nullable scalar settings, a TimeStamp with a
 * separate UTC offset and daylight-saving flag, nested Value readings, and readonly lists of
 * points, names and free fields. Each property maps to a fixed ProtoMember tag, and the serializer
 * reads and writes through the public accessors, so tag numbers, not member names, decide
 * compatibility with data already stored or sent. Nullable scalars and reference members left null
 * are not written, and a message missing a field deserializes with that member still null. Tags
 * this contract does not know are kept in the extension object, so they survive a read followed by
 * a rewrite.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.Collections.Generic;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"Repeat")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class Repeat : ProtoBuf.IExtensible
  {
    /// <summary>
    /// Null means the phase was never set and tag 1 is omitted, while 0 is written as a real value,
    /// so readers can tell "unset" from zero after a round trip.
    /// </summary>
    private int? _phase = default(int?);
    /// <summary>
    /// TwosComplement encodes the int as a plain varint: a small positive value takes one byte, but
    /// a negative one takes ten.
    /// </summary>
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"phase", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? Phase
    {
      get { return _phase; }
      set { _phase = value; }
    }

    /// <summary>
    /// Nested message under tag 2, left out when null, so code reading a deserialized repeat must
    /// check for null before using it.
    /// </summary>
    private TimeStamp _calibrationDate = default(TimeStamp);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"calibrationDate", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public TimeStamp CalibrationDate
    {
      get { return _calibrationDate; }
      set { _calibrationDate = value; }
    }

    /// <summary>
    /// The same null-versus-zero rule as Phase applies; the class attaches no meaning to the
    /// integer and only stores and transports it.
    /// </summary>
    private int? _repeatType = default(int?);
    [ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"repeatType", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? RepeatType
    {
      get { return _repeatType; }
      set { _repeatType = value; }
    }

    /// <summary>
    /// Readonly and getter-only, so callers fill or clear the list in place rather than assign a
    /// new one. protobuf-net deserializes by appending each tag 4 element to this existing list, so
    /// reading into an instance that already holds points merges them instead of replacing them. An
    /// empty list writes nothing, and after a message with no points the list is empty, not null.
    /// </summary>
    private readonly List<ResultPointBase> _points = new List<ResultPointBase>();
    [ProtoBuf.ProtoMember(4, Name=@"points", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<ResultPointBase> Points
    {
      get { return _points; }
    }

    /// <summary>
    /// Null is omitted from the output, whereas an empty string is written as a zero-length field
    /// and reads back as empty.
    /// </summary>
    private string _note = default(string);
    [ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"note", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string Note
    {
      get { return _note; }
      set { _note = value; }
    }

    /// <summary>
    /// Tags 6 to 14 carry readings as plain doubles whose names match the Value-typed members at
    /// tags 19 to 27 without the obsolete prefix. They stay in the contract so data using these
    /// tags keeps decoding, and their numbers must not be reused for new members.
    /// </summary>
    private double? _obsoleteEnvironmentTemp = default(double?);
    /// <summary>
    /// Obsolete only raises a build warning where code uses the property; protobuf-net still reads
    /// and writes tag 6 as usual.
    /// </summary>
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"obsolete_environmentTemp", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteEnvironmentTemp
    {
      get { return _obsoleteEnvironmentTemp; }
      set { _obsoleteEnvironmentTemp = value; }
    }

    private double? _obsoleteEnvironmentTemp2 = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"obsolete_environmentTemp2", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteEnvironmentTemp2
    {
      get { return _obsoleteEnvironmentTemp2; }
      set { _obsoleteEnvironmentTemp2 = value; }
    }

    private double? _obsoleteEnvironmentPressure = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"obsolete_environmentPressure", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteEnvironmentPressure
    {
      get { return _obsoleteEnvironmentPressure; }
      set { _obsoleteEnvironmentPressure = value; }
    }

    private double? _obsoleteEnvironmentHumidity = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(9, IsRequired = false, Name=@"obsolete_environmentHumidity", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteEnvironmentHumidity
    {
      get { return _obsoleteEnvironmentHumidity; }
      set { _obsoleteEnvironmentHumidity = value; }
    }

    private double? _obsoleteDeviceTemp = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(10, IsRequired = false, Name=@"obsolete_deviceTemp", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteDeviceTemp
    {
      get { return _obsoleteDeviceTemp; }
      set { _obsoleteDeviceTemp = value; }
    }

    private double? _obsoleteInputModuleTemp = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(11, IsRequired = false, Name=@"obsolete_inputModuleTemp", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteInputModuleTemp
    {
      get { return _obsoleteInputModuleTemp; }
      set { _obsoleteInputModuleTemp = value; }
    }

    /// <summary>
    /// Like the other obsolete doubles, a null here means nothing is written for tag 12.
    /// </summary>
    private double? _obsoleteOutputModuleTemp = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(12, IsRequired = false, Name=@"obsolete_outputModuleTemp", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteOutputModuleTemp
    {
      get { return _obsoleteOutputModuleTemp; }
      set { _obsoleteOutputModuleTemp = value; }
    }

    private double? _obsoleteInputRJTemp = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(13, IsRequired = false, Name=@"obsolete_inputRJTemp", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteInputRJTemp
    {
      get { return _obsoleteInputRJTemp; }
      set { _obsoleteInputRJTemp = value; }
    }

    private double? _obsoleteOutputRJTemp = default(double?);
    [global::System.Obsolete]
    [ProtoBuf.ProtoMember(14, IsRequired = false, Name=@"obsolete_outputRJTemp", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public double? ObsoleteOutputRJTemp
    {
      get { return _obsoleteOutputRJTemp; }
      set { _obsoleteOutputRJTemp = value; }
    }

    /// <summary>
    /// Repeated string field under tag 15; like Points it is readonly, filled in place, and
    /// appended to on deserialization. Nothing ties it to CalibratedById at tag 28, so the two
    /// lists may differ in length or order.
    /// </summary>
    private readonly List<string> _calibratedBy = new List<string>();
    [ProtoBuf.ProtoMember(15, Name=@"calibratedBy", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<string> CalibratedBy
    {
      get { return _calibratedBy; }
    }

    /// <summary>
    /// The class applies no unit or range to this value, so any int, including a negative one,
    /// round-trips unchanged.
    /// </summary>
    private int? _taskTime = default(int?);
    [ProtoBuf.ProtoMember(16, IsRequired = false, Name=@"taskTime", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? TaskTime
    {
      get { return _taskTime; }
      set { _taskTime = value; }
    }

    /// <summary>
    /// Nested FreeField messages under tag 17, kept in list order; readonly, filled in place, and
    /// appended to when a message is read.
    /// </summary>
    private readonly List<FreeField> _freeField = new List<FreeField>();
    [ProtoBuf.ProtoMember(17, Name=@"freeField", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<FreeField> FreeField
    {
      get { return _freeField; }
    }

    /// <summary>
    /// No values are checked here, so any int is accepted; null means tag 18 was absent.
    /// </summary>
    private int? _status = default(int?);
    [ProtoBuf.ProtoMember(18, IsRequired = false, Name=@"status", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? Status
    {
      get { return _status; }
      set { _status = value; }
    }

    /// <summary>
    /// Tags 19 to 27 hold the readings as nested Value messages. Each can be null independently of
    /// the obsolete double with the matching name; the class never keeps the two in step, and
    /// setting one leaves the other untouched.
    /// </summary>
    private Value _environmentTemp = default(Value);
    [ProtoBuf.ProtoMember(19, IsRequired = false, Name=@"environmentTemp", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value EnvironmentTemp
    {
      get { return _environmentTemp; }
      set { _environmentTemp = value; }
    }

    private Value _environmentTemp2 = default(Value);
    [ProtoBuf.ProtoMember(20, IsRequired = false, Name=@"environmentTemp2", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value EnvironmentTemp2
    {
      get { return _environmentTemp2; }
      set { _environmentTemp2 = value; }
    }

    private Value _environmentPressure = default(Value);
    [ProtoBuf.ProtoMember(21, IsRequired = false, Name=@"environmentPressure", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value EnvironmentPressure
    {
      get { return _environmentPressure; }
      set { _environmentPressure = value; }
    }

    private Value _environmentHumidity = default(Value);
    [ProtoBuf.ProtoMember(22, IsRequired = false, Name=@"environmentHumidity", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value EnvironmentHumidity
    {
      get { return _environmentHumidity; }
      set { _environmentHumidity = value; }
    }

    private Value _deviceTemp = default(Value);
    [ProtoBuf.ProtoMember(23, IsRequired = false, Name=@"deviceTemp", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value DeviceTemp
    {
      get { return _deviceTemp; }
      set { _deviceTemp = value; }
    }

    private Value _inputModuleTemp = default(Value);
    [ProtoBuf.ProtoMember(24, IsRequired = false, Name=@"inputModuleTemp", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value InputModuleTemp
    {
      get { return _inputModuleTemp; }
      set { _inputModuleTemp = value; }
    }

    private Value _outputModuleTemp = default(Value);
    [ProtoBuf.ProtoMember(25, IsRequired = false, Name=@"outputModuleTemp", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value OutputModuleTemp
    {
      get { return _outputModuleTemp; }
      set { _outputModuleTemp = value; }
    }

    private Value _inputRJTemp = default(Value);
    [ProtoBuf.ProtoMember(26, IsRequired = false, Name=@"inputRJTemp", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value InputRJTemp
    {
      get { return _inputRJTemp; }
      set { _inputRJTemp = value; }
    }

    /// <summary>
    /// Last of the Value readings; tags 1 to 30 are all taken in this contract, so any new member
    /// needs a tag above 30.
    /// </summary>
    private Value _outputRJTemp = default(Value);
    [ProtoBuf.ProtoMember(27, IsRequired = false, Name=@"outputRJTemp", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Value OutputRJTemp
    {
      get { return _outputRJTemp; }
      set { _outputRJTemp = value; }
    }

    /// <summary>
    /// Repeated string at tag 28, handled like CalibratedBy; no check links its entries to that
    /// list.
    /// </summary>
    private readonly List<string> _calibratedById = new List<string>();
    [ProtoBuf.ProtoMember(28, Name=@"calibratedById", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<string> CalibratedById
    {
      get { return _calibratedById; }
    }

    /// <summary>
    /// Nullable long under tag 29, stored with no unit or range check; it sits beside
    /// CalibrationDate and the daylight-saving flag, but the class never adjusts any of the three
    /// from the others.
    /// </summary>
    private long? _calibrationTimeUTCOffset = default(long?);
    [ProtoBuf.ProtoMember(29, IsRequired = false, Name=@"calibrationTimeUTCOffset", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public long? CalibrationTimeUTCOffset
    {
      get { return _calibrationTimeUTCOffset; }
      set { _calibrationTimeUTCOffset = value; }
    }

    /// <summary>
    /// Three states: null when absent, true, or false; false is written to the wire, unlike null.
    /// </summary>
    private bool? _calibrationTimeIsDaylightSavingTime = default(bool?);
    [ProtoBuf.ProtoMember(30, IsRequired = false, Name=@"calibrationTimeIsDaylightSavingTime", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public bool? CalibrationTimeIsDaylightSavingTime
    {
      get { return _calibrationTimeIsDaylightSavingTime; }
      set { _calibrationTimeIsDaylightSavingTime = value; }
    }
    /// <summary>
    /// Slot for unknown fields; it stays null until protobuf-net requests it with createIfMissing
    /// true, which happens when a message being read carries tags this contract lacks.
    /// </summary>
    private ProtoBuf.IExtension extensionObject;
    /// <summary>
    /// Explicit interface implementation, so it is reachable only through an IExtensible reference.
    /// Extensible.GetExtensionObject returns the existing slot, creates one when createIfMissing is
    /// true, and otherwise can return null.
    /// </summary>
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
