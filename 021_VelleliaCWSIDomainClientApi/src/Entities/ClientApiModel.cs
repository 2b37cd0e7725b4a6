using System;
using System.Collections.Generic;
using System.CodeDom.Compiler;
using System.ComponentModel;
using ProtoBuf;

namespace Vellelia.CWSI.Domain.ClientApi.Entities
{

    [Serializable]
    [ProtoContract(Name=@"CheckListItem")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class CheckListItem : IExtensible
    {
        private string _id = default(string);
        private string _description = default(string);
        private IExtension extensionObject;

        public CheckListItem() {}

        [ProtoMember(1, IsRequired = false, Name=@"id", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Id
        {
            get { return _id; }
            set { _id = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"description", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Description
        {
            get { return _description; }
            set { _description = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"CheckListItemGroup")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class CheckListItemGroup : IExtensible
    {
        private readonly List<CheckListItem> _items = new List<CheckListItem>();
        private string _name = default(string);
        private IExtension extensionObject;

        public CheckListItemGroup() {}

        [ProtoMember(1, Name=@"items", DataFormat = DataFormat.Default)]
        public List<CheckListItem> Items
        {
            get { return _items; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"name", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"ClientInfo")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class ClientInfo : IExtensible
    {
        private readonly List<string> _api = new List<string>();
        private readonly List<string> _dto = new List<string>();
        private readonly List<string> _commonInterface = new List<string>();
        private readonly List<Port> _ports = new List<Port>();
        private readonly List<CalibratorInfoCollectionItem> _serialDevices = new List<CalibratorInfoCollectionItem>();
        private string _name = default(string);
        private string _version = default(string);
        private IExtension extensionObject;

        public ClientInfo() {}

        [ProtoMember(1, Name=@"api", DataFormat = DataFormat.Default)]
        public List<string> Api
        {
            get { return _api; }
        }

        [ProtoMember(2, Name=@"dto", DataFormat = DataFormat.Default)]
        public List<string> Dto
        {
            get { return _dto; }
        }

        [ProtoMember(3, Name=@"commonInterface", DataFormat = DataFormat.Default)]
        public List<string> CommonInterface
        {
            get { return _commonInterface; }
        }

        [ProtoMember(4, Name=@"ports", DataFormat = DataFormat.Default)]
        public List<Port> Ports
        {
            get { return _ports; }
        }

        [ProtoMember(5, Name=@"serialDevices", DataFormat = DataFormat.Default)]
        public List<CalibratorInfoCollectionItem> SerialDevices
        {
            get { return _serialDevices; }
        }

        [ProtoMember(6, IsRequired = false, Name=@"name", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        [ProtoMember(7, IsRequired = false, Name=@"version", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Version
        {
            get { return _version; }
            set { _version = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"Communication")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class Communication : IExtensible
    {
        private bool? _active = default(bool?);
        private string _plantPathSeparator = default(string);
        private IExtension extensionObject;

        public Communication() {}

        [ProtoMember(1, IsRequired = false, Name=@"active", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? Active
        {
            get { return _active; }
            set { _active = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"plantPathSeparator", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string PlantPathSeparator
        {
            get { return _plantPathSeparator; }
            set { _plantPathSeparator = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"Data")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class Data : IExtensible
    {
        private readonly List<Pair> _content = new List<Pair>();
        private IExtension extensionObject;

        public Data() {}

        [ProtoMember(1, Name=@"content", DataFormat = DataFormat.Default)]
        public List<Pair> Content
        {
            get { return _content; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);

        [Serializable]
        [ProtoContract(Name=@"Pair")]
        [GeneratedCode("Protobuf-net", "1.0.0.0")]
        public class Pair : IExtensible
        {
            private string _key = default(string);
            private string _value = default(string);
            private IExtension extensionObject;

            public Pair() {}

            [ProtoMember(1, IsRequired = false, Name=@"key", DataFormat = DataFormat.Default)]
            [DefaultValue(default(string))]
            public string Key
            {
                get { return _key; }
                set { _key = value; }
            }

            [ProtoMember(2, IsRequired = false, Name=@"value", DataFormat = DataFormat.Default)]
            [DefaultValue(default(string))]
            public string Value
            {
                get { return _value; }
                set { _value = value; }
            }
            IExtension IExtensible.GetExtensionObject(bool createIfMissing)
                => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
        }

    }

    [Serializable]
    [ProtoContract(Name=@"DatabaseInfo")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class DatabaseInfo : IExtensible
    {
        private string _id = default(string);
        private string _name = default(string);
        private bool? _databaseNameFirstInPlantPath = default(bool?);
        private bool? _mobileSecurityPlus = default(bool?);
        private int? _numberOfIllegalLoginAttemptsAllowed = default(int?);
        private int? _functionalityRestriction = default(int?);
        private int? _userIdSelection = default(int?);
        private bool? _AdminMode = default(bool?);
        private bool? _saveAsBoth = default(bool?);
        private int? _errorGraphScaling = default(int?);
        private bool? _requireAbnormalPointNote = default(bool?);
        private bool? _denyPointSkipping = default(bool?);
        private bool? _enhancedWorkOrderHandling = default(bool?);
        private bool? _requireReference = default(bool?);
        private bool? _formatAccordingToDEValue = default(bool?);
        private IExtension extensionObject;

        public DatabaseInfo() {}

        [ProtoMember(1, IsRequired = false, Name=@"id", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Id
        {
            get { return _id; }
            set { _id = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"name", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        [ProtoMember(3, IsRequired = false, Name=@"databaseNameFirstInPlantPath", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? DatabaseNameFirstInPlantPath
        {
            get { return _databaseNameFirstInPlantPath; }
            set { _databaseNameFirstInPlantPath = value; }
        }

        [ProtoMember(4, IsRequired = false, Name=@"mobileSecurityPlus", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? MobileSecurityPlus
        {
            get { return _mobileSecurityPlus; }
            set { _mobileSecurityPlus = value; }
        }

        [ProtoMember(5, IsRequired = false, Name=@"numberOfIllegalLoginAttemptsAllowed", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? NumberOfIllegalLoginAttemptsAllowed
        {
            get { return _numberOfIllegalLoginAttemptsAllowed; }
            set { _numberOfIllegalLoginAttemptsAllowed = value; }
        }

        [ProtoMember(6, IsRequired = false, Name=@"functionalityRestriction", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? FunctionalityRestriction
        {
            get { return _functionalityRestriction; }
            set { _functionalityRestriction = value; }
        }

        [ProtoMember(7, IsRequired = false, Name=@"userIdSelection", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? UserIdSelection
        {
            get { return _userIdSelection; }
            set { _userIdSelection = value; }
        }

        [ProtoMember(8, IsRequired = false, Name=@"AdminMode", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? AdminMode
        {
            get { return _AdminMode; }
            set { _AdminMode = value; }
        }

        [ProtoMember(9, IsRequired = false, Name=@"saveAsBoth", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? SaveAsBoth
        {
            get { return _saveAsBoth; }
            set { _saveAsBoth = value; }
        }

        [ProtoMember(10, IsRequired = false, Name=@"errorGraphScaling", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? ErrorGraphScaling
        {
            get { return _errorGraphScaling; }
            set { _errorGraphScaling = value; }
        }

        [ProtoMember(11, IsRequired = false, Name=@"requireAbnormalPointNote", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? RequireAbnormalPointNote
        {
            get { return _requireAbnormalPointNote; }
            set { _requireAbnormalPointNote = value; }
        }

        [ProtoMember(12, IsRequired = false, Name=@"denyPointSkipping", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? DenyPointSkipping
        {
            get { return _denyPointSkipping; }
            set { _denyPointSkipping = value; }
        }

        [ProtoMember(13, IsRequired = false, Name=@"enhancedWorkOrderHandling", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? EnhancedWorkOrderHandling
        {
            get { return _enhancedWorkOrderHandling; }
            set { _enhancedWorkOrderHandling = value; }
        }

        [ProtoMember(14, IsRequired = false, Name=@"requireReference", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? RequireReference
        {
            get { return _requireReference; }
            set { _requireReference = value; }
        }

        [ProtoMember(15, IsRequired = false, Name=@"formatAccordingToDEValue", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public bool? FormatAccordingToDEValue
        {
            get { return _formatAccordingToDEValue; }
            set { _formatAccordingToDEValue = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"ErrorLimit")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class ErrorLimit : IExtensible
    {
        private double? _rejectIfBase = default(double?);
        private double? _rejectIfRelative = default(double?);
        private int? _resolution = default(int?);
        private double? _transitionPoint = default(double?);
        private IExtension extensionObject;

        public ErrorLimit() {}

        [ProtoMember(1, IsRequired = false, Name=@"rejectIfBase", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public double? RejectIfBase
        {
            get { return _rejectIfBase; }
            set { _rejectIfBase = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"rejectIfRelative", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public double? RejectIfRelative
        {
            get { return _rejectIfRelative; }
            set { _rejectIfRelative = value; }
        }

        [ProtoMember(3, IsRequired = false, Name=@"resolution", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? Resolution
        {
            get { return _resolution; }
            set { _resolution = value; }
        }

        [ProtoMember(4, IsRequired = false, Name=@"transitionPoint", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public double? TransitionPoint
        {
            get { return _transitionPoint; }
            set { _transitionPoint = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"File")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class File : IExtensible
    {
        private string _fileId = default(string);
        private string _data = default(string);
        private IExtension extensionObject;

        public File() {}

        [ProtoMember(1, IsRequired = false, Name=@"fileId", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string FileId
        {
            get { return _fileId; }
            set { _fileId = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"data", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Data
        {
            get { return _data; }
            set { _data = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"FileCollectionItem")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class FileCollectionItem : IExtensible
    {
        private string _fileId = default(string);
        private IExtension extensionObject;

        public FileCollectionItem() {}

        [ProtoMember(1, IsRequired = false, Name=@"fileId", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string FileId
        {
            get { return _fileId; }
            set { _fileId = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"FileCollection")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class FileCollection : IExtensible
    {
        private readonly List<FileCollectionItem> _items = new List<FileCollectionItem>();
        private IExtension extensionObject;

        public FileCollection() {}

        [ProtoMember(1, Name=@"items", DataFormat = DataFormat.Default)]
        public List<FileCollectionItem> Items
        {
            get { return _items; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"FreeField")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class FreeField : IExtensible
    {
        private int? _index = default(int?);
        private string _label = default(string);
        private string _value = default(string);
        private string _valueType = default(string);
        private IExtension extensionObject;

        public FreeField() {}

        [ProtoMember(1, IsRequired = false, Name=@"index", DataFormat = DataFormat.TwosComplement)]
        [DefaultValue((string)null)]
        public int? Index
        {
            get { return _index; }
            set { _index = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"label", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Label
        {
            get { return _label; }
            set { _label = value; }
        }

        [ProtoMember(3, IsRequired = false, Name=@"value", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string Value
        {
            get { return _value; }
            set { _value = value; }
        }

        [ProtoMember(4, IsRequired = false, Name=@"valueType", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string ValueType
        {
            get { return _valueType; }
            set { _valueType = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }

    [Serializable]
    [ProtoContract(Name=@"Instrument")]
    [GeneratedCode("Protobuf-net", "1.0.0.0")]
    public class Instrument : IExtensible
    {
        private string _instrumentId = default(string);
        private InstrumentBase _instrumentBase = default(InstrumentBase);
        private InstrumentXmtr _instrumentXmtr = default(InstrumentXmtr);
        private InstrumentSwitch _instrumentSwitch = default(InstrumentSwitch);
        private InstrumentCheckList _instrumentCheckList = default(InstrumentCheckList);
        private InstrumentWeighing _instrumentWeighing = default(InstrumentWeighing);
        private IExtension extensionObject;

        public Instrument() {}

        [ProtoMember(1, IsRequired = false, Name=@"instrumentId", DataFormat = DataFormat.Default)]
        [DefaultValue(default(string))]
        public string InstrumentId
        {
            get { return _instrumentId; }
            set { _instrumentId = value; }
        }

        [ProtoMember(2, IsRequired = false, Name=@"instrumentBase", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public InstrumentBase InstrumentBase
        {
            get { return _instrumentBase; }
            set { _instrumentBase = value; }
        }

        [ProtoMember(3, IsRequired = false, Name=@"instrumentXmtr", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public InstrumentXmtr InstrumentXmtr
        {
            get { return _instrumentXmtr; }
            set { _instrumentXmtr = value; }
        }

        [ProtoMember(4, IsRequired = false, Name=@"instrumentSwitch", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public InstrumentSwitch InstrumentSwitch
        {
            get { return _instrumentSwitch; }
            set { _instrumentSwitch = value; }
        }

        [ProtoMember(5, IsRequired = false, Name=@"instrumentCheckList", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public InstrumentCheckList InstrumentCheckList
        {
            get { return _instrumentCheckList; }
            set { _instrumentCheckList = value; }
        }

        [ProtoMember(6, IsRequired = false, Name=@"instrumentWeighing", DataFormat = DataFormat.Default)]
        [DefaultValue((string)null)]
        public InstrumentWeighing InstrumentWeighing
        {
            get { return _instrumentWeighing; }
            set { _instrumentWeighing = value; }
        }
        IExtension IExtensible.GetExtensionObject(bool createIfMissing)
            => Extensible.GetExtensionObject(ref extensionObject, createIfMissing);
    }
}
