/*
 * Pairs an index with a header text and stores them as one XML element, with Index and Header
 * attributes carrying the two fields.
 */
using System;
using ValtaRa.Constants;
using System.Xml; // for serializing and desirializing
using System.Xml.Serialization; // attributes and namespace for serialization
namespace ValtaRa
{
    [Serializable()]
    public struct UsrDefParam
    {
        public int Index;
        public string Header;

        public UsrDefParam(int i, string h)
        {
            Index = i;
            Header = h;
        }

        #region Serialization
        /// <summary>
        /// Reads the attributes of the element the reader is on without moving the reader. A
        /// missing Header leaves the field null.
        /// </summary>
        internal UsrDefParam(XmlTextReader xmlRd)
        {
            Index = XmlConvert.ToInt32(xmlRd.GetAttribute("Index"));
            Header = xmlRd.GetAttribute("Header");
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            // The element is named after the type, UsrDefParam.
            xmlWr.WriteStartElement(this.GetType().Name.ToString());

            xmlWr.WriteAttributeString("Index", XmlConvert.ToString(Index));
            xmlWr.WriteAttributeString("Header", Header);

            xmlWr.WriteEndElement();
        }
        #endregion
    };
}
