/*
 * Models a sensor whose electrical output is a function of temperature; subclasses supply the
 * output curve and its first derivative. TempValue inverts that curve by Newton-Raphson, keeping
 * the target output in a field that Equation reads on every step. SearchRange picks the polynomial
 * segment that covers a temperature on the active temperature scale, and its error code says why
 * no segment fits. ReadValues, ReadElements and WriteValues move the flags, the type and the
 * output unit to and from XML in matching order.
 */
using System;
using System.Xml;

using Algorithms;

using ValtaRa.Exceptions;
using ValtaRa.Constants;

namespace ValtaRa
{
    [Serializable]
    [System.Xml.Serialization.XmlInclude(typeof(ValtaRa.SensorTC))]
    public abstract class MeasSensor
    {
        #region private params

        /// <summary>
        /// Target output for the current TempValue call, which Equation subtracts. Because it is
        /// instance state, overlapping TempValue calls on one object would overwrite each other's
        /// target.
        /// </summary>
        double _y0;      // for TempValue() methode
        [CLSCompliant(false)]
        protected bool _integral;
        [CLSCompliant(false)]
        protected TempScales _tempScale;
        [CLSCompliant(false)]
        protected int _type;                // sensor type
        [CLSCompliant(false)]
        protected MeasUnit _elOutUnit;      // El-Out unit 
        [CLSCompliant(false)]
        protected Horner polySnsr;

        #endregion

        #region public methodes

        // main methode
        public abstract double ElOutValue(double t);

        // I pronizvodna
        public abstract double ElOut1Derive(double t);

        /// <summary>
        /// Chains with int.MinValue as the sensor type when none is given.
        /// </summary>
        public MeasSensor()
            : this(int.MinValue)
        {
        }

        /// <summary>
        /// Leaves the output unit and polySnsr unset. SetUnit or ReadElements must supply the unit
        /// before WriteValues, which calls into it.
        /// </summary>
        public MeasSensor(int snsrType)
        {
            _type = snsrType;

            _integral = false;
            _tempScale = TempScales.All;
        }
        #endregion

        #region public params

        public int Type
        {
            get { return _type; }
        }

        public bool Integral
        {
            get { return _integral; }
            set { _integral = value; }
        }

        public TempScales TempScale
        {
            get { return _tempScale; }
            set { _tempScale = value; }
        }

        public MeasUnit ElOutUnit
        {
            get { return _elOutUnit; }
        }
        #endregion

        #region Initialization 

        public void SetUnit(MeasUnit unit)
        {
            _elOutUnit = unit;
        }
        #endregion

        #region TempValue

        // methode, Newton-Raphson procedure
        public double TempValue(double y0, double t1, double eps)
        {
            // Each pass moves t1 by -f/f' and stops once a step is no larger than eps, with no cap
            // on the number of passes. Example: for an output of 2t with y0 = 10 and t1 = 0, the
            // first step gives t = 5 and del = 5; the second gives t = 5 and del = 0, so 5 is
            // returned. If a step yields NaN, the loop condition is false and NaN is returned.
            _y0 = y0;
            double del;
            double f0 = Equation(t1);

            do
            {
                double t = t1 - f0 / ElOut1Derive(t1);
                double f = Equation(t);
                del = Math.Abs(t - t1);
                // Carrying f forward means ElOutValue is evaluated only once per pass.
                f0 = f;
                t1 = t;
            }
            while (del > eps);

            return t1;
        }

        private double Equation(double x)
        {
            return ElOutValue(x) - _y0;
        }

        #endregion TempValue

        #region search methods

        /// <summary>
        /// Returns the first segment whose scale flags overlap tempScale and whose InRangeCL
        /// accepts t, so where segments overlap, array order decides. On failure, an empty array
        /// gives SensorNotSupported, a matching scale with no covering segment gives
        /// ValueOutOfSensorRange, and no matching scale at all gives TempScaleNotSupported.
        /// </summary>
        protected SnsrRnge SearchRange(double t, SnsrRnge[] polyns, TempScales tempScale)
        {
            bool scaleExist = false;
            for (int i = 0; i < polyns.Length; i++)
            {
                if ((polyns[i].TempScale & tempScale) != 0)
                {
                    scaleExist = true;
                    if (polyns[i].InRangeCL(t))
                    {
                        return polyns[i];
                    }
                }
            }
            throw new EDorvelin(polyns.Length != 0
                                 ? scaleExist ? ErrCodes.ValueOutOfSensorRange : ErrCodes.TempScaleNotSupported
                                 : ErrCodes.SensorNotSupported);
        }

        #endregion

        #region serialization

        protected virtual void ReadValues(XmlTextReader xmlRd)
        {
            _integral = XmlConvert.ToBoolean(xmlRd.GetAttribute("Integral"));
            // WriteValues stores TempScale as the enum's name text, and it is parsed back from
            // that text here.
            _tempScale = (TempScales) CFHelpers.ParseEnum(typeof (TempScales), xmlRd.GetAttribute("TempScale"));
            _type = XmlConvert.ToInt32(xmlRd.GetAttribute("Type"));
        }

        protected virtual void ReadElements(XmlTextReader xmlRd)
        {
            // Reading El1 = ValtaRa.MeasUnit
            XmlHelpers.MoveToNext(xmlRd, typeof (MeasUnit));
            // ReadValues takes attributes of the current element, while this moves the reader
            // forward to the MeasUnit child element before building the unit.
            _elOutUnit = new MeasUnit(xmlRd);
        }

        /// <summary>
        /// Writes the three attributes first and then the unit's own output, which is the order
        /// ReadValues and then ReadElements expect.
        /// </summary>
        internal virtual void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteAttributeString("Integral", XmlConvert.ToString(_integral));
            xmlWr.WriteAttributeString("TempScale", _tempScale.ToString());
            xmlWr.WriteAttributeString("Type", XmlConvert.ToString(_type));
            _elOutUnit.WriteValues(xmlWr);
        }
        #endregion

     }
}
