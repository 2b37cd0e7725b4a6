using System;
using System.IO;
using System.Windows.Forms;

namespace ValleRo
{
	/// <summary>
	/// The language of the user interface texts. The choice is kept in a small file in the user's
	/// application data folder, so the next start uses it too; a /LANG start parameter wins.
	/// </summary>
	public static class LanguageSettings
	{
		/// <summary>
		/// Name of the file that keeps the chosen language.
		/// </summary>
		public const string SettingsFileName = "Language.txt";

		private static string language = "";

		private static string SettingsFilePath
		{
			get { return Path.Combine(Application.UserAppDataPath, SettingsFileName); }
		}

		public static string getLanguage()
		{
			return language;
		}

		/// <summary>
		/// Sets the language and stores it for the next start. An empty value clears the choice.
		/// </summary>
		public static void setLanguage(string sLanguage)
		{
			language = sLanguage ?? "";
			try
			{
				File.WriteAllText(SettingsFilePath, language);
			}
			catch (IOException)
			{
				// The choice still holds for this run.
			}
			catch (UnauthorizedAccessException)
			{
			}
		}

		/// <summary>
		/// Takes the language given at start, or else the one stored by setLanguage.
		/// </summary>
		public static void readLanguageFromFileAtStartup()
		{
			if (RunWithParametersClass.ParametersUsed && !string.IsNullOrEmpty(RunWithParametersClass.Language))
			{
				language = RunWithParametersClass.Language;
				return;
			}
			string path = SettingsFilePath;
			language = File.Exists(path) ? File.ReadAllText(path).Trim() : "";
		}
	}
}
