/*
 * Carries a list of ReferenceInfoCollectionItem summaries, the lighter counterpart of
 * ReferenceCollection, as one protobuf-net message.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ReferenceInfoCollection")]
  public class ReferenceInfoCollection : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Readonly and created with the object, so it is never null. Deserialized items are appended,
    /// and an empty list writes no bytes for tag 1.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.ReferenceInfoCollectionItem> _items = new List<Vellelia.CWSI.Domain.ClientApi.Entities.ReferenceInfoCollectionItem>();
    [global::ProtoBuf.ProtoMemberAttribute(1, Name = "items", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.ReferenceInfoCollectionItem> Items
    {
      get { return _items; }
    }
  
    /// <summary>
    /// Keeps unknown tags so they are written out again on serialization.
    /// </summary>
    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
