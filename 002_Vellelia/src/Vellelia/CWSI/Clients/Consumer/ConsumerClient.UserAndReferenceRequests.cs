/*
 * Sends calibrator user, reference, database-info and instrument-with-result requests and turns
 * their responses into results, and wraps some of these exchanges as awaitable tasks. Each Send
 * method fills a MessageMetadata with the calibrator id, an operation code, this client's id, a
 * sequence number, the destination, the hashed secret and the callback secret, then packs it with
 * or without a payload and sends it. Each Receive method passes an incoming response to the
 * matching event and logs it if nobody is subscribed. Each Callback method builds a result from
 * the response status and, for the Get operations, a deserialized payload. The async methods
 * connect these steps through the shared sequence counter: they subscribe a handler that waits for
 * their own sequence number, send the request, and complete a task with the callback's result.
 */
#pragma warning disable CS1591 // Missing XML comment for publicly visible type or member
namespace Vellelia.CWSI.Clients.Consumer
{
    using System;
    using System.Net.Sockets;
    using System.Threading;

    using Vellelia.CWSI.Clients.ClientBase;
    using Vellelia.CWSI.Domain.CommonApi;
    using Vellelia.CWSI.Domain.ClientApi;
    using Vellelia.CWSI.Domain.ClientApi.Entities;
    using Vellelia.CWSI.Domain.ClientApi.Interfaces;
    using Vellelia.CWSI.Domain.CommonApi.Entities;
    using Vellelia.CWSI.Infrastructure.Security;
    using Vellelia.CWSI.Domain.CommonApi.Helpers;
    using System.Threading.Tasks;

    public sealed partial class ConsumerClient : CWSIClientBase, IConsumerClientAsync
    {
		/// <summary>
		/// Only the metadata goes out for this request, because the calibrator and user ids travel
		/// as metadata fields. The sequenceNumber is the value the async wrapper's handler compares
		/// against, so it must match the number that wrapper reserved.
		/// </summary>
		private void SendGetCalibratorUserRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, string userId)
		{
			// The caller's secret is hashed by HashBuilder before it goes into the message.
			// CallbackSecret is taken unchanged from this client's Configuration.
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				UserId = userId,
				ClientMethod = ClientMethod.GetCalibratorUser,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackNoPayloadMessage(messageMetadata);

			// The reply is not awaited here; it comes back later through
			// ReceiveGetCalibratorUserResponse.
			this.Send(messageData);
		}

		/// <summary>
		/// When no subscriber is attached, the event is null and Invoke throws
		/// NullReferenceException. That exception is caught and logged, so the response is dropped
		/// and the receive path keeps running. A NullReferenceException raised inside a subscriber
		/// is also caught here and logged with the same text.
		/// </summary>
		private void ReceiveGetCalibratorUserResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.GetCalibratorUserEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : GetCalibratorUserEventHandler de-registered before response received.");
			}
		}

		/// <summary>
		/// The status comes from the metadata, and the User is deserialized from the raw message
		/// bytes. The two parts are read independently of each other.
		/// </summary>
		private ICWSIResponse<User> GetCalibratorUserCallback(CWSIMessageArgs messageArgs)
		{
			var metadata = messageArgs.MessageMetadata;
			var payload = Serializer.GetPayload<User>(messageArgs.Message);

			return new CWSIResponse<User>(metadata.Status, payload);
		}

		/// <summary>
		/// Unlike the get and delete requests, this request sets no UserId in the metadata. The
		/// user's data travels only in the serialized User payload.
		/// </summary>
		private void SendAddCalibratorUserRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, User user)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.AddCalibratorUser,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, user);

			this.Send(messageData);
		}

		/// <summary>
		/// Same dispatch rule as the other Receive methods: with no subscriber, the reply is logged
		/// and discarded.
		/// </summary>
		private void ReceiveAddCalibratorUserResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.AddCalibratorUserEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : AddCalibratorUserEventHandler de-registered before response received.");
			}
		}

		/// <summary>
		/// An add reply carries no payload, so the caller gets only the status.
		/// </summary>
		private ICWSIResponse AddCalibratorUserCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// The whole UserCollection is serialized as the payload of one message. Its size therefore
		/// grows with the number of users.
		/// </summary>
		private void SendUpdateCalibratorUserListRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, UserCollection userCollection)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.UpdateCalibratorUserList,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, userCollection);

			this.Send(messageData);
		}

		private void ReceiveUpdateCalibratorUserListResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.UpdateCalibratorUserListEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : UpdateCalibratorUserListEventHandler de-registered before response received.");
			}
		}

		/// <summary>
		/// Only the status of the list update is returned; the collection is not echoed back.
		/// </summary>
		private ICWSIResponse UpdateCalibratorUserListCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// This delete request is shaped like the get request: the UserId goes in the metadata and
		/// no payload is sent.
		/// </summary>
		private void SendDeleteCalibratorUserRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, string userId)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				UserId = userId,
				ClientMethod = ClientMethod.DeleteCalibratorUser,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackNoPayloadMessage(messageMetadata);

			this.Send(messageData);
		}

		private void ReceiveDeleteCalibratorUserResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.DeleteCalibratorUserEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : DeleteCalibratorUserEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse DeleteCalibratorUserCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// The Instrument travels as the payload. The callback below returns only a status, so the
		/// answer to the existence check reaches the caller through that status alone.
		/// </summary>
		private void SendDoesCalibratorInstrumentWithResultExistRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, Instrument instrument)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.DoesCalibratorInstrumentWithResultExist,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, instrument);

			this.Send(messageData);
		}

		private void ReceiveDoesCalibratorInstrumentWithResultExistResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.DoesCalibratorInstrumentWithResultExistEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : DoesCalibratorInstrumentWithResultExistEventHandler de-registered before response received.");
			}
		}

		/// <summary>
		/// No payload is read from this reply, even though the request carried one.
		/// </summary>
		private ICWSIResponse DoesCalibratorInstrumentWithResultExistCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// The DatabaseInfo object is serialized as the payload, addressed to the calibrator named
		/// in the metadata.
		/// </summary>
		private void SendSetCalibratorDatabaseInfoRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, DatabaseInfo databaseInfo)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.SetCalibratorDatabaseInfo,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, databaseInfo);

			this.Send(messageData);
		}

		private void ReceiveSetCalibratorDatabaseInfoResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.SetCalibratorDatabaseInfoEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : SetCalibratorDatabaseInfoEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse SetCalibratorDatabaseInfoCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// No reference id is set, so the request targets the calibrator's reference list as a
		/// whole.
		/// </summary>
		private void SendGetCalibratorReferenceListRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.GetCalibratorReferenceList,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackNoPayloadMessage(messageMetadata);

			this.Send(messageData);
		}

		private void ReceiveGetCalibratorReferenceListResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.GetCalibratorReferenceListEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : GetCalibratorReferenceListEventHandler de-registered before response received.");
			}
		}

		/// <summary>
		/// The payload is deserialized as a ReferenceCollection and returned together with the
		/// reply's status.
		/// </summary>
		private ICWSIResponse<ReferenceCollection> GetCalibratorReferenceListCallback(CWSIMessageArgs messageArgs)
		{
			var metadata = messageArgs.MessageMetadata;
			var payload = Serializer.GetPayload<ReferenceCollection>(messageArgs.Message);

			return new CWSIResponse<ReferenceCollection>(metadata.Status, payload);
		}

		/// <summary>
		/// The ReferenceId is set in the metadata to pick the single reference that the get request
		/// asks for.
		/// </summary>
		private void SendGetCalibratorReferenceRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, string referenceId)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ReferenceId = referenceId,
				ClientMethod = ClientMethod.GetCalibratorReference,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackNoPayloadMessage(messageMetadata);

			this.Send(messageData);
		}

		private void ReceiveGetCalibratorReferenceResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.GetCalibratorReferenceEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : GetCalibratorReferenceEventHandler de-registered before response received.");
			}
		}

		/// <summary>
		/// Same shape as the list callback, but the payload is read as a single Reference.
		/// </summary>
		private ICWSIResponse<Reference> GetCalibratorReferenceCallback(CWSIMessageArgs messageArgs)
		{
			var metadata = messageArgs.MessageMetadata;
			var payload = Serializer.GetPayload<Reference>(messageArgs.Message);

			return new CWSIResponse<Reference>(metadata.Status, payload);
		}

		/// <summary>
		/// As with adding a user, no ReferenceId is set here. The reference travels only as the
		/// payload.
		/// </summary>
		private void SendAddCalibratorReferenceRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, Reference reference)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.AddCalibratorReference,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, reference);

			this.Send(messageData);
		}

		private void ReceiveAddCalibratorReferenceResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.AddCalibratorReferenceEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : AddCalibratorReferenceEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse AddCalibratorReferenceCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// This is the only request in the group that carries both an id in the metadata and an
		/// object payload. The ReferenceId names the target, and the Reference holds the new data.
		/// </summary>
		private void SendUpdateCalibratorReferenceRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, string referenceId, Reference reference)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ReferenceId = referenceId,
				ClientMethod = ClientMethod.UpdateCalibratorReference,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, reference);

			this.Send(messageData);
		}

		private void ReceiveUpdateCalibratorReferenceResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.UpdateCalibratorReferenceEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : UpdateCalibratorReferenceEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse UpdateCalibratorReferenceCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// The full ReferenceCollection is sent in one message, matching the user-list update.
		/// </summary>
		private void SendUpdateCalibratorReferenceListRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, ReferenceCollection referenceCollection)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.UpdateCalibratorReferenceList,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackMessage(messageMetadata, referenceCollection);

			this.Send(messageData);
		}

		private void ReceiveUpdateCalibratorReferenceListResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.UpdateCalibratorReferenceListEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : UpdateCalibratorReferenceListEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse UpdateCalibratorReferenceListCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// The ReferenceId in the metadata names the reference to delete, and no payload is
		/// attached.
		/// </summary>
		private void SendDeleteCalibratorReferenceRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId, string referenceId)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ReferenceId = referenceId,
				ClientMethod = ClientMethod.DeleteCalibratorReference,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackNoPayloadMessage(messageMetadata);

			this.Send(messageData);
		}

		private void ReceiveDeleteCalibratorReferenceResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.DeleteCalibratorReferenceEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : DeleteCalibratorReferenceEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse DeleteCalibratorReferenceCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// Only the calibrator id is sent, so the request covers the calibrator's whole reference
		/// list.
		/// </summary>
		private void SendDeleteCalibratorReferenceListRequest(int sequenceNumber, System.Guid destinationId, string secret, string calibratorId)
		{
			var messageMetadata = new MessageMetadata
			{
				CalibratorId = calibratorId,
				ClientMethod = ClientMethod.DeleteCalibratorReferenceList,
				SourceGuid = this.ConnectionInfo.ClientId,
				SequenceNumber = sequenceNumber,
				DestinationGuid = destinationId,
				Secret = HashBuilder.BuildHashForSecret(secret),
				CallbackSecret = this.Configuration.Secret,
			};

			var messageData = Serializer.PackNoPayloadMessage(messageMetadata);

			this.Send(messageData);
		}

		private void ReceiveDeleteCalibratorReferenceListResponse(CWSIMessageArgs messageArgs)
		{
			try
			{
				this.DeleteCalibratorReferenceListEventHandler.Invoke(this, messageArgs);
			}
			catch(NullReferenceException)
			{
				Log.Error("Event Handler : DeleteCalibratorReferenceListEventHandler de-registered before response received.");
			}
		}

		private ICWSIResponse DeleteCalibratorReferenceListCallback(CWSIMessageArgs messageArgs)
		{
			var messageMetadata = messageArgs.MessageMetadata;

			return new CWSIResponse(
				messageMetadata.Status);
		}

		/// <summary>
		/// Convenience overload that can never be cancelled, because it passes
		/// CancellationToken.None.
		/// </summary>
		public Task<ICWSIResponse<ClientInfo>> GetClientInfoAsync(System.Guid destinationId, string secret)
		{
			return this.GetClientInfoAsync(destinationId, secret, CancellationToken.None);
		}

		/// <summary>
		/// Turns the event-based request/response exchange into a Task that completes when the
		/// reply with this call's sequence number arrives.
		/// </summary>
		public Task<ICWSIResponse<ClientInfo>> GetClientInfoAsync(System.Guid destinationId, string secret, CancellationToken cancellationToken)
		{
			// The returned Task belongs to this completion source. The matching handler, the
			// cancellation callback or the catch block below completes it.
			var completion = TaskHelper.CreateSource<ICWSIResponse<ClientInfo>>();

			// Cancelling the token cancels the Task. TrySetCanceled is used so that a cancel
			// arriving after completion has no effect instead of throwing.
			cancellationToken.Register(() =>
			{
				completion.TrySetCanceled();
			});

			// Interlocked.Increment gives concurrent calls distinct numbers from the counter that
			// all async operations share. For example, if the counter is 41, this call gets 42 and
			// waits only for a reply whose metadata carries 42.
			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				// The handler is declared first and assigned after, so that the lambda can refer
				// to itself when it unsubscribes.
				RoutingEventHandler handler = null;
			
				handler = (sender, args) =>
                {
            		// Replies that belong to other pending calls fail the sequence check and are
            		// ignored. For a match, TransferCompletion receives the callback that builds
            		// the result and an action that removes this handler from the event.
            		if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
                        completion,
                        args,
                        () => this.GetClientInfoCallback(args),
                        () => this.GetClientInfoEventHandler -= handler);
                };

				// The handler is subscribed before the request is sent, so a reply that arrives
				// quickly cannot slip past it.
				this.GetClientInfoEventHandler += handler;

				this.SendGetClientInfoRequest(sequenceNumber, destinationId, secret);
			}
			catch(Exception exn)
			{
				// A failure while subscribing or sending faults the returned Task instead of
				// throwing to the caller synchronously.
				completion.SetException(exn);
			}

			return completion.Task;
		}

		/// <summary>
		/// Convenience overload with no cancellation; it passes CancellationToken.None.
		/// </summary>
		public Task<ICWSIResponse> SetApiVersionAsync(System.Guid destinationId, string secret, ApiVersionInfo apiVersionInfo)
		{
			return this.SetApiVersionAsync(destinationId, secret, apiVersionInfo, CancellationToken.None);
		}

		/// <summary>
		/// Same flow as GetClientInfoAsync, except that the ApiVersionInfo is passed on to the send
		/// step. The result carries a status only.
		/// </summary>
		public Task<ICWSIResponse> SetApiVersionAsync(System.Guid destinationId, string secret, ApiVersionInfo apiVersionInfo, CancellationToken cancellationToken)
		{
			var completion = TaskHelper.CreateSource<ICWSIResponse>();

			cancellationToken.Register(() =>
			{
				completion.TrySetCanceled();
			});

			// This draws from the same shared counter as the other async calls, so its number
			// cannot collide with theirs.
			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
			
				handler = (sender, args) =>
                {
            		// As above, only the reply carrying this call's sequence number completes the
            		// Task and unsubscribes the handler.
            		if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
                        completion,
                        args,
                        () => this.SetApiVersionCallback(args),
                        () => this.SetApiVersionEventHandler -= handler);
                };

				this.SetApiVersionEventHandler += handler;

				this.SendSetApiVersionRequest(sequenceNumber, destinationId, secret, apiVersionInfo);
			}
			catch(Exception exn)
			{
				completion.SetException(exn);
			}

			return completion.Task;
		}

		/// <summary>
		/// Convenience overload that forwards with CancellationToken.None, so the returned Task can
		/// never be cancelled.
		/// </summary>
		public Task<ICWSIResponse<CalibratorInfoCollection>> GetCalibratorInfoListAsync(System.Guid destinationId, string secret)
		{
			return this.GetCalibratorInfoListAsync(destinationId, secret, CancellationToken.None);
		}
    }
}
