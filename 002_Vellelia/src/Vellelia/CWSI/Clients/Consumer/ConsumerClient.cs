namespace Vellelia.CWSI.Clients.Consumer
{
    using System;
    using System.Threading;
    using Vellelia.CWSI.Clients.ClientBase;
    using Vellelia.CWSI.Domain.ClientApi;
    using Vellelia.CWSI.Domain.ClientApi.Entities;
    using Vellelia.CWSI.Domain.ClientApi.Interfaces;
    using Vellelia.CWSI.Domain.CommonApi;
    using Vellelia.CWSI.Domain.CommonApi.Entities;
    using Vellelia.CWSI.Infrastructure.Security;
    using Instrument = Vellelia.CWSI.Domain.ClientApi.Entities.Instrument;
    using Result = Vellelia.CWSI.Domain.ClientApi.Entities.Result;

    /// <summary>
    /// The Consumer client.
    /// </summary>
    public sealed partial class ConsumerClient : CWSIClientBase, IConsumerClientAsync
    {
        #region Private Methods

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the instrument data from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="instrumentId">The instrument Id</param>
        private void SendGetCalibratorInstrumentRequest(
            int sequenceNumber,
            Guid destinationId,
            string secret,
            string calibratorId,
            string instrumentId)
        {
            // Only CalibratorId and InstrumentId are set among the target ids, so ResultId and
            // FileId keep their defaults. The calibrator relies on ClientMethod to tell which ids
            // matter.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   InstrumentId = instrumentId,
                                   ClientMethod = ClientMethod.GetCalibratorInstrument,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // A get request carries no body, so only the metadata is packed.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with an instrument.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorInstrumentResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which the catch below turns into a log entry instead of letting it escape the
                // receive path. A NullReferenceException thrown from inside a subscribed handler
                // is caught here as well and logged with the same text.
                this.GetCalibratorInstrumentEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorInstrumentEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built instrument response</returns>
        private ICWSIResponse<Instrument> GetCalibratorInstrumentCallback(CWSIMessageArgs messageArgs)
        {
            // Status is taken from the reply metadata, not from the payload, so a failed request
            // still yields a response object.
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The payload is deserialised whatever the Status is. What it holds on a non-success
            // status depends on what the calibrator sent back.
            var instrument = Serializer.GetPayload<Instrument>(messageArgs.Message);
            return new CWSIResponse<Instrument>(metadata.Status, instrument);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to update the instrument data on a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="instrumentId">The instrument Id</param>
        /// <param name="instrument">The instrument</param>
        private void SendUpdateCalibratorInstrumentRequest(
            int sequenceNumber,
            Guid destinationId,
            string secret,
            string calibratorId,
            string instrumentId,
            Instrument instrument)
        {
            // This has the same shape as the get request except for ClientMethod. The instrument
            // travels as the payload rather than in the metadata.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   InstrumentId = instrumentId,
                                   ClientMethod = ClientMethod.UpdateCalibratorInstrument,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // Unlike the get and delete requests, this one packs the instrument as a payload
            // alongside the metadata.
            byte[] message = Serializer.PackMessage(metadata, instrument);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveUpdateCalibratorInstrumentResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // The event is raised on the same path as the get, and only the status is
                // meaningful for an update. A missing handler is logged in the same way.
                this.UpdateCalibratorInstrumentEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : UpdateCalibratorInstrumentEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse UpdateCalibratorInstrumentCallback(CWSIMessageArgs messageArgs)
        {
            // An update reply carries only a status; no payload is read.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to delete the instrument from the calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="instrumentId">The instrument Id</param>
        private void SendDeleteCalibratorInstrumentRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, string instrumentId)
        {
            // A delete sends only ids. The instrument is identified by CalibratorId together with
            // InstrumentId.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   InstrumentId = instrumentId,
                                   ClientMethod = ClientMethod.DeleteCalibratorInstrument,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a delete request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveDeleteCalibratorInstrumentResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.DeleteCalibratorInstrumentEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : DeleteCalibratorInstrumentEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse DeleteCalibratorInstrumentCallback(CWSIMessageArgs messageArgs)
        {
            // A delete reply carries only a status.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the result list data from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        private void SendGetCalibratorResultListRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // A list request names only the calibrator; InstrumentId, ResultId and FileId stay
            // unset.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.GetCalibratorResultList,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a list request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the results.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorResultListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.GetCalibratorResultListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorResultListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built result response</returns>
        private ICWSIResponse<ResultCollection> GetCalibratorResultListCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The whole list arrives as one ResultCollection payload, and no paging is done here.
            var resultCollection = Serializer.GetPayload<ResultCollection>(messageArgs.Message);
            return new CWSIResponse<ResultCollection>(metadata.Status, resultCollection);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the result data from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="resultId">The result Id</param>
        private void SendGetCalibratorResultRequest(
            int sequenceNumber,
            Guid destinationId,
            string secret,
            string calibratorId,
            string resultId)
        {
            // ResultId, not InstrumentId, selects the target here, and the other id fields stay
            // unset.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ResultId = resultId,
                                   ClientMethod = ClientMethod.GetCalibratorResult,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a get request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the result.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorResultResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.GetCalibratorResultEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorResultEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built result response</returns>
        private ICWSIResponse<Result> GetCalibratorResultCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // Result here is the alias for the ClientApi entity given in the using directives, not
            // any other type with the same name.
            var result = Serializer.GetPayload<Result>(messageArgs.Message);
            return new CWSIResponse<Result>(metadata.Status, result);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to delete the result from the calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="resultId">The result Id</param>
        private void SendDeleteCalibratorResultRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, string resultId)
        {
            // The result to delete is picked by CalibratorId together with ResultId.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ResultId = resultId,
                                   ClientMethod = ClientMethod.DeleteCalibratorResult,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a delete request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveDeleteCalibratorResultResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.DeleteCalibratorResultEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : DeleteCalibratorResultEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse DeleteCalibratorResultCallback(CWSIMessageArgs messageArgs)
        {
            // A delete reply carries only a status.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the calibrator data from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        private void SendGetCalibratorDataRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // Calibrator data is addressed by CalibratorId alone.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.GetCalibratorData,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a get request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the calibrator data.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorDataResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.GetCalibratorDataEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorDataEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built response</returns>
        private ICWSIResponse<Data> GetCalibratorDataCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The payload is deserialised whatever the Status is, as in the other get replies.
            var data = Serializer.GetPayload<Data>(messageArgs.Message);
            return new CWSIResponse<Data>(metadata.Status, data);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to add the calibrator data from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="data">The data</param>
        private void SendAddCalibratorDataRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, Data data)
        {
            // Add uses the same metadata as get data, and only ClientMethod tells them apart.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.AddCalibratorData,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // The data to add is packed as the payload.
            byte[] message = Serializer.PackMessage(metadata, data);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveAddCalibratorDataResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.AddCalibratorDataEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : AddCalibratorDataEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse AddCalibratorDataCallback(CWSIMessageArgs messageArgs)
        {
            // An add-data reply carries only a status, unlike add-file, which returns an item.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to delete the calibrator data from the calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        private void SendDeleteCalibratorDataRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // Deleting calibrator data is addressed by CalibratorId alone, with no item id.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.DeleteCalibratorData,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a delete request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveDeleteCalibratorDataResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.DeleteCalibratorDataEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : DeleteCalibratorDataEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse DeleteCalibratorDataCallback(CWSIMessageArgs messageArgs)
        {
            // A delete reply carries only a status.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the calibrator file list.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        private void SendGetCalibratorFileListRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // The file list is addressed by CalibratorId alone; FileId stays unset.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.GetCalibratorFileList,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a list request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the file list.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorFileListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.GetCalibratorFileListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorFileListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built response</returns>
        private ICWSIResponse<FileCollection> GetCalibratorFileListCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The list arrives as a single FileCollection payload.
            var data = Serializer.GetPayload<FileCollection>(messageArgs.Message);
            return new CWSIResponse<FileCollection>(metadata.Status, data);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the calibrator file.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="fileId">The file ID</param>
        private void SendGetCalibratorFileRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, string fileId)
        {
            // FileId selects the file, and InstrumentId and ResultId stay unset.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   FileId = fileId,
                                   ClientMethod = ClientMethod.GetCalibratorFile,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a get request; the file contents come back in the reply.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the file.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorFileResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.GetCalibratorFileEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorFileEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built response</returns>
        private ICWSIResponse<File> GetCalibratorFileCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The whole file is deserialised from the one reply message.
            var data = Serializer.GetPayload<File>(messageArgs.Message);
            return new CWSIResponse<File>(metadata.Status, data);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to add the calibrator file from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="file">The file</param>
        private void SendAddCalibratorFileRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, File file)
        {
            // No FileId is set, because the file being added travels in the payload instead.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.AddCalibratorFile,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // The file is packed as the payload, so the message size grows with the file.
            byte[] message = Serializer.PackMessage(metadata, file);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveAddCalibratorFileResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.AddCalibratorFileEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : AddCalibratorFileEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse<FileCollectionItem> AddCalibratorFileCallback(CWSIMessageArgs messageArgs)
        {
            // Unlike the other add and delete replies, this one carries a payload as well as a
            // status.
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The reply payload is a FileCollectionItem describing the stored file, not the file
            // itself.
            var fileItem = Serializer.GetPayload<FileCollectionItem>(messageArgs.Message);
            return new CWSIResponse<FileCollectionItem>(metadata.Status, fileItem);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to delete the calibrator file from the calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="fileId">The file ID</param>
        private void SendDeleteCalibratorFileRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, string fileId)
        {
            // The file to delete is picked by CalibratorId together with FileId.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   FileId = fileId,
                                   ClientMethod = ClientMethod.DeleteCalibratorFile,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a delete request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveDeleteCalibratorFileResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.DeleteCalibratorFileEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : DeleteCalibratorFileEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse DeleteCalibratorFileCallback(CWSIMessageArgs messageArgs)
        {
            // A delete reply carries only a status.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message asking whether an instrument
        /// matching the given one exists on a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        /// <param name="instrument">The instrument</param>
        private void SendDoesCalibratorInstrumentExistRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId, Instrument instrument)
        {
            // No InstrumentId is set; the instrument to match is sent whole in the payload
            // instead.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.DoesCalibratorInstrumentExist,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // The instrument is packed as the payload so the calibrator can compare it with what
            // it holds.
            var message = Serializer.PackMessage<Instrument>(metadata, instrument);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the response of the request.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        private void ReceiveDoesCalibratorInstrumentExistResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.DoesCalibratorInstrumentExistEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : DoesCalibratorInstrumentExistEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse<Instrument> DoesCalibratorInstrumentExistCallback(CWSIMessageArgs messageArgs)
        {
            // The answer is not a bool. Callers read the Status together with the instrument
            // returned.
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The payload is the matching instrument from the calibrator, which may differ from
            // the one sent.
            var matchingInstrument = Serializer.GetPayload<Instrument>(messageArgs.Message);
            return new CWSIResponse<Instrument>(metadata.Status, matchingInstrument);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to refresh the instrument list on a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        private void SendRefreshCalibratorInstrumentListRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // A refresh is addressed by CalibratorId alone and carries no instrument ids.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.RefreshCalibratorInstrumentList,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a refresh request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the status of the request.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveRefreshCalibratorInstrumentListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.RefreshCalibratorInstrumentListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : RefreshCalibratorInstrumentListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        /// <returns>The message response</returns>
        private ICWSIResponse RefreshCalibratorInstrumentListCallback(CWSIMessageArgs messageArgs)
        {
            // A refresh reply carries only a status; the refreshed list itself is not returned
            // here.
            return new CWSIResponse(messageArgs.MessageMetadata.Status);
        }

        /// <summary>
        /// Creates the MessageMetadata and sends a request message to get the user data from a calibrator.
        /// </summary>
        /// <param name="destinationId">The calibrator GUID</param>
        /// <param name="secret">The calibrator secret</param>
        /// <param name="calibratorId">The calibrator Id</param>
        private void SendGetCalibratorUserListRequest(int sequenceNumber, Guid destinationId, string secret, string calibratorId)
        {
            // The user list is addressed by CalibratorId alone.
            var metadata = new MessageMetadata
                               {
                                   CalibratorId = calibratorId,
                                   ClientMethod = ClientMethod.GetCalibratorUserList,
                                   SourceGuid = this.ConnectionInfo.ClientId,
                                   SequenceNumber = sequenceNumber,
                                   DestinationGuid = destinationId,
                                   Secret = HashBuilder.BuildHashForSecret(secret),
                                   CallbackSecret = this.Configuration.Secret
                               };

            // There is no body for a list request.
            byte[] message = Serializer.PackNoPayloadMessage(metadata);
            this.Send(message);
        }

        /// <summary>
        /// Calls back the caller with the user data.
        /// </summary>
        /// <param name="messageArgs">The arguments</param>
        private void ReceiveGetCalibratorUserListResponse(CWSIMessageArgs messageArgs)
        {
            try
            {
                // Raising the event with no subscribed handler throws NullReferenceException,
                // which is caught and logged below.
                this.GetCalibratorUserListEventHandler(this, messageArgs);
            }
            catch (NullReferenceException)
            {
                Log.Error("Event Handler : GetCalibratorUserListEventHandler de-registered before response received.");
            }
        }

        /// <summary>
        /// Deserialises the message received and constructs a response message.
        /// </summary>
        /// <param name="messageArgs">The message arguments</param>
        /// <returns>A ready built user list response</returns>
        private ICWSIResponse<UserCollection> GetCalibratorUserListCallback(CWSIMessageArgs messageArgs)
        {
            MessageMetadata metadata = messageArgs.MessageMetadata;
            // The users arrive as one UserCollection payload, deserialised whatever the Status is.
            var users = Serializer.GetPayload<UserCollection>(messageArgs.Message);
            return new CWSIResponse<UserCollection>(metadata.Status, users);
        }

        #endregion
    }
}
