using System;

namespace ValleRo.BxData
{
    /// <summary>
    /// Link between a report variable and a language file.
    /// </summary>
    [Serializable()]
    public class ReportTextLinkObj
    {
        /// <summary>
        /// Both paths are stored as given, with no check.
        /// </summary>
        public readonly string ReportVariablePath;
        public readonly string LanguageFilePath;

        /// <summary>
        /// ReportTextLinkObj constructor
        /// </summary>
        /// <param name="sReportVariablePath">Report variable path</param>
        /// <param name="sLanguageFilePath">Language file path</param>
        public ReportTextLinkObj(string sReportVariablePath, string sLanguageFilePath)
        {
            ReportVariablePath = sReportVariablePath;
            LanguageFilePath = sLanguageFilePath;
        }

    }
}
