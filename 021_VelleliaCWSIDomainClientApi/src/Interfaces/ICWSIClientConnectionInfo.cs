using System;
using System.ComponentModel;
using Vellelia.CWSI.Domain.CommonApi.Entities;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces {
    /// <summary>
    /// Read-only details the server side holds about one connected client.
    /// </summary>
    public interface ICWSIClientConnectionInfo {
        /// <summary>
        /// Client Id
        /// </summary>
        Guid ClientId { get; }

        /// <summary>
        /// Kind of client, taken from the common API entities.
        /// </summary>
        ClientType ClientType { get; }

        /// <summary>
        /// The description of the client
        /// </summary>
        string Description { get; }

        /// <summary>
        /// User name of the user
        /// </summary>
        string UserName { get; }

        /// <summary>
        /// Indicates if the connection is secure
        /// </summary>
        bool IsSecure { get; }
    }
}
