/*
 * Keeps one process-wide, remotable snapshot of the licence options and key information, read
 * through EvdatixProtnInt.License. The constructor initializes the licence layer and takes the
 * first snapshot, and ForceLicenseUpdate refreshes it. Sessions take, renew and release licences
 * through the internal methods, which also keep KeyInfomation.FreeLicenses current. Each method
 * that touches the licence or the cached fields holds the instance lock, and readers get copies
 * instead of the shared objects.
 */
using System;

namespace VeltaRia
{
	public sealed class ProtectionKeyServer : MarshalByRefObject
	{
		/// <summary>
		/// Set by the static initializer, so the first use of the class runs the key initialization
		/// in the private constructor.
		/// </summary>
		public static ProtectionKeyServer Key = new ProtectionKeyServer();

		TOptions Options;
		TProtectionKeyInfomation KeyInfomation;

		/// <summary>
		/// Returns a copy, so changes made by the caller never reach the cached snapshot.
		/// </summary>
		public TOptions GetOptions()
		{
			lock(this)
				return new TOptions(this.Options);
		}

		public TProtectionKeyInfomation GetProtectionKeyInformation()
		{
			lock(this)
				return new TProtectionKeyInfomation(this.KeyInfomation);
		}
		/// <summary>
		/// Rebuilds both snapshots from a freshly taken licence and then releases it. If no licence
		/// can be taken, both snapshots revert to evaluation defaults.
		/// </summary>
		public void ForceLicenseUpdate()
		{
			lock(this)
			{
				// Acquisition is tried a second time when the first attempt returns null. Only two
				// nulls in a row lead to the evaluation defaults.
				EvdatixProtnInt.License license = EvdatixProtnInt.License.AcquireNewLicense(); // fast license
                if (license == null)
                    license = EvdatixProtnInt.License.AcquireNewLicense();

				if (license == null)
				{
					this.Options = new TOptions((EvdatixProtnInt.License)null);
					this.KeyInfomation = new TProtectionKeyInfomation((EvdatixProtnInt.License)null);
				}
				else
				{
					EvdatixProtnInt.License.UpdateLicense(license);
					this.Options = new TOptions(license);
					this.KeyInfomation = new TProtectionKeyInfomation(license);
                    // The count was read while this licence was held, so one is added back for the
                    // licence released a few lines below.
                    if (license != null && license.Program[13])
                        this.KeyInfomation.FreeLicenses++;	// one was GET!! -> to free after fast license

					EvdatixProtnInt.License.FreeLicense(license);
				}
			}
		}
		/// <summary>
		/// Returns a licence that the caller owns and must pass back to FreeLicense. The free count
		/// is refreshed only when a licence was obtained.
		/// </summary>
		internal EvdatixProtnInt.License AcquireNewLicense()
		{
			EvdatixProtnInt.License license;
			lock(this)
			{
				license = EvdatixProtnInt.License.AcquireNewLicense();
                if (license == null)
                    license = EvdatixProtnInt.License.AcquireNewLicense();
                if (license != null)
					this.KeyInfomation.FreeLicenses = license.Hasp.FreeLicenseCount;
			}
			return license;
		}
		/// <summary>
		/// Renews through the licence layer and, when product bit 13 is clear, updates the licence
		/// data before refreshing the free count. RenewLicense2 to 4 follow the same steps with
		/// their own renew call.
		/// </summary>
		internal void RenewLicense1(EvdatixProtnInt.License license)
		{
			lock(this)
			{
				EvdatixProtnInt.License.RenewLicense1(license);
                if (license.Program[13] == false)
                    EvdatixProtnInt.License.UpdateLicense(license);
                if (license != null)
					this.KeyInfomation.FreeLicenses = license.Hasp.FreeLicenseCount;
			}
		}
		internal void RenewLicense2(EvdatixProtnInt.License license)
		{
			lock(this)
			{
				EvdatixProtnInt.License.RenewLicense2(license);
                if (license.Program[13] == false)
                    EvdatixProtnInt.License.UpdateLicense(license);
                if (license != null)
					this.KeyInfomation.FreeLicenses = license.Hasp.FreeLicenseCount;
			}
		}
		internal void RenewLicense3(EvdatixProtnInt.License license)
		{
			lock(this)
			{
				EvdatixProtnInt.License.RenewLicense3(license);
                if (license.Program[13] == false)
                    EvdatixProtnInt.License.UpdateLicense(license);
                if (license != null)
					this.KeyInfomation.FreeLicenses = license.Hasp.FreeLicenseCount;
			}
		}
		internal void RenewLicense4(EvdatixProtnInt.License license)
		{
			lock(this)
			{
				EvdatixProtnInt.License.RenewLicense4(license);
                if (license.Program[13] == false)
                    EvdatixProtnInt.License.UpdateLicense(license);
                if (license != null)
					this.KeyInfomation.FreeLicenses = license.Hasp.FreeLicenseCount;
			}
		}
		internal void FreeLicense(EvdatixProtnInt.License license)
		{
			lock(this)
			{
                if (license != null)
                {
                    this.RenewLicense1(license);	// if license was taken from the -> this must be there!
					// Set after the renew so that it counts the licence released just below. The
					// renew takes the same lock again, which Monitor allows for the owning thread.
					this.KeyInfomation.FreeLicenses = license.Hasp.FreeLicenseCount + 1;
                }
				EvdatixProtnInt.License.FreeLicense(license);
			}
		}

		/// <summary>
		/// Initialize runs before any acquisition. The first licence only feeds the snapshots and
		/// is released at once, so the server holds no licence between calls.
		/// </summary>
		private ProtectionKeyServer()
		{
			lock(this)
			{
				EvdatixProtnInt.License.Initialize();
				EvdatixProtnInt.License license = EvdatixProtnInt.License.AcquireNewLicense();// first license full license
                if (license == null)
                    license = EvdatixProtnInt.License.AcquireNewLicense();

				EvdatixProtnInt.License.UpdateLicense(license);
				this.Options = new TOptions(license);
				this.KeyInfomation = new TProtectionKeyInfomation(license);
                if (license != null && license.Program[13])
                    this.KeyInfomation.FreeLicenses++;	// one was OBTAINED!! -> to free after fast license

				EvdatixProtnInt.License.FreeLicense(license);
			}
		}

		/// <summary>
		/// Terminates the licence layer only when the latest snapshot came from a key.
		/// </summary>
		~ProtectionKeyServer()
		{
			if (GetOptions().NoLicenseKey == false)
                EvdatixProtnInt.License.Terminate();
		}

		/// <summary>
		/// A null lease keeps this remoted singleton alive instead of letting its lease expire.
		/// </summary>
		public override object InitializeLifetimeService()
		{
            return null;
        }
	}
}
