/*
 * Holds one test point: a Value, an optional remark and a maximum deviation, filled in through
 * chained constructors.
 */
namespace DordaLixInterface {
    using System;

    public sealed class TestPoint {
        public Value Value;
        public string Remark;
        public double MaxDeviation;

        public TestPoint () { }

        public TestPoint (Value reading) {
            this.Value = reading;
        }

        public TestPoint (Value reading, double deviation) : this (reading) {
            this.MaxDeviation = deviation;
        }

        public TestPoint (Value reading, string remark) : this (reading) {
            this.Remark = remark;
        }

        public TestPoint (Value reading, double deviation, string remark) : this (reading, deviation) {
            this.Remark = remark;
        }

        /// <summary>
        /// Requires the exact same runtime type, then compares Values after rounding each to its
        /// resolution. Null and empty remarks count as the same; otherwise remarks must match
        /// exactly, so "A" and "a" differ.
        /// </summary>
        public override bool Equals (Object obj) {
            if (obj == null || obj.GetType () != this.GetType ()) {
                return false;
            }    
                        
            return this.Value.Equals ((obj as TestPoint).Value)
                && ((string.IsNullOrEmpty (this.Remark) && string.IsNullOrEmpty (((TestPoint)obj).Remark))
                    || (this.Remark != null && this.Remark.Equals (((TestPoint)obj).Remark)));
        }

        public override int GetHashCode () {
            return base.GetHashCode ();
        }
    }
}
