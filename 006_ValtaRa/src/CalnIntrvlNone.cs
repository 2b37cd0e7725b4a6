/*
 * Holds a calibration interval length and unit as CalnIntrvlFixed does, but has no due date: IsDue
 * and DueDate throw NotSupportedException. The length, unit and display value all read through the
 * TimeInterval field. The constructors or ReadValues build that field from the last calibration
 * date. For XML, the base attributes are written inside an element named after the runtime type.
 */
using System;

using ValtaRa.Constants;
using System.Xml; // for serializing and desirializing
using System.Xml.Serialization; // attributes and namespace for serialization
namespace ValtaRa
{
    #region Constructors

    [Serializable()]
    public class CalnIntrvlNone : CalnIntrvl
    {
	private TimeInterval calnInterval;
        #region Constructors

        public CalnIntrvlNone()
        {
        }
        public CalnIntrvlNone(DateTime lastCalnDate, int timeIntrvl, int timeUnit)
            : base(lastCalnDate)
        {
            // Any int passes the cast to Units, named member or not.
            calnInterval = new TimeInterval( timeIntrvl, (Units)timeUnit, lastCalnDate);
        }

        #endregion Constructors

        #region Methods

        public override CalnDueStat IsDue(DateTime date)
        {
            // Asking this kind whether it is due always throws, so callers must check the interval
            // type first.
            throw new NotSupportedException();
        }

        #endregion Methods

        #region Properties

        public override int CalibrationInterval
        {
            get
            {
                // Whole days only, so fractional days in the interval are dropped.
                return calnInterval.Value.Days;
            }
            set
            {
                // The value is taken as a count of days.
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


        public override DateTime DueDate
        {
            get
            {
                throw new NotSupportedException();
            }
            set
            {
                throw new NotSupportedException();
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
                // This setter is also reached from base.ReadValues, before calnInterval is rebuilt
                // from the attributes.
                this.calnInterval.DispUnit = value;
            }
        }

        #endregion Properties

        #region Serialization

        public CalnIntrvlNone(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);

            // The interval is rebuilt as in CalnIntrvlFixed: CalibrationInterval is written in
            // the display unit, so it is read in IntervalUnit from the _lastCalnDate just loaded.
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
            // The element takes the runtime type's name, and all of its attributes come from
            // base.WriteValues.
            xmlWr.WriteStartElement(this.GetType().Name.ToString());

            base.WriteValues(xmlWr);

            xmlWr.WriteEndElement();
        }
        #endregion Serialization
    }
    #endregion Constructors
}
