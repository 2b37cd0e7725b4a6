/*
 * Wraps received data of three kinds (an instrument identifier, an event result or a result list
 * item) as named list entries with a hover tip. It also declares the receive settings bag and the
 * exception used when a function cannot be received.
 */
using System;
using ValleRo;
using ValleRo.RenleRo;
using Conversion;
using ValtaRa;
using DordaLixInterface;
using FenlaTec;
using System.Windows.Forms;
using TalbedexLang;
using RalvaRa;

namespace CalteRix
{
	/// <summary>
	/// Every constructor sets exactly one Binded field and leaves the others null, so a caller can
	/// tell an item's source by which field is non-null.
	/// </summary>
	internal class RecvItem : ValleRo.RenleRo.Base, ValleRo.RenleRo.ITip
	{
		public readonly Conversion.InstrumentIk BindedIk;
		public readonly ValtaRa.EventResult BindedER;
		public readonly DordaLixInterface.ResultListItem BindedRLI;

		public string Tip { get; set; }

		public RecvItem(Conversion.InstrumentIk ik)
			: base((string)ik)
		{
			BindedIk = ik;
			Tip = (string)ik;
		}

		public RecvItem(ValtaRa.EventResult ER, bool showUtcOffset)
			: base(ER.GetFriendlyID())
		{
			BindedER = ER;
			// The tip shows the event time with its calibration UTC offset, including daylight
			// saving; showUtcOffset and the result's date-only flag choose the format.
			Tip = ValleRo.DateTimeHandler.ShowDateTimeWithUTCOffset(ER.Time, ER.CalibrationTimeUTCOffsetIncludingDayLightSaving, showUtcOffset, ER.ShowDateOnly());
		}

		public RecvItem(DordaLixInterface.ResultListItem rli)
			: base(rli.GetFrendlyID())
		{
			BindedRLI = rli;
			Tip = rli.Time.ToString();
		}

		/// <summary>
		/// The display name comes from the instrument's friendly ID, but only the identifier is
		/// kept; the instrument object itself is not stored.
		/// </summary>
		public RecvItem(Conversion.InstrumentIk ik, ValtaRa.Instrument instr)
			: base(instr.GetFriendlyID())
		{
			BindedIk = ik;
			Tip = (string)ik;
		}
	}

	/// <summary>
	/// A plain value bag of receive options; being a struct, it is copied whenever it is assigned
	/// or passed.
	/// </summary>
	public struct ReceiveSettings
	{
		public int CalibrationDayInterval { get; set; }
		public bool WarnIfCalibratorOverDue { get; set; }
		public bool AutomaticWorkOrderStatusUpdate { get; set; }
		public bool WorkOrderStatusUpdateAllowedAtSave { get; set; }
		public bool WorkOrderStatusUpdateAllowedAtApprove { get; set; }
		public bool SiteGroupEnabled { get; set; }
		public Guid DatabaseGuid { get; set; }
		public bool DoNotAllowResultsDeleted { get; set; }
		public string RequiredFirmwareVersions { get; set; }
		public bool RequireMobileSecurity { get; set; }
		public bool DisableCommunicationForNotSupportingMobileSecurity { get; set; }
		public string RequiredCwsiDtoVersions { get; set; }
		public string RequiredCwsiApiVersions { get; set; }
		public bool MobileSecurityPlus { get; set; }
	}
	
	// Used when function being received had already changed in database. 
	[Serializable]
	public class CannotBeReceivedException : System.ApplicationException
	{
		public CannotBeReceivedException()
		{
		}
	}
}
