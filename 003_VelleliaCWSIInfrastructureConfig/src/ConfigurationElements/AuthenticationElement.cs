/*
 * Maps an authentication element onto typed properties: a required username and an optional
 * secret. If the username attribute is missing, loading the configuration fails.
 */
using System.Configuration;
using Vellelia.CWSI.Infrastructure.Configuration.Utilities;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    public class AuthenticationElement : ConfigurationElement
    {
        [ConfigurationProperty("username", IsRequired = true)]
        public string UserName
        {
            get { return (string) this["username"]; }
            set { this["username"] = value; }
        }

        /// <summary>
        /// Optional, so configurations that supply only a username still load.
        /// </summary>
        [ConfigurationProperty("secret", IsRequired = false)]
        public string Secret
        {
            get { return (string) this["secret"]; }
            set { this["secret"] = value; }
        }
    }
}
