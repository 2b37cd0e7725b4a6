using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ComponentModel;
using ProtoBuf;

namespace Vellelia.CWSI.Domain.ClientApi.Entities
{
    /// <summary>
    /// Common identification data of an instrument.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentBase")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentBase : IExtensible
    {
        private readonly List<FreeField> _positionFreeFields = new List<FreeField>();
        private readonly List<FreeField> _deviceFreeFields = new List<FreeField>();
        private readonly List<FreeField> _functionFreeFields = new List<FreeField>();
        private readonly List<FreeField> _resultFreeFields = new List<FreeField>();
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "positionId", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionId { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "positionName", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionName { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "positionLocation", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionLocation { get; set; }

        [ProtoMember(4, IsRequired = false, Name = "positionWorkOrder", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionWorkOrder { get; set; }

        [ProtoMember(5, IsRequired = false, Name = "deviceId", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string DeviceId { get; set; }

        [ProtoMember(6, IsRequired = false, Name = "deviceModel", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string DeviceModel { get; set; }

        [ProtoMember(7, IsRequired = false, Name = "deviceModelManufacturer", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string DeviceModelManufacturer { get; set; }

        [ProtoMember(8, IsRequired = false, Name = "deviceSerialNumber", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string DeviceSerialNumber { get; set; }

        [ProtoMember(9, IsRequired = false, Name = "functionName", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string FunctionName { get; set; }

        [ProtoMember(10, IsRequired = false, Name = "functionNumber", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? FunctionNumber { get; set; }

        [ProtoMember(11, IsRequired = false, Name = "functionAbbreviation", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string FunctionAbbreviation { get; set; }

        [ProtoMember(12, IsRequired = false, Name = "positionPath", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionPath { get; set; }

        [ProtoMember(13, IsRequired = false, Name = "databaseId", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string DatabaseId { get; set; }

        [ProtoMember(14, IsRequired = false, Name = "sensorSerialNumber", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string SensorSerialNumber { get; set; }

        [ProtoMember(15, Name = "positionFreeFields", DataFormat = DataFormat.Default)]
        public List<FreeField> PositionFreeFields
        {
            get { return _positionFreeFields; }
        }

        [ProtoMember(16, Name = "deviceFreeFields", DataFormat = DataFormat.Default)]
        public List<FreeField> DeviceFreeFields
        {
            get { return _deviceFreeFields; }
        }

        [ProtoMember(17, Name = "functionFreeFields", DataFormat = DataFormat.Default)]
        public List<FreeField> FunctionFreeFields
        {
            get { return _functionFreeFields; }
        }

        [ProtoMember(18, Name = "resultFreeFields", DataFormat = DataFormat.Default)]
        public List<FreeField> ResultFreeFields
        {
            get { return _resultFreeFields; }
        }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Checklist specific instrument data.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentCheckList")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentCheckList : IExtensible
    {
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "input", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockCheckList Input { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "calibrationProcedureBase", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureBase CalibrationProcedureBase { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "calibrationProcedureCheckList", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureCheckList CalibrationProcedureCheckList { get; set; }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// One instrument of an <see cref="InstrumentCollection"/> with its results.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentCollectionItem")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentCollectionItem : IExtensible
    {
        private readonly List<ResultCollectionItem> _results = new List<ResultCollectionItem>();
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "instrumentId", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string InstrumentId { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "positionId", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionId { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "deviceId", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string DeviceId { get; set; }

        [ProtoMember(4, IsRequired = false, Name = "instrumentKey", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string InstrumentKey { get; set; }

        [ProtoMember(5, Name = "results", DataFormat = DataFormat.Default)]
        public List<ResultCollectionItem> Results
        {
            get { return _results; }
        }

        [ProtoMember(6, IsRequired = false, Name = "functionName", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string FunctionName { get; set; }

        [ProtoMember(7, IsRequired = false, Name = "positionPath", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public string PositionPath { get; set; }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Collection of instruments.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentCollection")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentCollection : IExtensible
    {
        private readonly List<InstrumentCollectionItem> _items = new List<InstrumentCollectionItem>();
        private IExtension extensionObject;

        [ProtoMember(1, Name = "items", DataFormat = DataFormat.Default)]
        public List<InstrumentCollectionItem> Items
        {
            get { return _items; }
        }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Switch specific instrument data.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentSwitch")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentSwitch : IExtensible
    {
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "input", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockBase Input { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "output", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockState Output { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "supply", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockBase Supply { get; set; }

        [ProtoMember(4, IsRequired = false, Name = "calibrationProcedureBase", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureBase CalibrationProcedureBase { get; set; }

        [ProtoMember(5, IsRequired = false, Name = "calibrationProcedureSwitch", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureSwitch CalibrationProcedureSwitch { get; set; }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Version information of an instrument.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentVersion")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentVersion : IExtensible
    {
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "isOriginal", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? IsOriginal { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "version", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? Version { get; set; }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Weighing instrument specific data.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentWeighing")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentWeighing : IExtensible
    {
        private readonly List<PartialWeighingRange> _partialWeighingRanges = new List<PartialWeighingRange>();
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "input", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockBase Input { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "calibrationProcedureBase", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureBase CalibrationProcedureBase { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "calibrationProcedureWeighing", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureWeighing CalibrationProcedureWeighing { get; set; }

        [ProtoMember(4, Name = "partialWeighingRanges", DataFormat = DataFormat.Default)]
        public List<PartialWeighingRange> PartialWeighingRanges
        {
            get { return _partialWeighingRanges; }
        }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Transmitter specific instrument data.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "InstrumentXmtr")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class InstrumentXmtr : IExtensible
    {
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "input", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockBase Input { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "output", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockBase Output { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "supply", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public IOBlockBase Supply { get; set; }

        [ProtoMember(4, IsRequired = false, Name = "transferFunction", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? TransferFunction { get; set; }

        [ProtoMember(5, IsRequired = false, Name = "userDefinedTransferFunction", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public UserDefinedTransferFunction UserDefinedTransferFunction { get; set; }

        [ProtoMember(6, IsRequired = false, Name = "calibrationProcedureBase", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureBase CalibrationProcedureBase { get; set; }

        [ProtoMember(7, IsRequired = false, Name = "calibrationProcedureXmtr", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public CalibrationProcedureXmtr CalibrationProcedureXmtr { get; set; }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }

    /// <summary>
    /// Analog readout settings of an IO block.
    /// </summary>
    [Serializable]
    [ProtoContract(Name = "IOBlockAnalogReadout")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class IOBlockAnalogReadout : IExtensible
    {
        private IExtension extensionObject;

        [ProtoMember(1, IsRequired = false, Name = "reqReadability", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public double? ReqReadability { get; set; }

        [ProtoMember(2, IsRequired = false, Name = "keyedValueQuantity", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? KeyedValueQuantity { get; set; }

        [ProtoMember(3, IsRequired = false, Name = "useEntryResolution", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? UseEntryResolution { get; set; }

        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
        {
            return Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }
    }
}
