/*
 * Wraps a list of ResultCollectionItem summaries in one protobuf-net message, so a set of results
 * travels as a single payload with tag 1 as its only data field.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using System;
  using System.Collections.Generic;

  [Serializable, ProtoBuf.ProtoContract(Name = @"ResultCollection")]
  [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
  public class ResultCollection : ProtoBuf.IExtensible
  {
    /// <summary>
    /// An empty collection writes no bytes for tag 1 and reads back as an empty, non-null list.
    /// </summary>
    private readonly List<ResultCollectionItem> _items = new List<ResultCollectionItem>();
    [ProtoBuf.ProtoMember(1, Name=@"items", DataFormat = ProtoBuf.DataFormat.Default)]
    public List<ResultCollectionItem> Items
    {
      get { return _items; }
    }
    private ProtoBuf.IExtension extensionObject;
    ProtoBuf.IExtension ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
