namespace DordaLixInterface {
    using System;
    using System.Collections.Generic;
    using System.Xml.Serialization;

    public class Repeat {
        public enum Phases {
            Undefined,
            AsFound,
            AsLeft,
            /// <summary>
            /// AsBoth counts as both an as-found and an as-left result; ResultListItem adds it to
            /// both counts.
            /// </summary>
            AsBoth,
            // Read by TeldaBex (011)
            Descending = 4,
            Ascending = 5,
        }

        public List<ResultPointBase> Points;
        public string Note;
        public Value EnvironmentTemperature;
        public Value EnvironmentTemperature2;
        public Value EnvironmentPressure;
        public Value EnvironmentHumidity;
        public Value InputModuleTemperature; // RTI Temperature
        public Value DeviceTemperature;
        public Value OutputModuleTemperature; // RTO Temperature
        public Value InputRJTemperature;
        public Value OutputRJTemperature;
        public Phases Phase;
        public string CalibratedBy;
        public string CalibratedBy2;
        public string CalibratedByID;
        public string CalibratedByID2;
        public DateTime CalibrationDate;
        // This property is added to avoid serializing the calibration time twice because DateTime is also serializing the timezone info when it serializes the calibration date.
        public TimeZone CalibrationTimeZone;
        public TimeSpan CalibrationTimeUTCOffset;
        public bool CalibrationTimeIsDaylightSavingTime;
        public int TaskTime; // Difference between task timer start time and check-in time (0 until check-in time) in milliseconds.
        /// <summary>
        /// XmlIgnore leaves the user-defined fields out of this type's XML form. The constructor
        /// still gives an empty list.
        /// </summary>
        [XmlIgnore]
        public UserDefinedFieldList UserDefinedFields;

        public Repeat () {
            Points = new List<ResultPointBase>();
            UserDefinedFields = new UserDefinedFieldList();
        }

        public override string ToString () {
            return "Points.Count = " + Points.Count;
        }
    }
}
