/*
 * Sends consumer requests to a destination and hands each reply to a caller-supplied delegate, as
 * one half of the ConsumerClient partial class. Each operation has three private parts.
 * Send…Request builds a MessageMetadata header, serializes it with or without an entity, and sends
 * the bytes. Receive…Response is what Route calls through the delegate CompileRoutingExpressions
 * builds for a ClientMethod named after the operation plus "Cb", and it forwards the reply to the
 * matching public handler field; …Callback turns the reply into an ICWSIResponse. The async
 * wrappers draw a number from the shared _sequenceNumber, add a handler to the field, and only
 * then call Send, so a reply cannot arrive before its handler.
 */
using System;
using System.Dynamic;
using System.Threading;
using Vellelia.CWSI.Clients.ClientBase;
using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Entities;
using Vellelia.CWSI.Infrastructure.Security;
using ConsumerApiVersionInfo = Vellelia.CWSI.Domain.ClientApi.Entities.ApiVersionInfo;

namespace Vellelia.CWSI.Clients.Consumer
{
    public sealed partial class ConsumerClient : CWSIClientBase, IConsumerClientAsync
    {
        #region Event Handlers

        /// <summary>
        /// Public fields rather than events, so any caller can overwrite or null them at any time.
        /// Each Receive…Response method reads its field once at call time, and only the delegate
        /// assigned at that moment gets the response.
        /// </summary>
        public RoutingEventHandler GetClientInfoEventHandler;
        /// <summary>
        /// Every field in this block is a multicast delegate, so each pending request of one kind
        /// adds its own handler. With requests 7 and 8 both waiting, a reply carrying 8 runs both
        /// handlers: the one that captured 8 completes its task and unsubscribes, and the one
        /// holding 7 ignores it and stays subscribed.
        /// </summary>
        public RoutingEventHandler SetApiVersionEventHandler;
        public RoutingEventHandler GetCalibratorInfoListEventHandler;
        public RoutingEventHandler GetCalibratorInfoEventHandler;
        public RoutingEventHandler ReserveCalibratorEventHandler;
        public RoutingEventHandler ReleaseCalibratorEventHandler;
        public RoutingEventHandler GetCalibratorSettingsEventHandler;
        public RoutingEventHandler UpdateCalibratorSettingsEventHandler;
        public RoutingEventHandler SetCalibratorCommunicationEventHandler;
        public RoutingEventHandler GetCalibratorCommunicationEventHandler;
        /// <summary>
        /// Like the other fields, this one is invoked only from its Receive method; assigning it
        /// with = instead of += drops any handlers already waiting on earlier requests.
        /// </summary>
        public RoutingEventHandler GetCalibratorInstrumentListEventHandler;
        public RoutingEventHandler AddCalibratorInstrumentEventHandler;
        public RoutingEventHandler DeleteAllCalibratorInstrumentsEventHandler;
        public RoutingEventHandler GetCalibratorInstrumentEventHandler;
        public RoutingEventHandler UpdateCalibratorInstrumentEventHandler;
        public RoutingEventHandler DeleteCalibratorInstrumentEventHandler;
        public RoutingEventHandler GetCalibratorResultListEventHandler;
        public RoutingEventHandler GetCalibratorResultEventHandler;
        public RoutingEventHandler DeleteCalibratorResultEventHandler;
        public RoutingEventHandler GetCalibratorDataEventHandler;
        public RoutingEventHandler AddCalibratorDataEventHandler;
        public RoutingEventHandler DeleteCalibratorDataEventHandler;
        public RoutingEventHandler GetCalibratorFileListEventHandler;
        public RoutingEventHandler GetCalibratorFileEventHandler;
        public RoutingEventHandler AddCalibratorFileEventHandler;
        public RoutingEventHandler DeleteCalibratorFileEventHandler;
        public RoutingEventHandler DoesCalibratorInstrumentExistEventHandler;
        public RoutingEventHandler RefreshCalibratorInstrumentListEventHandler;
        public RoutingEventHandler GetCalibratorUserListEventHandler;
        public RoutingEventHandler GetCalibratorUserEventHandler;
        public RoutingEventHandler AddCalibratorUserEventHandler;
        public RoutingEventHandler UpdateCalibratorUserListEventHandler;
        public RoutingEventHandler DeleteCalibratorUserEventHandler;
        public RoutingEventHandler DoesCalibratorInstrumentWithResultExistEventHandler;
        public RoutingEventHandler SetCalibratorDatabaseInfoEventHandler;
        public RoutingEventHandler GetCalibratorReferenceListEventHandler;
        public RoutingEventHandler GetCalibratorReferenceEventHandler;
        public RoutingEventHandler AddCalibratorReferenceEventHandler;
        public RoutingEventHandler UpdateCalibratorReferenceEventHandler;
        public RoutingEventHandler UpdateCalibratorReferenceListEventHandler;
        /// <summary>
        /// DeleteCalibratorReferenceAsync adds its handler here before sending and removes it
        /// through the cleanup action it passes to TaskHelper.TransferCompletion, once the reply
        /// with its own sequence number arrives.
        /// </summary>
        public RoutingEventHandler DeleteCalibratorReferenceEventHandler;
        /// <summary>
        /// The list delete uses a separate field from the single-reference delete, so a reply to
        /// one kind never reaches the handlers waiting on the other.
        /// </summary>
        public RoutingEventHandler DeleteCalibratorReferenceListEventHandler;

        #endregion

        /// <summary>
        /// Shared by every async wrapper, which draws its request's number before it sends and
        /// completes its task only on the reply that carries that number back; Interlocked.Increment
        /// keeps concurrent callers from drawing the same number. The first request gets 1, and
        /// after int.MaxValue the value wraps to int.MinValue rather than throwing.
        /// </summary>
        private int _sequenceNumber;

        #region Request Senders

        #region Consumer

        #region GetClientInfo

        /// <summary>
        /// Takes only routing values and the secret, and sets no CalibratorId. The sequenceNumber
        /// passed in must be the one the caller's handler filters on, or the reply will never
        /// complete that caller's task.
        /// </summary>
        private void SendGetClientInfoRequest(int sequenceNumber, Guid destinationId, string secret)
        {
            // Every request carries the same six header fields. ClientMethod tells the far side
            // which operation to run, and SourceGuid/DestinationGuid route it through the message
            // server. Calibrator-scoped requests also set CalibratorId.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                ClientMethod = ClientMethod.GetClientInfo,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // Requests without a body go through PackNoPayloadMessage, so the metadata is the
            // whole message. Requests that carry an entity use PackMessage instead.
            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            // Send comes from CWSIClientBase. An exception from it or from packing is not caught
            // here, so it reaches the async wrapper's catch and faults that wrapper's task.
            this.Send(messageBytes);
        }

        /// <summary>
        /// Found only by reflection, as a non-public instance method named
        /// Receive{Operation}Response. Renaming it leaves the reply without a route, and a
        /// parameter list that CWSIMessageArgs cannot fill makes Expression.Call in the constructor
        /// throw.
        /// </summary>
        private void ReceiveGetClientInfoResponse(CWSIMessageArgs messageArgs)
        {
            // The handler field is read once, at the moment of the call; if it is null, the reply
            // reaches nobody and is only logged.
            try
            {
                // Catching NullReferenceException covers a handler that was never assigned or was
                // set to null after the request went out. The catch also swallows any
                // NullReferenceException thrown inside the handler itself, and that one is logged
                // with the same "de-registered" text.
                GetClientInfoEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                // The exception is logged and not rethrown, so Route returns normally and the
                // caller of Route sees no error.
                Log.Error("Event Handler : GetClientInfoEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Turns a routed GetClientInfo response into a typed result. The payload is deserialized
        /// whatever the status, so a failed status may come back with a default or partial
        /// ClientInfo. Callers should check Status before they use the value.
        /// </summary>
        private ICWSIResponse<ClientInfo> GetClientInfoCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The status comes from the header, which was decoded before routing; only the entity
            // is read here from the raw message bytes.
            ClientInfo clientInfo = Serializer.GetPayload<ClientInfo>(messageArgs.Message);

            // The status from the far side passes through unchanged. This layer maps no error
            // codes.
            return new CWSIResponse<ClientInfo>(metadata.Status, clientInfo);
        }

        #endregion GetClientInfo

        #region SetApiVersion

        /// <summary>
        /// The API version object is the only payload, and its type is the ClientApi
        /// ApiVersionInfo.
        /// </summary>
        private void SendSetApiVersionRequest(int sequenceNumber, Guid destinationId, string secret, ConsumerApiVersionInfo apiVersionInfo)
        {
            // Apart from CalibratorId, the header differs between operations only in ClientMethod.
            // A copied block that keeps the wrong ClientMethod sends a different operation under
            // this method's name.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                ClientMethod = ClientMethod.SetApiVersion,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // PackMessage serializes the header together with the version object. The
            // ConsumerApiVersionInfo alias at the top of the file fixes which ApiVersionInfo type
            // this parameter takes.
            byte[] messageBytes = Serializer.PackMessage(sendMetadata, apiVersionInfo);

            this.Send(messageBytes);
        }

        /// <summary>
        /// Runs for every SetApiVersion reply, whichever request it answers. Matching a reply to
        /// its request happens inside each handler through the sequence number, not here.
        /// </summary>
        private void ReceiveSetApiVersionResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                SetApiVersionEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                // A NullReferenceException thrown inside a subscribed handler lands here as well
                // and is logged with the same text, so the message alone does not show which case
                // occurred.
                Log.Error("Event Handler : SetApiVersionEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// A SetApiVersion response carries no payload that gets read, so only the status is
        /// returned.
        /// </summary>
        private ICWSIResponse SetApiVersionCallback(CWSIMessageArgs messageArgs)
        {
            // Any body the reply may carry is not read, so a caller gets only the header Status.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        #endregion SetApiVersion

        #region GetCalibratorInfoList

        /// <summary>
        /// No CalibratorId is set here. The list covers every calibrator reachable at
        /// destinationId.
        /// </summary>
        private void SendGetCalibratorInfoListRequest(int sequenceNumber, Guid destinationId, string secret)
        {
            // Every header built here passes the caller's secret through
            // HashBuilder.BuildHashForSecret, which runs again on every send. CallbackSecret is
            // taken from this client's Configuration, so it is the same for every request.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                ClientMethod = ClientMethod.GetCalibratorInfoList,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // No entity is sent. The ClientMethod and the routing fields alone tell the
            // destination what to return.
            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        /// <summary>
        /// Same forwarding pattern as the other Receive methods: one read of the field, then a
        /// logged NullReferenceException if nothing is assigned.
        /// </summary>
        private void ReceiveGetCalibratorInfoListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                GetCalibratorInfoListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorInfoListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// The payload type comes only from the generic argument here, so it must stay in step with
        /// what the destination sends for this ClientMethod.
        /// </summary>
        private ICWSIResponse<CalibratorInfoCollection> GetCalibratorInfoListCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // If the reply has no usable body, what ends up in calibratorInfoList depends on how
            // GetPayload handles that, and CWSIResponse takes the value as it is.
            CalibratorInfoCollection calibratorInfoList = Serializer.GetPayload<CalibratorInfoCollection>(messageArgs.Message);

            return new CWSIResponse<CalibratorInfoCollection>(metadata.Status, calibratorInfoList);
        }

        #endregion GetCalibratorInfoList

        #region GetCalibratorInfo

        /// <summary>
        /// From here on, every request is addressed to one calibrator through CalibratorId, on top
        /// of destinationId. Both must identify the same endpoint for the request to be routed
        /// correctly.
        /// </summary>
        private void SendGetCalibratorInfoRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // calibratorId is placed in the header as passed. Nothing in this method checks it for
            // null or empty.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.GetCalibratorInfo,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        /// <summary>
        /// The args are forwarded untouched. Decoding the CalibratorInfo waits until a handler
        /// calls GetCalibratorInfoCallback, so a reply that no handler claims is never
        /// deserialized.
        /// </summary>
        private void ReceiveGetCalibratorInfoResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                GetCalibratorInfoEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorInfoEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// The async wrappers hand a …Callback like this one to TaskHelper.TransferCompletion, and
        /// that call is where the typed result is built.
        /// </summary>
        private ICWSIResponse<CalibratorInfo> GetCalibratorInfoCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            CalibratorInfo calibratorInfo = Serializer.GetPayload<CalibratorInfo>(messageArgs.Message);

            return new CWSIResponse<CalibratorInfo>(metadata.Status, calibratorInfo);
        }

        #endregion GetCalibratorInfo

        #region ReserveCalibrator

        /// <summary>
        /// Reserve and Release send only the calibrator id. Whether the caller holds the
        /// reservation is reported back through the response Status alone.
        /// </summary>
        private void SendReserveCalibratorRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // Besides the calibrator id, the only identity in the request is SourceGuid, which is
            // read from ConnectionInfo.ClientId each time a request is sent.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.ReserveCalibrator,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        private void ReceiveReserveCalibratorResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                ReserveCalibratorEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                // If nothing listens, the outcome of the reservation is only logged, and the
                // caller cannot learn whether the calibrator was reserved.
                Log.Error("Event Handler : ReserveCalibratorEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// A reservation result is a status only. Nothing in this client records which calibrators
        /// it has reserved.
        /// </summary>
        private ICWSIResponse ReserveCalibratorCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;

            // The Status goes back unchanged, so the status codes that mean reserved or refused
            // are whatever the destination sends.
            return new CWSIResponse(metadata.Status);
        }

        #endregion ReserveCalibrator

        #region ReleaseCalibrator

        /// <summary>
        /// Nothing here checks that a reserve was sent first. Whether a release is accepted is
        /// reported only in the reply's Status.
        /// </summary>
        private void SendReleaseCalibratorRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.ReleaseCalibrator,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // Like Reserve, the release is packed without an entity; the header alone names the
            // operation and the calibrator.
            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        private void ReceiveReleaseCalibratorResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                ReleaseCalibratorEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                // As with Reserve, a missing handler leaves the release outcome visible only in
                // the log.
                Log.Error("Event Handler : ReleaseCalibratorEventHandler de-registered before response received.");
            }
        }

        private ICWSIResponse ReleaseCalibratorCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;

            return new CWSIResponse(metadata.Status);
        }

        #endregion ReleaseCalibrator

        #region GetCalibratorSettings

        /// <summary>
        /// Reads the calibrator's settings; the reply carries a Settings object that
        /// GetCalibratorSettingsCallback decodes.
        /// </summary>
        private void SendGetCalibratorSettingsRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.GetCalibratorSettings,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        private void ReceiveGetCalibratorSettingsResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                GetCalibratorSettingsEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorSettingsEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// The same Settings type is sent by UpdateCalibratorSettings, so a caller can read
        /// settings, change them and send the object back.
        /// </summary>
        private ICWSIResponse<Settings> GetCalibratorSettingsCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            Settings settings = Serializer.GetPayload<Settings>(messageArgs.Message);

            return new CWSIResponse<Settings>(metadata.Status, settings);
        }

        #endregion GetCalibratorSettings

        #region UpdateCalibratorSettings

        /// <summary>
        /// The full Settings object is sent as the payload, and the response gives back only a
        /// status, not the updated settings.
        /// </summary>
        private void SendUpdateCalibratorSettingsRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, Settings settings)
        {
            // The header matches the read request except for ClientMethod; the settings themselves
            // travel only in the payload.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.UpdateCalibratorSettings,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // The Settings object is packed with the header into one message, so the whole object
            // goes in every update, not only changed fields.
            byte[] messageBytes = Serializer.PackMessage(sendMetadata, settings);

            this.Send(messageBytes);
        }

        private void ReceiveUpdateCalibratorSettingsResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // A handler here sees only the status reply; the settings that were sent are not
                // echoed back in messageArgs.
                UpdateCalibratorSettingsEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : UpdateCalibratorSettingsEventHandler de-registered before response received.");
            }
        }

        private ICWSIResponse UpdateCalibratorSettingsCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;

            return new CWSIResponse(metadata.Status);
        }

        #endregion UpdateCalibratorSettings

        #region SetCalibratorCommunication

        /// <summary>
        /// Sends the Communication object as the payload. To read the value the calibrator now
        /// uses, issue GetCalibratorCommunication separately.
        /// </summary>
        private void SendSetCalibratorCommunicationRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, Communication communication)
        {
            // CalibratorId picks the calibrator, and the Communication object in the payload
            // carries the values to apply.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.SetCalibratorCommunication,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // Packed the same way as UpdateCalibratorSettings: header and entity together in one
            // message.
            byte[] messageBytes = Serializer.PackMessage(sendMetadata, communication);

            this.Send(messageBytes);
        }

        private void ReceiveSetCalibratorCommunicationResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // The same RoutingEventHandler signature serves both set and get replies; which
                // payload a handler may decode depends only on which field it was added to.
                SetCalibratorCommunicationEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : SetCalibratorCommunicationEventHandler de-registered before response received.");
            }
        }

        private ICWSIResponse SetCalibratorCommunicationCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;

            return new CWSIResponse(metadata.Status);
        }

        #endregion SetCalibratorCommunication

        #region GetCalibratorCommunication

        /// <summary>
        /// The read counterpart of SetCalibratorCommunication, sent with no body.
        /// </summary>
        private void SendGetCalibratorCommunicationRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.GetCalibratorCommunication,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        private void ReceiveGetCalibratorCommunicationResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                GetCalibratorCommunicationEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorCommunicationEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Returns the same Communication type that SetCalibratorCommunication sends, so a value
        /// can be read, changed and sent back.
        /// </summary>
        private ICWSIResponse<Communication> GetCalibratorCommunicationCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            Communication communication = Serializer.GetPayload<Communication>(messageArgs.Message);

            return new CWSIResponse<Communication>(metadata.Status, communication);
        }

        #endregion GetCalibratorCommunication

        #region GetCalibratorInstrumentList

        /// <summary>
        /// Asks for every instrument on one calibrator; no paging or filter fields are set in the
        /// header.
        /// </summary>
        private void SendGetCalibratorInstrumentListRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.GetCalibratorInstrumentList,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        private void ReceiveGetCalibratorInstrumentListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Each handler on this field receives the whole instrument list reply, whichever
                // request it answers.
                GetCalibratorInstrumentListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorInstrumentListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// The list reply decodes as an InstrumentCollection, while an add reply decodes as a
        /// single InstrumentCollectionItem; the callbacks must keep these types apart.
        /// </summary>
        private ICWSIResponse<InstrumentCollection> GetCalibratorInstrumentListCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            InstrumentCollection instruments = Serializer.GetPayload<InstrumentCollection>(messageArgs.Message);

            return new CWSIResponse<InstrumentCollection>(metadata.Status, instruments);
        }

        #endregion GetCalibratorInstrumentList

        #region AddCalibratorInstrument

        /// <summary>
        /// Sends a single Instrument. The response payload is an InstrumentCollectionItem, not the
        /// Instrument that was sent, so any identifiers the far side assigns come from the
        /// response.
        /// </summary>
        private void SendAddCalibratorInstrumentRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, Instrument instrument)
        {
            // Only the calibrator is named in the header; which instrument to add is defined
            // entirely by the Instrument payload.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.AddCalibratorInstrument,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // The Instrument is serialized together with the header; the response is read later
            // with a different type, InstrumentCollectionItem.
            byte[] messageBytes = Serializer.PackMessage(sendMetadata, instrument);

            this.Send(messageBytes);
        }

        private void ReceiveAddCalibratorInstrumentResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // A handler on this field may see replies to several concurrent adds, which it
                // tells apart only by the sequence number in MessageMetadata.
                AddCalibratorInstrumentEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : AddCalibratorInstrumentEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserializes the added item from the response. On a failed status the payload may be
        /// absent, and the result then holds whatever GetPayload produces for a missing body.
        /// </summary>
        private ICWSIResponse<InstrumentCollectionItem> AddCalibratorInstrumentCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // Decodes as InstrumentCollectionItem, not Instrument. Changing the type here without
            // the same change on the destination makes the decode read the wrong shape.
            InstrumentCollectionItem instrumentItem = Serializer.GetPayload<InstrumentCollectionItem>(messageArgs.Message);

            return new CWSIResponse<InstrumentCollectionItem>(metadata.Status, instrumentItem);
        }

        #endregion AddCalibratorInstrument

        #region DeleteAllCalibratorInstruments

        /// <summary>
        /// Carries no filter or payload. Every instrument on the given calibrator is targeted, and
        /// the result is reported only as a status.
        /// </summary>
        private void SendDeleteAllCalibratorInstrumentsRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // A call with only a calibrator id removes every instrument on it. No confirmation
            // step or count check comes before the send.
            MessageMetadata sendMetadata = new MessageMetadata
            {
                CalibratorId = calibratorId,
                ClientMethod = ClientMethod.DeleteAllCalibratorInstruments,
                SourceGuid = ConnectionInfo.ClientId,
                SequenceNumber = sequenceNumber,
                DestinationGuid = destinationId,
                Secret = HashBuilder.BuildHashForSecret(secret),
                CallbackSecret = Configuration.Secret
            };

            // Packed without a body like the read requests, even though it changes data;
            // ClientMethod is the only difference that makes it a delete.
            byte[] messageBytes = Serializer.PackNoPayloadMessage(sendMetadata);

            this.Send(messageBytes);
        }

        private void ReceiveDeleteAllCalibratorInstrumentsResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                DeleteAllCalibratorInstrumentsEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                // If the handler is gone, the delete may still have happened on the destination,
                // but its status is only logged here.
                Log.Error("Event Handler : DeleteAllCalibratorInstrumentsEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Only the status shows whether the delete succeeded. No count of removed instruments is
        /// returned.
        /// </summary>
        private ICWSIResponse DeleteAllCalibratorInstrumentsCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;

            // The status is passed through unchanged, so the only way a caller can tell success
            // from failure is to read it.
            return new CWSIResponse(metadata.Status);
        }

        #endregion DeleteAllCalibratorInstruments

        #endregion

        #endregion
    }
}
