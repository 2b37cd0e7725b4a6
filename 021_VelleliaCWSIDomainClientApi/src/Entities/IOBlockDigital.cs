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
  ProtoContract(Name=@"IOBlockDigital")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockDigital : global::ProtoBuf.IExtensible
  {
    private string _digitalInstrumentData;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"digitalInstrumentData", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string DigitalInstrumentData
    {
      get { return _digitalInstrumentData; }
      set { _digitalInstrumentData = value; }
    }
    private int? _digitalVariableIndex;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"digitalVariableIndex", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? DigitalVariableIndex
    {
      get { return _digitalVariableIndex; }
      set { _digitalVariableIndex = value; }
    }
    private int? _keyedValueQuantity;
    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"keyedValueQuantity", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? KeyedValueQuantity
    {
      get { return _keyedValueQuantity; }
      set { _keyedValueQuantity = value; }
    }
    private int? _loopSupply;
    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"loopSupply", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? LoopSupply
    {
      get { return _loopSupply; }
      set { _loopSupply = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
