/*
 * Binds the client's custom configuration section and exposes it as one shared instance. The
 * static field is filled once by ConfigurationManager.GetSection when the class is first used, and
 * Settings returns that same object on every call. The section fails to load if a required child
 * element is missing; subprotocol and reconnect may be left out.
 */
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
        /// Null when the configuration has no section under that name, and Settings then returns
        /// null as well. A malformed section throws inside the type initializer, so the error
        /// surfaces as a TypeInitializationException on first use of the class.
        /// </summary>
        private static readonly ClientConfiguration ClientConfig =
            (ClientConfiguration) ConfigurationManager.GetSection(CustomSectionNames.VelleliaClient);

        [ConfigurationProperty("serverlocation", IsRequired = true)]
        public LocationElement ServerLocation
        {
            get
            {
                return (LocationElement) this["serverlocation"];
            }
        }

        [ConfigurationProperty("subprotocol", IsRequired = false)]
        public SubprotocolElement Subprotocol
        {
            get
            {
                return (SubprotocolElement) this["subprotocol"];
            }
        }

        [ConfigurationProperty("authentication", IsRequired = true)]
        public AuthenticationElement Authentication
        {
            get
            {
                return (AuthenticationElement) this["authentication"];
            }
        }

        [ConfigurationProperty("clienttype", IsRequired = true)]
        public ClientTypeConfigElement ClientTypeConfig
        {
            get
            {
                return (ClientTypeConfigElement) this["clienttype"];
            }
        }

        [ConfigurationProperty("reconnect", IsRequired = false)]
        public ReconnectElement Reconnect
        {
            get
            {
                return (ReconnectElement) this["reconnect"];
            }
        }
    }
}
