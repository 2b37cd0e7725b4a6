using System;
using System.CodeDom.Compiler;
using ProtoBuf;
using System.ComponentModel;

namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
    [Serializable, ProtoContract (Name = @"MessageMetadata")]
    [GeneratedCode ("Protobuf-net", "1.0.0.0")]
    public class MessageMetadata : IExtensible
    {
        [ProtoMember (1, IsRequired = true, Name = @"source", DataFormat = DataFormat.Default)]
        public string Source
        {
            get { return _source; }
            set { _source = value; }
        }

        [ProtoMember (2, IsRequired = true, Name = @"destination", DataFormat = DataFormat.Default)]
        public string Destination
        {
            get { return _destination; }
            set { _destination = value; }
        }

        [ProtoMember (3, IsRequired = false, Name = @"serverMethodId", DataFormat = DataFormat.TwosComplement), DefaultValue (0)]
        public Nullable<int> ServerMethodId
        {
            get { return _serverMethodId; }
            set { _serverMethodId = value; }
        }

        [ProtoMember (4, IsRequired = false, Name = @"clientMethodId", DataFormat = DataFormat.TwosComplement), DefaultValue (0)]
        public Nullable<int> ClientMethodId
        {
            get { return _clientMethodId; }
            set { _clientMethodId = value; }
        }

        [ProtoMember (5, IsRequired = false, Name = @"secret", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string Secret
        {
            get { return _secret; }
            set { _secret = value; }
        }

        [ProtoMember (6, IsRequired = false, Name = @"callbackSecret", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string CallbackSecret
        {
            get { return _callbackSecret; }
            set { _callbackSecret = value; }
        }

        [ProtoMember (10, IsRequired = false, Name = @"calibratorId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string CalibratorId
        {
            get { return _calibratorId; }
            set { _calibratorId = value; }
        }

        [ProtoMember (11, IsRequired = false, Name = @"instrumentId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string InstrumentId
        {
            get { return _instrumentId; }
            set { _instrumentId = value; }
        }

        [ProtoMember (12, IsRequired = false, Name = @"resultId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string ResultId
        {
            get { return _resultId; }
            set { _resultId = value; }
        }

        [ProtoMember (13, IsRequired = false, Name = @"fileId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string FileId
        {
            get { return _fileId; }
            set { _fileId = value; }
        }

        [ProtoMember (15, IsRequired = false, Name = @"userId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string UserId
        {
            get { return _userId; }
            set { _userId = value; }
        }

        [ProtoMember (16, IsRequired = false, Name = @"referenceId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string ReferenceId
        {
            get { return _referenceId; }
            set { _referenceId = value; }
        }

        [ProtoMember (14, IsRequired = false, Name = @"sequenceNumber", DataFormat = DataFormat.TwosComplement), DefaultValue (null)]
        public Nullable<int> SequenceNumber
        {
            get { return _sequenceNumber; }
            set { _sequenceNumber = value; }
        }

        [ProtoMember (30, IsRequired = false, Name = @"status", DataFormat = DataFormat.Default), DefaultValue (null)]
        public Status Status
        {
            get { return _status; }
            set { _status = value; }
        }

        IExtension IExtensible.GetExtensionObject (bool createIfMissing)
            => Extensible.GetExtensionObject (ref extensionObject, createIfMissing);

        public Guid DestinationGuid
        {
            get { return new Guid (Destination); }
            set { Destination = value.ToString (); }
        }

        public Guid SourceGuid
        {
            get { return new Guid (Source); }
            set { Source = value.ToString (); }
        }

        public ClientMethod ClientMethod
        {
            get
            {
                var clientMethodId = ClientMethodId.GetValueOrDefault ();
                return Enum.IsDefined (typeof (ClientMethod), clientMethodId)
                    ? (ClientMethod) clientMethodId
                    : ClientMethod.UndefinedClientMethod;
            }
            set { ClientMethodId = (int?) value; }
        }

        public ServerMethod ServerMethod
        {
            get
            {
                var serverMethodId = ServerMethodId.GetValueOrDefault ();
                return Enum.IsDefined (typeof (ServerMethod), serverMethodId)
                    ? (ServerMethod) serverMethodId
                    : ServerMethod.UndefinedServerMethod;
            }
            set { ServerMethodId = (int?) value; }
        }

        public void SetCallbackForClientErrorReturn ()
        {
            // Is there a normal method defined
            if (ClientMethodId.HasValue)
            {
                // Is method odd (operation return is even) 
                if (ClientMethodId.Value % 2 != 0)
                {
                    // Then change it to next (even; callback)
                    ClientMethodId = ClientMethodId.Value + 1;
                }
            }
        }

        public void SetCallbackForServerErrorReturn ()
        {
            // Is there a normal method defined
            if (ServerMethodId.HasValue)
            {
                // Is method odd (operation return is even) 
                if (ServerMethodId.Value % 2 != 0)
                {
                    // Then change it to next (even; callback)
                    ServerMethodId = ServerMethodId.Value + 1;
                }
            }
        }

        public void BounceBack ()
        {
            var temp = _destination;
            _destination = _source;
            _source = temp;
            var temp2 = Secret;
            Secret = CallbackSecret;
            CallbackSecret = temp2;
        }

        private string _source;
        private string _destination;
        private Nullable<int> _serverMethodId = 0;
        private Nullable<int> _clientMethodId = 0;
        private string _secret;
        private string _callbackSecret;
        private string _calibratorId;
        private string _instrumentId;
        private string _resultId;
        private string _fileId;
        private string _userId;
        private string _referenceId;
        private Nullable<int> _sequenceNumber;

        private Status _status;

        private IExtension extensionObject;
    }
}
