/*
 * Two IO block kinds that read and write their own settings as XML on top of the shared IOBlock
 * layout: one for a two-state contact with set points, one for pH. Each db-code constructor builds
 * the default Range, 0 to 1 in STATE units or 0 to 14 in PH units. Reading and writing follow the
 * same order: attributes first, then the base block, then the block's own child elements. The read
 * and write methods must therefore be changed together.
 */
using System;
using System.Xml;

namespace ValtaRa
{
    [Serializable]
    public class IOBlockState : IOBlock
    {
        private Constants.ContactTypes contactType;
        private Constants.States setState;
        private Value setPoint;
        private Value reSetPoint;
        private QuantityValue _triggerLevel;
        private bool invertOpenClose;

        public IOBlockState()
            : base()
        {
        }

        public IOBlockState(int dbCode)
            : base(dbCode, new Range(ValtaRa.Unit.STATE, new Value(0, Value.UseAwayFromZeroRounding), new Value(1, Value.UseAwayFromZeroRounding)))
        {
        }

        public Constants.ContactTypes ContactType
        {
            get { return contactType; }
            set { contactType = value; }
        }

        public Constants.States SetState
        {
            get { return setState; }
            set { setState = value; }
        }

        public Value SetPoint
        {
            get { return setPoint; }
            set { setPoint = value; }
        }

        public Value ReSetPoint
        {
            get { return reSetPoint; }
            set { reSetPoint = value; }
        }

        public QuantityValue TriggerLevel
        {
            get { return _triggerLevel; }
            set { _triggerLevel = value; }
        }

        public bool InvertOpenClose
        {
            get { return invertOpenClose; }
            set { invertOpenClose = value; }
        }

        public override string ToString()
        {
            return base.ToString();
        }

        internal IOBlockState(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);
            // SetState is always parsed, with no check for a missing attribute. InvertOpenClose
            // and ContactType keep their current values when their attributes are absent.
            setState = (Constants.States)CFHelpers.ParseEnum(typeof(Constants.States), xmlRd.GetAttribute("SetState"));
            if (xmlRd.GetAttribute("InvertOpenClose") != null)
            {
                InvertOpenClose = System.Xml.XmlConvert.ToBoolean(xmlRd.GetAttribute("InvertOpenClose"));
            }

            if (xmlRd.GetAttribute("ContactType") != null)
            {
                ContactType = (Constants.ContactTypes)CFHelpers.ParseEnum(typeof(Constants.ContactTypes), xmlRd.GetAttribute("ContactType"));
            }

            base.ReadElements(xmlRd);

            // Without a first Value the method returns here, which skips the reset point, the
            // trigger level and the contact-type mapping below.
            if (XmlHelpers.MoveToNext(xmlRd, typeof(Value).Name, GetType().Name.ToString()) == false) return;
            setPoint = new Value(xmlRd);

            if (XmlHelpers.MoveToNext(xmlRd, typeof(Value).Name, GetType().Name.ToString()))
            {
                reSetPoint = new Value(xmlRd);
            }

            if (XmlHelpers.MoveToNext(xmlRd, typeof(QuantityValue).Name, GetType().Name.ToString()))
            {
                TriggerLevel = new QuantityValue(xmlRd, "TriggerLevel");
            }

            // A stored DryContact never survives reading: with no trigger level it becomes
            // DryContactLow, and with one it becomes WetContact.
            if (ContactType == Constants.ContactTypes.DryContact)
            {
                if (TriggerLevel == null)
                {
                    ContactType = Constants.ContactTypes.DryContactLow;
                }
                else
                {
                    ContactType = Constants.ContactTypes.WetContact;
                }
            }

        }

        internal override void WriteValues(XmlTextWriter xmlWr)
        {
            // Attributes are written before base.WriteValues because an XML writer accepts
            // attributes only before any child content of the element.
            xmlWr.WriteStartElement(GetType().Name.ToString());
            xmlWr.WriteAttributeString("SetState", SetState.ToString());
            xmlWr.WriteAttributeString("InvertOpenClose", System.Xml.XmlConvert.ToString(InvertOpenClose));
            xmlWr.WriteAttributeString("ContactType", ContactType.ToString());

            base.WriteValues(xmlWr);
            // Both set points are written without a null check, so they must be set before
            // writing. TriggerLevel is optional here, as it is when reading.
            setPoint.WriteValues(xmlWr);
            reSetPoint.WriteValues(xmlWr);
            if (TriggerLevel != null) TriggerLevel.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
        }

    }

    [Serializable]
    public class IOBlockPH : IOBlock
    {
        public SensorPH ElectrodePH;

        public IOBlockPH()
            : base()
        {
        }

        public IOBlockPH(int dbCode)
            : base(dbCode, new Range(ValtaRa.Unit.PH, new Value(0, Value.UseAwayFromZeroRounding), new Value(14, Value.UseAwayFromZeroRounding)))
        {
        }


        public override string ToString()
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            sb.Append(base.ToString());
            // ElectrodePH must be set before ToString is called; the XML methods of this class
            // neither read nor write it.
            sb.Append("  " + ElectrodePH.ToString());
            return sb.ToString();
        }

        internal IOBlockPH(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);
            base.ReadElements(xmlRd);
        }
        internal override void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(GetType().Name.ToString());
            base.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
        }
    }


}
