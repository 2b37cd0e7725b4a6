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
  ProtoContract(Name=@"IOBlockTemperatureRTD")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockTemperatureRTD : global::ProtoBuf.IExtensible
  {
    private string _sensor;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"sensor", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Sensor
    {
      get { return _sensor; }
      set { _sensor = value; }
    }
    private UserDefinedSensor _userDefinedSensor;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"userDefinedSensor", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(UserDefinedSensor))]
    public UserDefinedSensor UserDefinedSensor
    {
      get { return _userDefinedSensor; }
      set { _userDefinedSensor = value; }
    }
    private int? _temperatureScale;
    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"temperatureScale", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? TemperatureScale
    {
      get { return _temperatureScale; }
      set { _temperatureScale = value; }
    }
    private int? _portNumber;
    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"portNumber", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? PortNumber
    {
      get { return _portNumber; }
      set { _portNumber = value; }
    }
    private int? _wireCount;
    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"wireCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? WireCount
    {
      get { return _wireCount; }
      set { _wireCount = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
