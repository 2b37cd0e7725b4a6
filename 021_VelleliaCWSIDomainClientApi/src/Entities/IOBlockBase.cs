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
  ProtoContract(Name=@"IOBlockBase")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockBase : global::ProtoBuf.IExtensible
  {
    private int? _blockType;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"blockType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? BlockType
    {
      get { return _blockType; }
      set { _blockType = value; }
    }
    private IOBlockPressure _pressure;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"pressure", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockPressure))]
    public IOBlockPressure Pressure
    {
      get { return _pressure; }
      set { _pressure = value; }
    }
    private IOBlockElectrical _electrical;
    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"electrical", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockElectrical))]
    public IOBlockElectrical Electrical
    {
      get { return _electrical; }
      set { _electrical = value; }
    }
    private IOBlockFrequency _frequency;
    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"frequency", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockFrequency))]
    public IOBlockFrequency Frequency
    {
      get { return _frequency; }
      set { _frequency = value; }
    }
    private IOBlockTemperatureTC _temperatureTC;
    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"temperatureTC", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockTemperatureTC))]
    public IOBlockTemperatureTC TemperatureTC
    {
      get { return _temperatureTC; }
      set { _temperatureTC = value; }
    }
    private IOBlockTemperatureRTD _temperatureRTD;
    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"temperatureRTD", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockTemperatureRTD))]
    public IOBlockTemperatureRTD TemperatureRTD
    {
      get { return _temperatureRTD; }
      set { _temperatureRTD = value; }
    }
    private IOBlockState _state;
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"state", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockState))]
    public IOBlockState State
    {
      get { return _state; }
      set { _state = value; }
    }
    private IOBlockDigital _digital;
    [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"digital", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockDigital))]
    public IOBlockDigital Digital
    {
      get { return _digital; }
      set { _digital = value; }
    }
    private IOBlockDigitalReadout _digitalReadout;
    [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name=@"digitalReadout", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockDigitalReadout))]
    public IOBlockDigitalReadout DigitalReadout
    {
      get { return _digitalReadout; }
      set { _digitalReadout = value; }
    }
    private IOBlockAnalogReadout _analogReadout;
    [global::ProtoBuf.ProtoMember(10, IsRequired = false, Name=@"analogReadout", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockAnalogReadout))]
    public IOBlockAnalogReadout AnalogReadout
    {
      get { return _analogReadout; }
      set { _analogReadout = value; }
    }
    private Value _low;
    [global::ProtoBuf.ProtoMember(12, IsRequired = false, Name=@"low", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value Low
    {
      get { return _low; }
      set { _low = value; }
    }
    private Value _high;
    [global::ProtoBuf.ProtoMember(13, IsRequired = false, Name=@"high", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(Value))]
    public Value High
    {
      get { return _high; }
      set { _high = value; }
    }
    private UserDefinedUnit _userDefinedUnit;
    [global::ProtoBuf.ProtoMember(15, IsRequired = false, Name=@"userDefinedUnit", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(UserDefinedUnit))]
    public UserDefinedUnit UserDefinedUnit
    {
      get { return _userDefinedUnit; }
      set { _userDefinedUnit = value; }
    }
    private IOBlockCheckList _checkList;
    [global::ProtoBuf.ProtoMember(16, IsRequired = false, Name=@"checkList", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockCheckList))]
    public IOBlockCheckList CheckList
    {
      get { return _checkList; }
      set { _checkList = value; }
    }
    private IOBlockMass _mass;
    [global::ProtoBuf.ProtoMember(17, IsRequired = false, Name=@"mass", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(IOBlockMass))]
    public IOBlockMass Mass
    {
      get { return _mass; }
      set { _mass = value; }
    }
    private int? _method;
    [global::ProtoBuf.ProtoMember(11, IsRequired = false, Name=@"method", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? Method
    {
      get { return _method; }
      set { _method = value; }
    }
    private string _unit;
    [global::ProtoBuf.ProtoMember(14, IsRequired = false, Name=@"unit", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string Unit
    {
      get { return _unit; }
      set { _unit = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
