/*
 * A serializable record of one instrument: a database code fixed at construction, plus identity
 * strings and a function list behind plain accessors. ToString renders the code, ID, serial number
 * and model as one fixed-width row.
 */
using System;
using System.Text;

namespace ValtaRa
{
    /// <summary>
    /// Holds specific values about a single Instrument Object
    /// </summary>
    [Serializable]
    public class Device
    {
		private int _code;
		private string _id;
        private string _model;
        private string _sn;
        private string _sensorSerialNumber;
        private InstruFunsList _functions;

        public Device()
        {
        }

        public Device(int code)
        {
			_code = code;
        }

		/// <summary>
		/// Database code - i.e. db id - key to db, used for lookup
		/// </summary>
        public int DbCode
        {
            // There is no setter, so the code comes only from the int constructor, and the
            // parameterless one leaves it at 0.
            get { return _code; }
        }

        public string ID
        {
            get { return _id; }
            set { _id = value; }
        }

        public string Model
        {
            get { return _model; }
            set { _model = value; }
        }

        public string SerlNo
        {
            get { return _sn; }
            set { _sn = value; }
        }

        /// <summary>
        /// For detectors with Detector Electronics only
        /// </summary>
        public string SensorSerialNumber
        {
            get { return _sensorSerialNumber; }
            set { _sensorSerialNumber = value; }
        }

        public InstruFunsList Functions
        {
            get { return _functions; }
            set { _functions = value; }
        }

        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            // The code is right-aligned in five characters and followed by two spaces, so 42 gives
            // "   42  ". The text fields after it are left-aligned and padded to 20 but never cut
            // short, so a longer value pushes later columns right.
            sb.AppendFormat("{0, 5}  ", _code);
            sb.AppendFormat("{0, -20}", _id);
            sb.AppendFormat("{0, -20}", _sn);
            sb.AppendFormat("{0, -20}", _model);
            return sb.ToString();
        }
    }
}
