/*
 * Collects EventResult objects and moves them to and from an XML string that is tagged with a
 * data-format version. GetXml writes the whole list through WriteValues into a string, and
 * CreateNewFromXml parses one back through ReadValues. GetXMLVersionNumber reads only the version
 * attribute, so the two XmlFileIs checks can compare it with BxDataVersion before the list is
 * loaded.
 */
using System;
using System.Xml;
using System.Collections;
using System.Text;
using System.IO;

namespace ValtaRa
  {
  [Serializable]
  public class EventResultsList : System.Collections.CollectionBase
    {

    #region Constants
    // Done here to prevent circular reference to CommProfile.
    internal const double BxDataVersion = 1.9;
    #endregion

    #region Constructors
    public EventResultsList()
      {
      }
    #endregion

    #region Public Properties

    public EventResult this[int indx]
      {
      get
        {
        // An empty list yields null for any index; on a non-empty list an out-of-range index
        // throws from InnerList.
        if (Count <= 0)
          {
          return null;
          }
        else
          {
          return ((EventResult)InnerList[indx]);
          }
        }
      }

    #endregion

    #region Public Methods
    public int Add(EventResult ce)
      {
      // Null entries are not stored and are reported with -1 instead of an index.
      if (ce != null)
        return InnerList.Add(ce);
      else
        return -1;
      }

    public void Sort()
      {
      // Uses the default comparer, so the order comes from EventResult's own comparison.
      InnerList.Sort();
      }

    public void Remove(EventResult er) 
      {
        // Goes through List rather than InnerList, so CollectionBase's validation and removal
        // hooks run.
        List.Remove(er);
      }
    #endregion

    #region XmlIo Methods
    internal EventResultsList(XmlTextReader xmlRd) 
      {
      ReadValues(xmlRd);
      }
    internal void ReadValues(XmlTextReader xmlRd) 
      {
      // Adds an entry for each EventResult start element until the EventResultsList end tag,
      // ignoring other elements.
      while(xmlRd.Read())
        {
        if(xmlRd.NodeType == XmlNodeType.Element)
          {
          if(xmlRd.Name == typeof(EventResult).Name)
            Add(new EventResult(xmlRd));
          }
        else if(xmlRd.NodeType == XmlNodeType.EndElement)
          {
          if (xmlRd.Name == this.GetType().Name)
            break;
          }
        }
      }
    internal void WriteValues(XmlTextWriter xmlWr) 
      {
      xmlWr.WriteStartElement(this.GetType().Name);
      // Put the BxData version in the first element written:
      xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion.ToString());
      foreach (EventResult er in this)
        {
        // RecommendedCalibrators is detached while each result is written, so it is left out of
        // the XML, and it is then restored on the in-memory procedure.
        CalibratorList recommendedCalibrators = er.CalnProcedure.RecommendedCalibrators;
        er.CalnProcedure.RecommendedCalibrators = null;
        er.WriteValues(xmlWr);
        er.CalnProcedure.RecommendedCalibrators = recommendedCalibrators; // put back for memory instance
        }
      xmlWr.WriteEndElement();
      }

    public String GetXml() 
      {
      try
        {
        StringWriterWithEncoding sw = new StringWriterWithEncoding(Encoding.UTF8);
        XmlTextWriter xmlWr = new XmlTextWriter(sw);
        XmlHelpers.InitializeXmlTextWriter(xmlWr);
        WriteValues(xmlWr);
        // Closing the writer flushes buffered output before the string is taken.
        xmlWr.Close();
        return(sw.ToString());
        }
      // Rethrow critical exceptions (typical example: OutOfMemoryException).
      // Those exception should be handled by the caller.
      catch (OutOfMemoryException)
        {
        throw;
        }
      catch (Exception err)
        {
        throw new ValtaRa.Exceptions.XmlSerializationException( "Xml serialization failed.", err);
        }
      }

    public static EventResultsList CreateNewFromXml(string sXML)
      {
      try
        {
        StringReader sr = new StringReader(sXML);
        XmlTextReader xmlRd = new XmlTextReader(sr);
        // With no resolver, external DTDs and entities are not fetched while parsing.
        xmlRd.XmlResolver = null;
        EventResultsList erl = new EventResultsList(xmlRd);
        xmlRd.Close();
        sr.Close();
        return erl;
        }
      catch (Exception err)
        {
        throw new ValtaRa.Exceptions.XmlSerializationException( "Xml deserialization failed.", err);
        }
      }

    public static double GetXMLVersionNumber(string sXML)
      {
      try
        {
        // Stays 0 when no EventResultsList element is found, which then counts as older than
        // BxDataVersion.
        double version = 0;
        StringReader sr = new StringReader(sXML);
        XmlTextReader xmlRd = new XmlTextReader(sr);
        xmlRd.XmlResolver = null;

        while (xmlRd.Read())
          {
          if (xmlRd.NodeType == XmlNodeType.Element && xmlRd.Name == typeof(EventResultsList).Name)
            {
            // Only the first EventResultsList element's attribute is used.
            version = new Value(xmlRd.GetAttribute("BxDataVersion"), Value.UseAwayFromZeroRounding).ToDouble();
            break;
            }
          }

        xmlRd.Close();
        sr.Close();
        return version;
        }
      catch (Exception err)
        {
        throw new ValtaRa.Exceptions.XmlSerializationException("Xml version check failed.", err);
        }
      }

    public static bool XmlFileIsNewerThanELVILIX(string sXML)
      {
      // The call sits outside the try, so a failure here surfaces as the XmlSerializationException
      // from GetXMLVersionNumber.
      double xmlfileversionnumber = GetXMLVersionNumber(sXML);
      try
        {
        // For example, a file tagged 2.0 is newer than 1.9, while one tagged 1.9 is neither newer
        // nor older.
        if (xmlfileversionnumber > BxDataVersion)
          return true;
        else
          return false;
        }
      catch
        {
        return true;
        }
      }

    public static bool XmlFileIsOlderThanELVILIX(string sXML)
      {
      double xmlfileversionnumber = GetXMLVersionNumber(sXML);
      try
        {
        // For example, 1.8, or a missing root element read as version 0, is older than 1.9.
        if (xmlfileversionnumber < BxDataVersion)
          return true;
        else
          return false;
        }
      catch
        {
        return true;
        }
      }
    #endregion
    }
  } // end of namespace ValtaRa
