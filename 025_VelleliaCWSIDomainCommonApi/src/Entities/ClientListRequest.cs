using System;
using System.CodeDom.Compiler;
using ProtoBuf;
using System.ComponentModel;

namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
    [Serializable, ProtoContract (Name = @"ClientListRequest")]
    [GeneratedCode ("Protobuf-net", "1.0.0.0")]
    public class ClientListRequest : IExtensible
    {
        [ProtoMember (1, IsRequired = false, Name = @"clientType", DataFormat = DataFormat.TwosComplement), DefaultValue (ClientType.Undefined)]
        public ClientType ClientType
        {
            get { return _clientType; }
            set { _clientType = value; }
        }


        [ProtoMember (2, IsRequired = false, Name = @"userId", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string UserId
        {
            get { return _userId; }
            set { _userId = value; }
        }

        IExtension IExtensible.GetExtensionObject (bool createIfMissing)
                    => Extensible.GetExtensionObject (ref extensionObject, createIfMissing);

        private ClientType _clientType;
        private string _userId;

        private IExtension extensionObject;
    }
}
