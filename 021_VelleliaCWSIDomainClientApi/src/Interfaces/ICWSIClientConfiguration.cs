using System.Collections.Generic;
using Vellelia.CWSI.Domain.ClientApi.Assembly;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces {
    /// <summary>
    /// Settings a client needs to open a connection, authenticate and recover from dropped links.
    /// </summary>
    public interface ICWSIClientConfiguration {
        /// <summary>
        /// URI to the server
        /// </summary>
        string Location { get; }

        /// <summary>
        /// The sub protocol that the client wants to use
        /// </summary>
        string SubProtocol { get; }

        /// <summary>
        /// List of custom headers that can be added to the client requests
        /// </summary>
        List<KeyValuePair<string, string>> CustomHeaders { get; }

        /// <summary>
        /// Users secret
        /// </summary>
        string Secret { get; }

        /// <summary>
        /// Requested server api version
        /// </summary>
        byte ServerApiVersion { get; }

        /// <summary>
        /// Current client api version
        /// </summary>
        string ClientApiVersion { get; }

        /// <summary>
        /// Desired reconnect attempts
        /// </summary>
        int ReconnectAttempts { get; }

        /// <summary>
        /// Desired reconnect timeout
        /// </summary>
        int ReconnectTimeout { get; }


    }
}
