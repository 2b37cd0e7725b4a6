/*
 * Holds a flat set of entry options as read/write properties with no logic or validation of its
 * own. On a new instance every flag is false and the scaling multiplier is 0, except the sort
 * order, which starts at MODEL through its backing field. Callers set and read values directly, so
 * any meaning, ordering or range checking lies with the code that uses them.
 */
using ValtaRa.Constants;

namespace MileRia
{
    public class EntrySettings
    {
        /// <summary>
        /// Starts at MODEL, so a new instance has that sort order until a caller assigns another.
        /// </summary>
        private CalibratorSortOrder _calibratorSortOrder = CalibratorSortOrder.MODEL;

        public bool DateTimeEnabled { get; set; }
        public bool WarnIfCalibratorOverDue { get; set; }
        /// <summary>
        /// Passes straight through to the backing field; the setter accepts any enum value, even an
        /// unnamed numeric one, since no check is made.
        /// </summary>
        public CalibratorSortOrder CalibratorSortOrder
        {
            get { return _calibratorSortOrder; }
            set { _calibratorSortOrder = value; }
        }
        public bool CertificateNumberEnabled { get; set; }
        public bool SaveAsBothAllowed { get; set; }
        public bool ShowUncertainty { get; set; }
        public bool AutoScale { get; set; }
        /// <summary>
        /// No range is enforced: negative, zero or non-finite values are stored as given, and a new
        /// instance holds 0.
        /// </summary>
        public double ErrorGraphScalingMultiplier { get; set; }
        public bool DisplayInputAndOutput { get; set; }
        // Calibration note
        public bool CalNoteVisible { get; set; }
        public bool DevTempVisible { get; set; }
        public bool EnvHumiVisible { get; set; }
        public bool EnvPressureVisible { get; set; }
        public bool EnvTempVisible { get; set; }
        public bool EnvTemp2Visible { get; set; }
        public bool InCalibTempVisible { get; set; }
        public bool OutCalibTempVisible { get; set; }
        public bool RJTempVisible { get; set; }
        public bool WorkTimeUsedVisible { get; set; }
        public bool AdjustIfVisible { get; set; }
        public bool AdjustToVisible { get; set; }
        public bool DontAdjustIfVisible { get; set; }
        // Comment for adjustments
        public bool BeforeNoteVisible { get; set; }
        public bool AdjustNoteVisible { get; set; }
        public bool AfterNoteVisible { get; set; }
        // Uncertainty
        public bool InputUncertaintyVariable1Visible { get; set; }
        public bool InputUncertaintyVariable2Visible { get; set; }
        public bool InputUncertaintyVariable3Visible { get; set; }
        public bool InputUncertaintyVariable4Visible { get; set; }
        public bool OutputUncertaintyVariable1Visible { get; set; }
        public bool OutputUncertaintyVariable2Visible { get; set; }
        public bool OutputUncertaintyVariable3Visible { get; set; }
        public bool OutputUncertaintyVariable4Visible { get; set; }
        // Free fields
        public bool FreeText1Visible { get; set; }
        public bool FreeText2Visible { get; set; }
        public bool FreeText3Visible { get; set; }
        public bool FreeText4Visible { get; set; }
        public bool FreeText5Visible { get; set; }
        public bool FreeCheck1Visible { get; set; }
        public bool FreeCheck2Visible { get; set; }
        public bool FreeCheck3Visible { get; set; }
        public bool FreeCheck4Visible { get; set; }
        public bool FreeCheck5Visible { get; set; }
        // Workorder
        public bool WorkorderVisible { get; set; }
        /// <summary>
        /// These flags are not coupled here; setting one never changes the save or approve
        /// permissions below.
        /// </summary>
        public bool AutomaticWorkOrderStatusUpdate { get; set; }
        public bool WorkOrderStatusUpdateAllowedAtSave { get; set; }
        public bool WorkOrderStatusUpdateAllowedAtApprove { get; set; }
        public bool DenyPointSkipping { get; set; }
        public bool RequireAbnormalPointNote { get; set; }
        public bool ShowUtcOffset { get; set; }
        public bool ChronologicalValidation { get; set; }
        public bool MobileSecurityPlus { get; set; }
    }
}
