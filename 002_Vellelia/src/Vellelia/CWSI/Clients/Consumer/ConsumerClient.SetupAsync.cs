/*
 * Turns request/reply messages for calibrators and their instruments into awaitable tasks. Each
 * method with a token makes a task source, tags the request with a new number from the shared
 * _sequenceNumber counter, and subscribes a handler to that operation's event. It then sends the
 * request and returns the task. When a reply with the same number arrives, the handler gives the
 * task source, the event args, a result-building callback and an unsubscribe action to
 * TaskHelper.TransferCompletion. Each overload without a token forwards to its token overload with
 * CancellationToken.None.
 */
using Vellelia.CWSI.Clients.ClientBase;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Domain.CommonApi.Helpers;
using Vellelia.CWSI.Infrastructure.Security;
using Vellelia.CWSI.Infrastructure.Serialization;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace Vellelia.CWSI.Clients.Consumer
{
    public sealed partial class ConsumerClient : CWSIClientBase, IConsumerClientAsync
    {
        // IConsumerClientAsync

        public Task<ICWSIResponse<CalibratorInfoCollection>> GetCalibratorInfoListAsync(Guid destinationId, string secret, CancellationToken cancellationToken)
        {
            // The task returned to the caller comes from this source, so the reply handler, the
            // cancellation callback and the catch block below all finish the same task.
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<CalibratorInfoCollection>>();
            // TrySetCanceled is used because the task may already have completed from a reply or
            // an exception; the Try form then returns false instead of throwing.
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            // Interlocked.Increment gives each concurrent call its own number without a lock; for
            // example, if the counter is 41, this call gets 42 and the next concurrent call gets
            // 43. At int.MaxValue it wraps to int.MinValue without throwing.
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                // The handler is first set to null so the lambda below can refer to its own
                // variable and remove itself from the event inside the unsubscribe action.
                RoutingEventHandler handler = null;
                // Every pending call of this operation shares one event, so each handler checks
                // the sequence number and ignores other calls' replies; with number 42, a reply
                // tagged 41 is skipped. GetCalibratorInfoListCallback builds the typed result from
                // the args.
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.GetCalibratorInfoListCallback(args), () => { GetCalibratorInfoListEventHandler -= handler; }); };
                // The handler is subscribed before the request goes out, so a reply that arrives
                // at once still finds a listener.
                GetCalibratorInfoListEventHandler += handler;
                // The sequence number is sent with the request so the reply can be matched to this
                // call by the check in the handler.
                SendGetCalibratorInfoListRequest(sequenceNumber, destinationId, secret);
            }
            catch (Exception ex)
            {
                // A synchronous failure while subscribing or sending is put on the task, so
                // callers see it when they await instead of as a throw from this method.
                taskSource.SetException(ex);
            }
            // The task is returned without waiting; it completes later from the reply handler, the
            // cancellation callback or the catch above.
            return taskSource.Task;
        }

        /// <summary>
        /// CancellationToken.None can never be canceled, so with this overload only a reply or a
        /// send failure ends the task.
        /// </summary>
        public Task<ICWSIResponse<CalibratorInfo>> GetCalibratorInfoAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.GetCalibratorInfoAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Requests one calibrator's info by calibratorId, using the same pattern of counter,
        /// filtered handler, subscribe-then-send and caught exceptions as the list request.
        /// </summary>
        public Task<ICWSIResponse<CalibratorInfo>> GetCalibratorInfoAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<CalibratorInfo>>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                // The handler only acts on a reply with this call's sequence number and passes
                // GetCalibratorInfoCallback to build the CalibratorInfo result.
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.GetCalibratorInfoCallback(args), () => { GetCalibratorInfoEventHandler -= handler; }); };
                GetCalibratorInfoEventHandler += handler;
                // calibratorId goes into the request with destinationId and secret; the reply
                // reaches the handler through GetCalibratorInfoEventHandler.
                SendGetCalibratorInfoRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards with CancellationToken.None, so the returned task has no cancellation path.
        /// </summary>
        public Task<ICWSIResponse> ReserveCalibratorAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.ReserveCalibratorAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// The result type is the untyped ICWSIResponse, so the task carries only the outcome of
        /// the reserve request and no payload.
        /// </summary>
        public Task<ICWSIResponse> ReserveCalibratorAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                // ReserveCalibratorCallback builds the response; the unsubscribe action removes
                // this one handler and leaves handlers of other pending calls in place.
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.ReserveCalibratorCallback(args), () => { ReserveCalibratorEventHandler -= handler; }); };
                ReserveCalibratorEventHandler += handler;
                SendReserveCalibratorRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse> ReleaseCalibratorAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.ReleaseCalibratorAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Same pattern as ReserveCalibratorAsync, but with the release request, event and
        /// callback; a release reply can only complete this task if its sequence number matches.
        /// </summary>
        public Task<ICWSIResponse> ReleaseCalibratorAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.ReleaseCalibratorCallback(args), () => { ReleaseCalibratorEventHandler -= handler; }); };
                ReleaseCalibratorEventHandler += handler;
                SendReleaseCalibratorRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse<Settings>> GetCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.GetCalibratorSettingsAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Gets a calibrator's Settings; the typed result comes from GetCalibratorSettingsCallback
        /// once the reply with the matching number arrives on GetCalibratorSettingsEventHandler.
        /// </summary>
        public Task<ICWSIResponse<Settings>> GetCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<Settings>>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.GetCalibratorSettingsCallback(args), () => { GetCalibratorSettingsEventHandler -= handler; }); };
                GetCalibratorSettingsEventHandler += handler;
                SendGetCalibratorSettingsRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards the given settings with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse> UpdateCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId, Settings settings)
        {
            return this.UpdateCalibratorSettingsAsync(destinationId, secret, calibratorId, settings, CancellationToken.None);
        }

        /// <summary>
        /// Sends a Settings object for one calibrator and returns an untyped response, so callers
        /// learn only the outcome of the update.
        /// </summary>
        public Task<ICWSIResponse> UpdateCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId, Settings settings, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.UpdateCalibratorSettingsCallback(args), () => { UpdateCalibratorSettingsEventHandler -= handler; }); };
                UpdateCalibratorSettingsEventHandler += handler;
                // settings is passed to the send method as it is; anything thrown while building
                // or sending the request goes to the catch and faults the task.
                SendUpdateCalibratorSettingsRequest(sequenceNumber, destinationId, secret, calibratorId, settings);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards the communication value with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse> SetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId, Communication communication)
        {
            return this.SetCalibratorCommunicationAsync(destinationId, secret, calibratorId, communication, CancellationToken.None);
        }

        /// <summary>
        /// Writes a Communication value for a calibrator; its get counterpart below uses its own
        /// event, so replies to the two requests never reach each other's handlers.
        /// </summary>
        public Task<ICWSIResponse> SetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId, Communication communication, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.SetCalibratorCommunicationCallback(args), () => { SetCalibratorCommunicationEventHandler -= handler; }); };
                SetCalibratorCommunicationEventHandler += handler;
                SendSetCalibratorCommunicationRequest(sequenceNumber, destinationId, secret, calibratorId, communication);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse<Communication>> GetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.GetCalibratorCommunicationAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Reads the calibrator's Communication value, built by GetCalibratorCommunicationCallback
        /// from the reply that matches this call's sequence number.
        /// </summary>
        public Task<ICWSIResponse<Communication>> GetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<Communication>>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.GetCalibratorCommunicationCallback(args), () => { GetCalibratorCommunicationEventHandler -= handler; }); };
                GetCalibratorCommunicationEventHandler += handler;
                SendGetCalibratorCommunicationRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse<InstrumentCollection>> GetCalibratorInstrumentListAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.GetCalibratorInstrumentListAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Returns an InstrumentCollection for one calibrator; calls running at the same time get
        /// different sequence numbers, so their replies complete the right tasks.
        /// </summary>
        public Task<ICWSIResponse<InstrumentCollection>> GetCalibratorInstrumentListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<InstrumentCollection>>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.GetCalibratorInstrumentListCallback(args), () => { GetCalibratorInstrumentListEventHandler -= handler; }); };
                GetCalibratorInstrumentListEventHandler += handler;
                SendGetCalibratorInstrumentListRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards the instrument with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse<InstrumentCollectionItem>> AddCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument)
        {
            return this.AddCalibratorInstrumentAsync(destinationId, secret, calibratorId, instrument, CancellationToken.None);
        }

        /// <summary>
        /// Adds an Instrument to a calibrator; the result is an InstrumentCollectionItem built by
        /// AddCalibratorInstrumentCallback from the reply, not the Instrument that was passed in.
        /// </summary>
        public Task<ICWSIResponse<InstrumentCollectionItem>> AddCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<InstrumentCollectionItem>>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                // Matching by sequence number matters here because two adds running at once share
                // AddCalibratorInstrumentEventHandler and would otherwise take each other's items.
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.AddCalibratorInstrumentCallback(args), () => { AddCalibratorInstrumentEventHandler -= handler; }); };
                AddCalibratorInstrumentEventHandler += handler;
                SendAddCalibratorInstrumentRequest(sequenceNumber, destinationId, secret, calibratorId, instrument);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse> DeleteAllCalibratorInstrumentsAsync(Guid destinationId, string secret, string calibratorId)
        {
            return this.DeleteAllCalibratorInstrumentsAsync(destinationId, secret, calibratorId, CancellationToken.None);
        }

        /// <summary>
        /// Sends a request to remove every instrument on the calibrator; the untyped response
        /// carries only the outcome.
        /// </summary>
        public Task<ICWSIResponse> DeleteAllCalibratorInstrumentsAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.DeleteAllCalibratorInstrumentsCallback(args), () => { DeleteAllCalibratorInstrumentsEventHandler -= handler; }); };
                DeleteAllCalibratorInstrumentsEventHandler += handler;
                SendDeleteAllCalibratorInstrumentsRequest(sequenceNumber, destinationId, secret, calibratorId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards instrumentId with CancellationToken.None.
        /// </summary>
        public Task<ICWSIResponse<Instrument>> GetCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId)
        {
            return this.GetCalibratorInstrumentAsync(destinationId, secret, calibratorId, instrumentId, CancellationToken.None);
        }

        /// <summary>
        /// Gets one Instrument by calibratorId and instrumentId; both IDs go into the request, and
        /// the handler matches the reply by sequence number only.
        /// </summary>
        public Task<ICWSIResponse<Instrument>> GetCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId, CancellationToken cancellationToken)
        {
            var taskSource = TaskHelper.CreateSource<ICWSIResponse<Instrument>>();
            cancellationToken.Register(() => { taskSource.TrySetCanceled(); });
            int sequenceNumber = Interlocked.Increment(ref _sequenceNumber);
            try
            {
                RoutingEventHandler handler = null;
                handler = (sender, args) => { if (args.MessageMetadata.SequenceNumber == sequenceNumber) TaskHelper.TransferCompletion(taskSource, args, () => this.GetCalibratorInstrumentCallback(args), () => { GetCalibratorInstrumentEventHandler -= handler; }); };
                GetCalibratorInstrumentEventHandler += handler;
                SendGetCalibratorInstrumentRequest(sequenceNumber, destinationId, secret, calibratorId, instrumentId);
            }
            catch (Exception ex)
            {
                taskSource.SetException(ex);
            }
            return taskSource.Task;
        }

        /// <summary>
        /// Forwards instrumentId and the instrument to the overload that takes a token, passing
        /// CancellationToken.None, so this call ends only on a reply or a send failure.
        /// </summary>
        public Task<ICWSIResponse> UpdateCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId, Instrument instrument)
        {
            return this.UpdateCalibratorInstrumentAsync(destinationId, secret, calibratorId, instrumentId, instrument, CancellationToken.None);
        }
    }
}
