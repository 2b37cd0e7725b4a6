/*
 * Short summary of a repeat as a protobuf-net message with only status, phase and calibration
 * time, under tags 1 to 3. The tag order differs from the full Repeat message, so the two types
 * cannot read each other's bytes.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"RepeatCollectionItem")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class RepeatCollectionItem : ProtoBuf.IExtensible
  {
    /// <summary>
    /// Tag 1 is status here but phase in Repeat; decoding one type's bytes as the other would
    /// silently swap these values.
    /// </summary>
    private int? _status = default(int?);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"status", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? Status
    {
      get { return _status; }
      set { _status = value; }
    }

    private int? _phase = default(int?);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"phase", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? Phase
    {
      get { return _phase; }
      set { _phase = value; }
    }

    private TimeStamp _calibrationDate = default(TimeStamp);
    [ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"calibrationDate", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public TimeStamp CalibrationDate
    {
      get { return _calibrationDate; }
      set { _calibrationDate = value; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
