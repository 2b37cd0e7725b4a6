/*
 * Extends the base calibrator list entry with independent yes/no capability flags that callers set
 * after construction. Each flag is a plain read/write property with no checks and no link to the
 * others.
 */
namespace TeldaBex
{
    public class CWSICalibratorListItem : DordaLixInterface.CalibratorListItem
    {
        /// <summary>
        /// Every backing field starts false, so a new item reports no capability until its setter
        /// is called.
        /// </summary>
        private bool _isPocketPc = false;
        private bool _isFcIntF = false;
        private bool _isSerialDevice = false;
        private bool _isBmobile = false;
        private bool _isUserSupported = false;
        private bool _isDatabaseSupported = false;

        /// <summary>
        /// All six strings go to the base constructor unchanged; no flag is set here.
        /// </summary>
        public CWSICalibratorListItem(string communicationID, string driverPath, string calManufacturer, string calModel, string calSerialNumber, string driver_clsid)
            : base(communicationID, driverPath, calManufacturer, calModel, calSerialNumber, driver_clsid)
        {
        }

        public bool IsPocketPc
        {
            get { return _isPocketPc; }
            set { _isPocketPc = value; }
        }

        public bool IsFcIntF
        {
            get { return _isFcIntF; }
            set { _isFcIntF = value; }
        }

        public bool IsSerialDevice
        {
            get { return _isSerialDevice; }
            set { _isSerialDevice = value; }
        }

        public bool IsBmobile
        {
            get { return _isBmobile; }
            set { _isBmobile = value; }
        }

        public bool IsUserSupported
        {
            get { return _isUserSupported; }
            set { _isUserSupported = value; }
        }

        /// <summary>
        /// Unlike the other flags, this one is an auto-property with no named field, but it also
        /// defaults to false.
        /// </summary>
        public bool IsReferencesSupported
        {
            get;
            set;
        }

        /// <summary>
        /// Database support means that the device has a driver or a PC software that knows how to
        /// read and write a CWSI database file.
        /// </summary>
        public bool IsDatabaseSupported
        {
            get { return _isDatabaseSupported; }
            set { _isDatabaseSupported = value; }
        }

    }
}
