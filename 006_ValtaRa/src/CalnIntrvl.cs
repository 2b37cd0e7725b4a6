/*
 * Base for the calibration interval kinds, holding the shared dates and modes: last calibration,
 * start date, a due date taken from a database, and how the start and due dates are chosen.
 * Subclasses supply the due check, the interval length and unit, a display value and the due date,
 * and may map these onto the shared fields. DateTime.MinValue marks any of the dates as unset,
 * which NeverCalibrated and IsDueDatabase test for. For XML, a subclass opens its own element and
 * calls WriteValues to add the shared attributes, and its reader calls ReadValues on that element.
 */
using System;
using ValtaRa.Constants;
using ValtaRa.Exceptions;
using System.Xml; // for serializing and desirializing
using System.Xml.Serialization; // attributes and namespace for serialization
namespace ValtaRa
{
    #region Constructors

    /// <summary>
    /// XmlInclude lets XmlSerializer handle the three listed subclasses wherever a CalnIntrvl is
    /// declared.
    /// </summary>
    [Serializable()]
    [System.Xml.Serialization.XmlInclude(typeof(CalnIntrvlFixed))]
    [System.Xml.Serialization.XmlInclude(typeof(CalnIntrvlEmpty))]
    [System.Xml.Serialization.XmlInclude(typeof(CalnIntrvlNone))]
    public abstract class CalnIntrvl
    {
        [CLSCompliant(false)]
        protected StartDateModes _startDateMode; // this mode decides how the next due date is calculated

        /// <summary>
        /// Defaults to Suggestion, and ReadValues overwrites it only when the attribute is present.
        /// </summary>
        [CLSCompliant(false)]
        protected DueDateModes _dueDateMode = DueDateModes.Suggestion;
        [CLSCompliant(false)]
        protected DateTime _startDate = DateTime.MinValue;
        [CLSCompliant(false)]
        protected DateTime _lastCalnDate = DateTime.MinValue;
        [CLSCompliant(false)]
        protected DateTime _dueDateDatabase = DateTime.MinValue;

        public abstract CalnDueStat IsDue(DateTime date);

        public abstract int CalibrationInterval { get; set; }
        public abstract Units IntervalUnit { get; set; }
        public abstract long DispValue { get; }
        public abstract DateTime DueDate { get; set; }


        #region Constructors

        public CalnIntrvl()
        {
        }

        protected CalnIntrvl(EventResult eventResult)
        {
            // A null event result, or one with no last calibration, leaves the date at MinValue,
            // so NeverCalibrated is true.
            _lastCalnDate = eventResult == null || eventResult.Repeats.LastCaln == null ? DateTime.MinValue : new DateTime(eventResult.Repeats.LastCaln.CalnTime.Ticks);
            // The start date begins equal to the last calibration date.
            _startDate = new DateTime(_lastCalnDate.Ticks);
        }

        protected CalnIntrvl(DateTime lastCalnDate)
        {
            // Rebuilding from ticks sets the DateTimeKind to Unspecified, matching how ReadValues
            // parses dates.
            _lastCalnDate = new DateTime(lastCalnDate.Ticks);
            _startDate = new DateTime(_lastCalnDate.Ticks);
        }

        #endregion Constructors

        #region Properties
        public DueDateModes DueDateMode
        {
            get { return _dueDateMode; }
            set { _dueDateMode = value; }
        }

        public StartDateModes StartDateMode
        {
            get { return _startDateMode; }
            set { _startDateMode = value; }
        }

        public virtual DateTime StartDate
        {
            get { return _startDate; }
            set { _startDate = value; }
        }
        public virtual DateTime DueDateDatabase
        {
            get { return _dueDateDatabase; }
            set { _dueDateDatabase = value; }
        }

        public bool NeverCalibrated
        {
            get
            {
                return _lastCalnDate == DateTime.MinValue;
            }
        }

        public virtual DateTime LastCalnDate
        {
            get
            {
                return _lastCalnDate;
            }
            set
            {
                _lastCalnDate = value;
            }
        }
        #endregion Properties

        public virtual CalnDueStat IsDueDatabase(DateTime date)
        {
            DateTime minDate = DateTime.MinValue;
            // An unset database date never makes the item due. Otherwise it is due from that date
            // on: a due date of the 10th reports Must on the 10th and NotNeed on the 9th.
            if (!_dueDateDatabase.Equals(minDate) && date >= _dueDateDatabase)
                return CalnDueStat.Must;
            else
                return CalnDueStat.NotNeed;

        }

        #region Serialization

        /// <summary>
        /// Every attribute is optional, and a missing one leaves the current field value.
        /// CalibrationInterval is left to the subclasses.
        /// </summary>
        protected virtual void ReadValues(XmlTextReader xmlRd)
        {
            #region Mandatory
            if (xmlRd.GetAttribute("DueDateMode") != null)
            {
                _dueDateMode = (DueDateModes)CFHelpers.ParseEnum(typeof(DueDateModes), xmlRd.GetAttribute("DueDateMode"));
            }

            if (xmlRd.GetAttribute("IntervalUnit") != null)
            {
                // Goes through the overridable IntervalUnit setter, so the subclass decides
                // whether the unit is stored or ignored.
                IntervalUnit = (Units)CFHelpers.ParseEnum(typeof(Units), xmlRd.GetAttribute("IntervalUnit"));
            }

            if (xmlRd.GetAttribute("StartDate") != null)
            {
                _startDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("StartDate"), XmlDateTimeSerializationMode.Unspecified);
            }

            if (xmlRd.GetAttribute("StartDateMode") != null)
            {
                _startDateMode = (StartDateModes)CFHelpers.ParseEnum(typeof(StartDateModes), xmlRd.GetAttribute("StartDateMode"));
            }

            if (xmlRd.GetAttribute("LastCalnDate") != null)
            {
                _lastCalnDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("LastCalnDate"), XmlDateTimeSerializationMode.Unspecified);
            }

            if (xmlRd.GetAttribute("DueDateDatabase") != null)
            {
                _dueDateDatabase = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDateDatabase"), XmlDateTimeSerializationMode.Unspecified);
            }
            #endregion Mandatory
        }

        /// <summary>
        /// Writes attributes only, so it must be called right after the caller's WriteStartElement
        /// and before any child content.
        /// </summary>
        internal virtual void WriteValues(XmlTextWriter xmlWr)
        {

            #region Mandatory
            xmlWr.WriteAttributeString("DueDateMode", _dueDateMode.ToString());

            xmlWr.WriteAttributeString("IntervalUnit", IntervalUnit.ToString());

            // The format has no fraction or zone, so sub-second parts are lost on a round trip.
            // MinValue is written as 0001-01-01T00:00:00 and reads back as MinValue, so an unset
            // date stays unset.
            xmlWr.WriteAttributeString("StartDate", XmlConvert.ToString(_startDate, "yyyy-MM-ddTHH:mm:ss"));

            // DispValue is written in the unit named by IntervalUnit, so the two attributes must
            // be read as a pair.
            xmlWr.WriteAttributeString("CalibrationInterval", DispValue.ToString());

            xmlWr.WriteAttributeString("StartDateMode", _startDateMode.ToString());

            xmlWr.WriteAttributeString("LastCalnDate", XmlConvert.ToString(_lastCalnDate, "yyyy-MM-ddTHH:mm:ss"));

            xmlWr.WriteAttributeString("DueDateDatabase", XmlConvert.ToString(_dueDateDatabase, "yyyy-MM-ddTHH:mm:ss"));
            #endregion Mandatory
        }
        #endregion Serialization



    }
    #endregion Constructors
}
