using System;

namespace Conversion
{
	#region Helper class
	
	/// <summary>
	/// A HandledException class, which can handled within a try-catch -block.
	/// Used to throw <see cref="IPC.ErrorId">ErrorId</see> exceptions.
	/// </summary>
	internal class HandledException 
		: Exception
	{
		public IPC.ErrorId error_id;
		
		/// <summary>
		/// Carries an ErrorId so a catch block can tell which IPC error was thrown.
		/// </summary>
		public HandledException(IPC.ErrorId id)
		{
			error_id = id;
		}
	}

	#endregion 
}
