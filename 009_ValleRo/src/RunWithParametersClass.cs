namespace ValleRo
{
	/// <summary>
	/// The start parameters (/DB, /LANG, /USER, /PWD, /P, /D) of the client; ParametersUsed is set
	/// when the program was started with any.
	/// </summary>
	public static class RunWithParametersClass
	{
		public static bool ParametersUsed = false;
		public static string DatabaseName = "";
		public static string Language = "";
		public static string UserID = "";
		public static string UserPassword = "";
		public static string PositionID = "";
		public static string DeviceID = "";
	}
}
