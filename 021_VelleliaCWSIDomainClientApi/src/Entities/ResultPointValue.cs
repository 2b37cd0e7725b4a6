/*
 * Carries one result point as a protobuf-net message: a Value, a list of
 * ReferenceInfoCollectionItem entries, optional counters and flags, and two members kept under
 * obsolete field names. Each scalar is nullable, not required and has a null default, so a member
 * left null is left out of the encoded message and comes back null after decoding. The two lists
 * are created once and have no setter, so decoding appends into them rather than replacing them.
 * Unknown fields met while decoding are kept in the extension object, so they survive a re-encode.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ResultPointValue")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class ResultPointValue : global::ProtoBuf.IExtensible
    {
        private Value _value;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"value", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value Value
        {
            get { return _value; }
            set { _value = value; }
        }
        /// <summary>
        /// Tag 7 though declared second: the number in ProtoMember, not the declaration order,
        /// decides the wire identity, so renumbering breaks existing payloads. The list has no
        /// setter, so callers add to it, and an empty list writes nothing.
        /// </summary>
        private readonly global::System.Collections.Generic.List<ReferenceInfoCollectionItem> _references = new global::System.Collections.Generic.List<ReferenceInfoCollectionItem>();
        [global::ProtoBuf.ProtoMember(7, Name=@"references", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public global::System.Collections.Generic.List<ReferenceInfoCollectionItem> References
        {
            get { return _references; }
        }
    
        /// <summary>
        /// Marked Obsolete yet still bound to tag 2, so messages carrying that tag still decode
        /// into this list.
        /// </summary>
        private readonly global::System.Collections.Generic.List<CalibratorInfo> _obsoleteCalibrator = new global::System.Collections.Generic.List<CalibratorInfo>();
        [global::System.Obsolete]
        [global::ProtoBuf.ProtoMember(2, Name=@"obsolete_calibrator", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public global::System.Collections.Generic.List<CalibratorInfo> ObsoleteCalibrator
        {
            get { return _obsoleteCalibrator; }
        }
    
        /// <summary>
        /// TwosComplement writes a plain varint: a small positive count takes one byte, while any
        /// negative value takes ten.
        /// </summary>
        private int? _wireCount;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"wireCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? WireCount
        {
            get { return _wireCount; }
            set { _wireCount = value; }
        }
        private bool? _isUnstable;
        [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"isUnstable", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public bool? IsUnstable
        {
            get { return _isUnstable; }
            set { _isUnstable = value; }
        }
        private int? _readingStatus;
        [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"readingStatus", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? ReadingStatus
        {
            get { return _readingStatus; }
            set { _readingStatus = value; }
        }
        /// <summary>
        /// Obsolete member holding tag 3, between tags 2 and 4; giving tag 3 to another member
        /// would make old messages decode into it.
        /// </summary>
        private int? _obsoletePointStatus;
        [global::System.Obsolete]
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"obsolete_pointStatus", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? ObsoletePointStatus
        {
            get { return _obsoletePointStatus; }
            set { _obsoletePointStatus = value; }
        }
    
        /// <summary>
        /// Lazily holds fields this contract does not know; GetExtensionObject creates it only when
        /// createIfMissing is true, so a message with no unknown fields keeps it null.
        /// </summary>
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
