using System;
using System.Xml;
using System.Xml.Serialization;
using System.Globalization;
using ValtaRa.Exceptions;

namespace ValtaRa
{
    /// <summary>
    /// Holding reading and resolution plus additional methods as e.g. serialisation
    /// </summary>
    [Serializable]
    public struct Value : IComparable, IConvertible
    {
        private double _reading;
        private int _resolution;
        // Extended rounding to Math.Round with ToEven-Rounding when awayFromZeroRounding -> false
        // Rounding to Math.Round with NETAwayFromZero-Rounding when awayFromZeroRounding -> true
        private bool _useAwayFromZeroRounding;
        /// <summary>
        /// Default for XML read without the UseAwayFromZeroRounding attribute.
        /// </summary>
        public static bool UseAwayFromZeroRounding = true;

        #region Constructor

        /// <summary>
        /// min 15 significant numbers: The minimum number of significant decimal digits
        /// guaranteed to be preserved through round-trip parsing when you convert a double value to a string representation.
        /// To ensure that a double value is accurately represented as a string, use the "R" format specifier
        /// (which is "round-trip" mode). However, keep in mind that using the "R" format specifier for formatting
        /// a value as a string sometimes results in a string thatâ€™s surprisingly longer than the expected 17 digits
        /// for full round-trip accuracy.
        /// (Außerdem vorher doch Cutoff notwendig, sonst wird auch die nach 16 der klaren Nachkommastellen
        /// gerundet, z.B. 1.37500000000000011)
        /// </summary>
        /// <param name="reading"></param>
        /// <param name="awayFromZeroRounding"></param>
        public Value(double reading, bool awayFromZeroRounding)
        {
            _reading = reading;
            _resolution = int.MaxValue; // invalid
            _useAwayFromZeroRounding = awayFromZeroRounding;
        }

        /// <summary>
        /// min 15 significant numbers: The minimum number of significant decimal digits
        /// guaranteed to be preserved through round-trip parsing when you convert a double value to a string representation.
        /// To ensure that a double value is accurately represented as a string, use the "R" format specifier
        /// (which is "round-trip" mode). However, keep in mind that using the "R" format specifier for formatting
        /// a value as a string sometimes results in a string thatâ€™s surprisingly longer than the expected 17 digits
        /// for full round-trip accuracy.
        /// (Außerdem vorher doch Cutoff notwendig, sonst wird auch die nach 16 der klaren Nachkommastellen
        /// gerundet, z.B. 1.37500000000000011)
        /// </summary>
        /// <param name="reading"></param>
        /// <param name="resolution"></param>
        /// <param name="awayFromZeroRounding"></param>
        public Value(double reading, int resolution, bool awayFromZeroRounding)
        {
            _reading = reading;
            _resolution = resolution;
            _useAwayFromZeroRounding = awayFromZeroRounding;
        }
        public Value(string reading, bool awayFromZeroRounding)
        {
            _reading = 0.0;
            _resolution = int.MaxValue; // invalid
            _useAwayFromZeroRounding = awayFromZeroRounding;
            // A struct constructor may use this only after every field is assigned, hence the
            // defaults above; Parse then overwrites them.
            Value.Parse(ref this, reading, awayFromZeroRounding);
        }
        public Value(string reading, string resolution, bool awayFromZeroRounding)
      {
            _reading = 0.0;
            _resolution = int.MaxValue; // invalid
            _useAwayFromZeroRounding = awayFromZeroRounding;
    
            Value.Parse(ref this, reading, awayFromZeroRounding);
            // Only the decimal count of the second string is used: ("12.3", "0.001") gives reading
            // 12.3 with resolution 3.
            _resolution = new Value(resolution, awayFromZeroRounding)._resolution;
        }
        #endregion

        #region ToString overrides
        public override string ToString()
        {
            return this.ToString(CultureInfo.CurrentCulture);        
        }
        public string ToPrecisionString()
        {
            if (this.UndefinedResolution) return string.Empty;; 

            string Res = "";

            if (_resolution > 0)
                 Res = new string('0', _resolution);

          // One unit in the last decimal, e.g. resolution 3 gives 0.001.
          return (1.0 / Math.Pow(10, _resolution)).ToString("0." + Res,
                   CultureInfo.CurrentCulture);
        }
        public double ToPrecision()
        {
            if (this.UndefinedResolution) return 0.0; 
            return 1.0 / Math.Pow(10, _resolution);
        }
        #endregion
        #region Resolution & SignificantNumbers
        [XmlAttribute]
        public int Resolution 
        {
            get
            {
                return _resolution;
            }
            set
            {
                _resolution = value;
            }
        }
        public bool UndefinedResolution
        {
            get
            {
                // Invalid 
                return this._resolution == int.MaxValue;
            }
        }
        [XmlIgnore]
        public int SignificantNumbers
        {
            get
            {
                if (this.UndefinedResolution)
                    return int.MaxValue;

                // A zero reading counts its decimals, e.g. 0.00 at resolution 2 gives 2. The check
                // uses the rounded reading, so 0.004 at resolution 2 also lands here.
                if (this.Reading == 0)
                    return this._resolution;
                // The digit count is floor(log10(|rounded reading| * 10^resolution)) + 1. Example:
                // 123.45 at resolution 2 gives 12345, log10 about 4.09, so 5 digits.
                double dexp = Math.Abs(this.Reading) * Math.Pow(10, this._resolution);

                if (dexp == 0)
                    return 0;
                else
                {
                    double exp = Math.Log10(dexp);
                    // A product below 1 still counts as one digit.
                    if (exp < 0)
                        return 1;
                    else
                    {
                        if (exp >= 0 || Math.IEEERemainder(exp, 1) == 0)
                            exp++;
                        return (int)exp;
                    }
                }
            }

            set
            {
                // An undefined request, or a NaN or infinite reading, leaves the resolution
                // undefined; a division by a zero reading ends here through operator /.
                if (value == int.MaxValue || this.IsIllegalValue)
                {
                    _resolution = int.MaxValue;
                    return;
                }

                Value TempVal = new Value(_reading, 25, this._useAwayFromZeroRounding);
                int Stop = 0;
                if (value < 0) value = 0;
                // Starts at resolution 25 and shifts the resolution by the gap between the current
                // and the wanted digit count, at most eleven passes. Example: 123.456 for 4
                // digits: reading the count at 25 first drops the resolution to 16 (19 digits),
                // the step of -15 gives resolution 1, i.e. 123.5. Large readings end with a
                // negative resolution, e.g. 12345 for 2 digits gives -3, which rounds to 12000.
                while (TempVal.SignificantNumbers != value)
                {
                    TempVal._resolution += (value - TempVal.SignificantNumbers);
                    if (++Stop > 10)
                        break;
                }

                this._resolution = TempVal._resolution;
            }
        }
        #endregion
        // returns raw data
        [XmlIgnore]
        public double RawReading 
        {
            get
            {
                return _reading;
            }
        }
        /// <summary>
        /// Rounded value; RawReading returns the stored one.
        /// </summary>
        [XmlAttribute]
        public double Reading
        {
            get
            {
                return this.ToDouble();
            }
        }

        public bool IsIllegalValue
        {
            get
            {
                return (double.IsNaN(_reading) || double.IsInfinity(_reading));
            }
        }

        #region ToDouble, ToFloat, ToInt32
        public  double ToDouble()
        {
            if (this.UndefinedResolution)
                return _reading;

            if(this.IsIllegalValue)
                return _reading;


            // reading resolution combinations like reading= 0.3, resolution = 16 cause int overrun! This is a correction for that.
            double expon = Math.Pow(10, _resolution);
            // Lowers the exponent, and with it this instance's own _resolution, until reading
            // times 10^resolution fits in a long for the cast below. Example: reading 1e5 at
            // resolution 16 gives 1e21, so the loop stops at resolution 13 (1e18). The lowered
            // resolution stays in the struct.
            while (Math.Abs(_reading * expon) > long.MaxValue)
            {
                expon = expon / 10;  
                _resolution--; 
            }
            //the cast of the division to double is not a bug
            // if you cast to int, it is very possible that will lose precision
            return (double)((long)Round((_reading * expon), _useAwayFromZeroRounding)
                           / expon);
        }

        public float ToFloat()
        {
            return (float)this.ToDouble();
        }

        public int ToInt32()
        {
            // Convert.ToInt32 rounds halves to even, e.g. 2.5 gives 2, and throws
            // OverflowException outside the int range.
            return Convert.ToInt32((double)this);
        }
        #endregion
        #region Round/PreRounding
        public static double Round(double d, bool awayFromZeroRounding)
        {
            if (awayFromZeroRounding)
                return Math.Round(d, MidpointRounding.AwayFromZero);
            else
                return Math.Round(d, MidpointRounding.ToEven);
        }

        public static double Round(double d, int digits, bool awayFromZeroRounding)
        {
            // Math.Round accepts only 0 to 15 digits.
            if (digits < 0 || digits > 15)
                throw new ArgumentOutOfRangeException("Value.Round(), digits out of range");
            if (awayFromZeroRounding)
                return Math.Round(d, digits, MidpointRounding.AwayFromZero);
            else
                return Math.Round(d, digits, MidpointRounding.ToEven);
        }

        public static double BRound(double x, double dValue, bool awayFromZeroRounding)
        {

            // Returns NaN for a zero, NaN or infinite step instead of dividing by it.
            if (double.IsNaN(dValue) || double.IsInfinity(dValue) || dValue == 0)
                return double.NaN;

            // x is rounded to a multiple of dValue, e.g. 1.27 with dValue 0.05 gives 1.25.
            double a = 1 / dValue;
            if (awayFromZeroRounding == true)
                return (int)(x * a + 0.5 * Math.Sign(x)) / a;
            else
            {
                double b = x * a;
                double res = (int)(b + 0.5 * Math.Sign(x));
                // To-even branch: at an exact half the away-from-zero result is pulled back one
                // step when it is odd, e.g. with dValue 1, 2.5 gives 2 and -2.5 gives -2.
                if (b - VbInt(b) == 0.5)
                    if ((res / 2) != VbInt(res / 2))   // decide if number is odd
                        res -= Math.Sign(x);           // round to even value
                return res / a;
            }
        }

        private static int VbInt(double value)
        {
            if (value < 0)
                return (int)Math.Floor(value);
            else
                return (int)value;
        }
        // Adds 1.0E-010 to the reading, for the given resolution 
        public static Value ValueWithPreRounding(double reading, int resolution, bool awayFromZeroRounding)
        {
            // Float-Flusher für Darstellung und Berechnung, eliminiert jedoch nicht die ungenutzte Routinge

            double eps = 0.111E-15;
            // Magnitudes below about 1.1e-16 become exact zero, so ToString prints no minus sign
            // for a tiny negative residue.
            if (Math.Abs(reading) < eps)
                reading = 0.0;

            // Only away-from-zero mode nudges the reading outward by 1e-10, so readings stored
            // just below a midpoint, such as 2.675, round up to 2.68 at resolution 2. The nudge
            // also shifts the tenth decimal.
            if (awayFromZeroRounding)
            {
                if (reading > 0.0)
                    reading = reading + 1.0E-010;
                else if (reading < 0.0)
                    reading = reading - 1.0E-010;
            }
            return new Value(reading, resolution, awayFromZeroRounding);
        }
        #endregion
        #region Implicit conversion, ops, object composition
        public int CompareTo(object obj)
        {
            // null sorts before any Value; a non-Value argument throws.
            if (obj == null) return 1;
            if (obj is Value)
            {
                double o = this.ToDouble();
                return o.CompareTo(((Value)obj).ToDouble());
            }
            throw new ArgumentException();
        }

        public override bool Equals(object obj)
        {
            if (!(obj is Value))
                return false;
            // Equality compares rounded values, so 1.24 and 1.2 at resolution 1 are equal;
            // GetHashCode uses the same value to stay consistent. Double.CompareTo treats two NaN
            // as equal.
            return this.CompareTo(obj) == 0;
        }

        public override int GetHashCode()
        {
            return this.ToDouble().GetHashCode();
        }

        public static implicit operator double(Value m)
        {
            return m.ToDouble();
        }

        public static Value operator +(Value a, Value b)
        {
            // Stepped back and removed rounding
            // Result is fairly accurate when rounding is used, even better when no rounding is used
            if (a.IsIllegalValue)
                return a;
            if (b.IsIllegalValue)
                return b;
            // Away-from-zero rounding wins if either operand uses it.
            bool awayFromZeroRounding = (a._useAwayFromZeroRounding || b._useAwayFromZeroRounding) ? true : false;
            Value result = new Value(a._reading + b._reading, awayFromZeroRounding);
            // Sums keep the coarser resolution, e.g. 1.25 (2 decimals) plus 0.1 (1 decimal) is
            // shown with 1 decimal, while the unrounded sum is stored. An undefined resolution is
            // int.MaxValue, so the other operand's resolution wins.
            result._resolution = a._resolution < b._resolution ? a._resolution : b._resolution;// Stepped back so as to use a Value for calculations
            return result;
        }

        public static Value operator -(Value a, Value b)
        {
            // Stepped back and removed rounding
            // Result is fairly accurate when rounding is used, even better when no rounding is used
            if (a.IsIllegalValue)
                return a;
            if (b.IsIllegalValue)
                return b; 
            bool awayFromZeroRounding = (a._useAwayFromZeroRounding || b._useAwayFromZeroRounding) ? true : false;
            Value result = new Value(a._reading - b._reading, awayFromZeroRounding);
            result._resolution = a._resolution < b._resolution ? a._resolution : b._resolution;// Stepped back so as to use a Value for calculations
            return result;
        }

        public static Value operator *(Value a, Value b)
        {
            // A NaN or infinite operand is returned as it is, the left one taking precedence.
            if (a.IsIllegalValue)
                return a;
            if (b.IsIllegalValue)
                return b; 
            bool awayFromZeroRounding = (a._useAwayFromZeroRounding || b._useAwayFromZeroRounding) ? true : false;
     
            // Stepped back and removed rounding
            // Result is fairly accurate when rounding is used, even better when no rounding is used
            Value result = new Value(a._reading*b._reading, awayFromZeroRounding);
            // Products keep the smaller significant digit count of the operands. An undefined
            // operand reports int.MaxValue, so the other operand's count wins; if both are
            // undefined the result stays undefined.
            result.SignificantNumbers = a.SignificantNumbers < b.SignificantNumbers ? 
                a.SignificantNumbers : b.SignificantNumbers;
            return result;
        }

        public static Value operator /(Value a, Value b)
        {
            if (a.IsIllegalValue)
                return a;
            if (b.IsIllegalValue)
                return b; 
            bool awayFromZeroRounding =(a._useAwayFromZeroRounding || b._useAwayFromZeroRounding)?true :false ;
            Value result = new Value(a._reading / b._reading, awayFromZeroRounding);
            result.SignificantNumbers = a.SignificantNumbers < b.SignificantNumbers ?
                a.SignificantNumbers : b.SignificantNumbers;
            return result;
        }

        public static bool operator ==(Value a, Value b)
        {
            return a.Equals(b);
        }

        public static bool operator !=(Value a, Value b)
        {
            return !a.Equals(b);
        }

        #endregion


        #region Iconvertible Stuff

        /// <summary>
        /// Reported as Double since every conversion goes through the rounded double.
        /// </summary>
        public TypeCode GetTypeCode()
        {
            return TypeCode.Double;
        }
        public string ToString(IFormatProvider provider)
        {
            if (double.IsNaN(_reading))
                return "";
            if (double.IsNegativeInfinity(_reading))
                return "-Inf";
            if (double.IsPositiveInfinity(_reading))
                return "+Inf";
            int iSign = Math.Sign(_reading);

            if (this.UndefinedResolution)
                return _reading.ToString(provider);

            string strR = "";
            if (_resolution > 0)
                strR = new string('0', _resolution);

            double val = this.ToDouble();

            string Prefix = string.Empty;
            string test = val.ToString("0." + strR, provider);

            // val is the rounded value, which for -0.004 at resolution 2 is a plain zero with no
            // sign, so the sign of the raw reading is added back and "-0.00" is shown.
            if (!test.Contains("-"))
                Prefix = iSign < 0 ? "-" : "";

            return Prefix + val.ToString("0." + strR, provider);
        }


        bool IConvertible.ToBoolean(IFormatProvider provider)
        {
            return Convert.ToBoolean(this.ToDouble());
        }

        char IConvertible.ToChar(IFormatProvider provider)
        {
            throw new InvalidCastException("Invalid Cast Decimal Char");        // No
        }

        sbyte IConvertible.ToSByte(IFormatProvider provider)
        {
            return Convert.ToSByte(this.ToDouble());
        }

        byte IConvertible.ToByte(IFormatProvider provider)
        {
            return Convert.ToByte(this.ToDouble());
        }

        short IConvertible.ToInt16(IFormatProvider provider)
        {
            return Convert.ToInt16(this.ToDouble());
        }

        ushort IConvertible.ToUInt16(IFormatProvider provider)
        {
            return Convert.ToUInt16(this.ToDouble());
        }

        int IConvertible.ToInt32(IFormatProvider provider)
        {
            return Convert.ToInt32(this.ToDouble());
        }

        uint IConvertible.ToUInt32(IFormatProvider provider)
        {
            return Convert.ToUInt32(this.ToDouble());
        }

        long IConvertible.ToInt64(IFormatProvider provider)
        {
            return Convert.ToInt64(this.ToDouble());
        }

        ulong IConvertible.ToUInt64(IFormatProvider provider)
        {
            return Convert.ToUInt64(this.ToDouble());
        }

        float IConvertible.ToSingle(IFormatProvider provider)
        {
            return Convert.ToSingle(this.ToDouble());
        }

        double IConvertible.ToDouble(IFormatProvider provider)
        {
            return this.ToDouble();
        }

        decimal IConvertible.ToDecimal(IFormatProvider provider)
        {
            return Convert.ToDecimal(this.ToDouble());
        }

        DateTime IConvertible.ToDateTime(IFormatProvider provider)
        {
            throw new InvalidCastException("Decimal DateTime");
        }

        object IConvertible.ToType(Type type, IFormatProvider provider)
        {
            throw new InvalidCastException();
        }

        #endregion

        /// <summary>
        /// The highest resolution (digits after the separator) a value is built with.
        /// </summary>
        public static int GetMaxResolution()
        {
            return 25;
        }

        public static string FormatByResolution(double val, int resulution, bool awayFromZeroRounding)
        {
            Value V = new Value(val, resulution, awayFromZeroRounding);
            return V.ToString();
        }

        #region Internals
        static private Value Parse(ref Value V, string val, bool awayFromZeroRounding)
        {
            V._useAwayFromZeroRounding = awayFromZeroRounding;
            // Null or empty text gives reading 0 with resolution 0.
            if (val == null || val.Length < 1)
            {
                V._resolution = 0;
                V._reading = 0.0;
                return V;
            }

            string NumberDecimalSeparator = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            string newstr = ""; 
            // The current culture's NaN text goes to double.Parse untouched.
            if (val == double.NaN.ToString())
                newstr = val;
            else
            {
                 for (int i = 0; i < val.Length; i++)
                {
                    // Both '.' and ',' count as decimal separator and are replaced by the current
                    // culture's, so "1,5" and "1.5" parse alike; a leading separator gets a 0,
                    // ".5" becoming "0.5".
                    if (val[i] == '.' || val[i] == ',')
                    {
                        if (i == 0)
                            newstr += "0";
                        newstr += NumberDecimalSeparator;
                    }
                    else
                        newstr += val[i].ToString();
                }
            }
            V._reading = double.Parse(newstr);

            // Exponent notation is written out in full so the decimal count below works, e.g.
            // "1.5E-3" becomes "0.0015", resolution 4.
            if (newstr.IndexOf("E") > 0 || newstr.IndexOf("e") > 0)
                newstr = V.RawReading.ToString("0.####################");

            // Resolution is the number of digits after the separator, trailing zeros included:
            // "12.340" gives 3.
            int p = newstr.IndexOf(NumberDecimalSeparator);

            if (p < 0)//No period decimal (or comma) separator
                V._resolution = 0;
            else if (p == 0)
            {  
                V._resolution = newstr.Length -1;
            }

            else
            {
                V._resolution = newstr.Length - p - 1;
            }


            return V;
        }
        #endregion

        #region XML-Serialization

        public Value(XmlTextReader xmlRd)
        {
            _reading = XmlConvert.ToDouble(xmlRd.GetAttribute("Reading"));
            try
            {
                // A missing or unreadable Resolution attribute leaves the resolution undefined.
                _resolution = XmlConvert.ToInt32(xmlRd.GetAttribute("Resolution"));
            }
            catch (Exception)
            {
                _resolution = Int32.MaxValue;
            }
            if (xmlRd.GetAttribute("UseAwayFromZeroRounding") != null)
                _useAwayFromZeroRounding = XmlConvert.ToBoolean(xmlRd.GetAttribute("UseAwayFromZeroRounding"));
            else
                _useAwayFromZeroRounding = Value.UseAwayFromZeroRounding;  // document saved with V 2.06
        }

        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(this.GetType().Name.ToString());// => xsi:type="Value"
            // The unrounded reading is written so it survives a round trip; the attribute names
            // match those read by the XmlTextReader constructor.
            xmlWr.WriteAttributeString("Reading", XmlConvert.ToString(this.RawReading));
            xmlWr.WriteAttributeString("Resolution", XmlConvert.ToString(this.Resolution));
            xmlWr.WriteAttributeString("UseAwayFromZeroRounding", XmlConvert.ToString(_useAwayFromZeroRounding));
            xmlWr.WriteEndElement();
        }

        public string GetXml() 
        {
            try
            {
                System.IO.StringWriter strWriter = new System.IO.StringWriter();
                XmlTextWriter xmlWr = new XmlTextWriter(strWriter);
                XmlHelpers.InitializeXmlTextWriter(xmlWr);

                WriteValues(xmlWr);

                xmlWr.Close();


                return strWriter.ToString();
            }
            catch (Exception ex)
            {
                // Any writer failure surfaces as XmlSerializationException with the cause kept as
                // inner exception.
                throw new XmlSerializationException("Xml serialization failed.", ex);
            }          
        }
        #endregion
    }
}
