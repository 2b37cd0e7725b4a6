using System;
using System.Collections.Generic;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using WebSocket4Net;

namespace Vellelia.CWSI.Clients.ClientBase
{
    /// <summary>
    /// This holds the actual websocket client. It serves as a level of abstraction between the CWSI client and the WebSocket4Net library.
    /// </summary>
    public class CWSIWebSocketClient : IWebSocketClient, IDisposable
    {
        /// <summary>
        /// Each instance wraps one WebSocket4Net socket for its whole life. After a drop,
        /// CWSIClientBase builds a new instance instead of reopening this one.
        /// </summary>
        private WebSocket _webSocket;
        private bool _disposed;

        /// <summary>
        /// Takes ClientConfiguration as an input and initializes the websocket client
        /// </summary>
        /// <param name="clientConfiguration">Configuration details</param>
        public CWSIWebSocketClient(ICWSIClientConfiguration clientConfiguration)
        {
            Initialize(clientConfiguration);
        }

        private void Initialize(ICWSIClientConfiguration config)
        {
            // Passes no cookies. Custom headers come from the configuration, including the "Guid"
            // header that ReloadWebSocket sets before a reconnect.
            _webSocket = new WebSocket(config.Location, config.SubProtocol, null, config.CustomHeaders);
        }

        #region Socket Operations
        /// <summary>
        /// Opens a websocket connection using the configuration provided
        /// </summary>
        public void Open()
        {
            // Opening is skipped while connecting or already open, so repeated ConnectAsync calls
            // do not open an active socket a second time.
            if (!_webSocket.State.Equals(WebSocketState.Connecting))
                if (!_webSocket.State.Equals(WebSocketState.Open))
                    _webSocket.Open();
        }

        /// <summary>
        /// Sends a message to the server
        /// </summary>
        /// <param name="message">A plain string message</param>
        public void Send(string message)
        {
            _webSocket.Send(message);
        }

        /// <summary>
        /// Sends a message to the server
        /// </summary>
        /// <param name="data">A serialized message</param>
        /// <param name="offset">The position of the data inside the buffer</param>
        /// <param name="length">The length of the data to be sent</param>
        public void Send(byte[] data, int offset, int length)
        {
            // Sends length bytes starting at offset as one binary message.
            _webSocket.Send(data, offset, length);
        }

        /// <summary>
        /// Sends a non-blocking message
        /// </summary>
        /// <param name="segments">A collection of the data that should be sent</param>
        public void Send(IList<ArraySegment<byte>> segments)
        {
            // The segments are sent together as one message.
            _webSocket.Send(segments);
        }

        /// <summary>
        /// Performs clean closing handshake and then close the connection
        /// </summary>
        public void Close()
        {
            _webSocket.Close();
        }

        /// <summary>
        /// Performs clean closing handshake with the reason and then close the connection
        /// </summary>
        /// <param name="reason">reason for the closure</param>
        public void Close(string reason)
        {
            _webSocket.Close(reason);
        }

        /// <summary>
        /// Performs clean closing handshake and then close the connection
        /// </summary>
        /// <param name="statusCode">the status code for the closure. <see cref="StatusCodeConstants"/></param>
        /// <param name="reason">the reason for the closure</param>
        public void Close(int statusCode, string reason)
        {
            _webSocket.Close(statusCode, reason);
        }
        #endregion Socket Operations

        #region Socket Properties
        /// <summary>
        /// Gets or sets the flag which indicates whether enable auto sending ping after idle 5 seconds.
        /// Default is false
        /// </summary>
        public bool EnableAutoSendPing
        {
            // CWSIClientBase turns this on after creating a socket and off before dropping it.
            get { return _webSocket.EnableAutoSendPing; }
            set { _webSocket.EnableAutoSendPing = value; }
        }

        /// <summary>
        /// Gets or sets the interval of syncing websocket's cached commands by ping.
        /// Default is 3 seconds.
        /// </summary>
        public int AutoSendPingInterval
        {
            get { return _webSocket.AutoSendPingInterval; }
            set { _webSocket.AutoSendPingInterval = value; }
        }

        /// <summary>
        /// Gets the flag that indicates whether WebSocket4Net supports binary data frame in current platform.
        /// </summary>
        public bool SupportBinary
        {
            get { return _webSocket.SupportBinary; }
        }

        /// <summary>
        /// Gets the flag indicates whether the client/server handshake has been completed.
        /// </summary>
        public bool Handshaked
        {
            get { return _webSocket.Handshaked; }
        }

        /// <summary>
        /// Gets or sets the flag indicates whether the Nagle's algorithm is disabled.
        /// Default is true
        /// </summary>
        public bool NoDelay
        {
            get { return _webSocket.NoDelay; }
            set { _webSocket.NoDelay = value; }
        }

        /// <summary>
        /// Gets or sets the size of the receive buffer
        /// </summary>
        public int ReceiveBufferSize
        {
            get { return _webSocket.ReceiveBufferSize; }
            set { _webSocket.ReceiveBufferSize = value; }
        }

        /// <summary>
        /// Gets or sets the flag indicates whether a unstrusted certificate is accepted. Default is false
        /// </summary>
        public bool AllowUnstrustedCertificate
        {
            get { return _webSocket.Security.AllowUnstrustedCertificate; }
            set { _webSocket.Security.AllowUnstrustedCertificate = value; }
        }

        #endregion Socket Properties

        #region Socket Events
        /// <summary>
        /// Occurs when [opened].
        /// </summary>
        public event EventHandler Opened
        {
            // Events are forwarded to the inner socket, so removing a handler here detaches it
            // from that socket. ReloadWebSocket relies on this.
            add { _webSocket.Opened += value; }
            remove { _webSocket.Opened -= value; }
        }

        /// <summary>
        /// Occurs when [message received].
        /// </summary>
        public event EventHandler<MessageReceivedEventArgs> MessageReceived
        {
            add { _webSocket.MessageReceived += value; }
            remove { _webSocket.MessageReceived -= value; }
        }

        /// <summary>
        /// Occurs when [data received].
        /// </summary>
        public event EventHandler<DataReceivedEventArgs> DataReceived
        {
            add { _webSocket.DataReceived += value; }
            remove { _webSocket.DataReceived -= value; }
        }

        /// <summary>
        /// Occurs when [closed].
        /// </summary>
        public event EventHandler Closed
        {
            add { _webSocket.Closed += value; }
            remove { _webSocket.Closed -= value; }
        }

        /// <summary>
        /// Occurs when [error].
        /// </summary>
        public event EventHandler<SuperSocket.ClientEngine.ErrorEventArgs> Error
        {
            add { _webSocket.Error += value; }
            remove { _webSocket.Error -= value; }
        }
        #endregion Socket Events

        #region Dispose
        /// <summary>
        /// Releases unmanaged and - optionally - managed resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (_disposed) return;

            // The finalizer path leaves the inner socket alone, since it may already have been
            // finalized.
            if (disposing && _webSocket != null)
            {
                // Only an open socket gets a closing handshake before being disposed.
                if(_webSocket.State.Equals(WebSocketState.Open)) 
                    _webSocket.Close();

                _webSocket.Dispose();
            }

            // Set on both paths, so later calls return at once.
            _disposed = true;
        }

        ~CWSIWebSocketClient()
        {
            Dispose(false);
        }
        #endregion
    }
}
