using System;
using System.Xml;
using ValtaRa.Constants;
using ValtaRa.Exceptions;

namespace ValtaRa
{
	/// <summary>
	/// Base Reference Junction
	/// </summary>
	[Serializable]
	public class RefJunction
	{
		/// <summary>
		/// Holds an RJModes value stored as an int.
		/// </summary>
		private int _mode;

		///Default Constructor
		public RefJunction() : this((int)RJModes.MANUAL) { }

		// Constructor
		public RefJunction(int mode)
		{
			_mode = mode;
		}

		///Returns the mode
		public int Mode
		{
			get { return _mode; }
		}

		// internal: helper creator, for tc-sensor
		internal RefJunction(XmlTextReader xmlRd)
		{
			// A missing Mode attribute makes XmlConvert.ToInt32 throw.
			_mode = XmlConvert.ToInt32(xmlRd.GetAttribute("Mode"));
		}

		// internal: writes data fields
		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			// The element name is fixed to RefJunction, so subclasses must override this method to
			// write their own name.
			xmlWr.WriteStartElement(typeof(RefJunction).Name.ToString());
			xmlWr.WriteAttributeString("Mode" , XmlConvert.ToString(_mode) );
			xmlWr.WriteEndElement();
		}
	}

	/// <summary>
	/// External RJ Device class
	/// </summary>
	[Serializable]
	public class ExternalRJ : RefJunction
	{
		public MeasSensor Sensor; // external sensor, may be null

		///Default Constructor
		public ExternalRJ() : base((int)RJModes.EXTERNAL) { }

		///Constructor with argument
		public ExternalRJ(RJModes mode) : base((int)mode) { }

		// internal: constructor based on xml-file
		internal ExternalRJ(XmlTextReader xmlRd) : base((int)RJModes.EXTERNAL)
		{
			// Reads forward until the end tag named after this type. It must be called while the
			// reader is on this type's start element.
			ReadValues(xmlRd);
		}

		// internal: constructor based on xml-file, with mode
		internal ExternalRJ(XmlTextReader xmlRd, RJModes mode) : base((int)mode)
		{
			ReadValues(xmlRd);
		}

		// assigns data fields from xml-file, for tc-sensor
		protected void ReadValues(XmlTextReader xmlRd)
		{
			// A self-closing element (no sensor written) has no closing tag to read up to.
			if (xmlRd.IsEmptyElement)
				return;
			while (xmlRd.Read())
			{
				
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					if (xmlRd.Name == typeof(SensorRTD).Name)
					{
						// If several sensor elements appear, the last one read wins. Elements of
						// other types are skipped.
						Sensor = new SensorRTD(xmlRd);
					}
					else if (xmlRd.Name == typeof(SensorCallendarVanDusen).Name)
					{
						Sensor = new SensorCallendarVanDusen(xmlRd);
					}
				}
				else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == GetType().Name)
				{
					// The end-tag name must equal the runtime type name, matching the name
					// WriteValues writes.
					break;
				}
			}
		}
		// internal: writes data fields for tc-sensor
		override internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name.ToString());
			xmlWr.WriteAttributeString("Mode" , XmlConvert.ToString(Mode) );
			if (Sensor != null)
				Sensor.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
		}
	}

	/// <summary>
	/// Manual RJ Device class
	/// </summary>
	[Serializable]
	public class ManualRJ : RefJunction
	{
		public QuantityValue Temperature; // type is Celsius
		public double ErrRdOut;    // correction for display output

		/// Constructor
		public ManualRJ() : base((int)RJModes.MANUAL) { ErrRdOut = 0; }

		// internal: constructor based on xml-file
		internal ManualRJ(XmlTextReader xmlRd) : base((int)RJModes.MANUAL)
		{
			// Temperature stays null if no QuantityValue child is found.
			ReadValues(xmlRd);
		}

		// assigns data fields from xml-file, for tc-sensor
		protected void ReadValues(XmlTextReader xmlRd)
		{
			if (xmlRd.IsEmptyElement)
				return;
			while (xmlRd.Read())
			{
				
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					if (xmlRd.Name == typeof(QuantityValue).Name)
					{
						// The last QuantityValue read becomes the temperature.
						Temperature = new QuantityValue(xmlRd, "Temperature");
					}
	
				}
				else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == GetType().Name)
				{
					break;
				}
			}
		}
		// internal: writes data fields for tc-sensor
		override internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name.ToString());
			xmlWr.WriteAttributeString("Mode" , XmlConvert.ToString(Mode) );
			// A null Temperature writes only Mode. Reading that back leaves Temperature null.
			if (Temperature != null)
				Temperature.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
		}
	}

	/// <summary>
	/// Manual 0 C' RJ Device class
	/// </summary>
	[Serializable]
	public class ManualRJ_0C : RefJunction
	{
		public QuantityValue Temperature; // type is Celsius 
		public double ErrRdOut;    // correction for display output

		/// Constructor
		public ManualRJ_0C() : base((int)RJModes.MANUAL_0C) { 
				ErrRdOut = 0;
				// The temperature is fixed at 0 C.
				Temperature = new QuantityValue(Unit.C, new Value(0.0, Value.UseAwayFromZeroRounding));
		}

		// internal: constructor based on xml-file
		internal ManualRJ_0C(XmlTextReader xmlRd) : base((int)RJModes.MANUAL_0C)
		{
			// Nothing is read from XML. Temperature is always reset to 0 C, because WriteValues
			// stores only Mode.
			ErrRdOut = 0;
			Temperature = new QuantityValue(Unit.C, new Value(0.0, Value.UseAwayFromZeroRounding));
		}

		// internal: writes data fields for tc-sensor
		override internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name.ToString());
			xmlWr.WriteAttributeString("Mode", XmlConvert.ToString(Mode));
			xmlWr.WriteEndElement();
		}
	}
}
