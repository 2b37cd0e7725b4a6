using System.Configuration;
using Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements;

namespace Vellelia.CWSI.Infrastructure.Configuration.CustomSections
{
    /// <summary>
    /// Section named by CustomSectionNames.VelleliaClient. It holds the server location, login,
    /// client kind, optional subprotocol and reconnect settings.
    /// </summary>
    public class ClientConfiguration : ConfigurationSection
    {
        public static ClientConfiguration Settings
        {
            get { return ClientConfig; }
        }

        /// <summary>
        /// Read once when the type initialises. A missing section leaves Settings null, and a
        /// malformed one makes the first use of the type throw.
        /// </summary>
        private static readonly ClientConfiguration ClientConfig =
            (ClientConfiguration) ConfigurationManager.GetSection(CustomSectionNames.VelleliaClient);

        [ConfigurationProperty("serverlocation", IsRequired = true)]
        public LocationElement ServerLocation
        {
            get
            {
                var config = (LocationElement) this["serverlocation"];
                return config;
            }
        }

        /// <summary>
        /// An optional element that is absent is still returned as an element holding default
        /// values, not null.
        /// </summary>
        [ConfigurationProperty("subprotocol", IsRequired = false)]
        public SubprotocolElement Subprotocol
        {
            get
            {
                var config = (SubprotocolElement) this["subprotocol"];
                return config;
            }
        }

        [ConfigurationProperty("authentication", IsRequired = true)]
        public AuthenticationElement Authentication
        {
            get
            {
                var config = (AuthenticationElement) this["authentication"];
                return config;
            }
        }

        [ConfigurationProperty("clienttype", IsRequired = true)]
        public ClientTypeConfigElement ClientTypeConfig
        {
            get
            {
                var config = (ClientTypeConfigElement) this["clienttype"];
                return config;
            }
        }

        [ConfigurationProperty("reconnect", IsRequired = false)]
        public ReconnectElement Reconnect
        {
            get
            {
                var config = (ReconnectElement) this["reconnect"];
                return config;
            }
        }
    }
}
