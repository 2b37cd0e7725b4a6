/*
 * Models an interval with no period, where the only due date is the database due date: DueDate
 * reads and writes _dueDateDatabase, and IsDue compares against it. The interval length throws
 * NotSupportedException, and the unit is always UNDEFINED with its setter ignored. The display
 * value is long.MaxValue, which is what the base writes as CalibrationInterval.
 */
using System;
using ValtaRa.Constants;
using System.Xml; // for serializing and desirializing
using System.Xml.Serialization; // attributes and namespace for serialization
namespace ValtaRa
{
    #region Constructors

    [Serializable()]
    public class CalnIntrvlEmpty : CalnIntrvl
    {

        #region Constructors

        public CalnIntrvlEmpty()
        {
        }
        public CalnIntrvlEmpty(DateTime dueDate)
        {
            // This is the same field that DueDate and IsDueDatabase use.
            _dueDateDatabase = dueDate;
        }

        #endregion Constructors

        #region Methods

        /// <summary>
        /// With no due date set, it reports NotNeed for any date. Otherwise it reports Must from
        /// the due date on, as IsDueDatabase does.
        /// </summary>
        public override CalnDueStat IsDue(DateTime date)
        {
            if (HasDueTime)
            {
                if (date >= _dueDateDatabase)
                    return CalnDueStat.Must;
                else
                    return CalnDueStat.NotNeed;
            }
            else
                return CalnDueStat.NotNeed;
        }
        #endregion Methods

        #region Properties

        public override int CalibrationInterval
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

        public override long DispValue
        {
            get
            {
                return long.MaxValue;
            }
        }

        public bool HasDueTime
        {
            get
            {
                if (_dueDateDatabase != DateTime.MinValue)
                    return true;
                else
                    return false;
            }
        }


        public override DateTime DueDate
        {
            get { return _dueDateDatabase; }
            set { _dueDateDatabase = value; }
        }

        public override Units IntervalUnit
        {
            get
            {
                return Units.UNDEFINED;
            }
            // The empty setter lets base.ReadValues assign a unit without effect.
            set
            {}
        }
        #endregion Properties

        #region Serialization

        public CalnIntrvlEmpty(XmlTextReader xmlRd)
        {
            ReadValues(xmlRd);
        }

        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);

            // This is read after base.ReadValues, so when both attributes are present, DueDateText
            // overwrites DueDateDatabase.
            if (xmlRd.GetAttribute("DueDateText") != null)
            {
                DueDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDateText"), XmlDateTimeSerializationMode.Unspecified);
            }
        }

        internal override void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(this.GetType().Name.ToString());

            base.WriteValues(xmlWr);

            // Repeats the database due date under its own name, since the base has already written
            // it as DueDateDatabase.
            xmlWr.WriteAttributeString("DueDateText", XmlConvert.ToString(DueDate, "yyyy-MM-ddTHH:mm:ss"));

            xmlWr.WriteEndElement();
        }
        #endregion Serialization
    }
    #endregion Constructors
}
