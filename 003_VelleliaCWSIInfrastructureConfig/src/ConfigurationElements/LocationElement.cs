/*
 * Holds a network location: a required address and port, plus an optional endpoint and scheme.
 * ClientConfiguration and ServerConfiguration both use it.
 */
using System.Configuration;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    public class LocationElement : ConfigurationElement
    {
        [ConfigurationProperty("address", IsRequired = true)]
        public string Address
        {
            get { return (string) this["address"]; }
            set { this["address"] = value; }
        }

        /// <summary>
        /// IntegerValidator with no arguments keeps its full default range, so any int passes and
        /// the port is not limited to 0–65535 here.
        /// </summary>
        [ConfigurationProperty("port", IsRequired = true)]
        [IntegerValidator]
        public int Port
        {
            get { return (int) this["port"]; }
            set { this["port"] = value; }
        }

        [ConfigurationProperty("endpoint", IsRequired = false)]
        public string Endpoint
        {
            get { return (string) this["endpoint"]; }
            set { this["endpoint"] = value; }
        }

        [ConfigurationProperty("scheme", IsRequired = false)]
        public string Scheme
        {
            get { return (string) this["scheme"]; }
            set { this["scheme"] = value; }
        }
    }
}
