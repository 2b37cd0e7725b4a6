/*
 * Summary row for one result as a protobuf-net message. It carries string identifiers, as-found
 * and as-left values, status and function name, the calibration time, an instrument version, and a
 * list of repeat summaries. It uses RepeatCollectionItem rather than Repeat, so a collection of
 * these rows carries no points or readings. Every scalar is optional and null when absent, and the
 * repeats list is readonly and filled in place.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.Collections.Generic;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"ResultCollectionItem")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class ResultCollectionItem : ProtoBuf.IExtensible
  {
    /// <summary>
    /// String ids are stored as given; null, empty and duplicate ids across items are all accepted,
    /// because nothing here validates them.
    /// </summary>
    private string _resultId = default(string);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"resultId", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string ResultId
    {
      get { return _resultId; }
      set { _resultId = value; }
    }

    private string _positionId = default(string);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"positionId", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string PositionId
    {
      get { return _positionId; }
      set { _positionId = value; }
    }

    private string _deviceId = default(string);
    [ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"deviceId", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string DeviceId
    {
      get { return _deviceId; }
      set { _deviceId = value; }
    }

    /// <summary>
    /// AsFound and AsLeft are nullable ints with no range check; null means tag 4 or 5 was absent,
    /// which is distinct from an explicit 0.
    /// </summary>
    private int? _asFound = default(int?);
    [ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"asFound", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? AsFound
    {
      get { return _asFound; }
      set { _asFound = value; }
    }

    private int? _asLeft = default(int?);
    [ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"asLeft", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? AsLeft
    {
      get { return _asLeft; }
      set { _asLeft = value; }
    }

    private TimeStamp _calibrationDate = default(TimeStamp);
    [ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"calibrationDate", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public TimeStamp CalibrationDate
    {
      get { return _calibrationDate; }
      set { _calibrationDate = value; }
    }

    /// <summary>
    /// Nested message under tag 7, omitted when null.
    /// </summary>
    private InstrumentVersion _instrumentVersion = default(InstrumentVersion);
    [ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"instrumentVersion", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public InstrumentVersion InstrumentVersion
    {
      get { return _instrumentVersion; }
      set { _instrumentVersion = value; }
    }

    /// <summary>
    /// Status is tag 8 here, tag 1 in RepeatCollectionItem and tag 18 in Repeat; tag numbers belong
    /// to each type, so only the names line up.
    /// </summary>
    private int? _status = default(int?);
    [ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"status", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? Status
    {
      get { return _status; }
      set { _status = value; }
    }

    private string _functionName = default(string);
    [ProtoBuf.ProtoMember(9, IsRequired = false, Name=@"functionName", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string FunctionName
    {
      get { return _functionName; }
      set { _functionName = value; }
    }

    /// <summary>
    /// Readonly list of repeat summaries under tag 10; deserialization appends each element in wire
    /// order onto the existing contents.
    /// </summary>
    private readonly List<RepeatCollectionItem> _repeats = new List<RepeatCollectionItem>();
    [ProtoBuf.ProtoMember(10, Name=@"repeats", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<RepeatCollectionItem> Repeats
    {
      get { return _repeats; }
    }

    /// <summary>
    /// Optional string at tag 11; members added later must use tags above 11 so existing data stays
    /// readable.
    /// </summary>
    private string _positionPath = default(string);
    [ProtoBuf.ProtoMember(11, IsRequired = false, Name=@"positionPath", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string PositionPath
    {
      get { return _positionPath; }
      set { _positionPath = value; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
