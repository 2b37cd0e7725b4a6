/*
 * Typed collection of CalnProcedure objects with a selected active procedure, sort helpers and XML
 * round-tripping. Each sort method hands InnerList one of the nested comparers. Serialization
 * wraps the procedures in an element named after this class that carries a BxDataVersion
 * attribute, and the static helpers read that attribute back so callers can compare a stored
 * document's version with the current one before loading it.
 */
using System;
using System.Xml;
using System.IO;
using System.Collections;
using Algorithms;
using ValtaRa.Exceptions;

namespace ValtaRa
{
    [Serializable]
    public sealed partial class CalnProcsList : System.Collections.CollectionBase
    {
        CalnProcedure activeProcedure;
        /// <summary>
        /// The format version written with every list and the value the version helpers compare
        /// against.
        /// </summary>
        internal const double BxDataVersion = 2.0;
        /// <summary>
        /// Static, so it is shared by all callers and holds the last version read by
        /// GetXMLVersionNumber.
        /// </summary>
        public static double XMLFileVersionNumber;

        public CalnProcsList() { }

        public CalnProcedure this[int idx]
        {
            // The index wraps modulo Count: with 3 items, index 4 returns item 1, and an empty
            // list returns null.
            get { return Count > 0 ? (CalnProcedure)InnerList[idx % Count] : null; }
        }

        public CalnProcedure ActiveProcedure
        {
            set { activeProcedure = value; }
            get { return activeProcedure; }
        }

        /// <summary>
        /// Unlike the indexer, this does not wrap, so an out-of-range index throws from ArrayList.
        /// With an empty list the active procedure is left unchanged.
        /// </summary>
        public void SelectActiveProcedureByIndex(int index)
        {
            if (Count > 0)
            {
                ActiveProcedure = (CalnProcedure)InnerList[index];
            }
        }


        #region Sort Tools
        public void SortByPosDevID()
        {
            // Any exception raised during sorting, including one from the comparer, is caught and
            // discarded, so the method always returns normally.
            try
            {
                InnerList.Sort(new ComparerPosDevId());
            }
            catch
            {
            }
        }

        public void SortByDueDate()
        {
            try
            {
                InnerList.Sort(new ComparerDueDate());
            }
            catch
            {
            }
        }

        public void SortByFunction()
        {
            try
            {
                InnerList.Sort(new ComparerFunction());
            }
            catch
            {
            }
        }

        public void SortByCalibrationDate(EventResultsList erl)
        {
            try
            {
                InnerList.Sort(new ComparerCalibrationDate(erl));
            }
            catch
            {
            }
        }
        #endregion

        #region Manage Collection
        public int Add(CalnProcedure cp)
        {
            // A null argument is rejected without an exception, and -1 signals that nothing was
            // added.
            if (cp != null)
            {
                return InnerList.Add(cp);
            }
            else
            {
                return -1;
            }
        }

        public void Remove(CalnProcedure cp)
        {
            // ArrayList.Remove finds the item with Equals, which CalnProcedure overrides. The
            // first procedure with the same position ID, device ID and channel is therefore
            // removed, even if it is a different instance. ActiveProcedure is not cleared.
            InnerList.Remove(cp);
        }
        #endregion

        #region XML Serialization
        public CalnProcsList(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        /// <summary>
        /// Reads nodes until the closing tag named after this class, building a procedure for each
        /// recognised element. Only CalnProcedureXmtr, CalnProcedureSwitch and CalnProcedureScale
        /// elements become procedures; the loop passes over every other node.
        /// </summary>
        internal void ReadValues(XmlTextReader xmlRd)
        {
            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {
                    if (xmlRd.Name == typeof(CalnProcedureXmtr).Name)
                    {
                        CalnProcedure cp = new CalnProcedureXmtr(xmlRd);
                        Add(cp);
                    }
                    else if (xmlRd.Name == typeof(CalnProcedureSwitch).Name)
                    {
                        CalnProcedure cp = new CalnProcedureSwitch(xmlRd);
                        Add(cp);
                    }
                    else if (xmlRd.Name == typeof(CalnProcedureScale).Name)
                    {
                        CalnProcedure cp = new CalnProcedureScale(xmlRd);
                        Add(cp);
                    }
                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement)
                {
                    // Stops at this list's own end tag, so an enclosing reader can continue after
                    // it.
                    if (xmlRd.Name == this.GetType().Name)
                    {
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Each procedure writes its own content through its WriteValues. WriteFullEndElement
        /// always emits a separate closing tag, even for an empty list.
        /// </summary>
        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(this.GetType().Name.ToString());
            xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion.ToString());
            xmlWr.WriteComment("List of Calibration Procedures");
            foreach (object e in InnerList)
            {
                ((CalnProcedure)e).WriteValues(xmlWr);
            }
            xmlWr.WriteFullEndElement();
        }

        public string GetXml()
        {
            try
            {
                // The output is built in a string writer created with UTF-8. Any failure is
                // rethrown as XmlSerializationException with the original exception as its inner
                // exception.
                StringWriterWithEncoding sw = new StringWriterWithEncoding(System.Text.Encoding.UTF8);
                XmlTextWriter xmlWr = new XmlTextWriter(sw);

                XmlHelpers.InitializeXmlTextWriter(xmlWr);
                WriteValues(xmlWr);
                return sw.ToString();
            }
            catch (Exception ex)
            {
                throw new XmlSerializationException("Xml serialization failed.", ex);
            }
        }

        public static CalnProcsList CreateNewFromXml(string sXML)
        {
            try
            {
                StringReader sr = new StringReader(sXML);
                XmlTextReader xmlRd = new XmlTextReader(sr);
                // Setting XmlResolver to null stops the reader from fetching external DTDs or
                // entities referenced by the input.
                xmlRd.XmlResolver = null;
                CalnProcsList calnProcs = new CalnProcsList(xmlRd);

                xmlRd.Close();
                sr.Close();
                return calnProcs;
            }
            catch (Exception ex)
            {
                throw new XmlSerializationException("Xml deserialization failed.", ex);
            }
        }

        /// <summary>
        /// Scans to the first element named after this class and parses its BxDataVersion
        /// attribute. If no such element exists, the static field is returned unchanged, holding
        /// whatever an earlier call stored.
        /// </summary>
        public static double GetXMLVersionNumber(string sXML)
        {
            try
            {
                StringReader sr = new StringReader(sXML);
                XmlTextReader xmlRd = new XmlTextReader(sr);
                xmlRd.XmlResolver = null;

                while (xmlRd.Read())
                {
                    if (xmlRd.NodeType == XmlNodeType.Element && xmlRd.Name == typeof(CalnProcsList).Name)
                    {
                        XMLFileVersionNumber = new Value(xmlRd.GetAttribute("BxDataVersion"), Value.UseAwayFromZeroRounding).ToDouble();
                        break;
                    }
                }
                xmlRd.Close();
                sr.Close();
                return XMLFileVersionNumber;
            }
            catch (Exception ex)
            {
                throw new XmlSerializationException("Xml version check failed.", ex);
            }
        }

        /// <summary>
        /// Returns true when the stored version is above BxDataVersion, for example 2.1 against
        /// 2.0. The version read happens before the try, so an XmlSerializationException from it
        /// reaches the caller.
        /// </summary>
        public static bool XmlFileIsNewerThanELVILIX(string sXML)
        {
            double fileVersion = GetXMLVersionNumber(sXML);
            try
            {
                if (fileVersion > BxDataVersion)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return true;
            }
        }

        /// <summary>
        /// Returns true when the stored version is below BxDataVersion, for example 1.5 against
        /// 2.0. Equal versions give false from both this method and XmlFileIsNewerThanELVILIX.
        /// </summary>
        public static bool XmlFileIsOlderThanELVILIX(string sXML)
        {
            double fileVersion = GetXMLVersionNumber(sXML);
            try
            {
                if (fileVersion < BxDataVersion)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return true;
            }
        }
        #endregion
    }
}
