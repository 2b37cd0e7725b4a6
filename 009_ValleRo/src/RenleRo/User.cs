using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "user" node: a person who logs in.
	/// </summary>
	[Serializable()]
	public class User : ListObj, IFace, ITip
	{
		private string sTip;
		private string sUserID;
		private bool bSupervisor;
		private bool bValidPassword;
		private bool bMobileUser;
		private DateTime dtPasswordChanged;
		private DateTime dtMobilePasswordChanged;
		private DateTime dtExpirationDate;

		public User(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.USER;
		}

		public ImageIndexes ImageIndex
		{
			get { return visibleType; }
		}

		public string Tip
		{
			get { return sTip; }
			set { sTip = value; }
		}

		/// <summary>
		/// The login ID of the user.
		/// </summary>
		public string UserID
		{
			get { return sUserID; }
			set { sUserID = value; }
		}

		/// <summary>
		/// A supervisor sees every object and may do every action.
		/// </summary>
		public bool Supervisor
		{
			get { return bSupervisor; }
			set { bSupervisor = value; }
		}

		public bool ValidPassword
		{
			get { return bValidPassword; }
			set { bValidPassword = value; }
		}

		public bool MobileUser
		{
			get { return bMobileUser; }
			set { bMobileUser = value; }
		}

		/// <summary>
		/// When the password was last changed; the change period runs from it.
		/// </summary>
		public DateTime PasswordChanged
		{
			get { return dtPasswordChanged; }
			set { dtPasswordChanged = value; }
		}

		public DateTime MobilePasswordChanged
		{
			get { return dtMobilePasswordChanged; }
			set { dtMobilePasswordChanged = value; }
		}

		/// <summary>
		/// The day the user account expires.
		/// </summary>
		public DateTime ExpirationDate
		{
			get { return dtExpirationDate; }
			set { dtExpirationDate = value; }
		}

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is User))
				return false;
			return ((User)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
