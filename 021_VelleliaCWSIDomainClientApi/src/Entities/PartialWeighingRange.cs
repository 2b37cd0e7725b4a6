/*
 * Holds three optional scale-division figures for one partial weighing range as a protobuf-net
 * message; no code enforces any relation between them.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.ComponentModel;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"PartialWeighingRange")]
  public class PartialWeighingRange : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Each double is nullable, so an unset division is left out of the message rather than sent as
    /// 0. The setter accepts any value, including zero or a negative.
    /// </summary>
    private double? _verificationScaleDivision;
    [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name=@"verificationScaleDivision", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public double? VerificationScaleDivision
    {
      get { return _verificationScaleDivision; }
      set { _verificationScaleDivision = value; }
    }
    private double? _actualScaleDivision;
    [global::ProtoBuf.ProtoMemberAttribute(2, IsRequired = false, Name = "actualScaleDivision", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public double? ActualScaleDivision
    {
      get { return _actualScaleDivision; }
      set { _actualScaleDivision = value; }
    }
    /// <summary>
    /// No code derives this from the two divisions above; it is stored as given.
    /// </summary>
    private double? _scaleDivisionRange;
    [global::ProtoBuf.ProtoMemberAttribute(3, IsRequired = false, Name = "scaleDivisionRange", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public double? ScaleDivisionRange
    {
      get { return _scaleDivisionRange; }
      set { _scaleDivisionRange = value; }
    }
    /// <summary>
    /// Keeps fields with tags other than 1 to 3, so they are not lost when the object is written
    /// again.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
