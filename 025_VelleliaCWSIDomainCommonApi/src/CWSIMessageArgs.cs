/*
 * Carries one message's metadata and raw bytes with the error, cancellation flag and user token
 * kept by AsyncCompletedEventArgs, which TaskHelper.TransferCompletion reads to complete a task.
 */
using System;
using System.ComponentModel;

using Vellelia.CWSI.Domain.CommonApi.Entities;

namespace Vellelia.CWSI.Domain.CommonApi
{
    public class CWSIMessageArgs : AsyncCompletedEventArgs
    {
        public CWSIMessageArgs (MessageMetadata messageMetadata, byte[] message, Exception ex, bool cancelled, object userToken) : base (ex, cancelled, userToken)
        {
            MessageMetadata = messageMetadata;
            Message = message;
        }

        public MessageMetadata MessageMetadata { get; private set; }
        public byte[] Message { get; private set; }
    }
}
