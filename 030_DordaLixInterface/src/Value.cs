namespace DordaLixInterface {
    using System;
    using System.Globalization;
    using System.Linq;

    // Resetting Reading and resolution is only used when read and converting data from an instrument. This must be done by the creator.
    public struct Value : IComparable, IConvertible {
        private double _reading;
        /// <summary>
        /// Decimal places; each numeric constructor without a resolution sets int.MaxValue, meaning
        /// undefined.
        /// </summary>
        private int _resolution;

        public Value (double reading) {
            this._reading = reading;
            this._resolution = int.MaxValue;
        }

        public Value (int reading) {
            this._reading = (double)reading;
            this._resolution = int.MaxValue;
        }

        /// <summary>
        /// Goes through decimal so the float's short digits survive: 0.1f becomes 0.1, not about
        /// 0.10000000149. Out-of-range values, NaN and infinities skip that step, because casting
        /// them to decimal would throw OverflowException.
        /// </summary>
        public Value (float reading) {
            this._reading = 0.0d;
            if (reading > (float)Decimal.MaxValue || reading < (float)Decimal.MinValue) {
                this._reading = (double)reading;
                this._resolution = int.MaxValue;
                return;
            }
            if (float.IsNaN(reading) || float.IsInfinity(reading)) {
                this._reading = (double)reading;
                this._resolution = int.MaxValue;
                return;
            }
            Decimal x = (Decimal)reading;
            this._reading = (double)x;
            this._resolution = int.MaxValue;
        }

        public Value (double reading, int resolution) {
            this._reading = reading;
            this._resolution = resolution;
        }

        /// <summary>
        /// This widens the float directly, so 0.1f is stored as about 0.10000000149 and only the
        /// resolution hides the extra digits.
        /// </summary>
        public Value (float reading, int resolution) {
            this._reading = reading;
            this._resolution = resolution;
        }

        /// <summary>
        /// Every field is set before Parse, because a struct constructor must fully assign this
        /// before passing it by ref.
        /// </summary>
        public Value (string reading) {
            this._reading = 0.0d;
            this._resolution = int.MaxValue;
            Value.Parse(ref this, reading);
        }

        public Value (string reading, string resolution) {
            this._reading = 0.0d;
            this._resolution = int.MaxValue;
            Value.Parse(ref this, reading);
            // Only the decimal-place count of the resolution text is kept, so reading "12.5" with
            // resolution "0.001" gives resolution 3.
            this._resolution = Value.Parse(resolution)._resolution;
        }

        /// <summary>
        /// Getting returns the rounded value; setting stores the raw number and resets the
        /// resolution to undefined.
        /// </summary>
        public double Reading {
            get {
                return this.ToDouble();
            }
            set {
                this._reading = value;
                this._resolution = int.MaxValue;
            }
        }
        public int Resolution {
            get {
                return this._resolution;
            }
            set {
                this._resolution = value;
            }
        }
        public bool UndefinedResolution {
            get {
                return this._resolution == int.MaxValue;
            }
        }

        public int SignificantNumbers {
            get {
                return this.GetSignificantNumbers();
            }
            set {
                this.SetSignificantNumbers(value);
            }
        }

        /// <summary>
        /// Counts the digits left after rounding. Reading 123.45 at resolution 2 gives 12345, log10
        /// 4.09, plus 1, so 5. A zero raw reading returns the resolution itself, and a reading that
        /// rounds to 0 returns 0.
        /// </summary>
        public int GetSignificantNumbers () {
            if (this.UndefinedResolution) {
                return int.MaxValue;
            }

            if (this._reading == 0.0d) {
                return this._resolution;
            }

            double temp = Math.Abs(this.Reading) * Math.Pow(10.0, this._resolution);
            if (temp == 0.0d) {
                return 0;
            }
            double result = Math.Log10(temp);
            if (result >= 0.0d || Math.IEEERemainder(result, 1) == 0) {
                result = result + 1;
            }
            return (int)result;
        }

        /// <summary>
        /// Works as the inverse on the raw reading. 123.45 with 5 digits gives 10^5/123.45 = 810,
        /// log10 2.91, so resolution 2. With 2 digits it gives log10 -0.09, minus 1 is -1.09,
        /// truncated to -1, so the value reads as 120. A zero reading takes the count as its
        /// resolution.
        /// </summary>
        public void SetSignificantNumbers (int value) {
            if (value == int.MaxValue) {
                this._resolution = int.MaxValue;
                return;
            }
            if (this._reading == 0.0d) {
                this._resolution = value;
                return;
            }
            double temp = Math.Pow(10.0, value) / Math.Abs(this._reading);
            if (temp == 0.0d) {
                this._resolution = 0;
                return;
            }
            double dResolution = Math.Log10(temp);
            // Negative or whole logarithms drop by one so truncation lands right; 100 with 3
            // digits gives log10 1, then 0.
            if (dResolution < 0.0d || Math.IEEERemainder(dResolution, 1) == 0) {
                dResolution = dResolution - 1;
            }
            this._resolution = (int)dResolution;
        }

        public double GetRawReading () {
            return this._reading;
        }

        public bool IsIllegalValue {
            get {
                return double.IsNaN(this._reading) || double.IsInfinity(this._reading);
            }
        }

        public override string ToString () {
            return this.ToString(System.Globalization.CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// Smallest possible value of this measure.
        /// </summary>
        public string ToPrecisionString () {
            if (this.UndefinedResolution) {
                return "";
            }

            string dash;
            if (this._resolution > 0) {
                dash = new string('0', this._resolution);
            } else {
                dash = "";
            }
            return (1 / Math.Pow(10, this._resolution)).ToString("0." + dash, CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// Smallest possible value of this measure.
        /// </summary>
        public double ToPrecision () {
            if (this.UndefinedResolution) {
                return 0;
            }

            return 1 / Math.Pow(10, this._resolution);
        }

        /// <summary>
        /// Rounds half away from zero at the resolution. 1.25 at resolution 1 becomes 12.5, then
        /// 13, then 1.3, and 1234 at resolution -2 becomes 1200. An undefined resolution, NaN and
        /// infinities come back unchanged.
        /// </summary>
        public double ToDouble () {
            if (this.UndefinedResolution) {
                return this._reading;
            }

            if (this.IsIllegalValue) {
                return this._reading;
            }

            // conversion back
            double f = Math.Pow(10, this._resolution);
            return ((double)((Int64)(Round(this._reading * f, 0)))) / f;
        }

        public float ToFloat () {
            return (float)this.ToDouble();
        }

        /// <summary>
        /// Convert.ToInt32 rounds the already rounded value half to even and throws
        /// OverflowException outside the int range.
        /// </summary>
        public int ToInt32 () {
            return Convert.ToInt32((double)this);
        }

        /// <summary>
        /// Any Value sorts above null, and a non-Value throws ArgumentException. Readings that
        /// round alike compare equal, so 1.24 at resolution 1 equals 1.2; Equals and GetHashCode
        /// rely on this.
        /// </summary>
        public int CompareTo (object obj) {
            if (obj == null) {
                return 1;
            }
            if (obj is Value) {
                double v1 = this.ToDouble();
                return v1.CompareTo(((Value)obj).ToDouble());
            } else {
                throw new ArgumentException();
            }
        }
        public override bool Equals (object obj) {
            return (obj is Value) && (this.CompareTo(obj) == 0);
        }
        public override int GetHashCode () {
            return this.ToDouble().GetHashCode();
        }

        public static implicit operator double (Value m) {
            return m.ToDouble();
        }

        /// <summary>
        /// An illegal operand is returned as is, the left one first. The raw readings are added and
        /// the smaller, coarser resolution is kept: 1.23 at resolution 2 plus 4.5 at resolution 1
        /// stores 5.73 and reads as 5.7. An undefined resolution, being int.MaxValue, yields to any
        /// defined one.
        /// </summary>
        public static Value operator +(Value a, Value b) {
            if (a.IsIllegalValue) {
                return a;
            }
            if (b.IsIllegalValue) {
                return b;
            }
            Value retVal = new Value(a._reading + b._reading);
            retVal._resolution = a._resolution < b._resolution ? a._resolution : b._resolution;
            return retVal;
        }

        public static Value operator -(Value a, Value b) {
            if (a.IsIllegalValue) {
                return a;
            }
            if (b.IsIllegalValue) {
                return b;
            }
            Value retVal = new Value(a._reading - b._reading);
            retVal._resolution = a._resolution < b._resolution ? a._resolution : b._resolution;
            return retVal;
        }

        /// <summary>
        /// The result keeps the smaller significant-digit count. 2.0 at resolution 1 (2 digits)
        /// times 3.14159 at resolution 5 (6 digits) gives 6.28318 at 2 digits, which is resolution
        /// 1 and reads as 6.3. Two undefined operands give an undefined result.
        /// </summary>
        public static Value operator *(Value a, Value b) {
            if (a.IsIllegalValue) {
                return a;
            }
            if (b.IsIllegalValue) {
                return b;
            }
            Value value = new Value(a._reading * b._reading);
            value.SetSignificantNumbers(a.GetSignificantNumbers() < b.GetSignificantNumbers() ? a.GetSignificantNumbers() : b.GetSignificantNumbers());
            return value;
        }

        public static Value operator /(Value a, Value b) {
            if (a.IsIllegalValue) {
                return a;
            }
            if (b.IsIllegalValue) {
                return b;
            }
            Value value = new Value(a._reading / b._reading);
            value.SetSignificantNumbers(a.GetSignificantNumbers() < b.GetSignificantNumbers() ? a.GetSignificantNumbers() : b.GetSignificantNumbers());
            return value;
        }

        public static bool operator ==(Value a, Value b) {
            return a.Equals(b);
        }

        public static bool operator !=(Value a, Value b) {
            return !a.Equals(b);
        }

        #region IConvertible Members

        public TypeCode GetTypeCode () {
            return TypeCode.Double;
        }

        /// <summary>
        /// NaN prints as "" and infinities as "-Inf" or "+Inf"; an undefined resolution uses plain
        /// double text. Otherwise the rounded value gets exactly resolution decimals, so 2.5 at
        /// resolution 3 prints "2.500" with a point separator, and zero or negative resolutions
        /// print none.
        /// </summary>
        public string ToString (IFormatProvider provider) {
            if (double.IsNaN(this._reading)) {
                return "";
            }
            if (double.IsNegativeInfinity(this._reading)) {
                return "-Inf";
            }
            if (double.IsPositiveInfinity(this._reading)) {
                return "+Inf";
            }
            if (this.UndefinedResolution) {
                return this._reading.ToString(provider);
            }

            string dash;
            if (this._resolution > 0) {
                dash = new string('0', this._resolution);
            } else {
                dash = "";
            }
            return this.ToDouble().ToString("0." + dash, provider);
        }

        bool IConvertible.ToBoolean (IFormatProvider provider) {
            return Convert.ToBoolean((double)this);
        }

        /// <summary>
        /// Char, DateTime and arbitrary type conversions are not supported and throw
        /// InvalidCastException.
        /// </summary>
        char IConvertible.ToChar (IFormatProvider provider) {
            throw new InvalidCastException("Invalid Cast Decimal Char");
        }

        /// <summary>
        /// These go through the rounded double and Convert, which throws OverflowException when the
        /// number does not fit the target type.
        /// </summary>
        sbyte IConvertible.ToSByte (IFormatProvider provider) {
            return Convert.ToSByte((double)this);
        }

        byte IConvertible.ToByte (IFormatProvider provider) {
            return Convert.ToByte((double)this);
        }

        short IConvertible.ToInt16 (IFormatProvider provider) {
            return Convert.ToInt16((double)this);
        }

        ushort IConvertible.ToUInt16 (IFormatProvider provider) {
            return Convert.ToUInt16((double)this);
        }

        int IConvertible.ToInt32 (IFormatProvider provider) {
            return Convert.ToInt32((double)this);
        }

        uint IConvertible.ToUInt32 (IFormatProvider provider) {
            return Convert.ToUInt32((double)this);
        }

        long IConvertible.ToInt64 (IFormatProvider provider) {
            return Convert.ToInt64((double)this);
        }

        ulong IConvertible.ToUInt64 (IFormatProvider provider) {
            return Convert.ToUInt64((double)this);
        }

        float IConvertible.ToSingle (IFormatProvider provider) {
            return Convert.ToSingle((double)this);
        }

        double IConvertible.ToDouble (IFormatProvider provider) {
            return (double)this;
        }

        decimal IConvertible.ToDecimal (IFormatProvider provider) {
            return Convert.ToDecimal((double)this);
        }

        DateTime IConvertible.ToDateTime (IFormatProvider provider) {
            throw new InvalidCastException("Decimal DateTime");
        }

        object IConvertible.ToType (Type type, IFormatProvider provider) {
            throw new InvalidCastException();
        }

        #endregion

        #region static operations

        /// <summary>
        /// Halves round away from zero, so 2.5 gives 3 and -2.5 gives -3, instead of Math.Round's
        /// default of rounding to even.
        /// </summary>
        public static double Round (double val, int decimals) {
            return Math.Round(val, decimals, MidpointRounding.AwayFromZero);
        }

        public static string FormatByResolution (double val, int resulution) {
            Value value = new Value(val, resulution);
            return value.ToString();
        }

        /// <summary>
        /// Starts from a default Value, whose resolution is 0, and lets the private overload fill
        /// it.
        /// </summary>
        public static Value Parse (string val) {
            Value value = new Value();
            return Value.Parse(ref value, val);
        }

        /// <summary>
        /// Null or empty text yields 0 at resolution 0. Both '.' and ',' become the current
        /// culture's decimal separator, and a leading separator gets a '0' before it, so ".5"
        /// parses as 0.5 at resolution 1. The culture's NaN text passes unchanged, and text that
        /// double.Parse rejects throws FormatException.
        /// </summary>
        private static Value Parse (ref Value V, string val) {
            if (val == null || val.Length < 1) {
                V._resolution = 0;
                V._reading = 0.0d;
                return V;
            }
            string decPoint = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            string parse = "";
            if (val == double.NaN.ToString()) {
                parse = val;
            } else {
                for (int i = 0; i < val.Length; i++) {
                    if (val[i] == '.' || val[i] == ',') {
                        if (i == 0) {
                            parse = parse + '0';
                        }
                        parse = parse + decPoint;
                    } else {
                        parse = parse + val[i].ToString();

                    }
                }
            }

            V._reading = double.Parse(parse);
            // Exponent notation hides the decimal count, so the number is written out in plain
            // digits first: "1.5E-3" becomes "0.0015", giving resolution 4.
            if (parse.IndexOf("E") > 0 || parse.IndexOf("e") > 0) {
                parse = V.GetRawReading().ToString("0.####################");
            }
            int iPlace;
            iPlace = parse.IndexOf(decPoint);
            // Text without a separator, such as "42", gets resolution 0.
            if (iPlace < 0) {
                V._resolution = 0;
            } else if (iPlace == 0) {
                V._resolution = parse.Length - 1;
            } else {
                //         : 0123
                // reading : 00.00
                //           01234 
                // dPlaces : 4-2-1
                V._resolution = parse.Length - iPlace - 1;
            }
            return V;
        }

        #endregion
    }
}
