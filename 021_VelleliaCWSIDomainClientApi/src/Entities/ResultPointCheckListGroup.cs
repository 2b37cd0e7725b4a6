/*
 * Names a group of check-list results and holds them in order as one protobuf-net message, nested
 * in ResultPointBase at tag 3.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.Collections.Generic;
  using System.ComponentModel;

  [Serializable, ProtoBuf.ProtoContract(Name = @"ResultPointCheckListGroup")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class ResultPointCheckListGroup : ProtoBuf.IExtensible
  {
    private string _name = default(string);
    [ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"name", DataFormat = ProtoBuf.DataFormat.Default), DefaultValue(default(string))]
    public string Name
    {
      get { return _name; }
      set { _name = value; }
    }

    /// <summary>
    /// Readonly list at tag 2; entries keep insertion order, duplicates are allowed, and reading a
    /// message appends to the current contents.
    /// </summary>
    private readonly List<ResultPointCheckList> _results = new List<ResultPointCheckList>();
    [ProtoBuf.ProtoMember(2, Name=@"results", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<ResultPointCheckList> Results
    {
      get { return _results; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
