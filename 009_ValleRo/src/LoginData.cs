using System;

namespace ValleRo
{
    /// <summary>
    /// Login statuses for login operation conclusion, not only successful statuses.
    /// </summary>	
    public enum LoginStates
    {
        /// <summary>
        /// User with the entered user identifier is found from the database.
        /// </summary>
        OK = 0,
        /// <summary>
        /// User with the entered user identifier is not found from the database.
        /// </summary>
        UNKNOWN_USER = 1,
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the password is wrong.
        /// </summary>
        ILLEGAL_PASSWORD = 2,
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the password expires and should be changed.
        /// </summary>
        PASSWORD_EXPIRED = 4,
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the password is coming to expire before the wanted 
        /// number of days to notify password expiry.
        /// </summary>
        COMING_PASSWORD_EXPIRATION = 8,
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the user hasn't log in for long time and is locked.
        /// </summary>
        USER_LOCKED = 16,
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the user is expired and inactivated.
        /// </summary>
        USER_EXPIRED = 32,
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the user is coming to expire before the wanted 
        /// number of days to notify user expiry.
        /// </summary>
        COMING_USER_EXPIRATION = 64,
        /// <summary>
        /// User tried to cancel connecting, or login isn't made.
        /// </summary>
        CANCELED = 128,
        /// <summary>
        /// Database version is older than the server version, so the database should be converted.
        /// </summary>
        OLDER_DATABASE_VERSION = 256,
        /// <summary>
        /// Database version is newer than the server version, so the database wouldn't be valid with the server.
        /// </summary>
        NEWER_DATABASE_VERSION = 512,
        /// <summary>
        /// This status should never occur, and: If we got some serious bug in converting, please let this status be as it is :)
        /// </summary>
        DB_CONVERSION_FAILED = 1024,
        /// <summary>
        /// Password can only be changed because PW is too short
        /// </summary>
        PASSWORD_TOO_SHORT = 2048 + 8 + 2, // 2048 + Coming password expiration + Password expired
        /// <summary>
        /// Site group is not matching for user
        /// </summary>
        NOT_SITEGROUP_USER = 4096 + 16 + 4,


    }

    /// <summary>
    /// Uses the same values as the matching LoginStates members so that the two enums can be
    /// compared by number.
    /// </summary>
    public enum MobileUserStates
    {
        /// <summary>
        /// User with the entered user identifier is found from the database.
        /// </summary>
        OK = 0, 
        /// <summary>
        /// User with the entered user identifier is found from the database, 
        /// but the password expires and should be changed.
        /// </summary>
        PASSWORD_EXPIRED = 4,
        /// <summary>
        /// User with the entered user identifier is found from the database,
        /// but the password is coming to expire before the wanted 
        /// number of days to notify password expiry.
        /// </summary>
        COMING_PASSWORD_EXPIRATION = 8
    }
}

namespace ValleRo.BxData
{
    /// <summary>
    /// Database login data holder class.
    /// </summary>
    [Serializable()]
    public class LoginData
    {
        /// <summary>
        /// Readonly: set once in the constructor and sent as they are to the server.
        /// </summary>
        public readonly string UserID;
        public readonly string Password;
        
        /// <summary>
        /// The connection is set after construction, once it is known.
        /// </summary>
        private Connection _connection;
        
        /// <summary>
        /// Kept apart from Password so that length rules such as PASSWORD_TOO_SHORT can be checked
        /// with the length as it was entered.
        /// </summary>
        private int _enteredPasswordLength;
        public LoginData(string userID, string password)
        {
            UserID = userID;
            Password = password;
        }

        public Connection Connection
        {
            set { _connection = value; }
            get { return _connection; }
        }
        
        public int EnteredPasswordLength
        { 
            set{ _enteredPasswordLength = value; }
            get{ return _enteredPasswordLength; }
        }
    }
}
