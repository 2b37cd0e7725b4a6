// Stand-in for EvdatixProtnInt, the driver of the licence key device (a hardware key) that
// 041_SelsaRel's VeltaRia layer calls. The device can't be had here, so this stand-in is a driver
// with no key present: every acquire fails (AcquireNewLicense returns null), the calls that are
// handed null accept it and do nothing, and no licence object can be made from outside. No setting,
// file or date makes a key appear; VeltaRia therefore runs on its own evaluation defaults.
using System;

namespace EvdatixProtnInt
{
	/// <summary>
	/// Status and counters of the key device, as read with a licence.
	/// </summary>
	public sealed class HaspInfo
	{
		public int FreeLicenseCount;
		public int UserLicenseCount;
		public int ApiVersion;
		public int ID;
		public int Memory;
		public int PortNo;
		public int Status;
		public int Type;

		internal HaspInfo()
		{
		}
	}

	/// <summary>
	/// One licence taken from the key. Only the driver makes these, and with no key it makes none.
	/// </summary>
	[CLSCompliant(false)]
	public sealed class License
	{
		public readonly bool[] Program = new bool[16];
		public readonly bool[] Options = new bool[144];
		public readonly HaspInfo Hasp = new HaspInfo();
		public string Name = "";
		public int ModuleVersion;
		public uint ModuleNumber;
		public uint PositionCount;
		public uint FunctionCount;

		private License()
		{
		}

		/// <summary>Opens the driver. There is no device to open.</summary>
		public static void Initialize()
		{
		}

		/// <summary>Takes a licence from the key: no key is present, so there is none (null).</summary>
		public static License AcquireNewLicense()
		{
			return null;
		}

		// The calls below take a licence the key gave. With no key there is none, so they are
		// handed null (ProtectionKeyServer does so), which they accept and leave alone.

		/// <summary>Re-reads the licence data from the key.</summary>
		public static void UpdateLicense(License license)
		{
		}

		/// <summary>Gives a licence back to the key.</summary>
		public static void FreeLicense(License license)
		{
		}

		public static void RenewLicense1(License license)
		{
		}

		public static void RenewLicense2(License license)
		{
		}

		public static void RenewLicense3(License license)
		{
		}

		public static void RenewLicense4(License license)
		{
		}

		/// <summary>Closes the driver.</summary>
		public static void Terminate()
		{
		}

	}
}
