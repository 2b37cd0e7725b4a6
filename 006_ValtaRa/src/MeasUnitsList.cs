using System;
using System.Xml;
using System.IO;
using System.Collections;
using ValtaRa.Constants;
using ValtaRa.Exceptions;


namespace ValtaRa
{
	/// <summary>
	/// This class encapsulates an ArrayList of MeasUnit, and also defines the
	/// CompareTo function to provide sorted list by unit codes.
	/// DB data Ref: 'Module.dpr; UDimensionList' & 'UnitItf.pas; TUnit'
	/// </summary>
	[Serializable]
	public class MeasUnitsList:CollectionBase
	{
		//version of this xml based BxDataVersion storage format
		internal const string BxDataVersion = "1.0";

		
		public MeasUnitsList()
		{
			Clear();
		}
		/// <summary>
		/// Returns a reference to a MeasUnit instance.
		/// </summary>
		public MeasUnit this[int index]
		{
			get { return((MeasUnit)InnerList[index]);}
		}

		public int Add(MeasUnit measUnit)
		{
			return InnerList.Add(measUnit);
		}
		/// <summary>
		/// sort the list by unit codes[CompareTo() defined in MeasUnit].
		/// </summary>
		public void Sort()
		{
			// An ArgumentException from the sort is swallowed, and the list may then be left
			// partly ordered.
			try
			{
				InnerList.Sort();
			}
			catch(System.ArgumentException)
			{
			}

		}

		public void CopyTo(Array array, int index)
		{
			InnerList.CopyTo(array, index);
		}
 

		public MeasUnitsList(XmlTextReader xmlRd)
		{
			ReadValues(xmlRd);
		}
		internal void ReadValues(XmlTextReader xmlRd)
		{
			// MeasUnit elements are collected at any depth until the closing MeasUnitsList tag.
			// Reading stops there so that the reader stays usable for the caller.
			while(xmlRd.Read())
			{
				if(xmlRd.NodeType == XmlNodeType.Element)
				{
					if(xmlRd.Name == typeof(MeasUnit).Name)
					{
						MeasUnit newMeasUnit = new MeasUnit(xmlRd);
						Add(newMeasUnit);
					}
				}
				else if(xmlRd.NodeType == XmlNodeType.EndElement)
				{
					if(xmlRd.Name == this.GetType().Name)
					{
						break;
					}
				}
			}
		}//end of ReadValues(XmlTextReader xmlRd)

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			//write beginning of MeasUnitsList start element and
			//File XML version Attribute
			xmlWr.WriteStartElement(this.GetType().Name.ToString());
			// The format version is written as an attribute, but ReadValues does not check it.
			xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion);
			xmlWr.WriteComment("List of MeasUnits");
			//Write all unit list
			foreach(MeasUnit measUnit in InnerList)
			{
				measUnit.WriteValues(xmlWr);
			}
			//finish MeasUnitsList
			xmlWr.WriteFullEndElement();
		}//end of WriteValues(XmlTextWriter xmlWr)

		/// <summary>
		/// Returns an Xml representation of the current
		/// MeasUnitsList class as a string object.
		/// </summary>
		public string GetXml()
		{
			//This function is designed for those circumstances where Xml is desired
			//directly within the object that is being serialized.  It creates its own
			//XmlTextWriter and StringWriterWithEncoding for serialization.
			try
			{
				// The writer carries UTF-8 so the XML declaration matches, even though the result
				// is a string.
				StringWriterWithEncoding s = new StringWriterWithEncoding(System.Text.Encoding.UTF8);
				XmlTextWriter xWriter = new XmlTextWriter (s);
				XmlHelpers.InitializeXmlTextWriter(xWriter);
				WriteValues (xWriter);
				return s.ToString();
						}
			catch (Exception ex)
			{
				throw new XmlSerializationException("Xml serialization failed.", ex);
			}
		}//end of GetXml

		/// <summary>
		/// Utilizes a Xml serialized string to create a new instance of the MeasUnitsList
		/// class in memory.
		/// </summary>
		public static MeasUnitsList CreateNewFromXml(string sXML)
		{
			//This function is designed to serve as the provider of a serialized class implentation
			//from teh object to which it belongs.  It will not handle a stream but rather a string
			//object.
			try
			{
				StringReader sr = new StringReader(sXML);
				XmlTextReader xReader = new XmlTextReader(sr);
				// With no resolver, the input cannot pull in external entities or DTDs.
				xReader.XmlResolver = null;
				MeasUnitsList mUnitsList = new MeasUnitsList(xReader);
				xReader.Close();
				sr.Close();
				return mUnitsList;
			}
			catch(Exception ex)
			{
				throw new XmlSerializationException("Xml deserialization failed.", ex);
			}
		}
	}//end of class MeasUnitsList
}//end of namespace ValtaRa
