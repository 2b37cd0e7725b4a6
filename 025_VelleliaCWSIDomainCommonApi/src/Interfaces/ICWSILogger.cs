/*
 * Defines logging at levels from Debug to Fatal, each with a flag a caller can check before
 * building a costly message.
 */
namespace Vellelia.CWSI.Domain.CommonApi.Interfaces
{
	#region Using Directives

	#endregion

	public interface ICWSILogger
	{
		#region "Log methods"

		void Debug(object message);

		bool IsDebugEnabled { get; }

		void Info(object message);

		bool IsInfoEnabled { get; }

		void Warn(object message);

		bool IsWarnEnabled { get; }

		void Error(object message);

		bool IsErrorEnabled { get; }

		void Fatal(object message);

		bool IsFatalEnabled { get; }

		#endregion
	}
}
