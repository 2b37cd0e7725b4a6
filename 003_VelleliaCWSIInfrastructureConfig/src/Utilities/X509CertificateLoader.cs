/*
 * Turns a CertificateElement into an X509Certificate2, either by loading a file or by searching a
 * certificate store. The element's CertificateType picks the branch, and any value outside the two
 * cases returns null.
 */
using System;
using System.Security.Cryptography.X509Certificates;
using Vellelia.CWSI.Infrastructure.Configuration.ConfigurationElements;

namespace Vellelia.CWSI.Infrastructure.Configuration.Utilities
{
    public static class X509CertificateLoader
    {
        public static X509Certificate2 LoadFrom(CertificateElement certSettings)
        {
            switch (certSettings.CertificateType)
            {
                case CertificateType.File:
                    var rootDir = AppDomain.CurrentDomain.BaseDirectory;
                    var relativeFilePath = certSettings.FileLocation;
                    var certPassword = certSettings.Password;
                    // A rooted path is used as given; a relative path is appended to the
                    // application base directory with a backslash separator.
                    return System.IO.Path.IsPathRooted(certSettings.FileLocation)
                        ? new X509Certificate2(relativeFilePath, certPassword)
                        : new X509Certificate2(rootDir + @"\" + relativeFilePath, certPassword);
                case CertificateType.Store:
                    var store = new X509Store(certSettings.StoreName, certSettings.StoreLocation);
                    store.Open(OpenFlags.ReadOnly);
                    var foundCertificates = store.Certificates.Find(certSettings.FindType, certSettings.FindParameter, certSettings.ValidOnly);
                    // Only the first match is returned, and null when the search finds nothing.
                    return foundCertificates.Count > 0 ? foundCertificates[0] : null;
                default:
                    return null;
            }
        }
    }
}
