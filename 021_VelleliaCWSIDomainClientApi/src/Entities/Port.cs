/*
 * Identifies a port by a single optional serial string, carried as a protobuf-net message.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.ComponentModel;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"Port")]
  public class Port : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// A null serial is left off the wire, which gives an empty message that reads back with Serial
    /// null.
    /// </summary>
    private string _serial;
    [global::ProtoBuf.ProtoMemberAttribute(1, IsRequired = false, Name=@"serial", DataFormat = global::ProtoBuf.DataFormat.Default)]
    [global::System.ComponentModel.DefaultValueAttribute(default(string))]
    public string Serial
    {
      get { return _serial; }
      set { _serial = value; }
    }
    /// <summary>
    /// Any other fields in incoming data are kept here and written back unchanged.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
