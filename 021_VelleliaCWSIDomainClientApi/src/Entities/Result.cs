/*
 * Groups a result id and an instrument with the full list of its repeats as one protobuf-net
 * message, so the Instrument and Repeat messages form a single tree written in one pass.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.Collections.Generic;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"Result")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class Result : ProtoBuf.IExtensible
  {
    private string _resultId = default(string);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"resultId", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string ResultId
    {
      get { return _resultId; }
      set { _resultId = value; }
    }

    private Instrument _instrument = default(Instrument);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"instrument", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public Instrument Instrument
    {
      get { return _instrument; }
      set { _instrument = value; }
    }

    /// <summary>
    /// Readonly list under tag 3, written as nested Repeat messages in list order. Reading appends
    /// to whatever the list already holds, so clear it before reusing an instance.
    /// </summary>
    private readonly List<Repeat> _repeats = new List<Repeat>();
    [ProtoBuf.ProtoMember(3, Name=@"repeats", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<Repeat> Repeats
    {
      get { return _repeats; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
