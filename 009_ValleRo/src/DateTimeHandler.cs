using System;

namespace ValleRo
{
	/// <summary>
	/// Shows stored times, optionally with their offset from UTC, for example
	/// "24.5.2024 14:30:00 (UTC+03:00)".
	/// </summary>
	public static class DateTimeHandler
	{
		/// <summary>
		/// Shows a local time. The offset is the local time minus utcTime; it is shown only when
		/// showUtcOffset is true and utcTime is known (not null and not DateTime.MinValue).
		/// </summary>
		public static string ShowDateTimeWithUTCOffset(DateTime time, DateTime? utcTime, bool showUtcOffset, bool showDateOnly = false)
		{
			if (utcTime.HasValue && utcTime.Value != DateTime.MinValue && time != DateTime.MinValue)
				return ShowDateTimeWithUTCOffset(time, time - utcTime.Value, showUtcOffset, showDateOnly);
			return ShowDateTime(time, showDateOnly);
		}

		/// <summary>
		/// Shows a local time with the given offset from UTC.
		/// </summary>
		public static string ShowDateTimeWithUTCOffset(DateTime time, TimeSpan utcOffset, bool showUtcOffset, bool showDateOnly = false)
		{
			string text = ShowDateTime(time, showDateOnly);
			if (!showUtcOffset || showDateOnly)
				return text;
			// Stored times are kept to the second or minute, so the offset is rounded to whole minutes.
			int minutes = (int)Math.Round(utcOffset.TotalMinutes);
			string sign = minutes < 0 ? "-" : "+";
			minutes = Math.Abs(minutes);
			return string.Format("{0} (UTC{1}{2:00}:{3:00})", text, sign, minutes / 60, minutes % 60);
		}

		private static string ShowDateTime(DateTime time, bool showDateOnly)
		{
			return showDateOnly ? time.ToShortDateString() : time.ToString();
		}
	}
}
