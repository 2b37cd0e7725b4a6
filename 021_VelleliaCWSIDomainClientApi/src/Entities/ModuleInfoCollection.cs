/*
 * Wraps a repeated list of ModuleInfoCollectionItem entries in one protobuf-net message, so a set
 * of modules travels as a single payload.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ModuleInfoCollection")]
  public class ModuleInfoCollection : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Get-only and created with the object: deserialization appends items here, and an empty list
    /// round-trips as empty rather than null.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.ModuleInfoCollectionItem> _items = new List<Vellelia.CWSI.Domain.ClientApi.Entities.ModuleInfoCollectionItem>();
    [global::ProtoBuf.ProtoMemberAttribute(1, Name = "items", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.ModuleInfoCollectionItem> Items
    {
      get { return _items; }
    }
  
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
