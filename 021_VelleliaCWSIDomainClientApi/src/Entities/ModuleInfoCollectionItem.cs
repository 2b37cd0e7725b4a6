/*
 * Describes one module in summary form: manufacturer, model, serial number and type, without
 * Module's calibration data or specifications. Tags 1 to 3 match Module's, but moduleType is tag 4
 * here and tag 11 in Module, so the two are separate contracts and one cannot be read as the other
 * field for field.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  using global::System.ComponentModel;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ModuleInfoCollectionItem")]
  public class ModuleInfoCollectionItem : global::ProtoBuf.IExtensible
  {
    private string _manufacturer;
    [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name=@"manufacturer", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Manufacturer
    {
      get { return _manufacturer; }
      set { _manufacturer = value; }
    }
    private string _model;
    [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = "model", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Model
    {
      get { return _model; }
      set { _model = value; }
    }
    /// <summary>
    /// Named serialNumber here, while Module's tag-3 field is named serial. The wire carries only
    /// the number, so the name matters only for schema and property naming.
    /// </summary>
    private string _serialNumber;
    [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = "serialNumber", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string SerialNumber
    {
      get { return _serialNumber; }
      set { _serialNumber = value; }
    }
    /// <summary>
    /// Null leaves field 4 off the wire and reads back as null, unlike a value of 0.
    /// </summary>
    private int? _moduleType;
    [global::ProtoBuf.ProtoMemberAttribute(4, IsRequired = false, Name = "moduleType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public int? ModuleType
    {
      get { return _moduleType; }
      set { _moduleType = value; }
    }
    /// <summary>
    /// Keeps unrecognised fields so they are written out again on the next serialization.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
