/*
 * Pairs an input and an output ResultPointValue as one protobuf-net message at tags 1 and 2.
 * Either side may be null, and a null side is not written, so readers must handle a point that has
 * only one value.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"ResultPoint")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class ResultPoint : ProtoBuf.IExtensible
  {
    /// <summary>
    /// Input and output are independent references; setting one never changes the other.
    /// </summary>
    private ResultPointValue _input = default(ResultPointValue);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"input", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public ResultPointValue Input
    {
      get { return _input; }
      set { _input = value; }
    }

    private ResultPointValue _output = default(ResultPointValue);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"output", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public ResultPointValue Output
    {
      get { return _output; }
      set { _output = value; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
