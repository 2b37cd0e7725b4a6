using System;

namespace ValleRo.BxData
{
    /// <summary>
    /// The WO object - class to help passing work orders.
    /// </summary>
    [Serializable()]
    public class WoObj
    {
        /// <summary>
        /// The parameterless constructor leaves everything at the default: null strings and zero
        /// codes.
        /// </summary>
        public WoObj() { }

        /// <summary>
        /// WoObj constructor
        /// </summary>
        /// <param name="woNumber">The WO number</param>
        /// <param name="woCode">The WO code</param>
        /// <param name="woStatusCode">The WO status code</param>
        /// <param name="procCode">The proc code</param>
        public WoObj(string woNumber, int woCode, int woStatusCode, int procCode)
        {
            this.WoNumber = woNumber;
            this.WoCode = woCode;
            this.WoStatusCode = woStatusCode;
            this.ProcCode = procCode;
        }
        
        public string WoNumber
        {
            set;
            get;
        }
        
        public int WoCode
        {
            set;
            get;
        }
        
        public int WoStatusCode
        {
            set;
            get;
        }

        public int WoPendingCode
        {
            set;
            get;
        }
        
        public int ProcCode
        {
            set;
            get;
        }
        
        public string PositionID
        {
            set;
            get;
        }
        
        public string DeviceID
        {
            set;
            get;
        }
        
        public string FunctionAbbreviation
        {
            set;
            get;
        }
        
        public int EventHistoryCode
        {
            set;
            get;
        }
    }
}
