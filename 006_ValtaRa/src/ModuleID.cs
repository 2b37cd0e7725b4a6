/*
 * Identifies a module by manufacturer, model and serial number, so that lists of modules can
 * search for it by value. Equality and hashing use model and serial, and the manufacturer is
 * checked only when the compared ID supplies one. The XML methods store all three values as
 * attributes of a single element.
 */
using System;
using System.Xml;


namespace ValtaRa
{
    [Serializable]
    public class ModuleID
    {
        private string manufacturer;
        private string modelID;
        private string serialNumber;

        public ModuleID()
        {
        }

        public ModuleID(string modelID, string serialNumber)
        {
            // This two-part form sets the manufacturer to an empty string, which Equals treats as
            // matching any manufacturer when this ID is the argument.
            manufacturer = "";
            this.modelID = modelID;
            this.serialNumber = serialNumber;
        }

        public ModuleID(string manufacturer, string modelID, string serialNumber)
        {
            this.manufacturer = manufacturer;
            this.modelID = modelID;
            this.serialNumber = serialNumber;
        }

        public string Manufacturer
        {
            get { return manufacturer; }
            set { manufacturer = value; }
        }

        public string ModelID
        {
            get { return modelID; }
            set { modelID = value; }
        }

        public string SerialNumber
        {
            get { return serialNumber; }
            set { serialNumber = value; }
        }

        public override string ToString()
        {
            // Gives "model : serial" when both are set, either part alone when only one is, and an
            // empty string when neither is.
            string str = "";
            if (modelID != null)
            {
                str += modelID;
                if (serialNumber != null)
                {
                    str += " : " + serialNumber;
                }
            }
            else
            {
                if (serialNumber != null)
                {
                    str += serialNumber;
                }
            }
            return str;
        }

        public override bool Equals(object obj)
        {
            // A non-ModuleID argument is never equal. Only the argument's manufacturer can act as
            // a wildcard. An ID with manufacturer "" passed to the Equals of one with "X" matches,
            // but passing the "X" ID to the empty one's Equals does not, so a.Equals(b) and
            // b.Equals(a) can differ.
            if (obj is ModuleID)
            {
                // if manufacturer is not set, ignore it
                if (((ModuleID)obj).manufacturer != null && ((ModuleID)obj).manufacturer != "" && ((ModuleID)obj).manufacturer != manufacturer)
                {
                    return false;
                }

                // Model and serial are compared as strings, so null and "" count as different
                // values.
                if (((ModuleID)obj).modelID != modelID)
                {
                    return false;
                }

                if (((ModuleID)obj).serialNumber != serialNumber)
                {
                    return false;
                }

                return true;
            }
            return false;
        }

        /// <summary>
        /// Manufacturer is left out because Equals can treat an empty manufacturer as matching any.
        /// </summary>
        public override int GetHashCode()
        {
            int hash = (modelID == null) ? 0 : modelID.GetHashCode();
            return hash ^ ((serialNumber == null) ? 0 : serialNumber.GetHashCode());
        }

        public ModuleID(XmlTextReader xmlRd)
        {
            // A missing attribute leaves its property null, because GetAttribute returns null for
            // it.
            Manufacturer = xmlRd.GetAttribute("Manufacturer");
            ModelID = xmlRd.GetAttribute("ModelID");
            SerialNumber = xmlRd.GetAttribute("SerialNumber");
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(GetType().Name);
            xmlWr.WriteAttributeString("Manufacturer", Manufacturer);
            xmlWr.WriteAttributeString("ModelID", ModelID);
            xmlWr.WriteAttributeString("SerialNumber", SerialNumber);
            xmlWr.WriteEndElement();
        }
    }


}
