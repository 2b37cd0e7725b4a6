/*
 * Turns each request and reply exchange of the consumer client into a Task that callers can await.
 * Every operation has two overloads, and the shorter one passes CancellationToken.None to the full
 * one. The full overload makes a task source and hooks the token to it. It then draws a fresh
 * number from the shared _sequenceNumber counter, attaches a handler to that operation's event and
 * only then sends the request. When the event carries the matching number, the handler hands the
 * arguments, the operation's callback and its own unsubscribe step to
 * TaskHelper.TransferCompletion. The caller gets the task at once, and it finishes later, when the
 * event is raised or the token fires.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using Vellelia.CWSI.Clients.ClientBase;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Helpers;

namespace Vellelia.CWSI.Clients.Consumer
{
	// This file contains methods that provide task-based asynchronous operation over the event-based methods.
	public sealed partial class ConsumerClient : CWSIClientBase, IConsumerClientAsync, IConsumeClientApiAsync, IConsumeServerApiAsync, IDisposable
	{
		/// <inheritdoc/>
		public Task<ICWSIResponse> RefreshCalibratorInstrumentListAsync(
			Guid destinationId,
			string secret,
			string calibratorId)
		{
			// CancellationToken.None can never be cancelled, so the cancellation callback
			// registered in the full overload never runs for calls made through this one.
			return this.RefreshCalibratorInstrumentListAsync(destinationId, secret, calibratorId, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> RefreshCalibratorInstrumentListAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		CancellationToken cancellationToken)
		{
			// The caller awaits the task behind this source. Below it is handed to three places
			// that may complete it: the cancellation callback, the reply handler through
			// TransferCompletion, and the catch block.
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			// TrySetCanceled is used because a reply may already have completed the task when the
			// token fires; then the call just returns false and the earlier result stands. A token
			// that is already cancelled runs this callback at once, inside Register.
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			// The reply carries the request's sequence number back, so the handler takes only the
			// reply to this call and leaves those to other pending calls of the same operation.
			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			// Setup steps that can throw sit inside this try, so their failures reach the caller
			// through the returned task and not as a synchronous throw from a Task-returning
			// method.
			try
			{
				// The local is declared as null first so that the lambda below can capture it and
				// pass a step that removes this same handler from the event; C# does not let a
				// local be read inside its own initializer.
				RoutingEventHandler handler = null;
				// For example, with calls numbered 5 and 6 in flight, a reply numbered 6 runs both
				// handlers, but only the second passes it on. For a match, TransferCompletion
				// receives the task source, the event arguments, a step that runs
				// RefreshCalibratorInstrumentListCallback on those arguments, and a step that
				// detaches this handler.
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.RefreshCalibratorInstrumentListCallback(args),
					() => RefreshCalibratorInstrumentListEventHandler -= handler); };

				// The handler is attached before the send so that a reply raised quickly, even
				// before the send call returns, still finds it. In the reverse order such a reply
				// could be missed, and the task would wait until the token fired.
				RefreshCalibratorInstrumentListEventHandler += handler;
				// The sequence number goes out with the request, and the reply is matched on it;
				// the other arguments are forwarded unchanged.
				this.SendRefreshCalibratorInstrumentListRequest(sequenceNumber, destinationId, secret, calibratorId);
			}
			catch (Exception exc)
			{
				// A failure while attaching or sending faults the returned task with the original
				// exception, so awaiting the task rethrows it.
				taskSource.SetException(exc);
			}

			// This returns while the request is still pending. The task completes later, on
			// whichever thread raises the event or fires the token.
			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<UserCollection>> GetCalibratorUserListAsync(
			Guid destinationId,
			string secret,
			string calibratorId)
		{
			return this.GetCalibratorUserListAsync(destinationId, secret, calibratorId, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<UserCollection>> GetCalibratorUserListAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		CancellationToken cancellationToken)
		{
			// The generic argument fixes the payload type of the result, here a UserCollection, so
			// the typed response from the callback must match ICWSIResponse<UserCollection>.
			TaskCompletionSource<ICWSIResponse<UserCollection>> taskSource = TaskHelper.CreateSource<ICWSIResponse<UserCollection>>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			// _sequenceNumber is one counter shared by every operation in this class, so numbers
			// are unique across operations and not counted per operation. Interlocked.Increment
			// stops concurrent callers from drawing the same value, and after int.MaxValue it
			// wraps to int.MinValue.
			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				// Matching replies go to GetCalibratorUserListCallback; replies with other numbers
				// raised on GetCalibratorUserListEventHandler pass through this handler untouched.
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.GetCalibratorUserListCallback(args),
					() => GetCalibratorUserListEventHandler -= handler); };

				GetCalibratorUserListEventHandler += handler;
				this.SendGetCalibratorUserListRequest(sequenceNumber, destinationId, secret, calibratorId);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<User>> GetCalibratorUserAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			string userId)
		{
			return this.GetCalibratorUserAsync(destinationId, secret, calibratorId, userId, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<User>> GetCalibratorUserAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		string userId,
		CancellationToken cancellationToken)
		{
			// The result is ICWSIResponse<User>, a single user, where the list call above yields a
			// UserCollection.
			TaskCompletionSource<ICWSIResponse<User>> taskSource = TaskHelper.CreateSource<ICWSIResponse<User>>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.GetCalibratorUserCallback(args),
					() => GetCalibratorUserEventHandler -= handler); };

				GetCalibratorUserEventHandler += handler;
				// Compared with the list request, userId is the one extra argument, and it is
				// passed straight to the send after calibratorId.
				this.SendGetCalibratorUserRequest(sequenceNumber, destinationId, secret, calibratorId, userId);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> AddCalibratorUserAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			User user)
		{
			return this.AddCalibratorUserAsync(destinationId, secret, calibratorId, user, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> AddCalibratorUserAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		User user,
		CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.AddCalibratorUserCallback(args),
					() => AddCalibratorUserEventHandler -= handler); };

				AddCalibratorUserEventHandler += handler;
				// The User object goes to the send as given, with no checks in this method. Any
				// exception the send throws for it lands in the catch below and faults the task.
				this.SendAddCalibratorUserRequest(sequenceNumber, destinationId, secret, calibratorId, user);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> UpdateCalibratorUserListAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			UserCollection userCollection)
		{
			return this.UpdateCalibratorUserListAsync(destinationId, secret, calibratorId, userCollection, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> UpdateCalibratorUserListAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			UserCollection userCollection,
			CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.UpdateCalibratorUserListCallback(args),
					() => UpdateCalibratorUserListEventHandler -= handler); };

				UpdateCalibratorUserListEventHandler += handler;
				// The whole UserCollection goes out in one request, and the task reports a single
				// response for it, not one per user.
				this.SendUpdateCalibratorUserListRequest(sequenceNumber, destinationId, secret, calibratorId, userCollection);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> DeleteCalibratorUserAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			string userId)
		{
			return this.DeleteCalibratorUserAsync(destinationId, secret, calibratorId, userId, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> DeleteCalibratorUserAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		string userId,
		CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				// Delete identifies the user by id only. This handler differs from the add and
				// update handlers only in the callback it runs and the event it detaches from.
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.DeleteCalibratorUserCallback(args),
					() => DeleteCalibratorUserEventHandler -= handler); };

				DeleteCalibratorUserEventHandler += handler;
				this.SendDeleteCalibratorUserRequest(sequenceNumber, destinationId, secret, calibratorId, userId);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> DoesCalibratorInstrumentWithResultExistAsync(
				Guid destinationId,
				string secret,
				string calibratorId,
				Instrument instrument
			)
		{
			return this.DoesCalibratorInstrumentWithResultExistAsync(destinationId, secret, calibratorId, instrument, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> DoesCalibratorInstrumentWithResultExistAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		Instrument instrument,
		CancellationToken cancellationToken)
		{
			// Unlike the Get methods, the result type here has no generic payload, even though the
			// operation asks a question.
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.DoesCalibratorInstrumentWithResultExistCallback(args),
					() => DoesCalibratorInstrumentWithResultExistEventHandler -= handler); };

				DoesCalibratorInstrumentWithResultExistEventHandler += handler;
				// The instrument object is forwarded whole, together with calibratorId, to the
				// send.
				this.SendDoesCalibratorInstrumentWithResultExistRequest(sequenceNumber, destinationId, secret, calibratorId, instrument);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> SetCalibratorDatabaseInfoAsync(
				Guid destinationId,
				string secret,
				string calibratorId,
				DatabaseInfo databaseInfo
			)
		{
			return this.SetCalibratorDatabaseInfoAsync(destinationId, secret, calibratorId, databaseInfo, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> SetCalibratorDatabaseInfoAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		DatabaseInfo databaseInfo,
		CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.SetCalibratorDatabaseInfoCallback(args),
					() => SetCalibratorDatabaseInfoEventHandler -= handler); };

				SetCalibratorDatabaseInfoEventHandler += handler;
				// databaseInfo is forwarded as is. Every Send method called here takes the
				// sequence number as its first argument, ahead of destinationId and secret.
				this.SendSetCalibratorDatabaseInfoRequest(sequenceNumber, destinationId, secret, calibratorId, databaseInfo);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<ReferenceCollection>> GetCalibratorReferenceListAsync(
			Guid destinationId,
			string secret,
			string calibratorId)
		{
			return this.GetCalibratorReferenceListAsync(destinationId, secret, calibratorId, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<ReferenceCollection>> GetCalibratorReferenceListAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		CancellationToken cancellationToken)
		{
			// Reference operations use the same shape, each with its own event, callback and send
			// method. This one returns the list, typed as ReferenceCollection.
			TaskCompletionSource<ICWSIResponse<ReferenceCollection>> taskSource = TaskHelper.CreateSource<ICWSIResponse<ReferenceCollection>>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.GetCalibratorReferenceListCallback(args),
					() => GetCalibratorReferenceListEventHandler -= handler); };

				GetCalibratorReferenceListEventHandler += handler;
				this.SendGetCalibratorReferenceListRequest(sequenceNumber, destinationId, secret, calibratorId);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<Reference>> GetCalibratorReferenceAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			string referenceId)
		{
			return this.GetCalibratorReferenceAsync(destinationId, secret, calibratorId, referenceId, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse<Reference>> GetCalibratorReferenceAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		string referenceId,
		CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse<Reference>> taskSource = TaskHelper.CreateSource<ICWSIResponse<Reference>>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				// Matching replies go to GetCalibratorReferenceCallback, which is run only through
				// TransferCompletion and never directly from this method.
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.GetCalibratorReferenceCallback(args),
					() => GetCalibratorReferenceEventHandler -= handler); };

				GetCalibratorReferenceEventHandler += handler;
				this.SendGetCalibratorReferenceRequest(sequenceNumber, destinationId, secret, calibratorId, referenceId);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> AddCalibratorReferenceAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			Reference reference)
		{
			return this.AddCalibratorReferenceAsync(destinationId, secret, calibratorId, reference, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> AddCalibratorReferenceAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		Reference reference,
		CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.AddCalibratorReferenceCallback(args),
					() => AddCalibratorReferenceEventHandler -= handler); };

				AddCalibratorReferenceEventHandler += handler;
				// The Reference object is forwarded without checks; a null reference reaches the
				// send unchanged.
				this.SendAddCalibratorReferenceRequest(sequenceNumber, destinationId, secret, calibratorId, reference);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> UpdateCalibratorReferenceAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			string referenceId,
			Reference reference)
		{
			return this.UpdateCalibratorReferenceAsync(destinationId, secret, calibratorId, referenceId, reference, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> UpdateCalibratorReferenceAsync(
		Guid destinationId,
		string secret,
		string calibratorId,
		string referenceId,
		Reference reference,
		CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.UpdateCalibratorReferenceCallback(args),
					() => UpdateCalibratorReferenceEventHandler -= handler); };

				UpdateCalibratorReferenceEventHandler += handler;
				// UpdateCalibratorReference is the only operation here that takes both an id and
				// an object. Both go to the send in that order, after calibratorId.
				this.SendUpdateCalibratorReferenceRequest(sequenceNumber, destinationId, secret, calibratorId, referenceId, reference);
			}
			catch (Exception exc)
			{
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> UpdateCalibratorReferenceListAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			ReferenceCollection referenceCollection)
		{
			return this.UpdateCalibratorReferenceListAsync(destinationId, secret, calibratorId, referenceCollection, CancellationToken.None);
		}

		/// <inheritdoc/>
		public Task<ICWSIResponse> UpdateCalibratorReferenceListAsync(
			Guid destinationId,
			string secret,
			string calibratorId,
			ReferenceCollection referenceCollection,
			CancellationToken cancellationToken)
		{
			TaskCompletionSource<ICWSIResponse> taskSource = TaskHelper.CreateSource<ICWSIResponse>();
			cancellationToken.Register(() => taskSource.TrySetCanceled());

			int sequenceNumber = Interlocked.Increment(ref this._sequenceNumber);
			try
			{
				RoutingEventHandler handler = null;
				// Matching replies go to UpdateCalibratorReferenceListCallback, and the detach
				// step removes this handler from UpdateCalibratorReferenceListEventHandler.
				handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(
					taskSource,
					args,
					() => this.UpdateCalibratorReferenceListCallback(args),
					() => UpdateCalibratorReferenceListEventHandler -= handler); };

				UpdateCalibratorReferenceListEventHandler += handler;
				// As with the user list, the whole ReferenceCollection goes out in one request,
				// and one response comes back for it.
				this.SendUpdateCalibratorReferenceListRequest(sequenceNumber, destinationId, secret, calibratorId, referenceCollection);
			}
			catch (Exception exc)
			{
				// Because the handler is attached before the send, an exception from the send is
				// caught here with the handler still attached; the task still faults with that
				// exception.
				taskSource.SetException(exc);
			}

			return taskSource.Task;
		}
	}
}
