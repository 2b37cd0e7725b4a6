/*
 * Holds absolute device paths for the application data folder and the eight XML files, each built
 * on the DataFolder prefix.
 */
namespace ELVILIXApplication
{
    public class CommonConstants
    {
        /// <summary>
        /// A verbatim string, so its single backslash is the same character as the escaped ones in
        /// the other constants.
        /// </summary>
        public const string ApplicationDataRoot = @"\Application Data";
        public const string DataFolder = "\\Application Data\\ELVILIX";
        public const string ProcListPath = "\\Application Data\\ELVILIX\\ProcedureList.xml";
        public const string EventResultsPath = "\\Application Data\\ELVILIX\\EventResults.xml";
        public const string UnitListPath = "\\Application Data\\ELVILIX\\UnitList.xml";
        public const string TextFilePath = "\\Application Data\\ELVILIX\\UITexts.xml";
        public const string CalibratorListPath = "\\Application Data\\ELVILIX\\CalibratorList.xml";
        public const string WeightSetListPath = "\\Application Data\\ELVILIX\\WeightSetList.xml";
        public const string UserListPath = "\\Application Data\\ELVILIX\\UserList.xml";
        public const string CTSListPath = "\\Application Data\\ELVILIX\\TemperatureSensorList.xml";
    }
}
