using System;
using System.IO;
using System.Xml;
using System.Collections;
using System.Xml.Serialization;
using ValtaRa.Exceptions;

namespace ValtaRa
{
	/// <summary>
	/// This class implements a list of instrument functions
	/// </summary>
	[Serializable()]
	[XmlInclude(typeof(InstrumentFunction))]
	// This is to add an object collection
	public class InstruFunsList : CollectionBase
	{
		//*************************************************
		/// <summary>
		/// Empty Constructor
		/// </summary>
		public InstruFunsList()
		{
		}
		//*************************************************
		/// <summary>
		/// Indexer
		/// </summary>
		public InstrumentFunction this[int indx]
		{
			//   returns the Item at position indx modulo Count in the Collection 
			get 
			{
				// An empty list returns null instead of throwing. With indx % Count, an index at
				// or beyond Count wraps around, for example index 5 in a list of 3 gives item 2. A
				// negative index gives a negative remainder and the InnerList access throws.
				if (this.Count <= 0)
				{
					return null;
				}
				else
					return (InstrumentFunction)this.InnerList[indx % Count];
			}  
		}
		//*************************************************
		/// <summary>
		/// Adds the instrument function to the list
		/// </summary>
		/// <param name="infun">Function to be added</param>
		/// <returns>The index of the new addition</returns>
		public int Add(InstrumentFunction infun)
		{
			// A null item is not stored, and -1 tells the caller nothing was added.
			if (infun != null)
				return this.InnerList.Add(infun);
			else
				return -1;
		}
		//***************************************
		/// <summary>
		/// Constructor from xml
		/// </summary>
		/// <param name="xmlRd"> The xml to read from</param>
		public InstruFunsList(XmlTextReader xmlRd)
		{
			// This reads from the reader's current position to the end of the stream.
			ReadValues(xmlRd);
		}	
		//***************************************
		/// <summary>
		/// Read the attributes and elements from the xml
		/// An Instrument function is the main independednt
		/// variable used in a calibration.
		/// </summary>
		internal void ReadValues(XmlTextReader xmlRd)
		{
			// Create some variables for the data
			InstrumentFunction msr;
			
			// Move to the next Instruction
			while(xmlRd.Read())
			{
				// Work on each element
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					// Every InstrumentFunction element at any depth is taken, and other elements
					// are ignored. The loop only ends when Read reaches the end, so the reader is
					// left exhausted.
					if (xmlRd.Name == typeof(InstrumentFunction).Name)
					{
						msr = new InstrumentFunction(xmlRd);
						Add(msr);
					}
				}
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

			// Write comment before the spec with descriptions of the attributes and elements
			xmlWr.WriteComment("List of Instrument Functions");

			// write each spec
			foreach (object el in this)
			{
				((InstrumentFunction)el).WriteValues(xmlWr);
			}
	
			// End root element
			xmlWr.WriteEndElement();
		}
		//***************************************
		/// <summary>
		/// Serializes the object to XML and returns the result as a string
		/// </summary>
		/// <returns>Xml document representing the information in the current list</returns>
		public string GetXml()
		{
			// Any failure while writing is wrapped, so callers only need to catch
			// XmlSerializationException.
			try
			{
				// First serialize the current object to write the XML structure
				StringWriterWithEncoding stringWriter = new StringWriterWithEncoding(System.Text.Encoding.UTF8);
				// The writer declares UTF-8 through StringWriterWithEncoding instead of the UTF-16
				// a plain StringWriter reports.
				XmlTextWriter xmlWriter = new XmlTextWriter(stringWriter);
				XmlHelpers.InitializeXmlTextWriter(xmlWriter);

				// Write the XML document
				this.WriteValues(xmlWriter);

				// Close the writer
				xmlWriter.Close();

				// Return the value
				return stringWriter.ToString();
			}
			catch (Exception ex)
			{
				// The cause is kept as the inner exception.
				throw new ValtaRa.Exceptions.XmlSerializationException("Xml serialization failed.",ex);
			}
		}
		//********************************************
		/// <summary>
		/// We should always create the object via this method
		/// </summary>
		/// <param name="sXML">The xml text to read from</param>
		/// <returns>The new list</returns>
		public static InstruFunsList CreateNewFromXML(string sXML)
		{
			// A null or malformed string ends up as XmlSerializationException.
			try
			{
				// Get a new object in XML text format
				StringReader stringReader = new StringReader(sXML);
				XmlTextReader xmlTextReader = new XmlTextReader(stringReader);
				// With no resolver, external entities and DTD references in the input are not
				// fetched.
				xmlTextReader.XmlResolver = null;

				// Create a new object from it
				InstruFunsList newInstance = new InstruFunsList(xmlTextReader);

				// Close Xml reader and string reader
				xmlTextReader.Close();
				stringReader.Close();
				return newInstance;
			}
			catch (Exception ex)
			{
				throw new ValtaRa.Exceptions.XmlSerializationException("Xml deserialization failed.",ex);
			}

		}
	}
}
