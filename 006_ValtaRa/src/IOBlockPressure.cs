/*
 * Adds an integer PressureType to IOBlock, shown in ToString and stored as an XML attribute; the
 * reader constructor fills it through ReadValues, which reads base values, then this attribute,
 * then child elements.
 */
using System;
using System.Text;
using System.Xml;

namespace ValtaRa {
    [Serializable()]
    public class IOBlockPressure : IOBlock
    {
        public int PressureType = 0;
        public IOBlockPressure()
        {

        }

        public IOBlockPressure(int dbCode, Range range) : base(dbCode, range)
        {
        }

        public override string ToString() {
            var result = new StringBuilder();
            result.Append(base.ToString());
            // Appends the pressure type right-aligned in a five-character field after the base
            // text.
            result.AppendFormat("{0,  5}", PressureType);
            return result.ToString();
        }

        internal IOBlockPressure(XmlTextReader xmlRd) {
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd) {
            base.ReadValues(xmlRd);
            PressureType = XmlConvert.ToInt32(xmlRd.GetAttribute("PressureType"));
            ReadElements(xmlRd);
        }

        internal override void WriteValues(XmlTextWriter xmlWr) {
            xmlWr.WriteStartElement(GetType().Name.ToString());
            // Written before base.WriteValues so the attribute lands on the start element ahead of
            // any child content the base writes.
            xmlWr.WriteAttributeString("PressureType", XmlConvert.ToString(PressureType));
            base.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
        }
    }
}
