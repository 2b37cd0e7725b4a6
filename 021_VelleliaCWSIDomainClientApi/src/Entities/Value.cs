/*
 * Protobuf-net message contract for a reading, a double, paired with an integer resolution. Both
 * members are optional and nullable, with null meaning not set. Fields the contract does not
 * declare are kept in an extension object.
 */
using System;
using System.ComponentModel;
using System.Diagnostics.Contracts;
using ProtoBuf;

namespace Vellelia.CWSI.Domain.ClientApi.Entities {
  
        [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"Value")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class Value : global::ProtoBuf.IExtensible
  {
    public Value() {}
    
    /// <summary>
    /// Wire tags 1 and 2 identify these members in encoded data, so renumbering them breaks reading
    /// of data encoded earlier.
    /// </summary>
    private double? _reading = null;
    [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"reading", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public double? Reading
    {
      get { return _reading; }
      set { _reading = value; }
    }

    private int? _resolution = null;
    [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"resolution", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
    [global::System.ComponentModel.DefaultValue(null)]
    public int? Resolution
    {
      get { return _resolution; }
      set { _resolution = value; }
    }
    /// <summary>
    /// Holds unknown fields from incoming messages; protobuf-net creates it on first request only
    /// when createIfMissing is true.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
  

}
