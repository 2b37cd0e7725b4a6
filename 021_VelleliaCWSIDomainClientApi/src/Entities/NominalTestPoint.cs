/*
 * Pairs a nominal Value with the largest allowed deviation from it and a free-text remark, as an
 * optional-field protobuf-net message that NominalTestPointCollection holds in its points list.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.ComponentModel;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"NominalTestPoint")]
  public class NominalTestPoint : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Value is a nested message; when it is null, field 1 is omitted and the point carries no
    /// nominal.
    /// </summary>
    private Value _value;
    [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name=@"value", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(Vellelia.CWSI.Domain.ClientApi.Entities.Value))]
    public Value Value
    {
      get { return _value; }
      set { _value = value; }
    }
    /// <summary>
    /// No check ties this to Value: sign and magnitude are stored exactly as set, and null means
    /// the field is not sent.
    /// </summary>
    private double? _maxDeviation;
    [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = "maxDeviation", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public double? MaxDeviation
    {
      get { return _maxDeviation; }
      set { _maxDeviation = value; }
    }
    private string _remark;
    [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = "remark", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Remark
    {
      get { return _remark; }
      set { _remark = value; }
    }
    /// <summary>
    /// Unknown fields from the wire are kept here and written back out.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
