/*
 * Static helpers that step an XmlTextReader to named elements and prepare an XmlTextWriter with an
 * indented standalone declaration and a fixed leading comment.
 */
using System;
using System.Xml;

namespace ValtaRa
{
	public class XmlHelpers
	{
		public XmlHelpers()
		{
		}

		internal static bool MoveToNext(XmlTextReader xmlRd, Type typeToTest)
		{
			xmlRd.Read();
			xmlRd.MoveToContent();	
			return xmlRd.Name == typeToTest.Name;
		}

		internal static bool MoveToNext(XmlTextReader xmlRd, string sTypeToTest)
		{
			xmlRd.Read();
			xmlRd.MoveToContent();	
			return xmlRd.Name == sTypeToTest;				
		}

		/// <summary>
		/// Scans forward for a start element named sTypeToTest, returning false if an end element
		/// named sLeaveAtEndElement or the end of input comes first; the reader then rests on the
		/// node that ended the scan.
		/// </summary>
		internal static bool MoveToNext(XmlTextReader xmlRd, string sTypeToTest, string sLeaveAtEndElement)
		{
			while(xmlRd.Read())
			{
				if(xmlRd.NodeType == XmlNodeType.Element)
				{
					if(xmlRd.Name == sTypeToTest)
					{
						return true;						
					}
				}
				else if(xmlRd.NodeType == XmlNodeType.EndElement)
				{
					if(xmlRd.Name == sLeaveAtEndElement)
					{
						return false;						
					}
				}
			}
			
			return false;
		}

		internal static object ReadAttribute(XmlTextReader xmlRd, string attributeName)
		{
			try
			{
				return xmlRd.GetAttribute(attributeName);					
			}
			catch(ArgumentNullException)
			{
				return null;
			}		
		}

		
		/// <summary>
		/// Tests the current node before reading, so a reader already on the matching end element
		/// does not move.
		/// </summary>
		internal static void MoveToEndElement(XmlTextReader xmlRd, Type typeToTest)
		{
			do
			{
				if(xmlRd.NodeType == XmlNodeType.EndElement)
				{
					if(xmlRd.Name == typeToTest.Name)
					{
						break;
					}
				}
			}
			while(xmlRd.Read());
		}

		internal static void InitializeXmlTextWriter(XmlTextWriter xmlWr)
		{
			xmlWr.Formatting = Formatting.Indented;
			xmlWr.WriteStartDocument(true);
			xmlWr.WriteComment("Vellelia Calibration Data Object Model (QCAL)");			
		}		
	}
}
