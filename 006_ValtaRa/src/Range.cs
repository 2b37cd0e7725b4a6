/*
 * Holds a low and a high bound in one measurement unit. It answers questions about span, offset
 * and inclusive containment, and converts both bounds when the unit changes. Conversion goes
 * through MeasUnit.Recalculate with away-from-zero rounding and is refused between different
 * quantities. The XML constructor and WriteValues handle the unit, the low bound and the high
 * bound in the same order, and reading relies on that order.
 */
using System;
using System.Xml;

namespace ValtaRa
{
    [Serializable]
    public class Range
    {
        #region defs

        private MeasUnit _unit;
        private Value _low;
        private Value _high;

        #endregion

        #region construction

        /// <summary>
        /// Leaves the unit and both bounds null, so the properties must fill them before any member
        /// that uses them is called.
        /// </summary>
        public Range()
        {

        }

        public Range(MeasUnit unit, Value low, Value high)
        {
            // Passes the unit to MeasUnit's copy constructor instead of storing the caller's
            // reference.
            _unit = new MeasUnit(unit);
            _low = low;
            _high = high;
        }

        public Range(Range range)
        {
            _unit = new MeasUnit(range._unit);
            _low = range._low;
            _high = range._high;
        }
        #endregion

        #region propertys

        public Value Low
        {
            get { return _low; }
            set { _low = value; }
        }

        public Value High
        {
            get { return _high; }
            set { _high = value; }
        }

        public QuantityValue LowQty
        {
            get { return new QuantityValue(_unit, _low); }
        }

        public QuantityValue HighQty
        {
            get { return new QuantityValue(_unit, _high); }
        }

        public double Span
        {
            // Converts the difference of the two bounds to double; low 0 and high 100 give a span
            // of 100.
            get { return (double)(_high - _low); }
        }

        public double GetRate(double x)
        {
            // Gives the offset of x above the low bound, in this range's unit. For example, x = 25
            // with low = 10 gives 15, and values below low give negative results.
            return x - (double)_low;
        }

        /// <summary>
        /// Both bounds are inclusive, so an x equal to low or high returns true.
        /// </summary>
        public bool InsideRange(double x)
        {
            if (x < (double)_low)
            {
                return false;
            }
            if (x > (double)_high)
            {
                return false;
            }
            return true;
        }

        public bool InsideRange(QuantityValue x)
        {
            // Converts x into this range's unit before the numeric test, so a value given in
            // another unit of the same quantity compares correctly.
            double val = x.GetNewUnit(_unit).Value.ToDouble();
            return InsideRange(val);
        }


        public bool IsZero
        {
            // True when both bounds are equal, that is, when the span is zero.
            get { return _low.Equals(_high); }
        }

        #endregion

        #region methods

        public void ChangeUnit(MeasUnit newUnit)
        {
            // An equal unit code means there is nothing to convert, so the call returns without
            // touching the bounds.
            if (Unit.UnitCode != newUnit.UnitCode)
            {
                if (newUnit.QuantityCode == _unit.QuantityCode)
                {
                    // ReCalnParams takes the target unit first and the current unit second. Both
                    // bounds use the same parameters, and the unit is replaced only after both
                    // bounds have been converted.
                    ReCalnParams newParams = new ReCalnParams(newUnit, _unit);
                    _low = new Value(MeasUnit.Recalculate(_low, newParams), Value.UseAwayFromZeroRounding);
                    _high = new Value(MeasUnit.Recalculate(_high, newParams), Value.UseAwayFromZeroRounding);
                    _unit = newUnit;
                }
                else
                {
                    // Units of different quantities cannot be converted, so the range is left
                    // unchanged when this exception is thrown.
                    throw new NotSupportedException(
                        "You can't convert " + _unit.Symbol + " to " + newUnit.Symbol +
                        ". Units are of different quantity.");
                }
            }
        }

        public Range GetNewUnit(MeasUnit newUnit)
        {
            // Converts a copy so that this range keeps its own unit and bounds.
            Range newRange = new Range(this);
            newRange.ChangeUnit(newUnit);
            return newRange;
        }

        #endregion

        #region overrides

        public MeasUnit Unit
        {
            get { return _unit; }
            set { _unit = value; }
        }

        /// <summary>
        /// The hash uses only the bounds and not the unit. Equals also requires equal bounds, so
        /// ranges that are equal still get the same hash.
        /// </summary>
        public override int GetHashCode()
        {
            int hash = 17;
            hash = hash * 31 + (ReferenceEquals(_low, null) ? 0 : _low.GetHashCode());
            hash = hash * 31 + (ReferenceEquals(_high, null) ? 0 : _high.GetHashCode());
            return hash;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if ((obj is Range) == false)
            {
                return false;
            }
            Range cast = (Range)obj;
            // Bounds are compared with the Value type's != operator, while the unit is compared
            // with Equals. All three must match.
            if (cast._low != _low) return false;
            if (cast._high != _high) return false;
            if (!_unit.Equals(cast._unit)) return false;
            return true;
        }

        public override String ToString()
        {
            return _low.ToString() + " .. " + _high.ToString();
        }

        #endregion

        #region serialization

        /// <summary>
        /// Expects the unit element first, then the low value, then the high value, which is the
        /// order WriteValues produces.
        /// </summary>
        public Range(XmlTextReader xmlRd)
        {
            // Reading El1 = ValtaRa.MeasUnit
            XmlHelpers.MoveToNext(xmlRd, typeof(ValtaRa.MeasUnit));
            _unit = new ValtaRa.MeasUnit(xmlRd);

            // Reading El2 = ValtaRa.Value
            XmlHelpers.MoveToNext(xmlRd, typeof(ValtaRa.Value));
            _low = new ValtaRa.Value(xmlRd);

            // Reading El3 = ValtaRa.Value
            XmlHelpers.MoveToNext(xmlRd, typeof(ValtaRa.Value));
            _high = new ValtaRa.Value(xmlRd);
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            // The element name is the runtime type name, so a subclass writes its data under its
            // own name.
            xmlWr.WriteStartElement(GetType().Name.ToString());

            // Writing El1 = ValtaRa.MeasUnit
            _unit.WriteValues(xmlWr);

            // Writing El2 = ValtaRa.Value
            _low.WriteValues(xmlWr);

            // Writing El3 = ValtaRa.Value
            _high.WriteValues(xmlWr);

            xmlWr.WriteEndElement();
        }

        #endregion
    }

}
