using System;
using System.CodeDom.Compiler;
using ProtoBuf;
using System.ComponentModel;

namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
    [Serializable, ProtoContract (Name = @"Status")]
    [GeneratedCode ("Protobuf-net", "1.0.0.0")]
    public class Status : IExtensible
    {
        [ProtoMember (1, IsRequired = false, Name = @"code", DataFormat = DataFormat.TwosComplement), DefaultValue (HttpStatusCode.UndefinedHttpStatusCode)]
        public HttpStatusCode Code
        {
            get { return _code; }
            set { _code = value; }
        }

        [ProtoMember (2, IsRequired = false, Name = @"message", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string Message
        {
            get { return _message; }
            set { _message = value; }
        }

        [ProtoMember (3, IsRequired = false, Name = @"comStatusCode", DataFormat = DataFormat.TwosComplement), DefaultValue (null)]
        public Nullable<int> ComStatusCode
        {
            get { return _comStatusCode; }
            set { _comStatusCode = value; }
        }

        [ProtoMember (4, IsRequired = false, Name = @"comStatusParameter", DataFormat = DataFormat.Default), DefaultValue (null)]
        public string ComStatusParameter
        {
            get { return _comStatusParameter; }
            set { _comStatusParameter = value; }
        }

        IExtension IExtensible.GetExtensionObject (bool createIfMissing)
            => Extensible.GetExtensionObject (ref extensionObject, createIfMissing);

        private HttpStatusCode _code;
        private string _message;
        private Nullable<int> _comStatusCode;
        private string _comStatusParameter;

        private IExtension extensionObject;
    }
}
