/*
 * Groups the server's security settings: required encryption and cross-user flags, plus an
 * optional nested certificate element that X509CertificateLoader can turn into an
 * X509Certificate2.
 */
using System.Configuration;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    public class ServerSecurityElement : ConfigurationElement
    {
        [ConfigurationProperty("encryption", IsRequired = true)]
        public bool Encryption
        {
            get { return (bool) this["encryption"]; }
            set { this["encryption"] = value; }
        }

        [ConfigurationProperty("cross-user", IsRequired = true)]
        public bool CrossUser
        {
            get { return (bool) this["cross-user"]; }
            set { this["cross-user"] = value; }
        }

        /// <summary>
        /// Optional. When the element is absent, the framework still supplies an element instance
        /// holding default values.
        /// </summary>
        [ConfigurationProperty("certificate", IsRequired = false)]
        public CertificateElement Certificate
        {
            get { return (CertificateElement) this["certificate"]; }
            set { this["certificate"] = value; }
        }
    }
}
