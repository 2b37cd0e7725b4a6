/*
 * Holds the client's reconnect settings, a required attempt count and a required timeout. The bare
 * IntegerValidator attributes accept any int, including zero and negative values.
 */
using System.Configuration;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    public class ReconnectElement : ConfigurationElement
    {
        [ConfigurationProperty("attempts", IsRequired = true)]
        [IntegerValidator]
        public int Attempts
        {
            get { return (int) this["attempts"]; }
            set { this["attempts"] = value; }
        }

        [ConfigurationProperty("timeout", IsRequired = true)]
        [IntegerValidator]
        public int Timeout
        {
            get { return (int) this["timeout"]; }
            set { this["timeout"] = value; }
        }
    }
}
