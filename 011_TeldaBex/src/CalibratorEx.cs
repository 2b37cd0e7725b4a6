namespace TeldaBex
{
    /// <summary>
    /// Extended calibrator structure
    /// 
    /// NOTE: This may not be best possible solution for extending calibrator functions, but might be enough.
    /// </summary>
    public class CalibratorEx : ValtaRa.Calibrator
    {
        /// <summary>
        /// Both flags default to false until set.
        /// </summary>
        public bool MobileSecuritySupported = false;
        public bool MobileSecurityEnabled = false;
    }
}
