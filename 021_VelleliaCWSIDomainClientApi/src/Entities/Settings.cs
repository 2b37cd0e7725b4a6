/*
 * Wraps a single optional TimeStamp as a protobuf-net message; when DateAndTime is null nothing is
 * encoded for tag 1 and decoding leaves it null, while unknown tags go to the extension object.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"Settings")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class Settings : global::ProtoBuf.IExtensible
    {
        private TimeStamp _dateAndTime;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"dateAndTime", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public TimeStamp DateAndTime
        {
            get { return _dateAndTime; }
            set { _dateAndTime = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
