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
  ProtoContract(Name=@"IOBlockElectrical")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockElectrical : global::ProtoBuf.IExtensible
  {
    private int? _loopSupply;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"loopSupply", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? LoopSupply
    {
      get { return _loopSupply; }
      set { _loopSupply = value; }
    }
    private int? _portNumber;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"portNumber", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? PortNumber
    {
      get { return _portNumber; }
      set { _portNumber = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
