/*
 * Captures protection key data, taken from a licence or filled with evaluation defaults when there
 * is none: the licensee name, the module version and number, the licence counts and the hardware
 * fields. It formats a licence summary and supplies a master password. It is copied field by field
 * so that ProtectionKeyServer can hand out copies.
 */
using System;
using System.Runtime.Serialization.Formatters;
using System.Runtime.Serialization.Formatters.Binary;
using EvdatixProtnInt;

namespace VeltaRia
{
	//!reads the license key information from the hasp key
	//*call from the Key class 
	
	[Serializable()]
	public class TProtectionKeyInfomation
	{
		#region variables
		public string UserName;
		public int ModuleVersion;
		public int ModuleNumber;
		/// <summary>
		/// Changed after construction by ProtectionKeyServer as licences are taken and released, so
		/// it can differ from the count read from the key.
		/// </summary>
		public int FreeLicenses;
		public int TotalLicenseCount;

		public int Hasp_ApiVersion;
		public int Hasp_ID;
		public int Hasp_Memory;
		public int Hasp_PortNo;
		public int Hasp_Status;
		public int Hasp_Type;
		#endregion
		#region access
		public string MasterPassword
		{
			get
			{
				// Checks the server-wide options, not this instance. It returns a fixed string
				// when no key was found, and otherwise derives the password from the decimal text
				// of ModuleNumber.
				if (ProtectionKeyServer.Key.GetOptions().NoLicenseKey)
					return "09876";
				return TMasterPassword.Generate(this.ModuleNumber.ToString());
			}
		}
		#endregion
		#region public functions
		public string GetLicenseInformation()
		{
			// This is the module number the no-licence constructor sets, so evaluation snapshots
			// show only the evaluation text.
			if(this.ModuleNumber == 22082003)
				return TalbedexLang.LangMan.GetuniversalText("TLicText_DE","Evaluation");

			string info = TalbedexLang.LangMan.GetuniversalText("TLicTextLicensed","This product is licensed to :");
			info = info + "\r\n" + this.UserName + "\r\n";
			info += TalbedexLang.LangMan.GetuniversalText("TLicTextNumber","License Key Module number :");
			info = info + this.ModuleNumber.ToString() + "\r\n";
			// -1 marks an unlimited count, and in that case the free count is left out.
			if (TotalLicenseCount == -1)
				info += TalbedexLang.LangMan.GetuniversalText("TLicTextUnlimited","License Key license count: unlimited");
			else
			{
				info += TalbedexLang.LangMan.GetuniversalText("TLicTextCount","License Key license count :");
				info += this.TotalLicenseCount.ToString();
				info += TalbedexLang.LangMan.GetuniversalText("TLicTextFree",", Free :");
				info += this.FreeLicenses.ToString();
			}
			return info;
		}
		#endregion
		#region constructors
		[CLSCompliant(false)]
		public TProtectionKeyInfomation(License license)
		{
			// Evaluation defaults: one free and one total licence, a fixed module number and
			// zeroed hardware fields.
			if (license == null)
			{
				this.UserName = "";
				this.ModuleVersion = 0;
				this.ModuleNumber = 22082003;
				this.FreeLicenses = 1;
				this.TotalLicenseCount = 1;

				this.Hasp_ApiVersion = 0;
				this.Hasp_ID = 0;
				this.Hasp_Memory = 0;
				this.Hasp_PortNo = 0;
				this.Hasp_Status = 0;
				this.Hasp_Type = 0;
			}
			else
			{
				this.UserName = license.Name;
				this.ModuleVersion = license.ModuleVersion;
				this.ModuleNumber = (int)license.ModuleNumber;
				this.FreeLicenses = license.Hasp.FreeLicenseCount;
				this.TotalLicenseCount = license.Hasp.UserLicenseCount;

				this.Hasp_ApiVersion = license.Hasp.ApiVersion;
				this.Hasp_ID = license.Hasp.ID;
				this.Hasp_Memory = license.Hasp.Memory;
				this.Hasp_PortNo = license.Hasp.PortNo;
				this.Hasp_Status = license.Hasp.Status;
				this.Hasp_Type = license.Hasp.Type;
			}
		}
		public TProtectionKeyInfomation(TProtectionKeyInfomation information)
		{
			this.UserName = information.UserName;
			this.ModuleVersion = information.ModuleVersion;
			this.ModuleNumber = information.ModuleNumber;
			this.FreeLicenses = information.FreeLicenses;
			this.TotalLicenseCount = information.TotalLicenseCount;

			this.Hasp_ApiVersion = information.Hasp_ApiVersion;
			this.Hasp_ID = information.Hasp_ID;
			this.Hasp_Memory = information.Hasp_Memory;
			this.Hasp_PortNo = information.Hasp_PortNo;
			this.Hasp_Status = information.Hasp_Status;
			this.Hasp_Type = information.Hasp_Type;
		}
		#endregion

	}
}
