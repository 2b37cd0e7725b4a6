/*
 * Keeps an ordered collection of Calibrator objects, looks them up by position or by CalibratorID,
 * and moves them to and from XML. The sort order set on the list is copied onto every calibrator
 * as it is added, and in SERIALNUMBER order each Add re-sorts the whole list by serial number.
 * GetXml and CreateNewFromXml wrap WriteValues and the XML constructor, which reads Calibrator
 * elements until the list's closing tag. The static version checks read a BxDataVersion attribute
 * from a string and compare it with the BxDataVersion constant.
 */
using System;
using System.Text;
using System.Xml;
using System.Collections;
using System.IO;
using ValtaRa.Constants;


namespace ValtaRa
{
    #region Constructors

    /// <summary>
    /// Items live in the inherited InnerList, and the indexers and loops below cast each entry to
    /// Calibrator.
    /// </summary>
    [Serializable()]
    public class CalibratorList : CollectionBase
    {

        #region Members

        /// <summary>
        /// Written as the BxDataVersion attribute by WriteValues and compared against by
        /// XmlFileIsNewerThanELVILIX and XmlFileIsOlderThanELVILIX.
        /// </summary>
        internal const double BxDataVersion = 1.1;

        /// <summary>
        /// Defaults to MODEL, under which Add appends without sorting. The property below has a
        /// setter but no getter, so callers can change it but not read it.
        /// </summary>
        Constants.CalibratorSortOrder _calibratorSortOrder = Constants.CalibratorSortOrder.MODEL;

        #endregion Members

        #region Constructors
        public CalibratorList()
        {
        }


        #endregion Constructors

        public Constants.CalibratorSortOrder CalibratorSortOrder
        {
            set { _calibratorSortOrder = value; }
        }

        #region Indexers

        /// <summary>
        /// Wraps the index with modulo, so with 3 items, index 5 returns item 2. An empty list
        /// returns null instead of throwing.
        /// </summary>
        public Calibrator this[int idx]
        {
            get
            {
                if (Count <= 0)
                    return null;
                return (Calibrator)this.InnerList[idx % this.Count];
            }
        }

        // sadly can not overlad on return type....
        public Calibrator this[CalibratorID calID]
        {
            get
            {
                return GetCalibratorByCalibratorID(calID);
            }
        }

        #endregion Indexers

        #region Methods

        /// <summary>
        /// Returns the first entry whose Equals accepts the given CalibratorID, or null when none
        /// matches. The search is linear.
        /// </summary>
        public Calibrator GetCalibratorByCalibratorID(CalibratorID calID)
        {
            foreach (Calibrator calr in this.InnerList)
            {
                if(calr.Equals(calID))
                {
                    return calr;
                }
            }
            return null;
        }

        /// <summary>
        /// A null calibrator is not stored, and -1 is returned.
        /// </summary>
        public int Add(Calibrator calr)
        {
            int i = -1;
            if (calr == null)
                return i;
            // Tags the calibrator with the list's order before it is stored.
            calr._calibratorSortOrder = _calibratorSortOrder;
            i = this.InnerList.Add(calr);
            // In SERIALNUMBER order the list is sorted after the append. The returned index is the
            // append position, and the item may have moved since.
            if (_calibratorSortOrder == Constants.CalibratorSortOrder.SERIALNUMBER)
              SortBySerialnumber();
            return i;
        }

        #region ToString

        public override string ToString()
        {
            StringBuilder output = new StringBuilder();

            foreach (Calibrator calr in this)
            {
                output.Append(calr.ToString());
                output.Append("\n");
            }
            return output.ToString();
        }

        #endregion ToString

        // support for using IComparer
        // sorting
        // compare by Serialnumber==>

        public void SortBySerialnumber()
        {
            // ArrayList.Sort is not stable, so calibrators with equal serial numbers may swap
            // places.
            IComparer comp = new SerialSortHelper();
            InnerList.Sort(comp);
        }
        private class SerialSortHelper : IComparer
        {
            public int Compare(Object x, Object y)
            {
                Calibrator rqX = (Calibrator)x;
                Calibrator rqY = (Calibrator)y;
                // Orders by SerialNbr's own CompareTo. Every entry must be a Calibrator, or the
                // cast throws.
                return rqX.SerialNbr.CompareTo(rqY.SerialNbr);
            }
        }

        /// <summary>
        /// Builds a new list from new Calibrator objects made from each entry, so this list's order
        /// is left as it was. Because the new list is in SERIALNUMBER order, each Add there also
        /// sorts it and tags the new calibrator with that order.
        /// </summary>
        public CalibratorList GetCalibratorListSortedBySerialNumber()
        {
            CalibratorList calrList = new CalibratorList();
            calrList.CalibratorSortOrder = Constants.CalibratorSortOrder.SERIALNUMBER;
            foreach(Calibrator calr in InnerList)
            {
                Calibrator calibrator = new Calibrator(calr);
                calrList.Add(calibrator);
            }

            calrList.SortBySerialnumber();

            return calrList;
        }

        #region Serialization
        /// <summary>
        /// The sort order is set before reading so that each Add during ReadValues applies it.
        /// </summary>
        public CalibratorList(XmlTextReader xmlRd, Constants.CalibratorSortOrder calibratorSortOrder)
        {
            CalibratorSortOrder = calibratorSortOrder;
            ReadValues(xmlRd);
        }

        /// <summary>
        /// Reads forward and builds a Calibrator from every element named Calibrator. It stops at
        /// the end tag named after this runtime type, or at the end of input if that tag never
        /// comes.
        /// </summary>
        internal void ReadValues(XmlTextReader xmlRd)
        {
            // no version implemented yet

            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {

                    if (xmlRd.Name == typeof(Calibrator).Name)
                    {

                        Calibrator calr = new Calibrator(xmlRd);
                        Add(calr);
                    }

                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == GetType().Name)
                {
                    break;
                }
            }
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            // The element is named after the runtime type, which is the name ReadValues looks for
            // as its end tag.
            xmlWr.WriteStartElement(GetType().Name.ToString());

            xmlWr.WriteAttributeString("BxDataVersion", BxDataVersion.ToString());

            xmlWr.WriteComment("List of Calibrators");

            foreach (Calibrator calr in this.InnerList)
            {
                calr.WriteValues(xmlWr);
            }

            // A full end tag is written even when the list is empty, because a self-closing
            // element would give ReadValues no EndElement node to stop at.
            xmlWr.WriteFullEndElement();
        }

        /// <summary>
        /// Any failure while writing is rethrown as XmlSerializationException, with the original as
        /// the inner exception.
        /// </summary>
        public string GetXml()
        {
            try
            {
                StringWriterWithEncoding swr = new StringWriterWithEncoding(Encoding.UTF8);
                XmlTextWriter xmlWr = new XmlTextWriter(swr);
                XmlHelpers.InitializeXmlTextWriter(xmlWr);

                WriteValues(xmlWr);

                return swr.ToString();
            }
            catch (Exception e)
            {
                throw new Exceptions.XmlSerializationException("Xml serialization failed.", e);
            }
        }

        public static CalibratorList CreateNewFromXml(string sXML)
        {
            try
            {
                StringReader strRd = new StringReader(sXML);
                XmlTextReader xmlRd = new XmlTextReader(strRd);
                // With no resolver, the reader does not fetch external resources such as DTDs
                // named in the input.
                xmlRd.XmlResolver = null;

                // The list is read in MODEL order, so entries stay in document order.
                CalibratorList calrList = new CalibratorList(xmlRd, Constants.CalibratorSortOrder.MODEL);

                xmlRd.Close();
                strRd.Close();
                return calrList;
            }
            catch (Exception e)
            {
                throw new Exceptions.XmlSerializationException("Xml deserialization failed.", e);
            }
        }

        // get  the version number of this xml result file

        public static double GetXMLVersionNumber(string sXML)
        {
            try
            {
                // Stays 0 when no matching element is found, so XmlFileIsOlderThanELVILIX then reports
                // older.
                double dRtn = 0;

                StringReader strRd = new StringReader(sXML);
                XmlTextReader xmlRd = new XmlTextReader(strRd);
                xmlRd.XmlResolver = null;

                while (xmlRd.Read())
                {
                    // Looks for the first element named after EventResultsList, not
                    // CalibratorList, and takes its BxDataVersion attribute through Value. Later
                    // elements are not read.
                    if (xmlRd.NodeType == XmlNodeType.Element && xmlRd.Name == typeof(EventResultsList).Name)
                    {
                        dRtn = new Value(xmlRd.GetAttribute("BxDataVersion"), Value.UseAwayFromZeroRounding).ToDouble();
                        break;
                    }
                }

                xmlRd.Close();
                strRd.Close();
                return dRtn;
            }
            catch (Exception e)
            {
                throw new Exceptions.XmlSerializationException("Xml version check failed.", e);
            }
        }

        // check if xml file has a newer version
        public static bool XmlFileIsNewerThanELVILIX(string sXML)
        {
            // The version is read outside the try, so a failed read surfaces as
            // XmlSerializationException rather than the catch's true.
            double dElvilixDataVersion = CalibratorList.GetXMLVersionNumber(sXML);
            try
            {
                // Example: a file at 1.2 gives true, while 1.1 or a missing element (0) gives
                // false.
                if (dElvilixDataVersion > CalibratorList.BxDataVersion)
                    return true;
                else
                    return false;
            }
            catch
            {
                return true; // should never reach here......
            }
        }

        // check if xml file has an older version
        public static bool XmlFileIsOlderThanELVILIX(string sXML)
        {
            double dElvilixDataVersion = CalibratorList.GetXMLVersionNumber(sXML);
            try
            {
                // Example: 1.0 gives true and 1.2 gives false. A file at exactly 1.1 is neither
                // newer nor older.
                if (dElvilixDataVersion < CalibratorList.BxDataVersion)
                    return true;
                else
                    return false;
            }
            catch
            {
                return true; // should never reach here......
            }
        }
        #endregion Serialization

        #endregion Methods

    }
    #endregion Constructors
}
