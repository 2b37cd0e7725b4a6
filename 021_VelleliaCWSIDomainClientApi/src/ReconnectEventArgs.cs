/*
 * Holds event data for a reconnect notification: the client id and user name copied from the
 * connection info, plus the event type. A null connection info is allowed and yields Guid.Empty
 * and an empty user name.
 */
using System;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;

namespace Vellelia.CWSI.Domain.ClientApi
{
    public class ReconnectEventArgs : EventArgs
    {
        public Guid ClientGuid { get; private set; }
        public string UserName { get; private set; }
        public ReconnectEventType EventType { get; private set; }

        public ReconnectEventArgs(ICWSIClientConnectionInfo connectionInfo, ReconnectEventType eventType)
        {
            ClientGuid = connectionInfo != null ? connectionInfo.ClientId : Guid.Empty;
            UserName = connectionInfo != null ? connectionInfo.UserName : string.Empty;
            EventType = eventType;
        }
    }
}
