using System;

namespace TeldaBex
{
    /// <summary>
    /// Adds the Sync Client instrument id to a result entry; every base member is inherited
    /// unchanged.
    /// </summary>
    public class CWSIResultItem : ResultItem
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

    }
}
