/*
 * Binds the server's custom section, fetched once by ConfigurationManager.GetSection when the
 * class is first used and shared through Settings. The location and security elements must be
 * present for the section to load; the subprotocol collection is optional.
 */
using System.Configuration;
using Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements;

namespace Vellelia.CWSI.Infrastructure.Configuration.CustomSections
{
    /// <summary>
    /// Section named by CustomSectionNames.VelleliaServer. It holds the listening location,
    /// security flags and the subprotocol list.
    /// </summary>
    public class ServerConfiguration : ConfigurationSection
    {
        public static ServerConfiguration Settings
        {
            get { return ServerConfig; }
        }

        /// <summary>
        /// Null when the configuration has no section under that name, so callers of Settings must
        /// handle null.
        /// </summary>
        private static readonly ServerConfiguration ServerConfig =
            (ServerConfiguration) ConfigurationManager.GetSection(CustomSectionNames.VelleliaServer);

        [ConfigurationProperty("location", IsRequired = true)]
        public LocationElement Location
        {
            get
            {
                return (LocationElement) this["location"];
            }
        }

        [ConfigurationProperty("security", IsRequired = true)]
        public ServerSecurityElement Security
        {
            get
            {
                return (ServerSecurityElement) this["security"];
            }
        }

        /// <summary>
        /// When the element is absent, the framework still supplies an empty collection object.
        /// </summary>
        [ConfigurationProperty("subprotocols", IsRequired = false)]
        public SubprotocolElementCollection Subprotocols
        {
            get
            {
                return (SubprotocolElementCollection) this["subprotocols"];
            }
        }
    }
}
