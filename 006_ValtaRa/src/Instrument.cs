/*
 * Holds the identifying fields and the user-defined text and check fields of a position and its
 * device, and moves them to and from XML attributes. ReadValues takes every field from attributes
 * of the reader's current element, and WriteValues writes them as attributes on whatever element
 * the caller has already opened, so both work on one element and never touch child nodes.
 * Subclasses override both and call the base first, then handle their own attributes and children.
 * GetFriendlyID builds a display label from the position and device IDs.
 */
using System;
using System.Xml;

namespace ValtaRa
{
	/// <summary>
	/// The Serializable attribute lets BinaryFormatter, as used by ObjCloner.DeepCopy, copy
	/// instances; every field type reached from a derived class must be serializable too.
	/// </summary>
	[Serializable]
	public class Instrument
	{
		/// <summary>
		/// Format version stamped on every write; WriteValues emits this constant, not the
		/// InternalVersion field.
		/// </summary>
		private const string _INTERNALVERSION = "1.6";

		/// <summary>
		/// Starts at the current format version, but ReadValues replaces it with whatever the XML
		/// holds, which is null when the attribute is absent.
		/// </summary>
		public string InternalVersion = _INTERNALVERSION;		

		/// <summary>
		/// Position identity; PositionID together with DeviceID also feeds GetFriendlyID.
		/// </summary>
		public string PositionID;
		public string PositionName;
		public string Name;

		/// <summary>
		/// Device identity fields, each read unconditionally, so a missing attribute leaves the
		/// field null.
		/// </summary>
		public string DeviceID;
		public string DeviceSerialNumber;
		public string DeviceModel;
		public string DeviceModelManufacturer;

		/// <summary>
		/// Read unconditionally like the identity fields, so an absent attribute overwrites any
		/// earlier value with null.
		/// </summary>
		public string PositionLocation;
		public string PositionWorkorder;
		public string PositionPlant;
		/// <summary>
		/// Unlike its neighbours, ReadValues overwrites this only when the attribute exists, so a
		/// value set before reading survives XML that lacks it.
		/// </summary>
		public string DeviceSensorSerialNumber;		

		/// <summary>
		/// Five free-text user fields for the instrument; a missing attribute reads back as null.
		/// </summary>
		public string InstrumentUFText1;
		public string InstrumentUFText2;
		public string InstrumentUFText3;
		public string InstrumentUFText4;
		public string InstrumentUFText5;

		/// <summary>
		/// Five user check flags for the instrument; they default to false and keep their current
		/// value when the attribute is absent on read.
		/// </summary>
		public bool InstrumentUFCheck1;
		public bool InstrumentUFCheck2;
		public bool InstrumentUFCheck3;
		public bool InstrumentUFCheck4;
		public bool InstrumentUFCheck5;

		/// <summary>
		/// Five free-text user fields for the position, read and written the same way as the
		/// instrument ones.
		/// </summary>
		public string PositionUFText1;
		public string PositionUFText2;
		public string PositionUFText3;
		public string PositionUFText4;
		public string PositionUFText5;


		/// <summary>
		/// Five position check flags with the same default-false, keep-if-absent reading rule.
		/// </summary>
		public bool PositionUFCheck1;
		public bool PositionUFCheck2;
		public bool PositionUFCheck3;
		public bool PositionUFCheck4;
		public bool PositionUFCheck5;

                /// <summary>
                /// Five free-text user fields for the device.
                /// </summary>
                public string DeviceUFText1;
                public string DeviceUFText2;
                public string DeviceUFText3;
                public string DeviceUFText4;
                public string DeviceUFText5;

                /// <summary>
                /// Five device check flags, again defaulting to false and left unchanged when their
                /// attribute is missing.
                /// </summary>
                public bool DeviceUFCheck1;
                public bool DeviceUFCheck2;
                public bool DeviceUFCheck3;
                public bool DeviceUFCheck4;
                public bool DeviceUFCheck5;

        /// <summary>
        /// Joins both IDs as "PositionID : DeviceID" when both are non-null, falls back to
        /// whichever one is set, and returns an empty string when both are null; for example
        /// PositionID "P1" with DeviceID "D7" gives "P1 : D7", and only DeviceID "D7" gives "D7".
        /// An empty string counts as set, so "" and "D7" give " : D7".
        /// </summary>
        public string GetFriendlyID()
        {
            string strFriendlyPositionID;
            if (PositionID != null)
            {
                strFriendlyPositionID = PositionID;
                if (DeviceID != null)
                {
                    strFriendlyPositionID += " : ";
                    strFriendlyPositionID += DeviceID;
                }
            }
            else
            {
                if (DeviceID != null)
                {
                    strFriendlyPositionID = DeviceID;
                }
                else
                {
                    strFriendlyPositionID = "";
                }
            }
            return strFriendlyPositionID;
        }

		/// <summary>
		/// Reads attributes of the reader's current node without moving the reader, so the caller
		/// must leave it on the start element; once a subclass steps into child nodes, GetAttribute
		/// would read the child's attributes instead.
		/// </summary>
		protected virtual void ReadValues(XmlTextReader xmlRd)
		{
			InternalVersion = xmlRd.GetAttribute("InternalVersion");

			PositionID = xmlRd.GetAttribute("PositionID");
			PositionName = xmlRd.GetAttribute("PositionName");
			Name = xmlRd.GetAttribute("Name");

			DeviceID = xmlRd.GetAttribute("DeviceID");
			DeviceSerialNumber = xmlRd.GetAttribute("DeviceSerialNumber");
			DeviceModel = xmlRd.GetAttribute("DeviceModel");
			DeviceModelManufacturer = xmlRd.GetAttribute("DeviceModelManufacturer");

			PositionLocation = xmlRd.GetAttribute("PositionLocation");
			PositionWorkorder = xmlRd.GetAttribute("PositionWorkorder");
			PositionPlant = xmlRd.GetAttribute("PositionPlant");

			if(xmlRd.GetAttribute("DeviceSensorSerialNumber") != null)
			{
				DeviceSensorSerialNumber = xmlRd.GetAttribute("DeviceSensorSerialNumber");
			}		

			InstrumentUFText1 = xmlRd.GetAttribute("InstrumentUFText1");
			InstrumentUFText2 = xmlRd.GetAttribute("InstrumentUFText2");
			InstrumentUFText3 = xmlRd.GetAttribute("InstrumentUFText3");
			InstrumentUFText4 = xmlRd.GetAttribute("InstrumentUFText4");
			InstrumentUFText5 = xmlRd.GetAttribute("InstrumentUFText5");

			// XmlConvert.ToBoolean accepts only the XML Schema forms true, false, 1 and 0,
			// ignoring surrounding whitespace, and throws FormatException otherwise, so one
			// malformed flag aborts the whole read.
			if(xmlRd.GetAttribute("InstrumentUFCheck1") != null)
			{
				InstrumentUFCheck1 = XmlConvert.ToBoolean(xmlRd.GetAttribute("InstrumentUFCheck1"));
			}if(xmlRd.GetAttribute("InstrumentUFCheck2") != null)
			{
				InstrumentUFCheck2 = XmlConvert.ToBoolean(xmlRd.GetAttribute("InstrumentUFCheck2"));
			}if(xmlRd.GetAttribute("InstrumentUFCheck3") != null)
			{
				InstrumentUFCheck3 = XmlConvert.ToBoolean(xmlRd.GetAttribute("InstrumentUFCheck3"));
			}if(xmlRd.GetAttribute("InstrumentUFCheck4") != null)
			{
				InstrumentUFCheck4 = XmlConvert.ToBoolean(xmlRd.GetAttribute("InstrumentUFCheck4"));
			}if(xmlRd.GetAttribute("InstrumentUFCheck5") != null)
			{
				InstrumentUFCheck5 = XmlConvert.ToBoolean(xmlRd.GetAttribute("InstrumentUFCheck5"));
			}

			PositionUFText1 = xmlRd.GetAttribute("PositionUFText1");
			PositionUFText2 = xmlRd.GetAttribute("PositionUFText2");
			PositionUFText3 = xmlRd.GetAttribute("PositionUFText3");
			PositionUFText4 = xmlRd.GetAttribute("PositionUFText4");
			PositionUFText5 = xmlRd.GetAttribute("PositionUFText5");

			if(xmlRd.GetAttribute("PositionUFCheck1") != null)
			{
				PositionUFCheck1 = XmlConvert.ToBoolean(xmlRd.GetAttribute("PositionUFCheck1"));
			}if(xmlRd.GetAttribute("PositionUFCheck2") != null)
			{
				PositionUFCheck2 = XmlConvert.ToBoolean(xmlRd.GetAttribute("PositionUFCheck2"));
			}if(xmlRd.GetAttribute("PositionUFCheck3") != null)
			{
				PositionUFCheck3 = XmlConvert.ToBoolean(xmlRd.GetAttribute("PositionUFCheck3"));
			}if(xmlRd.GetAttribute("PositionUFCheck4") != null)
			{
				PositionUFCheck4 = XmlConvert.ToBoolean(xmlRd.GetAttribute("PositionUFCheck4"));
			}if(xmlRd.GetAttribute("PositionUFCheck5") != null)
			{
				PositionUFCheck5 = XmlConvert.ToBoolean(xmlRd.GetAttribute("PositionUFCheck5"));
			}

                        // Device texts follow the same unconditional pattern, so absent attributes
                        // become null.
                        DeviceUFText1 = xmlRd.GetAttribute("DeviceUFText1");
                        DeviceUFText2 = xmlRd.GetAttribute("DeviceUFText2");
                        DeviceUFText3 = xmlRd.GetAttribute("DeviceUFText3");
                        DeviceUFText4 = xmlRd.GetAttribute("DeviceUFText4");
                        DeviceUFText5 = xmlRd.GetAttribute("DeviceUFText5");

                        if (xmlRd.GetAttribute("DeviceUFCheck1") != null)
                        {
                            DeviceUFCheck1 = XmlConvert.ToBoolean(xmlRd.GetAttribute("DeviceUFCheck1"));
                        }
                        if (xmlRd.GetAttribute("DeviceUFCheck2") != null)
                        {
                            DeviceUFCheck2 = XmlConvert.ToBoolean(xmlRd.GetAttribute("DeviceUFCheck2"));
                        }
                        if (xmlRd.GetAttribute("DeviceUFCheck3") != null)
                        {
                            DeviceUFCheck3 = XmlConvert.ToBoolean(xmlRd.GetAttribute("DeviceUFCheck3"));
                        }
                        if (xmlRd.GetAttribute("DeviceUFCheck4") != null)
                        {
                            DeviceUFCheck4 = XmlConvert.ToBoolean(xmlRd.GetAttribute("DeviceUFCheck4"));
                        }
                        if (xmlRd.GetAttribute("DeviceUFCheck5") != null)
                        {
                            DeviceUFCheck5 = XmlConvert.ToBoolean(xmlRd.GetAttribute("DeviceUFCheck5"));
                        }
        }

		/// <summary>
		/// Writes attributes only, so the caller must have called WriteStartElement and written no
		/// child content yet; InstrumentFunction opens its element before calling this.
		/// </summary>
		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			// Writing the constant means a read-then-write round trip stores the current version,
			// whatever version the input carried.
			xmlWr.WriteAttributeString("InternalVersion", _INTERNALVERSION);
	
			// WriteAttributeString with a null value writes an empty attribute, so a null string
			// field is read back as an empty string rather than null.
			xmlWr.WriteAttributeString("PositionID", PositionID);
			xmlWr.WriteAttributeString("PositionName", PositionName);
			xmlWr.WriteAttributeString("Name", Name);

			xmlWr.WriteAttributeString("DeviceID", DeviceID);
			xmlWr.WriteAttributeString("DeviceSerialNumber", DeviceSerialNumber);
			xmlWr.WriteAttributeString("DeviceModel", DeviceModel );
			xmlWr.WriteAttributeString("DeviceModelManufacturer", DeviceModelManufacturer);

			xmlWr.WriteAttributeString("PositionLocation", PositionLocation);
			xmlWr.WriteAttributeString("PositionWorkorder", PositionWorkorder);
			xmlWr.WriteAttributeString("PositionPlant", PositionPlant);

			// Written even when null, so XML produced here always carries the attribute and the
			// conditional read will take the written value.
			xmlWr.WriteAttributeString("DeviceSensorSerialNumber", DeviceSensorSerialNumber);

			xmlWr.WriteAttributeString("InstrumentUFText1", InstrumentUFText1);
			xmlWr.WriteAttributeString("InstrumentUFText2", InstrumentUFText2);
			xmlWr.WriteAttributeString("InstrumentUFText3", InstrumentUFText3);
			xmlWr.WriteAttributeString("InstrumentUFText4", InstrumentUFText4);
			xmlWr.WriteAttributeString("InstrumentUFText5", InstrumentUFText5);


			// XmlConvert.ToString writes lowercase true or false, which the conditional reads in
			// ReadValues parse back.
			xmlWr.WriteAttributeString("InstrumentUFCheck1", XmlConvert.ToString(InstrumentUFCheck1));
			xmlWr.WriteAttributeString("InstrumentUFCheck2", XmlConvert.ToString(InstrumentUFCheck2));
			xmlWr.WriteAttributeString("InstrumentUFCheck3", XmlConvert.ToString(InstrumentUFCheck3));
			xmlWr.WriteAttributeString("InstrumentUFCheck4", XmlConvert.ToString(InstrumentUFCheck4));
			xmlWr.WriteAttributeString("InstrumentUFCheck5", XmlConvert.ToString(InstrumentUFCheck5));

			xmlWr.WriteAttributeString("PositionUFText1", PositionUFText1);
			xmlWr.WriteAttributeString("PositionUFText2", PositionUFText2);
			xmlWr.WriteAttributeString("PositionUFText3", PositionUFText3);
			xmlWr.WriteAttributeString("PositionUFText4", PositionUFText4);
			xmlWr.WriteAttributeString("PositionUFText5", PositionUFText5);


			xmlWr.WriteAttributeString("PositionUFCheck1", XmlConvert.ToString(PositionUFCheck1));
			xmlWr.WriteAttributeString("PositionUFCheck2", XmlConvert.ToString(PositionUFCheck2));
			xmlWr.WriteAttributeString("PositionUFCheck3", XmlConvert.ToString(PositionUFCheck3));
			xmlWr.WriteAttributeString("PositionUFCheck4", XmlConvert.ToString(PositionUFCheck4));
			xmlWr.WriteAttributeString("PositionUFCheck5", XmlConvert.ToString(PositionUFCheck5));

			xmlWr.WriteAttributeString("DeviceUFText1", DeviceUFText1);
			xmlWr.WriteAttributeString("DeviceUFText2", DeviceUFText2);
			xmlWr.WriteAttributeString("DeviceUFText3", DeviceUFText3);
			xmlWr.WriteAttributeString("DeviceUFText4", DeviceUFText4);
			xmlWr.WriteAttributeString("DeviceUFText5", DeviceUFText5);


			xmlWr.WriteAttributeString("DeviceUFCheck1", XmlConvert.ToString(DeviceUFCheck1));
			xmlWr.WriteAttributeString("DeviceUFCheck2", XmlConvert.ToString(DeviceUFCheck2));
			xmlWr.WriteAttributeString("DeviceUFCheck3", XmlConvert.ToString(DeviceUFCheck3));
			xmlWr.WriteAttributeString("DeviceUFCheck4", XmlConvert.ToString(DeviceUFCheck4));
			xmlWr.WriteAttributeString("DeviceUFCheck5", XmlConvert.ToString(DeviceUFCheck5));
		}
	}
}
