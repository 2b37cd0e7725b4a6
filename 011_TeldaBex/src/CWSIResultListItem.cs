using System;



namespace TeldaBex
{
    /// <summary>
    /// Result list entry carrying both Sync Client ids, the instrument and the result, next to the
    /// base key fields.
    /// </summary>
    public class CWSIResultListItem : DordaLixInterface.ResultListItem
    {
        private string _instrumentId;

        /// <summary>
        /// Vellelia Sync Client's Guid for instrument.
        /// This is used to get existing instrument from the Sync Client database.
        /// </summary>
        public string InstrumentId
        {
            get { return _instrumentId; }
            set { _instrumentId = value; }
        }

        /// <summary>
        /// Stays null until assigned, because the constructor does not set it or the instrument id.
        /// </summary>
        private string _resultId;

        /// <summary>
        /// Vellelia Sync Client's Guid for calibration result.
        /// This is used to get calibration data from the Sync Client database.
        /// </summary>
        public string ResultId
        {
            get { return _resultId; }
            set { _resultId = value; }
        }

        /// <summary>
        /// All arguments go unchanged to the base; the two Sync Client ids must be set through
        /// their properties after construction.
        /// </summary>
        public CWSIResultListItem(string positionID,
            string deviceID,
            string functionName,
            int asFoundResultCount,
            int asLeftResultCount,
            DateTime time,
            string path,
            byte[] key,
            byte[] originalInstrumentKey)
            : base(positionID, deviceID, functionName, asFoundResultCount, asLeftResultCount, time, path, key, originalInstrumentKey)
        {
        }
    }
}
