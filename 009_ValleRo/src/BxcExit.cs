namespace ValleRo
{
	/// <summary>
	/// Exit codes of the dialogs and print runs.
	/// </summary>
	public enum BxcExit
	{
		OK = 0,
		USER_EXIT = 1,
		ERR_NOTHING_TO_PRINT = 2
	}
}
