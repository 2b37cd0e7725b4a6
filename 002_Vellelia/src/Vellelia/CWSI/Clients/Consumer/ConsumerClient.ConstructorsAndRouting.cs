/*
 * Turns delete-calibrator-reference requests into tasks and dispatches incoming messages to their
 * handlers. Each async call takes a new sequence number, attaches a handler to the matching
 * routing event and only then sends the request. The handler reacts only to replies that carry the
 * same sequence number, and hands TaskHelper.TransferCompletion the callback plus an action that
 * detaches it. The constructor builds a table of compiled delegates that Route uses for
 * client-to-client messages; server-method messages go through ServerMethodRoutes instead.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Domain.CommonApi.Helpers;
using Vellelia.CWSI.Domain.CommonApi.Interfaces;
using Vellelia.CWSI.Infrastructure.Serialization;
using Vellelia.CWSI.Clients.ClientBase;

namespace Vellelia.CWSI.Clients.Consumer
{
    /// <summary>
    /// Asynchronous client implementation for consumer systems, to talk with a server (web service).
    /// </summary>

    public sealed partial class ConsumerClient : CWSIClientBase, IConsumerClientAsync
    {
        /// <summary>
        /// Requests deleting of the given calibrator reference
        /// </summary>
        public Task<ICWSIResponse> DeleteCalibratorReferenceAsync(Guid destinationId, string secret,
                                                                  string calibratorId, string referenceId)
        {
            return DeleteCalibratorReferenceAsync(destinationId, secret, calibratorId, referenceId, CancellationToken.None);
        }

        /// <summary>
        /// Requests deleting of the given calibrator reference
        /// </summary>
        public Task<ICWSIResponse> DeleteCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId, CancellationToken cancellationToken)
        {
            // The task source is the only result holder; the handler, the cancellation callback
            // and the catch block all complete this one instance.
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>(null);

            // Cancellation only tries to cancel the task: it does not detach the handler or
            // withdraw the sent request, and TrySetCanceled does nothing if a reply already
            // completed the task.
            cancellationToken.Register(() => taskSource.TrySetCanceled());

            // Interlocked.Increment gives concurrent callers distinct numbers; past int.MaxValue
            // it wraps to int.MinValue, so numbers stay distinct only until the counter comes
            // round again.
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                // Declaring the handler as null first lets the lambda refer to itself in the
                // detach action passed to TransferCompletion.
                RoutingEventHandler handler = null;
                handler = (sender, args) =>
                    {
                        // Many pending requests can share one event, so replies carrying another
                        // request's sequence number are ignored here.
                        if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args,
                                                      () => DeleteCalibratorReferenceCallback(args),
                                                      () => DeleteCalibratorReferenceEventHandler -= handler
                            );
                    };

                // Subscribing before sending means a reply that arrives at once still finds the
                // handler.
                DeleteCalibratorReferenceEventHandler += handler;
                SendDeleteCalibratorReferenceRequest(sequenceNumber, destinationId, secret, calibratorId, referenceId);
            }
            catch (Exception e)
            {
                // A failure while subscribing or sending faults the returned task instead of
                // throwing to the caller.
                taskSource.SetException(e);
            }

            return taskSource.Task;
        }

        /// <summary>
        /// Requests deleting of all calibrator references
        /// </summary>
        public Task<ICWSIResponse> DeleteCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId)
        {
            return DeleteCalibratorReferenceListAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Requests deleting of all calibrator references
        /// </summary>
        public Task<ICWSIResponse> DeleteCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId,
                                                                      CancellationToken cancellationToken)
        {
            // Same pattern as the single-reference delete, but for the whole list of one
            // calibrator; both the event and the callback are list-specific.
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>(null);

            cancellationToken.Register(() => taskSource.TrySetCanceled());

            // Shares the counter with every other request, so list and single deletes never get
            // the same number while it has not wrapped.
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) =>
                    {
                        // Only the reply whose sequence number matches completes this task.
                        if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args,
                                                      () => DeleteCalibratorReferenceListCallback(args),
                                                      () => DeleteCalibratorReferenceListEventHandler -= handler
                            );
                    };
                DeleteCalibratorReferenceListEventHandler += handler;
                SendDeleteCalibratorReferenceListRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception e)
            {
                taskSource.SetException(e);
            }

            return taskSource.Task;
        }

        /// <summary>
        /// Consumer client constructor
        /// </summary>
        public ConsumerClient(ICWSIClientConfiguration configuration) : this(configuration, new ProtobufNetSerializer(configuration.ServerApiVersion))
        {
        }

        /// <summary>
        /// Consumer client constructor
        /// </summary>
        public ConsumerClient(ICWSIClientConfiguration configuration, ICWSISerializer serializer, IWebSocketClient webSocketClient = null,
                              ICWSIClientConnectionInfo connectionInfo = null, ICWSILogger logger = null)
            : base(configuration, serializer, webSocketClient, connectionInfo, logger)
        {
            // Route depends on the ClientMethodRoutes table filled here.
            CompileRoutingExpressions();
        }

        /// <summary>
        /// Called when a MessageReceived event has been done
        /// </summary>
        protected override void Route(CWSIMessageArgs args)
        {
            var serverMethod = args.MessageMetadata.ServerMethod;

            // A defined server method takes precedence; only messages without one are treated as
            // client-to-client.
            if (!serverMethod.Equals(ServerMethod.UndefinedServerMethod))
            {
                // Unlike the client-method branch below, this uses direct indexing with no
                // TryGetValue fallback.
                ServerMethodRoutes[args.MessageMetadata.ServerMethod](args);
            }
            else
            {
                // Client methods with no ReceiveXResponse method have no entry in
                // ClientMethodRoutes and fall through to the checks below.
                if (ClientMethodRoutes.TryGetValue(args.MessageMetadata.ClientMethod, out var routeMethod))
                {
                    routeMethod.Invoke(args);
                }
                else if (args.MessageMetadata.ClientMethod == ClientMethod.UndefinedClientMethod && ConnectEventHandler is RoutingEventHandler connect)
                {
                    // A failed connection that OnClose or OnError reports ends the pending connect.
                    connect(this, args);
                }
                else
                {
                    // The numeric ID is printed in invariant culture, or as "Null Value" when
                    // ClientMethodId is null.
                    Log.Error($"Received a Client to Client message with unknown ClientMethod {args.MessageMetadata.ClientMethodId?.ToString(CultureInfo.InvariantCulture) ?? "Null Value"}");
                }
            }
        }

        /// <summary>
        /// Called when consumer client disposing.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Repeated calls are no-ops, so the socket is disposed at most once.
            if (Disposed)
            {
                return;
            }

            // The socket is released only when disposing is true; with false, Disposed is still
            // set but the socket is left alone.
            if (disposing && !ReferenceEquals(WebSocket, null))
            {
                WebSocket.Dispose();
            }

            Disposed = true;
        }

        private void CompileRoutingExpressions()
        {
            // Only client method values whose names end in "Cb" get routes; UndefinedClientMethod
            // is excluded explicitly.
            var methods = Enum.GetValues(typeof(ClientMethod))
                    .Cast<ClientMethod>()
                .Where(t => !t.Equals(ClientMethod.UndefinedClientMethod) && t.ToString().EndsWith("Cb"));

            foreach (var method in methods)
            {
                // For a value named "FooCb" this yields "Foo"; IndexOf takes the first "Cb", so an
                // earlier "Cb" in the name would cut it there.
                var methodName =
                    method.ToString()
                          .Substring(0, method.ToString().IndexOf("Cb", StringComparison.Ordinal));

                // Looks for a non-public instance method named ReceiveFooResponse; values with no
                // such method get no route and are skipped.
                var methodInfo = this.GetType().GetMethod($"Receive{methodName}Response", BindingFlags.NonPublic | BindingFlags.Instance);
                if (!ReferenceEquals(methodInfo, null))
                {
                    var parameters = Expression.Parameter(typeof(CWSIMessageArgs), "msgArgs");
                    // The target is bound as a constant, so each delegate calls this client
                    // instance only.
                    var callExpression = Expression.Call(Expression.Constant(this), methodInfo, parameters);
                    var callMethodExpression = Expression.Lambda<Action<CWSIMessageArgs>>(callExpression, parameters);

                    // Compiling once at construction lets Route make a direct delegate call per
                    // message instead of a reflective Invoke.
                    var callMethodIl = callMethodExpression.Compile();

                    // Dictionary Add throws on a key already present.
                    ClientMethodRoutes.Add(method, callMethodIl);
                }
            }
        }

        /// <summary>
        /// The explicit interface members expose the base class's ConnectionInfo and Configuration
        /// through IConsumerClientAsync.
        /// </summary>
        ICWSIClientConnectionInfo IConsumerClientAsync.ConnectionInfo => ConnectionInfo;

        ICWSIClientConfiguration IConsumerClientAsync.Configuration => Configuration;
    }
}
