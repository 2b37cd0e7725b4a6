/*
 * Carries a moment as a protobuf-net message with a 64-bit Utc value and a 32-bit LocalOffset,
 * both optional and written as plain varints. The class stores the two numbers side by side and
 * converts nothing between them; a null member is omitted and decodes as null, and a negative
 * value costs ten bytes on the wire.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"TimeStamp")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class TimeStamp : global::ProtoBuf.IExtensible
    {
        private long? _utc;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"utc", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public long? Utc
        {
            get { return _utc; }
            set { _utc = value; }
        }
        private int? _localOffset;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"localOffset", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? LocalOffset
        {
            get { return _localOffset; }
            set { _localOffset = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
