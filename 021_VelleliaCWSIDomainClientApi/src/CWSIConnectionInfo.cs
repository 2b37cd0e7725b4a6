/*
 * Takes a snapshot of a Client entity as the client API's read-only connection info. The
 * constructor copies the values once, and a null client throws NullReferenceException on the first
 * read.
 */
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using System;

namespace Vellelia.CWSI.Domain.ClientApi
{
    public class CWSIConnectionInfo : ICWSIClientConnectionInfo
    {
        public Guid ClientId { get; private set; }

        public ClientType ClientType { get; private set; }

        public string UserName { get; private set; }

        public string Description { get; private set; }

        public bool IsSecure { get; private set; }

        public CWSIConnectionInfo(Client client)
        {
            ClientId = client.ClientId;
            ClientType = client.ClientType;
            UserName = client.UserId;
            Description = client.Description;
            // A null IsSecretRequired counts as false.
            IsSecure = client.IsSecretRequired.GetValueOrDefault(false);
        }
    }
}
