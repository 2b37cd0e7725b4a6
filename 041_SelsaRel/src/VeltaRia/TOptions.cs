/*
 * Holds the licensed option bits and product bits plus the position and function limits, taken
 * from a key licence or, when there is none, from fixed evaluation defaults. Named properties read
 * single bits, and ELVILIX and the version type are derived from them. GetInstalledOptions turns
 * the set bits into localized display lines, headed by a summary of the version and limits.
 * Instances are serializable and copied through the copy constructor, so each holder owns its
 * arrays.
 */
using System;
using System.Runtime.Serialization.Formatters;
using System.Runtime.Serialization.Formatters.Binary;
using EvdatixProtnInt;

namespace VeltaRia
{
	/// <summary>
	/// Serializable, so an instance crosses a remoting boundary as a copy, not as a reference.
	/// </summary>
	[Serializable()]
	public class TOptions
	{
		#region variables
		/// <summary>
		/// Indexed by DorvelinOptionBits values. Without a key the array holds 40 entries, and with
		/// a key it holds licence option entries 104 to 143.
		/// </summary>
		public readonly bool[] options_bits;
		public readonly bool[] program_bits;
		public readonly bool   NoLicenseKey;
		/// <summary>
		/// Zero counts as unlimited.
		/// </summary>
		public readonly int    PositionCount;
		public readonly int    FunctionCount;

		/// <summary>
		/// True only when the product bit is set and PositionCount is zero. FunctionCount is not
		/// consulted.
		/// </summary>
		public bool InfinitePositionsAndFunctions { get { return this.ELVILIX == false ? false : this.PositionCount == 0 ? true : false; } }
		#endregion

		#region access

		/// <summary>
		/// Enterprise wins when both version bits are set. With neither set, the type is
		/// professional.
		/// </summary>
		public DorvelinVersionType ElvilixVersionType
		{
			get
			{
				if		(OptionEnterpriseVersion == true)	return DorvelinVersionType.ELVILIX_ENTERPRISE_VERSION;
				else if	(OptionLightVersion == true)		return DorvelinVersionType.ELVILIX_LIGHT_VERSION;
				else										return DorvelinVersionType.ELVILIX_PROFESSIONAL_VERSION;
			}
		}


		/// <summary>
		/// program_bits has 16 entries in both constructors, so index 13 is always present. In the
		/// property below, CONFIGURABLE_UI is inverted: the option is on when ELVILIX is set and that
		/// bit is clear.
		/// </summary>
		public bool ELVILIX		{get{return this.program_bits[13];}}
		// option configurable UI should be always true when ELVILIX is true, then other combinations possible
		public bool OptionConfigurableUI									{get{ return (this.ELVILIX == true) && (this.options_bits[(int)DorvelinOptionBits.CONFIGURABLE_UI] == false); }}
		/// <summary>
		/// Each property below reads one options_bits entry, so every enum value it uses must be
		/// below the array length of 40.
		/// </summary>
		public bool OptionNonEvaluation										{get{return this.options_bits[(int)DorvelinOptionBits.NON_EVALUATION];}}
		public bool OptionChangeManagement									{get{return this.options_bits[(int)DorvelinOptionBits.CHANGE_MANAGEMENT];}}
		public bool OptionReportDesign										{get{return this.options_bits[(int)DorvelinOptionBits.REPORT_DESIGN];}}
		public bool OptionScaleCalibration									{get{return this.options_bits[(int)DorvelinOptionBits.SCALE_CALIBRATION];}}
		public bool OptionHistoryTrend										{get{return this.options_bits[(int)DorvelinOptionBits.HISTORY_TREND];}}
		public bool OptionSatellite											{get{return this.options_bits[(int)DorvelinOptionBits.SATELLITE];}}
		public bool OptionImportExport										{get{return this.options_bits[(int)DorvelinOptionBits.IMPORT_EXPORT];}}
		public bool OptionServer											{get{return this.options_bits[(int)DorvelinOptionBits.SERVER];}}
		public bool OptionOracle											{get{return this.options_bits[(int)DorvelinOptionBits.ORACLE];}}
		public bool OptionMaintenanceInspection								{get{return this.options_bits[(int)DorvelinOptionBits.MAINTENANCE_INSPECTION];}}
		public bool OptionWorkOrderHandling									{get{return this.options_bits[(int)DorvelinOptionBits.WORK_ORDER_HANDLING];}}
		/// <summary>
		/// The FREE entries have no display text, so GetInstalledOptions never lists them, even
		/// when they are set.
		/// </summary>
		public bool DorvelinOption12											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_12];}}
		public bool DorvelinOption13											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_13];}}
		public bool DorvelinOption14											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_14];}}
		public bool DorvelinOption15											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_15];}}
		public bool OptionFlukeComm											{get{return this.options_bits[(int)DorvelinOptionBits.FLUKE_COMMUNICATION];}}
		public bool OptionDruckComm											{get{return this.options_bits[(int)DorvelinOptionBits.DRUCK_COMMUNICATION];}}
		public bool OptionDhComm											{get{return this.options_bits[(int)DorvelinOptionBits.DH_COMMUNICATION];}}
		public bool OptionOmegaComm											{get{return this.options_bits[(int)DorvelinOptionBits.OMEGA_COMMUNICATION];}}
		public bool OptionPocketPcComm										{get{return this.options_bits[(int)DorvelinOptionBits.POCKET_PC_COMMUNICATION];}}
		public bool OptionFileComm											{get{return this.options_bits[(int)DorvelinOptionBits.FILE_COMMUNICATION];}}
		public bool OptionLDAPAuthentication								{get{return this.options_bits[(int)DorvelinOptionBits.LDAP_AUTHENTICATION];}}
		public bool OptionMobileSecurityPlus								{get{return this.options_bits[(int)DorvelinOptionBits.MOBILE_SECURITY_PLUS];}}
		public bool OptionbMobileCommunication								{get{return this.options_bits[(int)DorvelinOptionBits.BMOBILE_COMMUNICATION];}}
		public bool DorvelinOption25											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_25];}}
		public bool DorvelinOption26											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_26];}}
		public bool DorvelinOption27											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_27];}}
		public bool DorvelinOption28											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_28];}}
		public bool DorvelinOption29											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_29];}}
		public bool DorvelinOption30											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_30];}}
		public bool DorvelinOption31											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_31];}}
		public bool DorvelinOption32											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_32];}}
		public bool DorvelinOption33											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_33];}}
		public bool DorvelinOption34											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_34];}}
		public bool DorvelinOption35											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_35];}}
		public bool DorvelinOption36											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_36];}}
		public bool DorvelinOption37											{get{return this.options_bits[(int)DorvelinOptionBits.FREE_37];}}
		// ELVILIX version
		public bool OptionLightVersion										{get{return this.options_bits[(int)DorvelinOptionBits.LIGHT_VERSION];}}
		public bool OptionEnterpriseVersion									{get{return this.options_bits[(int)DorvelinOptionBits.ENTERPRISE_VERSION];}}

		#endregion
		#region strings

		/// <summary>
		/// Returns an empty string for the FREE bits, for any value without a case (such as the two
		/// version bits), and for NON_EVALUATION when that bit is set. Each localized text is
		/// requested with a text key and an English text.
		/// </summary>
		public string OptionText(DorvelinOptionBits option)
		{
			switch(option)
			{
				case DorvelinOptionBits.NON_EVALUATION:
					if (OptionNonEvaluation == true)
						return "";
					return TalbedexLang.LangMan.GetuniversalText("TLicText_DE","Evaluation");	// evaluation
				// Returned regardless of the bits. GetInstalledOptions lists it only when its own
				// bit is set.
				case DorvelinOptionBits.NON_EVALUATION_REAL_NAME:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_ND","No Evaluation");	// no evaluation  (real name)
				case DorvelinOptionBits.CHANGE_MANAGEMENT:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_CM","Change Management");	// change management
				case DorvelinOptionBits.REPORT_DESIGN:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_RD","Report Design");	// report design
				case DorvelinOptionBits.SCALE_CALIBRATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_SC","Weighing Instrument Calibration"); // scale calibration
				case DorvelinOptionBits.HISTORY_TREND:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_HT","History Trend");	// history trend
				case DorvelinOptionBits.SATELLITE:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_SA","Satellite");	// Satellite
				case DorvelinOptionBits.IMPORT_EXPORT:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_IE","Import & Export");	// Import & Export
				case DorvelinOptionBits.SERVER:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_SE","Server");	// Server
				case DorvelinOptionBits.ORACLE:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_OR","Oracle");	// Oracle
				case DorvelinOptionBits.CONFIGURABLE_UI:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_UI","Configurable User Interface");	// Configurable User Interface
				case DorvelinOptionBits.MAINTENANCE_INSPECTION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_MI","Maintenance Inspection");	// Maintenance Inspection
				case DorvelinOptionBits.WORK_ORDER_HANDLING:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_WO","Work Order Handling");	// Work order handling
				case DorvelinOptionBits.FREE_12:
					return "";	// Free 12
				case DorvelinOptionBits.FREE_13:
					return "";	// Free 13
				case DorvelinOptionBits.FREE_14:
					return "";	// Free 14
				case DorvelinOptionBits.FREE_15:
					return "";	// Free 15
				case DorvelinOptionBits.FLUKE_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_FC","Fluke (calibrator communication)");	// Fluke (calibrator communication)
				case DorvelinOptionBits.DRUCK_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_DC","Druck (calibrator communication)");	// Druck (calibrator communication)
				case DorvelinOptionBits.DH_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_DH","DH (calibrator communication)");	// DH (calibrator communication)
				case DorvelinOptionBits.OMEGA_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_OC","Omega (calibrator communication)");	// Omega (calibrator communication)
				case DorvelinOptionBits.POCKET_PC_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_PC","Pocket PC (handheld device communication)");	// Pocket PC (handheld device communication)
				case DorvelinOptionBits.FILE_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_FL","File (XML file communication)");	// File (XML file communication)
				case DorvelinOptionBits.LDAP_AUTHENTICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_LDAP","LDAP Authentication");	// LDAP authentication
				case DorvelinOptionBits.MOBILE_SECURITY_PLUS:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_MSP","Mobile Security Plus");	// Mobile Security Plus
				case DorvelinOptionBits.BMOBILE_COMMUNICATION:
					return TalbedexLang.LangMan.GetuniversalText("TLicText_BMC","bMobile Communication");	// bMobile Communication
				case DorvelinOptionBits.FREE_25:
					return "";	// Free 25
				case DorvelinOptionBits.FREE_26:
					return "";	// Free 26
				case DorvelinOptionBits.FREE_27:
					return "";	// Free 27
				case DorvelinOptionBits.FREE_28:
					return "";	// Free 28
				case DorvelinOptionBits.FREE_29:
					return "";	// Free 29
				case DorvelinOptionBits.FREE_30:
					return "";	// Free 30
				case DorvelinOptionBits.FREE_31:
					return "";	// Free 31
				case DorvelinOptionBits.FREE_32:
					return "";	// Free 32
				case DorvelinOptionBits.FREE_33:
					return "";	// Free 33
				case DorvelinOptionBits.FREE_34:
					return "";	// Free 34
				case DorvelinOptionBits.FREE_35:
					return "";	// Free 35
				case DorvelinOptionBits.FREE_36:
					return "";	// Free 36
				case DorvelinOptionBits.FREE_37:
					return "";	// Free 37
			}
			return "";
		}
		/// <summary>
		/// Builds the display list in two passes over the same bit range. The first pass counts
		/// entries to size the array, and the second fills it, with index 0 reserved for the
		/// version and limits summary.
		/// </summary>
		public string[] GetInstalledOptions()
		{
			// Starts at one to leave room for the summary line, and position likewise starts
			// filling after it.
			int counter = 1;
			int position = 1;

			DorvelinOptionBits option;

			// The counting pass and the filling pass below must use identical conditions. If they
			// differ, the array is too short and throws, or it ends with null entries. Both loops
			// treat every enum value from NON_EVALUATION to ENTERPRISE_VERSION as an index
			// into options_bits.
			for (option = DorvelinOptionBits.NON_EVALUATION; option <= DorvelinOptionBits.ENTERPRISE_VERSION; ++option)
				switch(option)
				{
					// Inverted: the evaluation line is listed when the non-evaluation bit is
					// clear.
					case DorvelinOptionBits.NON_EVALUATION:
						if(this.OptionNonEvaluation == false)
							counter ++;
						break;
					// Decided by OptionConfigurableUI, so this entry is listed when the product
					// bit is set and the raw bit is clear.
					case DorvelinOptionBits.CONFIGURABLE_UI:
						if(this.OptionConfigurableUI)
							counter++;
						break;

					// Covers every other value, including the two version bits, whose empty text
					// keeps them out. The check Length > 1 also excludes any one-character text.
					default:
						if(this.options_bits[(int)option] && this.OptionText(option).Length > 1)
							counter++;
						break;
				}

			// Example: with non-evaluation clear, configurable UI listed and one other set option
			// that has text, counter is 1 + 3 = 4 entries.
			string[] options = new string[counter];
			string position_text, function_text; 
			// A zero limit shows the localized word for unlimited instead of 0.
			if (this.PositionCount == 0)
				position_text = TalbedexLang.LangMan.GetuniversalText("TLicText_Unlimited","Unlimited");
			else 
				position_text = this.PositionCount.ToString();
			if (this.FunctionCount == 0)
				function_text = TalbedexLang.LangMan.GetuniversalText("TLicText_Unlimited","Unlimited");
			else 
				function_text = this.FunctionCount.ToString();

			// Without a key the summary is always the evaluation line with its limits, whatever
			// the version bits say.
			if (this.NoLicenseKey)
			{
				options[0] = TalbedexLang.LangMan.GetuniversalText("TLicText_EVAL","Evaluation") + " (" + position_text + " " + TalbedexLang.LangMan.GetuniversalText("TLicText_P","Positions") + ", " + function_text + " " + TalbedexLang.LangMan.GetuniversalText("TLicText_F","Functions") + ")";
			}
			else 
			{
				switch(this.ElvilixVersionType)
				{
					case DorvelinVersionType.ELVILIX_LIGHT_VERSION:
						options[0] = TalbedexLang.LangMan.GetuniversalText("TLicText_LV","Light") + " (" + position_text + " " + TalbedexLang.LangMan.GetuniversalText("TLicText_P","Positions") + ", " + function_text + " " + TalbedexLang.LangMan.GetuniversalText("TLicText_F","Functions") + ")";
						break;
					case DorvelinVersionType.ELVILIX_PROFESSIONAL_VERSION:
						options[0] = TalbedexLang.LangMan.GetuniversalText("TLicText_PV","Professional") + " (" + position_text + " " + TalbedexLang.LangMan.GetuniversalText("TLicText_P","Positions") + ", " + function_text + " " + TalbedexLang.LangMan.GetuniversalText("TLicText_F","Functions") + ")";
						break;

					// The enterprise summary shows only the edition name, with no position or
					// function counts.
					case DorvelinVersionType.ELVILIX_ENTERPRISE_VERSION:
						options[0] = TalbedexLang.LangMan.GetuniversalText("TLicText_EV","Enterprise");
						break;
				}
			}

			for (option = DorvelinOptionBits.NON_EVALUATION; option <= DorvelinOptionBits.ENTERPRISE_VERSION; ++option)
				switch(option)
				{
					case DorvelinOptionBits.NON_EVALUATION:
						if(this.OptionNonEvaluation == false)
							options[position++] = this.OptionText(option);
						break;
					case DorvelinOptionBits.CONFIGURABLE_UI:
						if(this.OptionConfigurableUI)
							options[position++] = this.OptionText(option);
						break;

					default:
						if(this.options_bits[(int)option] && this.OptionText(option).Length > 1)
							options[position++] = this.OptionText(option);
						break;
				}
			return options;
		}
		#endregion
		#region constructors

		[CLSCompliant(false)]
		public TOptions(License license)
		{
			// Without a licence the defaults are 15 positions and 20 functions, product bit 13 set
			// so that ELVILIX is true, and a fixed option table.
			if (license == null)
			{
				this.NoLicenseKey = true;
				this.PositionCount = 15;
				this.FunctionCount = 20;
				// Sixteen entries, with only index 13 set.
				this.program_bits = new bool[] { false, false, false, false, false, false, false, false, false, false, false, false, false, true , false, false};
				// Forty entries, the same length the keyed branch allocates, so index reads behave
				// alike in both cases.
				this.options_bits = new bool[] { true , true , true , true , true , false, false, true , false, false, true , true , false, false, false, false, true, true , false, false, true , false, false, true, true , false, false, false, false, false, false, false, false, false, false, false, false, false, false, false};
			}
			else 
			{
				this.NoLicenseKey = false;
				this.PositionCount = (int)license.PositionCount;
				this.FunctionCount = (int)license.FunctionCount;
				// Copies licence option entries 104 to 143 into indices 0 to 39, so
				// options_bits[0] is Options[104]. The licence array must therefore have at least
				// 144 entries.
				this.options_bits = new bool[40];
				for (int i = 0; i < this.options_bits.Length; ++i)
					this.options_bits[i] = license.Options[i + 104];

				// Cloned, so this snapshot does not share the licence's array.
				this.program_bits = (bool[])license.Program.Clone();
			}
		}
		/// <summary>
		/// Clones both arrays, because readonly fixes only the references and the elements could
		/// still be changed through a shared array. A null argument throws.
		/// </summary>
		public TOptions(TOptions options)
		{
			this.PositionCount = options.PositionCount;
			this.FunctionCount = options.FunctionCount;
			this.NoLicenseKey  = options.NoLicenseKey;
			this.options_bits = (bool[])options.options_bits.Clone();
			this.program_bits = (bool[])options.program_bits.Clone();
		}
		#endregion
	}
}
