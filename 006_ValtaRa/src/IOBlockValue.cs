/*
 * IOBlock subclass with no fields of its own, written as an element named after its runtime type
 * and read as base values followed by child elements.
 */
using System;
using System.Xml;

namespace ValtaRa {
    [Serializable()]
    public class IOBlockValue : IOBlock
    {
        public IOBlockValue()
        {

        }

        public IOBlockValue(int dbCode, Range range) : base(dbCode, range)
        {
        }

        internal IOBlockValue(XmlTextReader xmlRd) {
            ReadValues(xmlRd);
            // Child elements are read here, after the base values, from the same reader position.
            ReadElements(xmlRd);
        }

        internal override void WriteValues(XmlTextWriter xmlWr) {
            xmlWr.WriteStartElement(GetType().Name.ToString());
            base.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
        }
    }
}
