using System;
using System.Runtime.Serialization;

namespace ValleRo
{
	/// <summary>
	/// An error whose message is shown to the user as such, under Caption. Serializable so that it
	/// crosses the remoting boundary from the application server.
	/// </summary>
	[Serializable()]
	public class BxErrorMessageException : ApplicationException
	{
		private readonly string caption;

		public BxErrorMessageException() { }

		public BxErrorMessageException(string message)
			: base(message) { }

		public BxErrorMessageException(string message, string caption)
			: base(message)
		{
			this.caption = caption;
		}

		public BxErrorMessageException(string message, Exception innerException)
			: base(message, innerException) { }

		protected BxErrorMessageException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			caption = info.GetString("Caption");
		}

		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("Caption", caption);
		}

		/// <summary>
		/// The caption of the message box; null for the default one.
		/// </summary>
		public string Caption
		{
			get { return caption; }
		}
	}

	/// <summary>
	/// An error that stops the action; its message is for the caller, who decides how to show it.
	/// </summary>
	/// Not a BxErrorMessageException: the callers catch the two apart, in either order.
	[Serializable()]
	public class BxNoErrorMessageException : ApplicationException
	{
		private readonly string caption;

		public BxNoErrorMessageException() { }
		public BxNoErrorMessageException(string message) : base(message) { }
		public BxNoErrorMessageException(string message, Exception innerException) : base(message, innerException) { }

		public BxNoErrorMessageException(string message, string caption)
			: base(message)
		{
			this.caption = caption;
		}

		protected BxNoErrorMessageException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			caption = info.GetString("Caption");
		}

		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("Caption", caption);
		}

		public string Caption
		{
			get { return caption; }
		}
	}

	/// <summary>
	/// The message of an error that ends the session because the user was logged off.
	/// </summary>
	[Serializable()]
	public class BxLoggedOffErrorMessageException : BxErrorMessageException
	{
		public BxLoggedOffErrorMessageException(string message, string caption) : base(message, caption) { }
		protected BxLoggedOffErrorMessageException(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}

	/// <summary>
	/// Invalid data in a field: Table and Field name the field, so the view can focus it.
	/// MessageHandled is set when the message has already been shown. Not a
	/// BxErrorMessageException: the callers catch the two apart, in either order.
	/// </summary>
	[Serializable()]
	public class BxInvalidDataException : ApplicationException
	{
		private readonly string table;
		private readonly string field;
		private readonly string caption;

		public BxInvalidDataException(string table, string field, string message)
			: base(message)
		{
			this.table = table;
			this.field = field;
		}

		public BxInvalidDataException(string table, string field, string message, string caption)
			: base(message)
		{
			this.table = table;
			this.field = field;
			this.caption = caption;
		}

		protected BxInvalidDataException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			caption = info.GetString("Caption");
			table = info.GetString("Table");
			field = info.GetString("Field");
			MessageHandled = info.GetBoolean("MessageHandled");
		}

		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("Caption", caption);
			info.AddValue("Table", table);
			info.AddValue("Field", field);
			info.AddValue("MessageHandled", MessageHandled);
		}

		public string Caption
		{
			get { return caption; }
		}

		public string Table
		{
			get { return table; }
		}

		public string Field
		{
			get { return field; }
		}

		public bool MessageHandled { get; set; }
	}

	/// <summary>
	/// An operation that failed on an unexpected error, which is kept as the inner exception.
	/// </summary>
	[Serializable()]
	public class BxInvalidOperationExeption : ApplicationException
	{
		public BxInvalidOperationExeption(string message) : base(message) { }
		public BxInvalidOperationExeption(Exception innerException) : base(innerException == null ? null : innerException.Message, innerException) { }
		public BxInvalidOperationExeption(string message, Exception innerException) : base(message, innerException) { }
		protected BxInvalidOperationExeption(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}

	/// <summary>
	/// The object being added is already in the list.
	/// </summary>
	[Serializable()]
	public class BxObjectExistsExeption : BxErrorMessageException
	{
		public BxObjectExistsExeption(string message) : base(message) { }
		public BxObjectExistsExeption(string message, string caption) : base(message, caption) { }
		protected BxObjectExistsExeption(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}

	/// <summary>
	/// The object asked for is not in the database. Not a BxErrorMessageException: the callers
	/// catch the two apart.
	/// </summary>
	[Serializable()]
	public class BxNoDataExeption : ApplicationException
	{
		public BxNoDataExeption(string message) : base(message) { }
		protected BxNoDataExeption(SerializationInfo info, StreamingContext context) : base(info, context) { }
	}

	/// <summary>
	/// An electronic signature was not completed. SignStatus carries the login result of the
	/// signing (an EN_LoginErrors value), for example UserLocked. Not a BxErrorMessageException:
	/// the callers catch the two apart, in either order.
	/// </summary>
	[Serializable()]
	public class BxSignatureException : ApplicationException
	{
		private readonly int signStatus;

		public BxSignatureException(string message) : base(message) { }

		public BxSignatureException(string message, int signStatus)
			: base(message)
		{
			this.signStatus = signStatus;
		}

		protected BxSignatureException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			signStatus = info.GetInt32("SignStatus");
		}

		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("SignStatus", signStatus);
		}

		public int SignStatus
		{
			get { return signStatus; }
		}
	}

	/// <summary>
	/// A licence key error; StatusCode is the status the key reported.
	/// </summary>
	[Serializable()]
	public class BxProtectionKeyException : BxErrorMessageException
	{
		private readonly int statusCode;

		public BxProtectionKeyException(string message, string caption, int statusCode)
			: base(message, caption)
		{
			this.statusCode = statusCode;
		}

		protected BxProtectionKeyException(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			statusCode = info.GetInt32("StatusCode");
		}

		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("StatusCode", statusCode);
		}

		public int StatusCode
		{
			get { return statusCode; }
		}
	}
}
