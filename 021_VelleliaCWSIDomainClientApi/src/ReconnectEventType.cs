/*
 * Kinds of reconnect event, pinned to the numeric values 0 to 2.
 */
namespace Vellelia.CWSI.Domain.ClientApi {
    public enum ReconnectEventType {
        Disconnected=0, Reconnected=1, ReconnectFailed=2
    }
}
