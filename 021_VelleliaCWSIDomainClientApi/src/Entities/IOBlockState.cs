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
  ProtoContract(Name=@"IOBlockState")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockState : global::ProtoBuf.IExtensible
  {
    private int? _state;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"state", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? State
    {
      get { return _state; }
      set { _state = value; }
    }
    private int? _method;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"method", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? Method
    {
      get { return _method; }
      set { _method = value; }
    }
    private Value _setpoint;
    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"setpoint", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value Setpoint
    {
      get { return _setpoint; }
      set { _setpoint = value; }
    }
    private Value _resetpoint;
    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"resetpoint", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value Resetpoint
    {
      get { return _resetpoint; }
      set { _resetpoint = value; }
    }
    private int? _contactType;
    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"contactType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? ContactType
    {
      get { return _contactType; }
      set { _contactType = value; }
    }
    private double? _triggerLevel;
    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"triggerLevel", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? TriggerLevel
    {
      get { return _triggerLevel; }
      set { _triggerLevel = value; }
    }
    private bool? _invertOpenClose;
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"invertOpenClose", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(null)]
    public bool? InvertOpenClose
    {
      get { return _invertOpenClose; }
      set { _invertOpenClose = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
