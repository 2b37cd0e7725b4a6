namespace ValleRo
{
    /// <summary>
    /// Summary description for IUITextSource.
    /// </summary>
    public interface IUITextSource
    {
        /// <summary>
        /// parses XML file for text-node
        /// </summary>
        string xmlGetUITexts();

        /// <summary>
        /// Saves whole UI text file to database
        /// </summary>
        void SaveUITexts(string xmlText, bool manuallySaved);

        /// <summary>
        /// Converts user interface texts to next version if necessary
        /// </summary>
        void ConvertUITexts();
    }
}
