/*
 * Ties one session to one key licence. The constructor takes a licence from ProtectionKeyServer
 * and checks it, Renew checks it again and raises BxProtectionKeyException on failure, and Dispose
 * hands the licence back. When the options report no key, all three do nothing. Once a licence has
 * been taken, it is released before each constructor exception, since a failed constructor leaves
 * no object to dispose.
 */
using System;
using ValleRo;

namespace VeltaRia
{
	public sealed class TSessionLicenseHandler: IDisposable
	{
		/// <summary>
		/// Both fields stay null when no key is present, and Dispose relies on Server being null in
		/// that case.
		/// </summary>
		ProtectionKeyServer Server;
		EvdatixProtnInt.License License;

		/// <summary>
		/// Renews through the server, which also refreshes its free count, and then checks the key
		/// status. NO_ERROR and PASSWORD_NOT_FOUND pass, and any other status throws with its
		/// localized text and code.
		/// </summary>
		public void Renew()
		{
			if (ProtectionKeyServer.Key.GetOptions().NoLicenseKey)
				return;

			Server.RenewLicense1(License);

			if (this.License.Hasp.Status != (int)LicenseKeyErrors.NO_ERROR
				&&  this.License.Hasp.Status != (int)LicenseKeyErrors.PASSWORD_NOT_FOUND)
				throw new BxProtectionKeyException(this.GetErrorText((LicenseKeyErrors)this.License.Hasp.Status), "ELVILIX License", this.License.Hasp.Status);

			// Program bit 13 is the product bit read by TOptions.ELVILIX. If it is lost after renewal,
			// that is reported as a disconnected key.
			if (License.Program[13] == false)
				throw new BxProtectionKeyException(this.GetErrorText(LicenseKeyErrors.NOT_CONNECTED), "ELVILIX License", (int)LicenseKeyErrors.NOT_CONNECTED);
		}
		/// <summary>
		/// Maps a key status to localized text. A value without a case falls back to the enum's
		/// name, or to its number when the value is not defined in the enum.
		/// </summary>
		private string GetErrorText(LicenseKeyErrors error)
		{
			string msg = "";

			switch (error)
			{
				case LicenseKeyErrors.NO_ERROR:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_01", "No error!");
					break;
				case LicenseKeyErrors.TIME_OUT:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_02", "Time out, unsuccessful write operation!");
					break;
				case LicenseKeyErrors.OUT_OF_RANGE:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_03", "The address is out of range!");
					break;
				case LicenseKeyErrors.PASSWORD_NOT_FOUND:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_04", "A module with the specified password was not found!");
					break;
				case LicenseKeyErrors.NOT_MEMOMODULE:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_05", "A module was found but it is not a MemoModule!");
					break;
				case LicenseKeyErrors.WRITE_OPERATION:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_06", "Unsuccessful write operation!");
					break;
				case LicenseKeyErrors.PORT_UNAVAILABLE:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_07", "The parallel port is currently unavailable. Another device attached to it, Retry after some seconds!");
					break;
				case LicenseKeyErrors.BUFFER_SIZE:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_08", "The size of the buffer is too small!");
					break;
				case LicenseKeyErrors.KEY_GENERATION:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_09", "This service requires generation 4 key to be connected!");
					break;
				case LicenseKeyErrors.INVALID_POINTER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_10", "Invalid pointer!");
					break;
				case LicenseKeyErrors.REMOTE_SCREEN:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_11", "Access to key prohibited because the application is running through a remote screen on Citrix Winframe or Windows Terminal Server!");
					break;
				case LicenseKeyErrors.TERMINAL_SERVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_12", "Access to key prohibited because the application is running on Citrix Winframe or Windows Terminal Server!");
					break;
				case LicenseKeyErrors.PARAMETER_NOT_VALID:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_13", "A Parameter passed to the service is not valid or is out of range!");
					break;
				case LicenseKeyErrors.INVALID_SERVICE:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_14", "Invalid service!");
					break;
				case LicenseKeyErrors.NO_DRIVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_15", "Cannot open the device driver, install the License Key device driver!");
					break;
				case LicenseKeyErrors.READ_DRIVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_16", "Cannot read the device driver, applies to win32 applications!");
					break;
				case LicenseKeyErrors.CLOSE_DRIVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_17", "Cannot close the device driver, applies to win32 applications!");
					break;
				case LicenseKeyErrors.OPEN_DOS_DRIVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_18", "Cannot open the device driver, applies to DOS. Install the License Key device driver!");
					break;
				case LicenseKeyErrors.READ_DOS_DRIVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_19", "Cannot read the device driver, applies to DOS applications!");
					break;
				case LicenseKeyErrors.CLOSE_DOS_DRIVER:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_20", "Cannot close the device driver, applies to DOS applications!");
					break;
				case LicenseKeyErrors.ALLOCATE_DOS_MEM:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_21", "Cannot allocate DOS memory, try freeing DOS memory!");
					break;
				case LicenseKeyErrors.FREEING_DOS_MEM:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_22", "Error freeing DOS memory!");
					break;
				case LicenseKeyErrors.NOT_CONNECTED:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_23", "Module is not connected, connect License Key module!");
					break;
				case LicenseKeyErrors.NO_FREE_LICENSES:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_24", "No free licences!");
					break;
				case LicenseKeyErrors.NO_LICENSE:
					msg = TalbedexLang.LangMan.GetuniversalText("TLicError_25", "No License!");
					break;
				default:
					msg = error.ToString();
					break;
			}

			return msg;
		}

		//constructor
		public TSessionLicenseHandler(ProtectionKeyServer server)
		{
			// With no key nothing is acquired, and the fields stay null.
			if (server.GetOptions().NoLicenseKey)
				return;

			this.Server = server;
			this.License = null;
			// The server retries the acquisition once. A null here means no licence could be
			// taken, so there is nothing to release before throwing.
			this.License = this.Server.AcquireNewLicense();

			if (License == null)
				throw new BxProtectionKeyException((this.GetErrorText(LicenseKeyErrors.NOT_CONNECTED)), "ELVILIX License", ((int)LicenseKeyErrors.NOT_CONNECTED));

			// Any status other than NO_ERROR fails here, which is stricter than Renew, where
			// PASSWORD_NOT_FOUND also passes.
			if (this.License.Hasp.Status != (int)LicenseKeyErrors.NO_ERROR)
			{
				this.Server.FreeLicense(License);
				throw new BxProtectionKeyException(this.GetErrorText((LicenseKeyErrors)this.License.Hasp.Status), "ELVILIX License", this.License.Hasp.Status);
			}

            // These checks run in order. Example: a count of 0 with bit 13 clear gives
            // NO_FREE_LICENSES, a count of 3 with bit 13 clear gives NO_LICENSE, and a count of 0
            // with bit 13 set passes both.
            if (this.License.Hasp.FreeLicenseCount <= 0 && !this.License.Program[13])
            {
                this.Server.FreeLicense(License);
                throw new BxProtectionKeyException(this.GetErrorText(LicenseKeyErrors.NO_FREE_LICENSES), "ELVILIX License", ((int)LicenseKeyErrors.NO_FREE_LICENSES));
            }

            if (this.License.Program[13] == false)
			{
				this.Server.FreeLicense(License);
				throw new BxProtectionKeyException(this.GetErrorText(LicenseKeyErrors.NO_LICENSE), "ELVILIX License", ((int)LicenseKeyErrors.NO_LICENSE));
			}
		}
		/// <summary>
		/// Returns the licence to the server, which renews it, counts it as free and releases it.
		/// When the constructor returned early, Server is null and nothing happens.
		/// </summary>
		public void Dispose()
		{
			if (Server != null && Server.GetOptions().NoLicenseKey == false)
                Server.FreeLicense(License);
		}
	}
}
