using System;

namespace ValleRo
{
	/// <summary>
	/// The position and device procedure codes of one calibration event; a code is null when the
	/// event has no procedure on that side.
	/// </summary>
	[Serializable()]
	public class ProcCodePair
	{
		public int? PosProcCode { get; set; }
		public int? DevProcCode { get; set; }
	}
}
