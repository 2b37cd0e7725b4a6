using System;

namespace CalteRix
{
	/// <summary>
	/// Settings the send window takes over when it is built (see ReceiveSettings).
	/// </summary>
	public struct SendSettings
	{
		public bool WarnIfCalibratorOverDue { get; set; }
		public bool SiteGroupEnabled { get; set; }
		public bool MobileSecurityPlus { get; set; }
		public Guid DatabaseGuid { get; set; }
		public string RequiredFirmwareVersions { get; set; }
		public bool RequireMobileSecurity { get; set; }
		public bool DisableCommunicationForNotSupportingMobileSecurity { get; set; }
		public string RequiredCwsiDtoVersions { get; set; }
		public string RequiredCwsiApiVersions { get; set; }
	}
}
