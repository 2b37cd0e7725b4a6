/*
 * Carries a list of full Reference messages, each with its nested modules, as one protobuf-net
 * payload.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
  using global::System;
  using global::System.Collections.Generic;
  
  [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Protobuf-net", "1.0.0.0")]
  [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ReferenceCollection")]
  public class ReferenceCollection : global::ProtoBuf.IExtensible
  {
    /// <summary>
    /// Named Items with a capital letter, unlike the lowercase names elsewhere; only tag 1 reaches
    /// the wire, so the name affects schema naming, not encoding. Items are appended here during
    /// reading.
    /// </summary>
    private readonly List<Vellelia.CWSI.Domain.ClientApi.Entities.Reference> _Items = new List<Vellelia.CWSI.Domain.ClientApi.Entities.Reference>();
    [global::ProtoBuf.ProtoMemberAttribute(1, Name = "Items", DataFormat = global::ProtoBuf.DataFormat.Default)]
    public List<Vellelia.CWSI.Domain.ClientApi.Entities.Reference> Items
    {
      get { return _Items; }
    }

    private global::ProtoBuf.IExtension extensionObject;
    global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
      { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
  }
}
