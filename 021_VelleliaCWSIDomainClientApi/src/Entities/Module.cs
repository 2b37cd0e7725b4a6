/*
 * Carries one module's identity, calibration record and specification list as a protobuf-net
 * message, with every scalar field optional, so a null field is left out when written and reads
 * back as null. Each property is a plain field accessor with no validation, so any value the
 * caller sets, including negatives or empty strings, is what goes on the wire. Specifications is a
 * get-only list filled in place during reading. Fields whose tags this class does not know are
 * kept in an extension object and written back out unchanged.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.ComponentModel;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"Module")]
  public class Module : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// The number in each ProtoMember attribute identifies the field on the wire, not the property
    /// name or its place in the class, so renumbering a member breaks reading of data already
    /// written.
    /// </summary>
    private string _manufacturer;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"manufacturer", DataFormat = global::ProtoBuf.DataFormat.Default)]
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
    private string _serial;
    [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = "serial", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Serial
    {
      get { return _serial; }
      set { _serial = value; }
    }
    /// <summary>
    /// TimeStamp is written as a nested length-delimited message, and leaving it null omits field 4
    /// entirely.
    /// </summary>
    private TimeStamp _calibrationDate;
    [global::ProtoBuf.ProtoMemberAttribute(4, IsRequired = false, Name = "calibrationDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(Vellelia.CWSI.Domain.ClientApi.Entities.TimeStamp))]
    public TimeStamp CalibrationDate
    {
      get { return _calibrationDate; }
      set { _calibrationDate = value; }
    }
    /// <summary>
    /// TwosComplement gives plain varint encoding: small positive numbers take one or two bytes,
    /// while any negative value takes ten bytes.
    /// </summary>
    private int? _calibrationInterval;
    [global::ProtoBuf.ProtoMemberAttribute(5, IsRequired = false, Name = "calibrationInterval", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public int? CalibrationInterval
    {
      get { return _calibrationInterval; }
      set { _calibrationInterval = value; }
    }
    private TimeStamp _dueDate;
    [global::ProtoBuf.ProtoMemberAttribute(6, IsRequired = false, Name = "dueDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(Vellelia.CWSI.Domain.ClientApi.Entities.TimeStamp))]
    public TimeStamp DueDate
    {
      get { return _dueDate; }
      set { _dueDate = value; }
    }
    private string _calibrationLabName;
    [global::ProtoBuf.ProtoMemberAttribute(7, IsRequired = false, Name = "calibrationLabName", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string CalibrationLabName
    {
      get { return _calibrationLabName; }
      set { _calibrationLabName = value; }
    }
    private int? _extType;
    [global::ProtoBuf.ProtoMemberAttribute(8, IsRequired = false, Name = "extType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public int? ExtType
    {
      get { return _extType; }
      set { _extType = value; }
    }
    /// <summary>
    /// The list is created once and never replaced, and the reader adds each repeated field-9
    /// element to it. An empty list writes nothing, and a new instance starts with an empty list,
    /// not null.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.Specification> _specifications = new List<Vellelia.CWSI.Domain.ClientApi.Entities.Specification>();
    [global::ProtoBuf.ProtoMemberAttribute(9, Name = "specifications", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.Specification> Specifications
    {
      get { return _specifications; }
    }
  
    private string _note;
    [global::ProtoBuf.ProtoMemberAttribute(10, IsRequired = false, Name = "note", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Note
    {
      get { return _note; }
      set { _note = value; }
    }
    private int? _moduleType;
    [global::ProtoBuf.ProtoMemberAttribute(11, IsRequired = false, Name = "moduleType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public int? ModuleType
    {
      get { return _moduleType; }
      set { _moduleType = value; }
    }
    /// <summary>
    /// Holds fields read from the wire whose tags this contract lacks. protobuf-net creates it on
    /// demand through GetExtensionObject when createIfMissing is true and writes its contents back
    /// on serialization, so unknown data survives a read-modify-write.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
