using System;
using System.Data.OleDb;
using System.Data.SqlClient;
using ValleRo;
using ValleRo.BxConst;
using ValleRo.RenleRo;


namespace ValleRo.BxData
{
    /// <summary>
    /// The Span - class to help passing evaluation/functioncore-spans.
    /// </summary>
    [Serializable()]
    public class Span
    {
        /// <summary>
        /// No check makes min less than or equal to max; both default to 0.
        /// </summary>
        private double min;
        private double max;

        
        /// <summary>
        /// Span constructor
        /// </summary>
        public Span()
        {
        }

        /// <summary>
        /// Span constructor
        /// </summary>
        /// <param name="min">The minimum value of the span</param>
        /// <param name="max">The maximum value of the span</param>
        public Span(double min, double max)
        {
            this.min = min;
            this.max = max;
        }
        
        public double Min
        {
            set{ min = value; }
            get{ return min; }
        }
        
        public double Max
        {
            set{ max = value; }
            get{ return max; }
        }

        /// <summary>
        /// Does the comparison based on bound field contents.
        /// </summary>
        /// <param name="obj">The object to compare.</param>
        /// <returns>True, if objects are equal</returns>
        public override bool Equals(Object obj)
        {
            // Compares exact double values, so 0.1+0.2 does not equal 0.3, and NaN never equals
            // NaN, not even itself.
            if (obj == null)
                return false;
            
            // A derived type passes this check, so a subclass instance can compare equal to a
            // Span.
            if (!(obj is Span))
                return false;
            
            if (this.min != ((Span)obj).min)
                return false;
            
            if (this.max != ((Span)obj).max)
                return false;
            
            return true;
        }
        
        /// <summary>
        /// The hash comes from the reference while Equals compares values, so equal spans may hash
        /// differently; do not use them as dictionary keys.
        /// </summary>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
