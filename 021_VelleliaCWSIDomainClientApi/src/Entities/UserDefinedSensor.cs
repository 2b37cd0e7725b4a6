/*
 * Describes a user-defined sensor as a protobuf-net message: a database id, a type class code, a
 * name, three factors, high and low limits, a resistance at zero and a resolution. Each member is
 * optional with a null default, so only the members that are set get encoded and the rest decode
 * as null. The class only carries these numbers; it applies no formula to FactorA, FactorB and
 * FactorC and checks no range between them and the limits. Unknown tags land in the extension
 * object.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"UserDefinedSensor")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class UserDefinedSensor : global::ProtoBuf.IExtensible
    {
        /// <summary>
        /// DatabaseId is a string, not a number, and is encoded as it is; nothing here checks that
        /// it is set, so a sensor may travel with it null.
        /// </summary>
        private string _databaseId;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"databaseId", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string DatabaseId
        {
            get { return _databaseId; }
            set { _databaseId = value; }
        }
        /// <summary>
        /// Integer class code written as a plain varint; any int round-trips, and a negative value
        /// takes ten bytes.
        /// </summary>
        private int? _sensorTypeClass;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"sensorTypeClass", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? SensorTypeClass
        {
            get { return _sensorTypeClass; }
            set { _sensorTypeClass = value; }
        }
        private string _name;
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"name", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        /// <summary>
        /// The three factors are independent nullable doubles on tags 4 to 6; a reader must handle
        /// any subset being absent, because null is not turned into zero.
        /// </summary>
        private double? _factorA;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"factorA", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? FactorA
        {
            get { return _factorA; }
            set { _factorA = value; }
        }
        private double? _factorB;
        [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"factorB", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? FactorB
        {
            get { return _factorB; }
            set { _factorB = value; }
        }
        private double? _factorC;
        [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"factorC", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? FactorC
        {
            get { return _factorC; }
            set { _factorC = value; }
        }
        /// <summary>
        /// HighLimit takes tag 7 and LowLimit tag 8; nothing checks that LowLimit stays below
        /// HighLimit.
        /// </summary>
        private double? _highLimit;
        [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"highLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? HighLimit
        {
            get { return _highLimit; }
            set { _highLimit = value; }
        }
        private double? _lowLimit;
        [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"lowLimit", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? LowLimit
        {
            get { return _lowLimit; }
            set { _lowLimit = value; }
        }
        /// <summary>
        /// Null means not sent; 0.0 is still encoded because it differs from the null default.
        /// </summary>
        private double? _resistanceAtZero;
        [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name=@"resistanceAtZero", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? ResistanceAtZero
        {
            get { return _resistanceAtZero; }
            set { _resistanceAtZero = value; }
        }
        /// <summary>
        /// Resolution is an int, unlike the double members around it, so a fractional value cannot
        /// be carried here.
        /// </summary>
        private int? _resolution;
        [global::ProtoBuf.ProtoMember(10, IsRequired = false, Name=@"resolution", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? Resolution
        {
            get { return _resolution; }
            set { _resolution = value; }
        }
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
