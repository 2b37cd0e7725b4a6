/*
 * Pairs a measurement unit with a Value and provides unit-aware conversion, comparison, arithmetic
 * and XML I/O. MeasUnit.Recalculate converts absolute values and MeasUnit.RecalculateDelta
 * converts differences such as errors, and GetNewUnit and GetNewDeltaUnit work on a copy.
 * Equality, ordering and arithmetic bring the right operand into the left operand's unit first,
 * and arithmetic results carry the left operand's unit. Ordering throws on a differing quantity or
 * reference unit. Arithmetic throws on a differing quantity, or on a differing reference unit when
 * the unit codes differ.
 */
using System;
using System.Xml;
using System.Diagnostics;
using ValtaRa.Constants;

namespace ValtaRa
{
    [Serializable]
    public class QuantityValue : IComparable
    {
        #region Private Fields
        private MeasUnit _unit;
        private Value _value;
        /// <summary>
        /// Set by the XML constructor or through the internal property, and written back as the
        /// Purpose attribute.
        /// </summary>
        private string _purpose;
        #endregion

        #region Public Constructors

        public QuantityValue()
        {
        }

        /// <summary>
        /// Builds a new MeasUnit from the given one instead of storing it, while qtyValue is stored
        /// as given.
        /// </summary>
        public QuantityValue(MeasUnit unit, Value qtyValue)
        {
            _unit = new MeasUnit(unit);
            _value = qtyValue;
        }

        /// <summary>
        /// Wraps the double in a new Value with the given resolution and away-from-zero rounding.
        /// </summary>
        public QuantityValue(MeasUnit unit, double qtyValue, int resolution)
        {
            _unit = new MeasUnit(unit);
            _value = new Value(qtyValue, resolution, Value.UseAwayFromZeroRounding);
        }

        /// <summary>
        /// The copy gets its own MeasUnit object, while _value is assigned directly from qv.
        /// </summary>
        public QuantityValue(QuantityValue qv)
        {
            _unit = new MeasUnit(qv._unit);
            _value = qv._value;
        }

        #endregion

        #region Public Properties

        public Value Value
        {
            get
            {
                return _value;
            }

            set 
            {
                _value = value;
            }
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Does nothing when the unit codes already match. Otherwise it recalculates the value for
        /// the new unit and stores a MeasUnit built from newUnit.
        /// </summary>
        public void ChangeUnit(MeasUnit newUnit)
        {
            if ((int)UnitCode != newUnit.UnitCode)
            {
                _value = new Value(MeasUnit.Recalculate(newUnit, _value, _unit), Value.UseAwayFromZeroRounding);
                _unit = new MeasUnit(newUnit);
            }
        }

        /// <summary>
        /// Works like ChangeUnit but uses the difference conversion, then restores the earlier
        /// SignificantNumbers so a converted error keeps its number of significant digits.
        /// </summary>
        public void ChangeDeltaUnit(MeasUnit newUnit)
        {
            int signNum = _value.SignificantNumbers;

            if ((int)UnitCode != newUnit.UnitCode)
            {
                _value = new Value(MeasUnit.RecalculateDelta(newUnit, _value, _unit), Value.UseAwayFromZeroRounding);
                _unit = new MeasUnit(newUnit);
                _value.SignificantNumbers = signNum;
            }
        }

        /// <summary>
        /// Returns a converted copy. ChangeUnit assigns a new Value and unit to the copy, so this
        /// instance keeps its own.
        /// </summary>
        public QuantityValue GetNewUnit(MeasUnit newUnit)
        {
            QuantityValue nqv = new QuantityValue(this);
            nqv.ChangeUnit(newUnit);
            return nqv;
        }

        public QuantityValue GetNewDeltaUnit(MeasUnit newUnit)
        {
            QuantityValue nqv = new QuantityValue(this);
            nqv.ChangeDeltaUnit(newUnit);
            return nqv;
        }

        /// <summary>
        /// Changes the resolution on the stored Value in place.
        /// </summary>
        public void SetResolution(int resolution)
        {
            _value.Resolution = resolution;
        }

        public Units UnitCode
        {
            get
            {
                return (Units)_unit.UnitCode;
            }
        }

        public MeasUnit Unit
        {
            get
            {
                return _unit;
            }
        }

        /// <summary>
        /// Unlike ChangeUnit, this stores the given unit object itself and leaves the number
        /// untouched, so the value is relabelled, not converted.
        /// </summary>
        public void SetUnit(MeasUnit unit)
        {
            _unit = unit;
        }

        internal string Purpose
        {
            get
            {
                return _purpose;
            }

            set
            {
                _purpose = value;
            }
        }

        public Quantities QuantityCode
        {
            get
            {
                return (Quantities)_unit.QuantityCode;
            }
        }
        #endregion

        #region IComparable
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        /// <summary>
        /// Different quantities are unequal. For different units of one quantity, obj is converted
        /// into this unit and compared by exact double equality. Reference units are not checked
        /// here, unlike in CompareTo.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            if (!(obj is QuantityValue))
                return false;

            QuantityValue v = obj as QuantityValue;

            if (v.QuantityCode != this.QuantityCode)
                return false;

            if (v.UnitCode != this.UnitCode)
            {
                v = v.GetNewUnit(this.Unit);
            }

            return v.Value.ToDouble() == this.Value.ToDouble();
        }

        /// <summary>
        /// Two nulls are equal and a null left side is unequal to anything else. A null right side
        /// reaches Equals, which returns false.
        /// </summary>
        public static bool operator ==(QuantityValue a, QuantityValue b)
        {
            if ((Object)a == null && (Object)b == null)
                return true;

            if ((Object)a == null)
                return false;

            return a.Equals(b);
        }

        public static bool operator !=(QuantityValue a, QuantityValue b)
        {
            if ((Object)a == null && (Object)b == null)
            {
                return false;
            }
            if ((Object)a == null)
            {
                return true;
            }
            if (a.Equals(b))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Throws ArgumentException for a non-QuantityValue (null included, since 'is' fails on
        /// null), a different quantity or a different reference unit. Otherwise obj is converted
        /// into this unit and the doubles are ordered; for example, 1 V against 500 mV becomes 0.5
        /// V and returns 1.
        /// </summary>
        public int CompareTo(object obj)
        {
            if (!(obj is QuantityValue))
                throw new ArgumentException("QuantityValue:CompareTo, object is not QuantityValue!");

            QuantityValue compareToValue = obj as QuantityValue;

            if (compareToValue.QuantityCode != this.QuantityCode)
                throw new ArgumentException("QuantityValue:CompareTo, Quantity is not identical!");

            if (compareToValue.Unit.RefUnit != this.Unit.RefUnit)
                throw new ArgumentException("QuantityValue:CompareTo, RefUnit mismatch!");
            
            if (compareToValue.UnitCode != this.UnitCode)
            {
                compareToValue = compareToValue.GetNewUnit(this.Unit);
            }

            if (this.Value.ToDouble() < compareToValue.Value.ToDouble())
                return -1;

            if (this.Value.ToDouble() > compareToValue.Value.ToDouble())
                return 1;

            return 0;
        }

        /// <summary>
        /// A null left side throws NullReferenceException, and a null right side throws
        /// ArgumentException from CompareTo.
        /// </summary>
        public static bool operator <(QuantityValue a, QuantityValue b)
        {
            if (a.CompareTo(b) < 0)
                return true;
            else
                return false;
        }

        public static bool operator >(QuantityValue a, QuantityValue b)
        {
            if (a.CompareTo(b) > 0)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Equals is tried first; if it fails, CompareTo decides and may throw for a mismatched
        /// quantity or reference unit.
        /// </summary>
        public static bool operator <=(QuantityValue a, QuantityValue b)
        {
            if (a.Equals(b))
                return true;

            if (a.CompareTo(b) < 0)
                return true;
            else
                return false;
        }

        public static bool operator >=(QuantityValue a, QuantityValue b)
        {
            if (a.Equals(b))
                return true;

            if (a.CompareTo(b) > 0)
                return true;
            else
                return false;
        }
        #endregion

        #region Operators
        /// <summary>
        /// The quantities must match, and reference units are checked only when the unit codes
        /// differ. b is converted into a's unit and taken as a Value through the implicit operator,
        /// so 1 V - 200 mV gives 0.8 V.
        /// </summary>
        public static QuantityValue operator -(QuantityValue a, QuantityValue b)
        {
            if (a.QuantityCode != b.QuantityCode)
            {
                throw new ArgumentException("QuantityValue:-operator, Quantity is not identical!");
            }

            if (a.UnitCode != b.UnitCode)
            {
                if (a.Unit.RefUnit != b.Unit.RefUnit)
                {
                    throw new ArgumentException("QuantityValue:-operator, RefUnit mismatch!");
                }
            }

            return new QuantityValue(a.Unit, a.Value - (Value)b.GetNewUnit(a.Unit));
        }

        public static QuantityValue operator +(QuantityValue a, QuantityValue b)
        {
            if (a.QuantityCode != b.QuantityCode)
            {
                throw new ArgumentException("QuantityValue:+operator, Quantity is not identical!");
            }

            if (a.UnitCode != b.UnitCode)
            {
                if (a.Unit.RefUnit != b.Unit.RefUnit)
                {
                    Debugger.Break();
                    throw new ArgumentException("QuantityValue:+operator, RefUnit mismatch!");
                }
            }

            return new QuantityValue(a.Unit, a.Value + (Value)b.GetNewUnit(a.Unit));
        }

        /// <summary>
        /// Uses the same checks and unit handling as + and -. The numbers are multiplied in a's
        /// unit and the result is labelled with a's unit, not a product of units.
        /// </summary>
        public static QuantityValue operator *(QuantityValue a, QuantityValue b)
        {
            if (a.QuantityCode != b.QuantityCode)
            {
                throw new ArgumentException("QuantityValue:*operator, Quantity is not identical!");
            }

            if (a.UnitCode != b.UnitCode)
            {
                if (a.Unit.RefUnit != b.Unit.RefUnit)
                {
                    Debugger.Break();
                    throw new ArgumentException("QuantityValue:*operator, RefUnit mismatch!");
                }
            }

            return new QuantityValue(a.Unit, a.Value * (Value)b.GetNewUnit(a.Unit));
        }

        /// <summary>
        /// The quotient is likewise labelled with a's unit after b is converted into it.
        /// </summary>
        public static QuantityValue operator /(QuantityValue a, QuantityValue b)
        {
            if (a.QuantityCode != b.QuantityCode)
            {
                throw new ArgumentException("QuantityValue:/operator, Quantity is not identical!");
            }

            if (a.UnitCode != b.UnitCode)
            {
                if (a.Unit.RefUnit != b.Unit.RefUnit)
                {
                    Debugger.Break();
                    throw new ArgumentException("QuantityValue:/operator, RefUnit mismatch!");
                }
            }

            return new QuantityValue(a.Unit, a.Value / (Value)b.GetNewUnit(a.Unit));
        }

        /// <summary>
        /// A null QuantityValue converts to a zero Value instead of throwing.
        /// </summary>
        public static implicit operator Value(QuantityValue a)
        {
            if (a == null)
                return new Value(0, Value.UseAwayFromZeroRounding);
            else
              return a.Value; 
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Produces the value's text, a space and then the unit's text.
        /// </summary>
        public override string ToString()
        {
            return _value.ToString() + " " + _unit.ToString();
        }
        #endregion


        #region Input/Output
        /// <summary>
        /// Expects the unit element before the value element, the order WriteValues writes them in;
        /// XmlHelpers.MoveToNext positions the reader on each.
        /// </summary>
        public QuantityValue(XmlTextReader xmlRd, string purpose)
        {
            Purpose = purpose;

            XmlHelpers.MoveToNext(xmlRd, typeof(MeasUnit));
            _unit = new MeasUnit(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof(Value));
            _value = new Value(xmlRd);
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            // The element name comes from the runtime type, so a subclass writes its own name.
            xmlWr.WriteStartElement(this.GetType().Name.ToString());
            xmlWr.WriteAttributeString("Purpose", Purpose);

            _unit.WriteValues(xmlWr);
            _value.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
        }
        #endregion
    }
}
