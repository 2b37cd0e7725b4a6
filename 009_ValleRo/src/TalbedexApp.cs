using System.Drawing;

namespace ValleRo
{
	/// <summary>
	/// Application-wide look.
	/// </summary>
	public static class TalbedexApp
	{
		/// <summary>
		/// Colours of the application theme.
		/// </summary>
		public static class TalbedexAppTheme
		{
			/// <summary>
			/// Background of fields that show data the user does not edit.
			/// </summary>
			public static Color clrControl = SystemColors.Control;
		}
	}
}
