namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections;
  using global::System.Collections.Generic;
  using global::ProtoBuf;
  using global::System.Xml.Serialization;
  using global::System.ComponentModel;
  using Vellelia.CWSI.Domain.ClientApi.Entities;
  using global::System.CodeDom.Compiler;

  [Serializable,
  ProtoContract(Name=@"IOBlockDigitalReadout")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockDigitalReadout : global::ProtoBuf.IExtensible
  {
    private double? _reqResolution;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"reqResolution", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? ReqResolution
    {
      get { return _reqResolution; }
      set { _reqResolution = value; }
    }
    private int? _keyedValueQuantity;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"keyedValueQuantity", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? KeyedValueQuantity
    {
      get { return _keyedValueQuantity; }
      set { _keyedValueQuantity = value; }
    }
    private bool? _useEntryResolution;
    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"useEntryResolution", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? UseEntryResolution
    {
      get { return _useEntryResolution; }
      set { _useEntryResolution = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
