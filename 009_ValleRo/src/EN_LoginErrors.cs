namespace ValleRo
{
	/// <summary>
	/// Login results as the client tests them. The values are those of LoginStates, which the
	/// server's Login returns as a number.
	/// </summary>
	public enum EN_LoginErrors
	{
		None = LoginStates.OK,
		UnknownUser = LoginStates.UNKNOWN_USER,
		IllegalPassword = LoginStates.ILLEGAL_PASSWORD,
		PasswordExpired = LoginStates.PASSWORD_EXPIRED,
		ExpiresPassword = LoginStates.COMING_PASSWORD_EXPIRATION,
		UserLocked = LoginStates.USER_LOCKED,
		ExpiredUser = LoginStates.USER_EXPIRED,
		ExpiresUser = LoginStates.COMING_USER_EXPIRATION,
		/// <summary>
		/// Login canceled or not made.
		/// </summary>
		Unknown = LoginStates.CANCELED,
		WrongDBVersion = LoginStates.OLDER_DATABASE_VERSION,
		NewerDBVersion = LoginStates.NEWER_DATABASE_VERSION,
		DBConvertError = LoginStates.DB_CONVERSION_FAILED,
		PasswordTooShort = LoginStates.PASSWORD_TOO_SHORT,
		NotSiteUser = LoginStates.NOT_SITEGROUP_USER
	}
}
