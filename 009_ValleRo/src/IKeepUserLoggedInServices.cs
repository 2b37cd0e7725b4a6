namespace ValleRo
{
    /// <summary>
    /// Programmer interface for user and login manipulation on data server
    /// </summary>
    public interface IKeepUserLoggedInServices
    {
        /// <summary>
        /// Tells the server the client is still there, so the session is kept.
        /// </summary>
        void KeepAlive();

        // Keep user logged in feature's idle time counter
        void IdleTimeCounterLock();
        /// <summary>
        /// Must be paired with IdleTimeCounterLock; while the lock is held the idle time counter
        /// does not run.
        /// </summary>
        void IdleTimeCounterRelease();
    }
}
