using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace CalteRix
{
    /// <summary>
    /// Defines a class that represents the last used connection settings for the calibrator synchronization service. 
    /// </summary>
    public class ServiceConnectionSettings
    {
        /// <summary>
        /// The (external) server (name or IP address) on which the Calibrator Synchronization service is installed.
        /// </summary>
        public string Server { get; set; }

        /// <summary>
        /// For connecting through firewall purposes. The remote port (number) to which the Calibrator Synchronization is listening.
        /// </summary>
        public int Port { get; set; }
        
        /// <summary>
        /// Whether to create a secure connection or not. Actually the default is true, but as several places already used the default constructor,
        /// (and thus the default value), it is more practical to false as default value.
        /// </summary>
        public bool SecureConnection { get; set; }
        
        /// <summary>
        /// Number of seconds to wait for sending or receiving of data.  
        /// </summary>
        public int Timeout { get; set; }

        /// <summary>
        /// Maximum number of reconnect attempts.
        /// </summary>
        public int ReconnectAttempts { get; set; }
        
        /// <summary>
        /// Number of seconds to wait between reconnect attempts.
        /// </summary>
        public int ReconnectTimeout { get; set; }

        #region Constructor

        /// <summary>
        /// Constructor
        /// </summary>
        public ServiceConnectionSettings()
        {
            // These defaults are used for the case where the configuration file cannot be read.
            Server = "localhost";
            // Timeout is 180 seconds and ReconnectTimeout 4 seconds; with 10 attempts the waits
            // between reconnects add up to about 40 seconds.
            Port = 8080;
            SecureConnection = false;
            Timeout = 180;
            ReconnectAttempts = 10;
            ReconnectTimeout = 4;
        }

        #endregion

        #region Read/Write

        /// <summary>
        /// Returns the saved connection settings information from the application data catalog 'ServiceConnectionSettings.XML'.
        /// If no such file exist, or unable to read the information a null reference is returned.
        /// </summary>
        /// <returns>The saved connections settings information, or an null reference.</returns>
        private static object ReadSettings()
        {
            // The outer catch turns any failure, including a missing or malformed file, into null
            // so that Read can fall back.
            try
            {
                // First try the settings file
                // Get the file name and path of the saved connection setting document.                
                string fileNameAndPath = GetFileNameAndPath();

                // Use an XML serializer to retrieve an instance of the saved configuration settings.
                System.Xml.Serialization.XmlSerializer xmlSerializer = new XmlSerializer(typeof(ServiceConnectionSettings));

                System.IO.FileStream fileStream;
                if (System.IO.File.Exists(fileNameAndPath))
                {
                    // FileShare.Read lets other readers open the file concurrently but blocks a
                    // concurrent WriteSettings, whose open would throw and be swallowed.
                    fileStream = new System.IO.FileStream(fileNameAndPath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read);
                }
                else
                {
                    // If no file, the type of failure is uninteresting. Return null.
                    return null;
                }

                try
                {
                    // Read, and return the file content. 
                    return ((ServiceConnectionSettings)xmlSerializer.Deserialize(fileStream));
                }
                finally
                {
                    // Make sure a file stream to a save document is always closed. Whatever the outcome.
                    fileStream.Close();
                }
            }
            catch
            {
                // Return null when failed.
                return null;
            }
        }

        /// <summary>
        /// Writes the saved connection settings information to the application data catalog 'ServiceConnectionSettings.XML'.
        /// </summary>
        public void WriteSettings()
        {
            // Every exception is swallowed, so a caller cannot tell whether the file was written;
            // Read relies on this to never throw during a save.
            try
            {
                // Get the currently running application instance document type.
                System.Xml.Serialization.XmlSerializer xmlSerializer = new System.Xml.Serialization.XmlSerializer(GetType());

                // Set up a file stream to make sure it is correctly closed when writing is done.                                
                System.IO.FileStream fileStream = new System.IO.FileStream(GetFileNameAndPath(), System.IO.FileMode.Create);

                // FileMode.Create truncates any existing file before serializing, so a failure
                // part-way leaves a partial file that ReadSettings will then reject and return
                // null for.
                try
                {
                    // Write the application instance document to the file.                    
                    xmlSerializer.Serialize(fileStream, this);
                }
                finally
                {
                    // Make sure the file stream is always closed. Whatever the outcome.
                    fileStream.Close();
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Returns the file name of the saved connection settings document.
        /// </summary>
        /// <returns>The file name of the saved connection settings document.</returns>
        private static string GetFileNameAndPath()
        {
            // UserAppDataPath is per user and per application version, so settings saved under one
            // version are not found by another.
            return System.Windows.Forms.Application.UserAppDataPath + @"\" + typeof(ServiceConnectionSettings).Name + ".xml";

        }

        #endregion

        #region Static Functions

        /// <summary>
        /// Returns the saved connection settings information from the application data catalog 'ServiceConnectionSettings.XML'.
        /// If no such file exist, or unable to read the information default setting are used and returned.
        /// </summary>
        /// <returns>The saved connections settings information, or default settings</returns>
        public static ServiceConnectionSettings Read()
        {
            // A null result covers both a missing file and any read or deserialize failure, since
            // ReadSettings swallows every exception; only then is the configuration section
            // consulted.
            ServiceConnectionSettings result = (ServiceConnectionSettings)ReadSettings();
            if ( result == null)
            {
                // Read from application configuration file.
                try
                {
                    // If the "ServiceConnectionDefaults" section is absent, the dictionary is null
                    // and the indexer throws, which falls through to the catch and the constructor
                    // defaults.
                    System.Collections.IDictionary dictionary = ((System.Collections.IDictionary)System.Configuration.ConfigurationManager.GetSection("ServiceConnectionDefaults"));

                    // A parse failure on any single key discards the whole section, including
                    // values already assigned, because the catch replaces result with a fresh
                    // default instance.
                    result = new ServiceConnectionSettings();
                    result.Server = dictionary["Server"].ToString();
                    result.Port = int.Parse(dictionary["Port"].ToString());
                    result.SecureConnection = bool.Parse(dictionary["SecureConnection"].ToString());
                    result.Timeout = int.Parse(dictionary["Timeout"].ToString());
                    result.ReconnectAttempts = int.Parse(dictionary["ReconnectAttempts"].ToString());
                    result.ReconnectTimeout = int.Parse(dictionary["ReconnectTimeout"].ToString());

                    // Write settings to ServiceConnectionSettings.xml path for future use
                    result.WriteSettings();
                }
                catch (Exception)
                {
                    // Writing the defaults here means the next Read finds a file and never
                    // consults the configuration section again, even if it is later added or
                    // corrected.
                    result = new ServiceConnectionSettings(); 
                    // Write settings to ServiceConnectionSettings.xml path for future use
                    result.WriteSettings();
                }
            }

            return result;
        }
        #endregion

        #region Overrides
        /// <summary>
        /// Determines whether the specified <see cref="T:System.Object"/> is equal to the current <see cref="T:System.Object"/>.
        /// </summary>
        /// <param name="obj">The <see cref="T:System.Object"/> to compare with the current <see cref="T:System.Object"/>.</param>
        /// <returns>
        /// true if the specified <see cref="T:System.Object"/> is equal to the current <see cref="T:System.Object"/>; otherwise, false.
        /// </returns>
        public override bool Equals(object obj)
        {
            if( obj == null)
                return false;

            // Exact type comparison keeps Equals symmetric if a derived type is ever compared with
            // this one.
            if (this.GetType() != obj.GetType())
                return false;

            // Compare fields.
            if (Server != ((ServiceConnectionSettings)obj).Server) return false;
            // All six persisted properties take part; a new property must be added both here and
            // in GetHashCode to keep equal objects hashing alike.
            if (Port != ((ServiceConnectionSettings)obj).Port) return false;
            if (SecureConnection != ((ServiceConnectionSettings)obj).SecureConnection) return false;
            if (Timeout != ((ServiceConnectionSettings)obj).Timeout) return false;
            if (ReconnectAttempts != ((ServiceConnectionSettings)obj).ReconnectAttempts) return false;
            if (ReconnectTimeout != ((ServiceConnectionSettings)obj).ReconnectTimeout) return false;

            // Everything examined. Everything matched. I.e. Objects are equal.
            return true;
        }

        /// <summary>
        /// Serves as a hash function for a particular type.
        /// </summary>
        /// <returns>
        /// A hash code for the current <see cref="T:System.Object"/>.
        /// </returns>
        public override int GetHashCode()
        {
            // Mutable properties feed the hash, so changing a setting after it is placed in a
            // hashed collection loses it there. A null Server contributes 5 instead of its string
            // hash.
            return (((((13 * 7 + (Server != null ? Server.GetHashCode() : 5)) * 7 + Port.GetHashCode()) * 7 + SecureConnection.GetHashCode()) * 7 + Timeout.GetHashCode()) * 7 + ReconnectAttempts.GetHashCode()) * 7 + ReconnectTimeout.GetHashCode();
        }
        #endregion
    }
}
