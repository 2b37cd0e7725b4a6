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
  ProtoContract(Name=@"IOBlockPressure")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockPressure : global::ProtoBuf.IExtensible
  {
    private int? _pressureType;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"pressureType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? PressureType
    {
      get { return _pressureType; }
      set { _pressureType = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
