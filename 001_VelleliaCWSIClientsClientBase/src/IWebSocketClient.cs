/*
 * Defines the socket operations, settings and events that the client base works through;
 * CWSIWebSocketClient implements it by forwarding each member to a WebSocket4Net socket, and the
 * client base's constructor accepts any other implementation instead.
 */
using System;
using System.Collections.Generic;
using WebSocket4Net;

namespace Vellelia.CWSI.Clients.ClientBase
{
    public interface IWebSocketClient
    {
        void Open();

        void Send(string message);

        void Send(byte[] data, int offset, int length);

        void Send(IList<ArraySegment<byte>> segments);

        void Close();

        void Close(string reason);

        void Close(int statusCode, string reason);

        void Dispose();

        bool EnableAutoSendPing { get; set; }

        int AutoSendPingInterval { get; set; }

        bool SupportBinary { get; }

        /// <summary>
        /// The reconnect timer reads this to end a cycle as Reconnected.
        /// </summary>
        bool Handshaked { get; }

        bool NoDelay { get; set; }

        int ReceiveBufferSize { get; set; }

        bool AllowUnstrustedCertificate { get; set; }

        event EventHandler Opened;

        event EventHandler<MessageReceivedEventArgs> MessageReceived;

        /// <summary>
        /// The client base routes every binary frame from here through OnBinary.
        /// </summary>
        event EventHandler<DataReceivedEventArgs> DataReceived;

        event EventHandler Closed;

        event EventHandler<SuperSocket.ClientEngine.ErrorEventArgs> Error;
    }
}
