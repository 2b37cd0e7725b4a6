/*
 * Holds a switch calibration procedure: auto-test and prescan flags, a scan low and high limit,
 * error directions for set and reset, a reset error multiplier, a repeat count and three time
 * intervals. ReadValues and WriteValues keep these in one XML element, with the intervals as child
 * elements in a fixed order.
 */
using System;
using System.Xml;

namespace ValtaRa
{
    [Serializable()]
    public class CalnProcedureSwitch : CalnProcedure
    {
        /// <summary>
        /// UNDEFINED is 0, the value ErrDirecnSet and ErrDirecnReset keep when their attributes are
        /// absent from the XML.
        /// </summary>
        public enum ErrorDirections
        {
            UNDEFINED = 0,
            POSITIVE_AND_NEGATIVE = 1,
            POSITIVE = 2,
            NEGATIVE = 3,
            NONE = 4
        }

        public bool AutoTest;
        public bool Prescanning;
        public TimeInterval PrescanPntDelay;
        public TimeInterval TravelTime;
        public double ScanLowLimit;
        public double ScanHighLimit;
        public ErrorDirections ErrDirecnSet;
        public ErrorDirections ErrDirecnReset;
        /// <summary>
        /// Both non-XML constructors set this to 1.0. The XML constructor does not chain to them,
        /// so a file without a ResetErrMult attribute leaves it at 0.0.
        /// </summary>
        public double ResetErrMult;
        public TimeInterval FinalRampDelay;
        /// <summary>
        /// Backing field for TestRepeatCount. It stays 0 when the XML has no TestRepeatCount
        /// attribute.
        /// </summary>
        int testRepeatCount;

        public CalnProcedureSwitch() { this.ResetErrMult = 1.0; }
        public CalnProcedureSwitch(InstrumentFunction insFun, int dbCode, string name)
            : base(insFun, dbCode, name)
        {
            this.ResetErrMult = 1.0;
        }

        public int TestRepeatCount
        {
            get
            {
                return testRepeatCount;
            }
            set
            {
                testRepeatCount = value;
            }
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        public override bool Equals(object obj)
        {
            return ((obj is ValtaRa.CalnProcedureSwitch) && base.Equals(obj));
        }

        // XML Section
        public CalnProcedureSwitch(XmlTextReader xmlRd)
        {
            // This calls ReadValues without chaining to the other constructors, so ResetErrMult
            // starts at 0.0 rather than 1.0.
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);
            // AutoTest, Prescanning and both scan limits are read unconditionally. The two
            // directions, ResetErrMult and TestRepeatCount are set only when present and otherwise
            // keep their current values.
            this.AutoTest = XmlConvert.ToBoolean(xmlRd.GetAttribute("AutoTest"));
            this.Prescanning = XmlConvert.ToBoolean(xmlRd.GetAttribute("Prescanning"));
            this.ScanLowLimit = XmlConvert.ToDouble(xmlRd.GetAttribute("ScanLowLimit"));
            this.ScanHighLimit = XmlConvert.ToDouble(xmlRd.GetAttribute("ScanHighLimit"));
            if (xmlRd.GetAttribute("ErrDirecnSet") != null)
                this.ErrDirecnSet = (ErrorDirections)CFHelpers.ParseEnum(typeof(ErrorDirections), xmlRd.GetAttribute("ErrDirecnSet"));
            if (xmlRd.GetAttribute("ErrDirecnReset") != null)
                this.ErrDirecnReset = (ErrorDirections)CFHelpers.ParseEnum(typeof(ErrorDirections), xmlRd.GetAttribute("ErrDirecnReset"));
            if(xmlRd.GetAttribute("ResetErrMult") != null)
                this.ResetErrMult = XmlConvert.ToDouble(xmlRd.GetAttribute("ResetErrMult"));
            if (xmlRd.GetAttribute("TestRepeatCount") != null)
                this.testRepeatCount = XmlConvert.ToInt32(xmlRd.GetAttribute("TestRepeatCount"));

            // The first two TimeInterval elements after the base static elements become
            // PrescanPntDelay and then TravelTime, matching the order WriteValues writes them.
            ReadStaticElements(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof(TimeInterval));
            this.PrescanPntDelay = new TimeInterval(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof(TimeInterval));
            this.TravelTime = new TimeInterval(xmlRd);

            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {
                    // Any TimeInterval found in the loop is taken as FinalRampDelay, which
                    // WriteValues places right after TravelTime. All other elements are passed to
                    // TestAndReadDynamicElements.
                    if (xmlRd.Name == typeof(TimeInterval).Name)
                        this.FinalRampDelay = new TimeInterval(xmlRd);
                    else
                        TestAndReadDynamicElements(xmlRd);
                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement)
                {
                    // The loop stops at the end tag named after the runtime type, the same name
                    // WriteValues uses for the start tag.
                    if (xmlRd.Name == GetType().Name)
                        break;
                }
            }
        }

        /// <summary>
        /// Attributes come first, then the base content, then the three intervals, then the dynamic
        /// elements. PrescanPntDelay, TravelTime and FinalRampDelay must all be non-null here,
        /// since no constructor shown assigns them.
        /// </summary>
        internal override void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(GetType().Name.ToString());
            xmlWr.WriteAttributeString("AutoTest", XmlConvert.ToString(this.AutoTest));
            xmlWr.WriteAttributeString("Prescanning", XmlConvert.ToString(this.Prescanning));
            xmlWr.WriteAttributeString("ScanLowLimit", XmlConvert.ToString(this.ScanLowLimit));
            xmlWr.WriteAttributeString("ScanHighLimit", XmlConvert.ToString(this.ScanHighLimit));
            xmlWr.WriteAttributeString("ErrDirecnSet", this.ErrDirecnSet.ToString());
            xmlWr.WriteAttributeString("ErrDirecnReset", this.ErrDirecnReset.ToString());
            xmlWr.WriteAttributeString("ResetErrMult", XmlConvert.ToString(this.ResetErrMult));
            xmlWr.WriteAttributeString("TestRepeatCount", XmlConvert.ToString(this.testRepeatCount));

            base.WriteValues(xmlWr);
            this.PrescanPntDelay.WriteValues(xmlWr);
            this.TravelTime.WriteValues(xmlWr);
            this.FinalRampDelay.WriteValues(xmlWr);
            base.WriteDynamicElements(xmlWr);
            xmlWr.WriteEndElement();
        }
    }
}
