/*
 * Models a fixed-length calibration period held in a TimeInterval. IsDue and DueDate choose
 * between two rules by StartDateMode. In FixedDay mode, periods are counted in whole steps from
 * the start date until one ends after the last calibration; in other modes, the TimeInterval's own
 * dates are used. Setting LastCalnDate in LastCaln mode also moves the interval's start.
 */
using System;

using ValtaRa.Constants;
using System.Xml; // for serializing and desirializing
using System.Xml.Serialization; // attributes and namespace for serialization
namespace ValtaRa
{
    #region Constructors

    [Serializable()]
    public class CalnIntrvlFixed : CalnIntrvl
    {
        /// <summary>
        /// Built by the constructors or by ReadValues, and read and written by the interval
        /// properties below.
        /// </summary>
        private TimeInterval calnInterval;

        #region Constructors

        public CalnIntrvlFixed()
        {
        }

        public CalnIntrvlFixed(DateTime lastCalnDate, double timeIntrvl, Units timeUnit)
            : base(lastCalnDate)
        {
            calnInterval = new TimeInterval(timeIntrvl, timeUnit, lastCalnDate);
        }

        public override DateTime LastCalnDate
        {
            get { return base.LastCalnDate; }
            set    
            {
                base.LastCalnDate = value;
                // Only in LastCaln mode does a new calibration date move the interval start. In
                // other modes the start stays where it was.
                if(StartDateMode == StartDateModes.LastCaln)
                calnInterval.StartDate = value;
            }
        }

        public CalnIntrvlFixed(DateTime lastCalnDate, int timeIntrvl, int timeUnit)
            : base(lastCalnDate)
        {
            // Casting an int to Units accepts any value, including one with no named member.
            calnInterval = new TimeInterval(timeIntrvl, (Units)timeUnit, lastCalnDate);
        }

        public CalnIntrvlFixed(EventResult rslts, TimeInterval calnInterval)
            : base(rslts)
        {
            // The interval is taken as given and is not re-anchored to the event result's dates.
            this.calnInterval = calnInterval;
        }

        #endregion Constructors

        #region Methods

        public override CalnDueStat IsDue(DateTime date)
        {
            DateTime calnIsDueAt;
            
            if (_startDateMode == StartDateModes.FixedDay)
            {
              // Rounds up to the next whole period after the start date. Example: start day 0,
              // period 30 days, last calibration on day 45: floor(45/30)+1=2, so due on day 60. A
              // zero-length period divides to NaN.
              calnIsDueAt = _startDate.AddDays(calnInterval.Value.TotalDays * (Math.Floor((_lastCalnDate - _startDate).TotalDays /  (calnInterval.Value.TotalDays)) + 1));
            }
            else
            {
              // Outside FixedDay mode, the due date comes from TimeInterval.EndOfPeriod applied to
              // the last calibration date.
              calnIsDueAt = calnInterval.EndOfPeriod(_lastCalnDate);
            }

            if (date >= calnIsDueAt)
                return CalnDueStat.Must;
            else
                return CalnDueStat.NotNeed;


        }

        #endregion Methods

        #region Properties

        public override int CalibrationInterval
        {
            get
            {
                // TimeSpan.Days keeps only whole days, so a 36-hour period reads as 1.
                return calnInterval.Value.Days;
            }
            set
            {
                // The value is a number of whole days.
                this.calnInterval.Value = TimeSpan.FromDays(value);
            }
        }

        public override long DispValue
        {
            get
            {
                return calnInterval.DispValue;
            }
        }

        public override Units IntervalUnit
        {
            get
            {
                return calnInterval.DispUnit;
            }
            set
            {
                this.calnInterval.DispUnit = value;
            }
        }

        public override DateTime DueDate
        {
            get
            {
                if (StartDateMode == StartDateModes.FixedDay)
                {
                    // The getter restarts from _startDate on every read and leaves
                    // calnInterval.StartDate at the last start it stepped to.
                    calnInterval.StartDate = _startDate;

                    // CalibrationInterval counts whole days, so the loop runs only for periods of
                    // at least one day.
                    if (CalibrationInterval > 0)
                    {
                        // Steps forward one period at a time while the current period ends on or
                        // before the last calibration date.
                        while (calnInterval.EndDate <= _lastCalnDate)
                        {
                            calnInterval.StartDate = calnInterval.EndDate;
                        }
                    }

                    return calnInterval.EndDate;


                }
                else
                {
                    
                    // Outside FixedDay mode, the stored end date is returned unchanged.
                    return calnInterval.EndDate;
                }
            }
            set
            {
                this.calnInterval.EndDate = value;
            }

        }
        #endregion Properties

        #region Serialization

        public CalnIntrvlFixed(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);

            // Both attributes are needed; if either is missing, calnInterval keeps its previous
            // value. The new interval is anchored at the _lastCalnDate that base.ReadValues has
            // just set, so that call must come first.
            if (xmlRd.GetAttribute("CalibrationInterval") != null &&
                xmlRd.GetAttribute("IntervalUnit") != null)
            {
                calnInterval = new TimeInterval(
                    XmlConvert.ToInt32(xmlRd.GetAttribute("CalibrationInterval")),
                    (Units)CFHelpers.ParseEnum(typeof(Units), xmlRd.GetAttribute("IntervalUnit")),
                    this._lastCalnDate);
            }
        }

        internal override void WriteValues(XmlTextWriter xmlWr)
        {
            // The element takes the runtime type's name. base.WriteValues fills in all of its
            // attributes, and no interval-specific attribute is added.
            xmlWr.WriteStartElement(this.GetType().Name.ToString());

            base.WriteValues(xmlWr);

            xmlWr.WriteEndElement();
        }
        #endregion Serialization
    }
    #endregion Constructors
}
