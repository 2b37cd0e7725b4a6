/*
 * Serializable pair of Span ranges, Input and Output, compared by value. The constructor always
 * gives both fields fresh empty spans, and because they are readonly they stay that same pair of
 * instances for the object's life. Equals hands each pair to Span.Equals, which compares the min
 * and max doubles.
 */
using System;
using System.Data.OleDb;
using System.Data.SqlClient;
using ValleRo;
using ValleRo.BxConst;
using ValleRo.RenleRo;


namespace ValleRo.BxData
{
    /// <summary>
    /// The FunctionCore - class to help passing evaluation/functioncore-spans.
    /// </summary>
    [Serializable()]
    public class FunctionCore
    {
        public readonly Span Input;
        public readonly Span Output;

        /// <summary>
        /// FunctionCore constructor.
        /// </summary>
        public FunctionCore()
        {
            Input = new Span();
            Output = new Span();
        }

        /// <summary>
        /// Does the comparison based on bound field contents.
        /// </summary>
        /// <param name="obj">The object to compare.</param>
        /// <returns>True, if objects are equal</returns>
        public override bool Equals(Object obj)
        {
            // Any exception raised during the comparison is caught below and makes the result
            // false.
            try
            {
                if (obj == null)
                    return false;

                if (!(obj is FunctionCore))
                    return false;
           
                // The four checks that start here reject a pair where exactly one side's Input or
                // Output is null.
                if (((FunctionCore)obj).Input == null && this.Input != null)
                    return false;
            
                if (((FunctionCore)obj).Output == null && this.Output != null)
                    return false;
            
                if (((FunctionCore)obj).Input != null && this.Input == null)
                    return false;
            
                if (((FunctionCore)obj).Output != null && this.Output == null)
                    return false;
            
                // Both spans null on both sides counts as equal; if only one pair is null on both
                // sides, the result falls back to comparing the other span.
                if (((FunctionCore)obj).Input == null && this.Input == null && ((FunctionCore)obj).Output == null && this.Output == null)
                    return true;
            
                if (((FunctionCore)obj).Input == null && this.Input == null)
                    return this.Output.Equals(((FunctionCore)obj).Output);
            
                if (((FunctionCore)obj).Output == null && this.Output == null)
                    return this.Input.Equals(((FunctionCore)obj).Input);
            
                // Example: Output (4, 20) against (4, 20) and Input (0, 10) against (0, 10) pass
                // both checks and give true; changing either max to 21 gives false.
                if (!this.Output.Equals(((FunctionCore)obj).Output))
                    return false;
            
                if (!this.Input.Equals(((FunctionCore)obj).Input))
                    return false;
            
                return true;
            }
            catch(Exception)
            {
                return false;
            }
        }
        
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
