/*
 * Describes one reference device: its identity strings, a type code, the modules it contains, and
 * its own calibration date, interval and due date, all as optional protobuf-net fields. Tags 1 to
 * 6 follow the same layout as ReferenceInfoCollectionItem, but here field 6 holds full Module
 * messages rather than summary items, and tags 7 to 9 add calibration data. Properties store
 * whatever they are given; nothing computes DueDate from CalibrationDate and CalibrationInterval.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  using global::System.ComponentModel;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"Reference")]
  public class Reference : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// An opaque string key with no format check; null omits field 1.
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
    /// Plain varint encoding: a negative code costs ten bytes on the wire, and null means the field
    /// is not sent.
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
    /// Each Module is written in full as a repeated nested message under tag 6, including its own
    /// specifications. The list is created once and filled in place when reading.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.Module> _modules = new List<Vellelia.CWSI.Domain.ClientApi.Entities.Module>();
    [global::ProtoBuf.ProtoMemberAttribute(6, Name = "modules", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.Module> Modules
    {
      get { return _modules; }
    }

    
    /// <summary>
    /// The calibration fields use tags 7 to 9 here but 4 to 6 in Module, so the same kind of data
    /// has different field numbers in the two contracts.
    /// </summary>
    private TimeStamp _calibrationDate;
    [global::ProtoBuf.ProtoMemberAttribute(7, IsRequired = false, Name = "calibrationDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(Vellelia.CWSI.Domain.ClientApi.Entities.TimeStamp))]
    public TimeStamp CalibrationDate
    {
      get { return _calibrationDate; }
      set { _calibrationDate = value; }
    }
    /// <summary>
    /// Stored as an integer count with no unit or range check, and nothing in this class combines
    /// it with CalibrationDate.
    /// </summary>
    private int? _calibrationInterval;
    [global::ProtoBuf.ProtoMemberAttribute(8, IsRequired = false, Name = "calibrationInterval", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public int? CalibrationInterval
    {
      get { return _calibrationInterval; }
      set { _calibrationInterval = value; }
    }
    private TimeStamp _dueDate;
    [global::ProtoBuf.ProtoMemberAttribute(9, IsRequired = false, Name = "dueDate", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(Vellelia.CWSI.Domain.ClientApi.Entities.TimeStamp))]
    public TimeStamp DueDate
    {
      get { return _dueDate; }
      set { _dueDate = value; }
    }
    /// <summary>
    /// Preserves unknown fields across a read and write.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
