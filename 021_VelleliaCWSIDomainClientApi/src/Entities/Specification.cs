/*
 * Describes a measurement specification as a protobuf-net message: a low and high Value with a
 * unit string, base and relative error Values, coded integer selectors, and temperature limits and
 * a coefficient held as nullable doubles. Every member is optional with a null default, so a
 * partly filled specification encodes only the members that are set and decodes with the rest
 * null. The integer selectors are plain numbers here; nothing in this class checks their range or
 * maps them to names, so any int round-trips. Unknown tags go to the extension object and come
 * back on re-encode.
 */
namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    [global::System.Serializable, global::ProtoBuf.ProtoContract(Name=@"Specification")]
    [global::System.CodeDom.Compiler.GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class Specification : global::ProtoBuf.IExtensible
    {
        /// <summary>
        /// Low and High are separate nested messages; nothing here checks that Low is below High or
        /// that either is set, so a reader must handle either one being null on its own.
        /// </summary>
        private Value _low;
        [global::ProtoBuf.ProtoMember(1, IsRequired = false, Name=@"low", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value Low
        {
            get { return _low; }
            set { _low = value; }
        }
        private Value _high;
        [global::ProtoBuf.ProtoMember(2, IsRequired = false, Name=@"high", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value High
        {
            get { return _high; }
            set { _high = value; }
        }
        /// <summary>
        /// Unit is a free string on tag 3; a null unit is left off the wire and decodes back as
        /// null.
        /// </summary>
        private string _unit;
        [global::ProtoBuf.ProtoMember(3, IsRequired = false, Name=@"unit", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Unit
        {
            get { return _unit; }
            set { _unit = value; }
        }
        /// <summary>
        /// BaseError and RelativeError travel as independent Values on tags 4 and 5; this class
        /// does not combine them, and either may be absent while the other is present.
        /// </summary>
        private Value _baseError;
        [global::ProtoBuf.ProtoMember(4, IsRequired = false, Name=@"baseError", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value BaseError
        {
            get { return _baseError; }
            set { _baseError = value; }
        }
        private Value _relativeError;
        [global::ProtoBuf.ProtoMember(5, IsRequired = false, Name=@"relativeError", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public Value RelativeError
        {
            get { return _relativeError; }
            set { _relativeError = value; }
        }
        /// <summary>
        /// Method, PressureType, WireCount, TemperatureScale, SensorFamily, RjMode and
        /// SpecsCalcAlgorithm are raw ints written as plain varints; no value is rejected, and a
        /// negative one takes ten bytes.
        /// </summary>
        private int? _method;
        [global::ProtoBuf.ProtoMember(6, IsRequired = false, Name=@"method", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? Method
        {
            get { return _method; }
            set { _method = value; }
        }
        private int? _pressureType;
        [global::ProtoBuf.ProtoMember(7, IsRequired = false, Name=@"pressureType", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? PressureType
        {
            get { return _pressureType; }
            set { _pressureType = value; }
        }
        /// <summary>
        /// Shares its name with ResultPointValue.WireCount but uses tag 8 here; tag numbers are
        /// scoped to each message, so the two need not match.
        /// </summary>
        private int? _wireCount;
        [global::ProtoBuf.ProtoMember(8, IsRequired = false, Name=@"wireCount", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? WireCount
        {
            get { return _wireCount; }
            set { _wireCount = value; }
        }
        /// <summary>
        /// Sensor is a free string, separate from the int SensorFamily on tag 11; the two are set
        /// and encoded independently.
        /// </summary>
        private string _sensor;
        [global::ProtoBuf.ProtoMember(9, IsRequired = false, Name=@"sensor", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string Sensor
        {
            get { return _sensor; }
            set { _sensor = value; }
        }
        private int? _temperatureScale;
        [global::ProtoBuf.ProtoMember(10, IsRequired = false, Name=@"temperatureScale", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? TemperatureScale
        {
            get { return _temperatureScale; }
            set { _temperatureScale = value; }
        }
        private int? _sensorFamily;
        [global::ProtoBuf.ProtoMember(11, IsRequired = false, Name=@"sensorFamily", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? SensorFamily
        {
            get { return _sensorFamily; }
            set { _sensorFamily = value; }
        }
        /// <summary>
        /// Like the other selectors, RjMode is an unchecked int; null is omitted and means no value
        /// was sent.
        /// </summary>
        private int? _rjMode;
        [global::ProtoBuf.ProtoMember(12, IsRequired = false, Name=@"rjMode", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? RjMode
        {
            get { return _rjMode; }
            set { _rjMode = value; }
        }
        /// <summary>
        /// The four temperature limits are separate nullable doubles on tags 13 to 16; nothing
        /// checks that a min is below its max, or how the operation range relates to the
        /// specification range.
        /// </summary>
        private double? _minOperationTemp;
        [global::ProtoBuf.ProtoMember(13, IsRequired = false, Name=@"minOperationTemp", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? MinOperationTemp
        {
            get { return _minOperationTemp; }
            set { _minOperationTemp = value; }
        }
        private double? _maxOperationTemp;
        [global::ProtoBuf.ProtoMember(14, IsRequired = false, Name=@"maxOperationTemp", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? MaxOperationTemp
        {
            get { return _maxOperationTemp; }
            set { _maxOperationTemp = value; }
        }
        private double? _minSpecificationTemp;
        [global::ProtoBuf.ProtoMember(15, IsRequired = false, Name=@"minSpecificationTemp", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? MinSpecificationTemp
        {
            get { return _minSpecificationTemp; }
            set { _minSpecificationTemp = value; }
        }
        private double? _maxSpecificationTemp;
        [global::ProtoBuf.ProtoMember(16, IsRequired = false, Name=@"maxSpecificationTemp", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? MaxSpecificationTemp
        {
            get { return _maxSpecificationTemp; }
            set { _maxSpecificationTemp = value; }
        }
        /// <summary>
        /// TempUnit is a second free unit string on tag 17, independent of Unit on tag 3; nothing
        /// here ties it to the temperature doubles.
        /// </summary>
        private string _tempUnit;
        [global::ProtoBuf.ProtoMember(17, IsRequired = false, Name=@"tempUnit", DataFormat = global::ProtoBuf.DataFormat.Default)]
        [global::System.ComponentModel.DefaultValue(null)]
        public string TempUnit
        {
            get { return _tempUnit; }
            set { _tempUnit = value; }
        }
        /// <summary>
        /// Null and 0.0 differ: 0.0 is written because it is not the null default, so a reader can
        /// tell a zero coefficient from a missing one.
        /// </summary>
        private double? _tempCoefficient;
        [global::ProtoBuf.ProtoMember(18, IsRequired = false, Name=@"tempCoefficient", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public double? TempCoefficient
        {
            get { return _tempCoefficient; }
            set { _tempCoefficient = value; }
        }
        /// <summary>
        /// Highest tag in this message; tags 1 to 19 are all taken, so a new member needs a number
        /// above 19.
        /// </summary>
        private int? _specsCalcAlgorithm;
        [global::ProtoBuf.ProtoMember(19, IsRequired = false, Name=@"specsCalcAlgorithm", DataFormat = global::ProtoBuf.DataFormat.TwosComplement)]
        [global::System.ComponentModel.DefaultValue(null)]
        public int? SpecsCalcAlgorithm
        {
            get { return _specsCalcAlgorithm; }
            set { _specsCalcAlgorithm = value; }
        }
        /// <summary>
        /// Keeps unknown tags so a specification decoded from a newer sender re-encodes without
        /// losing them.
        /// </summary>
        private global::ProtoBuf.IExtension extensionObject;
        global::ProtoBuf.IExtension global::ProtoBuf.IExtensible.GetExtensionObject(bool createIfMissing)
        { return global::ProtoBuf.Extensible.GetExtensionObject(ref extensionObject, createIfMissing); }
    }
}
