/*
 * Holds application-wide option flags and enum choices, and moves them to and from the attributes
 * of a single XML element. The constructor that takes an XmlTextReader calls ReadValues, which
 * reads only the attributes present on the current element. Any setting without an attribute keeps
 * its field initializer. WriteValues emits one element named after the runtime type, carrying
 * every setting under the names ReadValues looks for, so reading back a written element restores
 * each value. GetErrorGraphScalingMultiplier turns the stored scaling choice into a numeric
 * factor.
 */
using System;
using System.Xml;
namespace ValtaRa
{
	[Serializable()]
	public class AppSettings
	{
		/// <summary>
		/// These initial values are what a setting keeps when ReadValues finds no matching
		/// attribute. AllowSaveAsBoth starts true, the other flags start false, and the enum and
		/// separator fields start at the choices given below.
		/// </summary>
		private bool allowSaveAsBoth = true;
		private bool certGeneration;
		private bool calibratorReferenceRequired;
		private bool formatAccordingTodValue;
		/// <summary>
		/// X2 is the starting choice, and its multiplier of 2 is also the fallback that
		/// GetErrorGraphScalingMultiplier returns for an undefined enum value.
		/// </summary>
		private Constants.ErrorGraphScaling _ErrorGraphScaling = Constants.ErrorGraphScaling.X2;
		private bool _AutomaticGraphScaling;
		private Constants.IdLenghtHandling _IdLenghtHandling = Constants.IdLenghtHandling.MAX;
		private bool _SwitchPosAndFunc;
		private Constants.CalibratorSortOrder _calibratorSortOrder = Constants.CalibratorSortOrder.MODEL;
		/// <summary>
		/// Kept as a single character, because XmlConvert.ToChar in ReadValues throws unless the
		/// attribute text is exactly one character long.
		/// </summary>
		private char _PlantSeparator = '/';
		private bool _IncludePlantPath;
		private bool _warnIfCalibratorOverDue;
		private bool _enhancedWorkOrderHandlingEnabled;
		private bool _mobileSecurityPlusEnabled;
		private bool _requireAbnormalPointNote;
		private bool _denyPointSkipping;
		private bool	_showUtcOffset;


		/// <summary>
		/// Leaves every setting at its field initializer.
		/// </summary>
		public AppSettings()
		{
		}
		public bool AllowSaveAsBoth
		{
			get{ return allowSaveAsBoth;} set{ allowSaveAsBoth = value;}
		}
		public bool CertGeneration
		{
			get{ return certGeneration;} set{ certGeneration = value;}
		} 
		public bool CalibratorReferenceRequired
		{
			get{ return calibratorReferenceRequired;} set{ calibratorReferenceRequired = value;}
		} 
		public bool FormatAccordingTodValue
		{
			get{ return formatAccordingTodValue;} set{ formatAccordingTodValue = value;}
		}



		/// <summary>Factor for scaling the monitore erorrs as a graph for the free mode
		/// </summary>
		public Constants.ErrorGraphScaling ErrorGraphScaling
		{
			get{ return _ErrorGraphScaling;} set{ _ErrorGraphScaling = value;}
		}

		/// <summary>Determines the factor for scaling the monitore erorrs as a graph for the free mode.
		/// </summary>
		/// <returns>double</returns>
		public double GetErrorGraphScalingMultiplier()
		{
			// Each listed member maps to a fixed factor. For example, QUARTER gives 0.25,
			// X1ANDHALF gives 1.5 and X10 gives 10.
			switch(_ErrorGraphScaling)
			{
				case Constants.ErrorGraphScaling.QUARTER:
				{
					return 0.25;
				} 
				case Constants.ErrorGraphScaling.HALF:
				{
					return 0.5;
				} 
				case Constants.ErrorGraphScaling.X1:
				{
					return 1.0;
				} 
				case Constants.ErrorGraphScaling.X1ANDHALF:
				{
					return 1.5;
				} 
				case Constants.ErrorGraphScaling.X2:
				{
					return 2;
				} 
				case Constants.ErrorGraphScaling.X4:
				{
					return 4;
				} 
				case Constants.ErrorGraphScaling.X5:
				{
					return 5;
				} 
				case Constants.ErrorGraphScaling.X10:
				{
					return 10;
				} 
				// Reached when the field holds a number that is not a listed member. ReadValues
				// can store such a number because it casts any Int32 from the attribute. The
				// fallback of 2 matches the X2 default.
				default:
				{
					return 2;
				} 
			} 
		}

		/// <summary>
		/// Get and set the flag so the procedures screen can scale the graph in real time
		/// </summary>
		public bool AutomaticGraphScaling
		{
			get{ return _AutomaticGraphScaling;} set{ _AutomaticGraphScaling = value;}
		}

		/// <summary>
		/// Get and set the flag for the handling of invalid id lengths as received from remote hosts.
		/// </summary>
		public Constants.IdLenghtHandling IdLenghtHandling
		{
			get{ return _IdLenghtHandling;} set{ _IdLenghtHandling = value;}
		}


		public Constants.CalibratorSortOrder CalibratorSortOrder
		{
			get{ return _calibratorSortOrder;} set{ _calibratorSortOrder = value;}
		}

		public bool SwitchPosAndFunc
		{
			get{ return _SwitchPosAndFunc;} set{ _SwitchPosAndFunc = value;}
		}


		public char PlantSeparator
		{
			get{ return _PlantSeparator;} set{ _PlantSeparator = value;}
		}


		public bool IncludePlantPath
		{
			get{ return _IncludePlantPath;} set{ _IncludePlantPath = value;}
		}


		/// <summary>
		/// condition report server over due calibrator
		/// </summary>
		public bool WarnIfCalibratorOverDue
		{
			get{ return _warnIfCalibratorOverDue;} set{ _warnIfCalibratorOverDue = value;}
		}

		/// <summary>
		/// 'guide' for procedure: require cond rep for FR
		/// guide does not need workorder from repair or handling of abnormalities
		/// </summary>
		public bool EnhancedWorkOrderHandlingEnabled
		{
			get{ return _enhancedWorkOrderHandlingEnabled;} set{ _enhancedWorkOrderHandlingEnabled = value;}
		}

		public bool MobileSecurityPlusEnabled
		{
			get{ return _mobileSecurityPlusEnabled;} set{ _mobileSecurityPlusEnabled = value;}
		}

		/// <summary>
		/// When enabled, slave must enter a note to an abnormal 'as enc' as is the case with repaired points
		/// </summary>
		public bool RequireAbnormalPointNote
		{
			get{ return _requireAbnormalPointNote;} set{ _requireAbnormalPointNote = value;}
		}


		/// <summary>
		/// When enabled, point skipping will be denied.
		/// </summary>
		public bool DenyPointSkipping
		{
			get{ return _denyPointSkipping;} set{ _denyPointSkipping = value;}
		}

		public bool ShowUtcOffset
		{
			get{ return _showUtcOffset;} set{ _showUtcOffset = value;}
		}


		//***************************************
		public AppSettings(XmlTextReader xmlRd)
		{
			// Reads only the attributes of the element the reader is positioned on and does not
			// advance the reader, so moving past the element is left to the caller.
			ReadValues(xmlRd);
		}

		//***************************************
		/// <summary>
		/// Reads the attributes
		/// </summary>
		/// <param name="xmlRd">XMLTextReader positioned to Type Element</param>
		protected void ReadValues(XmlTextReader xmlRd)
		{
			// Every attribute is optional, because GetAttribute returns null when it is absent and
			// the setting then keeps its current value. A present but malformed value makes
			// XmlConvert throw, and any settings read before it stay assigned. For booleans,
			// XmlConvert.ToBoolean accepts true, false, 1 and 0.
			if (xmlRd.GetAttribute("AllowSaveAsBoth") != null)
			{
				AllowSaveAsBoth = XmlConvert.ToBoolean(xmlRd.GetAttribute("AllowSaveAsBoth"));
			}
			if (xmlRd.GetAttribute("CertGeneration") != null)
			{
				CertGeneration = XmlConvert.ToBoolean(xmlRd.GetAttribute("CertGeneration"));
			}
			if (xmlRd.GetAttribute("CalibratorReferenceRequired") != null)
			{
				CalibratorReferenceRequired = XmlConvert.ToBoolean(xmlRd.GetAttribute("CalibratorReferenceRequired"));
			}
			if (xmlRd.GetAttribute("FormatAccordingTodValue") != null)
			{
				FormatAccordingTodValue = XmlConvert.ToBoolean(xmlRd.GetAttribute("FormatAccordingTodValue"));
			}

			// Enum settings are stored as their integer value, which matches what WriteValues
			// emits. The cast does not check membership, so an attribute of 99 is stored as it is.
			if (xmlRd.GetAttribute("ErrorGraphScaling") != null)
			{
				ErrorGraphScaling = (Constants.ErrorGraphScaling)XmlConvert.ToInt32(xmlRd.GetAttribute("ErrorGraphScaling"));
			}
			if (xmlRd.GetAttribute("AutomaticGraphScaling") != null)
			{
				AutomaticGraphScaling = XmlConvert.ToBoolean(xmlRd.GetAttribute("AutomaticGraphScaling"));
			}
			if (xmlRd.GetAttribute("IdLenghtHandling") != null)
			{
				IdLenghtHandling = (Constants.IdLenghtHandling)XmlConvert.ToInt32(xmlRd.GetAttribute("IdLenghtHandling"));
			}
			if (xmlRd.GetAttribute("SwitchPosAndFunc") != null)
			{
				SwitchPosAndFunc = XmlConvert.ToBoolean(xmlRd.GetAttribute("SwitchPosAndFunc"));
			}
			if (xmlRd.GetAttribute("CalibratorSortOrder") != null)
			{
				CalibratorSortOrder = (Constants.CalibratorSortOrder)XmlConvert.ToInt32(xmlRd.GetAttribute("CalibratorSortOrder"));
			}
			if (xmlRd.GetAttribute("PlantSeparator") != null)
			{
				PlantSeparator = XmlConvert.ToChar(xmlRd.GetAttribute("PlantSeparator"));
			}
			if (xmlRd.GetAttribute("IncludePlantPath") != null)
			{
				IncludePlantPath = XmlConvert.ToBoolean(xmlRd.GetAttribute("IncludePlantPath"));
			}
			if (xmlRd.GetAttribute("WarnIfCalibratorOverDue") != null)
			{
				WarnIfCalibratorOverDue = XmlConvert.ToBoolean(xmlRd.GetAttribute("WarnIfCalibratorOverDue"));
			}
			if (xmlRd.GetAttribute("EnhancedWorkOrderHandlingEnabled") != null)
			{
				EnhancedWorkOrderHandlingEnabled = XmlConvert.ToBoolean(xmlRd.GetAttribute("EnhancedWorkOrderHandlingEnabled"));
			}
			if (xmlRd.GetAttribute("MobileSecurityPlusEnabled") != null)
			{
				MobileSecurityPlusEnabled = XmlConvert.ToBoolean(xmlRd.GetAttribute("MobileSecurityPlusEnabled"));
			}
			if (xmlRd.GetAttribute("DenyPointSkipping") != null)
			{
				DenyPointSkipping = XmlConvert.ToBoolean(xmlRd.GetAttribute("DenyPointSkipping"));
			}
			if (xmlRd.GetAttribute("RequireAbnormalPointNote") != null)
			{
				RequireAbnormalPointNote = XmlConvert.ToBoolean(xmlRd.GetAttribute("RequireAbnormalPointNote"));
			}
			if (xmlRd.GetAttribute("ShowUtcOffset") != null)
			{
				ShowUtcOffset = XmlConvert.ToBoolean(xmlRd.GetAttribute("ShowUtcOffset"));
			}

		}
		//***************************************
		/// <summary>
		/// Write the Xml comprising the attribute values and elements
		/// </summary>
		/// <param name="xmlWr">The xml to write to</param>
		internal void WriteValues(XmlTextWriter xmlWr)
		{
		            // Root Element
		            xmlWr.WriteStartElement(this.GetType().Name.ToString());

		            // Attributes

		            xmlWr.WriteAttributeString("AllowSaveAsBoth", XmlConvert.ToString(AllowSaveAsBoth));
		            // Every setting is written on every call, so a later ReadValues never falls
		            // back to a default for a setting this object had. Booleans come out as the
		            // text true or false.
		            xmlWr.WriteAttributeString("CertGeneration", XmlConvert.ToString(CertGeneration));
		            xmlWr.WriteAttributeString("CalibratorReferenceRequired", XmlConvert.ToString(CalibratorReferenceRequired));
		            xmlWr.WriteAttributeString("FormatAccordingTodValue", XmlConvert.ToString(FormatAccordingTodValue));
		            // The (int) cast writes the enum member's number, which is the form ReadValues
		            // parses back with ToInt32. Renumbering an enum member would therefore change
		            // how existing files load.
		            xmlWr.WriteAttributeString("ErrorGraphScaling", XmlConvert.ToString((int)ErrorGraphScaling));
		            xmlWr.WriteAttributeString("AutomaticGraphScaling", XmlConvert.ToString(AutomaticGraphScaling));
		            xmlWr.WriteAttributeString("IdLenghtHandling", XmlConvert.ToString((int)IdLenghtHandling));
		            xmlWr.WriteAttributeString("SwitchPosAndFunc", XmlConvert.ToString(SwitchPosAndFunc));
		            xmlWr.WriteAttributeString("CalibratorSortOrder", XmlConvert.ToString((int)CalibratorSortOrder));
		            // Written as one-character text, which is the only form ToChar in ReadValues
		            // accepts.
		            xmlWr.WriteAttributeString("PlantSeparator", XmlConvert.ToString(PlantSeparator));
		            xmlWr.WriteAttributeString("IncludePlantPath", XmlConvert.ToString(IncludePlantPath));
		            xmlWr.WriteAttributeString("WarnIfCalibratorOverDue", XmlConvert.ToString(WarnIfCalibratorOverDue));
		            xmlWr.WriteAttributeString("EnhancedWorkOrderHandlingEnabled", XmlConvert.ToString(EnhancedWorkOrderHandlingEnabled));
		            xmlWr.WriteAttributeString("MobileSecurityPlusEnabled", XmlConvert.ToString(MobileSecurityPlusEnabled));
		            xmlWr.WriteAttributeString("DenyPointSkipping", XmlConvert.ToString(DenyPointSkipping));
		            xmlWr.WriteAttributeString("RequireAbnormalPointNote", XmlConvert.ToString(RequireAbnormalPointNote));
		            xmlWr.WriteAttributeString("ShowUtcOffset", XmlConvert.ToString(ShowUtcOffset));


		            // End root element
		            xmlWr.WriteEndElement();
		}
	}
}
