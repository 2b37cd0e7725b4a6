/*
 * Defines a user unit as a protobuf-net message: a database id, a name, the name of a reference
 * unit, and a factor and a constant held as nullable doubles. The class only stores these values
 * and converts nothing between the unit and its reference unit; each member is optional and is
 * encoded only when set.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"UserDefinedUnit")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class UserDefinedUnit : global::ProtoBuf.IExtensible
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
        /// ReferenceUnit is a plain string, not a link to another UserDefinedUnit object; nothing
        /// here resolves or checks it.
        /// </summary>
        private string _referenceUnit;
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"referenceUnit", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string ReferenceUnit
        {
            get { return _referenceUnit; }
            set { _referenceUnit = value; }
        }
        /// <summary>
        /// Factor and Constant are independent; a null one is omitted and comes back null, not as 0
        /// or 1, so a reader needs its own fallback.
        /// </summary>
        private double? _factor;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"factor", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? Factor
        {
            get { return _factor; }
            set { _factor = value; }
        }
        private double? _constant;
        [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"constant", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? Constant
        {
            get { return _constant; }
            set { _constant = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
