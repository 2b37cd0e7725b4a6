/*
 * Wraps each calibrator request of the consumer client as a task: every public method sends one
 * request message and completes its returned task when the matching response arrives through an
 * event. The overloads without a token forward to the full overload with CancellationToken.None.
 * Each full overload takes a fresh number from the shared _sequenceNumber counter, attaches a
 * handler to that operation's event, then sends the request with that number. The handler ignores
 * responses carrying other numbers, so concurrent calls of the same operation, which share one
 * event, do not complete each other's tasks. Send failures and cancellation are both delivered
 * through the returned task rather than thrown.
 */
using System;
using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Helpers;
using Vellelia.CWSI.Infrastructure.Serialization;

namespace Vellelia.CWSI.Clients.Consumer
{
	using System.Threading;
	using System.Threading.Tasks;

    public sealed partial class ConsumerClient : Vellelia.CWSI.Clients.ClientBase.CWSIClientBase, IConsumerClientAsync
    {
		#region Update Calibrator Instrument
		/// <summary>
		/// Only the cancellable form exists for this operation, so callers that have no token pass
		/// CancellationToken.None, which never signals; the cancellation registration below then
		/// never runs.
		/// </summary>
		public Task<ICWSIResponse> UpdateCalibratorInstrumentAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String instrumentId,
			Instrument instrument,
			CancellationToken cancellationToken )
		{
			// The source is created first so that every outcome (a matching response, a
			// cancellation, or an exception while sending) completes the one task returned at the
			// end.
			var taskSource = TaskHelper.CreateSource<ICWSIResponse>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			// Interlocked.Increment makes the read-and-add atomic, so two threads calling at once
			// get distinct numbers: with the counter at 41, one call gets 42 and the other 43.
			// After int.MaxValue the counter wraps to int.MinValue.
			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				// The lambda captures the variable handler, which is why it is declared as null
				// before being assigned. The detach action inside needs that same delegate
				// instance to remove it from the event.
				handler = ( sender, args ) =>
					{
						// A response whose number differs is skipped: a response numbered 43
						// reaching the handler of call 42 has no effect. On a match,
						// TransferCompletion receives the task source, the event args, the
						// callback that builds this operation's response from the args, and the
						// action that detaches this handler.
						if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
							taskSource,
							args,
							() => UpdateCalibratorInstrumentCallback( args ),
							() => this.UpdateCalibratorInstrumentEventHandler -= handler );
					};
				// The handler is attached before the request is sent. In the reverse order, a
				// response raised before the attach would find no listener, and the task would
				// never complete from it.
				this.UpdateCalibratorInstrumentEventHandler += handler;
				// The sequence number is passed along with the request arguments. The handler
				// above depends on the response's MessageMetadata.SequenceNumber being equal to
				// it.
				this.SendUpdateCalibratorInstrumentRequest( sequenceNumber, destinationId, secret, calibratorId, instrumentId, instrument );
			}
			catch ( System.Exception ex )
			{
				// An exception from attaching or sending is stored on the task instead of thrown,
				// so the caller sees it when awaiting the returned task.
				taskSource.SetException( ex );
			}

			// Returned immediately; the request may still be outstanding at this point.
			return taskSource.Task;
		}
		#endregion

		#region Delete Calibrator Instrument
		/// <summary>
		/// Forwards CancellationToken.None, so the task can only finish through the response or a
		/// send failure.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorInstrumentAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String instrumentId )
		{
			return this.DeleteCalibratorInstrumentAsync( destinationId, secret, calibratorId, instrumentId, CancellationToken.None );
		}

		/// <summary>
		/// Same steps as the update call, with the delete event and callback. The task carries the
		/// untyped ICWSIResponse, so no entity comes back.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorInstrumentAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String instrumentId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			// Numbers come from the same counter used by every operation in this class, so a
			// number is unique across operations, not just within deletes.
			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					// Without this equality test, the first delete response would complete every
					// pending delete task attached to this event.
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => DeleteCalibratorInstrumentCallback( args ),
						() => this.DeleteCalibratorInstrumentEventHandler -= handler );
				};
				this.DeleteCalibratorInstrumentEventHandler += handler;
				// Only identifiers and the secret are sent; no entity body accompanies a delete.
				this.SendDeleteCalibratorInstrumentRequest( sequenceNumber, destinationId, secret, calibratorId, instrumentId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Get Calibrator Result List
		/// <summary>
		/// Forwarding overload; nothing here can cancel the returned task.
		/// </summary>
		public Task<ICWSIResponse<ResultCollection>> GetCalibratorResultListAsync(
			Guid destinationId,
			String secret,
			String calibratorId )
		{
			return this.GetCalibratorResultListAsync( destinationId, secret, calibratorId, CancellationToken.None );
		}

		/// <summary>
		/// Same steps as the other calls, but the source is typed to
		/// ICWSIResponse&lt;ResultCollection&gt;, and GetCalibratorResultListCallback builds that
		/// list response from the event args.
		/// </summary>
		public Task<ICWSIResponse<ResultCollection>> GetCalibratorResultListAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<ResultCollection>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					// Only the calibrator id distinguishes list requests in the message, so two
					// list calls for the same calibrator are told apart solely by this
					// sequence-number comparison.
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => GetCalibratorResultListCallback( args ),
						() => this.GetCalibratorResultListEventHandler -= handler );
				};
				// Attached before the send that follows, for the same reason as in the update
				// call.
				this.GetCalibratorResultListEventHandler += handler;
				this.SendGetCalibratorResultListRequest( sequenceNumber, destinationId, secret, calibratorId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Get Calibrator Result
		/// <summary>
		/// Forwarding overload for a single result identified by resultId.
		/// </summary>
		public Task<ICWSIResponse<Result>> GetCalibratorResultAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String resultId )
		{
			return this.GetCalibratorResultAsync( destinationId, secret, calibratorId, resultId, CancellationToken.None );
		}

		/// <summary>
		/// Returns one Result, rather than a collection, through ICWSIResponse&lt;Result&gt;.
		/// </summary>
		public Task<ICWSIResponse<Result>> GetCalibratorResultAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String resultId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<Result>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					// The matching callback is GetCalibratorResultCallback; it runs only for the
					// response carrying this call's number.
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => GetCalibratorResultCallback( args ),
						() => this.GetCalibratorResultEventHandler -= handler );
				};
				this.GetCalibratorResultEventHandler += handler;
				this.SendGetCalibratorResultRequest( sequenceNumber, destinationId, secret, calibratorId, resultId );
			}
			catch ( System.Exception ex )
			{
				// If sending throws, the task faults here. A cancellation signalled later finds
				// the task already finished, and TrySetCanceled then has no effect.
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion
	  
		#region Delete Calibrator Result
		/// <summary>
		/// Forwarding overload without cancellation.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorResultAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String resultId )
		{
			return this.DeleteCalibratorResultAsync( destinationId, secret, calibratorId, resultId, CancellationToken.None );
		}

		/// <summary>
		/// Removes one result. The shape matches the other delete calls: an untyped response and a
		/// resultId sent next to the calibrator id.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorResultAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String resultId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					// The detach action passed here removes this handler from
					// DeleteCalibratorResultEventHandler, not from any other event.
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => DeleteCalibratorResultCallback( args ),
						() => this.DeleteCalibratorResultEventHandler -= handler );
				};
				this.DeleteCalibratorResultEventHandler += handler;
				this.SendDeleteCalibratorResultRequest( sequenceNumber, destinationId, secret, calibratorId, resultId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Get Calibrator Data
		/// <summary>
		/// Forwarding overload that reads the calibrator's data.
		/// </summary>
		public Task<ICWSIResponse<Data>> GetCalibratorDataAsync(
			Guid destinationId,
			String secret,
			String calibratorId )
		{
			return this.GetCalibratorDataAsync( destinationId, secret, calibratorId, CancellationToken.None );
		}

		/// <summary>
		/// The task is typed to ICWSIResponse&lt;Data&gt;, and GetCalibratorDataCallback produces
		/// it from the args.
		/// </summary>
		public Task<ICWSIResponse<Data>> GetCalibratorDataAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<Data>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => GetCalibratorDataCallback( args ),
						() => this.GetCalibratorDataEventHandler -= handler );
				};
				this.GetCalibratorDataEventHandler += handler;
				// Only the calibrator id and the secret identify the data; no extra key is sent.
				this.SendGetCalibratorDataRequest( sequenceNumber, destinationId, secret, calibratorId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion 

		#region Add Calibrator Data
		/// <summary>
		/// Forwarding overload that passes the caller's Data through with CancellationToken.None.
		/// </summary>
		public Task<ICWSIResponse> AddCalibratorDataAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			Data data )
		{
			return this.AddCalibratorDataAsync( destinationId, secret, calibratorId, data, CancellationToken.None );
		}

		/// <summary>
		/// The data argument is handed to SendAddCalibratorDataRequest as given; this method
		/// neither inspects nor changes it.
		/// </summary>
		public Task<ICWSIResponse> AddCalibratorDataAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			Data data,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					// The add response carries no payload, so AddCalibratorDataCallback only has
					// to build the untyped response.
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => AddCalibratorDataCallback( args ),
						() => this.AddCalibratorDataEventHandler -= handler );
				};
				this.AddCalibratorDataEventHandler += handler;
				this.SendAddCalibratorDataRequest( sequenceNumber, destinationId, secret, calibratorId, data );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion 
 
		#region Delete Calibrator Data
		/// <summary>
		/// Forwarding overload for deleting the calibrator's data.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorDataAsync(
			Guid destinationId,
			String secret,
			String calibratorId )
		{
			return this.DeleteCalibratorDataAsync( destinationId, secret, calibratorId, CancellationToken.None );
		}

		/// <summary>
		/// Takes no data id: the request names only the calibrator, in contrast with the result and
		/// file deletes.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorDataAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => DeleteCalibratorDataCallback( args ),
						() => this.DeleteCalibratorDataEventHandler -= handler );
				};
				this.DeleteCalibratorDataEventHandler += handler;
				this.SendDeleteCalibratorDataRequest( sequenceNumber, destinationId, secret, calibratorId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Get Calibrator File List
		/// <summary>
		/// Forwarding overload for listing the calibrator's files.
		/// </summary>
		public Task<ICWSIResponse<FileCollection>> GetCalibratorFileListAsync(
			Guid destinationId,
			String secret,
			String calibratorId )
		{
			return this.GetCalibratorFileListAsync( destinationId, secret, calibratorId, CancellationToken.None );
		}

		/// <summary>
		/// The task is typed to ICWSIResponse&lt;FileCollection&gt;, built by
		/// GetCalibratorFileListCallback.
		/// </summary>
		public Task<ICWSIResponse<FileCollection>> GetCalibratorFileListAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<FileCollection>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => GetCalibratorFileListCallback( args ),
						() => this.GetCalibratorFileListEventHandler -= handler );
				};
				this.GetCalibratorFileListEventHandler += handler;
				this.SendGetCalibratorFileListRequest( sequenceNumber, destinationId, secret, calibratorId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Get Calibrator File
		/// <summary>
		/// Forwarding overload that fetches one file by fileId.
		/// </summary>
		public Task<ICWSIResponse<File>> GetCalibratorFileAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String fileId )
		{
			return this.GetCalibratorFileAsync( destinationId, secret, calibratorId, fileId, CancellationToken.None );
		}

		/// <summary>
		/// Same steps as the single-result call, typed to ICWSIResponse&lt;File&gt;.
		/// </summary>
		public Task<ICWSIResponse<File>> GetCalibratorFileAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String fileId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<File>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => GetCalibratorFileCallback( args ),
						() => this.GetCalibratorFileEventHandler -= handler );
				};
				this.GetCalibratorFileEventHandler += handler;
				this.SendGetCalibratorFileRequest( sequenceNumber, destinationId, secret, calibratorId, fileId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Add Calibrator File
		/// <summary>
		/// Forwarding overload that uploads a file without cancellation.
		/// </summary>
		public Task<ICWSIResponse<FileCollectionItem>> AddCalibratorFileAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			File file )
		{
			return this.AddCalibratorFileAsync( destinationId, secret, calibratorId, file, CancellationToken.None );
		}

		/// <summary>
		/// An add that returns data: the task is typed to ICWSIResponse&lt;FileCollectionItem&gt;,
		/// not the untyped response used by the other adds and deletes.
		/// </summary>
		public Task<ICWSIResponse<FileCollectionItem>> AddCalibratorFileAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			File file,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<FileCollectionItem>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					// AddCalibratorFileCallback turns the matching response into the
					// FileCollectionItem result.
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => AddCalibratorFileCallback( args ),
						() => this.AddCalibratorFileEventHandler -= handler );
				};
				this.AddCalibratorFileEventHandler += handler;
				this.SendAddCalibratorFileRequest( sequenceNumber, destinationId, secret, calibratorId, file );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Delete Calibrator File
		/// <summary>
		/// Forwarding overload that removes one file by fileId.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorFileAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String fileId )
		{
			return this.DeleteCalibratorFileAsync( destinationId, secret, calibratorId, fileId, CancellationToken.None );
		}

		/// <summary>
		/// Same steps as the result delete, using the file event, the file callback and the file
		/// send method.
		/// </summary>
		public Task<ICWSIResponse> DeleteCalibratorFileAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			String fileId,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => DeleteCalibratorFileCallback( args ),
						() => this.DeleteCalibratorFileEventHandler -= handler );
				};
				this.DeleteCalibratorFileEventHandler += handler;
				this.SendDeleteCalibratorFileRequest( sequenceNumber, destinationId, secret, calibratorId, fileId );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion

		#region Does Calibrator Instrument Exist
		/// <summary>
		/// Forwarding overload for the existence check on an instrument.
		/// </summary>
		public Task<ICWSIResponse<Instrument>> DoesCalibratorInstrumentExistAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			Instrument instrument )
		{
			return this.DoesCalibratorInstrumentExistAsync( destinationId, secret, calibratorId, instrument, CancellationToken.None );
		}

		/// <summary>
		/// Sends a whole Instrument rather than an id, and the task is typed to
		/// ICWSIResponse&lt;Instrument&gt;, so the answer comes back as an instrument built by
		/// DoesCalibratorInstrumentExistCallback.
		/// </summary>
		public Task<ICWSIResponse<Instrument>> DoesCalibratorInstrumentExistAsync(
			Guid destinationId,
			String secret,
			String calibratorId,
			Instrument instrument,
			CancellationToken cancellationToken )
		{
			var taskSource = TaskHelper.CreateSource<ICWSIResponse<Instrument>>();

			// Register to listen to cancellation requests.
			cancellationToken.Register( () => taskSource.TrySetCanceled() );

			int sequenceNumber = Interlocked.Increment( ref this._sequenceNumber );
			try
			{
				// We want to listen once to the response.
				RoutingEventHandler handler = null;
				handler = ( sender, args ) =>
				{
					if ( args.MessageMetadata.SequenceNumber == sequenceNumber ) TaskHelper.TransferCompletion(
						taskSource,
						args,
						() => DoesCalibratorInstrumentExistCallback( args ),
						() => this.DoesCalibratorInstrumentExistEventHandler -= handler );
				};
				this.DoesCalibratorInstrumentExistEventHandler += handler;
				// The last send in this class follows the same order as the others: counter, then
				// handler, then send.
				this.SendDoesCalibratorInstrumentExistRequest( sequenceNumber, destinationId, secret, calibratorId, instrument );
			}
			catch ( System.Exception ex )
			{
				taskSource.SetException( ex );
			}

			return taskSource.Task;
		}
		#endregion 
	}
}
