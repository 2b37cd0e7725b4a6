using Vellelia.CWSI.Domain.CommonApi.Interfaces;

namespace Vellelia.CWSI.Infrastructure.Logging
{
    /// <summary>
    /// Fallback logger handed out by LoggerFactory when no factory is registered or creating a real
    /// logger fails. Every message is dropped, yet every Is*Enabled property returns true, so
    /// callers that check a level first still build their messages before they are discarded.
    /// </summary>
    public class DevNullLogger:ICWSILogger
    {
        /// <summary>
        /// Discards a Debug priority message.
        /// </summary>
        /// <param name="message">The message to discard.</param>
        public void Debug(object message)
        {
            // Nothing is written anywhere; the message object is not read, so null is accepted.
            return;
        }


        /// <summary>
        /// Gets a value indicating whether this instance is debug enabled.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is debug enabled; otherwise, <c>false</c>.
        /// </value>
        public bool IsDebugEnabled => true;


        /// <summary>
        /// Discards an Info priority message.
        /// </summary>
        /// <param name="message">The message to discard.</param>
        public void Info(object message)
        {
            return;
        }


        /// <summary>
        /// Gets a value indicating whether this instance is info enabled.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is info enabled; otherwise, <c>false</c>.
        /// </value>
        public bool IsInfoEnabled => true;

        /// <summary>
        /// Discards a Warn priority message.
        /// </summary>
        /// <param name="message">The message to discard.</param>
        public void Warn(object message)
        {
            return;
        }


        /// <summary>
        /// Gets a value indicating whether this instance is warn enabled.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is warn enabled; otherwise, <c>false</c>.
        /// </value>
        public bool IsWarnEnabled => true;

        /// <summary>
        /// Discards an Error priority message.
        /// </summary>
        /// <param name="message">The message to discard.</param>
        public void Error(object message)
        {
            return;
        }


        /// <summary>
        /// Gets a value indicating whether this instance is error enabled.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is error enabled; otherwise, <c>false</c>.
        /// </value>
        public bool IsErrorEnabled => true;


        /// <summary>
        /// Discards a Fatal priority message.
        /// </summary>
        /// <param name="message">The message to discard.</param>
        public void Fatal(object message)
        {
            return;
        }


        /// <summary>
        /// Gets a value indicating whether this instance is fatal enabled.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is fatal enabled; otherwise, <c>false</c>.
        /// </value>
        public bool IsFatalEnabled => true;
    }
}
