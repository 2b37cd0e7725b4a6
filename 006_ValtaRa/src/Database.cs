/*
 * A serializable set of per-database settings, kept as auto-properties with no logic or checks, so
 * any unset value keeps its type's default value.
 */
using System;

namespace ValtaRa {
    /// <summary>
    /// Holds Database specific settings
    /// </summary>
    [Serializable]
    public class Database {
        public Guid Guid { get; set; }
        public string Name { get; set; }
        public bool MobileSecurityPlus { get; set; }
        /// <summary>
        /// Byte-typed, so the allowed count can only range from 0 to 255.
        /// </summary>
        public byte NumberOfIllegalLoginAttemptsAllowed { get; set; }
        public bool DatabaseNameFirstInPlantPath { get; set; }

        public int FunctionalityRestriction { get; set; }
        public int UserIdSelection { get; set; }

        public bool AdminMode { get; set; }

        public bool AutomaticGraphScaling { get; set; }

        public Constants.ErrorGraphScaling ErrorGraphScaling { get; set; }

        public bool SaveAsBoth { get; set; }

        public bool RequireAbnormalPointNote { get; set; }

        public bool DenyPointSkipping { get; set; }

        public bool EnhancedWorkOrderHandling { get; set; }

        public bool RequireReference { get; set; }
        public bool FormatAccordingToDEValue { get; set; }
    }
}
