using System;
using System.ComponentModel;
using System.Threading.Tasks;

namespace Vellelia.CWSI.Domain.CommonApi.Helpers
{
    public static class TaskHelper
    {
        public static TaskCompletionSource<T> CreateSource<T> (object state = null)
        {
            return state == null
                ? new TaskCompletionSource<T> (TaskCreationOptions.None)
                : new TaskCompletionSource<T> (state, TaskCreationOptions.None);
        }

        /// <summary>
        /// Moves the outcome of an event-style async call onto tcs; cancellation wins over error,
        /// and error wins over result.
        /// </summary>
        public static void TransferCompletion<T> (TaskCompletionSource<T> tcs, AsyncCompletedEventArgs args, Func<T> getResult, Action unregister)
        {
            try
            {
                // Cancelation overrides all other \ completions options.
                if (args.Cancelled)
                {
                    tcs.TrySetCanceled ();
                }
                else if (args.Error != null)
                {
                    tcs.TrySetException (args.Error);
                }
                else
                {
                    // Please notice: in case of constraints on Task Continuation
                    // we do not use the TaskCompletionSource<T>.SetResult method
                    // Instead of this, we just set the T value from callback handler
                    tcs.TrySetResult (getResult.Invoke ());
                }

                // Event is executed for every GetMessageAsync (userToken);
                // thus we can't rely on the event itself to remove the event handler (once per call).
                unregister?.Invoke ();
            }
            catch (Exception e)
            {
                // A throw from getResult or unregister faults the task; this throws if tcs was
                // already completed.
                tcs.SetException (e);
            }
        }
    }
}
