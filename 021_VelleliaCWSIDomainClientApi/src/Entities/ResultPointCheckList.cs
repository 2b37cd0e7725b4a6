/*
 * Records one checked item with its status code and note as a protobuf-net message; it is the
 * element type of ResultPointCheckListGroup.Results.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"ResultPointCheckList")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class ResultPointCheckList : ProtoBuf.IExtensible
  {
    /// <summary>
    /// Nested CheckListItem at tag 1; null when absent.
    /// </summary>
    private CheckListItem _check = default(CheckListItem);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"check", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public CheckListItem Check
    {
      get { return _check; }
      set { _check = value; }
    }

    /// <summary>
    /// Null (not written) and 0 (written) stay distinct after a round trip, and the class gives the
    /// codes no meaning.
    /// </summary>
    private int? _status = default(int?);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"status", DataFormat = ProtoBuf.DataFormat.TwosComplement), DefaultValue(default(string))]
    public int? Status
    {
      get { return _status; }
      set { _status = value; }
    }

    private string _note = default(string);
    [ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"note", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string Note
    {
      get { return _note; }
      set { _note = value; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
