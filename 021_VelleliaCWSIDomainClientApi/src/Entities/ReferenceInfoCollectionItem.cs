/*
 * Summarises a reference device: its identity strings, type code and a list of its modules in
 * summary form, without calibration dates or module specifications. Tags 1 to 6 share numbers,
 * names and scalar types with Reference. Tag 6, however, holds ModuleInfoCollectionItem entries
 * here and Module entries there, so the nested content differs between the two.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  using global::System.ComponentModel;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ReferenceInfoCollectionItem")]
  public class ReferenceInfoCollectionItem : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Shares tag 1 and its name with Reference's ReferenceId; it is stored without a format check
    /// and omitted when null.
    /// </summary>
    private string _referenceId;
    [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name=@"referenceId", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string ReferenceId
    {
      get { return _referenceId; }
      set { _referenceId = value; }
    }
    private string _manufacturer;
    [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = "manufacturer", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Manufacturer
    {
      get { return _manufacturer; }
      set { _manufacturer = value; }
    }
    private string _model;
    [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = "model", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Model
    {
      get { return _model; }
      set { _model = value; }
    }
    private string _serialNumber;
    [global::ProtoBuf.ProtoMemberAttribute(4, IsRequired = false, Name = "serialNumber", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string SerialNumber
    {
      get { return _serialNumber; }
      set { _serialNumber = value; }
    }
    /// <summary>
    /// Varint-encoded with no range check; null omits field 5, and it reads back as null.
    /// </summary>
    private int? _referenceType;
    [global::ProtoBuf.ProtoMemberAttribute(5, IsRequired = false, Name = "referenceType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public int? ReferenceType
    {
      get { return _referenceType; }
      set { _referenceType = value; }
    }
    /// <summary>
    /// Summary modules carry only manufacturer, model, serial number and type. The list is created
    /// with the object, so it is never null, and readers append to it.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.ModuleInfoCollectionItem> _modules = new List<Vellelia.CWSI.Domain.ClientApi.Entities.ModuleInfoCollectionItem>();
    [global::ProtoBuf.ProtoMemberAttribute(6, Name = "modules", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.ModuleInfoCollectionItem> Modules
    {
      get { return _modules; }
    }
  
    /// <summary>
    /// Stores unknown fields so they are written back out.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
