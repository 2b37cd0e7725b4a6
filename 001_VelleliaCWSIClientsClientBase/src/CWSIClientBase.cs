using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi.Helpers;
using Vellelia.CWSI.Domain.CommonApi.Interfaces;
using Vellelia.CWSI.Infrastructure.Logging;
using WebSocket4Net;
using Timer = System.Timers.Timer;

namespace Vellelia.CWSI.Clients.ClientBase
{
    /// <summary>
    /// Base for CWSI clients. Derived classes implement Route, which receives every incoming binary
    /// message. It also receives failure messages built locally with ServerMethod.UndefinedServerMethod and a
    /// NotFound status.
    /// </summary>
    public abstract class CWSIClientBase : IConsumeServerApiAsync, IDisposable
    {
        /// <summary>
        /// These are plain multicast delegates rather than events, so the async methods can add
        /// one-shot handlers that remove themselves once the response is handled. Null means no
        /// request is waiting.
        /// </summary>
        public RoutingEventHandler GetServerClientListEventHandler;
        public RoutingEventHandler ConnectEventHandler;
        /// <summary>
        /// Static, yet assigned by every constructor, so all instances log through the logger of
        /// the most recently constructed client.
        /// </summary>
        protected static ICWSILogger Log;

        protected IWebSocketClient WebSocket;
        /// <summary>
        /// Holds sockets replaced during reconnects so that Dispose can dispose them.
        /// </summary>
        protected List<IWebSocketClient> DisconnectedClients;
        protected IDictionary<ClientMethod, Action<CWSIMessageArgs>> ClientMethodRoutes;
        protected IDictionary<ServerMethod, Action<CWSIMessageArgs>> ServerMethodRoutes;
        protected ICWSISerializer Serializer;
        protected bool Disposed;

        /// <summary>
        /// Set by Shutdown so the resulting Closed event does not start a reconnect.
        /// </summary>
        private bool _isShuttingDown;
        /// <summary>
        /// True from a detected disconnect until ReconnectTry ends the cycle. It keeps OnError from
        /// starting a second cycle.
        /// </summary>
        private bool _isReconnecting;
        /// <summary>
        /// Counts attempts in the current cycle and is reset to 0 when the cycle ends.
        /// </summary>
        private int _reconnectAttempts;
        private readonly Timer _reconnectTimer;
        /// <summary>
        /// Numbers the client-list requests. The server's reply carries the number back.
        /// </summary>
        private int _sequenceNumber;

        /// <summary>
        ///     This function routes messages received from the CWSI Server to the appropriate event handler
        /// </summary>
        /// <param name="args">Message</param>
        protected abstract void Route(CWSIMessageArgs args);

        #region ListClients

        /// <summary>
        ///     Sends a GetClients request to the server to fetch a list of all the connected clients
        /// </summary>
        /// <param name="sequenceNumber">The request's number, carried back by the reply</param>
        /// <param name="clientListRequest">These are the filtering parameters</param>
        private void SendGetServerClientListRequest(int sequenceNumber, ClientListRequest clientListRequest)
        {
            // ConnectionInfo must be set, either supplied or received in a connect response.
            // Otherwise reading ClientId throws, and GetServerClientListAsync returns a faulted
            // task.
            var messageMetadata = new MessageMetadata
            {
                ServerMethod = ServerMethod.GetServerClientList,
                SequenceNumber = sequenceNumber,
                SourceGuid = ConnectionInfo.ClientId,
                DestinationGuid = Guid.Empty
            };

            var message = Serializer.PackMessage(messageMetadata, clientListRequest);
            Send(message);
        }

        /// <summary>
        ///     This function is used to receive the list of clients from the server
        ///     This is an async response and will call the callback that was registered using the Request object
        /// </summary>
        /// <param name="messageArgs"></param>
        private void ReceiveGetServerClientListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Invoking a null delegate throws NullReferenceException. It is logged here when a
                // response arrives with no request waiting.
                GetServerClientListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetServerClientListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        ///     The callback that will be executed when the response is received from the server at a later time. This will set the
        ///     TaskSource finally.
        /// </summary>
        /// <param name="messageArgs"></param>
        /// <returns></returns>
        private ClientList GetServerClientListCallback(CWSIMessageArgs messageArgs)
        {
            return Serializer.GetPayload<ClientList>(messageArgs.Message);
        }

        /// <summary>
        ///     This function allows getting a list of clients connected to the server.
        /// </summary>
        /// <param name="clientListRequest">Parameters for filtration. Currently only supports search by Client Name.</param>
        /// <returns></returns>
        public Task<ClientList> GetServerClientListAsync(ClientListRequest clientListRequest)
        {
            return GetServerClientListAsync(clientListRequest, CancellationToken.None);
        }

        /// <summary>
        ///     This function allows getting a list of clients connected to the server. It can be cancelled by a CancellationToken
        ///     from the caller. This is the async-based function to the GetServerClientList event request
        /// </summary>
        /// <param name="clientListRequest">Parameters for filtration. Currently only supports search by Client Name.</param>
        /// <param name="cancellationToken">Used for cancellation of a task</param>
        /// <returns></returns>
        /// <exception cref="Exception"></exception>
        public Task<ClientList> GetServerClientListAsync(ClientListRequest clientListRequest,
            CancellationToken cancellationToken)
        {
            //Create the source for the Task
            var taskSource = TaskHelper.CreateSource<ClientList>();

            //Register the task with the Cancellation Token
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });

            // The handler is registered before the request is sent, so a quick response cannot
            // arrive before anyone listens. It takes only the reply that carries this request's
            // number, and leaves the others to the requests still waiting for theirs.
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                //Create the event handler (this will be called when the server sends the response and de-registers itself)
                RoutingEventHandler handler = null;
                // Declared null first so the lambda can refer to itself and unsubscribe after it
                // has run.
                handler =
                    (sender, args) =>
                    {
                        if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
                            taskSource,
                            args,
                            () =>
                            {
                                return GetServerClientListCallback(args);
                            },
                            () => { GetServerClientListEventHandler -= handler; });
                    };

                //Register the event handler
                GetServerClientListEventHandler += handler;

                //Send the request to the server
                SendGetServerClientListRequest(sequenceNumber, clientListRequest);
            }
            catch (Exception e)
            {
                // A failure while sending faults the task instead of throwing to the caller. The
                // handler registered above stays subscribed in that case.
                taskSource.SetException(e);
            }

            return taskSource.Task;
        }

        #endregion

        #region Connect

        /// <summary>
        ///     This function sends opens the connection with the CWSI Server
        /// </summary>
        private void SendConnectRequest()
        {
            // Only starts the socket connection. The task is completed when the server's connect
            // response is routed to ReceiveConnectResponse.
            WebSocket.Open();
        }

        /// <summary>
        ///     This function is used to receive the connect response from the server
        ///     This is an async response and will call the callback that was registered using the Request object
        /// </summary>
        /// <param name="messageArgs"></param>
        private void ReceiveConnectResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // As in ReceiveGetServerClientListResponse, a null delegate means no ConnectAsync
                // call is waiting.
                ConnectEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : ConnectEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        ///     The callback that will be executed when the response is received from the server at a later time. This will set the
        ///     TaskSource finally.
        /// </summary>
        /// <param name="messageArgs"></param>
        /// <returns></returns>
        private Status ConnectCallback(CWSIMessageArgs messageArgs)
        {
            // The connect response carries a ClientList whose single entry describes this client.
            // With no payload, the status is returned and ConnectionInfo is left unchanged.
            var clientList = Serializer.GetPayload<ClientList>(messageArgs.Message);
            if (clientList == null) return messageArgs.MessageMetadata.Status;

            // An empty list leaves ConnectionInfo unchanged. More than one entry makes
            // SingleOrDefault throw InvalidOperationException.
            var client = clientList.Clients.SingleOrDefault();

            // Setting ConnectionInfo here is what later makes OnClose reconnect instead of
            // reporting a failed connection.
            if (client != null)
                ConnectionInfo = new CWSIConnectionInfo(client);

            return messageArgs.MessageMetadata.Status;
        }

        /// <summary>
        ///     This function allows opening a websocket connection with the CWSI server asynchronously
        /// </summary>
        /// <returns></returns>
        public Task<Status> ConnectAsync()
        {
            return ConnectAsync(CancellationToken.None);
        }

        /// <summary>
        ///     This function allows opening a websocket connection with the CWSI server asynchronously with a CancellationToken
        /// </summary>
        /// <returns></returns>
        public Task<Status> ConnectAsync(CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<Status>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            try
            {
                RoutingEventHandler handler = null;
                handler =
                    (sender, args) =>
                    {
                        TaskHelper.TransferCompletion(taskSource, args, () => { return ConnectCallback(args); },
                            () => { ConnectEventHandler -= handler; });
                    };
                ConnectEventHandler += handler;
                // With the default socket client, Open does nothing while the socket is connecting
                // or open, so the task then waits for the next connect response.
                SendConnectRequest();
            }
            catch (Exception e)
            {
                taskSource.SetException(e);
            }

            return taskSource.Task;
        }

        #endregion

        #region Properties

        /// <summary>
        ///     This holds the websocket connection details which can be entered either via a ClientConfiguration or receiving a
        ///     ConnectResponse from the server
        /// </summary>
        public ICWSIClientConnectionInfo ConnectionInfo { get; set; }

        /// <summary>
        ///     This holds the clients Configuration for timeout, reconnection attempts, etc.
        /// </summary>
        public ICWSIClientConfiguration Configuration { get; private set; }

        #endregion Properties

        #region Constructor

        /// <summary>
        /// The base constructor for a CWSI client.
        /// </summary>
        /// <param name="configuration">Specify the configuration for the CWSI Server which the CWSI Client talks to.</param>
        /// <param name="serializer">Specify the serializer that the client will use. Typically Protoserializer.</param>
        /// <param name="webSocketClient">Do not specify anything here unless you want to unit test.</param>
        /// <param name="connectionInfo">The connection info for the CWSI Client. Can be supplied optionally or received after connect with server.</param>
        /// <param name="logger">Do not specify anything here unless you want to unit test.</param>
        protected CWSIClientBase(ICWSIClientConfiguration configuration, ICWSISerializer serializer,
            IWebSocketClient webSocketClient = null, ICWSIClientConnectionInfo connectionInfo = null,
            ICWSILogger logger = null)
        {
            Configuration = configuration;
            Serializer = serializer;
            ConnectionInfo = connectionInfo;

            DisconnectedClients = new List<IWebSocketClient>();
            ClientMethodRoutes = new Dictionary<ClientMethod, Action<CWSIMessageArgs>>();
            ServerMethodRoutes = new Dictionary<ServerMethod, Action<CWSIMessageArgs>>();

            InitializeWebSocket(configuration, webSocketClient);

            // The timer starts disabled, and only a detected disconnect enables it.
            // ReconnectTimeout is in seconds, e.g. 5 gives 5000 ms. It must yield a positive
            // interval, since System.Timers.Timer rejects zero or less.
            _reconnectTimer = new Timer
            {
                AutoReset = true,
                Interval = configuration.ReconnectTimeout*1000
            };
            _reconnectTimer.Elapsed += ReconnectTry;

            // Must run after ServerMethodRoutes is created, because it fills that dictionary.
            CompileServerRouter();

            Log = logger ?? LoggerFactory.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
        }

        /// <summary>
        /// Initializes the websocket using the ClientConfiguration object.
        /// </summary>
        /// <param name="configuration"></param>
        /// <param name="webSocketClient"></param>
        private void InitializeWebSocket(ICWSIClientConfiguration configuration, IWebSocketClient webSocketClient = null)
        {
            // A supplied client, e.g. a test double, replaces the real socket.
            WebSocket = webSocketClient ?? new CWSIWebSocketClient(configuration);
            WebSocket.Opened += OnOpen;
            WebSocket.Closed += OnClose;
            WebSocket.Error += OnError;
            WebSocket.DataReceived += OnBinary;

            // Certificates that fail validation are rejected.
            WebSocket.AllowUnstrustedCertificate = false;
            // Lets WebSocket4Net ping when idle so a dropped link is noticed.
            WebSocket.EnableAutoSendPing = true;
        }

        /// <summary>
        ///     Compiles a collection of callback methods which handle responses.
        /// </summary>
        private void CompileServerRouter()
        {
            // ServerMethod values ending in "Cb", other than the default value, name server
            // responses that get a route.
            var callbackList = Enum.GetValues(typeof (ServerMethod))
                .Cast<ServerMethod>()
                .Where(t => !t.Equals(default(ServerMethod)) && t.ToString().EndsWith("Cb"));


            foreach (var callback in callbackList)
            {
                // Takes the name up to the first "Cb". A value named ConnectCb gives "Connect" and
                // looks up ReceiveConnectResponse.
                var responseString = callback.ToString().Substring(0, callback.ToString().IndexOf("Cb", StringComparison.Ordinal));
                // The Receive...Response methods are private to CWSIClientBase, and GetMethod on a
                // derived type does not return a base type's private methods, hence the base type.
                // Clients must therefore derive directly from CWSIClientBase, or no route is
                // found.
                var type = GetType().BaseType; //parent type

                if (type == null) continue;

                //find instance method (name should be Receive<methodname>Response and takes in a CWSIMessageArgs as a parameter)
                var genericMethod =
                    type.GetMethod("Receive" + responseString + "Response",
                            BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy);

                // Values without a matching method are left unrouted.
                if (genericMethod == null) continue;

                // Compiled once into a delegate bound to this instance, so routing a message needs
                // no reflection.
                var param = Expression.Parameter(typeof (CWSIMessageArgs), "msgArgs");
                var lambda = Expression.Lambda<Action<CWSIMessageArgs>>
                (
                    Expression.Call(Expression.Constant(this), genericMethod, param),
                    param
                ).Compile();

                ServerMethodRoutes.Add(callback, lambda);
            }
        }

        #endregion Constructor

        #region Websocket Handlers

        /// <summary>
        ///     Open event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void OnOpen(object sender, EventArgs e)
        {
            // do nothing here
        }

        /// <summary>
        ///     Close event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void OnClose(object sender, EventArgs e)
        {
            //Connection closed before getting a connection response
            if (ConnectionInfo == null)
            {
                // The socket closed with no ConnectionInfo, so no connect response was received
                // and none was supplied. The close is reported as a failed connection through
                // Route rather than starting a reconnect. When ConnectionInfo was supplied to the
                // constructor, this branch never applies.
                var messageMetadata = new MessageMetadata
                {
                    ServerMethod = ServerMethod.UndefinedServerMethod,
                    Status = new Status()
                    {
                        Code = HttpStatusCode.NotFound,
                        Message = "Could not make the connection. Please check configuration."
                    }
                };

                var message = Serializer.PackNoPayloadMessage(messageMetadata);
                var messageArgs = new CWSIMessageArgs(messageMetadata, message, null, false, null);
                Route(messageArgs);
                return;
            }



            //Reload the connection and try to reconnect on the reconnect timer
            if (ConnectionInfo != null && !_isShuttingDown)
            {
                //Notify the client access of the disconnection
                OnReconnectEvent(sender, new ReconnectEventArgs(ConnectionInfo, ReconnectEventType.Disconnected));

                // The flag is set before reloading so that an Error raised meanwhile does not
                // start a second cycle. The new socket is not opened here; ReconnectTry opens it
                // on the first timer tick.
                _isReconnecting = true;
                ReloadWebSocket();
                _reconnectTimer.Enabled = true;
            }
        }

        /// <summary>
        ///     Error event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void OnError(object sender, EventArgs e)
        {
            //Log the error
            var errArgs = (SuperSocket.ClientEngine.ErrorEventArgs) e;
            // Errors are sorted by the underlying exception's message text. A message that matches
            // neither list is only logged.
            Log.Error(errArgs.Exception.Message);

            //Handle the disconnect error
            if (IsDisconnectError(errArgs.Exception.Message) && !_isReconnecting && (ConnectionInfo != null))
            {
                //Notify the client access of the disconnection
                OnReconnectEvent(sender, new ReconnectEventArgs(ConnectionInfo, ReconnectEventType.Disconnected));
                // Starts the same reconnect cycle as OnClose, but only when none is running and
                // ConnectionInfo is known.
                _isReconnecting = true;
                ReloadWebSocket();
                _reconnectTimer.Enabled = true;
            }
            //Handle the connection error
            else if (IsConnectError(errArgs.Exception.Message))
            {
                // A failed connection attempt is reported through Route like the early close in
                // OnClose, carrying the exception message.
                var messageMetadata = new MessageMetadata
                {
                    ServerMethod = ServerMethod.UndefinedServerMethod,
                    Status = new Status()
                    {
                        Code = HttpStatusCode.NotFound,
                        Message = errArgs.Exception.Message
                    }
                };

                var message = Serializer.PackNoPayloadMessage(messageMetadata);
                var messageArgs = new CWSIMessageArgs(messageMetadata, message, null, false, null);
                Route(messageArgs);
            }
        }

        /// <summary>
        ///     To validate the exception message
        /// </summary>
        /// <param name="message"></param>
        /// <returns></returns>
        private static bool IsDisconnectError(string message)
        {
            return message.Contains("An established connection was aborted") ||
                   message.Contains("forcibly closed");
        }

        /// <summary>
        ///     To validate the exception message
        /// </summary>
        /// <param name="message"></param>
        /// <returns></returns>
        private static bool IsConnectError(string message)
        {
            return message.Contains("actively refused") ||
                   message.Contains("No such host is known") ||
                   message.Contains("connection attempt failed");
        }

        /// <summary>
        /// This function invokes the Reconnect event handler to notify the event with the ReconnectEventArgs parameter
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void OnReconnectEvent(object sender, ReconnectEventArgs e)
        {
            if (NotifyReconnectEvent != null)
            {
                NotifyReconnectEvent.Invoke(sender, e);
            }
        }

        /// <summary>
        ///     Reloads the web socket
        /// </summary>
        private void ReloadWebSocket()
        {
            // Handlers are detached before Close, so the old socket's Closed and Error events no
            // longer reach OnClose or OnError and cannot start another reload.
            WebSocket.EnableAutoSendPing = false;
            WebSocket.Opened -= OnOpen;
            WebSocket.Closed -= OnClose;
            WebSocket.Error -= OnError;
            WebSocket.DataReceived -= OnBinary;
            WebSocket.Close();

            DisconnectedClients.Add(WebSocket);
            // At most one "Guid" header may exist, since SingleOrDefault throws on more. With
            // none, the default pair is returned and nothing is removed.
            var selectedCustomHeader = Configuration.CustomHeaders.SingleOrDefault(x => x.Key.Equals("Guid"));
            if (Configuration.CustomHeaders.Contains(selectedCustomHeader))
                Configuration.CustomHeaders.Remove(selectedCustomHeader);

            // Changes the header list on the shared Configuration itself, so the new socket sends
            // the current ClientId. ConnectionInfo is non-null here because both callers check it.
            Configuration.CustomHeaders.Add(new KeyValuePair<string, string>("Guid", ConnectionInfo.ClientId.ToString()));
            InitializeWebSocket(Configuration);
        }

        private void ReconnectTry(object sender, System.Timers.ElapsedEventArgs eventArgs)
        {
            // Disabled during the attempt so no further tick overlaps it, since Elapsed runs on a
            // thread-pool thread. It is re-enabled at the end unless the cycle stops.
            _reconnectTimer.Enabled = false;
            // Success is only seen on the tick after an attempt. With ReconnectAttempts 3 and
            // ReconnectTimeout 5, attempts start at 5, 10 and 15 s, and the 20 s tick reports
            // Reconnected or ReconnectFailed.
            if (_reconnectAttempts >= Configuration.ReconnectAttempts || WebSocket.Handshaked)
            {
                // Reset so the next disconnect gets a full set of attempts.
                _reconnectAttempts = 0;
                _isReconnecting = false;
                Log.Debug($"Reconnect halted : {(WebSocket.Handshaked ? "Connected" : "Exhausted Reconnect Attempts")}");
                OnReconnectEvent(this, WebSocket.Handshaked ? new ReconnectEventArgs(ConnectionInfo, ReconnectEventType.Reconnected) : new ReconnectEventArgs(ConnectionInfo, ReconnectEventType.ReconnectFailed));
                return;
            }

            _reconnectAttempts++;
            Log.Debug($"Reconnect attempt number {_reconnectAttempts}");

            //If we're trying to reconnect, wait for 100 milliseconds less than the reconnect delay timer and stop trying to connect
            var token = new CancellationTokenSource(TimeSpan.FromMilliseconds(Configuration.ReconnectTimeout*1000 - 100));
            // Not awaited. The outcome is read from Handshaked on the next tick.
            ConnectAsync(token.Token);
            _reconnectTimer.Enabled = true;
        }

        /// <summary>
        ///     Binary message event handler
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void OnBinary(object sender, EventArgs e)
        {
            var binaryArgs = (DataReceivedEventArgs) e;
            // Metadata is read from the same bytes, and the whole frame is kept so the payload can
            // be deserialized later.
            var messageArgs = new CWSIMessageArgs(Serializer.GetMessageMetadata(binaryArgs.Data), binaryArgs.Data, null, false, null);
            Route(messageArgs);
        }

        #endregion Websocket Handlers

        #region Core and Shutdown

        /// <summary>
        ///     Sends a serialized message to the server
        /// </summary>
        /// <param name="message"></param>
        protected void Send(byte[] message)
        {
            WebSocket.Send(message, 0, message.Length);
        }

        /// <summary>
        ///     This function closes the websocket connection with the Server.
        /// </summary>
        public void Shutdown()
        {
            // Set before Close so the resulting OnClose does not reconnect. If ConnectionInfo is
            // still null, that OnClose routes a failed-connection message.
            _isShuttingDown = true;
            WebSocket.Close();
        }

        /// <summary>
        ///     Dispose base
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            // Repeated calls do nothing.
            if (Disposed) return;

            // Other objects are touched only when called from Dispose, not from the finalizer.
            if (disposing)
            {
                if (WebSocket != null) WebSocket.Dispose();
                // Includes every socket replaced during reconnects.
                foreach (var dcClient in DisconnectedClients)
                {
                    dcClient.Dispose();
                }
                if (_reconnectTimer != null) _reconnectTimer.Dispose();
            }

            Disposed = true;
        }

        ~CWSIClientBase()
        {
            Dispose(false);
        }
        #endregion Core and Shutdown

        /// <summary>
        /// Raised with Disconnected when a drop is detected. It is raised again with
        /// Reconnected or ReconnectFailed from the timer thread when the cycle ends.
        /// </summary>
        public event EventHandler<ReconnectEventArgs> NotifyReconnectEvent;
    }
}
