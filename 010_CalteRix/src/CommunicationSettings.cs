using System;

namespace CalteRix
{
	/// <summary>
	/// Summary description for CommunicationSettings.
	/// </summary>
	[Serializable]
	public class CommunicationSettings
	{
		public CommunicationSettings()
		{
			//
			// Default values that are displayed when no settings have been saved.
			//
			CommunicationPort = "COM1:";
			// Display text comes from the language manager, so the stored default depends on the
			// active language when first created.
			Calibrator = TalbedexLang.LangMan.GetuniversalText("AUTODETECT", "AUTO DETECT");
			Manufacturer = TalbedexLang.LangMan.GetuniversalText("ALL","ALL");			
			DeleteInstrumentsAfterReceive=false;
			AddMissingInstrumentToDatabase=true;
			ConfirmCalibratorReference = false;
			ShowInstrumentHistory = false;
		}

        private string GetFileNameAndPath()
        {
            // The file name follows the runtime type name, so a derived class gets its own file
            // under the per-user application data folder.
            return System.Windows.Forms.Application.UserAppDataPath + "\\" + GetType().Name + ".xml";
        }

        /// <summary>
        /// Any failure here, whether unreadable file, bad XML or a type mismatch, falls back to
        /// this instance, so callers always get an object, holding the constructor defaults when
        /// nothing was loaded.
        /// </summary>
        private object ReadSettings()
        {
            try
            {
                string settingsFileName = GetFileNameAndPath();
                
                System.Xml.Serialization.XmlSerializer xmlserializer = new System.Xml.Serialization.XmlSerializer(GetType());

                if (!System.IO.File.Exists(settingsFileName))
                {
                    // No saved file yet, so the defaults set in the constructor are what the
                    // caller sees.
                    return this;
                }

                System.IO.FileStream settingsFileStream = new System.IO.FileStream(settingsFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read);
                try
                {
                    // Returns a new instance built from the file, not this one; fields missing
                    // from the XML keep the constructor defaults.
                    return xmlserializer.Deserialize(settingsFileStream);
                }
                finally
                {
                    settingsFileStream.Close();
                }
            }
            catch
            {
                return this;
            }
        }

		public void WriteSettings()
		{
			try
			{
				System.Xml.Serialization.XmlSerializer xmlserializer = new System.Xml.Serialization.XmlSerializer(GetType());
				// FileMode.Create truncates an existing file, so a failed Serialize can leave a
				// partial file that the next read rejects, falling back to defaults.
				System.IO.FileStream settingsFileStream = new System.IO.FileStream(GetFileNameAndPath(), System.IO.FileMode.Create);

				try
				{
					xmlserializer.Serialize(settingsFileStream, this);
				}
				finally
				{
					settingsFileStream.Close();
				}
			}
			catch
			{
			}
		}

        /// <summary>
        /// Reads the communication settings from the a local file, where these values are stored.
        /// If no values have been stored, use default values
        /// </summary>
        /// <returns></returns>
        public static CommunicationSettings Read()
        {
            // The cast holds because the serializer is built for GetType(), which is
            // CommunicationSettings here.
            return (CommunicationSettings)(new CommunicationSettings()).ReadSettings();
        }

		public string	Protocol;
		public string	CommunicationPort;
		public string	Calibrator;
		public string	Manufacturer;		
        public bool DeleteInstrumentsAfterReceive; //Indicates whether instruments received from a handheld should be deleted from the handheld.
        public bool AddMissingInstrumentToDatabase; //Indicates whether unknown instruments received from the calibrator should be added to the database.
        public bool ConfirmCalibratorReference; //Indicates whether user confirmation is needed to update calibrator reference
        public bool ShowInstrumentHistory; //Indication whether calibration history popup should be shown during calibration

    }
}
