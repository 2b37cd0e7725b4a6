/*
 * Holds one audit entry as plain data: identity, timestamps, the acting user, the changed table
 * and field with before and after values, and review details. Every property is a bare get/set
 * over its private field, with no validation or conversion, so null strings and default dates pass
 * through unchanged.
 */
using System;


namespace ValleRo.AuditTrail
{
	/// <summary>
	/// Represents a row of the AuditLog table
	/// </summary>
	[Serializable]
	public class AuditLogRow
	{
		// Fields
		private int code;
		private DateTime date;
		/// <summary>
		/// The local and UTC timestamps are stored separately; setting Date leaves UtcDate
		/// untouched, so callers must fill both.
		/// </summary>
		private DateTime _utcDate;

		private string objectName;
		private string objectRef;
		private string userId;
		private string userName;
		private string userTitle;

		private string changeAction;

		private string table;
		private string field;
		private string friendfield;
		/// <summary>
		/// Typed as object, so any value fits, but binary serialization of the row fails if the
		/// stored value's type is not itself serializable.
		/// </summary>
		private object valueAfter;
		private object valueBefore;
		private string changeDescription;

		/// <summary>
		/// The review flag, dates and user name are independent; marking a row reviewed does not
		/// stamp any of them.
		/// </summary>
		private bool reviewed;
		private DateTime reviewedDate;
		private DateTime _reviewedUtcTime;
		private string reviewedUserName;

		private int electronicSignature;

		private string applicationVersion;
        






		/// <summary>
		/// Leaves every field at its default: Code 0, strings null, dates DateTime.MinValue,
		/// Reviewed false.
		/// </summary>
		public AuditLogRow()
		{
		}


		/// <summary>
		/// Sets only the code; all other fields keep the same defaults as the parameterless
		/// constructor.
		/// </summary>
		public AuditLogRow(int code)
		{
			this.code = code;
		}







		public int Code
		{
			get { return code; }
			set { code = value; }
		}


		public DateTime Date
		{
			get { return date; }
			set { date = value; }
		}


		public DateTime UtcDate
		{
			get { return _utcDate; }
			set { _utcDate = value; }
		}


		public string ObjectName
		{
			get { return objectName; }
			set { objectName = value; }
		}


		public string ObjectRef
		{
			get { return objectRef; }
			set { objectRef = value; }
		}


		public string UserId
		{
			get { return userId; }
			set { userId = value; }
		}


		public string UserName
		{
			get { return userName; }
			set { userName = value; }
		}


		public string UserTitle
		{
			get { return userTitle; }
			set { userTitle = value; }
		}


		public string ChangeAction
		{
			get { return changeAction; }
			set { changeAction = value; }
		}



		public string Table
		{
			get { return table; }
			set { table = value; }
		}


		public string Field
		{
			get { return field; }
			set { field = value; }
		}

		public string FriendField
		{
			get { return friendfield; }
			set { friendfield = value; }
		}


		public object ValueAfter
		{
			get { return valueAfter; }
			set { valueAfter = value; }
		}

		public object ValueBefore
		{
			get { return valueBefore; }
			set { valueBefore = value; }
		}
		
		public string ChangeDescription
		{
			get { return changeDescription; }
			set { changeDescription = value; }
		}


		public bool Reviewed
		{
			get { return reviewed; }
			set { reviewed = value; }
		}


		public DateTime ReviewedDate
		{
			get { return reviewedDate; }
			set { reviewedDate = value; }
		}


		public DateTime ReviewedUtcTime
		{
			get { return _reviewedUtcTime; }
			set { _reviewedUtcTime = value; }
		}


		public string ReviewedUserName
		{
			get { return reviewedUserName; }
			set { reviewedUserName = value; }
		}


		public int ElectronicSignature
		{
			get { return electronicSignature; }
			set { electronicSignature = value; }
		}


		public string ApplicationVersion
		{
			get { return applicationVersion; }
			set { applicationVersion = value; }
		}
	}
}
