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
  ProtoContract(Name=@"IOBlockTemperatureTC")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockTemperatureTC : global::ProtoBuf.IExtensible
  {
    private string _sensor;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"sensor", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Sensor
    {
      get { return _sensor; }
      set { _sensor = value; }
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
    private int? _rjMode;
    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"rjMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? RjMode
    {
      get { return _rjMode; }
      set { _rjMode = value; }
    }
    private double? _manualRJTemp;
    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"manualRJTemp", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? ManualRJTemp
    {
      get { return _manualRJTemp; }
      set { _manualRJTemp = value; }
    }
    private string _extRJSensor;
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"extRJSensor", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string ExtRJSensor
    {
      get { return _extRJSensor; }
      set { _extRJSensor = value; }
    }
    private int? _extRJWireCount;
    [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"extRJWireCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? ExtRJWireCount
    {
      get { return _extRJWireCount; }
      set { _extRJWireCount = value; }
    }
    private UserDefinedSensor _userDefinedExtRJSensor;
    [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name=@"userDefinedExtRJSensor", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(UserDefinedSensor))]
    public UserDefinedSensor UserDefinedExtRJSensor
    {
      get { return _userDefinedExtRJSensor; }
      set { _userDefinedExtRJSensor = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
