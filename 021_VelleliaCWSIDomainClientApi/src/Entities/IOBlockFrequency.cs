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
  ProtoContract(Name=@"IOBlockFrequency")]
  [GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class IOBlockFrequency : global::ProtoBuf.IExtensible
  {
    private int? _waveForm;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"waveForm", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? WaveForm
    {
      get { return _waveForm; }
      set { _waveForm = value; }
    }
    private double? _amplitude;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"amplitude", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? Amplitude
    {
      get { return _amplitude; }
      set { _amplitude = value; }
    }
    private string _amplitudeUnit;
    [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"amplitudeUnit", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string AmplitudeUnit
    {
      get { return _amplitudeUnit; }
      set { _amplitudeUnit = value; }
    }
    private int? _frequencyPulseDutyCycle;
    [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"frequencyPulseDutyCycle", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? FrequencyPulseDutyCycle
    {
      get { return _frequencyPulseDutyCycle; }
      set { _frequencyPulseDutyCycle = value; }
    }
    private double? _triggerLevel;
    [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"triggerLevel", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? TriggerLevel
    {
      get { return _triggerLevel; }
      set { _triggerLevel = value; }
    }
    private string _triggerLevelUnit;
    [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"triggerLevelUnit", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValue(default(string))]
    public string TriggerLevelUnit
    {
      get { return _triggerLevelUnit; }
      set { _triggerLevelUnit = value; }
    }
    private int? _contactType;
    [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"contactType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? ContactType
    {
      get { return _contactType; }
      set { _contactType = value; }
    }
    private IExtension extensionObject;
    IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing) 
      => global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
  }

}
