/*
 * Holds the weighing figures of one result point as a protobuf-net message: four Value parts on
 * tags 1 to 4, plus a point number and a centric flag. Every member is optional with a null
 * default, so only the members that are set get encoded, and a reader must treat null as absent
 * rather than as zero or false. Unknown tags are routed to the extension object, so they survive
 * decoding and re-encoding.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"ResultPointWeighing")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class ResultPointWeighing : global::ProtoBuf.IExtensible
    {
        /// <summary>
        /// Value is a nested message, so an unset weight is a null reference rather than a zero
        /// Value; readers must null-check before dereferencing it.
        /// </summary>
        private Value _tareWeight;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"tareWeight", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value TareWeight
        {
            get { return _tareWeight; }
            set { _tareWeight = value; }
        }
        private Value _additionalWeight;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"additionalWeight", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value AdditionalWeight
        {
            get { return _additionalWeight; }
            set { _additionalWeight = value; }
        }
        private Value _substitutionLoad;
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"substitutionLoad", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value SubstitutionLoad
        {
            get { return _substitutionLoad; }
            set { _substitutionLoad = value; }
        }
        /// <summary>
        /// Kept on its own tag, separate from SubstitutionLoad; the two are encoded independently,
        /// so either may arrive without the other.
        /// </summary>
        private Value _substitutionLoadUncertainty;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"substitutionLoadUncertainty", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value SubstitutionLoadUncertainty
        {
            get { return _substitutionLoadUncertainty; }
            set { _substitutionLoadUncertainty = value; }
        }
        /// <summary>
        /// A null point number is omitted, but 0 is written because it differs from the null
        /// default, which lets a reader tell point 0 from no point number.
        /// </summary>
        private int? _pointNumber;
        [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"pointNumber", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? PointNumber
        {
            get { return _pointNumber; }
            set { _pointNumber = value; }
        }
        /// <summary>
        /// Three states: null when absent, true or false when sent; false is still encoded because
        /// it differs from the null default.
        /// </summary>
        private bool? _isCentricPoint;
        [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"isCentricPoint", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public bool? IsCentricPoint
        {
            get { return _isCentricPoint; }
            set { _isCentricPoint = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
