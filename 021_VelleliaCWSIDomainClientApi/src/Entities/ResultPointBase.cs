/*
 * Wraps one point of a repeat as a protobuf-net message with a remark and three nested slots: a
 * measurement point, a check-list group and a weighing point. The class does not require exactly
 * one slot to be filled. Each slot is written only when it is non-null and stays null when its tag
 * is absent, so readers must test each one.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"ResultPointBase")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class ResultPointBase : ProtoBuf.IExtensible
  {
    private string _remark = default(string);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"remark", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string Remark
    {
      get { return _remark; }
      set { _remark = value; }
    }

    /// <summary>
    /// Each slot has its own optional tag (2, 3, 4) rather than a protobuf oneof, so two or all
    /// three can be set at once, and all of them survive a round trip.
    /// </summary>
    private ResultPoint _point = default(ResultPoint);
    [ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"point", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public ResultPoint Point
    {
      get { return _point; }
      set { _point = value; }
    }

    private ResultPointCheckListGroup _checkListGroup = default(ResultPointCheckListGroup);
    [ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"checkListGroup", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public ResultPointCheckListGroup CheckListGroup
    {
      get { return _checkListGroup; }
      set { _checkListGroup = value; }
    }

    private ResultPointWeighing _pointWeighing = default(ResultPointWeighing);
    [ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"pointWeighing", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public ResultPointWeighing PointWeighing
    {
      get { return _pointWeighing; }
      set { _pointWeighing = value; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
