/*
 * Wraps a list of User messages as repeated tag 1 of a protobuf-net message. The list is created
 * once and has no setter, so decoding appends each User to it, an empty list encodes to nothing,
 * and unknown tags go to the extension object.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"UserCollection")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class UserCollection : global::ProtoBuf.IExtensible
    {
        private readonly global::System.Collections.Generic.List<User> _items = new global::System.Collections.Generic.List<User>();
        [global::ProtoBuf.ProtoMember(1, Name=@"items", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public global::System.Collections.Generic.List<User> Items
        {
            get { return _items; }
        }
    
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
