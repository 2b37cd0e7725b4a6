/*
 * Defines a user transfer function as a protobuf-net message: an id and a name, an ordered list of
 * input/output points, and an integer interpolation mode. Points is created once and has no
 * setter, so decoding appends points in the order they appear on the wire, and callers fill the
 * list with Add. Nothing here sorts the points, removes duplicate inputs or checks the mode
 * against the point count.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"UserDefinedTransferFunction")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class UserDefinedTransferFunction : global::ProtoBuf.IExtensible
    {
        private string _databaseId;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"databaseId", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string DatabaseId
        {
            get { return _databaseId; }
            set { _databaseId = value; }
        }
        private string _name;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"name", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
    
        /// <summary>
        /// Repeated tag 3 keeps list order across encode and decode, so the order in which points
        /// are added is the order a reader gets back.
        /// </summary>
        private readonly global::System.Collections.Generic.List<UserDefinedTransferFunctionPoint> _points = new global::System.Collections.Generic.List<UserDefinedTransferFunctionPoint>();
        [global::ProtoBuf.ProtoMember(3, Name=@"points", DataFormat = global::ProtoBuf.DataFormat.Default)]
        public global::System.Collections.Generic.List<UserDefinedTransferFunctionPoint> Points
        {
            get { return _points; }
        }
    
        /// <summary>
        /// InterpolationMode is an unchecked int; null is omitted and means no mode was sent.
        /// </summary>
        private int? _interpolationMode;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"interpolationMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? InterpolationMode
        {
            get { return _interpolationMode; }
            set { _interpolationMode = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
