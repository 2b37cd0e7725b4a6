using System;
using System.CodeDom.Compiler;
using ProtoBuf;
using System.ComponentModel;

namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
    [Serializable, ProtoContract (Name = @"Client")]
    [GeneratedCode ("Protobuf-net", "1.0.0.0")]
    public class Client : IExtensible
    {
        [ProtoMember (1, IsRequired = false, Name = @"id", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string Id
        {
            get { return _id; }
            set { _id = value; }
        }

        [ProtoMember (2, IsRequired = false, Name = @"clientType", DataFormat = DataFormat.TwosComplement), DefaultValue (ClientType.Undefined)]
        public ClientType ClientType
        {
            get { return _clientType; }
            set { _clientType = value; }
        }

        [ProtoMember (3, IsRequired = false, Name = @"description", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string Description
        {
            get { return _description; }
            set { _description = value; }
        }

        [ProtoMember (4, IsRequired = false, Name = @"userId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string UserId
        {
            get { return _userId; }
            set { _userId = value; }
        }

        [ProtoMember (5, IsRequired = false, Name = @"isSecretRequired", DataFormat = DataFormat.Default), DefaultValue (null)]
        public Nullable<bool> IsSecretRequired
        {
            get { return _isSecretRequired; }
            set { _isSecretRequired = value; }
        }

        IExtension IExtensible.GetExtensionObject (bool createIfMissing) =>
            Extensible.GetExtensionObject (ref extensionObject, createIfMissing);

        public Guid ClientId
        {
            get { return new Guid (Id); }
            set { Id = value.ToString (); }
        }

        private string _id;
        private ClientType _clientType;
        private string _description;
        private string _userId;
        private Nullable<bool> _isSecretRequired;

        private IExtension extensionObject;
    }
}
