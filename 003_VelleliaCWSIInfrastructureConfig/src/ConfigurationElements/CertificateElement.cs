/*
 * Describes where a certificate comes from: a file with an optional password, or a certificate
 * store searched by find type and parameter. X509CertificateLoader.LoadFrom reads these properties
 * and uses either the file fields or the store fields, depending on CertificateType. The fields
 * that belong to the other branch are never read.
 */
using System.Configuration;
using System.Security.Cryptography.X509Certificates;
using Vellelia.CWSI.Infrastructure.Configuration.Utilities;

namespace Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements
{
    public enum CertificateType
    {
        File,
        Store
    }

    public class CertificateElement : ConfigurationElement
    {
        /// <summary>
        /// Required, so the File default never applies. The converter parses the value regardless
        /// of case, so "store" and "STORE" both become Store.
        /// </summary>
        [ConfigurationProperty("type", IsRequired = true, DefaultValue = CertificateType.File)]
        [System.ComponentModel.TypeConverter(typeof (CaseInsensitiveEnumConfigConverter<CertificateType>))]
        public CertificateType CertificateType
        {
            get { return (CertificateType) this["type"]; }
            set { this["type"] = value; }
        }

        /// <summary>
        /// Read only in the File branch. The loader uses a rooted path as given and joins a
        /// relative one to the application base directory.
        /// </summary>
        [ConfigurationProperty("file-location", IsRequired = false)]
        public string FileLocation
        {
            get { return (string) this["file-location"]; }
            set { this["file-location"] = value; }
        }

        [ConfigurationProperty("store-location", IsRequired = false)]
        public StoreLocation StoreLocation
        {
            get { return (StoreLocation) this["store-location"]; }
            set { this["store-location"] = value; }
        }

        [ConfigurationProperty("store-name", IsRequired = false)]
        public StoreName StoreName
        {
            get { return (StoreName) this["store-name"]; }
            set { this["store-name"] = value; }
        }

        [ConfigurationProperty("find-type", IsRequired = false)]
        public X509FindType FindType
        {
            get { return (X509FindType) this["find-type"]; }
            set { this["find-type"] = value; }
        }

        [ConfigurationProperty("find-parameter", IsRequired = false)]
        public string FindParameter
        {
            get { return (string) this["find-parameter"]; }
            set { this["find-parameter"] = value; }
        }

        /// <summary>
        /// Passed to X509Certificate2Collection.Find as its validOnly flag; when true, only
        /// certificates that pass validation are returned.
        /// </summary>
        [ConfigurationProperty("valid-only", IsRequired = false)]
        public bool ValidOnly
        {
            get { return (bool) this["valid-only"]; }
            set { this["valid-only"] = value; }
        }

        /// <summary>
        /// Read only in the File branch, where it is the password for opening the certificate file.
        /// </summary>
        [ConfigurationProperty("password", IsRequired = false)]
        public string Password
        {
            get { return (string) this["password"]; }
            set { this["password"] = value; }
        }
    }
}
