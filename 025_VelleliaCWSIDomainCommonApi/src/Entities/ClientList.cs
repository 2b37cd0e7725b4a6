using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using ProtoBuf;

namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
    [Serializable, ProtoContract (Name = @"ClientList")]
    [GeneratedCode ("Protobuf-net", "1.0.0.0")]
    public class ClientList : IExtensible
    {
        private readonly List<Client> _clients = new List<Client> ();
        [ProtoMember (1, Name = @"clients", DataFormat = DataFormat.Default)]
        public List<Client> Clients
        {
            get { return _clients; }
        }

        IExtension IExtensible.GetExtensionObject (bool createIfMissing)
            => Extensible.GetExtensionObject (ref extensionObject, createIfMissing);
        private IExtension extensionObject;
    }
}
